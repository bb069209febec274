''' <summary>
''' Builds a form that issues a new correction to an advance-payment document or edits an existing
''' one, and posts the result to the payment, VAT and cash records. The constructor stores the
''' database handle, the document id and the edit flag, and Load reads them to choose new or edit
''' mode and fill the form. Load puts the same amount in both amount boxes, so the issue button can
''' demand a changed amount for a new correction. The issue button validates the input, saves the
''' correction document, adjusts the paid total and paid flag of the linked order and writes VAT
''' entries. A new correction also gets copied positions, a cash or bank entry and a print or
''' preview; both modes then refresh the MDI document list and close.
''' </summary>
Public Class frmZaliczkaKorekta
    ''' <summary>
    ''' iddok is the corrected document in new mode and the correction itself in edit mode; Typ is
    ''' set in Load and reused for numbering and VAT in the click handler.
    ''' </summary>
    Private iddok, Typ, CzyEdytuj As Integer
    Private mBaza As cBaza
    ''' <summary>
    ''' Both are set only in Load; in edit mode Brutto holds the gross of the linked order, not of
    ''' the correction.
    ''' </summary>
    Private Brutto, Pozostalo As Decimal
    '*************************************************
    'sub name:txtZaliczkaKorekta_KeyPress
    'date:25.01.2007
    'last modify:30.01.2007
    '*************************************************
    Private Sub txtZaliczkaKorekta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZaliczkaKorekta.KeyPress
        ' Accepts digits, minus, the separator from mDanePodstawowe.Przecinek and backspace (code
        ' 8); Enter (code 13) moves focus to the issue button, and every other key is swallowed.
        If e.KeyChar = "-" Or (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = mDanePodstawowe.Przecinek Or Asc(e.KeyChar) = 8 Then
            'ograniczenia do liczby zmienno-pzrecinkowej
            If InStr(txtZaliczkaKorekta.Text, mDanePodstawowe.Przecinek) And e.KeyChar = mDanePodstawowe.Przecinek Then
                e.Handled = True
                Exit Sub
            End If
            ' Only one minus is allowed, but the code does not check where in the text it is
            ' typed.
            If InStr(txtZaliczkaKorekta.Text, "-") And e.KeyChar = "-" Then
                e.Handled = True
                Exit Sub
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            'gdy Leery
            e.Handled = True
            btWystaw.Focus()
            Exit Sub
        Else
            e.Handled = True
            Exit Sub
        End If
    End Sub
    '*************************************************
    'sub name: frmZaliczkaKorekta_Load
    'date:nieznana
    'last modify:14.02.2008
    '*************************************************
    Private Sub frmZaliczkaKorekta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Three cases: a nonzero id with no edit flag starts a new correction; any nonzero edit
        ' flag opens an existing one; otherwise, for example id 0 and flag 0, the form closes.
        If iddok <> 0 And CzyEdytuj = 0 Then
            ' Zmienna określają wybrany dokument
            Dim dok, Dok2 As cDok
            Dim num As cNumeracja
            Dim rodz As cTypDok
            rodz = New cTypDok(mBaza)
            ' The correction type is looked up by the short name "KZAL", and its id becomes Typ
            ' for numbering here and in the click handler.
            rodz.Skrot = "KZAL"
            rodz.CzyJest()
            Typ = rodz.Id
            dok = New cDok(mBaza)
            dok.CzyJest(iddok)
            Dok2 = New cDok(mBaza)
            Dok2.CzyJest(dok.IdZam)
            num = New cNumeracja(mBaza)
            ' The number is only shown here and is not saved; the click handler generates and
            ' stores the real number from the issue date.
            num.NumerDokumentu(Typ, Date.Now.Date)
            txtNrDok.Text = num.Nazwa
            txtZaliczkaKorekta.Focus()
            Brutto = dok.Brutto
            ' Example: gross 1000 with 400 paid leaves 600.
            Pozostalo = Brutto - dok.Zaplacono
            txtZaliczka.Text = Brutto.ToString("N2")
            ' Both boxes start with the same value, so the issue button rejects a new correction
            ' until the amount is changed.
            txtZaliczkaKorekta.Text = Brutto.ToString("N2")
            btWystaw.Text = "Wystaw"
        ElseIf CzyEdytuj Then
            ' Zmienna określające wybrany dokument
            Dim dok, dok2 As cDok
            dok = New cDok(mBaza)
            dok.CzyJest(iddok)
            dok2 = New cDok(mBaza)
            dok2.CzyJest(dok.IdZam)
            ' In edit mode Typ comes from the stored correction rather than from the type lookup.
            Typ = dok.Typ
            ' Both boxes show the correction's own current gross, so a later change is measured
            ' from that stored amount.
            txtZaliczka.Text = dok.Brutto.ToString("N2")
            txtZaliczkaKorekta.Text = dok.Brutto.ToString("N2")
            txtZaliczkaKorekta.Focus()
            Brutto = dok2.Brutto
            ' The correction's own gross is added back. Example: order gross 1000, paid 700,
            ' correction -200 gives 1000 - 700 - 200 = 100.
            Pozostalo = dok2.Brutto - dok2.Zaplacono + dok.Brutto
            txtNrDok.Text = dok.Nazwa
            txtDataSprzed.Text = dok.Sprz.ToShortDateString
            txtDataWy.Text = dok.Wyst.ToShortDateString
            txtPrzyczyna.Text = dok.Przyczyna
            panel1.Enabled = True
            btWystaw.Text = "Popraw"
        Else
            Me.Close()
        End If
    End Sub
    '*************************************************
    'sub name: frmZaliczkaKorekta
    'date:nieznana
    'last modify:14.02.2008
    '*************************************************
    Public Sub New(ByVal baza As cBaza, ByVal id As Integer, Optional ByVal edytuj As Integer = 0)
        ' Wywołanie wymagane przez projektanta.
        InitializeComponent()
        ' Load depends on these three values, so they are set right after InitializeComponent and
        ' before the form is shown.
        mBaza = baza
        iddok = id
        CzyEdytuj = edytuj
    End Sub
    '*************************************************
    'sub name: txtZaliczkaKorekta_Leave
    'date:nieznana
    'last modify:30.01.2007
    '*************************************************
    Private Sub txtZaliczkaKorekta_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaliczkaKorekta.Leave

        Dim tempzaliczka As Decimal = 0
        Try
            ' The round trip through ToString("0.00") rounds to two places in the current culture;
            ' for example "12,3" becomes "12,30" where the comma is the separator.
            tempzaliczka = Convert.ToDecimal(Convert.ToDecimal(txtZaliczkaKorekta.Text).ToString("0.00"))
        Catch
            ' Text that cannot be parsed, including an empty box, becomes 0.
            tempzaliczka = 0
        End Try
        txtZaliczkaKorekta.Text = tempzaliczka.ToString("0.00")
    End Sub
    '*************************************************
    'sub name: btAnuluj_Click
    'date:nieznana
    'last modify:14.02.2008
    '*************************************************
    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub
    '*************************************************
    'sub name: btWystaw_Click
    'date:nieznana
    'last modify:14.02.2008
    '*************************************************
    Private Sub btWystaw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWystaw.Click
        ' A reason is required in both modes and is checked before any amount.
        If txtPrzyczyna.Text = "" Then
            MessageBox.Show("Nie można wystawić korekty. Nie została podana przyczyna korekty", "MegaFakturka", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtPrzyczyna.Focus()
            Exit Sub
        End If
        If CzyEdytuj = False Then
            ' This compares the two fields as numbers, not as text. The check runs only for a new
            ' correction.
            If Convert.ToDecimal(txtZaliczka.Text) = Convert.ToDecimal(txtZaliczkaKorekta.Text) Then
                MessageBox.Show("Nie można wystawić korekty. Nie została korygowana kwota zaliczki", "MegaFakturka", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtZaliczkaKorekta.Focus()
                Exit Sub
            End If
        End If
        ' Zmienna opisująca dokument
        Dim sql As String = ""
        ' Edit mode rewrites the stored correction; new mode builds a separate correction document
        ' linked to iddok.
        Dim dok As New cDok(mBaza)
        If CzyEdytuj Then
            Dim korekta As Decimal
            Dim Dok3 As cDok = Nothing
            ' Obiekt definujący typy dokumentów
            Dim td As New cTypDok(mBaza)
            'Obiekt służący do modyfikacji rozwizania pomiędzy dokumentami
            Dim poz As New cPozycja(mBaza)
            Dim bruttoZamowienia As Decimal = 0
            ' Załadowanie najbardziej aktualnego rekordu przekazanego jako korekta
            Dok3 = New cDok(mBaza)
            ' The correction is reloaded from the database, so every field not taken from the form
            ' keeps its stored value when Popraw writes it back.
            Dok3.CzyJest(iddok)
            Dok3.Nazwa = Dok3.Nazwa
            Dok3.Nr = Dok3.Nr
            Dok3.Nazwa = Dok3.Nazwa
            Dok3.IdK = Dok3.IdK
            Dok3.KodK = Dok3.KodK
            Dok3.KodPoczt = Dok3.KodPoczt
            Dok3.Miasto = Dok3.Miasto
            Dok3.Miejsce = Dok3.Miejsce
            Dok3.NazwaK = Dok3.NazwaK
            Dok3.Nip = Dok3.Nip
            Dok3.Pesel = Dok3.Pesel
            Dok3.Regon = Dok3.Regon
            Dok3.Platnosc = Dok3.Platnosc
            Dok3.Sprz = Convert.ToDateTime(txtDataSprzed.Text)
            Dok3.Termin = Convert.ToDateTime(txtDataWy.Text)
            Dok3.Typ = Dok3.Typ
            Dok3.Ulica = Dok3.Ulica
            Dok3.Nip2 = Dok3.Nip2
            bruttoZamowienia = Dok3.Brutto
            ' In edit mode the gross becomes the amount typed in the box, and the " zł" suffix is
            ' removed before parsing.
            Dok3.Brutto = Convert.ToDecimal(txtZaliczkaKorekta.Text.Replace(" zł", ""))
            ' Only the change against the stored amount goes to the order's paid total: stored
            ' -200 and new -300 gives -100.
            korekta = Convert.ToDecimal(txtZaliczkaKorekta.Text.Replace(" zł", "")) - Convert.ToDecimal(txtZaliczka.Text.Replace(" zł", ""))
            Dok3.Netto_cal = Dok3.Netto_cal
            Dok3.Brutto_cal = Dok3.Brutto_cal
            Dok3.Wyst = Convert.ToDateTime(txtDataWy.Text)
            Dok3.Odbiorca = Dok3.Odbiorca
            Dok3.Odbiorca2 = Dok3.Odbiorca2
            Dok3.UlicaOd = Dok3.UlicaOd
            Dok3.KodPocztowyOd = Dok3.KodPocztowyOd
            Dok3.MiejscowoscOd = Dok3.MiejscowoscOd
            Dok3.Krs = Dok3.Krs
            Dok3.Aktualizacja = Date.Now
            Dok3.BezTerminu = 0
            Dok3.BezKursu = 0
            Dok3.Mc = 0
            Dok3.NettoCzyBrutto = Dok3.NettoCzyBrutto
            Dok3.IdZam = Dok3.IdZam
            Dok3.Przyczyna = txtPrzyczyna.Text
            Dok3.IsZaliczka = 1
            Dim finanse As New cFinansePoz(mBaza)
            ' The finance lines of this correction are read first, so they are put back once it is
            ' rewritten.
            Dim linie As DataTable = finanse.LinieDokumentu(iddok)
            ' Order matters: the lines are read, then deleted, then the document is rewritten,
            ' then the lines are restored.
            finanse.UsunDokumentSprzedazy(iddok)
            Dok3.Popraw(iddok)
            ' Popraw leaves the correction with nothing paid; each line made again adds its amount
            ' back.
            finanse.Przywroc(linie)
            'poprawa odpowiedniego wpisu do zapisow vat
            Dim vat As New cZapiszVat
            'wcześniejsze dodanie
            vat.ZapiszVat(mBaza, iddok, Typ)
            'poprawa, procentowe przeliczenie
            vat.PoprawVat(mBaza, iddok, Dok3.IdZam, Convert.ToDecimal(txtZaliczkaKorekta.Text.Replace(" zł", "")))
            'korekta Id zamowienia
            ' wypłaty zaliczki manipulacja na zaplaconym
            mBaza.wykonajSQL("Update  dok set zaplacono=zaplacono + '" + korekta.ToString + "' where id=" + CType(Dok3.IdZam, String))
            Dim r As New cRekord(mBaza)
            r.otworzRs("select brutto-zaplacono as rozliczono from dok where id=" & Dok3.IdZam & "")
            ' The paid flag is set to 1 only when gross minus paid is exactly 0; any other
            ' remainder, positive or negative, gives 0.
            If r.WartoscS("rozliczono") = 0 Then
                sql = "update dok set zaplacony=1"
            Else
                sql = "update dok set zaplacony=0"
            End If
            sql &= " where id = " & Dok3.IdZam
            mBaza.wykonajSQL(sql)
        Else
            ' A new correction is made only when the original amount is above zero; otherwise the
            ' form just refreshes the list and closes.
            If Convert.ToDecimal(txtZaliczka.Text) > 0 Then
                '*Potrzebna do korygowania kwoty zaliczki
                Dim Korekta As Decimal = 0
                Dim dokZam As New cDok(mBaza)
                Dim pozZam As New cPozycja(mBaza)
                dokZam.CzyJest(iddok)
                pozZam.NrDok = iddok.ToString
                ' pozZam is opened on the positions of the corrected document and is walked later
                ' to copy them.
                pozZam.CzyJest()
                '*Dane do tworzenia nowego wpisu
                ' Zmienna opisująca dokument
                Dim Dok3 As cDok = Nothing
                ' Obiekt definujący typy dokumentów
                Dim td As New cTypDok(mBaza)
                'Obiekt służący do modyfikacji rozwizania pomiędzy dokumentami
                Dim poz As New cPozycja(mBaza)
                'Kontrahent
                Dim kontr As cKontrahent = Nothing
                ' Obiekt służący do generowania numeru dokumentu
                Dim num As New cNumeracja(mBaza)
                ' Obiekt przechowujący dane o firmie
                Dim firma As New cFirma(mBaza)
                ' Zmienna przechowujaca sformowaną nazwe dokumentu
                Dim nazwa As String = Nothing
                ' Załadowanie danych o firmie
                firma.Odswierz()
                kontr = New cKontrahent(mBaza)
                ' Nowy rekord dokumentu
                Dok3 = New cDok(mBaza)
                ' A number is generated and saved for the issue date, and the loop repeats while a
                ' document with that name already exists.
                Do
                    num.NumerDokumentu(Typ, Convert.ToDateTime(txtDataWy.Text))
                    num.ZapiszNumer()
                    Dok3.Nazwa = num.Nazwa
                Loop While Dok3.CzyJest() <> 0
                Dok3.Nr = num.Nr
                ' Przydzielenie numeru dokumentu
                nazwa = num.Nazwa
                Dok3.Nazwa = nazwa
                'Korekta jako podstawa zawiera w sobie kwote reczej niz zamowieniowa
                Korekta = Convert.ToDecimal(txtZaliczkaKorekta.Text.Replace(" zł", "")) - Convert.ToDecimal(txtZaliczka.Text.Replace(" zł", ""))
                Dok3.IdK = dokZam.IdK
                kontr.Id = dokZam.IdK
                kontr.CzyJest()
                Dok3.KodK = kontr.Indeks
                Dok3.KodPoczt = kontr.KodPoczt
                Dok3.Miasto = kontr.Miejscowosc
                ' The place of issue falls back to the company's town when no separate place is
                ' set.
                If String.IsNullOrEmpty(firma.Wystawienie) Then
                    Dok3.Miejsce = firma.Miejscowosc
                Else
                    Dok3.Miejsce = firma.Wystawienie
                End If
                ' td is loaded with the correction type here because the position copy below
                ' passes td.Rodzaj and td.Stan.
                td.CzyJest(Typ)
                Dok3.NazwaK = kontr.Nazwa
                Dok3.Nip = kontr.Nip
                Dok3.Pesel = kontr.Pesel
                Dok3.Regon = kontr.Regon
                If rbKasa.Checked = True Then
                    Dok3.Platnosc = "gotówka"
                Else
                    Dok3.Platnosc = "przelew"
                End If
                Dok3.Sprz = Convert.ToDateTime(txtDataSprzed.Text)
                Dok3.Termin = Convert.ToDateTime(txtDataWy.Text)
                Dok3.Typ = Typ
                Dok3.Ulica = kontr.Ulica
                Dok3.Nip2 = kontr.Nip2
                ' Unlike edit mode, a new correction stores the difference as its gross, while the
                ' full net and gross of the corrected document go to Netto_cal and Brutto_cal.
                Dok3.Brutto = Korekta
                Dok3.Netto_cal = dokZam.Netto
                Dok3.Brutto_cal = dokZam.Brutto
                Dok3.Wyst = Convert.ToDateTime(txtDataWy.Text)
                Dok3.Odbiorca = kontr.Odbiorca
                Dok3.Odbiorca2 = kontr.Odbiorca2
                Dok3.UlicaOd = kontr.UlicaOd
                Dok3.KodPocztowyOd = kontr.KodPocztowyOd
                Dok3.MiejscowoscOd = kontr.MiejscowoscOd
                Dok3.Krs = kontr.Krs
                Dok3.Aktualizacja = Date.Now
                Dok3.BezTerminu = False
                Dok3.BezKursu = False
                Dok3.Mc = False
                Dok3.NettoCzyBrutto = dokZam.NettoCzyBrutto
                ' The correction points to the same order as the corrected document, so the
                ' paid-total update below changes that order and not iddok.
                Dok3.IdZam = dokZam.IdZam
                Dok3.IsZaliczka = 1
                Dok3.Skorygowany = iddok
                Dok3.Przyczyna = txtPrzyczyna.Text
                Dok3.Nowy()
                ' The record is read back after Nowy, and the lookup fills Dok3.Id with the new
                ' id.
                Dok3.CzyJest()
                ' Odczyt wyliczonych danych
                Dim idkorekty As Integer = Dok3.Id
                'ustalimy, co zostanie skorygowane na pozostałych rekordach
                sql = "update dok set korekta='" & idkorekty & "' "
                sql &= " where id=" & iddok
                mBaza.wykonajSQL(sql)
                ''stworzenie części do nowego dokumentu
                If idkorekty <> 0 Then
                    ' Obsługa pozycji dokumentu
                    Dim n As Integer = 0
                    Do While Not pozZam.CzyKoniec
                        poz.IDTow = pozZam.IDTow
                        poz.Vatw = pozZam.Vatw
                        poz.Nazwa = pozZam.Nazwa
                        poz.Indeks = pozZam.Indeks
                        poz.Ilosc = pozZam.Ilosc
                        poz.Jm = pozZam.Jm
                        poz.Rabat = pozZam.Rabat
                        poz.NazwaVat = pozZam.NazwaVat
                        ' Currency and purchase fields are zeroed, while quantities and local
                        ' prices are copied unchanged.
                        poz.Cena_waluta = 0
                        poz.Netto_waluta = 0
                        poz.Cenab_waluta = 0
                        poz.Brutto_waluta = 0
                        poz.Cena = pozZam.Cena
                        poz.Netto = pozZam.Netto
                        poz.Cenab = pozZam.Cenab
                        poz.Brutto = pozZam.Brutto
                        poz.Brutto_zakup = 0
                        poz.Cenab_zakup = 0
                        poz.Cena_zakup = 0
                        poz.NrDok = idkorekty.ToString
                        poz.Pkwiu = pozZam.Pkwiu
                        poz.Nowy(td.Rodzaj, td.Stan, 0)
                        ' The copy loop stops when pozZam reports its end; n counts the copied
                        ' rows.
                        pozZam.Nastepny()
                        n += 1
                    Loop
                End If
                '****************************
                ' Obliczenia finansowe
                ' wypłaty zaliczki manipulacja na zaplaconym
                Dim vat As New cZapiszVat
                'wcześniejsze dodanie
                vat.ZapiszVat(mBaza, idkorekty, Typ)
                'poprawa, procentowe przeliczenie
                vat.PoprawVat(mBaza, idkorekty, iddok, Korekta)
                'korekta Id zamowienia
                mBaza.wykonajSQL("Update  dok set zaplacono=zaplacono + '" + Korekta.ToString + "' where id=" + CType(Dok3.IdZam, String))
                Dim r As New cRekord(mBaza)
                r.otworzRs("select brutto-zaplacono as rozliczono from dok where id=" & Dok3.IdZam & "")
                If r.WartoscS("rozliczono") = 0 Then
                    sql = "update dok set zaplacony=1"
                Else
                    sql = "update dok set zaplacony=0"
                End If
                sql &= " where id = " & Dok3.IdZam
                mBaza.wykonajSQL(sql)
                '*******************************
                ' Zapis na kasę
                Try
                    Dim typ2 As String = Nothing
                    ' The cash document type depends on the sign of the difference and on the cash
                    ' or bank choice: +150 by cash gives "KP", -200 by bank gives "BW". A zero
                    ' difference would take the second branch, but a new correction with equal
                    ' amounts is rejected earlier.
                    If Korekta > 0 Then
                        If rbKasa.Checked Then
                            typ2 = "KP"
                        Else
                            typ2 = "BP"
                        End If
                    Else
                        If rbKasa.Checked Then
                            typ2 = "KW"
                        Else
                            typ2 = "BW"
                        End If
                    End If
                    Dim finanse As cFinanse = Nothing
                    Dim finanse_poz As cFinansePoz
                    ' Obiekt przechowujący pojedynczy rekord
                    finanse_poz = New cFinansePoz(mBaza)
                    ' Zebranie informacji o typie dokumentu
                    finanse = New cFinanse(mBaza)
                    'Przeliczenie w ewentualnej walucie od razu na PLN
                    Dim kwota As Decimal = 0
                    kwota = Korekta
                    ' td is reused and now points to the cash document type; this works only
                    ' because the position copy above already used its correction-type values.
                    td.Skrot = typ2
                    td.CzyJest()
                    ' Nowy rekord
                    Do
                        ' Ustawienie numeru dokumentu
                        num.NumerDokumentu(td.Id, Convert.ToDateTime(txtDataWy.Text))
                        num.ZapiszNumer()
                        finanse.Nazwa = num.Nazwa
                    Loop While finanse.CzyJest() <> 0
                    finanse.Nr = num.Nr
                    finanse.Nazwa = num.Nazwa
                    finanse.IdK = dokZam.IdK
                    kontr.Id = dokZam.IdK
                    kontr.CzyJest()
                    finanse.KodK = kontr.Indeks
                    finanse.KodPoczt = kontr.KodPoczt
                    finanse.Miasto = kontr.Miejscowosc
                    finanse.Nip = kontr.Nip
                    finanse.Pesel = kontr.Pesel
                    finanse.Regon = kontr.Regon
                    finanse.Ulica = kontr.Ulica
                    finanse.Nip2 = kontr.Nip2
                    finanse.Krs = kontr.Krs
                    finanse.NazwaK = kontr.Nazwa
                    If String.IsNullOrEmpty(firma.Wystawienie) Then
                        finanse.Miejsce = firma.Miejscowosc
                    Else
                        finanse.Miejsce = firma.Wystawienie
                    End If
                    finanse.Kwota = kwota
                    ' The entry is stored as fully settled, with nothing left to settle.
                    finanse.Rozliczono = kwota
                    finanse.Dorozliczenia = 0
                    'Sukcesywne odliczanie wraz z fakturami odejmujacymi
                    finanse.Rozlicz = -1
                    ' A negative difference also sets SubTyp to 1; a positive one leaves it at its
                    ' default.
                    If Korekta < 0 Then
                        finanse.SubTyp = 1
                    End If
                    finanse.Opis = nazwa
                    finanse.Data = Convert.ToDateTime(txtDataSprzed.Text)
                    finanse.Typ = td.Id
                    ' Zapisanie rekordu
                    finanse.Nowy()
                    ' Ustalenie id rekordu
                    finanse.CzyJest()
                    ' The new id of the finance entry is read back so that its single line can
                    ' link to it and to the correction document.
                    Dim pfId As Integer = finanse.Id
                    ' Zapisanie pozycji dokumentu finansowego
                    finanse_poz.Poz_F_id = pfId
                    finanse_poz.Dok_id = Dok3.Id
                    finanse_poz.Koszt_id = 0
                    finanse_poz.Nazwa = nazwa
                    finanse_poz.Termin = Convert.ToDateTime(txtDataSprzed.Text)
                    ' The line amount is the signed difference; with -200 both Kwota and
                    ' Rozliczono are -200.
                    finanse_poz.Kwota = Korekta
                    finanse_poz.Rozliczono = kwota
                    finanse_poz.Nowy()
                Catch
                End Try
                '*************************************************************
                ''Wydruk|
                If mDanePodstawowe.PodgladD = False Then
                    Dim dokwydruk As New wydrukDokument(mBaza, idkorekty, mDanePodstawowe._MDI, False)
                    dokwydruk.MdiParent = mDanePodstawowe._MDI
                    Dim ok As Boolean = dokwydruk.Podglad()
                    If ok Then
                        dokwydruk.Show()
                    End If
                Else
                    Dim dokwydruk As New wydrukDokument(mBaza, idkorekty, mDanePodstawowe._MDI, False)
                    dokwydruk.MdiParent = mDanePodstawowe._MDI
                    dokwydruk.Drukuj()
                End If
                '**************************************************************
            End If
        End If
        ' Both modes end here: the MDI document list is refreshed so it shows the new or changed
        ' correction, and then the form closes.
        mDanePodstawowe._MDI.mListaDok.Odswierz()
        Me.Close()
    End Sub
End Class
