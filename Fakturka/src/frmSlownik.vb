' Shows one kind of dictionary entry from cSlownik in a read-only DataGrid and lets the user add,
' edit and delete entries. Typ 0 is captioned as VAT rates and Typ 2 as payment forms. Typ must be
' set before the form loads, because Load, Style and NoweDane all read it. Odswierz rebuilds the
' grid style and then a fresh "Customers" table. The handlers read cells by index 0–5, which
' relies on the column order used in both Style and NoweDane. The Dodaj/Edytuj buttons switch
' between browse and edit mode by their own captions, and the Id field tells the save branch
' whether to update or insert.
Imports Fakturka.PoleTekstowe
Public Class frmSlownik
  Private mBaza As cBaza
   
  Private mtyp As Short

  Private myDataSet As DataSet
  Private tTabela As DataTable
  ''' <summary>
  ''' Zero means the next save inserts a new entry; any other value is the id of the entry being
  ''' edited, taken from the grid by btEdycja_Click.
  ''' </summary>
  Private Id As Long
  Private Glo As Object
   
  ''' <summary>
  ''' Selects which dictionary is listed and saved; only 0 and 2 get a caption and a value header.
  ''' </summary>
  Public Property Typ() As Long
    Get
      Return mtyp
    End Get
    Set(ByVal Value As Long)
      mtyp = Value
    End Set
  End Property
  Sub New(ByVal baza As cBaza, ByVal gl As Object)
    MyBase.New()
    'do tworzenia Slownika
    mBaza = baza
    Glo = gl
    InitializeComponent()
  End Sub

#Region " Form Events "

  Private Sub frmSlownik_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    With Me
      ' The position is stored per user under these keys by frmSlownik_Closed.
      .Left = mDanePodstawowe.mParametry.CzyJest("leftSlownik", idUzytkownik)
      .Top = mDanePodstawowe.mParametry.CzyJest("topSlownik", idUzytkownik)
    End With
   
    Select Case Typ
      Case 0
        Me.Text = "Stawki VAT"
      Case 2
        Me.Text = "Formy płatności"
    End Select
   
    Odswierz()
   
  End Sub
  ''' <summary>
  ''' Style runs before NoweDane so the table style is in place when NoweDane binds the grid.
  ''' </summary>
  Public Sub Odswierz()
    Style()
    NoweDane()
  End Sub
#End Region

#Region " DataSet DataTable DataGrid "
  Private Sub Style()
    Dim tableStyle As New DataGridTableStyle
    Dim kolumna1 As DataGridLabelColumn
    Dim kolumna2 As DataGridLabelColumn
    Dim kolumna3 As DataGridLabelColumn
    Dim kolumna4 As DataGridLabelColumn
    Dim kolumna5 As DataGridLabelColumn
    Dim kolumna6 As DataGridLabelColumn
    'Styl tabeli
    tableStyle.MappingName = "Customers"
    If mDanePodstawowe.KolowanieTabeli Then tableStyle.AlternatingBackColor = Color.LightGray
    tableStyle.ReadOnly = True
    tableStyle.RowHeadersVisible = False
       


    ' Zero-width columns keep id, czyusunac and kod in the grid so the handlers can read them by
    ' index while the user never sees them.
    kolumna2 = New DataGridLabelColumn
    With kolumna2
      .MappingName = "id"
      .Width = 0
    End With
    tableStyle.GridColumnStyles.Add(kolumna2)

     
    kolumna1 = New DataGridLabelColumn
    With kolumna1
      .MappingName = "nazwa"
      .HeaderText = "Nazwa"
      .Width = 70
    End With
    tableStyle.GridColumnStyles.Add(kolumna1)

    kolumna4 = New DataGridLabelColumn
    With kolumna4
      .MappingName = "wartosc"
      ' For any other Typ the header stays empty.
      Select Case Typ
        Case 0
          .HeaderText = "Procent"
        Case 2
          .HeaderText = "Ile dni"
      End Select
      .Alignment = HorizontalAlignment.Right
      .Width = 50
    End With
    tableStyle.GridColumnStyles.Add(kolumna4)
     

    kolumna5 = New DataGridLabelColumn
    With kolumna5
      .MappingName = "czyusunac"
      .Width = 0
    End With
    tableStyle.GridColumnStyles.Add(kolumna5)


    kolumna3 = New DataGridLabelColumn
    With kolumna3
      .MappingName = "kod"
      .Width = 0
    End With
    tableStyle.GridColumnStyles.Add(kolumna3)

    kolumna6 = New DataGridLabelColumn
    With kolumna6
      .MappingName = "domyslny"
      .HeaderText = "Domyślny"
      .Width = 40
    End With
    tableStyle.GridColumnStyles.Add(kolumna6)

   
    Tabelka.TableStyles.Clear()
    Tabelka.TableStyles.Add(tableStyle)
  End Sub
   
  ''' <summary>
  ''' Each call builds a new DataSet, so earlier rows are discarded rather than merged.
  ''' </summary>
  Public Sub NoweDane()
    Dim myColumn As DataColumn
    Dim c1 As DataColumn
    Dim c3 As DataColumn
    Dim c4 As DataColumn
    Dim c5 As DataColumn
    Dim c6 As DataColumn

    Dim Licznik As Long
    Dim myrow As DataRow
    Dim mySlownik As cSlownik
    Dim myRekord As cRekord
    ''nowy dataset
    myDataSet = New DataSet("myDataSet")
    ' stworz nowa tabele
    tTabela = New DataTable("Customers")

    myColumn = New DataColumn("id", GetType(Long))
    ' Only id is typed; these columns default to String, so the values from cSlownik are stored as
    ' text.
    c1 = New DataColumn("nazwa")
    c4 = New DataColumn("wartosc")
    c5 = New DataColumn("czyusunac")
    c3 = New DataColumn("kod")
    c6 = New DataColumn("domyslny")
    'piszemy przykładowy datatable

    tTabela.Columns.Add(myColumn)
    tTabela.Columns.Add(c1)
    tTabela.Columns.Add(c4)
    tTabela.Columns.Add(c5)
    tTabela.Columns.Add(c3)
    tTabela.Columns.Add(c6)

    'tabelę dodajemy do datsasetu
    myDataSet.Tables.Add(tTabela)
    'teraz dodajemy dane do tabeli
    mySlownik = New cSlownik(mBaza, Typ)
    myRekord = New cRekord(mBaza)
    mySlownik.Odswierz()
    mySlownik.Poczatek()
    Licznik = 0
    ' Do...Loop Until runs its body at least once, so an empty dictionary has to be caught before
    ' the loop.
    If Not mySlownik.CzyKoniec Then
      Do
        myrow = tTabela.NewRow
        myrow("id") = mySlownik.Id
        myrow("czyusunac") = mySlownik.CzyUsunac
        myrow("wartosc") = mySlownik.Wartosc
        myrow("nazwa") = mySlownik.Nazwa
        myrow("kod") = mySlownik.Kod
        myrow("domyslny") = mySlownik.Domyslny
        tTabela.Rows.Add(myrow)
        mySlownik.Nastepny()
      Loop Until mySlownik.CzyKoniec
    End If
   
    Me.Tabelka.Focus()
    'wiąże dataset z DataGrid
    Me.Tabelka.SetDataBinding(myDataSet, "Customers")
   
  End Sub
  ''' <summary>
  ''' Copies the selected row into the editor fields. Rows whose czyusunac equals 1 get the delete
  ''' button disabled.
  ''' </summary>
  Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
   
    btEdycja.Enabled = True
   
    Tabelka.Select(Tabelka.CurrentRowIndex)
   
    txtNazwa.Text = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 1), String)
    txtWartosc.Text = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 2), String)
    txtKod.Text = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 4), String)
    cbDomyslny.Checked = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 5), Boolean)
    If Tabelka.Item(Tabelka.CurrentRowIndex, 3) = 1 Then
      btUsun.Enabled = False
    Else
      btUsun.Enabled = True
    End If

  End Sub

  ''' <summary>
  ''' At the first or last row the arrow key cannot move further, so the row is selected again to
  ''' keep it highlighted.
  ''' </summary>
  Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
    If tTabela.Rows.Count < 1 Then Exit Sub
    If e.KeyCode = Keys.Up Then
      If Tabelka.CurrentRowIndex = 0 Then
        Tabelka.Select(0)
      End If
    End If
    If e.KeyCode = Keys.Down Then
      If Tabelka.CurrentRowIndex = tTabela.Rows.Count - 1 Then
        Tabelka.Select(tTabela.Rows.Count - 1)
      End If
    End If
   
  End Sub
   
  Private Sub Tabelka_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tabelka.KeyPress
    ' Character code 13 is Enter, which re-highlights the current row.
    If Asc(e.KeyChar) = 13 Then
      Tabelka.Select(Tabelka.CurrentRowIndex)
    End If
  End Sub
   
#End Region

#Region "Buttony"

  Private Sub btUsun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btUsun.Click
    ' Exits when there is no current row (-1) or its id is 0.
    If Tabelka.CurrentRowIndex < 0 Then Exit Sub
    If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
    If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybraną pozycję " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 2) & "?", "Pytanie", _
    MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
      Dim xSlownik As New cSlownik(mBaza, Typ)
      xSlownik.Usun(CType(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Long))
      ' Drops the row from the local table instead of reloading it; the BindingContext's current
      ' item is the grid's current row.
      tTabela.Rows.Remove(CType(Me.BindingContext(myDataSet, "Customers").Current, DataRowView).Row)
    End If
  End Sub
   
  Private Sub btDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDodaj.Click

    ' The "Dodaj" caption means browse mode, so this branch enters add mode with blank fields and
    ' a value of "0".
    If btDodaj.Text = "Dodaj" Then
      btUsun.Enabled = False
      Tabelka.Enabled = False
      btDodaj.Text = "Zapisz"
      btEdycja.Text = "Anuluj"
      txtNazwa.Text = ""
      txtWartosc.Text = "0"
      txtKod.Text = ""
      txtWartosc.Enabled = True
      txtNazwa.Enabled = True
      txtKod.Enabled = True
      cbDomyslny.Enabled = True

      Id = 0

    Else
      btUsun.Enabled = True
      Tabelka.Enabled = True
      btDodaj.Text = "Dodaj"
      btEdycja.Text = "Edytuj"
      txtWartosc.Enabled = False
      txtNazwa.Enabled = False
      txtKod.Enabled = False
      cbDomyslny.Enabled = False
      Dim xSlownik As New cSlownik(mBaza, Typ)

      ' A nonzero Id, set by btEdycja_Click, updates that entry; zero inserts a new one.
      If Id <> 0 Then
        xSlownik.Kod = txtKod.Text
        xSlownik.Nazwa = txtNazwa.Text
        ' Non-numeric text becomes "0". For example, "23" goes to CSng 23, then Format gives
        ' "23.00", then Decimal 23.00, so the value is rounded to two places.
        xSlownik.Wartosc = CType(Format(CSng(IIf(IsNumeric(txtWartosc.Text), txtWartosc.Text, "0")), "0.00"), Decimal)
        xSlownik.SubTyp = Typ
        xSlownik.Domyslny = cbDomyslny.Checked
        ' The grid stays disabled while editing, so the current row is still the one chosen when
        ' Edytuj was clicked.
        xSlownik.CzyUsunac = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 3), Long)
        xSlownik.Popraw(Id)
      Else
        xSlownik.Kod = txtKod.Text
        xSlownik.Nazwa = txtNazwa.Text
        xSlownik.Wartosc = CType(Format(CSng(IIf(IsNumeric(txtWartosc.Text), txtWartosc.Text, "0")), "0.00"), Decimal)
        xSlownik.SubTyp = Typ
        xSlownik.Domyslny = cbDomyslny.Checked
        ' New entries are always saved with flag 0, so they can be deleted.
        xSlownik.CzyUsunac = 0
        xSlownik.Nowy()
      End If
      ' After the reload, the editor is refilled from the grid's current row in the same way as
      ' Tabelka_CurrentCellChanged.
      Odswierz()
      txtNazwa.Text = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 1), String)
      txtWartosc.Text = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 2), String)
      txtKod.Text = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 4), String)
      cbDomyslny.Checked = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 5), Boolean)
      If Tabelka.Item(Tabelka.CurrentRowIndex, 3) = 1 Then
        btUsun.Enabled = False
      Else
        btUsun.Enabled = True
      End If


    End If

  End Sub

  ''' <summary>
  ''' In browse mode this button starts editing the selected row. In edit mode it is "Anuluj" and
  ''' restores browse mode without saving, leaving the typed text in the fields.
  ''' </summary>
  Private Sub btEdycja_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEdycja.Click
     
    If btDodaj.Text = "Dodaj" Then
      btUsun.Enabled = False
      Tabelka.Enabled = False
      btDodaj.Text = "Zapisz"
      btEdycja.Text = "Anuluj"
      txtWartosc.Enabled = True
      txtNazwa.Enabled = True
      txtKod.Enabled = True
      cbDomyslny.Enabled = True
      ' Reads the entry id from hidden column 0.
      Id = CType(Tabelka.Item(Tabelka.CurrentRowIndex, 0), Long)
    Else
      btUsun.Enabled = True
      Tabelka.Enabled = True
      txtWartosc.Enabled = False
      txtNazwa.Enabled = False
      txtKod.Enabled = False
      cbDomyslny.Enabled = False
      btDodaj.Text = "Dodaj"
      btEdycja.Text = "Edytuj"
    End If
  End Sub
#End Region

#Region "TextBoxy"

  Private Sub txtWartosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWartosc.KeyPress
    ' Allows digits, the application's decimal separator and Backspace (code 8); every other key
    ' is swallowed.
    If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = mDanePodstawowe.Przecinek Or Asc(e.KeyChar) = 8 Then
      ' InStr returns the separator's position, and And with True (-1) keeps that value. So with
      ' "12," already typed, a second separator gives 3, which is nonzero and is rejected.
      If (InStr(txtWartosc.Text, mDanePodstawowe.Przecinek) And e.KeyChar = mDanePodstawowe.Przecinek) Then
        e.Handled = True
      End If
    Else
      e.Handled = True
    End If
  End Sub
#End Region

#Region "Formularz"
  Private Sub frmSlownik_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    ' The position is saved only in the Normal state, so minimized or maximized coordinates are
    ' never stored.
    If Me.WindowState <> FormWindowState.Normal Then Exit Sub

    With Me
      mDanePodstawowe.mParametry.Zapisz("leftSlownik", .Left, idUzytkownik)
      mDanePodstawowe.mParametry.Zapisz("topSlownik", .Top, idUzytkownik)
    End With
  End Sub
#End Region
   
End Class
