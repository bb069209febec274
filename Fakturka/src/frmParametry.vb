''' <summary>
''' Edits the program's settings: numbering for each document type, print column widths, printing
''' and display flags, which printer each report uses, and the invoice template path. The
''' constructor walks every document type with a cTypDok cursor to fill cbTyp, and puts a subset
''' into cbDomyslnyDokument. The Load handler then fills the other controls from mDanePodstawowe,
''' its mParametry store and Glo.oSettings. It also enables features by Licencja and Zakupy and
''' lists the installed printers. Picking a type reloads its name, format and next number into mTyp.
''' btZapisz writes that type back with popraw, copies the form into mDanePodstawowe and stores each
''' value with mParametry.Zapisz before saving oSettings.
''' </summary>
Public Class frmParametry
    ''' <summary>
    ''' Database handle passed to the constructor; both cTypDok objects are built on it.
    ''' </summary>
    Private mBaza As cBaza
    ''' <summary>
    ''' The document type being edited: CzyJest loads it by Id and popraw writes it back, so Save
    ''' stores whichever type was last loaded here.
    ''' </summary>
    Private mTyp As cTypDok
    ''' <summary>
    ''' Declared as Object, so oSettings and its members are resolved at run time; only oSettings is
    ''' used, for the invoice template path.
    ''' </summary>
    Dim Glo As Object

    ''' <summary>
    ''' Stores baza and gl before InitializeComponent, then builds the document-type lists, so both
    ''' combo boxes already have data sources when Load runs.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()

        mBaza = baza

        Glo = gl

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        mTyp = New cTypDok(mBaza)

        Dim i As Long
        Dim typ As cTypDok
        Dim wartosc As String
        Dim l As System.Collections.ArrayList
        Dim lDomyslne As System.Collections.ArrayList

        ' A separate cTypDok is used as the cursor, so walking all types never disturbs mTyp,
        ' which holds the selected type.
        typ = New cTypDok(mBaza)
        l = New System.Collections.ArrayList
        lDomyslne = New System.Collections.ArrayList


        ' The cursor is refreshed and rewound before the loop; each pass reads the current row,
        ' and nastepny at the bottom advances until czykoniec reports the end.
        typ.Odswierz()

        typ.poczatek()

        i = 1

        l = New System.Collections.ArrayList
        Do While Not typ.czykoniec

            ' Known abbreviations get fixed labels. Entries in l carry the numeric Id, which
            ' mTyp.CzyJest and popraw take. Entries in lDomyslne carry the Skrot instead, because
            ' the default document is stored and compared as that abbreviation. Correction types
            ' such as KFV and KFM go only into l, so they can be renumbered but never chosen as
            ' the default document.
            Select Case typ.Skrot
                Case "FV"
                    wartosc = "Faktura"
                    l.Add(New ListValues(wartosc, typ.Id))

                    lDomyslne.Add(New ListValues(wartosc, typ.Skrot))

                    i = i + 1
                Case "KFV"
                    wartosc = "Faktura korygująca"
                    l.Add(New ListValues(wartosc, typ.Id))

                    i = i + 1
                Case "FM"
                    wartosc = "Faktura marża"
                    l.Add(New ListValues(wartosc, typ.Id))

                    lDomyslne.Add(New ListValues(wartosc, typ.Skrot))
                    i = i + 1
                Case "KFM"
                    wartosc = "Faktura korygująca marża"
                    l.Add(New ListValues(wartosc, typ.Id))

                    i = i + 1

                ' Types guarded by Licencja = 1 are left out of both lists when that test fails,
                ' so their numbering cannot be edited here.
                Case "WDT"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Wewnątrzwspólnotowa dostawa towaru"
                        l.Add(New ListValues(wartosc, typ.Id))

                        lDomyslne.Add(New ListValues(wartosc, typ.Skrot))

                        i = i + 1
                    End If
                Case "KWDT"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Wewnątrzwspólnotowa korekta dostawy towaru"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If
                Case "FPV"
                    wartosc = "Proforma"
                    l.Add(New ListValues(wartosc, typ.Id))

                    lDomyslne.Add(New ListValues(wartosc, typ.Skrot))

                    i = i + 1
                Case "FVW"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Faktura w walucie"
                        l.Add(New ListValues(wartosc, typ.Id))

                        lDomyslne.Add(New ListValues(wartosc, typ.Skrot))
                        i = i + 1
                    End If
                Case "KFVW"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Korekta faktury w walucie"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If
                Case "PFW"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Proforma walutowa"
                        l.Add(New ListValues(wartosc, typ.Id))

                        lDomyslne.Add(New ListValues(wartosc, typ.Skrot))

                        i = i + 1
                    End If

                ' These two codes add nothing whether or not the test passes, and because they
                ' match a Case they also skip the Case Else fallback.
                Case "FVMP"
                    If mDanePodstawowe.Licencja = 1 Then
                    End If
                Case "FKMP"
                    If mDanePodstawowe.Licencja = 1 Then
                    End If

                Case "PAR"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Paragon"
                        l.Add(New ListValues(wartosc, typ.Id))

                        lDomyslne.Add(New ListValues(wartosc, typ.Skrot))
                        i = i + 1
                    End If

                Case "FZ"
                    ' Purchase types depend on Zakupy being above zero, not on Licencja.
                    If mDanePodstawowe.Zakupy > 0 Then
                        wartosc = "Faktura zakupu"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If
                Case "KFZ"
                    If mDanePodstawowe.Zakupy > 0 Then
                        wartosc = "Korekta faktury zakupu"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If
                Case "GW"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Gwarancja"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If
                Case "KP"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Kasa przyjmie"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If
                Case "RUP"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Rachunek uproszczony"
                        l.Add(New ListValues(wartosc, typ.Id))

                        lDomyslne.Add(New ListValues(wartosc, typ.Skrot))
                        i = i + 1
                    End If
                Case "RAC"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Rachunek"
                        l.Add(New ListValues(wartosc, typ.Id))

                        lDomyslne.Add(New ListValues(wartosc, typ.Skrot))
                        i = i + 1
                    End If
                Case "PRR"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Proforma bez VAT"
                        l.Add(New ListValues(wartosc, typ.Id))

                        lDomyslne.Add(New ListValues(wartosc, typ.Skrot))
                        i = i + 1
                    End If
                Case "KRU"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Korekta rachunku uproszczonego"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If
                Case "KRA"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Korekta rachunku"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If
                Case "RAW"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Rachunek walutowy"
                        l.Add(New ListValues(wartosc, typ.Id))

                        lDomyslne.Add(New ListValues(wartosc, typ.Skrot))
                        i = i + 1
                    End If
                Case "KRAW"
                    If mDanePodstawowe.Licencja = 1 Then
                        wartosc = "Korekta rachuneku walutowego"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If

                Case "NOT"
                    wartosc = "Nota korygująca"
                    l.Add(New ListValues(wartosc, typ.Id))

                    i = i + 1
                Case "ZMO"
                    ' ZMO is listed only when Sklep = 1.
                    If mDanePodstawowe.Sklep = 1 Then
                        wartosc = "Zamówienie obce"
                        l.Add(New ListValues(wartosc, typ.Id))

                        i = i + 1
                    End If

                ' Any abbreviation not named above is shown with the type's own stored Nazwa; for
                ' example, a type with an unknown Skrot still appears, labelled by its Nazwa, and
                ' can be renumbered.
                Case Else
                    wartosc = typ.Nazwa
                    l.Add(New ListValues(wartosc, typ.Id))

                    i = i + 1

            End Select
            typ.nastepny()

        Loop

        ' ListValues exposes LongName and ShortName. Here SelectedValue is the type Id, while in
        ' cbDomyslnyDokument it is the abbreviation. Binding can raise SelectedIndexChanged, whose
        ' handler uses mTyp, which is why mTyp is created before this.
        cbTyp.DataSource = l
        cbTyp.DisplayMember = "LongName"
        cbTyp.ValueMember = "ShortName"

        ' Selecting index 0 throws on an empty list and CzyJest may fail for a type without
        ' numbering; either way the three text boxes are simply left empty.
        Try
            cbTyp.SelectedIndex = 0
            mTyp.CzyJest(cbTyp.SelectedValue)
            txtNazwa.Text = mTyp.Nazwa
            txtFormula.Text = mTyp.Format
            Me.txtNumer.Text = mTyp.Nr

        Catch
            'do nothing
        End Try

        cbDomyslnyDokument.DataSource = lDomyslne
        cbDomyslnyDokument.DisplayMember = "LongName"
        cbDomyslnyDokument.ValueMember = "ShortName"
        Try
            ' Selects each entry in turn until its abbreviation equals the saved DomyslnyDokument.
            ' For example, with FV, FM, PAR and a saved value of FM, it stops at index 1. If
            ' nothing matches, the last entry stays selected. With an empty list the loop body
            ' never runs.
            For i = 0 To cbDomyslnyDokument.Items.Count - 1
                cbDomyslnyDokument.SelectedIndex = i
                If cbDomyslnyDokument.SelectedValue = mDanePodstawowe.DomyslnyDokument Then
                    Exit For
                End If
            Next

        Catch
            'do nothing
        End Try

    End Sub

    ''' <summary>
    ''' Closes without saving form fields; printer choices made with Button1 are already stored by
    ''' then.
    ''' </summary>
    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads name, format and number each time another type is picked, converting the Id with
    ''' CLng. If loading fails the error is swallowed and the boxes keep what they showed before.
    ''' </summary>
    Private Sub cbTyp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTyp.SelectedIndexChanged
        Try
            mTyp.CzyJest(CLng(cbTyp.SelectedValue))
            txtNazwa.Text = mTyp.Nazwa
            txtFormula.Text = mTyp.Format
            Me.txtNumer.Text = mTyp.Nr
        Catch
            'nie ma takiego numeratora
        End Try

    End Sub

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ' All seven column-width boxes must be filled or nothing at all is saved; the copies box
        ' txtIlosc is not checked here but defaulted to 0 further down.
        If txtLp.Text = "" Or txtWartosc.Text = "" Or txtPkwiu.Text = "" Or txtVat.Text = "" Or txtRabat.Text = "" Or txtJm.Text = "" Or txtIloscs.Text = "" Then
            MsgBox("Uzupełnij szerokości kolumn")
            Exit Sub
        End If
        ' txtNumer only accepts digits and backspace from the keyboard, so typed content converts
        ' with CLng.
        mTyp.Nr = CLng(Me.txtNumer.Text)
        ' Backslashes become forward slashes and every '[' is dropped, e.g. "FV\[NR]\RR" is stored
        ' as "FV/NR]/RR".
        mTyp.Format = Me.txtFormula.Text.Replace("\", "/").Replace("[", "")
        mTyp.Nazwa = txtNazwa.Text
        ' Writes the type back under the Id currently selected in cbTyp, which is the same Id the
        ' text boxes were loaded from.
        mTyp.popraw(cbTyp.SelectedValue)

        If txtIlosc.Text = "" Then txtIlosc.Text = 0

        With Me
            ' Zapisz takes a key, a value and a third argument. It is 0 for most keys and
            ' mDanePodstawowe.idUzytkownik for three of them, and Load reads the 0-keyed ones back
            ' with CzyJest(key, 0).
            mDanePodstawowe.mParametry.Zapisz("kopii", Me.txtIlosc.Text, 0)
            ' These two combos are saved by position, and Load restores them with SelectedIndex,
            ' so reordering their items changes what stored values mean.
            mDanePodstawowe.mParametry.Zapisz("orginal", Me.cbRodzaj.SelectedIndex, 0)
            mDanePodstawowe.mParametry.Zapisz("IleLatWyswietalc", Me.cbIleLatWyswietlania.SelectedIndex, 0)
            mDanePodstawowe.mParametry.Zapisz("DomyslnyDokument", Me.cbDomyslnyDokument.SelectedValue, 0)
            ' Applied to mDanePodstawowe straight away as well as stored, so the rest of the
            ' program sees the new value in this session.
            mDanePodstawowe.IleLatWyswietalc = Me.cbIleLatWyswietlania.SelectedIndex

            mDanePodstawowe.mParametry.Zapisz("brutto", Me.cbBrutto.Checked, 0)

            mDanePodstawowe.mParametry.Zapisz("przedrabatem", Me.cbPrzedRabatem.Checked, 0)
            ' Val reads the leading number and gives 0 for empty or non-numeric text, e.g. ""
            ' gives 0 and "3" gives 3.
            mDanePodstawowe.mParametry.Zapisz("Miejsc_po_przecinku", Val(txtMiejscpoprzecinku.Text), 0)
            mDanePodstawowe.mParametry.Zapisz("PrzecinkiNaWydruku", Me.cbPrzecinkiNaWydruku.Checked, 0)


            mDanePodstawowe.DomyslnyDokument = Me.cbDomyslnyDokument.SelectedValue
            mDanePodstawowe.Miejsc_po_przecinku = Val(txtMiejscpoprzecinku.Text)
            mDanePodstawowe.PrzecinkiNaWydruku = Me.cbPrzecinkiNaWydruku.Checked

            ' The number mask is "0." followed by one zero per decimal place: 2 gives "0.00",
            ' while 0 leaves "0." because the loop does not run.
            mDanePodstawowe.Maska = "0."
            Dim i As Integer
            For i = 1 To mDanePodstawowe.Miejsc_po_przecinku
                mDanePodstawowe.Maska = mDanePodstawowe.Maska & "0"
            Next

            ' Empty width boxes are rejected at the start, before anything is written.
            mDanePodstawowe.szLp = CInt(txtLp.Text)
            ' CInt runs only after the emptiness check, and these boxes accept only digits and
            ' backspace from the keyboard.
            mDanePodstawowe.szWartosc = CInt(txtWartosc.Text)
            mDanePodstawowe.szPkwiu = CInt(txtPkwiu.Text)
            mDanePodstawowe.szVat = CInt(txtVat.Text)
            mDanePodstawowe.szRabat = CInt(txtRabat.Text)
            mDanePodstawowe.szJm = CInt(txtJm.Text)
            mDanePodstawowe.szIlosc = CInt(txtIloscs.Text)
            ' Most flags are first copied into mDanePodstawowe and persisted in a later block, so
            ' a new flag needs both an assignment and a Zapisz call. PrzecinkiNaWydruku, brutto
            ' and przedrabatem are instead stored straight from their controls.
            mDanePodstawowe.PodgladD = cbPodgladD.Checked
            mDanePodstawowe.BezOryginal = cbBezOryginal.Checked
            mDanePodstawowe.KolowaniePrzeterminowane = Me.cbKolowaniePrzeterminowane.Checked
            mDanePodstawowe.KolowanieTabeli = Me.cbKolorowanieTabeli.Checked
            mDanePodstawowe.SumowanieVAT = Me.cbSumowanieVAT.Checked
            mDanePodstawowe.CzyArchiwizowac = Me.cbCzyArchiwizowac.Checked
            mDanePodstawowe.DataDostawy = Me.cbDataDostawy.Checked
            mDanePodstawowe.AutomatycznieUL = Me.cbAutomatycznieUL.Checked
            mDanePodstawowe.MetodaKasowa = Me.cbMetodaKasowa.Checked


            ' Widths are stored from the converted values in mDanePodstawowe, so the stored and
            ' in-memory widths match.
            mDanePodstawowe.mParametry.Zapisz("szLp", mDanePodstawowe.szLp, 0)
            mDanePodstawowe.mParametry.Zapisz("szWartosc", mDanePodstawowe.szWartosc, 0)
            mDanePodstawowe.mParametry.Zapisz("szPkwiu", mDanePodstawowe.szPkwiu, 0)

            ' A blank column label is not stored, so the previous label stays; Load shows "Pkwiu"
            ' when the stored label is blank.
            If Trim(txtPkwiuO.Text) <> "" Then
                mDanePodstawowe.mParametry.Zapisz("pkwiuo", txtPkwiuO.Text, 0)
            End If

            mDanePodstawowe.mParametry.Zapisz("szVat", mDanePodstawowe.szVat, 0)
            mDanePodstawowe.mParametry.Zapisz("szRabat", mDanePodstawowe.szRabat, 0)
            mDanePodstawowe.mParametry.Zapisz("szJm", mDanePodstawowe.szJm, 0)
            mDanePodstawowe.mParametry.Zapisz("szIlosc", mDanePodstawowe.szIlosc, 0)
            ' The same checkbox states go both into mDanePodstawowe here and into mParametry in
            ' the block below.
            mDanePodstawowe.VatBezPodpisu = cbVatBezPodpisu.Checked
            mDanePodstawowe.Szary = Me.cbSzary.Checked
            mDanePodstawowe.cBrutto = Me.cbBrutto.Checked
            mDanePodstawowe.PrzedRabatem = Me.cbPrzedRabatem.Checked
            mDanePodstawowe.Zaplacono = Me.cbZaplacono.Checked
            mDanePodstawowe.Odbiorca = Me.cbOdbiorca.Checked
            mDanePodstawowe.WyborDrukarki = Me.cbWyborDrukarki.Checked
            mDanePodstawowe.PokazMarze = Me.cbMarza.Checked
            mDanePodstawowe.SprawdzanieNoweWersji = Me.cbSprawdzanieNoweWersji.Checked

            mDanePodstawowe.mParametry.Zapisz("VatBezPodpisu", cbVatBezPodpisu.Checked, 0)
            mDanePodstawowe.mParametry.Zapisz("szary", mDanePodstawowe.Szary, 0)
            mDanePodstawowe.mParametry.Zapisz("zaplacono", mDanePodstawowe.Zaplacono, 0)
            mDanePodstawowe.mParametry.Zapisz("odbiorca", mDanePodstawowe.Odbiorca, 0)
            mDanePodstawowe.mParametry.Zapisz("PodgladD", mDanePodstawowe.PodgladD, 0)
            mDanePodstawowe.mParametry.Zapisz("MetodaKasowa", mDanePodstawowe.MetodaKasowa, 0)
            mDanePodstawowe.mParametry.Zapisz("BezOryginal", mDanePodstawowe.BezOryginal, 0)
            ' These two colouring flags and WyborDrukarki are stored with idUzytkownik as the
            ' third argument instead of 0.
            mDanePodstawowe.mParametry.Zapisz("KolowaniePrzeterminowane", mDanePodstawowe.KolowaniePrzeterminowane, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("KolowanieTabeli", mDanePodstawowe.KolowanieTabeli, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("SumowanieVAT", mDanePodstawowe.SumowanieVAT, 0)
            mDanePodstawowe.mParametry.Zapisz("CzyArchiwizowac", mDanePodstawowe.CzyArchiwizowac, 0)
            mDanePodstawowe.mParametry.Zapisz("DataDostawy", mDanePodstawowe.DataDostawy, 0)
            mDanePodstawowe.mParametry.Zapisz("AutomatycznieUL", mDanePodstawowe.AutomatycznieUL, 0)
            mDanePodstawowe.mParametry.Zapisz("WyborDrukarki", mDanePodstawowe.WyborDrukarki, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("PokazMarze", mDanePodstawowe.PokazMarze, 0)
            mDanePodstawowe.mParametry.Zapisz("SprawdzanieNoweWersji", mDanePodstawowe.SprawdzanieNoweWersji, 0)


        End With


        ' The template path is written only under Licencja = 1, matching Load, which disables its
        ' box otherwise. SaveWriter runs in every case.
        If mDanePodstawowe.Licencja = 1 Then
            Glo.oSettings.Items("szablonfaktury") = txtSzablonFaktury.Text
        End If
        Glo.oSettings.SaveWriter()
        ' The form stays open after saving, so further edits need another Save.
        MsgBox("Dane zostały zapisane")
    End Sub

    Private Sub txtNumer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumer.KeyPress

        ' Digits and backspace (code 8) pass through; everything else is swallowed by setting
        ' Handled.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs after the constructor has bound cbTyp. It fills the rest of the form, enables or
    ''' disables licensed controls, and builds the report and printer lists.
    ''' </summary>
    Private Sub frmParametry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load reloads the fields for the first list entry.
        cbTyp.SelectedIndex = 0
        Try
            mTyp.CzyJest(CLng(cbTyp.SelectedValue))
            txtNazwa.Text = mTyp.Nazwa
            txtFormula.Text = mTyp.Format
            Me.txtNumer.Text = mTyp.Nr

        Catch
            'jesli nie ma numeracji to nie przypisuje wartości
        End Try

        With Me
            ' CzyJest(key, 0) returns the stored value, which is assigned straight to Text,
            ' Checked or SelectedIndex through implicit conversion. Other controls instead read
            ' the value already held in mDanePodstawowe.
            Me.txtIlosc.Text = mDanePodstawowe.mParametry.CzyJest("kopii", 0)
            Me.txtMiejscpoprzecinku.Text = mDanePodstawowe.Miejsc_po_przecinku
            Me.cbPrzecinkiNaWydruku.Checked = mDanePodstawowe.PrzecinkiNaWydruku
            ''-- sprawdza czy jest informacja o orginale
            Me.cbRodzaj.SelectedIndex = mDanePodstawowe.mParametry.CzyJest("orginal", 0)
            ' The stored index must be a valid position in the combo's items, because this
            ' assignment sits outside any Try.
            Me.cbIleLatWyswietlania.SelectedIndex = mDanePodstawowe.mParametry.CzyJest("IleLatWyswietalc", 0)
            Me.cbBrutto.Checked = mDanePodstawowe.mParametry.CzyJest("brutto", 0)
            Me.cbPrzedRabatem.Checked = mDanePodstawowe.mParametry.CzyJest("przedrabatem", 0)
            Me.cbVatBezPodpisu.Checked = mDanePodstawowe.mParametry.CzyJest("VatBezPodpisu", 0)
            Me.cbSumowanieVAT.Checked = mDanePodstawowe.SumowanieVAT
            Me.cbCzyArchiwizowac.Checked = mDanePodstawowe.CzyArchiwizowac
            Me.cbSzary.Checked = mDanePodstawowe.mParametry.CzyJest("szary", 0)
            Me.cbZaplacono.Checked = mDanePodstawowe.mParametry.CzyJest("zaplacono", 0)
            Me.cbOdbiorca.Checked = mDanePodstawowe.Odbiorca
            Me.cbPodgladD.Checked = mDanePodstawowe.PodgladD
            Me.cbBezOryginal.Checked = mDanePodstawowe.BezOryginal
            Me.cbKolowaniePrzeterminowane.Checked = mDanePodstawowe.KolowaniePrzeterminowane
            Me.cbKolorowanieTabeli.Checked = mDanePodstawowe.KolowanieTabeli
            Me.cbDataDostawy.Checked = mDanePodstawowe.DataDostawy
            Me.cbAutomatycznieUL.Checked = mDanePodstawowe.AutomatycznieUL
            Me.cbMetodaKasowa.Checked = mDanePodstawowe.MetodaKasowa
            Me.cbWyborDrukarki.Checked = mDanePodstawowe.WyborDrukarki
            Me.cbMarza.Checked = mDanePodstawowe.PokazMarze
            Me.cbSprawdzanieNoweWersji.Checked = mDanePodstawowe.SprawdzanieNoweWersji

            ' The template path comes from Glo.oSettings rather than mParametry; Save writes it
            ' back there.
            Me.txtSzablonFaktury.Text = Glo.oSettings.Items("szablonfaktury")

            Me.txtLp.Text = mDanePodstawowe.szLp
            Me.txtWartosc.Text = mDanePodstawowe.szWartosc
            ' A blank stored label shows the default "Pkwiu".
            If Trim(mDanePodstawowe.mParametry.CzyJest("pkwiuo", 0)) = "" Then
                Me.txtPkwiuO.Text = "Pkwiu"
            Else
                Me.txtPkwiuO.Text = mDanePodstawowe.mParametry.CzyJest("pkwiuo", 0)
            End If

            Me.txtPkwiu.Text = mDanePodstawowe.szPkwiu
            Me.txtVat.Text = mDanePodstawowe.szVat
            Me.txtRabat.Text = mDanePodstawowe.szRabat
            Me.txtJm.Text = mDanePodstawowe.szJm
            Me.txtIloscs.Text = mDanePodstawowe.szIlosc

        End With


        Dim i As Long

        Dim aTypy As System.Drawing.Printing.PageSettings
        Dim pPrinters As System.Drawing.Printing.PrinterSettings.StringCollection

        Dim l As System.Collections.ArrayList
        Dim ld As System.Collections.ArrayList

        l = New System.Collections.ArrayList
        ld = New System.Collections.ArrayList

        ' Each report pairs a label with a code, and that code is used as an index into cblista2
        ' when a report is picked. For example, "Cennik" has code 10, which selects ld entry 10,
        ' "drukcennik", as the key of its printer setting.
        l.Add(New ListValues("Dokumenty sprzedaży", 0))
        l.Add(New ListValues("Rejestr sprzedaży", 5))
        l.Add(New ListValues("Nierozliczenia sprzedaż", 6))
        l.Add(New ListValues("Niesrozliczone płatności kontrahentów", 11))
        l.Add(New ListValues("Sprzedaż za okres", 7))
        l.Add(New ListValues("Sprzedaż kontrahentów", 8))
        l.Add(New ListValues("Sprzedaż towarów", 9))
        l.Add(New ListValues("Cennik", 10))
        l.Add(New ListValues("Koperty", 1))
        l.Add(New ListValues("Paczka", 2))
        l.Add(New ListValues("Przelew dla paczki", 3))
        l.Add(New ListValues("Przelewy", 4))

        ' Disabled by default and enabled only when Zakupy = 1.
        cbMarza.Enabled = False

        ' Under Licencja = 1, extra reports are listed and the licensed settings are enabled;
        ' otherwise the same controls are disabled.
        If mDanePodstawowe.Licencja = 1 Then
            l.Add(New ListValues("Gwarancje", 12))
            l.Add(New ListValues("Dokumenty KP", 13))
            Me.txtSzablonFaktury.Enabled = True
            Me.btSzablon.Enabled = True
            Me.Label25.Enabled = True
            Me.txtMiejscpoprzecinku.Enabled = True
            Me.cbPrzecinkiNaWydruku.Enabled = True
            Me.cbMetodaKasowa.Enabled = True
            Me.cbKolowaniePrzeterminowane.Enabled = True
            Me.cbSumowanieVAT.Enabled = True
            Me.cbCzyArchiwizowac.Enabled = True
            Me.txtSzablonFaktury.Enabled = True
            Me.btSzablon.Enabled = True
            Me.cbIleLatWyswietlania.Enabled = True
            Me.cbDomyslnyDokument.Enabled = True
            Me.cbSprawdzanieNoweWersji.Enabled = True

        Else
            Me.txtSzablonFaktury.Enabled = False
            Me.btSzablon.Enabled = False
            Me.Label25.Enabled = False
            Me.txtMiejscpoprzecinku.Enabled = False
            Me.cbPrzecinkiNaWydruku.Enabled = False
            Me.cbMetodaKasowa.Enabled = False
            Me.cbKolowaniePrzeterminowane.Enabled = False
            Me.cbSumowanieVAT.Enabled = False
            Me.cbCzyArchiwizowac.Enabled = False
            Me.cbIleLatWyswietlania.Enabled = False
            Me.cbDomyslnyDokument.Enabled = False
            Me.cbSprawdzanieNoweWersji.Enabled = False

        End If
        ' Profit and commission reports need Zakupy to equal exactly 1.
        If mDanePodstawowe.Zakupy = 1 Then
            l.Add(New ListValues("Zyski towarów", 14))
            l.Add(New ListValues("Prowizja handlowca", 15))
            Me.cbMarza.Enabled = True
        End If

        If mDanePodstawowe.Licencja = 1 Then

            l.Add(New ListValues("Nota korygująca", 16))
            l.Add(New ListValues("Etykiety", 17))
            l.Add(New ListValues("Przebieg km", 18))
            l.Add(New ListValues("Zakupy paliwa", 19))

        End If


        ' Printer-setting key names held in LongName, so cblista2.Text gives the key passed to
        ' Zapisz and CzyJest. Entries must stay in code order 0 to 19 so that each entry's
        ' position equals its code. Entries 12 to 19 exist even when the matching reports are not
        ' listed.
        ld.Add(New ListValues("drukdok", 0))
        ld.Add(New ListValues("drukkop", 1))
        ld.Add(New ListValues("drukpaczka", 2))
        ld.Add(New ListValues("drukppaczka", 3))
        ld.Add(New ListValues("drukprzelew", 4))
        ld.Add(New ListValues("drukrejest", 5))
        ld.Add(New ListValues("drukrozsp", 6))
        ld.Add(New ListValues("druksp", 7))
        ld.Add(New ListValues("drukspk", 8))
        ld.Add(New ListValues("drukspt", 9))
        ld.Add(New ListValues("drukcennik", 10))
        ld.Add(New ListValues("drukrozkon", 11))
        ld.Add(New ListValues("drukdokgw", 12))
        ld.Add(New ListValues("drukdokkp", 13))
        ld.Add(New ListValues("drukzysk", 14))
        ld.Add(New ListValues("drukprowizje", 15))
        ld.Add(New ListValues("druknota", 16))
        ld.Add(New ListValues("druket", 17))
        ld.Add(New ListValues("drukkm", 18))
        ld.Add(New ListValues("drukpaliwo", 19))

        ' cbWydruki shows report labels and its SelectedValue is the numeric report code.
        cbWydruki.DataSource = l
        cbWydruki.DisplayMember = "LongName"
        cbWydruki.ValueMember = "ShortName"

        cblista2.DataSource = ld
        cblista2.DisplayMember = "LongName"
        cblista2.ValueMember = "ShortName"

        Try
            ' Selecting the first report runs cbWydruki_SelectedIndexChanged, which shows the
            ' printer stored for it.
            cbWydruki.SelectedIndex = 0

        Catch
            'do nothing
        End Try

        aTypy = New System.Drawing.Printing.PageSettings
        ' Installed printer names are listed so one can be assigned to the chosen report with
        ' Button1.
        pPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters
        For i = 0 To pPrinters.Count - 1
            lbDrukarki.Items.Add(pPrinters.Item(i))
        Next

    End Sub

    Private Sub txtIlosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIlosc.KeyPress
        ' Digits and backspace pass; Enter is swallowed and moves focus to cbMetodaKasowa; all
        ' other keys are swallowed.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            cbMetodaKasowa.Focus()
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtLp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLp.KeyPress
        ' Enter walks the width boxes in order: Lp, Wartosc, Pkwiu, Vat, Rabat, Jm, Iloscs, then
        ' the Save button; the following handlers repeat this digit filter.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtWartosc.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtWartosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWartosc.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtPkwiu.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtVat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVat.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtRabat.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtRabat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtJm.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtJm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtJm.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtIloscs.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtIloscs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIloscs.KeyPress
        ' The last width box sends Enter to the Save button.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btZapisz.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Stores the chosen printer at once under the key shown in cblista2, e.g. "drukcennik",
        ' independently of Save. With no printer selected the text box becomes empty and that
        ' empty value is stored.
        txtDrukarka.Text = lbDrukarki.SelectedItem
        mDanePodstawowe.mParametry.Zapisz(cblista2.Text, txtDrukarka.Text, 0)
    End Sub

    Private Sub cbWydruki_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbWydruki.SelectedIndexChanged
        Try
            ' Uses the report code as an index into cblista2 to select its key, then shows the
            ' printer stored under that key. Errors are swallowed and leave the previous display.
            txtdruk2.Text = cbWydruki.SelectedValue
            cblista2.SelectedIndex = cbWydruki.SelectedValue
            txtDrukarka.Text = mDanePodstawowe.mParametry.CzyJest(cblista2.Text, 0)
        Catch
            'do nothing
        End Try

    End Sub

    Private Sub txtMiejscpoprzecinku_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiejscpoprzecinku.KeyPress
        ' Digits and backspace only; Enter moves on to cbPrzecinkiNaWydruku.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            cbPrzecinkiNaWydruku.Focus()
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtPkwiu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPkwiu.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtVat.Focus()
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtPkwiuO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPkwiuO.KeyPress
        ' The column label accepts any character; only Enter is intercepted, moving focus to
        ' txtMiejscpoprzecinku.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtMiejscpoprzecinku.Focus()
        End If

    End Sub

    Private Sub btLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSzablon.Click
        ' The dialog starts from the current path, and only OK replaces it; the new path is stored
        ' only when Save runs.
        openSzablon.FileName = txtSzablonFaktury.Text
        Dim bResult As DialogResult = openSzablon.ShowDialog

        If bResult = Windows.Forms.DialogResult.OK Then
            txtSzablonFaktury.Text = openSzablon.FileName
        End If


    End Sub
End Class
