' Holds the add, delete, edit, print and search actions of the document list form, all keyed on
' the selected row of Tabelka. Column 0 holds the document id, column 1 the text shown when
' confirming a delete, column 9 the id of a correcting document, and column 11 the type id. New
' and edited documents go through one shared document form kept in Glo.mDokument, which is reused
' while alive and rebuilt when disposed or unusable. Each add looks up the type id by its Skrot
' first, then sets the form's properties, then calls Show and finally odpal. Deletes and modal
' edits reload the list through NoweDane afterwards.
Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form

    Private Sub DodajParagon()
        ' The type id comes from a lookup by Skrot, which sets mTyp.Id once CzyJest has run, so
        ' the Skrot must be assigned before CzyJest.
        Dim mTyp As New cTypDok(mBaza)
        Dim TypId As Long
        mTyp.Skrot = "PAR"
        mTyp.CzyJest()
        TypId = mTyp.Id
        Try
            ' If Glo.mDokument is Nothing, reading IsDisposed throws, and the Catch builds a fresh
            ' form. Any other exception raised in this block also ends in the Catch.
            If Glo.mDokument.IsDisposed = True Then
                Glo.mDokument = Nothing
                Glo.mDokument = New Fakturka.frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = Glo
            End If
            ' Wywolanie and MdiParent are set again outside the If, so a form that is reused
            ' rather than rebuilt is also pointed back at this list.
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Typ = TypId
            ' Typ is assigned before Show, and odpal runs after Show and Focus, so the form
            ' receives the type before it starts.
            Glo.mDokument.Show()
            Glo.mDokument.Focus()
            Glo.mdokument.odpal()
        Catch
            ' This branch repeats the setup on a brand-new form. Focus is not called here.
            Glo.mDokument = New Fakturka.frmDokument(mBaza, Glo)
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.Typ = TypId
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
        Dim mTyp As New cTypDok(mBaza)
        Dim TypId As Long
        mTyp.Skrot = Skrot
        mTyp.CzyJest()
        TypId = mTyp.Id
        Try
            If Glo.mDokument.IsDisposed = True Then
                Glo.mDokument = Nothing
                Glo.mDokument = New Fakturka.frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = Glo
            End If
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Typ = TypId
            Glo.mDokument.Show()
            Glo.mDokument.Focus()
            Glo.mdokument.odpal()
        Catch
            Glo.mDokument = New Fakturka.frmDokument(mBaza, Glo)
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.Typ = TypId
            Glo.mDokument.MdiParent = Glo
            Glo.mDokument.Show()
            Glo.mdokument.odpal()
        End Try
    End Sub

    ''' <summary>
    ''' Each one-line wrapper below passes a fixed type abbreviation to DodajTyp, which looks the
    ''' type up by that Skrot.
    ''' </summary>
    Private Sub DodajC()
        DodajTyp("FV")
    End Sub

    Private Sub DodajP()
        DodajTyp("FPV")
    End Sub

    Private Sub DodajMP()
        DodajTyp("FVMP")
    End Sub

    Private Sub DodajFM()
        DodajTyp("FM")
    End Sub

    Private Sub DodajRachunekUproszczony()
        DodajTyp("RUP")
    End Sub

    Private Sub DodajFVW()
        DodajTyp("FVW")
    End Sub

    Private Sub DodajProformawWalucie()
        DodajTyp("PFW")
    End Sub

    Private Sub DodajWDT()
        DodajTyp("WDT")
    End Sub

    Private Sub DodajRachunek()
        DodajTyp("RAC")
    End Sub

    Private Sub DodajRachunekwWalucie()
        DodajTyp("RAW")
    End Sub

    Private Sub DodajProformaRachunek()
        DodajTyp("PRR")
    End Sub

    Private Sub DodajZamowienie()
        DodajTyp("ZAM")
    End Sub

#Region " Generatory /Pobierania"

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub

    Private Sub UsunC()
        ' CurrentRowIndex is -1 when no row is selected. Val of the id column gives 0 for an empty
        ' or non-numeric cell, so both cases leave without doing anything.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' A non-zero column 9 blocks the delete. For example, if column 9 holds 57, document 57 is
        ' loaded and its Nazwa is named in the refusal message.
        If Tabelka.Item(Tabelka.CurrentRowIndex, 9) <> 0 Then
            'sprawdzenie czy istnieje dokument skorygowany
            Dim kor As New cDok(mBaza)
            kor.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 9)))
            MessageBox.Show("Nie można usunąc tego dokumentu." & Chr(10) & "Istnieje dla niego dokument korygujący " & kor.Nazwa)
            Exit Sub
        End If
        Beep()
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany dokument " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim dok As New cDok(mBaza)
            dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            ' The document being deleted is itself a correction. The original's korekta field is
            ' cleared once the correction is deleted, so the original no longer counts as corrected.
            If dok.Skorygowany <> 0 Then
                Dim mSql1 As String
                ' The statement is built from the loaded document before deletion. For example,
                ' with Skorygowany = 42 it reads "update dok set korekta='0'  where id=42".
                mSql1 = "update dok set korekta='" & 0 & "' "
                mSql1 = mSql1 & " where id=" & dok.Skorygowany
                ' This update runs only when Usun returns True.
                If dok.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then
                    mBaza.wykonajSQL(mSql1)
                    ' The list is reloaded only after a delete that reports success, so a failed
                    ' delete leaves the grid unchanged.
                    NoweDane()
                End If
            Else
                If dok.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then
                    NoweDane()
                End If
            End If
        Else
            Exit Sub
        End If
    End Sub

    Public Sub Odswierz()
        ' NoweDane runs first, so StylTabeli is applied to the freshly loaded data.
        NoweDane()
        StylTabeli()
    End Sub

#End Region

#Region " Obsluga Zdarzen"
    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        ' Selecting the current row keeps the whole-row highlight following the cell cursor.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub
#End Region

#Region " Funkcje"

    ''' <summary>
    ''' Returns the Id that cTypDok holds after looking up the given Skrot, the same lookup DodajTyp
    ''' uses.
    ''' </summary>
    Private Function JakiTyp(ByVal typ As String) As Long
        Dim TD As New cTypDok(mBaza)
        TD.Skrot = typ
        TD.CzyJest()
        Return TD.Id
    End Function

    Private Sub EdytujZAL()
        ' The dialog receives the id cell of the selected row and the value 1. Because ShowDialog
        ' blocks, Odswierz runs only after the dialog closes.
        Dim zaliczka As New frmZaliczka(mBaza, Tabelka.Item(Tabelka.CurrentRowIndex, 0), 1)
        zaliczka.ShowDialog()
        Odswierz()
    End Sub

    ''' <summary>
    ''' An omitted typ is Nothing, which for an Integer means 0.
    ''' </summary>
    Private Sub KorygujZAL(Optional ByVal typ As Integer = Nothing)
        Dim zaliczka As New frmZaliczkaKorekta(mBaza, Tabelka.Item(Tabelka.CurrentRowIndex, 0), typ)
        zaliczka.ShowDialog()
        Odswierz()
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub

    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim typ As New cTypDok(mBaza)
        ' The type id is converted with Convert.ToInt32 instead of Val, so column 11 must hold a
        ' value that converts to an integer.
        typ.CzyJest(Convert.ToInt32(Tabelka.Item(Tabelka.CurrentRowIndex, 11)))
        Dim dok2 As cDok
        Dim kfv As Long
        ' The ZAL and KZAL types open their own modal dialogs and return early. Every other type
        ' loads the document and picks a form by its Skorygowany value.
        If typ.Skrot = "ZAL" Then
            EdytujZAL()
            Exit Sub
        End If
        If typ.Skrot = "KZAL" Then
            KorygujZAL(1)
            Exit Sub
        End If
        dok2 = New cDok(mBaza)
        dok2.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        Dim usun As New cTypDok(mBaza)
        usun.Skrot = "KFV"
        usun.CzyJest()
        kfv = usun.Id
        ' A positive Skorygowany sends the document to the correction form, which is reused while
        ' alive. Otherwise it goes to the shared document form.
        If dok2.Skorygowany > 0 Then
            Try
                ' If korekta is Nothing, IsDisposed throws and the Catch creates a new correction
                ' form.
                If korekta.IsDisposed = True Then
                    korekta = Nothing
                    korekta = New frmKorekta(mBaza, Glo)
                End If
                korekta.Wywolanie = Me
                korekta.MdiParent = mDanePodstawowe._MDI
                korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                korekta.Show()
                korekta.Odpal()
                korekta.Focus()
            Catch
                korekta = New frmKorekta(mBaza, Glo)
                korekta.Wywolanie = Me
                korekta.MdiParent = mDanePodstawowe._MDI
                korekta.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                korekta.Show()
                korekta.Odpal()
            End Try
        Else
            Try
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New Fakturka.frmDokument(mBaza, Glo)
                    Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                End If
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                ' ID is set on every path before Show and odpal, including on a form that is
                ' reused.
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mdokument.odpal()
                Glo.mDokument.Focus()

            Catch
                Glo.mDokument = New Fakturka.frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mdokument.odpal()
            End Try
        End If
    End Sub


#End Region

#Region " Wydruk"

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'Wydruk
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' The document is built for the selected id. Podglad returns whether the preview should be
        ' shown, and the window opens only when it returns True.
        Dim wydruk As New Fakturka.wydrukDokument(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo, False)
        wydruk.MdiParent = Glo
        Dim podgl As Boolean
        podgl = wydruk.Podglad()
        If podgl = True Then wydruk.Show()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSprzedazZaOkres.Click
        ' The three report menu handlers each open a non-modal report window under the MDI parent,
        ' passing 0 as the third argument.
        Dim frmSprzedaz As New frmWSprzedaz(mBaza, Glo, 0)
        frmSprzedaz.MdiParent = mDanePodstawowe._MDI
        frmSprzedaz.Show()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNierozliczoneDokumenty.Click
        Dim frmNie As New frmWNieRozliczonaSprzedaz(mBaza, Glo, 0)
        frmNie.MdiParent = mDanePodstawowe._MDI
        frmNie.Show()
    End Sub

    Private Sub mnuRejestry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRejestry.Click
        Dim frmNie As New frmRejestSprzedazy(mBaza, Glo, 0)
        frmNie.MdiParent = mDanePodstawowe._MDI
        frmNie.Show()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim wydruk As New Fakturka.wydrukDokument(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo, False)
        wydruk.MdiParent = Glo
        ' Drukuj is called with no preview window being shown.
        wydruk.Drukuj()
    End Sub

#End Region
#Region " Klawiszologia"
    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        ' With no tables loaded, the key handler returns before it reads any row count.
        If myDataSet.Tables.Count < 1 Then Exit Sub
        ' At the list edges the current row does not move, so this handler reselects the row
        ' itself. For example, in a view of 10 rows, Down at index 9, which equals Count - 1,
        ' reselects row 9.
        If e.KeyCode = Keys.Up And _
            Tabelka.CurrentRowIndex = 0 _
        Then Tabelka.Select(0)
        ' The count comes from the BindingContext of the bound source, so it reflects the rows
        ' visible under the current filter.
        If e.KeyCode = Keys.Down And Tabelka.CurrentRowIndex >= 0 And _
            Tabelka.CurrentRowIndex = Tabelka.BindingContext(Tabelka.DataSource, Tabelka.DataMember).Count - 1 _
         Then Tabelka.Select(Tabelka.BindingContext(Tabelka.DataSource, Tabelka.DataMember).Count - 1)

    End Sub
#End Region

#Region " Szukajka"

    Private Sub Szukaj()
        Dim temp As String
        temp = "nazwa"
        mSzukana2 = mSzukana
        Dim v As DataView = myDataSet.Tables("Customers").DefaultView
        ' Doubling apostrophes keeps the search text inside the quoted RowFilter literal. For
        ' example, O'Neil becomes O''Neil. LIKE wildcards and brackets match literally.
        Dim fraza As String = frmListaTowarow.EscapeLike(lbSzukaj.Text)
        ' NIP, PESEL and nazwa must start with the phrase, while kontrahent may contain it
        ' anywhere. For example, "Kow" gives nip like 'Kow%' and kontrahent like '%Kow%'.
        v.RowFilter = "nip like '" & fraza & "%' or pesel like '" & fraza & "%' or nazwa like '" & fraza & "%' or kontrahent like '%" & fraza & "%'"
        ' The grid is rebound to the filtered DefaultView, so only the matching rows are shown.
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub

#End Region


End Class
