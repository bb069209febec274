' Holds the document list form's menu, button and timer handlers, together with the table style
' for its grid Tabelka. Every handler that works on a row first checks that a row is selected, and
' most also return when column 0 of that row gives a zero id. The id is then used in one of two
' ways: it is loaded into cDok, or it is passed to a print or document form shown under the MDI
' parent Glo. StylTabeli builds the grid's only table style, taking column widths from per-user
' parameters and colouring choices from mDanePodstawowe. The czas timer clears the typed search
' text once it fires.
Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form

    'zmienne globalne



    ''' ==================================================================================================================
    ''' <summary>
    ''' Metoda dodaje przelew
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        ' A CurrentRowIndex below zero means no row is selected, so nothing is built.
        If Tabelka.CurrentRowIndex < 0 Then Return
        Przelew = Nothing
        ' Any earlier transfer form held in Przelew is dropped, and a fresh one is filled for each
        ' click.
        Przelew = New wydrukPrzelewunaPaczke(mBaza, Tabelka, Glo)
        Dim brutto As Decimal
        Dim kwota As Decimal

        Dim mDok As New cDok(mBaza)
        ' The cell text goes through Val before CLng, so a non-numeric cell gives id 0 instead of
        ' throwing.
        mDok.CzyJest(CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))))

        Dim mFirma As New cFirma(mBaza)
        ' The firm record is reloaded so the sender fields and account number reflect what is
        ' currently stored.
        mFirma.Odswierz()


        Przelew.txtKwota.Text = mDok.Brutto
        Przelew.txtNadawca.Text = mFirma.Nazwa
        Przelew.txtNadawca_ulica.Text = mFirma.Ulica
        Przelew.txtNadawca_Kod.Text = mFirma.KodPoczt
        Przelew.txtNadawca_Miasto.Text = mFirma.Miejscowosc
        Przelew.txtRachunek.Text = mFirma.Nr
        Przelew.txtTelefon.Text = mFirma.Tel1
        Przelew.txtAdresat.Text = mDok.NazwaK
        Przelew.txtAdresat_ul.Text = mDok.Ulica
        Przelew.txtAdresat_kod.Text = mDok.KodPoczt
        Przelew.txtAdresat_miasto.Text = mDok.Miasto
        Przelew.txtTytulem.Text = "pobranie pocztowe faktura nr:" & mDok.Nazwa
        Przelew.Adresat = mDok.NazwaK
        Przelew.AdresatOd = mDok.Odbiorca
        Przelew.Adresat2Od = mDok.Odbiorca2
        Przelew.KodPocztowy = mDok.KodPoczt
        Przelew.KodPocztowyOd = mDok.KodPocztowyOd
        Przelew.Miejscowosc = mDok.Miasto
        Przelew.MiejscowoscOd = mDok.MiejscowoscOd
        Przelew.Ulica = mDok.Ulica
        Przelew.UlicaOd = mDok.UlicaOd
        ' A non-empty Odbiorca switches the form to the receiver option. Otherwise the radio
        ' buttons keep the form's own defaults.
        If mDok.Odbiorca <> "" Then
            Przelew.rbOdbiorca.Checked = True
            Przelew.rbkontrahent.Checked = False
        End If

        ' Each CDec is wrapped separately, so a blank or non-numeric amount counts as 0 and the
        ' other amount still adds. For example, gross 123.45 and an unparsable fee give 123.45 +
        ' 0.
        Try
            brutto = CDec(Przelew.txtKwota.Text)
        Catch
            brutto = 0
        End Try
        Try
            kwota = CDec(Przelew.txtOplata.Text)
        Catch
            kwota = 0
        End Try
        ' Decimal addition is formatted to two places, so 123.45 plus a fee of 5 shows as 128.45,
        ' using the current culture's decimal separator.
        Przelew.lblRazem.Text = Format(brutto + kwota, "0.00")
        Przelew.MdiParent = Glo
        Przelew.Show()
        ' Focus is set after Show so the fee box, which feeds the total, receives input on a
        ' visible form.
        Przelew.txtOplata.Focus()
    End Sub ' przelew ================================================================================================

    ''' <summary>
    ''' The style is rebuilt from scratch on each call. Because of On Error Resume Next, a failing
    ''' step such as a missing parameter is skipped and the remaining columns are still added.
    ''' </summary>
    Private Sub StylTabeli()
        'ustawia zwyk³e kolorowanie tabeli

        On Error Resume Next

        Dim TableStyle1 As New DataGridTableStyle
        ' A DataGrid applies a table style only when its MappingName matches the name of the bound
        ' table, so the data must be bound under this name.
        TableStyle1.MappingName = "Customers"
        If mDanePodstawowe.KolowanieTabeli Then TableStyle1.AlternatingBackColor = Color.LightGray
        TableStyle1.ReadOnly = False
        If mDanePodstawowe.Zakupy = 1 Then
            TableStyle1.RowHeadersVisible = True
        Else
            TableStyle1.RowHeadersVisible = False
        End If


        Dim Column0 As New DataGridLabelColumn
        Column0.MappingName = "id"
        Column0.HeaderText = "id"
        ' The id column is added first with width 0, so its value is in the style but not visible
        ' to the user.
        Column0.Width = 0

        TableStyle1.GridColumnStyles.Add(Column0)

        Dim ColumnK As New DataGridLabelColumn
        ColumnK.MappingName = "nazwa"
        ColumnK.HeaderText = "Numer"
        ColumnK.NullText = ""

        ' CzyJest is asked twice for the same key and user. A positive result becomes the width,
        ' and zero or less falls back to the default. For example, a stored 150 gives 150, and a
        ' missing entry giving 0 leaves 100.
        If mDanePodstawowe.mParametry.CzyJest("ld1", mDanePodstawowe.idUzytkownik) > 0 Then
            ColumnK.Width = mDanePodstawowe.mParametry.CzyJest("ld1", mDanePodstawowe.idUzytkownik)
        Else
            ColumnK.Width = 100
        End If


        TableStyle1.GridColumnStyles.Add(ColumnK)

        Dim ColumnND As New DataGridLabelColumn
        ColumnND.MappingName = "data"
        ColumnND.HeaderText = "Data wyst."
        If mDanePodstawowe.mParametry.CzyJest("ld2", mDanePodstawowe.idUzytkownik) > 0 Then
            ColumnND.Width = mDanePodstawowe.mParametry.CzyJest("ld2", mDanePodstawowe.idUzytkownik)
        Else
            ColumnND.Width = 70
        End If

        ColumnND.NullText = ""

        TableStyle1.GridColumnStyles.Add(ColumnND)

        ' Declared as Object so either column class can be assigned. The property sets that follow
        ' are then resolved by late binding at run time.
        Dim ColumnT As Object
        If mDanePodstawowe.KolowaniePrzeterminowane Then
            ColumnT = New DataGridColoredLabelColumn
        Else
            ColumnT = New DataGridLabelColumn
        End If
        ColumnT.MappingName = "termin"
        ColumnT.HeaderText = "Termin pł."
        If mDanePodstawowe.mParametry.CzyJest("ld3", mDanePodstawowe.idUzytkownik) > 0 Then
            ColumnT.Width = mDanePodstawowe.mParametry.CzyJest("ld3", mDanePodstawowe.idUzytkownik)
        Else
            ColumnT.Width = 70
        End If

        ColumnT.NullText = ""

        TableStyle1.GridColumnStyles.Add(ColumnT)

        Dim ColumnK2 As New DataGridLabelColumn
        ColumnK2.MappingName = "indeks"
        ColumnK2.HeaderText = "Kod"
        If mDanePodstawowe.mParametry.CzyJest("ld4a", mDanePodstawowe.idUzytkownik) > 0 Then
            ColumnK2.Width = mDanePodstawowe.mParametry.CzyJest("ld4a", mDanePodstawowe.idUzytkownik)
        Else
            ColumnK2.Width = 100
        End If
        ColumnK2.NullText = ""
        TableStyle1.GridColumnStyles.Add(ColumnK2)
        Dim ColumnK3 As New DataGridLabelColumn
        ColumnK3.MappingName = "kontrahent"
        ColumnK3.HeaderText = "Kontrahent"
        If mDanePodstawowe.mParametry.CzyJest("ld4", mDanePodstawowe.idUzytkownik) > 0 Then
            ColumnK3.Width = mDanePodstawowe.mParametry.CzyJest("ld4", mDanePodstawowe.idUzytkownik)
        Else
            ColumnK3.Width = 200
        End If
        ColumnK3.NullText = ""
        TableStyle1.GridColumnStyles.Add(ColumnK3)

        Dim ColumnK4 As New DataGridLabelColumn
        ColumnK4.MappingName = "nip"
        ColumnK4.HeaderText = "NIP"
        If mDanePodstawowe.mParametry.CzyJest("ld5", mDanePodstawowe.idUzytkownik) > 0 Then
            ColumnK4.Width = mDanePodstawowe.mParametry.CzyJest("ld5", mDanePodstawowe.idUzytkownik)
        Else
            ColumnK4.Width = 80
        End If
        ColumnK4.NullText = ""
        TableStyle1.GridColumnStyles.Add(ColumnK4)

        Dim ColumnK5 As New DataGridLabelColumn
        ColumnK5.MappingName = "brutto"
        ColumnK5.HeaderText = "Brutto"
        If mDanePodstawowe.mParametry.CzyJest("ld6", mDanePodstawowe.idUzytkownik) > 0 Then
            ColumnK5.Width = mDanePodstawowe.mParametry.CzyJest("ld6", mDanePodstawowe.idUzytkownik)
        Else
            ColumnK5.Width = 80
        End If
        ' The format "0.00" renders 1234.5 as 1234.50. A null amount instead shows the literal
        ' text "0,00", which does not follow the culture.
        ColumnK5.Format = "0.00"

        ColumnK5.NullText = "0,00"
        ColumnK5.Alignment = HorizontalAlignment.Right
        TableStyle1.GridColumnStyles.Add(ColumnK5)


        ' Uses the same choice as the due-date column, so both columns switch to the coloured
        ' class under one option.
        Dim ColumnT2 As Object
        If mDanePodstawowe.KolowaniePrzeterminowane Then
            ColumnT2 = New DataGridColoredLabelColumn
        Else
            ColumnT2 = New DataGridLabelColumn
        End If
        ColumnT2.MappingName = "rozl"
        ColumnT2.HeaderText = "Czy rozl."
        If mDanePodstawowe.mParametry.CzyJest("ld7", mDanePodstawowe.idUzytkownik) > 0 Then
            ColumnT2.Width = mDanePodstawowe.mParametry.CzyJest("ld7", mDanePodstawowe.idUzytkownik)
        Else
            ColumnT2.Width = 50
        End If


        ColumnT2.NullText = ""

        TableStyle1.GridColumnStyles.Add(ColumnT2)


        Dim ColumnT5 As New DataGridLabelColumn
        ColumnT5.MappingName = "korekta"
        ' The columns korekta, skorygowany, typ and iskoncowa are added with width 0. They carry
        ' their values in the style without taking visible space.
        ColumnT5.Width = 0

        TableStyle1.GridColumnStyles.Add(ColumnT5)

        Dim ColumnT6 As New DataGridLabelColumn
        ColumnT6.MappingName = "skorygowany"
        ColumnT6.Width = 0

        TableStyle1.GridColumnStyles.Add(ColumnT6)

        Dim ColumnT3 As New DataGridLabelColumn
        ColumnT3.MappingName = "typ"
        ColumnT3.Width = 0

        TableStyle1.GridColumnStyles.Add(ColumnT3)

        Dim ColumnT4 As New DataGridLabelColumn
        ColumnT4.MappingName = "iskoncowa"
        ColumnT4.Width = 0

        TableStyle1.GridColumnStyles.Add(ColumnT4)

        ' Clearing first lets StylTabeli be called again without adding a second style for the
        ' same mapping name.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(TableStyle1)


    End Sub


    Private Sub mnuWplataKasa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWplataKasa.Click
        If Tabelka.CurrentRowIndex < 0 Then Return
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Return
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDoPdf.Click
        If Tabelka.CurrentRowIndex < 0 Then Return
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Return
        ' The id is checked to be nonzero before the print form is built, and the form is then
        ' asked directly for PDF output.
        Dim wydruk As New wydrukDokument(mBaza, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))), Glo, False) 'pdf
        wydruk.MdiParent = Glo
        wydruk.Pdf()
    End Sub

    Private Sub czas_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles czas.Tick
        ' Resetting mSzukana and the label, then disabling the timer, makes the timer a one-shot.
        ' Each time it is enabled elsewhere it clears the search text once.
        mSzukana = ""
        lbSzukaj.Text = ""

        czas.Enabled = False
    End Sub

    ''' ============================================================================================================
    ''' <summary>
    ''' Menu kontekstowe, tworzy fakturę VAT na podstawie wybranego dokumentu
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuFakturaVatNaPodstawie.Click

        If Tabelka.CurrentRowIndex < 0 Then Return
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Return
        Dim mDok As New cDok(mBaza)
        mDok.CzyJest(CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))))
        ' Only these five type codes proceed. The checks use Or, not OrElse, so every JakiTyp call
        ' runs even after a match.
        If mDok.Typ = JakiTyp("FPV") Or mDok.Typ = JakiTyp("FV") Or mDok.Typ = JakiTyp("PAR") Or mDok.Typ = JakiTyp("RUP") Or mDok.Typ = JakiTyp("ZAM") Then
            Try
                ' The shared frmDokument in Glo is reused while it is alive and recreated once it
                ' is disposed. If it is Nothing, reading IsDisposed throws and the Catch branch
                ' builds a new one.
                If Glo.mDokument.IsDisposed = True Then
                    Glo.mDokument = Nothing
                    Glo.mDokument = New frmDokument(mBaza, Glo)
                    Glo.mDokument.Wywolanie = Me
                End If
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                ' The selected row's id is always loaded, replacing any document already open in
                ' the form.
                Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                ' The order is: ID, then Show, then Odpal, then Dok_na_FV. The Catch branch
                ' repeats the same sequence on a new form, so an exception in any of these steps
                ' also ends up there.
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_FV()
                Glo.mDokument.Focus()
            Catch
                ' Any exception in the block above lands here, and a new form replaces whatever
                ' Glo held.
                Glo.mDokument = New frmDokument(mBaza, Glo)
                Glo.mDokument.MdiParent = mDanePodstawowe._MDI
                Glo.mDokument.Wywolanie = Me
                Glo.mDokument.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                Glo.mDokument.Show()
                Glo.mDokument.Odpal()
                Glo.mDokument.Dok_na_FV()
            End Try
            ' For a receipt (PAR), the contractor is selected after conversion, on whichever form
            ' instance is now in Glo.
            If mDok.Typ = JakiTyp("PAR") Then
                Glo.mDokument.WybierzKontrahenta()
            End If
        Else
            MsgBox("Nieodpowiedni typ dokumentu. Wybierz fakturę, proformę lub paragon.")
        End If
    End Sub


    ''' ===============================================================================================
    ''' <summary>
    ''' Zak³adka z menu tworzenia dokumentów
    ''' </summary>
    Private Sub MenuItem16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProforma.Click
        DodajP()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim m As New Point(-20, 42)
        ' The menu opens relative to the clicked control, 20 pixels to its left and 42 pixels
        ' below its top.
        ContextMenu3.Show(sender, m)
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuFakturaMP.Click
        Call DodajMP()
    End Sub

    ''' ======================================================================================================================
    ''' <summary>
    ''' Menu kontekstowe wysy³ania dokumentu na email
    ''' </summary>
    Private Sub MenuItem18_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWyslij.Click
        If Tabelka.CurrentRowIndex < 0 Then Return
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Return
        Dim mFirma As New cFirma(mBaza)
        mFirma.Odswierz()
        ' The email is sent only when the firm's sender address is filled in. Otherwise the user
        ' is told to set the SMTP data, and no print form is created.
        If mFirma.EmailFrom <> "" Then
            Dim wydruk As New wydrukDokument(mBaza, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))), Glo, False) 'pdf
            wydruk.MdiParent = Glo
            wydruk.Email()
        Else
            MessageBox.Show("Nie można wysłać wiadomości. Proszę ustawić parametry SMTP w danych firmy.", "Wysylanie wiadomości", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub MenuItem19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles menuParagon.Click
        Call DodajParagon()

    End Sub
End Class
