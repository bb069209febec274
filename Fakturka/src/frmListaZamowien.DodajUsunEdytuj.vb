' Adds, deletes, edits, previews and prints the documents listed in the Tabelka grid, and opens
' related sales report forms. New documents and edits of ordinary documents go through the single
' frmDokument instance held in Glo.mDokument, while KFV, KWDT and KFVW corrections go through this
' form's korekta field; each is rebuilt when disposed or when using it throws. Every action on a
' row first checks that a row is current and that column 0 holds a nonzero document id, then works
' with that id. A successful delete reloads the grid through NoweDane, and Szukaj narrows the
' "Customers" table view to the search box text.
Partial Public Class frmListaZamowien
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the shared document form for a new document whose type is the one with Skrot "PAR".
    ''' </summary>
    Private Sub DodajParagon()
        Dim typ As Long
        Dim Tdok As cTypDok
        ' CzyJest resolves the Skrot set just before it, and Id is read only after that lookup.
        Tdok = New cTypDok(mBaza)
        Tdok.Skrot = "PAR"
        Tdok.CzyJest()
        typ = Tdok.Id

        Try

            ' A closed form is disposed and cannot be shown again, so a fresh instance replaces it
            ' before any property is set.
            If Glo.mDokument.IsDisposed = True Then
                Glo.mDokument = Nothing
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = Glo
            End If
            ' These are set on every call because the shared instance in Glo may last have been
            ' opened by another caller.
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Typ = typ
            Glo.mDokument.Show()
            Glo.mDokument.Focus()

            ' odpal runs only after Typ is set and the form is shown, so it starts from the type
            ' looked up above.
            Glo.mdokument.odpal()
        Catch
            ' Any failure above, such as Glo.mDokument being Nothing when IsDisposed is read,
            ' lands here and builds a new instance with the same settings, without the Focus call.
            Glo.mDokument = New frmDokument(mBaza, Glo)
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.Typ = typ
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Show()
            Glo.mdokument.odpal()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared document form for a new document of the type whose Skrot is given, the
    ''' same way DodajParagon does for "PAR".
    ''' </summary>
    Private Sub DodajTyp(ByVal Skrot As String)
        Dim typ As Long
        Dim Tdok As cTypDok
        Tdok = New cTypDok(mBaza)
        Tdok.Skrot = Skrot
        Tdok.CzyJest()
        typ = Tdok.Id

        Try
            If Glo.mDokument.IsDisposed = True Then
                Glo.mDokument = Nothing
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = Glo
            End If
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Typ = typ
            Glo.mDokument.Show()
            Glo.mDokument.Focus()

            Glo.mdokument.odpal()
        Catch
            Glo.mDokument = New frmDokument(mBaza, Glo)
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.Typ = typ
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Show()
            Glo.mdokument.odpal()
        End Try
    End Sub

    ''' <summary>
    ''' Each of these wrappers only passes a fixed Skrot to DodajTyp.
    ''' </summary>
    Private Sub DodajP()
        DodajTyp("FPV")
    End Sub

    Private Sub DodajMP()
        DodajTyp("FVMP")
    End Sub

    Private Sub DodajFVW()
        DodajTyp("FVW")
    End Sub

    Private Sub DodajWDT()
        DodajTyp("WDT")
    End Sub

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub

    Private Sub UsunC()

        ' Column 0 holds the document id; Val of an empty cell gives 0, so a blank row has nothing
        ' to delete.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' A nonzero column 8 means a correcting document exists, so the delete is refused and that
        ' value is shown in the message.
        If Tabelka.Item(Tabelka.CurrentRowIndex, 8) <> 0 Then
            MessageBox.Show("Nie można usunąc tego dokumentu." &
                            vbLf & "Istnieje dla niego dokument korygujący " & Tabelka.Item(Tabelka.CurrentRowIndex, 8))

        Else
            Beep()
            If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany dokument " &
                       Tabelka.Item(Tabelka.CurrentRowIndex, 1) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                'czy istnieje dla niego korekta
                Dim dok As New cDok(mBaza)
                ' The document is loaded by id so its Skorygowany value is known before deleting.
                dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
                ' When this document corrects another, the corrected document's korekta column is
                ' reset to '0' first, so it no longer points at a correction that is about to be
                ' removed.
                If dok.Skorygowany <> 0 Then
                    Dim SQL As String
                    SQL = "update dok set korekta='" & CStr(0) & "' "
                    SQL = SQL & " where id=" & CStr(dok.Skorygowany)
                    mBaza.wykonajSQL(SQL)
                    ' The grid is reloaded only when Usun reports success.
                    If dok.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then NoweDane()
                Else
                    If dok.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then NoweDane()
                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' Reloads the data first, then reapplies the grid style to the newly bound rows.
    ''' </summary>
    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        ' Selecting the whole current row keeps it highlighted whenever the current cell moves.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub

    ''' <summary>
    ''' KFV, KWDT and KFVW documents open in the correction form, as on a double-click, and all
    ''' other types open in the shared document form. Both forms are rebuilt when disposed or
    ''' when using them throws.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim dok As New cDok(mBaza)
        dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        Dim korekta As cTypDok
        Dim typ, korektaWDT, korektaFVW As Long
        ' One cTypDok object is reused for three lookups; each CzyJest overwrites Id, so each
        ' value is copied out right after its own lookup.
        korekta = New cTypDok(mBaza)
        korekta.Skrot = "KFV"
        korekta.CzyJest()
        typ = korekta.Id
        korekta.Skrot = "KWDT"
        korekta.CzyJest()
        korektaWDT = korekta.Id
        korekta.Skrot = "KFVW"
        korekta.CzyJest()
        korektaFVW = korekta.Id
        ' Only the three correction types go to frmKorekta; every other type goes to the shared
        ' document form below.
        If dok.Typ = typ Or dok.Typ = korektaWDT Or dok.Typ = korektaFVW Then

            Try
                If Me.korekta.IsDisposed = True Then
                    Me.korekta = Nothing
                    Me.korekta = New frmKorekta(mBaza, Glo)
                End If
                Me.korekta.Wywolanie = Me
                ' Unlike the add methods, editing parents both forms to mDanePodstawowe._MDI.
                Me.korekta.MdiParent = mDanePodstawowe._MDI
                Me.korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Me.korekta.Show()
                ' Odpal runs after ID is set and the form is shown, so it loads the selected
                ' document.
                Me.korekta.Odpal()
                Me.korekta.Focus()
            Catch
                Me.korekta = New frmKorekta(mBaza, Glo)
                Me.korekta.Wywolanie = Me
                Me.korekta.MdiParent = mDanePodstawowe._MDI
                Me.korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Me.korekta.Show()
                Me.korekta.Odpal()

            End Try

        Else


            Try
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New frmDokument(mBaza, Glo)
                    Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                End If
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                ' odpal runs after ID is assigned, so the form opens the selected document rather
                ' than a new one.
                Glo.mdokument.odpal()
                Glo.mDokument.Focus()
            Catch

                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mdokument.odpal()
            End Try

        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim drukuj As New cDrukuj(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        ' The "orginal" parameter defaults to 0 and picks plain preview; 1 picks the
        ' original-and-copy preview, and any other value shows nothing.
        Dim czy As Object = mDanePodstawowe.mParametry.CzyJest("orginal", 0)
        If czy = 0 Then
            drukuj.Podglad()
        ElseIf czy = 1 Then
            drukuj.PodgladOryginalKopie()
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim ws As New frmWSprzedaz(mBaza, Glo, 0)
        ws.MdiParent = mDanePodstawowe._MDI
        ws.Show()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim n As New frmWNieRozliczonaSprzedaz(mBaza, Glo, 0)
        n.MdiParent = mDanePodstawowe._MDI
        n.Show()
    End Sub

    Private Sub mnuRejestry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRejestry.Click
        Dim p As New frmRejestSprzedazy(mBaza, Glo, 0)
        p.MdiParent = mDanePodstawowe._MDI
        p.Show()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' With Licencja 1 the HTML printout is tried first, and cDrukuj.Drukuj is used only when
        ' Wydruk returns 0; otherwise cDrukuj prints directly.
        If mDanePodstawowe.Licencja = 1 Then


            Dim html As New printhtml(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))


            If html.Wydruk() = 0 Then
                Dim wyd As New cDrukuj(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
                wyd.Drukuj()
            End If


        Else
            Dim wyd As New cDrukuj(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
            wyd.Drukuj()

        End If
    End Sub

    Private Sub Tabelka_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp

        ' With no table loaded there is nothing to select or count.
        If myDataSet.Tables.Count < 1 Then Exit Sub

        ' Pressing Up on the first row, or Down on the last row, leaves the grid where it is, so
        ' the row is selected again to keep it highlighted; with 10 rows, Down on index 9 (Count -
        ' 1) re-selects row 9.
        If e.KeyCode = Keys.Up Then If Tabelka.CurrentRowIndex = 0 Then Tabelka.Select(0)
        If e.KeyCode = Keys.Down Then If Tabelka.CurrentRowIndex >= 0 AndAlso Tabelka.CurrentRowIndex = Me.BindingContext(Tabelka.DataSource, Tabelka.DataMember).Count - 1 Then Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub Szukaj()
        Dim pola As String
        pola = "nazwa"

        ' The current search text is kept in mSzukana2 before the new filter is applied.
        mSzukana2 = mSzukana

        ' Apostrophes are doubled so they don't end the filter literal, e.g. O'Neil becomes
        ' O''Neil. LIKE wildcards and brackets match literally.
        Dim tekst As String = frmListaTowarow.EscapeLike(lbSzukaj.Text)
        ' With text "AB", rows match when nip or nazwa starts with AB, or when kontrahent contains
        ' AB anywhere.
        myDataSet.Tables("Customers").DefaultView.RowFilter = "nip like '" & tekst & "%'" & " or nazwa like '" & tekst & "%'" & " or kontrahent like '%" & tekst & "%'"
        ' Rebinding to the filtered DefaultView makes the grid show only the matching rows.
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView


    End Sub
End Class
