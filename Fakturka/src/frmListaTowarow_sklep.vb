' Shows the product list from the Towar table, joined to slownik for the VAT code and rate, in a
' read-only DataGrid, and lets the user add, edit, delete or pick a product. NoweDane fills the
' table "Customers" in myDataSet and StylTabeli maps the grid columns onto it. Keystrokes build a
' search string that filters the table's DefaultView by code or name, and the czas timer clears
' that string after a pause. Add and edit open frmTowar modally and, when it reports Zapisane,
' copy its values into the grid so no reload is needed. In pick mode (Uzyj) the chosen id is left
' in mId_ and the form closes, so the caller reads mId_ after closing.
Option Explicit On 

Imports ADODB
Imports System.Windows.Forms
Imports System
Imports System.Data
Imports System.Drawing
Imports System.ComponentModel
Imports System.Data.OleDb


Public Class frmListaTowarow_sklep
    Inherits System.Windows.Forms.Form
    Dim mBaza As cBaza
    Dim mTowar As frmTowar
    ''' <summary>
    ''' Text typed so far for the incremental search; Szukaj copies it into mSzukana2, which is what
    ''' the sales and profit reports receive.
    ''' </summary>
    Dim mSzukana As String
    Dim mSzukana2 As String
    Dim myDataSet As DataSet
    ''' <summary>
    ''' True while lbSzukaj has focus, so the form-level KeyPress leaves the text to the box's own
    ''' KeyUp handler.
    ''' </summary>
    Dim Sz As Boolean
    Private m_Id As Long
    ''' <summary>
    ''' Pick mode. Load reads it to show btUzyj, so it has to be set before the form is shown.
    ''' </summary>
    Private mUzyj As Boolean
    Dim Glo As Object
    Public Property Uzyj() As Boolean
        Get
            Uzyj = mUzyj
        End Get
        Set(ByVal Value As Boolean)
            Me.mUzyj = value
        End Set
    End Property
    Public Property mId_() As Long
        Get
            mId_ = m_Id
        End Get
        Set(ByVal Value As Long)
            Me.m_Id = value
        End Set
    End Property
    ''' <summary>
    ''' InitializeComponent must run before NoweDane and StylTabeli because both work on Tabelka.
    ''' KeyPreview lets the form's KeyDown and KeyPress see keys typed while the grid has focus.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        InitializeComponent()
        myDataSet = New DataSet("myDataSet")
        NoweDane()
        StylTabeli()
        Me.KeyPreview = True
    End Sub

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub

    Private Sub DodajC()

        ' On the first call mTowar is Nothing, so the IsDisposed check throws and the Catch branch
        ' creates and shows the dialog. Either way a fresh frmTowar with no Id is shown, which
        ' opens it for a new product.
        Try
            If mTowar.IsDisposed Then
                mTowar = Nothing
                mTowar = New frmTowar(mBaza, Glo)
            End If
            mTowar = New frmTowar(mBaza, Glo)
            mTowar.ShowDialog(Me)
        Catch
            mTowar = New frmTowar(mBaza, Glo)
            mTowar.ShowDialog(Me)
        End Try
        If mTowar.Zapisane Then
            Dim newRow3 As DataRow
            ' The new row is added straight to the loaded table, so it appears without a reload.
            ' Prices are stored as formatted text, e.g. 12.5 becomes "12.50", written with the
            ' current culture's decimal separator.
            newRow3 = myDataSet.Tables(0).NewRow
            newRow3("kod") = mTowar.Indeks
            newRow3("nazwa") = mTowar.Nazwa
            newRow3("jm") = mTowar.Jm
            newRow3("vat") = mTowar.NazwaVat
            newRow3("cena") = Format(mTowar.Cena, "0.00")

            newRow3("cenab") = Format(mTowar.Cenab, "0.00")


            ' frmTowar does not hand back the new id, so it is looked up again by Indeks. The id
            ' column has to be filled because edit, delete and pick all read it from column 0.
            Dim kt As New cTowar(mBaza)
            kt.CzyJest(mTowar.Indeks)
            newRow3("id") = kt.id
            myDataSet.Tables(0).Rows.Add(newRow3)
        End If
    End Sub

    Private Sub StylTabeli()
        Dim myGridTableStyle As New DataGridTableStyle
        ' Must match the table name passed to Fill in NoweDane, or the grid ignores this style and
        ' shows default columns.
        myGridTableStyle.MappingName = "Customers"
        If mDanePodstawowe.KolowanieTabeli Then
            myGridTableStyle.AlternatingBackColor = Color.LightGray

        End If

        myGridTableStyle.ReadOnly = True

        myGridTableStyle.RowHeadersVisible = False

        Dim TextCol1 As New DataGridLabelColumn
        Dim TextCol As New DataGridLabelColumn
        Dim TextCol2 As New DataGridLabelColumn
        Dim TextCol3 As New DataGridLabelColumn
        Dim TextCol4 As New DataGridLabelColumn
        Dim TextCol5 As New DataGridLabelColumn
        Dim TextCol6 As New DataGridLabelColumn


        ' Width 0 hides the id, but it stays column 0, which every handler reads through
        ' Tabelka.Item(row, 0).
        TextCol1.MappingName = "id"
        TextCol1.HeaderText = "id"
        TextCol1.Width = 0
        myGridTableStyle.GridColumnStyles.Add(TextCol1)


        ' The order in which the columns are added fixes the indices the edit code writes to: 1
        ' kod, 2 nazwa, 3 jm, 4 vat, 5 cena, 6 cenab.
        TextCol.MappingName = "kod"
        TextCol.HeaderText = "Kod"
        TextCol.Width = 100
        TextCol.NullText = ""
        myGridTableStyle.GridColumnStyles.Add(TextCol)


        TextCol2.MappingName = "nazwa"
        TextCol2.HeaderText = "Nazwa"
        TextCol2.Width = 200
        TextCol2.NullText = ""
        myGridTableStyle.GridColumnStyles.Add(TextCol2)


        TextCol3.MappingName = "jm"
        TextCol3.HeaderText = "jm"
        TextCol3.Width = 40
        TextCol3.NullText = ""
        myGridTableStyle.GridColumnStyles.Add(TextCol3)


        TextCol4.MappingName = "vat"
        TextCol4.HeaderText = "VAT"
        TextCol4.Width = 35
        TextCol4.NullText = ""
        myGridTableStyle.GridColumnStyles.Add(TextCol4)


        TextCol5.MappingName = "cena"
        TextCol5.HeaderText = "Cena netto"
        TextCol5.Alignment = HorizontalAlignment.Right
        TextCol5.Width = 70
        TextCol5.NullText = ""
        TextCol5.Format = "0.00"
        myGridTableStyle.GridColumnStyles.Add(TextCol5)


        TextCol6.MappingName = "cenab"
        TextCol6.HeaderText = "Cena brutto"
        TextCol6.Alignment = HorizontalAlignment.Right
        TextCol6.Width = 70
        TextCol6.NullText = ""
        TextCol6.Format = "0.00"
        myGridTableStyle.GridColumnStyles.Add(TextCol6)

        ' Make sure Tabelka.TableStyles is cleared and add the new DataGridTableStyle.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(myGridTableStyle)

    End Sub
    Public Sub NoweDane()


        Dim ado As New ADODB.Recordset
        Dim myDataAdapter As OleDbDataAdapter
        myDataAdapter = New OleDbDataAdapter()

        ' Both queries return the same column names, so the grid style and the handlers fit either
        ' branch. The recordset is forward-only and read-only because it is only copied into the
        ' DataSet.
        If mDanePodstawowe.cBrutto Then
            ado.Open("Select towar.id,towar.indeks as kod,towar.nazwa,towar.jm, cena,towar.typ,towar.cenab , slownik.kod as vat, slownik.wartosc as wartoscs from  Towar LEFT JOIN slownik ON Towar.vat = slownik.id " & _
            " order by Towar.nazwa ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Else
            ado.Open("Select towar.id,towar.indeks as kod,towar.nazwa,towar.jm,towar.cena ,towar.typ, towar.cenab , slownik.kod as vat, slownik.wartosc as wartoscs from  Towar LEFT JOIN slownik ON Towar.vat = slownik.id " & _
            " order by Towar.nazwa ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        End If

        ' A new DataSet drops the old "Customers" table, so Fill loads a fresh table instead of
        ' appending rows to the previous one. Errors during the clear are ignored.
        Try
            Me.myDataSet.Clear()
            myDataSet = New DataSet()
        Catch
        End Try

        ' OleDbDataAdapter.Fill accepts an ADO Recordset and copies its rows into a DataTable
        ' named "Customers" before the grid is bound to it.
        myDataAdapter.Fill(Me.myDataSet, ado, "Customers")
        Tabelka.Focus()
        Tabelka.SetDataBinding(Me.myDataSet, "Customers")
    End Sub
    Private Sub Szukaj()
        Dim Nazwa As String
        Nazwa = "nazwa"

        mSzukana2 = mSzukana

        ' The filter reads lbSzukaj.Text, so callers put the search text into the box first.
        ' Typing ab'c gives: kod like '%ab''c%' or nazwa like '%ab''c%'.
        myDataSet.Tables("Customers").DefaultView.RowFilter = "kod like '%" & EscapujFiltr(lbSzukaj.Text) & "%' or " & Nazwa & " like '%" & EscapujFiltr(lbSzukaj.Text) & "%'"
        ' Binding to the DefaultView makes the grid show only the rows that pass the filter.
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub

    ''' <summary>
    ''' Makes user text literal inside a DataColumn LIKE expression. * and % are wildcards and [ ]
    ''' act as an escape, so each of these four is wrapped in brackets, and a quote is doubled to
    ''' stay inside the string literal. For example 50% becomes 50[%], and a]b becomes a[]]b.
    ''' </summary>
    Private Function EscapujFiltr(ByVal tekst As String) As String
        Dim wynik As New System.Text.StringBuilder
        For Each znak As Char In tekst
            Select Case znak
                Case "["c, "]"c, "*"c, "%"c
                    wynik.Append("[").Append(znak).Append("]")
                Case "'"c
                    wynik.Append("''")
                Case Else
                    wynik.Append(znak)
            End Select
        Next
        Return wynik.ToString()
    End Function

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()

    End Sub
    Private Sub EdytujC()
        ' No current row gives -1, and an empty or non-numeric id cell gives Val 0. Both cases
        ' leave nothing to edit.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Try
            ' A form shown with ShowDialog is hidden on close rather than disposed, so mTowar can
            ' be reused. Its Id is reset to 0 so the next line loads the currently selected
            ' product.
            If mTowar.IsDisposed Then
                mTowar = Nothing
                mTowar = New frmTowar(mBaza, Glo)
            Else : mTowar.Id = 0


            End If
            If mTowar.ID = 0 Then mTowar.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mTowar.ShowDialog(Me)
        Catch
            mTowar = New frmTowar(mBaza, Glo)
            If mTowar.ID = 0 Then mTowar.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mTowar.ShowDialog(Me)
        End Try
        ' Saved values are written back into the current grid row by column index, in the order
        ' set in StylTabeli.
        If mTowar.Zapisane Then
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mTowar.Nazwa
            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mTowar.Indeks


            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mTowar.Jm
            Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mTowar.NazwaVat
            Tabelka.Item(Tabelka.CurrentRowIndex, 5) = Format(mTowar.Cena, "0.00")


            Tabelka.Item(Tabelka.CurrentRowIndex, 6) = Format(mTowar.Cenab, "0.00")
        End If

    End Sub
    Public Sub Odswierz()

        NoweDane()
        StylTabeli()
    End Sub

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub
    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' The confirmation names the product by code (column 1) and name (column 2). The row
        ' leaves the grid only if cTowar.Usun reports success.
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany towar " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 2) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim towar As New cTowar(mBaza)
            If towar.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then
                ' The row comes from the binding's current DataRowView. That maps to the
                ' underlying table row even while the grid shows a filtered view.
                myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
                Tabelka.Focus()
            End If

        End If

    End Sub

    Private Sub btUzyj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUzyj.Click
        UzyjC()
    End Sub

    Private Sub UzyjC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' The chosen id is left in mId_ for the caller to read once the form has closed.
        mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
        Me.Close()
    End Sub

    Private Sub frmListaTowatow_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        With Me
            ' A stored value counts only if it is greater than 0. Afterwards too-small sizes are
            ' replaced, e.g. a width of 150 becomes 600 and a height of 40 becomes 500.
            If mDanePodstawowe.mParametry.CzyJest("heightLT", mDanePodstawowe.idUzytkownik) > 0 Then .Height = mDanePodstawowe.mParametry.CzyJest("heightLT", mDanePodstawowe.idUzytkownik)
            If mDanePodstawowe.mParametry.CzyJest("widthLT", mDanePodstawowe.idUzytkownik) > 0 Then .Width = mDanePodstawowe.mParametry.CzyJest("widthLT", mDanePodstawowe.idUzytkownik)
            If mDanePodstawowe.mParametry.CzyJest("leftLT", mDanePodstawowe.idUzytkownik) > 0 Then .Left = mDanePodstawowe.mParametry.CzyJest("leftLT", mDanePodstawowe.idUzytkownik)
            If mDanePodstawowe.mParametry.CzyJest("topLT", mDanePodstawowe.idUzytkownik) > 0 Then .Top = mDanePodstawowe.mParametry.CzyJest("topLT", mDanePodstawowe.idUzytkownik)
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With

        btUzyj.Visible = Me.Uzyj

    End Sub

    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) _
    Handles Tabelka.DoubleClick
        ' In pick mode a double click chooses the row. Otherwise it opens the editor for the row's
        ' id, like EdytujC.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If Me.Uzyj Then
            mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Me.Close()
        Else
            Try

                If mTowar.IsDisposed Then
                    mTowar = Nothing
                    mTowar = New frmTowar(mBaza, Glo)

                End If
                mTowar.Id() = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                mTowar.ShowDialog(Me)
            Catch
                mTowar = New frmTowar(mBaza, Glo)
                mTowar.Id() = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                mTowar.ShowDialog(Me)
            End Try
            If mTowar.Zapisane Then
                Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mTowar.Nazwa
                Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mTowar.Indeks


                Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mTowar.Jm
                Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mTowar.NazwaVat
                Tabelka.Item(Tabelka.CurrentRowIndex, 5) = Format(mTowar.Cena, "0.00")


                Tabelka.Item(Tabelka.CurrentRowIndex, 6) = Format(mTowar.Cenab, "0.00")
            End If
        End If
    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Tabelka.CurrentCellChanged
        ' Highlights the whole current row so the selection is visible after keyboard or mouse
        ' moves.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btWydruki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWydruki.Click
        Dim A As Point
        ' The menu opens at (-20, 42) relative to the button, which places it just under it.
        A.X = -20 : A.Y = 42
        ContextMenu1.Show(DirectCast(sender, System.Windows.Forms.Control), A)
    End Sub

    Private Sub mnuCennik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCennik.Click
        Dim mWidok As frmWCennik
        ' Reports open as MDI children of the main window and stay independent of this form.
        mWidok = New frmWCennik(mBaza, Me, Glo)
        mWidok.MdiParent = mDanePodstawowe._MDI
        mWidok.Show()
    End Sub

    Private Sub mnuSprzedaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSprzedaz.Click
        Dim mWidok As frmWSprzedazTowarow
        ' The report gets the last search string used by Szukaj.
        mWidok = New frmWSprzedazTowarow(mBaza, Glo, mSzukana2, 0L)
        mWidok.MdiParent = mDanePodstawowe._MDI
        mWidok.Show()
    End Sub

    ''' <summary>
    ''' Runs after a pause in typing and clears the search text, so the next keystroke starts a new
    ''' search. The row filter set by Szukaj stays until Szukaj runs again.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub


    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Tabelka.KeyUp

        ' Nothing to move through until NoweDane has produced a table.
        If myDataSet.Tables.Count < 1 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Up
                ' Keeps the first row highlighted when Up is pressed at the top.
                If Tabelka.CurrentRowIndex = 0 Then Tabelka.Select(0)
            Case Keys.Down
                If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then Tabelka.Select(myDataSet.Tables.Count - 1)
        End Select
    End Sub

    Private Sub Tabelka_Navigate(ByVal sender As Object, ByVal ne As NavigateEventArgs) Handles Tabelka.Navigate

    End Sub

    Private Sub frmListaTowarow_sklep_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Closed
        ' Bounds are saved only in the normal state, so maximised or minimised sizes are never
        ' stored. The keys match those read in Load.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub

        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLT", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLT", .Width, mDanePodstawowe.idUzytkownik)

            mDanePodstawowe.mParametry.Zapisz("leftLT", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLT", .Top, mDanePodstawowe.idUzytkownik)
        End With



    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim mWidok As frmListaTowarySprzedaz
        ' Opens the sales list for the selected product, with Glo as its MDI parent.
        mWidok = New frmListaTowarySprzedaz(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        mWidok.MdiParent = Glo
        mWidok.Show()

    End Sub

    Private Sub btDodajKat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        trDrzewoKategorii.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Wszystkie towary")})
    End Sub

    Private Sub btEdytujKat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        trDrzewoKategorii.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("yyhg hg ghg", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("shg hgfg hfgh", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("asdasd")})}), New System.Windows.Forms.TreeNode("33 75657 675")})

    End Sub

    Private Sub frmListaTowarow_sklep_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' F2 adds, F3 picks (pick mode only), F4 edits, F8 deletes, F10 opens the sales list and
        ' F12 opens the print menu. The edit, pick and delete keys need a loaded table.
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
                'F3 - Użyj zaznaczony 
            Case Keys.F3
                If myDataSet.Tables.Count() < 1 Then Exit Sub
                If Uzyj Then UzyjC()

            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()


            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()
                '       F10 - zestawienie
            Case Keys.F10
                Call Button1_Click(Button1, e)
                '       F12 - Wydruk
            Case Keys.F12
                Call btWydruki_Click(btWydruki, e)

        End Select
    End Sub

    Private Sub frmListaTowarow_sklep_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        ' Turning the timer off and on restarts its interval, so the search is cleared only after
        ' a pause since the last key.
        czas.Enabled = False
        czas.Enabled = True
        If Sz Then Exit Sub


        ' Backspace drops the last character, e.g. "abc" becomes "ab", then the filter is applied
        ' again. An empty string stays empty.
        If Asc(e.KeyChar) = 8 Then
            If Len(mSzukana) > 0 Then mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            lbSzukaj.Text = mSzukana
            Szukaj()
            Exit Sub
        End If

        ' Enter picks the current row in pick mode and is never added to the search text.
        If Asc(e.KeyChar) = 13 Then
            If Uzyj Then
                UzyjC()
            End If
            Exit Sub
        End If
        mSzukana = mSzukana & e.KeyChar
        lbSzukaj.Text = mSzukana
        Szukaj()

    End Sub

    Private Sub mnuZyski_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZyski.Click
        Dim mWidok As frmWZyskiTowarow
        mWidok = New frmWZyskiTowarow(mBaza, Glo, mSzukana2)

        mWidok.MdiParent = mDanePodstawowe._MDI
        mWidok.Show()
    End Sub

    Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles lbSzukaj.Leave
        Sz = False
    End Sub

    Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles lbSzukaj.Enter
        Sz = True
    End Sub

    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lbSzukaj.KeyUp
        ' Enter is skipped. Any other key takes the box's whole text as the search string.
        If Asc(e.KeyCode) = 13 Then Exit Sub

        mSzukana = lbSzukaj.Text

        Szukaj()
    End Sub

    Private Sub trDrzewoKategorii_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trDrzewoKategorii.AfterSelect
        Dim p As String
        p = trDrzewoKategorii.SelectedNode.Text

    End Sub



    ''' <summary>
    ''' Each MouseDown/MouseUp pair swaps the button's icon for its pressed version and back.
    ''' </summary>
    Private Sub btDodaj_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btDodaj.MouseDown
        btDodaj.Image = My.Resources.icon_dodaj2
    End Sub

    Private Sub btDodaj_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btDodaj.MouseUp

        btDodaj.Image = My.Resources.icon_dodaj


    End Sub

    Private Sub btEdycja_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btEdycja.MouseDown
        btEdycja.Image = My.Resources.icon_edytuj2
    End Sub

    Private Sub btEdycja_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btEdycja.MouseUp
        btEdycja.Image = My.Resources.icon_edytuj


    End Sub

    Private Sub btUsun_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btUsun.MouseDown
        btUsun.Image = My.Resources.icon_usun2
    End Sub

    Private Sub btUsun_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btUsun.MouseUp
        btUsun.Image = My.Resources.icon_usun

    End Sub

    Private Sub btUzyj_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btUzyj.MouseDown
        btUzyj.Image = My.Resources.icon_uzyj2
    End Sub


    Private Sub btUzyj_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btUzyj.MouseUp
        btUzyj.Image = My.Resources.icon_uzyj
    End Sub

    Private Sub btWydruki_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btWydruki.MouseDown
        btWydruki.Image = My.Resources.icon_drukuj2
    End Sub

    Private Sub btWydruki_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btWydruki.MouseUp
        btWydruki.Image = My.Resources.icon_drukuj
    End Sub


    Private Sub btZestawienie_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Button1.MouseDown
        Button1.Image = My.Resources.icon_raport2
    End Sub

    Private Sub btZestawienie_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Button1.MouseUp
        Button1.Image = My.Resources.icon_raport
    End Sub
End Class
