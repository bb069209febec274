' Handles the document list's "on the basis of" commands, which take the document ID from column 0
' of the selected grid row, load its type through cDok and, only for accepted source types, open
' the shared document window Glo.mDokument on that ID and call one of its Dok_na_* conversions.
' The shared window is reused while alive and rebuilt when it is disposed or when a step on it
' throws; OtworzNaPodstawie holds that sequence for the later handlers, while the first two repeat
' it inline. Other handlers open payment, advance, dispatch-confirmation and print-preview forms
' for the selected row, refreshing the list with Odswierz after modal dialogs. The remaining
' handlers start new documents through the Dodaj* methods or swap button icons on mouse down and
' up.
Imports System.Data.OleDb
Imports FastReport

Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accepted sources are the FPV, FV, PAR, RUP and ZAM types as resolved by JakiTyp; any other
    ''' type only shows a message and opens nothing.
    ''' </summary>
    Private Sub menuRUPnaPodstawie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuRUPnaPodstawie.Click
        ' No current row gives a negative index. Val returns 0 for an empty or non-numeric cell,
        ' so both cases leave before anything is loaded.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim typD As New cDok(mBaza)
        ' CzyJest loads the document with this ID into typD; only its Typ is used, compared
        ' against the numeric codes JakiTyp returns for each short name.
        typD.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        If (typD.Typ = JakiTyp("FPV") Or typD.Typ = JakiTyp("FV") Or typD.Typ = JakiTyp("PAR") Or typD.Typ = JakiTyp("RUP")) Or typD.Typ = JakiTyp("ZAM") Then
            Try
                ' If Glo.mDokument is Nothing, reading IsDisposed throws NullReferenceException
                ' and the Catch block builds a fresh window. A closed form is disposed and cannot
                ' be shown again, so it is replaced here.
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New frmDokument(mBaza, Glo)
                    Glo.mDokument.Wywolanie = Me
                End If
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = _MDI
                ' The document window always takes the ID of the selected row, even if it already
                ' has another document loaded.
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                ' Order matters: ID is set before Show and Odpal, and the conversion runs only
                ' after Odpal, so it follows the load step for that ID.
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_RUP()
                Glo.mDokument.Focus()
            Catch
                ' Reached when the shared window is missing or any step above threw; the whole
                ' sequence is repeated on a new instance, which then stays in Glo.mDokument.
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.MdiParent = _MDI
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_RUP()
            End Try
            ' Runs after either path of the Try, so the picker opens on whichever instance ended
            ' up in Glo.mDokument.
            If typD.Typ = JakiTyp("PAR") Then Glo.mDokument.WybierzKontrahenta()
        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz rachunek uproszczony, fakturę, proformę lub paragon.")
        End If
    End Sub


    ''' <summary>
    ''' Same flow as the RUP handler, but only an FM document is accepted and the conversion is
    ''' Dok_na_FM.
    ''' </summary>
    Private Sub menuFMnaPodstawie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFMnaPodstawie.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim typD As New cDok(mBaza)
        typD.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        If typD.Typ = JakiTyp("FM") Then
            Try
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New frmDokument(mBaza, Glo)
                    Glo.mDokument.Wywolanie = Me
                End If
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = _MDI
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                ' Dok_na_fm and Dok_na_FM name the same method, since Visual Basic identifiers are
                ' case-insensitive.
                Glo.mDokument.Dok_na_fm()
                Glo.mDokument.Focus()
            Catch
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.MdiParent = _MDI
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_FM()
            End Try
        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz fakturę marża.")
        End If
    End Sub

    ''' <summary>
    ''' Opens the shared document window on the selected row's document, as the "na podstawie"
    ''' menus above do before turning it into another kind.
    ''' </summary>
    Private Sub OtworzNaPodstawie()
        ' Callers must already have checked that a row is selected and its ID is non-zero; this
        ' method only opens and loads, leaving the conversion and Focus to the caller.
        Try
            If Glo.mDokument.IsDisposed = True Then
                Glo.mDokument = Nothing
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.Wywolanie = Me
            End If
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.MdiParent = _MDI
            Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mDokument.Show()
            Glo.mDokument.Odpal()
        Catch
            Glo.mDokument = New frmDokument(mBaza, Glo)
            Glo.mDokument.MdiParent = _MDI
            Glo.mDokument.Wywolanie = Me
            Glo.mDokument.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mDokument.Show()
            Glo.mDokument.Odpal()
        End Try
    End Sub

    Private Sub menuFVWnaPodstawie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFVWnaPodstawie.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim typD As New cDok(mBaza)
        typD.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        ' Only the currency VAT documents (FVW, PFW, WDT) can be the source of a currency invoice.
        If typD.Typ = JakiTyp("FVW") Or typD.Typ = JakiTyp("PFW") Or typD.Typ = JakiTyp("WDT") Then
            OtworzNaPodstawie()
            ' Glo.mDokument is read again after OtworzNaPodstawie because that call may have put a
            ' new instance into the field.
            Glo.mDokument.Dok_na_FVW()
            Glo.mDokument.Focus()
        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz fakturę w walucie, proformę w walucie lub WDT.")
        End If
    End Sub

    Private Sub menuWDTnaPodstawie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuWDTnaPodstawie.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim typD As New cDok(mBaza)
        typD.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        ' WDT accepts the same three currency sources as FVW; only the conversion called differs.
        If typD.Typ = JakiTyp("FVW") Or typD.Typ = JakiTyp("PFW") Or typD.Typ = JakiTyp("WDT") Then
            OtworzNaPodstawie()
            Glo.mDokument.Dok_na_WDT()
            Glo.mDokument.Focus()
        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz fakturę w walucie, proformę w walucie lub WDT.")
        End If
    End Sub

    Private Sub menuRachuneknapodstawie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuRachuneknapodstawie.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim typD As New cDok(mBaza)
        typD.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        ' Only the documents without VAT in zloty (RAC, PRR) can be the source of a bill.
        If typD.Typ = JakiTyp("RAC") Or typD.Typ = JakiTyp("PRR") Then
            OtworzNaPodstawie()
            Glo.mDokument.Dok_na_RAC()
            Glo.mDokument.Focus()
        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz rachunek lub proformę rachunku.")
        End If
    End Sub

    Private Sub mnuZamowienienaPostawie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZamowienienaPostawie.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim typD As New cDok(mBaza)
        typD.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        ' The same sources as the VAT invoice made on the basis of a document.
        If typD.Typ = JakiTyp("FPV") Or typD.Typ = JakiTyp("FV") Or typD.Typ = JakiTyp("PAR") Or typD.Typ = JakiTyp("RUP") Or typD.Typ = JakiTyp("ZAM") Then
            OtworzNaPodstawie()
            Glo.mDokument.Dok_na_ZAM()
            Glo.mDokument.Focus()
            ' A receipt carries no buyer data, so the contractor picker is opened.
            If typD.Typ = JakiTyp("PAR") Then Glo.mDokument.WybierzKontrahenta()
        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz fakturę, proformę lub paragon.")
        End If
    End Sub

    ''' <summary>
    ''' Final invoice of an order: a VAT invoice made from the selected order and linked to it, so
    ''' saving it marks the order as paid and final.
    ''' </summary>
    Private Sub mnuFakturaKoncowa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFakturaKoncowa.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim typD As New cDok(mBaza)
        typD.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        If typD.Typ = JakiTyp("ZAM") Then
            OtworzNaPodstawie()
            ' The order's ID goes to Dok_na_FV as an Integer; a cell reading "42" gives Val 42.0,
            ' then CInt 42.
            Glo.mDokument.Dok_na_FV(CInt(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))))
            Glo.mDokument.Focus()
        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz zamówienie.")
        End If
    End Sub

    ''' <summary>
    ''' Advance invoice of the selected order, issued in frmZaliczka as the payment menu does for
    ''' orders.
    ''' </summary>
    Private Sub mnuFakturaZaliczkowa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFakturaZaliczkowa.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim typD As New cDok(mBaza)
        typD.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        If typD.Typ = JakiTyp("ZAM") Then
            ' The final argument 0 is passed the same way in mnuOplac. ShowDialog blocks until the
            ' dialog closes, so Odswierz reloads the list only afterwards.
            Dim zaliczka As New frmZaliczka(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), 0)
            zaliczka.ShowDialog()
            Odswierz()
        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz zamówienie.")
        End If
    End Sub

    Private Sub menuMarza_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuMarza.Click
        ' Ignores the selected row and delegates to DodajFM.
        DodajFM()
    End Sub

    Private Sub menuZestawieniProform_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuZestawieniProform.Click
        Dim frmZestawienie As New frmZestawienieProform(mBaza, Glo)
        ' Parented to mDanePodstawowe._MDI, not to the _MDI field the other windows in this file
        ' use.
        frmZestawienie.MdiParent = mDanePodstawowe._MDI
        frmZestawienie.Show()
    End Sub

    Private Sub btDodaj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseDown
        ' Each MouseDown swaps in the "2" icon variant and the matching MouseUp restores the plain
        ' one, for btDodaj, Button1, btEdycja, btUsun, btKorekta and btDrukuj alike.
        btDodaj.Image = My.Resources.icon_dodaj2
    End Sub

    Private Sub btDodaj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseUp
        btDodaj.Image = My.Resources.icon_dodaj
    End Sub

    Private Sub Button1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseUp
        Button1.Image = My.Resources.icon_wiecej
    End Sub

    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseDown
        Button1.Image = My.Resources.icon_wiecej2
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

    Private Sub btKorekta_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKorekta.MouseDown
        btKorekta.Image = My.Resources.icon_korekta2
    End Sub

    Private Sub btKorekta_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btKorekta.MouseUp
        btKorekta.Image = My.Resources.icon_korekta
    End Sub

    Private Sub btDrukuj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseDown
        btDrukuj.Image = My.Resources.icon_drukuj2
    End Sub

    Private Sub btDrukuj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseUp
        btDrukuj.Image = My.Resources.icon_drukuj
    End Sub

    Private Sub mnuNadanie_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNadanie.Click
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        Dim dok As cDok
        Dim frm As New frmPotwierdzenieNadania(mBaza, Glo)
        dok = New cDok(mBaza)
        dok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))


        ' The form receives both the recipient fields and the contractor's name and address as
        ' properties, independent of what the text boxes below show.
        frm.Odbiorca = dok.Odbiorca
        frm.Odbiorca2 = dok.Odbiorca2
        frm.UlicaOd = dok.UlicaOd
        frm.KodPocztowyOd = dok.KodPocztowyOd
        frm.MiejscowoscOd = dok.MiejscowoscOd

        frm.Kontrahent = dok.NazwaK

        frm.Ulica = dok.Ulica
        frm.KodPocztowy = dok.KodPoczt
        frm.Miejscowosc = dok.Miasto


        ' A non-empty recipient name fills the text boxes from the recipient fields; otherwise
        ' they take the contractor's name, street, postcode and city, and txtOdbiorca2 is not
        ' assigned here.
        If Not dok.Odbiorca = "" Then
            frm.txtOdbiorca.Text = dok.Odbiorca
            frm.txtOdbiorca2.Text = dok.Odbiorca2
            frm.txtUlO.Text = dok.UlicaOd
            frm.txtKodPocztowyO.Text = dok.KodPocztowyOd
            frm.txtMiastoO.Text = dok.MiejscowoscOd

        Else
            frm.txtOdbiorca.Text = dok.NazwaK
            frm.txtUlO.Text = dok.Ulica
            frm.txtKodPocztowyO.Text = dok.KodPoczt
            frm.txtMiastoO.Text = dok.Miasto
        End If
        ' Shown non-modally with Glo as MDI parent, so the list is not refreshed when it closes.
        frm.MdiParent = Glo
        frm.Show()
    End Sub

    Private Sub MenuItem8_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim replyc As Boolean
        ' The last constructor argument is False here and True in menuZPrzelewem_Click, which is
        ' the only difference between the two print handlers.
        Dim wydr As New wydrukDokument(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo, False)
        wydr.MdiParent = Glo

        ' The Boolean from Podglad decides whether the preview form is shown at all; on False the
        ' form is never shown.
        replyc = wydr.Podglad()

        If replyc = True Then
            wydr.Show()
        End If
    End Sub

    Private Sub menuNieProformy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuNieProformy.Click

        ' Independent of the selected row; 0 is passed as the third argument.
        Dim frm As New frmWNieRozliczonaProforma(mBaza, Glo, 0)
        frm.MdiParent = _MDI
        frm.Show()
    End Sub


    Private Sub menuZPrzelewem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuZPrzelewem.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim replyc As Boolean
        ' Same as MenuItem8_Click_1 except that True is passed.
        Dim wydr As New wydrukDokument(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo, True)
        wydr.MdiParent = Glo
        replyc = wydr.Podglad()
        If replyc = True Then
            wydr.Show()
        End If
    End Sub


    ''' <summary>
    ''' This and the following Dodaj* handlers start new documents and ignore the selected row.
    ''' </summary>
    Private Sub mnuProformaRachunek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProformaRachunek.Click
        DodajProformaRachunek()
    End Sub

    Private Sub mnuProfromawWalucie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProfromawWalucie.Click
        DodajProformawWalucie()
    End Sub

    Private Sub mnuRachunekwWalucie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRachunekwWalucie.Click
        DodajRachunekwWalucie()
    End Sub

    Private Sub mnuFaktura_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFaktura.Click
        DodajC()
    End Sub

    Private Sub mnuOplac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOplac.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Dim typD As New cTypDok(mBaza)
        ' Unlike the other handlers, the type comes from the type ID in column 11 of the grid row,
        ' resolved through cTypDok and compared by its short name Skrot, so the document itself is
        ' not loaded.
        typD.CzyJest(Convert.ToInt32(Tabelka.Item(Tabelka.CurrentRowIndex, 11)))
        ' Orders go to the advance dialog, as in mnuFakturaZaliczkowa; every other type goes to
        ' frmOplac with the ID as Long. Each dialog is disposed after it closes and the list is
        ' then refreshed.
        If typD.Skrot = "ZAM" Then
            Dim oplac As New frmZaliczka(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), 0)
            oplac.ShowDialog()
            oplac.Dispose()
            Odswierz()
        Else
            Dim oplac As New frmOplac(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
            oplac.ShowDialog()
            oplac.Dispose()
            Odswierz()
        End If

    End Sub

    Private Sub mnuZamowienie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZamowienie.Click
        DodajZamowienie()
    End Sub
End Class
