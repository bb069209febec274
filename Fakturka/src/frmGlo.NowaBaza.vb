' Fills a newly opened database with default records; it is part of the main form frmGlo.
' SprawdzBazeNowa first opens the shared mBaza and calls StrukturaBazy. It then stores the running
' application version through cWer. Next it checks the dictionary for the 23% entry; if that entry
' exists, the method returns without seeding anything. Otherwise it adds tax-rate and payment
' entries, rewrites the rate entries, saves print parameters, creates document types and creates
' an admin user, advancing a progress window as it goes. One cSlownik object is reused for every
' dictionary entry, so any property not reassigned carries over from the previous entry, and the
' order of assignments matters.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Management
Imports System.Net.NetworkInformation


Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The method can stop at two points. It ends at once when the 23% entry exists, and it ends
    ''' after a few inserts when the 22% entry exists. Only a database with neither entry reaches
    ''' the parameters, document types and admin user.
    ''' </summary>
    Private Sub SprawdzBazeNowa()
        ' The cBazaDanych.Baza call runs before mBaza.otworzBaze. Both run before StrukturaBazy
        ' and before every query below, and all of those use the shared mBaza.
        Dim bazaDan As New cBazaDanych(mBaza)
        bazaDan.Baza()
        mBaza.otworzBaze()

        ' sprawdzenie czy wszystkie tabele istnieje potem wszystko inne
        StrukturaBazy()

        Dim progr As frmProgresBar
        Dim sl As cSlownik
        Dim prz As Long

        ' The loop spins until the clock passes a moment five seconds ahead. It holds the calling
        ' thread for that time before the version record is touched.
        Dim K As Date = Now.AddSeconds(5)
        Do
        Loop While K >= Now
        '------------------------ nowa wersja----------
        Dim mTDok As cTypDok
        Dim mUzyt As cUzytkownik

        Dim mWer As cWer
        ' Nazwa is set after Odswierz. Whatever Odswierz loads, the value that Nowy or Popraw
        ' writes below is the running assembly's ProductVersion string.
        mWer = New cWer(mBaza)
        mWer.Odswierz()
        mWer.Nazwa = Application.ProductVersion

        ' With CzyKoniec true a new version record is added; otherwise the record at mWer.Id is
        ' overwritten.
        If mWer.CzyKoniec Then
            mWer.Nowy()
            If prz <> 0 Then
                prz = 1
            End If
        Else
            mWer.Popraw(mWer.Id)
        End If

        '-------------------------
        sl = New cSlownik(mBaza, 0)
        ' The 23% entry serves as the marker. Kod, Nazwa, SubTyp, CzyUsunac and Domyslny are set
        ' before CzyJest is called. A result above zero is taken to mean seeding already ran, so
        ' the object is closed and the method returns before the progress window is created.
        sl.Kod = "23%"
        sl.Nazwa = "23%"
        sl.SubTyp = 0
        sl.CzyUsunac = 1
        sl.Domyslny = 1
        If sl.CzyJest > 0 Then
            sl.Close()
            Exit Sub
        End If

        ' tworze okno progresu
        progr = New frmProgresBar()
        ' The window is shown only once seeding is certain to start. SetMax(80) fixes the bar's
        ' range, and each Step call below moves it forward.
        progr.Show()
        progr.setText("Wprowadzanie podstawowych danych do bazy danych")
        progr.SetValue(0)
        progr.SetMax(80)

        ' stawki
        sl.Wartosc = "0,23"
        ' Rates are stored as text with a comma decimal separator, for example "0,23" for 23%.
        ' This entry keeps SubTyp 0, CzyUsunac 1 and Domyslny 1 from the marker setup above.
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If

        ' Each following rate reassigns only Kod, Nazwa, Wartosc and Domyslny. SubTyp 0 and
        ' CzyUsunac 1 carry over. Domyslny goes back to 0, so among the rates only 23% is stored
        ' with Domyslny 1.
        sl.Kod = "8%"
        sl.Nazwa = "8%"
        sl.Wartosc = "0,08"
        sl.Domyslny = 0
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()

        sl.Kod = "5%"
        sl.Nazwa = "5%"
        sl.Wartosc = "0,05"
        sl.Domyslny = 0
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()

        sl.Kod = "22%"
        sl.Nazwa = "22%"
        sl.SubTyp = 0
        sl.CzyUsunac = 1
        sl.Domyslny = 0

        ' The 22% entry is a second marker. If it is found, both sl and the progress window are
        ' closed and the method ends. For example, a database that has 22% but lacks 23% receives
        ' only the 23%, 8% and 5% entries here.
        If sl.CzyJest > 0 Then
            sl.Close()
            progr.Close()
            Exit Sub
        End If
        progr.Step()
        ' The 22% entry is inserted without a second CzyJest call, because the check just above
        ' found it absent.
        sl.Wartosc = "0,22"
        sl.Nowy()
        sl.Kod = "7%"
        sl.Nazwa = "7%"
        sl.Wartosc = "0,07"
        sl.Domyslny = 0
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()

        sl.Kod = "3%"
        sl.Nazwa = "3%"
        sl.Wartosc = "0,03"
        sl.Domyslny = 0
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()

        ' "0" is written without a decimal part. The zw, NP and OO entries below also use "0", so
        ' only Kod and Nazwa tell these entries apart.
        sl.Kod = "0%"
        sl.Nazwa = "0%"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()

        sl.Kod = "zw"
        sl.Nazwa = "zwolniony"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()

        sl.Kod = "NP"
        sl.Nazwa = "Nie podlega"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()

        ' od listopada
        sl.Kod = "OO"
        sl.Nazwa = "Odwrotne obciążenie"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()

        ' ozple
        sl.CzyUsunac = 0
        ' Payment entries switch to SubTyp 2 and CzyUsunac 0, and they stay that way until the
        ' rate section below resets them. Kasa is 1 for cash and 2 for the rest. Kasa is not
        ' reassigned afterwards, so the later rate updates carry Kasa 2.
        sl.SubTyp = 2
        sl.Kod = "got."
        sl.Nazwa = "gotówka"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        sl.Kasa = 1
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        ' ozple
        progr.Step()

        sl.Kod = "czek"
        sl.Nazwa = "czek"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        sl.Kasa = 2
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()
        sl.Kod = "prz7"
        sl.Nazwa = "przelew 7"
        ' Here Wartosc holds the day count from the Kod, 7 or 14, as text rather than a rate.
        sl.Wartosc = "7"
        sl.Domyslny = 0
        ' The second assignment wins, so prz7 is the payment entry stored with Domyslny 1. The
        ' prz14 entry sets it back to 0.
        sl.Domyslny = 1
        sl.Kasa = 2
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()

        sl.Kod = "prz14"
        sl.Nazwa = "przelew 14"
        sl.Wartosc = "14"
        sl.Domyslny = 0
        sl.Kasa = 2
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()
        ' ******************** naprawa ***************
        prz = 0
        ' In this pass each rate is identified again and CzyJest is called, then Popraw(sl.Id)
        ' rewrites the record. The Id is whatever the object holds right after that lookup. Popraw
        ' runs whatever the lookup returned into prz.
        sl.Kod = "23%"
        sl.Nazwa = "23%"
        sl.Domyslny = 1
        ' SubTyp and CzyUsunac are reset here. Without this, the rate rewrites would inherit
        ' SubTyp 2 and CzyUsunac 0 from the payment entries above.
        sl.SubTyp = 0
        sl.CzyUsunac = 1

        prz = sl.CzyJest
        sl.Wartosc = "0,23"
        sl.Popraw(sl.Id)

        progr.Step()

        sl.Kod = "8%"
        sl.Nazwa = "8%"
        sl.Wartosc = "0,08"
        sl.Domyslny = 0
        prz = sl.CzyJest
        sl.Popraw(sl.Id)
        progr.Step()

        sl.Kod = "5%"
        sl.Nazwa = "5%"
        sl.Wartosc = "0,05"
        sl.Domyslny = 0
        prz = sl.CzyJest
        sl.Popraw(sl.Id)
        progr.Step()

        sl.Kod = "22%"
        sl.Nazwa = "22%"
        sl.SubTyp = 0
        sl.CzyUsunac = 1
        sl.Domyslny = 0
        prz = sl.CzyJest
        sl.Wartosc = "0,22"
        sl.Popraw(sl.Id)
        progr.Step()

        sl.Kod = "7%"
        sl.Nazwa = "7%"
        sl.Wartosc = "0,07"
        sl.Domyslny = 0
        prz = sl.CzyJest
        sl.Popraw(sl.Id)
        progr.Step()

        sl.Kod = "3%"
        sl.Nazwa = "3%"
        sl.Wartosc = "0,03"
        sl.Domyslny = 0
        prz = sl.CzyJest
        sl.Popraw(sl.Id)
        progr.Step()

        sl.Kod = "0%"
        sl.Nazwa = "0%"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        prz = sl.CzyJest
        sl.Popraw(sl.Id)
        progr.Step()

        sl.Kod = "zw"
        sl.Nazwa = "zwolniony"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        prz = sl.CzyJest
        sl.Popraw(sl.Id)
        progr.Step()

        sl.Kod = "NP"
        sl.Nazwa = "Nie podlega"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        prz = sl.CzyJest
        sl.Popraw(sl.Id)
        progr.Step()

        ' od listopada
        sl.Kod = "OO"
        ' Unlike the rates above, OO is only inserted when absent and never rewritten. It was
        ' already added in the first pass.
        sl.Nazwa = "Odwrotne obciążenie"
        sl.Wartosc = "0"
        sl.Domyslny = 0
        If sl.CzyJest < 1 Then
            sl.Nowy()
        End If
        progr.Step()
        ' A fresh cParametry on the shared mDanePodstawowe replaces any earlier instance. Later
        ' code that reads mParametry sees the values saved here.
        mDanePodstawowe.mParametry = New cParametry(mBaza)
        progr.Step()
        ' Each Zapisz call passes a key name, a value and 0. Here "kopii" is set to 1 and
        ' "orginal" to 0.
        mDanePodstawowe.mParametry.Zapisz("kopii", 1, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("orginal", 0, 0)
        progr.Step()
        ' ustawienia standartowe marginesow
        mDanePodstawowe.mParametry.Zapisz("lewymargin", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("prawymargin", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("goramargin", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("dolmargin", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("lewymargind", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("prawymargind", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("goramargind", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("dolmargind", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("lewymarginr", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("prawymarginr", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("goramarginr", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("dolmarginr", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("lewymarginp", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("prawymarginp", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("goramarginp", 100, 0)
        progr.Step()
        mDanePodstawowe.mParametry.Zapisz("dolmarginp", 100, 0)
        progr.Step()

        '*******************************************
        ' dokumenty
        mTDok = New cTypDok(mBaza)

        ' nowe typy dokumentow
        If mTDok.CzyJest("FV") = False Then
            ' A document type is inserted only when CzyJest(Skrot) returns False. Every block
            ' reassigns all nine fields, so, unlike the dictionary entries, nothing carries over
            ' between types. Format holds a literal prefix plus the #n and #r tokens.
            mTDok.Skrot = "FV"
            mTDok.Nazwa = "Faktura"
            mTDok.Format = "FV/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        ' Correction types pair with their base types through Typ_Dok. The base type has 0 and the
        ' correction has 1, as with FV and KFV here.
        If mTDok.CzyJest("KFV") = False Then
            mTDok.Skrot = "KFV"
            mTDok.Nazwa = "Faktura korygująca"
            mTDok.Format = "KFV/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        If mTDok.CzyJest("FVMP") = False Then
            mTDok.Skrot = "FVMP"
            mTDok.Nazwa = "Faktura VAT MP"
            mTDok.Format = "FVMP/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        If mTDok.CzyJest("FKMP") = False Then
            mTDok.Skrot = "FKMP"
            mTDok.Nazwa = "Faktura korygująca"
            mTDok.Format = "FKMP/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        If mTDok.CzyJest("FM") = False Then
            mTDok.Skrot = "FM"
            mTDok.Nazwa = "Faktura"
            mTDok.Format = "FM/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        If mTDok.CzyJest("KFM") = False Then
            mTDok.Skrot = "KFM"
            mTDok.Nazwa = "Faktura korygująca"
            mTDok.Format = "KFM/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        If mTDok.CzyJest("WDT") = False Then
            mTDok.Skrot = "WDT"
            mTDok.Nazwa = "Faktura"
            mTDok.Format = "WDT/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("KWDT") = False Then
            mTDok.Skrot = "KWDT"
            mTDok.Nazwa = "Faktura korygująca"
            mTDok.Format = "KWDT/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        ' The Format prefix need not match Skrot. FPV and PRR both number as PR/#n/#r, PFW uses PW
        ' and RAC uses R.
        If mTDok.CzyJest("FPV") = False Then
            mTDok.Skrot = "FPV"
            mTDok.Nazwa = "Proforma"
            mTDok.Format = "PR/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 0
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        If mTDok.CzyJest("PFW") = False Then
            mTDok.Skrot = "PFW"
            mTDok.Nazwa = "Proforma walutowa"
            mTDok.Format = "PW/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 0
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        If mTDok.CzyJest("PRR") = False Then
            mTDok.Skrot = "PRR"
            mTDok.Nazwa = "Proforma"
            mTDok.Format = "PR/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 0
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("ZAM") = False Then
            mTDok.Skrot = "ZAM"
            mTDok.Nazwa = "Zamówienie"
            mTDok.Format = "Z/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 0
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("PAR") = False Then
            mTDok.Skrot = "PAR"
            mTDok.Nazwa = "Paragon"
            mTDok.Format = "P/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("KPA") = False Then
            mTDok.Skrot = "KPA"
            mTDok.Nazwa = "Korekta paragonu"
            mTDok.Format = "KPR/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        If mTDok.CzyJest("RUP") = False Then
            mTDok.Skrot = "RUP"
            mTDok.Nazwa = "Rachunek uproszczony"
            mTDok.Format = "RU/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        ' RAC and its correction KRA are the only sales types here with Rejestr 0 and Finanse 1.
        If mTDok.CzyJest("RAC") = False Then
            mTDok.Skrot = "RAC"
            mTDok.Nazwa = "Faktura "
            mTDok.Format = "R/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 0
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("KRU") = False Then
            mTDok.Skrot = "KRU"
            mTDok.Nazwa = "Korekta rachunku uproszczonego"
            mTDok.Format = "KRU/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        If mTDok.CzyJest("KRA") = False Then
            mTDok.Skrot = "KRA"
            mTDok.Nazwa = "Faktura korygująca"
            mTDok.Format = "KR/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 0
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        ' FZ and KFZ are the only types with Rodzaj 1. They pair through Typ_Dok 2 and 3 rather
        ' than 0 and 1.
        If mTDok.CzyJest("FZ") = False Then
            mTDok.Skrot = "FZ"
            mTDok.Nazwa = "Faktura zakupu"
            mTDok.Format = "FZ/#n/#r"
            mTDok.Rodzaj = 1
            mTDok.Typ_Dok = 2
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()

        If mTDok.CzyJest("KFZ") = False Then
            mTDok.Skrot = "KFZ"
            mTDok.Nazwa = "Korekta faktury zakupu"
            mTDok.Format = "KFZ/#n/#r"
            mTDok.Nr = 0
            mTDok.Typ_Dok = 3
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Rodzaj = 1
            mTDok.Stan = 1
            mTDok.Nowy()
        End If
        progr.Step()
        ' GW and NOT share Rodzaj 4 and Typ_Dok 6, with Rejestr, Finanse and Stan all 0.
        If mTDok.CzyJest("GW") = False Then
            mTDok.Skrot = "GW"
            mTDok.Nazwa = "Gwarancja"
            mTDok.Format = "GW/#n/#r"
            mTDok.Rodzaj = 4
            mTDok.Typ_Dok = 6
            mTDok.Rejestr = 0
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        ' The four cash and bank types share Rodzaj 3. KP and KW use Typ_Dok 4, BP and BW use 5,
        ' and only KW and BW have Rejestr 1.
        If mTDok.CzyJest("KP") = False Then
            mTDok.Skrot = "KP"
            mTDok.Nazwa = "Kasa przyjmie"
            mTDok.Format = "KP/#n/#r"
            mTDok.Rodzaj = 3
            mTDok.Typ_Dok = 4
            mTDok.Rejestr = 0
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("BP") = False Then
            mTDok.Skrot = "BP"
            mTDok.Nazwa = "Bank przyjmie"
            mTDok.Format = "BP/#n/#r"
            mTDok.Rodzaj = 3
            mTDok.Typ_Dok = 5
            mTDok.Rejestr = 0
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("KW") = False Then
            mTDok.Skrot = "KW"
            mTDok.Nazwa = "Kasa wyda"
            mTDok.Format = "KW/#n/#r"
            mTDok.Rodzaj = 3
            mTDok.Typ_Dok = 4
            mTDok.Rejestr = 1
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("BW") = False Then
            mTDok.Skrot = "BW"
            mTDok.Nazwa = "Bank wyda"
            mTDok.Format = "BW/#n/#r"
            mTDok.Rodzaj = 3
            mTDok.Typ_Dok = 5
            mTDok.Rejestr = 1
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("NOT") = False Then
            mTDok.Skrot = "NOT"
            mTDok.Nazwa = "Nota korygująca"
            mTDok.Format = "N/#n/#r"
            mTDok.Rodzaj = 4
            mTDok.Typ_Dok = 6
            mTDok.Rejestr = 0
            mTDok.Finanse = 0
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("FVW") = False Then
            mTDok.Skrot = "FVW"
            mTDok.Nazwa = "Faktura"
            mTDok.Format = "FVW/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("KFVW") = False Then
            mTDok.Skrot = "KFVW"
            mTDok.Nazwa = "Faktura korygująca"
            mTDok.Format = "KFVW/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("RAW") = False Then
            mTDok.Skrot = "RAW"
            mTDok.Nazwa = "Faktura"
            mTDok.Format = "RaW/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("KRAW") = False Then
            mTDok.Skrot = "KRAW"
            mTDok.Nazwa = "Faktura korygująca"
            mTDok.Format = "KRaW/#n/#r"
            mTDok.Rodzaj = 0
            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 1
            mTDok.Nr = 0
            mTDok.Nowy()
        End If

        progr.Step()
        ' ZAL and KZAL keep Rejestr and Finanse at 1 but set Stan to 0. Every other type with both
        ' flags at 1 has Stan 1.
        If mTDok.CzyJest("ZAL") = False Then
            mTDok.Skrot = "ZAL"
            mTDok.Nazwa = "Faktura zaliczkowa"
            mTDok.Format = "FZAL/#n/#r"
            mTDok.Rodzaj = 0

            mTDok.Typ_Dok = 0
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If
        progr.Step()
        If mTDok.CzyJest("KZAL") = False Then
            mTDok.Skrot = "KZAL"
            mTDok.Nazwa = "Faktura zaliczkowa korygująca"
            mTDok.Format = "FKZAL/#n/#r"
            mTDok.Rodzaj = 0

            mTDok.Typ_Dok = 1
            mTDok.Rejestr = 1
            mTDok.Finanse = 1
            mTDok.Stan = 0
            mTDok.Nr = 0
            mTDok.Nowy()
        End If

        progr.Step()

        ' CzyJest() takes no argument, so the lookup runs on the Nazwa set just before it. The
        ' user is created only when the lookup returns 0.
        mUzyt = New cUzytkownik(mBaza)
        mUzyt.Nazwa = "admin"

        If mUzyt.CzyJest() = 0 Then
            mUzyt.CzyUsunac = 0
            mUzyt.Nazwisko = "Administrator"
            mUzyt.Nazwa = "admin"
            mUzyt.Haslo = ""
            mUzyt.Admin = 1
            ' P3 gets 15; P4, P5, P6 and P12 get 7; the remaining P fields get 1.
            mUzyt.P1 = 1
            mUzyt.P2 = 1
            mUzyt.P3 = 15
            mUzyt.P4 = 7
            mUzyt.P5 = 7
            mUzyt.P6 = 7
            mUzyt.P7 = 1
            mUzyt.P8 = 1
            mUzyt.P9 = 1
            mUzyt.P10 = 1
            mUzyt.P11 = 1
            mUzyt.P12 = 7
            mUzyt.Nowy()
        End If
        progr.Step()
        ' The window is closed here on the full path. On the 22% path it was closed above, and on
        ' the 23% path it is never created.
        progr.SetEnd()
        progr.Close()
    End Sub

End Class
