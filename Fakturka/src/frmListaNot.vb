' Lists the records of the nota table in a read-only grid and lets the user add, edit, delete,
' search and print them. NoweDane reads the rows through an ADODB recordset into the DataSet table
' "Customers". StylTabeli maps that same table name to grid columns, so the two run in that order
' and must agree on the name and on the column order id, nazwa, data, nabywca, sprzedawca, numer,
' sprzedaz, wystawienie. Add and edit open the frmNota held in mNota as a modal dialog and copy
' its saved values back into the table or grid, so the list changes without a reload. Typed
' characters build a search string that filters the table view, and a timer clears it after a
' pause. Window geometry, column widths and print settings are stored per user through
' mDanePodstawowe.mParametry and read back on the next open.
Imports ADODB
Imports System.Data.OleDb

Public Class frmListaNot
    Dim mBaza As cBaza
    ''' <summary>
    ''' Late-bound object used both as the holder of the open connection (Glo.conect) and as the MDI
    ''' parent of child forms.
    ''' </summary>
    Dim Glo As Object
    ''' <summary>
    ''' True while the search box has focus, so the form-level KeyPress handler leaves typing to the
    ''' box's own KeyUp handler instead of appending every character twice.
    ''' </summary>
    Dim sz As Boolean
    Dim myDataSet As DataSet
    ''' <summary>
    ''' Search text typed while the grid has focus; KeyPress appends to it and czas_Tick resets it
    ''' to empty.
    ''' </summary>
    Dim mSzukana As String
    Dim mSzukana2 As String
    Dim strony As Byte
    Dim Tytul As String
    Dim mTyp As Long
    Dim Id As Long
    Dim _currentPageK As Long
    ''' <summary>
    ''' The note editor reused between calls. It stays Nothing until the first add or edit, so the
    ''' first IsDisposed check throws and the Catch branches create it.
    ''' </summary>
    Dim mNota As frmNota

    Dim Poz As cPozycja
    Dim Firma As cFirma
    Dim Lp As Long = 0
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents _PDoc As System.Drawing.Printing.PrintDocument
    Private pageSetup As PageSetupDialog
    Private currentLine As Long

    ''' <summary>
    ''' Order matters: the dataset must exist before the designer code runs, rows are loaded and
    ''' bound before the table style is applied, and KeyPreview lets the form see F-keys and search
    ''' keystrokes before the grid does.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)

        mBaza = baza
        Glo = gl
        myDataSet = New DataSet("myDataSet")

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        NoweDane()
        StylTabeli()
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Reloads every note, newest issue date and highest number first, and rebinds the grid to the
    ''' fresh "Customers" table.
    ''' </summary>
    Public Sub NoweDane()
        Dim Rs As New Recordset
        Dim mycmd As OleDbDataAdapter
        mycmd = New OleDbDataAdapter
        ' The cursor type 0 and lock type 1 are the ADODB forward-only and read-only options; the
        ' recordset is only read once, to fill the dataset.
        Rs.Open("select id,nazwa,data,nabywca,sprzedawca,data,numer,sprzedaz,wystawienie from nota  order by wystawienie desc, numer desc", Glo.conect, 0, 1)
        Try
            ' A new DataSet is created on each reload, so Fill does not add the rows a second time
            ' to the table already shown.
            myDataSet = New DataSet()
        Catch
        End Try
        ' The OleDbDataAdapter overload that takes an ADODB recordset copies its rows into a table
        ' named "Customers"; StylTabeli's MappingName and Szukaj both look the table up by this
        ' name.
        mycmd.Fill(myDataSet, Rs, "Customers")
        Tabelka.Focus()
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub
    ''' <summary>
    ''' Looks up the document type with the abbreviation "NOT" and opens the editor modally for a
    ''' new note (ID 0). If the editor reports Zapisane, its values become a new row in the table.
    ''' </summary>
    Private Sub DodajC()
        Dim mTyp As Long
        Dim TypK As New cTypDok(mBaza)
        TypK.Skrot = "NOT"
        TypK.CzyJest()
        mTyp = TypK.Id
        Try
            If mNota.IsDisposed Then
                mNota = Nothing
                mNota = New frmNota(mBaza, Glo)
                mNota.MdiParent = Glo
            End If
            ' ID 0 makes the editor start a new note. The Catch branch further down does not set
            ' ID and relies on a freshly created form.
            mNota.ID = 0
            mNota.Typ = mTyp
            mNota.ShowDialog(Me)
        Catch
            mNota = New frmNota(mBaza, Glo)
            mNota.Typ = mTyp
            mNota.ShowDialog(Me)
        End Try
        If mNota.Zapisane Then
            Dim Wiersz As DataRow
            ' The new row is appended at the end of the table; the query's newest-first order is
            ' not applied again until NoweDane reloads.
            Wiersz = myDataSet.Tables(0).NewRow
            Wiersz("nazwa") = mNota.mNazwa
            Wiersz("data") = mNota.mData
            Wiersz("nabywca") = mNota.mNabywca
            Wiersz("sprzedawca") = mNota.mSprzedawca
            Wiersz("numer") = mNota.mNumer
            Wiersz("sprzedaz") = mNota.mSprzedaz
            Wiersz("wystawienie") = mNota.mWystawienie
            ' Id_insert holds the key of the row the editor inserted, so later edits and deletes
            ' of this grid row reach the right record.
            Wiersz("id") = mNota.Id_insert
            myDataSet.Tables(0).Rows.Add(Wiersz)
        End If
    End Sub
    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub
    ''' <summary>
    ''' Deletes the selected note after a Yes/No confirmation. The grid row is removed only when
    ''' cNota.Usun returns True, so a failed database delete leaves the list unchanged.
    ''' </summary>
    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        ' Column 0 is the hidden id column; Val gives 0 for an empty or non-numeric cell, and then
        ' there is nothing to delete.
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Beep()
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany dokument " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim mPit As New cNota(mBaza)
            mPit.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            If mPit.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then
                ' The row is found through the grid's binding context rather than by
                ' CurrentRowIndex, because after a search the grid shows a filtered view whose
                ' positions differ from the table's row indexes.
                myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
                Tabelka.Focus()
            End If
        End If
    End Sub
    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub
    ''' <summary>
    ''' Selects the whole row whenever the current cell moves, so a click on any cell highlights the
    ''' entire record.
    ''' </summary>
    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub
    ''' <summary>
    ''' Opens the selected note in the editor modally and, if it was saved, writes the new values
    ''' into the grid cells. The indexes 1 to 7 follow the column order built in StylTabeli, so that
    ''' order and these assignments must change together.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim mPit As New cNota(mBaza)
        mPit.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        Try
            If mNota.IsDisposed Then
                mNota = Nothing
                mNota = New frmNota(mBaza, Glo)
                mNota.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            mNota.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mNota.ShowDialog(Me)
            ' ShowDialog returns only after the editor closes, so the values read below come from
            ' the finished edit.
            mNota.Focus()
        Catch
            mNota = New frmNota(mBaza, Glo)
            mNota.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mNota.ShowDialog(Me)
        End Try
        If mNota.Zapisane Then
            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mNota.mNazwa
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mNota.mData
            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mNota.mNabywca
            Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mNota.mSprzedawca
            Tabelka.Item(Tabelka.CurrentRowIndex, 5) = mNota.mNumer
            Tabelka.Item(Tabelka.CurrentRowIndex, 6) = mNota.mSprzedaz
            Tabelka.Item(Tabelka.CurrentRowIndex, 7) = mNota.mWystawienie
        End If
    End Sub

    ''' <summary>
    ''' When Up is released on the first row, that row is selected again so the highlight stays on
    ''' it at the top edge.
    ''' </summary>
    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If myDataSet.Tables.Count < 1 Then Exit Sub
        If e.KeyCode = Windows.Forms.Keys.Up Then
            If Tabelka.CurrentRowIndex = 0 Then
                Tabelka.Select(0)
            End If
        End If
        If e.KeyCode = Windows.Forms.Keys.Down Then
            If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then
                Tabelka.Select(myDataSet.Tables.Count - 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters the bound view on the current search box text: numer, nazwa and sprzedawca must
    ''' start with it, nabywca may contain it anywhere. Typing "Kow" keeps a row whose buyer is "Jan
    ''' Kowalski" but not one whose number only contains "Kow" in the middle.
    ''' </summary>
    Private Sub Szukaj()
        Dim Filtr As String = "nazwa"
        mSzukana2 = mSzukana
        ' Quotes are doubled so that the typed text stays inside the RowFilter string literal, and
        ' LIKE wildcards and brackets are bracketed so they match literally.
        Dim Wzorzec As String = frmListaTowarow.EscapeLike(lbSzukaj.Text)
        myDataSet.Tables("Customers").DefaultView.RowFilter = "sprzedawca like '" & Wzorzec & "%' or numer like '" & Wzorzec & "%' or nazwa like '" & Wzorzec & "%' or nabywca like '%" & Wzorzec & "%'"
        ' Binding to the DefaultView makes the grid show only the rows that pass the filter.
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub

    ''' <summary>
    ''' Opens the selected note in the editor without a modal wait, as an MDI child; the grid is not
    ''' updated from this path.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim mPit As New cNota(mBaza)
        mPit.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        Try
            If mNota.IsDisposed Then
                mNota = Nothing
                mNota = New frmNota(mBaza, Glo)
                mNota.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            mNota.MdiParent = mDanePodstawowe._MDI
            mNota.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mNota.Show()
            mNota.Focus()
        Catch
            mNota = New frmNota(mBaza, Glo)
            mNota.MdiParent = mDanePodstawowe._MDI
            mNota.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mNota.Show()
        End Try

    End Sub

    ''' <summary>
    ''' Restores the size and position saved for the current user. A width of 200 or less or a
    ''' height of 50 or less, as when nothing has been saved yet and the values read are zero, falls
    ''' back to 600 by 500.
    ''' </summary>
    Private Sub frmListaNot_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Height = mDanePodstawowe.mParametry.CzyJest("heightnota", idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthnota", idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftnota", idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topnota", idUzytkownik)
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500

        End With
    End Sub

    Private Sub frmListaNot_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' WindowState is 0 only for a normal window, so a minimized or maximized form returns here
        ' and saves neither its geometry nor the column widths below.
        If Me.WindowState Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightnota", .Height, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthnota", .Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftnota", .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topnota", .Top, idUzytkownik)
        End With
        ' Widths of grid columns 1 to 7 are saved under lnota1 to lnota7; the hidden id column 0
        ' is not stored.
        mDanePodstawowe.mParametry.Zapisz("lnota1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lnota2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lnota3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lnota4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lnota5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lnota6", Tabelka.TableStyles(0).GridColumnStyles(6).Width, idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lnota7", Tabelka.TableStyles(0).GridColumnStyles(7).Width, idUzytkownik)
    End Sub

    ''' <summary>
    ''' Builds the read-only table style for "Customers" with the id column at width 0, then applies
    ''' any width above 0 saved on close. With On Error Resume Next, a failing step such as a
    ''' missing column is skipped and the rest still runs.
    ''' </summary>
    Private Sub StylTabeli()
        On Error Resume Next
        Dim tData, tNazwa, tNumer, tDataSprzedazy, tID, tNabywca, tSprzedawca, tDataWystawienia As DataGridLabelColumn
        Dim ts4 As New DataGridTableStyle
        ts4.MappingName = "Customers"
        ' With table colouring switched on, every other row is drawn light gray.
        If mDanePodstawowe.KolowanieTabeli Then ts4.AlternatingBackColor = System.Drawing.Color.LightGray
        ts4.ReadOnly = True
        ts4.RowHeadersVisible = False

        tID = New DataGridLabelColumn
        tID.MappingName = "id"
        tID.HeaderText = "id"
        tID.Width = 0
        ts4.GridColumnStyles.Add(tID)


        tNazwa = New DataGridLabelColumn
        tNazwa.MappingName = "nazwa"
        tNazwa.HeaderText = "Numer"
        tNazwa.NullText = ""
        tNazwa.Width = 80
        ts4.GridColumnStyles.Add(tNazwa)

        tData = New DataGridLabelColumn
        tData.MappingName = "data"
        tData.HeaderText = "Data wyst."
        tData.Width = 80
        tData.NullText = ""
        ts4.GridColumnStyles.Add(tData)


        tNabywca = New DataGridLabelColumn
        tNabywca.MappingName = "nabywca"
        tNabywca.HeaderText = "Nabywca"
        tNabywca.Width = 200
        tNabywca.NullText = ""
        ts4.GridColumnStyles.Add(tNabywca)

        tSprzedawca = New DataGridLabelColumn
        tSprzedawca.MappingName = "sprzedawca"
        tSprzedawca.HeaderText = "Sprzedawca"
        tSprzedawca.Width = 200
        tSprzedawca.NullText = ""
        ts4.GridColumnStyles.Add(tSprzedawca)

        tNumer = New DataGridLabelColumn
        tNumer.MappingName = "numer"
        tNumer.HeaderText = "Numer Fak."
        tNumer.Width = 80
        tNumer.NullText = ""
        ts4.GridColumnStyles.Add(tNumer)

        tDataSprzedazy = New DataGridLabelColumn
        tDataSprzedazy.MappingName = "sprzedaz"
        tDataSprzedazy.HeaderText = "Data sprzedaży"
        tDataSprzedazy.Width = 80
        tDataSprzedazy.NullText = ""
        ts4.GridColumnStyles.Add(tDataSprzedazy)

        tDataWystawienia = New DataGridLabelColumn
        tDataWystawienia.MappingName = "wystawienie"
        tDataWystawienia.HeaderText = "Data wystawienia"
        tDataWystawienia.Width = 80
        tDataWystawienia.NullText = ""
        ts4.GridColumnStyles.Add(tDataWystawienia)

        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(ts4)
        If mDanePodstawowe.mParametry.CzyJest("lnota1", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(1).Width = mDanePodstawowe.mParametry.CzyJest("lnota1", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lnota2", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(2).Width = mDanePodstawowe.mParametry.CzyJest("lnota2", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lnota3", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(3).Width = mDanePodstawowe.mParametry.CzyJest("lnota3", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lnota4", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(4).Width = mDanePodstawowe.mParametry.CzyJest("lnota4", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lnota5", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(5).Width = mDanePodstawowe.mParametry.CzyJest("lnota5", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lnota6", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(6).Width = mDanePodstawowe.mParametry.CzyJest("lnota6", idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lnota7", idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(7).Width = mDanePodstawowe.mParametry.CzyJest("lnota7", idUzytkownik)

    End Sub

    ''' <summary>
    ''' Fires once the user stops typing for the timer interval, because KeyPress restarts the timer
    ''' on each key. It empties the search text but leaves the current filter, so the next key
    ''' starts a new search.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub

    Private Sub frmListaNot_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.F2
                DodajC()
            Case Windows.Forms.Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()
            Case Windows.Forms.Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()
        End Select
    End Sub

    Private Sub frmListaNot_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Turning the timer off and on again restarts its interval from this keystroke.
        czas.Enabled = False
        czas.Enabled = True
        If sz = False Then
            ' Backspace (code 8) drops the last character, so "abc" becomes "ab"; Enter (code 13)
            ' is ignored; any other character is appended and the filter is reapplied at once.
            If Asc(e.KeyChar) = 8 Then
                If Len(mSzukana) > 0 Then mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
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

    ''' <summary>
    ''' Typing straight into the search box copies its whole text into mSzukana and refilters,
    ''' keeping the box and the keyboard search on the same string.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If Asc(e.KeyCode) <> 13 Then
            mSzukana = lbSzukaj.Text
            Szukaj()
        End If
    End Sub
    ''' <summary>
    ''' The print, add, edit and delete buttons show their second icon while the mouse button is
    ''' held and go back to the normal icon on release.
    ''' </summary>
    Private Sub btDodaj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseDown
        btDodaj.Image = My.Resources.icon_dodaj2
    End Sub

    Private Sub btDodaj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseUp
        btDodaj.Image = My.Resources.icon_dodaj

    End Sub
    Private Sub btEdycja_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseDown
        btEdycja.Image = My.Resources.icon_edytuj2

    End Sub
    Private Sub btEdycja_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseUp
        btEdycja.Image = My.Resources.icon_edytuj

    End Sub
    Private Sub btUsun_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseDown
        btUsun.Image = My.Resources.icon_usun2
    End Sub

    Private Sub btUsun_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseUp
        btUsun.Image = My.Resources.icon_usun
    End Sub
    Private Sub btDrukuj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseDown
        btDrukuj.Image = My.Resources.icon_drukuj2
    End Sub

    Private Sub btDrukuj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseUp
        btDrukuj.Image = My.Resources.icon_drukuj
    End Sub

    ''' <summary>
    ''' Prints the selected note: sets up a print document from the user's saved printer,
    ''' orientation, paper size and margins, lets the user confirm them in the dialogs, saves what
    ''' was chosen, and opens the preview form for that note's id.
    ''' </summary>
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Try
            ' Each Dispose has its own Try because the objects are still Nothing on the first
            ' print, and one failure must not stop the others being released.
            Try
                _PDoc.Dispose()
            Catch
            End Try
            Try
                Me.previewDialog.Dispose()
            Catch
            End Try
            Try
                pageSetup.Dispose()
            Catch
            End Try

            _PDoc = New Printing.PrintDocument

            ' An empty saved printer name keeps the system default printer; the Catch at the end
            ' clears this entry so a failing printer is not tried again.
            If mDanePodstawowe.mParametry.CzyJest("drukprzelew", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukprzelew", idUzytkownik)
            End If

            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukprzelewlandscape", idUzytkownik)
            ' The saved paper size is matched by its Kind among the sizes the chosen printer
            ' offers; with no match the printer's default size stays.
            If mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", idUzytkownik) <> 0 Then
                For Each p As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If p.Kind = mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = p
                        Exit For
                    End If
                Next
            End If
            previewDialog = New System.Windows.Forms.PrintPreviewDialog
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            Dim m As New Printing.Margins
            Dim Temp As String
            Temp = mDanePodstawowe.mParametry.CzyJest("lewymarginp", idUzytkownik)
            Try
                ' A saved margin that is empty, or cannot be converted to a number, falls back to
                ' 100.
                If Temp <> "" Then m.Left = Temp Else m.Left = 100
            Catch
                m.Left = 100
            End Try
            Temp = mDanePodstawowe.mParametry.CzyJest("prawymarginp", idUzytkownik)
            Try
                If Temp <> "" Then m.Right = Temp Else m.Right = 100
            Catch
                m.Right = 100
            End Try
            Temp = mDanePodstawowe.mParametry.CzyJest("goramarginp", idUzytkownik)
            Try
                If Temp <> "" Then m.Top = Temp Else m.Top = 100
            Catch
                m.Top = 100
            End Try
            Temp = mDanePodstawowe.mParametry.CzyJest("dolmarginp", idUzytkownik)
            Try
                If Temp <> "" Then m.Bottom = Temp Else m.Bottom = 100
            Catch
                m.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = m
            ' With printer choice switched on, the user picks the printer first and the page setup
            ' dialog then hides its own printer button; cancelling either dialog ends the print
            ' without saving anything.
            If mDanePodstawowe.WyborDrukarki Then
                Dim p As New PrintDialog
                p.Document = _PDoc
                p.AllowPrintToFile = False
                Dim result1 As DialogResult = p.ShowDialog()
                If result1 = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If
            Dim result As DialogResult = pageSetup.ShowDialog
            If result = DialogResult.Cancel Then Exit Sub
            m = _PDoc.DefaultPageSettings.Margins

            ' Each margin, in hundredths of an inch, is divided by 3.94 (about the hundredths of
            ' an inch in a millimetre), rounded by CLng and multiplied by 10: a margin of 100
            ' gives 25.38, rounded to 25, and 250 is stored.
            mDanePodstawowe.mParametry.Zapisz("lewymarginp", CLng(m.Left / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymarginp", CLng(m.Right / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramarginp", CLng(m.Top / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmarginp", CLng(m.Bottom / 3.94) * 10, idUzytkownik)

            mDanePodstawowe.mParametry.Zapisz("drukprzelew", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukprzelewlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukprzelewPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' The preview form loads the note by the id in hidden column 0 and receives the
            ' margins, printer, orientation and paper size chosen above.
            Dim mWydruk As New wydrukWNota(mBaza, Glo, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            mWydruk.MdiParent = Glo
            mWydruk.Podglad(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            mWydruk.Show()

        Catch ex As Exception
            ' Any failure while setting up the print is shown to the user and clears the saved
            ' printer, so the next attempt uses the default printer.
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukprzelew", "", idUzytkownik)
        End Try

    End Sub

End Class
