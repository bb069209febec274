' Lists finance documents from the finanse table, joined to klienci for the counterparty name, in
' a read-only grid, and lets the user add, edit, delete, print and filter them. NoweDane copies an
' ADODB recordset into a DataSet table named "Customers", and StylTabeli maps grid columns onto
' that name. The constructor calls them in that order, and Odswierz repeats both. Add, edit and
' double-click all reuse one document window held on Glo, and build a new one when it is disposed
' or any step throws. Typed keys build mSzukana, which Szukaj applies as a RowFilter. Window
' bounds and column widths are stored per user through mParametry.
Imports ADODB.Recordset
Imports ADODB

Public Class frmListaFinanse
    Dim mBaza As cBaza
    ''' <summary>
    ''' Late-bound object used for the connection (conect), the shared document window
    ''' (mdokumentFinansowy) and as MdiParent for several child forms.
    ''' </summary>
    Dim Glo
    ''' <summary>
    ''' True while lbSzukaj has focus, so the form-level KeyPress does not also edit the search
    ''' text.
    ''' </summary>
    Dim sz As Boolean
    ''' <summary>
    ''' Replaced on every NoweDane call, so any lookup of "Customers" sees the newest load.
    ''' </summary>
    Dim myDataSet As New DataSet("myDataSet")
    Dim mSzukana As String
    Dim finanse As cFinanse
    Dim mSzukana2 As String
    Dim mTyp As Long
    Dim Id As Long

    ''' <summary>
    ''' InitializeComponent must run before NoweDane, which binds data to Tabelka. KeyPreview lets
    ''' the form's KeyDown and KeyPress handlers see keys even when the grid has focus.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        mBaza = baza
        Glo = gl
        InitializeComponent()
        NoweDane()
        StylTabeli()
        Me.KeyPreview = True
    End Sub

    Dim Firma As cFirma

    Public Sub NoweDane()


        Dim rs As New Recordset
        Dim myDataAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim dataOd As DateTime, dobry As DateTime
        Dim aa As String = ""
        ' A positive IleLatWyswietalc limits rows to documents dated from 1 January of a start
        ' year. The day is moved to 1, the month to January, then n-1 years are subtracted. For
        ' example, n = 2 in year Y gives 1 January of Y-1. Zero or less adds no where clause, so
        ' every row is loaded.
        If mDanePodstawowe.IleLatWyswietalc > 0 Then
            dataOd = Now.Date
            dataOd = dataOd.AddDays(-dataOd.Day + 1)
            dataOd = dataOd.AddMonths(-dataOd.Month + 1)
            dataOd = dataOd.AddYears(-mDanePodstawowe.IleLatWyswietalc + 1)
            ' The date is turned into text with the current culture, and dots are replaced with
            ' slashes to build the #...# literal, so the literal depends on that culture's date
            ' format.
            aa = " where data>=#" & Replace(dataOd, ".", "/") & "#"
        End If


        myDataAdapter = New System.Data.OleDb.OleDbDataAdapter
        ' Rows with a non-zero subtyp get negated kwota and dorozliczenia, so they show as
        ' negative values. The left join keeps documents with no matching client, and their
        ' kontrahent is null. Rows come newest first, with nr descending within a date. A
        ' forward-only, read-only cursor is enough because the adapter reads it once.
        rs.Open("select finanse.id,finanse.nazwa,finanse.data,iif([finanse.subtyp]=0,[finanse.kwota],-[finanse.kwota]) as kwota,iif([finanse.subtyp]=0,[finanse.dorozliczenia],-[finanse.dorozliczenia]) as dorozliczenia,klienci.nazwa as kontrahent,finanse.opis from finanse left join klienci on klienci.id=finanse.idkontr " & aa & " order by data desc, finanse.nr desc ", Glo.conect, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            ' A new DataSet is created so a reload does not add rows to the previous "Customers"
            ' table.
            myDataSet = New DataSet()
        Catch

        End Try


        ' Copies the ADODB recordset into table "Customers". That name must match the MappingName
        ' in StylTabeli and the lookups in Szukaj and Tabelka_KeyUp.
        myDataAdapter.Fill(myDataSet, rs, "Customers")

        Tabelka.Focus()
        ' Binding the new DataSet drops any RowFilter set earlier. Text left in lbSzukaj is not
        ' reapplied until the next keystroke.
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Dim mp As Point = New Point(-20, 42)
        ' The offset is relative to the button, so the menu opens just below it.
        ContextMenu1.Show(sender, mp)
    End Sub

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
Handles btDodaj.Click
        Dim mp As Point = New Point(-20, 42)
        cmenuWplata.Show(sender, mp)

    End Sub

    ''' <summary>
    ''' Finds the document type by its short code through cTypDok and passes that type's Id as Typ
    ''' to the shared document window, then calls odpal to start a new document.
    ''' </summary>
    Private Sub DodajC(ByVal skrot As String)
        Dim aa As Long
        Dim mTypDok As New cTypDok(mBaza)
        mTypDok.Skrot = skrot
        mTypDok.CzyJest()
        aa = mTypDok.Id


        ' If mdokumentFinansowy is Nothing, reading IsDisposed throws and the Catch builds a new
        ' window. Any exception later in the block, including from Show or odpal, also lands there
        ' and creates another window.
        Try

            If Glo.mdokumentFinansowy.IsDisposed = True Then
                Glo.mdokumentFinansowy = Nothing

                Glo.mdokumentFinansowy = New frmDokumentFinansowy(mBaza, Glo)
                Glo.mdokumentFinansowy.Wywolanie = Me
                Glo.mdokumentFinansowy.MdiParent = Glo
            End If

            ' Wywolanie, MdiParent and Typ are set on every call, so a reused window gets the
            ' current type.
            Glo.mdokumentFinansowy.Wywolanie = Me
            Glo.mdokumentFinansowy.MdiParent = Glo
            Glo.mdokumentFinansowy.Typ = aa
            Glo.mdokumentFinansowy.Show()
            Glo.mdokumentFinansowy.Focus()
            Glo.mdokumentFinansowy.odpal()


        Catch

            Glo.mdokumentFinansowy = New frmDokumentFinansowy(mBaza, Glo)
            Glo.mdokumentFinansowy.Wywolanie = Me
            Glo.mdokumentFinansowy.Typ = aa
            Glo.mdokumentFinansowy.MdiParent = Glo
            Glo.mdokumentFinansowy.Show()
            Glo.mdokumentFinansowy.odpal()
        End Try
    End Sub


    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
Handles btUsun.Click
        UsunC()
    End Sub
    ''' <summary>
    ''' Row index -1 means no current row. Val of the hidden id column gives 0 for empty or
    ''' non-numeric text, so such rows are skipped.
    ''' </summary>
    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim wynik As Windows.Forms.DialogResult
        Dim finans As cFinanse

        Beep()

        ' Column 1 holds nazwa, shown as "Numer", so the prompt names the document by its number.
        wynik = MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany dokument " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If wynik = Windows.Forms.DialogResult.Yes Then
            finans = New cFinanse(mBaza)
            finans.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            ' The grid reloads only when Usun reports success. StylTabeli is not rerun, because
            ' the new table keeps the "Customers" name the existing style maps to.
            If finans.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then
                NoweDane()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilding the style after the reload also reapplies the saved column widths.
    ''' </summary>
    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        ' Highlights the whole current row whenever the current cell moves.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub

    ''' <summary>
    ''' Opens the selected document in the shared window by setting ID before odpal. Unlike DodajC,
    ''' it parents the window to mDanePodstawowe._MDI.
    ''' </summary>
    Private Sub EdytujC()

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim dok As New cDok(mBaza)
        dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))


        Try
            If Glo.mdokumentFinansowy.IsDisposed = True Then
                Glo.mdokumentFinansowy = Nothing

                Glo.mdokumentFinansowy = New frmDokumentFinansowy(mBaza, Glo)
                Glo.mdokumentFinansowy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            Glo.mdokumentFinansowy.Wywolanie = Me
            Glo.mdokumentFinansowy.MdiParent = mDanePodstawowe._MDI
            Glo.mdokumentFinansowy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

            Glo.mdokumentFinansowy.Show()
            Glo.mdokumentFinansowy.odpal()
            Glo.mdokumentFinansowy.Focus()

        Catch


            Glo.mdokumentFinansowy = New frmDokumentFinansowy(mBaza, Glo)
            Glo.mdokumentFinansowy.Wywolanie = Me
            Glo.mdokumentFinansowy.MdiParent = mDanePodstawowe._MDI
            Glo.mdokumentFinansowy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mdokumentFinansowy.Show()
            Glo.mdokumentFinansowy.odpal()
        End Try

    End Sub

    ''' <summary>
    ''' Preview is shown only when Podglad returns True.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Dim wydruk As wydrukFinanse
        Dim pod As Boolean
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        wydruk = New wydrukFinanse(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        wydruk.MdiParent = Glo
        pod = wydruk.Podglad()
        If pod = True Then
            wydruk.Show()
        End If
    End Sub

    ''' <summary>
    ''' Prints the selected document directly, without showing the print form.
    ''' </summary>
    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim wydruk As wydrukFinanse

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        wydruk = New wydrukFinanse(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        wydruk.MdiParent = Glo
        wydruk.Drukuj()

    End Sub

    ''' <summary>
    ''' At the first row Up, and at the last visible row Down, reselect that row so the highlight
    ''' stays. DefaultView.Count counts only rows passing the current filter.
    ''' </summary>
    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp

        If myDataSet.Tables.Count < 1 Then Exit Sub

        If e.KeyCode = Keys.Up And Tabelka.CurrentRowIndex = 0 Then
            Tabelka.Select(0)
        End If
        If e.KeyCode = Keys.Down And Tabelka.CurrentRowIndex = myDataSet.Tables("Customers").DefaultView.Count - 1 Then
            Tabelka.Select(myDataSet.Tables("Customers").DefaultView.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' nazwa and opis must start with the typed text, while kontrahent may contain it anywhere. For
    ''' example, typing FV keeps rows whose number or description starts with FV, or whose client
    ''' name contains FV. The text goes through frmListaTowarow.EscapeLike before being quoted into
    ''' the filter.
    ''' </summary>
    Private Sub Szukaj()
        mSzukana2 = mSzukana

        Dim pol As String = "nazwa"
        Dim tekst As String = frmListaTowarow.EscapeLike(lbSzukaj.Text)
        myDataSet.Tables("Customers").DefaultView.RowFilter = "opis like '" & tekst & "%' or nazwa like '" & tekst & "%' or kontrahent like '%" & tekst & "%'"

        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView

    End Sub

    ''' <summary>
    ''' Same flow as EdytujC, but Focus is called before odpal here.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim dok As New cDok(mBaza)
        dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        Try
            If Glo.mdokumentFinansowy.IsDisposed = True Then
                Glo.mdokumentFinansowy = Nothing

                Glo.mdokumentFinansowy = New frmDokumentFinansowy(mBaza, Glo)
                Glo.mdokumentFinansowy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

            End If
            Glo.mdokumentFinansowy.Wywolanie = Me
            Glo.mdokumentFinansowy.MdiParent = mDanePodstawowe._MDI
            ' The double-click always loads the clicked document into the shared window.
            Glo.mdokumentFinansowy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

            Glo.mdokumentFinansowy.Show()
            Glo.mdokumentFinansowy.Focus()
            Glo.mdokumentFinansowy.odpal()


        Catch
            Glo.mdokumentFinansowy = New frmDokumentFinansowy(mBaza, Glo)
            Glo.mdokumentFinansowy.Wywolanie = Me
            Glo.mdokumentFinansowy.MdiParent = mDanePodstawowe._MDI
            Glo.mdokumentFinansowy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mdokumentFinansowy.Show()
            Glo.mdokumentFinansowy.odpal()

        End Try

    End Sub

    ''' <summary>
    ''' Restores the size and position saved for this user. A width of 200 or less becomes 600 and a
    ''' height of 50 or less becomes 500, so a stored 0 gives a 600 x 500 window.
    ''' </summary>
    Private Sub frmListaKP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Height() = mDanePodstawowe.mParametry.CzyJest("heightKP", idUzytkownik)
            .Width() = mDanePodstawowe.mParametry.CzyJest("widthKP", idUzytkownik)
            .Left() = mDanePodstawowe.mParametry.CzyJest("leftKP", idUzytkownik)
            .Top() = mDanePodstawowe.mParametry.CzyJest("topKP", idUzytkownik)
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With
    End Sub

    Private Sub frmListaKP_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Bounds are saved only in the Normal state, so maximized or minimized sizes are not
        ' stored.
        If Me.WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightKP", .Height(), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthKP", .Width(), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftKP", .Left(), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topKP", .Top(), idUzytkownik)
        End With
        ' Saves widths of column styles 1 to 6. Index 0 is the hidden id column and is not stored.
        mDanePodstawowe.mParametry.Zapisz("lkp1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkp2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkp3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkp4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkp5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkp6", Tabelka.TableStyles(0).GridColumnStyles(6).Width, idUzytkownik)
    End Sub

    ''' <summary>
    ''' On Error Resume Next skips any failing step, so a partly built style is still added. The
    ''' column order id, nazwa, data, kwota, dorozliczenia, kontrahent, opis gives indexes 0 to 6.
    ''' Keys lkp1 to lkp6 map to indexes 1 to 6, and Tabelka.Item(row, 0) everywhere reads the id.
    ''' </summary>
    Private Sub StylTabeli()
        On Error Resume Next
        Dim rejestr As New DataGridTableStyle()
        rejestr.MappingName = "Customers"
        If mDanePodstawowe.KolowanieTabeli Then
            rejestr.AlternatingBackColor = Color.LightGray
        End If

        rejestr.ReadOnly = True
        rejestr.RowHeadersVisible = False
        Dim col2 As New DataGridLabelColumn 'id
        col2.MappingName = "id"
        col2.HeaderText = "id"
        ' Width 0 hides the id but keeps it at index 0 for the row lookups.
        col2.Width = 0

        Dim col1 As New DataGridLabelColumn ' Numer
        col1.MappingName = "nazwa"
        col1.HeaderText = "Numer"
        col1.NullText = ""
        col1.Width = 100

        Dim col3 As New DataGridLabelColumn 'Data
        col3.MappingName = "data"
        col3.HeaderText = "Data"
        col3.Width = 100
        col3.NullText = ""

        Dim col4 As New DataGridLabelColumn 'Wartość
        col4.MappingName = "kwota"
        col4.HeaderText = "Wartość"
        col4.Width = 100
        col4.NullText = ""
        col4.Alignment = HorizontalAlignment.Right
        ' Groups thousands and keeps two decimals. For example, 1234.5 shows as 1,234.50, with
        ' separators taken from the current culture.
        col4.Format = "##,#0.00"
        Dim colx As New DataGridLabelColumnKP 'doRozliczenia
        colx.MappingName = "dorozliczenia"
        colx.HeaderText = "Do rozliczenia"
        colx.Width = 100
        colx.NullText = ""
        colx.Alignment = HorizontalAlignment.Right
        colx.Format = "##,#0.00"

        Dim col5 As New DataGridLabelColumn 'Kontrahent
        col5.MappingName = "kontrahent"
        col5.HeaderText = "Kontrahent"
        col5.Width = 250
        col5.NullText = ""

        Dim aa As New DataGridLabelColumn 'Opis
        aa.MappingName = "opis"
        aa.HeaderText = "Opis"
        aa.Width = 100
        aa.NullText = ""
        ' Clearing first lets Odswierz call this again without adding a second style with the same
        ' MappingName, which the collection rejects.
        Tabelka.TableStyles.Clear()
        rejestr.GridColumnStyles.Add(col2)
        rejestr.GridColumnStyles.Add(col1)
        rejestr.GridColumnStyles.Add(col3)
        rejestr.GridColumnStyles.Add(col4)
        rejestr.GridColumnStyles.Add(colx)
        rejestr.GridColumnStyles.Add(col5)
        rejestr.GridColumnStyles.Add(aa)

        Tabelka.TableStyles.Add(rejestr)

        ' A stored width is applied only when it is above 0. Otherwise the default width set above
        ' stays.
        If mDanePodstawowe.mParametry.CzyJest("lkp1", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(1).Width = mDanePodstawowe.mParametry.CzyJest("lkp1", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lkp2", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(2).Width = mDanePodstawowe.mParametry.CzyJest("lkp2", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lkp3", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(3).Width = mDanePodstawowe.mParametry.CzyJest("lkp3", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lkp4", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(4).Width = mDanePodstawowe.mParametry.CzyJest("lkp4", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lkp5", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(5).Width = mDanePodstawowe.mParametry.CzyJest("lkp5", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lkp6", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(6).Width = mDanePodstawowe.mParametry.CzyJest("lkp6", idUzytkownik)
    End Sub

    ''' <summary>
    ''' Fires only after no key arrives for a full interval, because KeyPress restarts the timer. It
    ''' clears the search text and label but leaves the last RowFilter in place.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim wydruk As wydrukFinanse
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        wydruk = New wydrukFinanse(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        wydruk.MdiParent = Glo
        wydruk.DrukujOryginalKopie()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim wydruk As wydrukFinanse
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        wydruk = New wydrukFinanse(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        wydruk.MdiParent = Glo
        wydruk.DrukujKopie()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim wydruk As wydrukFinanse
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        wydruk = New wydrukFinanse(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        wydruk.MdiParent = Glo
        wydruk.DrukujDuplikat()

    End Sub

    ''' <summary>
    ''' With KeyPreview on, these shortcuts work from the grid: F2 adds a BP document, F3 a BW
    ''' document, F4 edits, F8 deletes, and F12 opens the print menu under btDrukuj.
    ''' </summary>
    Private Sub frmListaKP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                DodajC("BP")
                Exit Sub
            Case Keys.F3
                DodajC("BW")
                Exit Sub
            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()
                Exit Sub
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()
                Exit Sub
            Case Keys.F12
                Dim mp As Point = New Point(-20, 42)
                ContextMenu1.Show(btDrukuj, mp)
        End Select
    End Sub

    Private Sub frmListaKP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Disabling and re-enabling restarts the timer's countdown on each keystroke.
        czas.Enabled = False
        czas.Enabled = True
        If sz = False Then
            ' Backspace drops the last character, so "ab" becomes "a". Enter is ignored, and any
            ' other character is appended. Each change refilters at once.
            If Asc(e.KeyChar) = 8 Then
                If Len(mSzukana) > 0 Then
                    mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
                End If
                lbSzukaj.Text = mSzukana
                Szukaj()
            ElseIf Asc(e.KeyChar) = 13 Then

            Else
                mSzukana = mSzukana & e.KeyChar
                lbSzukaj.Text = mSzukana
                Szukaj()
            End If

        End If
    End Sub


    Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Leave
        sz = False
    End Sub

    Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Enter
        sz = True
    End Sub

    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If Asc(e.KeyCode) = 13 Then
        Else
            ' When typing directly in lbSzukaj, its whole text replaces mSzukana and the filter is
            ' reapplied.
            mSzukana = lbSzukaj.Text
            Szukaj()
        End If
    End Sub

    ''' <summary>
    ''' The MouseDown and MouseUp handlers swap between the pressed and normal button images.
    ''' </summary>
    Private Sub btDodaj_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseDown
        btDodaj.Image = My.Resources.icon_dodaj2
    End Sub

    Private Sub btDodaj_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseUp
        btDodaj.Image = My.Resources.icon_dodaj
    End Sub

    Private Sub Button1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        btDodajWyplata.Image = My.Resources.icon_wiecej
    End Sub

    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        btDodajWyplata.Image = My.Resources.icon_wiecej2
    End Sub

    Private Sub btEdycja_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseDown
        btEdycja.Image = My.Resources.icon_edytuj2
    End Sub

    Private Sub btEdycja_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseUp
        btEdycja.Image = My.Resources.icon_edytuj
    End Sub

    Private Sub btUsun_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseDown
        btUsun.Image = My.Resources.icon_usun2
    End Sub

    Private Sub btUsun_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseUp
        btUsun.Image = My.Resources.icon_usun
    End Sub

    Private Sub btDrukuj_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseDown
        btDrukuj.Image = My.Resources.icon_drukuj2
    End Sub

    Private Sub btDrukuj_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseUp
        btDrukuj.Image = My.Resources.icon_drukuj
    End Sub

    Private Sub btDodajWyplata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodajWyplata.Click
        Dim mp As Point = New Point(-20, 42)
        ' Opens the second add menu below btDodajWyplata at the same offset as the other buttons.
        cMenuWyplata.Show(sender, mp)
    End Sub

    ''' <summary>
    ''' Each of these four menu items passes a fixed type code (KP, BP, BW or KW) to DodajC.
    ''' </summary>
    Private Sub WypłataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WypłataToolStripMenuItem.Click
        DodajC("KP")
    End Sub

    Private Sub WpłataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WpłataToolStripMenuItem.Click
        DodajC("BP")
    End Sub

    Private Sub mnuWyBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWyBank.Click
        DodajC("BW")
    End Sub

    Private Sub menuWyKasa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuWyKasa.Click
        DodajC("KW")
    End Sub

    ''' <summary>
    ''' These three items each open a new frmWPlatnosci with a different third argument (0, 4 or 5),
    ''' as a child of the main MDI window.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim aa As New frmWPlatnosci(mBaza, Glo, 0)
        aa.MdiParent = mDanePodstawowe._MDI
        aa.Show()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim aa As New frmWPlatnosci(mBaza, Glo, 4)
        aa.MdiParent = mDanePodstawowe._MDI
        aa.Show()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim aa As New frmWPlatnosci(mBaza, Glo, 5)
        aa.MdiParent = mDanePodstawowe._MDI
        aa.Show()
    End Sub

    Private Sub mnuRaportKasowy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRaportKasowy.Click
        ' Opens a new frmWRaportKasowy as a child of the main MDI window.
        Dim aa As New frmWRaportKasowy(mBaza, Glo)
        aa.MdiParent = mDanePodstawowe._MDI
        aa.Show()
    End Sub
End Class
