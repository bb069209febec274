' Form that issues a new advance-payment document against an existing parent document, or corrects
' an existing advance; the constructor's id and edit flag choose the mode. Load fills the number,
' the open amount and the already-paid label. txtZaliczka_Leave caps the entered amount at that
' open sum, and btWystaw_Click writes the records. A new advance gets its own number, copies of
' the parent's items, VAT entries, a raised parent paid total, a settled flag and a finance
' document with its line. An edit rewrites the advance and moves the parent's paid total by the
' difference only.
Imports System.Math
Public Class frmZaliczka
    ''' <summary>
    ''' Document id given to the constructor: the parent document when issuing, the advance itself
    ''' when editing.
    ''' </summary>
    Private iddok As Integer
    ''' <summary>
    ''' Brutto is the parent's gross total; Pozostalo is the open amount that txtZaliczka_Leave uses
    ''' as the upper bound for the advance.
    ''' </summary>
    Private Brutto, Pozostalo As Decimal
    ''' <summary>
    ''' Document type of the advance: looked up by the ZAL short code when issuing, copied from the
    ''' edited document when editing, then used for numbering and VAT entries.
    ''' </summary>
    Private Typ As Integer
    ''' <summary>
    ''' Nonzero means edit mode; zero with a nonzero iddok means issuing; zero with a zero iddok
    ''' closes the form on load.
    ''' </summary>
    Private CzyEdytuj As Integer
    Private mBaza As cBaza


    Private Sub frmZaliczka_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Issue mode: the open amount is the parent's gross minus what is already paid, e.g. gross
        ' 1000.00 with 300.00 paid leaves 700.00 as the limit.
        If (iddok <> 0) And CzyEdytuj = 0 Then
            Dim Ztyp As New cTypDok(mBaza)
            Ztyp.Skrot = "ZAL"
            Ztyp.CzyJest()
            Typ = Ztyp.Id

            Dim zDok As New cDok(mBaza)
            zDok.CzyJest(iddok)

            Dim nr As New cNumeracja(mBaza)
            ' This number is generated against today's date for display only and is not saved;
            ' btWystaw_Click draws and saves its own number using the issue date field.
            nr.NumerDokumentu(Typ, Date.Now.Date)

            txtNrDok.Text = nr.Nazwa
            txtZaliczka.Focus()
            Brutto = zDok.brutto
            Pozostalo = Brutto - zDok.Zaplacono
            lPozostalo.Text = Pozostalo.ToString("0.00")
            txtZaliczka.Text = "0"
            lZaliczki.Text = zDok.Zaplacono.ToString("0.00")
            btWystaw.Text = "Wystaw"
        ElseIf CzyEdytuj <> 0 Then
            Dim zDok As New cDok(mBaza)
            zDok.CzyJest(iddok)
            Dim vDok As New cDok(mBaza)
            vDok.CzyJest(zDok.IdZam)
            Typ = zDok.Typ
            txtZaliczka.Text = zDok.Brutto.ToString("N2")
            txtZaliczka.Focus()
            Brutto = vDok.brutto
            Pozostalo = vDok.brutto - vDok.Zaplacono + zDok.Brutto
            lPozostalo.Text = Pozostalo.ToString("0.00")
            lZaliczki.Text = (vDok.Zaplacono - zDok.Brutto).ToString("0.00")
            txtNrDok.Text = zDok.Nazwa
            txtDataSprzed.Text = zDok.Sprz.ToShortDateString
            txtDataWy.Text = zDok.Wyst.ToShortDateString
            panel1.Enabled = True
            btWystaw.Text = "Popraw"
        Else
            ' With no document and no edit flag there is nothing to show, so the form closes
            ' during load.
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Only stores the database handle, document id and edit flag that Load and btWystaw_Click
    ''' read; no database work happens here.
    ''' </summary>
    Sub New(ByVal Baza As cBaza, ByVal id As Integer, ByVal edytuj As Integer)
        InitializeComponent()
        Me.mBaza = Baza
        iddok = id
        CzyEdytuj = edytuj
    End Sub

    ''' <summary>
    ''' Normalises the amount to two decimals and caps it at Pozostalo; text that does not parse
    ''' becomes 0. E.g. 950.456 with 700.00 open becomes 950.46, then 700.00.
    ''' </summary>
    Private Sub txtZaliczka_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaliczka.Leave
        Dim v As Decimal = 0
        Try
            ' Parsing, formatting to 0.00 and parsing again rounds the value to two decimals in
            ' the current culture.
            v = Convert.ToDecimal(Convert.ToDecimal(txtZaliczka.Text).ToString("0.00"))
        Catch
            v = 0
        End Try
        If Pozostalo < v Then v = Pozostalo
        txtZaliczka.Text = v.ToString("0.00")

    End Sub

    Private Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Edit mode rewrites the existing advance; otherwise only a positive amount creates a new one.
    ''' Either way the list is refreshed and the form closes at the end.
    ''' </summary>
    Private Sub btWystaw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btWystaw.Click
        Dim Sql As String = ""
        Dim NowyDok As New cDok(mBaza)

        If CzyEdytuj <> 0 Then

            Dim zTyp As New cTypDok(mBaza)
            Dim p As New cPozycja(mBaza)
            Dim roznica As Decimal = 0
            Dim zal As New cDok(mBaza)

            zal.CzyJest(iddok)
            zal.Nazwa = zal.Nazwa
            zal.Nr = zal.Nr
            zal.Nazwa = zal.Nazwa
            zal.IdK = zal.IdK
            zal.KodK = zal.KodK
            zal.KodPoczt = zal.KodPoczt
            zal.Miasto = zal.Miasto
            zal.Miejsce = zal.Miejsce
            zal.NazwaK = zal.NazwaK
            zal.Nip = zal.Nip
            zal.Pesel = zal.Pesel
            zal.Regon = zal.Regon
            zal.Platnosc = zal.Platnosc
            zal.Sprz = Convert.ToDateTime(txtDataSprzed.Text)
            zal.Termin = Convert.ToDateTime(txtDataWy.Text)
            zal.Typ = zal.Typ
            zal.Ulica = zal.Ulica
            zal.Nip2 = zal.Nip2
            ' The old gross is kept before it is overwritten, so the parent's paid total can later
            ' be moved by just the difference.
            roznica = zal.brutto
            zal.Brutto = Convert.ToDecimal(txtZaliczka.Text.Replace(" zł", ""))
            zal.Netto_cal = zal.Netto_cal
            zal.Brutto_cal = zal.Brutto_cal
            zal.Wyst = Convert.ToDateTime(txtDataWy.Text)
            zal.Odbiorca = zal.Odbiorca
            zal.Odbiorca2 = zal.Odbiorca2
            zal.UlicaOd = zal.UlicaOd
            zal.KodPocztowyOd = zal.KodPocztowyOd
            zal.MiejscowoscOd = zal.MiejscowoscOd
            zal.Krs = zal.Krs
            zal.Aktualizacja = DateTime.Now()
            zal.BezTerminu = False
            zal.BezKursu = False
            zal.Mc = False
            zal.NettoCzyBrutto = zal.NettoCzyBrutto
            zal.IdZam = zal.IdZam
            zal.IsZaliczka = 1
            Dim cFinZal As New cFinansePoz(mBaza)
            ' The lines paying this advance are read first, so they are put back once it is rewritten.
            Dim linie As DataTable = cFinZal.LinieDokumentu(iddok)
            cFinZal.UsunDokumentSprzedazy(iddok)
            zal.Popraw(iddok)
            ' Popraw leaves the advance with nothing paid; each line made again adds its amount back.
            cFinZal.Przywroc(linie)

            'utworz zaliczke dla vat
            Dim nowyVat As New cZapiszVat
            ' As in the issue branch, ZapiszVat runs first and PoprawVat follows with the parent
            ' id and the new amount.
            nowyVat.ZapiszVat(mBaza, iddok, Typ)
            'poprw wpis w vatach
            nowyVat.PoprawVat(mBaza, iddok, zal.IdZam, Convert.ToDecimal(txtZaliczka.Text.Replace(" zł", "")))


            ' E.g. an advance changed from 200.00 to 250.00 gives 50.00 and raises the parent's
            ' zaplacono by 50.00; lowering it gives a negative difference that reduces it.
            roznica = Convert.ToDecimal(txtZaliczka.Text.Replace(" zł", "")) - roznica
            mBaza.wykonajSQL("Update  dok set zaplacono=zaplacono + '" & roznica.ToString & "' where id=" & zal.IdZam)
            Dim aRs As New cRekord(mBaza)
            aRs.otworzRs("select brutto-zaplacono as rozliczono from dok where id=" & zal.IdZam & "")
            ' A zero open balance sets the parent's zaplacony to 1 and anything else sets it to 0,
            ' so the flag follows the new total in both directions.
            If aRs.WartoscS("rozliczono") = 0 Then
                Sql = "update dok set zaplacony=1"
            Else
                Sql = "update dok set zaplacony=0"
            End If
            Sql = Sql & " where id = " & zal.IdZam
            mBaza.wykonajSQL(Sql)
        ElseIf Convert.ToDecimal(txtZaliczka.Text) > 0 Then
            Dim r As New cDok(mBaza)
            Dim pz As New cPozycja(mBaza)
            r.CzyJest(iddok)

            pz.NrDok = iddok.ToString
            ' Loads the parent's item rows, which are walked later with CzyKoniec and Nastepny.
            pz.CzyJest()

            Dim ztDok As New cTypDok(mBaza), pp2 As New cPozycja(mBaza)
            Dim nr As New cNumeracja(mBaza), fir As New cFirma(mBaza)
            fir.Odswierz()
            Dim zKont As New cKontrahent(mBaza)
            Dim nowy As New cDok(mBaza)
            ' Draws and saves numbers until one is found that no existing document carries, so a
            ' number already taken is skipped rather than repeated.
            Do
                nr.NumerDokumentu(Typ, Convert.ToDateTime(txtDataWy.Text))
                nr.ZapiszNumer()
                nowy.Nazwa = nr.Nazwa
            Loop While nowy.CzyJest()


            nowy.Nr = nr.Nr
            Dim Nazwa As String = nr.Nazwa
            nowy.Nazwa = Nazwa
            nowy.IdK = r.IdK
            zKont.Id = r.IdK
            zKont.CzyJest()
            nowy.KodK = zKont.Indeks
            nowy.KodPoczt = zKont.KodPoczt
            nowy.Miasto = zKont.Miejscowosc
            ' The place of issue falls back to the company's town when no separate issue place is
            ' set; the finance document below uses the same rule.
            If String.IsNullOrEmpty(fir.Wystawienie) Then
                nowy.Miejsce = fir.Miejscowosc
            Else
                nowy.Miejsce = fir.Wystawienie
            End If
            ztDok.CzyJest(Typ)
            nowy.NazwaK = zKont.Nazwa
            nowy.Nip = zKont.Nip
            nowy.Pesel = zKont.Pesel
            nowy.Regon = zKont.Regon
            If rbKasa.Checked = True Then
                nowy.Platnosc = "gotówka"
            Else
                nowy.Platnosc = "przelew"
            End If

            nowy.Sprz = Convert.ToDateTime(txtDataSprzed.Text)
            nowy.Termin = Convert.ToDateTime(txtDataWy.Text)
            nowy.Typ = Typ
            nowy.Ulica = zKont.Ulica
            nowy.Nip2 = zKont.Nip2
            nowy.Brutto = Convert.ToDecimal(txtZaliczka.Text.Replace(" zł", ""))
            ' The parent's net and gross totals are stored on the advance next to its own gross
            ' amount.
            nowy.Netto_cal = r.Netto
            nowy.Brutto_cal = r.brutto
            nowy.Wyst = Convert.ToDateTime(txtDataWy.Text)
            nowy.Odbiorca = zKont.Odbiorca
            nowy.Odbiorca2 = zKont.Odbiorca2
            nowy.UlicaOd = zKont.UlicaOd
            nowy.KodPocztowyOd = zKont.KodPocztowyOd
            nowy.MiejscowoscOd = zKont.MiejscowoscOd
            nowy.Krs = zKont.Krs
            nowy.Aktualizacja = DateTime.Now()
            nowy.BezTerminu = False
            nowy.BezKursu = False
            nowy.Mc = False
            nowy.NettoCzyBrutto = r.NettoCzyBrutto
            ' IdZam links the advance to its parent; edit mode follows this link both in Load and
            ' when saving.
            nowy.IdZam = iddok
            nowy.IsZaliczka = 1
            nowy.Nowy()
            ' Reading the record back by its number fills in the id it received on insert.
            nowy.CzyJest()

            Dim iddokzap As Integer = nowy.Id

            'dodawanie pozycji dla nowego dokumentu
            If iddokzap Then
                Dim iloscPoz As Integer = 0
                While pz.CzyKoniec = False
                    pp2.IDTow = pz.IDTow
                    pp2.Vatw = pz.Vatw

                    pp2.Nazwa = pz.Nazwa
                    pp2.Indeks = pz.Indeks
                    pp2.Ilosc = pz.Ilosc
                    pp2.Jm = pz.Jm
                    pp2.Rabat = pz.Rabat
                    pp2.NazwaVat = pz.NazwaVat
                    pp2.Cena_waluta = 0
                    pp2.Netto_waluta = 0
                    pp2.Cenab_waluta = 0
                    pp2.Brutto_waluta = 0
                    pp2.Cena = pz.Cena
                    pp2.Netto = pz.Netto
                    pp2.Cenab = pz.Cenab
                    pp2.Brutto = pz.Brutto
                    pp2.Brutto_zakup = 0
                    pp2.Cenab_zakup = 0
                    pp2.Cena_zakup = 0
                    pp2.NrDok = iddokzap.ToString
                    pp2.Pkwiu = pz.Pkwiu
                    pp2.Nowy(ztDok.Rodzaj, ztDok.Stan, 0)
                    pz.Nastepny()
                    iloscPoz += 1
                End While

            End If
            'DanyVat
            Dim nowyVat As New cZapiszVat
            nowyVat.ZapiszVat(mBaza, iddokzap, Typ)
            nowyVat.PoprawVat(mBaza, iddokzap, iddok, Convert.ToDecimal(txtZaliczka.Text.Replace(" zł", "")))

            ' The whole advance is added to the parent's paid total, and then the same settled
            ' check as in edit mode runs.
            mBaza.wykonajSQL("Update  dok set zaplacono=zaplacono + '" & Convert.ToDecimal(txtZaliczka.Text.Replace(" zł", "")).ToString & "' where id=" & iddok)
            Dim aRs As New cRekord(mBaza)
            aRs.otworzRs("select brutto-zaplacono as rozliczono from dok where id=" & iddok & "")

            If aRs.WartoscS("rozliczono") = 0 Then
                Sql = "update dok set zaplacony=1"
            Else
                Sql = "update dok set zaplacony=0"
            End If
            Sql = Sql & " where id = " & iddok
            mBaza.wykonajSQL(Sql)

            Dim skrotFin As String
            Dim idFin As Integer
            ' Creates a finance document, KP when cash is selected and BP otherwise. It is
            ' numbered with the same retry loop and settled for the full advance amount, and a
            ' line links it to the new advance. Any error in this block is dropped, so the preview
            ' or print below still runs.
            Try
                If rbKasa.Checked = True Then
                    skrotFin = "KP"
                Else
                    skrotFin = "BP"
                End If
                Dim pfin As New cFinansePoz(mBaza)
                Dim fin As New cFinanse(mBaza)
                Dim kwotaZap As Decimal = Convert.ToDecimal(txtZaliczka.Text)

                ztDok.Skrot = skrotFin
                ztDok.CzyJest()
                Do
                    nr.NumerDokumentu(ztDok.Id, Convert.ToDateTime(txtDataWy.Text))
                    nr.ZapiszNumer()
                    fin.Nazwa = nr.Nazwa
                Loop While fin.CzyJest()
                fin.Nr = nr.Nr
                fin.Nazwa = nr.Nazwa
                fin.IdK = r.IdK
                zKont.Id = r.IdK
                zKont.CzyJest()
                fin.KodK = zKont.Indeks
                fin.KodPoczt = zKont.KodPoczt
                fin.Miasto = zKont.Miejscowosc
                fin.Nip = zKont.Nip
                fin.Pesel = zKont.Pesel
                fin.Regon = zKont.Regon
                fin.Ulica = zKont.Ulica
                fin.Nip2 = zKont.Nip2
                fin.Krs = zKont.Krs

                fin.NazwaK = zKont.Nazwa
                If String.IsNullOrEmpty(fir.Wystawienie) Then
                    fin.Miejsce = fir.Miejscowosc
                Else
                    fin.Miejsce = fir.Wystawienie
                End If
                fin.Kwota = kwotaZap
                fin.Rozliczono = kwotaZap
                fin.Dorozliczenia = 0
                fin.Rozlicz = -1
                fin.Opis = Nazwa
                fin.Data = Convert.ToDateTime(txtDataSprzed.Text)
                fin.Typ = ztDok.Id
                fin.Nowy()
                fin.CzyJest()

                idFin = fin.Id
                pfin.Poz_F_id = idFin
                pfin.Dok_id = nowy.Id
                pfin.Koszt_id = 0
                pfin.Nazwa = Nazwa
                pfin.Termin = Convert.ToDateTime(txtDataSprzed.Text)
                pfin.Kwota = Convert.ToDecimal(txtZaliczka.Text.Replace(" zł", ""))
                pfin.Rozliczono = kwotaZap
                pfin.Nowy()
            Catch
            End Try
            ' podgladD chooses between a preview window, shown only when Podglad returns true, and
            ' printing straight away.
            If podgladD = False Then
                Dim d As New wydrukDokument(mBaza, iddokzap, _MDI, False)
                d.MdiParent = _MDI
                If d.Podglad Then d.Show()
            Else
                Dim d As New wydrukDokument(mBaza, iddokzap, _MDI, False)
                d.MdiParent = _MDI
                d.Drukuj()
            End If
        End If
        ' Both modes end here, so the main document list shows the new or changed records.
        _MDI.mListaDok.Odswierz()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets through digits, the przecinek separator, a minus sign and backspace, blocking a second
    ''' separator or minus; Enter moves focus to btWystaw, so Leave caps the amount first; every
    ''' other key is blocked.
    ''' </summary>
    Private Sub txtZaliczka_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZaliczka.KeyPress
        If e.KeyChar = "-" Or e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = przecinek Or Asc(e.KeyChar) = 8 Then
            ' InStr returns the character's position, which is nonzero when it is already in the
            ' text, so a repeated separator or minus is dropped.
            If (InStr(txtZaliczka.Text, przecinek) And e.KeyChar = przecinek) Then e.Handled = True
            If (InStr(txtZaliczka.Text, "-") And e.KeyChar = "-") Then e.Handled = True
        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                btWystaw.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub
End Class
