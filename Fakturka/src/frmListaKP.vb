' Lists the documents from the dok table whose type belongs to typdok rodzaj 3, newest first, and
' lets the user add, edit, delete, preview and print them. Add, edit and double-click all share
' one editor form kept in Glo.mDokumentKp, and pass Me as Wywolanie. NoweDane loads the rows into
' a DataSet table named "Customers", and StylTabeli binds a column style to that same name, so the
' two names must stay equal. Typed characters build a search string that Szukaj turns into a
' DataView RowFilter, and the timer czas clears it after a pause. Window bounds and column widths
' are saved and restored per user through mDanePodstawowe.mParametry.
Imports System.Data.OleDb

Public Class frmListaKP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Database wrapper received in the constructor; it is passed to every cDok, cTypDok, editor
    ''' form and wydrukKP created here.
    ''' </summary>
    Dim mBaza As cBaza
    ''' <summary>
    ''' Late-bound Object, so its members are resolved only at run time; the code uses it as the
    ''' source of the connection (conect), the holder of the shared editor mDokumentKp, and an MDI
    ''' parent.
    ''' </summary>
    Dim Glo
    ''' <summary>
    ''' True while lbSzukaj has focus, so the form-level KeyPress handler leaves the search text to
    ''' lbSzukaj_KeyUp instead of appending keys twice.
    ''' </summary>
    Private sz As Boolean
    ''' <summary>
    ''' Holds the single "Customers" table; NoweDane replaces the whole DataSet on each reload.
    ''' </summary>
    Private myDataSet As DataSet
    ''' <summary>
    ''' Search text accumulated from key presses; Backspace trims it, and czas_Tick resets it to
    ''' empty.
    ''' </summary>
    Dim mSzukana As String
    Dim dok As cDok

    Dim mSzukana2 As String
    Dim strony As Byte
    Dim Html As String
    Dim Tytul As String
    Dim mTyp As Long
    Dim Id As Long
    Dim _currentPageK As Long

    Dim suma(1) As Decimal
    Dim sumavat(1) As Decimal
    Dim nazwavat(1) As String

    Dim Dokk As cDok
    Dim Poz As cPozycja
    Dim Pozk As cPozycja
    Dim Firma As cFirma
    Dim Lp As Long = 0
    Dim Lpk As Long = 0
    Dim _Podpis As Boolean
    Dim _Opis As Boolean
    Dim _Razem As Boolean
    Dim _WtymVat As Boolean
    Dim _Oryginal As Long
    Dim _Przesuniecie As Long

    Dim currentLine As Long

    Dim _Rabat As Boolean
    Dim _Pkwiu As Boolean

    Dim Przelew As wydrukPrzelewunaPaczke

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()

        mBaza = baza
        Glo = gl
        myDataSet = New DataSet("myDataSet")

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Rows are loaded first and StylTabeli then replaces the table styles; KeyPreview is
        ' turned on afterwards so the form's KeyDown and KeyPress handlers also receive keys typed
        ' while the grid has focus.
        NoweDane()
        StylTabeli()

        'Add any initialization after the InitializeComponent() call

        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Reads the list through an ADODB recordset and copies it into a fresh DataSet with the
    ''' OleDbDataAdapter overload that accepts an ADO recordset. Rows are ordered by date
    ''' descending, then by nr descending within the same date. The aliases data and kontrahent must
    ''' match the MappingName values in StylTabeli. Because the DataSet is new, any RowFilter set
    ''' earlier by Szukaj no longer applies after a reload, although lbSzukaj keeps its text.
    ''' </summary>
    Sub NoweDane()
        Dim rs As New ADODB.Recordset
        Dim myDataAdapter As New OleDbDataAdapter
        rs.Open("select " & _
                        "id," & _
                        "nazwa," & _
                        "sprz as data," & _
                        "nazwak as kontrahent," & _
                        "nip," & _
                        "brutto" & _
                        " from dok where typ in (select id from typdok where rodzaj=3) order by sprz desc, nr desc ", Glo.conect, _
                        ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)
        Try
            myDataSet = New DataSet()
        Catch

        End Try
        myDataAdapter.Fill(myDataSet, rs, "Customers")
        Tabelka.Focus()
        ' Binding by DataSet plus member name ("Customers") is what lets the table style with
        ' MappingName "Customers" take effect.
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub
    ''' <summary>
    ''' Opens the print menu 20 px left of and 42 px below the button's origin, so it drops under
    ''' the button; F12 in frmListaKP_KeyDown opens the same menu at the same offset.
    ''' </summary>
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Dim punkt As Point
        punkt.X = -20
        punkt.Y = 42
        ContextMenu1.Show(sender, punkt)
    End Sub


    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub
    ''' <summary>
    ''' Looks up the id of the document type whose Skrot is "KP" and opens the shared editor for a
    ''' new document of that type. The editor is reused while it is alive. If it was closed and
    ''' disposed, it is rebuilt. If Glo.mDokumentKp has never been set, reading IsDisposed throws,
    ''' and the Catch branch creates the first instance instead. In both paths Typ is set before
    ''' Show, and odpal is called last.
    ''' </summary>
    Private Sub DodajC()


        Dim idf As Long
        Dim dokK As New cTypDok(mBaza)
        dokK.Skrot = "KP"
        dokK.CzyJest()
        idf = dokK.Id
        Try
            If Glo.mDokumentKp.IsDisposed = True Then
                Glo.mDokumentKp = Nothing
                Glo.mDokumentKp = New frmDokumentKp(mBaza, Glo)
                Glo.mDokumentKp.Wywolanie = Me
                Glo.mDokumentKp.MdiParent = Glo
            End If
            Glo.mDokumentKp.Wywolanie = Me
            Glo.mDokumentKp.MdiParent = Glo
            Glo.mDokumentKp.Typ = idf
            Glo.mDokumentKp.Show()
            Glo.mDokumentKp.Focus()
            Glo.mdokumentKp.odpal()

        Catch
            Glo.mDokumentKp = New frmDokumentKp(mBaza, Glo)
            Glo.mDokumentKp.Wywolanie = Me
            Glo.mDokumentKp.Typ = idf
            Glo.mDokumentKp.MdiParent = Glo
            Glo.mDokumentKp.Show()
            Glo.mdokumentKp.odpal()

        End Try
    End Sub

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()

    End Sub
    ''' <summary>
    ''' Deletes the selected document after confirmation. Nothing happens when no row is current
    ''' (index -1) or when the hidden id in column 0 evaluates to 0 through Val. The prompt shows
    ''' the number from column 1, and the list is reloaded only when cDok.Usun reports success.
    ''' </summary>
    Private Sub UsunC()

        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        Beep()
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany dokument " & Tabelka(Tabelka.CurrentRowIndex, 1) & "?", _
            "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim dok As New cDok(mBaza)
            dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            If dok.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then
                NoweDane()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Public refresh that reloads the rows and reapplies the column styles, including the saved
    ''' widths.
    ''' </summary>
    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub

    ''' <summary>
    ''' Highlights the whole row each time the current cell moves, so the selection always shows the
    ''' row that UsunC, EdytujC and the print items will act on.
    ''' </summary>
    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub

    ''' <summary>
    ''' Opens the shared editor on the selected document's id, using the same reuse-or-recreate
    ''' pattern as DodajC. Here the MDI parent is mDanePodstawowe._MDI rather than Glo. The id is
    ''' reassigned only when it differs from the selected row. Show, then odpal, then Focus are
    ''' called in that order. The Catch branch covers an editor that was never created.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If

        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        Dim dok As New cDok(mBaza)
        dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        Try
            If Glo.mDokumentKp.IsDisposed = True Then
                Glo.mDokumentKp = Nothing
                Glo.mDokumentKp = New frmDokumentKp(mBaza, Glo)
                Glo.mDokumentKp.id = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            Glo.mDokumentKp.Wywolanie = Me
            Glo.mDokumentKp.MdiParent = mDanePodstawowe._MDI
            If Glo.mdokumentKp.id <> Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) Then
                Glo.mDokumentKp.id = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            Glo.mDokumentKp.Show()
            Glo.mdokumentKp.odpal()
            Glo.mDokumentKp.Focus()
        Catch
            Glo.mDokumentKp = New frmDokumentKp(mBaza, Glo)
            Glo.mDokumentKp.Wywolanie = Me
            Glo.mDokumentKp.MdiParent = mDanePodstawowe._MDI
            Glo.mDokumentKp.Id = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mDokumentKp.Show()
            Glo.mdokumentKp.odpal()
        End Try
    End Sub

    ''' <summary>
    ''' Preview: wydrukKP is built for the selected id, and the window is shown only when Podglad
    ''' returns True.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        Dim Wydruk As New wydrukKP(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)

        Wydruk.MdiParent = Glo
        Dim _ok As Boolean
        _ok = Wydruk.Podglad
        If _ok = True Then
            Wydruk.Show()
        End If


    End Sub
    ''' <summary>
    ''' Sends the selected document straight to Drukuj without showing the wydrukKP window.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        Dim Wydruk As New wydrukKP(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        Wydruk.MdiParent = Glo
        Wydruk.Drukuj()
    End Sub

    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If myDataSet.Tables.Count < 1 Then
            Exit Sub
        End If
        If e.KeyCode = Keys.Up Then
            If Tabelka.CurrentRowIndex = 0 Then
                Tabelka.Select(0)
            End If
        End If
        If e.KeyCode = Keys.Down Then
            If Tabelka.CurrentRowIndex = (myDataSet.Tables.Count - 1) Then
                Tabelka.Select(myDataSet.Tables.Count - 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a prefix match on nip and nazwa and a substring match on kontrahent. For example,
    ''' typing 12 gives nip like '12%' or nazwa like '12%' or kontrahent like '%12%'. The typed text
    ''' goes through frmListaTowarow.EscapeLike before being spliced into the expression. The grid
    ''' is then rebound to the filtered DefaultView of "Customers", so this requires NoweDane to
    ''' have created that table.
    ''' </summary>
    Private Sub Szukaj()
        Dim poleszukiwane As String = "nazwa"
        Dim szukany As String = frmListaTowarow.EscapeLike(lbSzukaj.Text)

        mSzukana2 = mSzukana
        myDataSet.Tables("Customers").DefaultView.RowFilter = "nip like '" & szukany & "%' or nazwa like '" & szukany & "%' or kontrahent like '%" & szukany & "%'"
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub

    ''' <summary>
    ''' Double-click opens the editor like EdytujC, but it always assigns Id and calls Focus before
    ''' odpal.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        Dim dok As New cDok(mBaza)
        dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        Try
            If Glo.mDokumentKp.IsDisposed = True Then
                Glo.mDokumentKp = Nothing
                Glo.mDokumentKp = New frmDokumentKp(mBaza, Glo)
                Glo.mDokumentKp.Id = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            Glo.mDokumentKp.Wywolanie = Me
            Glo.mDokumentKp.MdiParent = mDanePodstawowe._MDI
            Glo.mDokumentKp.Id = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mDokumentKp.Show()
            Glo.mDokumentKp.Focus()
            Glo.mdokumentKp.odpal()
        Catch
            Glo.mDokumentKp = New frmDokumentKp(mBaza, Glo)
            Glo.mDokumentKP.Wywolanie = Me
            Glo.mDokumentKP.MdiParent = mDanePodstawowe._MDI
            Glo.mDokumentKP.id = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mDokumentKP.Show()
            Glo.mdokumentKp.odpal()
        End Try
    End Sub

    ''' <summary>
    ''' Restores the window's size and position from the per-user parameters heightKP, widthKP,
    ''' leftKP and topKP. A stored width of 200 or less becomes 600, and a height of 50 or less
    ''' becomes 500. For example, an unsaved 0 × 0 window opens at 600 × 500.
    ''' </summary>
    Private Sub frmListaKP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            Me.Height = mDanePodstawowe.mParametry.CzyJest("heightKP", mDanePodstawowe.idUzytkownik)
            Me.Width = mDanePodstawowe.mParametry.CzyJest("widthKP", mDanePodstawowe.idUzytkownik)

            Me.Left = mDanePodstawowe.mParametry.CzyJest("leftKP", mDanePodstawowe.idUzytkownik)
            Me.Top = mDanePodstawowe.mParametry.CzyJest("topKP", mDanePodstawowe.idUzytkownik)
            If Me.Width <= 200 Then
                Me.Width = 600
            End If
            If Me.Height <= 50 Then
                Me.Height = 500
            End If
        End With
        ' The add button is made visible only when Zakupy is 0; otherwise it keeps its designer
        ' setting.
        If mDanePodstawowe.Zakupy = 0 Then

            Me.btDodaj.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the window bounds only in the Normal state, so minimized or maximized bounds are never
    ''' stored. That early exit also skips saving the column widths.
    ''' </summary>
    Private Sub frmListaKP_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightKP", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthKP", .Width, mDanePodstawowe.idUzytkownik)

            mDanePodstawowe.mParametry.Zapisz("leftKP", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topKP", .Top, mDanePodstawowe.idUzytkownik)

        End With
        ' Only columns 1 to 5 are saved, as lkp1 to lkp5; column 0 is the hidden id.
        mDanePodstawowe.mParametry.Zapisz("lkp1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkp2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkp3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkp4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkp5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, mDanePodstawowe.idUzytkownik)

    End Sub

    ''' <summary>
    ''' Rebuilds the grid style. The columns are added in the order id, nazwa, data, kontrahent,
    ''' nip, brutto, and that order gives the indexes 0 to 5 that lkp1 to lkp5 and frmListaKP_Closed
    ''' depend on. On Error Resume Next makes any failing statement be skipped, and execution
    ''' continues with the next one.
    ''' </summary>
    Private Sub StylTabeli()
        On Error Resume Next
        Dim ts1 As New DataGridTableStyle
        Dim TextCol1 As DataGridLabelColumn
        Dim TextCol2 As DataGridLabelColumn
        Dim TextCol5 As DataGridLabelColumn
        Dim TextCol3 As DataGridLabelColumn
        Dim TextCol4 As DataGridLabelColumn
        Dim TextColID As DataGridLabelColumn

        ts1.MappingName = "Customers"


        If KolowanieTabeli Then
            ts1.AlternatingBackColor = Color.LightGray
        End If

        ts1.ReadOnly = True
        ts1.RowHeadersVisible = False

        TextColID = New DataGridLabelColumn
        With TextColID
            .MappingName = "id"
            .HeaderText = "id"
            ' Width 0 hides the id column, but it stays at index 0 so the handlers can read the
            ' document id from it.
            .Width = 0
        End With
        ts1.GridColumnStyles.Add(TextColID)

        TextCol1 = New DataGridLabelColumn
        With TextCol1
            .MappingName = "nazwa"
            .HeaderText = "Numer"
            .NullText = ""
            .Width = 100
        End With
        ts1.GridColumnStyles.Add(TextCol1)

        TextCol3 = New DataGridLabelColumn
        With TextCol3
            .MappingName = "data"
            .HeaderText = "Data wyst."
            .Width = 100
            .NullText = ""
        End With
        ts1.GridColumnStyles.Add(TextCol3)
        TextCol4 = New DataGridLabelColumn
        With TextCol4
            .MappingName = "kontrahent"
            .HeaderText = "Kontrahent"
            .Width = 250
            .NullText = ""


        End With
        ts1.GridColumnStyles.Add(TextCol4)

        TextCol5 = New DataGridLabelColumn
        With TextCol5
            .MappingName = "nip"
            .HeaderText = "NIP"
            .Width = 100
            .NullText = ""
        End With
        ts1.GridColumnStyles.Add(TextCol5)

        TextCol2 = New DataGridLabelColumn
        With TextCol2
            .MappingName = "brutto"
            .HeaderText = "Kwota"
            .Width = 100
            .NullText = ""
            .Alignment = HorizontalAlignment.Right
            ' Right-aligned amount with thousands separators and two decimals; for example, 1234.5
            ' is shown as 1,234.50.
            .Format = "##,#0.00"
        End With
        ts1.GridColumnStyles.Add(TextCol2)
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(ts1)
        ' A saved width replaces the default only when it is above 0, so a missing or zero value
        ' keeps the width set above.
        If mDanePodstawowe.mParametry.CzyJest("lkp1", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles(1).Width = mDanePodstawowe.mParametry.CzyJest("lkp1", mDanePodstawowe.idUzytkownik)
        End If

        If mDanePodstawowe.mParametry.CzyJest("lkp2", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles(2).Width = mDanePodstawowe.mParametry.CzyJest("lkp2", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("lkp3", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles(3).Width = mDanePodstawowe.mParametry.CzyJest("lkp3", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("lkp4", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles(4).Width = mDanePodstawowe.mParametry.CzyJest("lkp4", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("lkp5", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles(5).Width = mDanePodstawowe.mParametry.CzyJest("lkp5", mDanePodstawowe.idUzytkownik)
        End If

    End Sub
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        Dim dok As New cDok(mBaza)
        dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        Dim sql As String
        If dok.Zaplacony = True Then
            sql = "update dok set zaplacony='" & 0 & "' "
            Tabelka.Item(Tabelka.CurrentRowIndex, 7) = 0
            sql = sql & " where id=" & dok.Id
        Else
            sql = "update dok set zaplacony='" & 1 & "' "
            Tabelka.Item(Tabelka.CurrentRowIndex, 7) = 1
            sql = sql & " where id=" & dok.Id
        End If
        mbaza.wykonajSQL(sql)
    End Sub


    ''' <summary>
    ''' Fires after a pause in typing; it empties the search text and its display, then disables
    ''' itself until the next key press.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub


    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        DodajC()

    End Sub


    ''' <summary>
    ''' Prints the selected document through DrukujOryginalKopie.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        Dim Wydruk As New wydrukKP(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        Wydruk.MdiParent = Glo
        Wydruk.DrukujOryginalKopie()
    End Sub

    ''' <summary>
    ''' Prints the selected document through drukujkopie.
    ''' </summary>
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        Dim Wydruk As New wydrukKP(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        Wydruk.MdiParent = Glo
        Wydruk.drukujkopie()
    End Sub

    ''' <summary>
    ''' Prints the selected document through drukujduplikat.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        Dim Wydruk As New wydrukKP(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        Wydruk.MdiParent = Glo
        Wydruk.drukujduplikat()
    End Sub


    ''' <summary>
    ''' Shortcuts: F2 adds, F4 edits, F8 deletes and F12 opens the print menu. Edit and delete are
    ''' skipped while the DataSet has no table.
    ''' </summary>
    Private Sub frmListaKP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2 'dodaj
                DodajC()
            Case Keys.F4 'edytuj
                If myDataSet.Tables.Count < 1 Then
                    Exit Sub
                End If
                EdytujC()
            Case Keys.F8 'usun
                If myDataSet.Tables.Count < 1 Then
                    Exit Sub
                End If
                UsunC()
            Case Keys.F12
                Dim punkt As Point
                punkt.X = -20
                punkt.Y = 42
                ContextMenu1.Show(btDrukuj, punkt)
        End Select
    End Sub


    ''' <summary>
    ''' Setting Enabled to False and then True restarts the czas interval, so the search is cleared
    ''' only after the user stops typing. Comparing Asc of the character with Keys.Back (8) and
    ''' Keys.Enter (13) works because those key codes equal the ASCII codes. For example, "ab"
    ''' followed by Backspace gives "a" and reapplies the filter, while Enter changes nothing.
    ''' </summary>
    Private Sub frmListaKP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        czas.Enabled = False
        czas.Enabled = True
        If sz = True Then
            Exit Sub
        End If
        If Asc(e.KeyChar) = Keys.Back Then
            If Len(mSzukana) > 0 Then
                mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            End If
            lbSzukaj.Text = mSzukana
            Szukaj()
        ElseIf Asc(e.KeyChar) = Keys.Enter Then

        Else
            mSzukana = mSzukana & e.KeyChar
            lbSzukaj.Text = mSzukana
            Szukaj()
        End If

    End Sub

    ''' <summary>
    ''' Leaving the search box hands typed keys back to the form-level search.
    ''' </summary>
    Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Leave
        sz = False
    End Sub

    ''' <summary>
    ''' While the search box has focus, frmListaKP_KeyPress ignores typed characters.
    ''' </summary>
    Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Enter
        sz = True
    End Sub

    ''' <summary>
    ''' Re-reads the whole text of lbSzukaj after a key release and refilters, so direct edits there
    ''' keep mSzukana in step.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If Asc(e.KeyCode) = Keys.Enter Then

        Else
            mSzukana = lbSzukaj.Text
            Szukaj()
        End If
    End Sub

    ''' <summary>
    ''' The MouseDown and MouseUp pairs below swap each button's icon for its pressed variant and
    ''' back, giving visual press feedback.
    ''' </summary>
    Private Sub btDodaj_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseDown

        btDodaj.Image = My.Resources.Resources.icon_dodaj2
    End Sub

    Private Sub btDodaj_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseUp

        btDodaj.Image = My.Resources.Resources.icon_dodaj
    End Sub

    ''' <summary>
    ''' Button1 follows the same pressed and released icon swap as the other buttons.
    ''' </summary>
    Private Sub Button1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseUp
        Button1.Image = My.Resources.Resources.icon_wiecej
    End Sub

    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        Button1.Image = My.Resources.Resources.icon_wiecej2
    End Sub

    Private Sub btEdycja_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseDown

        btEdycja.Image = My.Resources.Resources.icon_edytuj2
    End Sub

    Private Sub btEdycja_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseUp
        btEdycja.Image = My.Resources.Resources.icon_edytuj
    End Sub

    Private Sub btUsun_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseDown
        btUsun.Image = My.Resources.Resources.icon_usun2
    End Sub

    Private Sub btUsun_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseUp
        btUsun.Image = My.Resources.Resources.icon_usun
    End Sub

    Private Sub btDrukuj_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseDown
        btDrukuj.Image = My.Resources.Resources.icon_drukuj2
    End Sub

    Private Sub btDrukuj_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseUp
        btDrukuj.Image = My.Resources.Resources.icon_drukuj
    End Sub
End Class
