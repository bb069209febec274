' Upgrades the application's database in place, step by step, from the version given as a dotted
' string up to the running product version. SprawdzBaze first lets StrukturaBazy act and, for
' numbers under 1280, SprawdzBazeNowa. It then runs each block whose "Wersja < N" threshold is
' above the encoded number, in file order, so a fresh database (number zero) passes through every
' block and older databases only through the later ones. The blocks seed VAT and payment
' dictionary rows, create document types, copy legacy settings, rewrite prices, stock, finance and
' per-rate VAT totals, and add an admin user. The work runs against the shared mBaza connection
' and the form's mParametry, Sklep and SumowanieVAT members. A frmProgresBar window shows
' progress, and the version record is rewritten last so the next start skips the finished steps.
Partial Public Class frmGlo
    Inherits Form

    ''' <summary>
    ''' Every step below is guarded only by comparing Wersja with a threshold, so a step runs once
    ''' per database only because the version record written at the end moves past it. Blocks with
    ''' an existence check (CzyJest before Nowy) can be re-run without harm. Plain UPDATE and INSERT
    ''' blocks have no such check and rely entirely on that final record.
    ''' </summary>
    Private Sub SprawdzBaze(ByVal versja As String)
        ' Runs ahead of every query in this method. The cBazaDanych object built next is kept in
        ' baza, and the Wersja < 1246 block later uses it for its column change.
        StrukturaBazy()
        Dim baza As New cBazaDanych(mBaza)
        baza.Baza()

        ' Holds the encoded version number. Zero is the value that selects the first-install seed
        ' block further down.
        Dim Wersja As Long
        ' The same cWer object is used twice: here, to make sure a version row exists, and at the
        ' very end, to store Application.ProductVersion once all steps are done.
        Dim w As New cWer(mBaza)
        w.Odswierz()
        w.Nazwa = Application.ProductVersion
        ' When Odswierz finds no version row, one is inserted now with the running product
        ' version. The steps below still decide from versja, not from this row.
        If w.CzyKoniec Then
            w.Nowy()
            If Wersja <> 0 Then
                Wersja = 1
            End If
        End If

        Dim tablica() As String
        tablica = Split(versja, ".")
        ' A string with fewer than four parts raises an index error partway through. The empty
        ' Catch keeps the partial sum, so "1.2" leaves Wersja at 1200 and "2" leaves it at 2000.
        Try
            Wersja = Val(tablica(0)) * 1000
            Wersja = Wersja + Val(tablica(1)) * 100
            Wersja = Wersja + Val(tablica(2)) * 10
            Wersja = Wersja + Val(tablica(3))
        Catch
        End Try

        ' Every number below 1280 takes this call, zero included, so a brand-new database passes
        ' through SprawdzBazeNowa before the seed block.
        If Wersja < 1280 Then
            Call SprawdzBazeNowa()
        End If

        ' The bar starts with 51 steps, and each block below advances it by one. The Wersja < 2028
        ' recalculation and the Wersja < 2033 finance block later reset the value and maximum to
        ' their own row counts, so the bar's scale changes partway through.
        Dim pr As New frmProgresBar
        pr.Show()
        Dim s As cSlownik
        Dim i As cTypDok

        pr.setText("Sprawdzenie integralności bazy danych")
        pr.SetEnd()
        pr.SetMax(51)

        ' The first-install seed. Each entry follows the same pattern: set the fields on the one
        ' reused object, then insert with Nowy only when CzyJest reports below 1, meaning the code
        ' is not found. Existing rows are left untouched here.
        If Wersja = 0 Then
            ' A single cSlownik instance is reused for every entry, so a field set once carries
            ' over to every later entry until it is assigned again. SubTyp 0 and CzyUsunac 1 from
            ' here apply to all the rate rows down to "OO".
            s = New cSlownik(mBaza, Slownik.vat)
            s.Kod = "23%"
            s.Nazwa = "23%"
            s.SubTyp = 0
            ' Among the rate rows, only "23%" is inserted with Domyslny 1. Every rate after it
            ' resets Domyslny to 0.
            s.Domyslny = 1
            s.CzyUsunac = 1
            If s.CzyJest < 1 Then
                s.Wartosc = "0,23"
                s.Nowy()
            End If

            s.Kod = "8%"
            s.Nazwa = "8%"
            s.Wartosc = "0,08"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "5%"
            s.Nazwa = "5%"
            s.Wartosc = "0,05"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "22%"
            s.Nazwa = "22%"
            s.SubTyp = 0
            s.CzyUsunac = 1
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Wartosc = "0,22"
                s.Nowy()
            End If
            s.Kod = "7%"
            s.Nazwa = "7%"
            s.Wartosc = "0,07"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "3%"
            s.Nazwa = "3%"
            s.Wartosc = "0,03"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "0%"
            s.Nazwa = "0%"
            s.Wartosc = "0"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "zw"
            s.Nazwa = "zwolniony"
            s.Wartosc = "0"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "NP"
            s.Nazwa = "Nie podlega"
            s.Wartosc = "0"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            ' "zw", "NP" and "OO" all carry Wartosc "0", the same as "0%"; only Kod and Nazwa tell
            ' them apart.
            s.Kod = "OO"
            s.Nazwa = "Odwrotne obciążenie"
            s.Wartosc = "0"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            ' From here on, the entries switch to SubTyp 2 with CzyUsunac 0 and carry a Kasa
            ' value. "got." gets Kasa 1, and the cheque and transfer rows get Kasa 2. These rows
            ' still go through the object built with Slownik.vat.
            s.CzyUsunac = 0
            s.SubTyp = 2
            s.Kod = "got."
            s.Nazwa = "gotówka"
            s.Wartosc = "0"
            s.Domyslny = 0
            s.Kasa = 1
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "czek"
            s.Nazwa = "czek"
            s.Wartosc = "0"
            s.Domyslny = 0
            s.Kasa = 2
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            ' "prz7" is the default among the SubTyp 2 rows. Its Wartosc holds plain digits ("7",
            ' "14") instead of the comma fractions used by the rates. The Wersja < 1402 block
            ' later sets domyslny again on this row.
            s.Kod = "prz7"
            s.Nazwa = "przelew 7"
            s.Wartosc = "7"
            s.Domyslny = 1
            s.Kasa = 2
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "prz14"
            s.Nazwa = "przelew 14"
            s.Wartosc = "14"
            s.Domyslny = 0
            s.Kasa = 2
            If s.CzyJest < 1 Then
                s.Nowy()
            End If

            ' Document types follow one pattern throughout the method: CzyJest with a short code
            ' returns False when no type has that Skrot, and only then are all fields filled in
            ' and Nowy inserts the row. Format strings such as "FV/#n/#r" are stored exactly as
            ' given.
            i = New cTypDok(mBaza)
            If i.CzyJest("FV") = False Then
                i.Skrot = "FV"
                i.Nazwa = "Faktura VAT"
                i.Format = "FV/#n/#r"
                i.Rodzaj = 0
                i.Typ_Dok = 0
                i.Rejestr = 1
                i.Finanse = 1
                i.Stan = 1
                i.Nr = 0
                i.Nowy()
            End If

            ' The same cTypDok object is reused for KFV. Every field is assigned again before
            ' Nowy, so nothing left over from FV leaks into the new row.
            If i.CzyJest("KFV") = False Then
                i.Skrot = "KFV"
                i.Nazwa = "Faktura korygująca VAT"
                i.Format = "KFV/#n/#r"
                i.Rodzaj = 0
                i.Typ_Dok = 0
                i.Rejestr = 1
                i.Finanse = 1
                i.Stan = 1
                i.Nr = 0
                i.Nowy()
            End If
        ElseIf Wersja < 931 Then
            'zlikwidowanie błędów w nazwach
            s = New cSlownik(mBaza, Slownik.vat)
            ' Runs only for a nonzero number below 931, that is, when the leading version part is
            ' 0. The first four rates are inserted when missing, the same way as in the seed.
            s.Kod = "23%"
            s.Nazwa = "23%"
            s.SubTyp = 0
            s.CzyUsunac = 1
            If s.CzyJest < 1 Then
                s.Domyslny = 1
                s.Wartosc = "0,23"
                s.Nowy()
            End If

            s.Kod = "8%"
            s.Nazwa = "8%"
            s.Wartosc = "0,08"
            s.Domyslny = 0
            s.CzyUsunac = 1
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "5%"
            s.Nazwa = "5%"
            s.Wartosc = "0,05"
            s.Domyslny = 0
            s.CzyUsunac = 1
            If s.CzyJest < 1 Then
                s.Nowy()
            End If
            s.Kod = "22%"
            s.Nazwa = "22%"
            s.SubTyp = 0
            s.CzyUsunac = 1
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Wartosc = "0,22"
                s.Nowy()
            End If
            s.Kod = "7%"
            s.Nazwa = "7%"
            s.Wartosc = "0,07"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                ' Unlike the seed, "7%" and "3%" rows that already exist are rewritten with these
                ' field values. Popraw receives the Id that CzyJest left on the object.
                s.Popraw(s.Id)
            End If
            s.Kod = "3%"
            s.Nazwa = "3%"
            s.Wartosc = "0,03"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
            s.Kod = "0%"
            s.Nazwa = "0%"
            s.Wartosc = "0"
            s.Domyslny = 0
            s.CzyUsunac = 1
            ' For "0%" and "zw" the return value of CzyJest is ignored. It is called only so that
            ' Id is set before Popraw rewrites the row, and this branch has no Nowy path.
            s.CzyJest()
            s.Popraw(s.Id)
            s.Kod = "zw"
            s.Nazwa = "zwolniony"
            s.Wartosc = "0"
            s.Domyslny = 0
            s.CzyUsunac = 1
            s.CzyJest()
            s.Popraw(s.Id)
        End If

        pr.Step()
        If Wersja < 1010 Then
            ' Writes the default print settings: one copy, and the parameter spelled "orginal" set
            ' to 0. The third argument, 0, is passed through unchanged on every call.
            mParametry.Zapisz("kopii", 1, 0)
            mParametry.Zapisz("orginal", 0, 0)

            ' Four groups of four margins are written, each set to 100: the unsuffixed names and
            ' the groups ending in "d", "r" and "p". Any code that reads margins must use exactly
            ' these key spellings.
            mParametry.Zapisz("lewymargin", 100, 0)
            mParametry.Zapisz("prawymargin", 100, 0)
            mParametry.Zapisz("goramargin", 100, 0)
            mParametry.Zapisz("dolmargin", 100, 0)

            mParametry.Zapisz("lewymargind", 100, 0)
            mParametry.Zapisz("prawymargind", 100, 0)
            mParametry.Zapisz("goramargind", 100, 0)
            mParametry.Zapisz("dolmargind", 100, 0)

            mParametry.Zapisz("lewymarginr", 100, 0)
            mParametry.Zapisz("prawymarginr", 100, 0)
            mParametry.Zapisz("goramarginr", 100, 0)
            mParametry.Zapisz("dolmarginr", 100, 0)

            mParametry.Zapisz("lewymarginp", 100, 0)
            mParametry.Zapisz("prawymarginp", 100, 0)
            mParametry.Zapisz("goramarginp", 100, 0)
            mParametry.Zapisz("dolmarginp", 100, 0)
        End If

        pr.Step()
        If Wersja < 1123 Then
            ' FPV is created here with Rejestr, Finanse and Stan all 0. Later blocks rename it
            ' twice, first to "Faktura proforma" under 1228 and then to "Proforma" under 1400 and
            ' 1401. Because the blocks run in file order, the last rename wins.
            Dim i123 As New cTypDok(mBaza)
            If i123.CzyJest("FPV") = False Then
                i123.Skrot = "FPV"
                i123.Nazwa = "Proforma"
                i123.Format = "P/#n/#r"
                i123.Rodzaj = 0
                i123.Typ_Dok = 0
                i123.Rejestr = 0
                i123.Finanse = 0
                i123.Stan = 0
                i123.Nr = 0
                i123.Nowy()
            End If
        End If

        pr.Step()
        If Wersja < 1225 Then
            Dim i1225 As New cTypDok(mBaza)
            If i1225.CzyJest("PAR") = False Then
                i1225.Skrot = "PAR"
                i1225.Nazwa = "Paragon"
                i1225.Format = "P/#n/#r"
                i1225.Nr = 0
                i1225.Rodzaj = 0
                i1225.Typ_Dok = 0
                i1225.Rejestr = 1
                i1225.Finanse = 1
                i1225.Stan = 1
                i1225.Nowy()
            End If
        End If

        pr.Step()
        ' Adds the two purchase types with Rodzaj 1 and Typ_Dok 2 and 3. The next group of updates
        ' then normalises the Rodzaj, Typ_Dok and Rejestr values of the existing sales types by
        ' their Skrot.
        If Wersja < 1228 Then
            Dim i1228 As New cTypDok(mBaza)
            If i1228.CzyJest("FZ") = False Then
                i1228.Skrot = "FZ"
                i1228.Nazwa = "Faktura zakupu"
                i1228.Format = "FZ/#n/#r"
                i1228.Rodzaj = 1
                i1228.Typ_Dok = 2
                i1228.Rejestr = 1
                i1228.Finanse = 1
                i1228.Stan = 1
                i1228.Nr = 0
                i1228.Nowy()
            End If
            If i1228.CzyJest("KFZ") = False Then
                i1228.Skrot = "KFZ"
                i1228.Nazwa = "Korekta faktury zakupu"
                i1228.Format = "KFZ/#n/#r"
                i1228.Nr = 0
                i1228.Typ_Dok = 3
                i1228.Rejestr = 1
                i1228.Finanse = 1
                i1228.Stan = 1
                i1228.Rodzaj = 1
                i1228.Nowy()
            End If
            ' Each UPDATE matches by Skrot, so a type missing from the database, such as FVMP or
            ' FKMP, which nothing in this method creates, simply matches no rows and changes
            ' nothing.
            i1228.Zmien("update typdok set  rodzaj=0,typ_dok=0, Rejestr=1 where skrot='FV'")
            i1228.Zmien("update typdok set  rodzaj=0,typ_dok=1, Rejestr=1 where skrot='KFV'")
            i1228.Zmien("update typdok set  nazwa='Faktura proforma',rodzaj=0,typ_dok=0, Rejestr=0 where skrot='FPV'")
            i1228.Zmien("update typdok set  rodzaj=0,typ_dok=0, Rejestr=1 where skrot='FVMP'")
            i1228.Zmien("update typdok set  rodzaj=0,typ_dok=1, Rejestr=1 where skrot='FKMP'")
            i1228.Zmien("update typdok set  rodzaj=0,typ_dok=0, Rejestr=1 where skrot='PAR'")
        End If

        pr.Step()
        If Wersja < 1229 Then
            Dim i1229 As New cTypDok(mBaza)
            If i1229.CzyJest("GW") = False Then
                i1229.Skrot = "GW"
                i1229.Nazwa = "Gwarancja"
                i1229.Format = "GW/#n/#r"
                i1229.Rodzaj = 4
                i1229.Typ_Dok = 6
                i1229.Rejestr = 0
                i1229.Finanse = 0
                i1229.Stan = 0
                i1229.Nr = 0
                i1229.Nowy()
            End If
            ' This update has no WHERE clause, so it resets rodzaj on every product row, not only
            ' the rows touched by this block.
            i1229.Zmien("update towar set  rodzaj=0 ")
        End If

        pr.Step()
        ' idKP stays 0 unless the version is exactly 1230 and KP yields a nonzero Id. In that
        ' case every block that tests "idKP = 0", from here through ZMO, is skipped. The
        ' blocks from 1303 on run regardless.
        Dim idKP As Integer = 0
        If Wersja = 1230 Then
            Dim i1230 As New cTypDok(mBaza)
            i1230.Skrot = "KP"
            i1230.CzyJest()
            idKP = i1230.Id
        End If
        pr.Step()
        ' This threshold uses <= while the neighbouring blocks use <, so a database at exactly
        ' 1240 also runs it. It only inserts KP when the code is missing.
        If Wersja <= 1240 And idKP = 0 Then
            Dim i1240 As New cTypDok(mBaza)
            If i1240.CzyJest("KP") = False Then
                i1240.Skrot = "KP"
                i1240.Nazwa = "Kasa przyjmnie"
                i1240.Format = "KP/#n/#r"
                i1240.Rodzaj = 3
                i1240.Typ_Dok = 4
                i1240.Rejestr = 0
                i1240.Finanse = 0
                i1240.Stan = 0
                i1240.Nr = 0
                i1240.Nowy()
            End If
        End If

        pr.Step()
        If Wersja < 1245 And idKP = 0 Then
            ' One timestamp is taken and reused, so all three tables get an identical aktualizacja
            ' value. Concatenating a DateTime into the SQL text formats it with the current
            ' culture's date pattern.
            Dim dataakt As DateTime = Now
            mBaza.wykonajSQL("update dok set aktualizacja='" & dataakt & "'")
            mBaza.wykonajSQL("update klienci set aktualizacja='" & dataakt & "'")
            mBaza.wykonajSQL("update towar set aktualizacja='" & dataakt & "'")
        End If

        pr.Step()
        If Wersja < 1246 And idKP = 0 Then
            ' Passes the table "firma", the column "logo", the varchar type and a length of 255 to
            ' Kolumna on the helper that was created at the start of the method.
            baza.Kolumna("firma", "logo", cBazaDanych.TypZnaku.varchar, 255)
        End If

        pr.Step()
        If Wersja < 1247 And idKP = 0 Then
            Dim i1247 As New cTypDok(mBaza)
            If i1247.CzyJest("WDT") = False Then
                i1247.Skrot = "WDT"
                i1247.Nazwa = "Wewnątrzwspólnotowa dostawa towaru"
                i1247.Format = "WDT/#n/#r"
                i1247.Rodzaj = 0
                i1247.Typ_Dok = 0
                i1247.Rejestr = 1
                i1247.Finanse = 1
                i1247.Stan = 1
                i1247.Nr = 0
                i1247.Nowy()
            End If
        End If

        pr.Step()
        If Wersja < 1251 And idKP = 0 Then
            ' Recomputes the four gross product prices from the net prices and the rate row that
            ' towar.vat points to. For example, cena 100 with slownik.wartosc 0.23 gives cenab
            ' 123. Products whose vat matches no slownik id are not part of the join and stay
            ' unchanged.
            mBaza.wykonajSQL("update towar,slownik set towar.cenab= towar.cena * (1+slownik.wartosc) , towar.cenab2= towar.cena2 * (1+slownik.wartosc) ,towar.cenab3= towar.cena3 * (1+slownik.wartosc) ,towar.cenab4= towar.cena4 * (1+slownik.wartosc) where Towar.vat = slownik.id")
            ' cena * vatw + cena equals cena * (1 + vatw). For example, cena 50 at vatw 0.08 gives
            ' cenab 54. The next statement applies the same formula to line totals, so netto 200
            ' gives brutto 216.
            mBaza.wykonajSQL("update dane set cenab= cena * vatw +cena ")
            mBaza.wykonajSQL("update dane set  brutto= netto * vatw +netto ")
        End If

        pr.Step()
        If Wersja < 1261 And idKP = 0 Then
            ' Turns a discounted unit price back into the list price for lines that have a
            ' discount. For example, cena 90 with rabat 10 becomes 90 / 0.9 = 100. The gross price
            ' of those same lines is then rebuilt from the new cena.
            mBaza.wykonajSQL("update dane set  cena= (cena / (1 - rabat / 100))  where rabat<>0")
            mBaza.wykonajSQL("update dane set cenab= cena * vatw +cena where rabat<>0")
        End If

        pr.Step()
        If Wersja < 1262 And idKP = 0 Then
            ' Copies settings from the old XML configuration file into the database parameters.
            ' The file sits in the base directory and is named after the application domain's
            ' friendly name plus ".cfg". XmlResolver is set to Nothing so that loading does not
            ' fetch external resources. A missing or malformed file ends up in the empty Catch,
            ' and any parameters written before the error stay written.
            Dim plik1 As New System.Xml.XmlDocument
            plik1.XmlResolver = Nothing
            Dim param As New cParametry(mBaza)
            Dim plikcfg As String = AppDomain.CurrentDomain.BaseDirectory & AppDomain.CurrentDomain.FriendlyName & ".cfg"
            Try
                plik1.Load(plikcfg)
                Dim ele As System.Xml.XmlElement
                ' The walk assumes each child of the root element is an element. Any other kind of
                ' node, such as a comment, fails the conversion to XmlElement, which jumps to the
                ' Catch and ends the import.
                ele = plik1.DocumentElement.FirstChild
                While Not IsNothing(ele)
                    ' Each element's tag name becomes the parameter key and its inner text becomes
                    ' the value, so <kopii>2</kopii> stores "2" under "kopii".
                    param.Zapisz(ele.Name, ele.InnerText, 0)
                    ele = ele.NextSibling
                End While
            Catch ex As Exception
            Finally
                plik1 = Nothing
            End Try
        End If

        pr.Step()
        If Wersja < 1265 And idKP = 0 Then
            ' The pattern contains no wildcard, so LIKE here matches only a Skrot of exactly "KP".
            ' This corrects the name "Kasa przyjmnie" inserted by the Wersja <= 1240 block.
            mBaza.wykonajSQL("update typdok set nazwa='Kasa przyjmie' where  skrot like 'KP'")
        End If

        pr.Step()
        If Wersja < 1269 And idKP = 0 Then
            mBaza.wykonajSQL("update typdok set Rejestr=1 where  skrot like 'WDT'")
        End If

        pr.Step()
        If Wersja < 1274 And idKP = 0 Then
            Dim i1274 As New cTypDok(mBaza)
            If i1274.CzyJest("NOT") = False Then
                i1274.Skrot = "NOT"
                i1274.Nazwa = "Nota korygująca"
                i1274.Format = "N/#n/#r"
                i1274.Rodzaj = 4
                i1274.Typ_Dok = 6
                i1274.Rejestr = 0
                i1274.Finanse = 0
                i1274.Stan = 0
                i1274.Nr = 0
                i1274.Nowy()
            End If
        End If

        pr.Step()
        If Wersja < 1282 And idKP = 0 Then
            Dim i1282 As New cTypDok(mBaza)
            If i1282.CzyJest("KWDT") = False Then
                i1282.Skrot = "KWDT"
                i1282.Nazwa = "Wewnątrzwspólnotowa korekta dostawy towaru"
                i1282.Format = "KWDT/#n/#r"
                i1282.Rodzaj = 0
                i1282.Typ_Dok = 1
                i1282.Rejestr = 1
                i1282.Finanse = 1
                i1282.Stan = 1
                i1282.Nr = 0
                i1282.Nowy()
            End If
        End If

        pr.Step()
        If Wersja < 1286 And idKP = 0 Then
            ' Adds the root category row with idk -1. The VB True values concatenate into the SQL
            ' text as the word True. There is no existence check here, so this insert depends
            ' entirely on the stored version moving past 1286.
            mBaza.wykonajSQL("Insert into kategorie (idk,usun,przesun,nazwa,nazwafull,broot,sort) values (-1," & True & "," & True & ",'Wszystko','Wszystko'," & True & ",0)")
        End If

        pr.Step()
        If Wersja < 1288 And idKP = 0 Then
            Dim i1288 As New cTypDok(mBaza)
            If i1288.CzyJest("FVW") = False Then
                i1288.Skrot = "FVW"
                i1288.Nazwa = "Faktura w walucie"
                i1288.Format = "FVW/#n/#r"
                i1288.Rodzaj = 0
                i1288.Typ_Dok = 0
                i1288.Rejestr = 1
                i1288.Finanse = 1
                i1288.Stan = 1
                i1288.Nr = 0
                i1288.Nowy()
            End If
            If i1288.CzyJest("KFVW") = False Then
                i1288.Skrot = "KFVW"
                i1288.Nazwa = "Faktura korygująca w walucie"
                i1288.Format = "KFVW/#n/#r"
                i1288.Rodzaj = 0
                i1288.Typ_Dok = 1
                i1288.Rejestr = 1
                i1288.Finanse = 1
                i1288.Stan = 1
                i1288.Nr = 0
                i1288.Nowy()
            End If
        End If

        pr.Step()
        If Wersja < 1294 And idKP = 0 Then
            Dim i1294 As New cTypDok(mBaza)
            If i1294.CzyJest("BP") = False Then
                i1294.Skrot = "BP"
                i1294.Nazwa = "Bank przyjmie"
                i1294.Format = "BP/#n/#r"
                i1294.Rodzaj = 3
                i1294.Typ_Dok = 5
                i1294.Rejestr = 0
                i1294.Finanse = 0
                i1294.Stan = 0
                i1294.Nr = 0
                i1294.Nowy()
            End If
        End If

        pr.Step()
        ' Besides the version and idKP tests, this block also requires the form's Sklep member to
        ' equal 1, so the ZMO type is created only on those installations.
        If Sklep = 1 And Wersja < 1295 And idKP = 0 Then
            Dim i1295 As New cTypDok(mBaza)
            If i1295.CzyJest("ZMO") = False Then
                i1295.Skrot = "ZMO"
                i1295.Nazwa = "Zamówienie obce"
                i1295.Format = "ZMO/#n/#r"
                i1295.Rodzaj = 5
                i1295.Typ_Dok = 7
                i1295.Rejestr = 0
                i1295.Finanse = 0
                i1295.Stan = 0
                i1295.Nr = 0
                i1295.Nowy()
            End If
        End If

        pr.Step()
        ' From here on, the blocks no longer test idKP.
        If Wersja < 1303 Then
            ' Clears the status column on every row of the four main tables. No WHERE clause
            ' limits these updates.
            mBaza.wykonajSQL("update dok set status=0")
            mBaza.wykonajSQL("update towar set status=0")
            mBaza.wykonajSQL("update klienci set status=0")
            mBaza.wykonajSQL("update dane set status=0")
        End If

        pr.Step()
        If Wersja < 1321 Then
            ' Differs from the seed: every field is set before CzyJest, and an existing row is
            ' overwritten by Popraw. This forces the stored value, name and Domyslny of each
            ' listed rate back to these settings. "NP" and "OO" are not in this list and are left
            ' untouched.
            s = New cSlownik(mBaza, Slownik.vat)
            s.Kod = "23%"
            s.Nazwa = "23%"
            s.SubTyp = 0
            s.CzyUsunac = 1
            ' Only "23%" keeps Domyslny 1. The following rates reset it to 0 before their own
            ' CzyJest call, so after this block 23% is the only default among the listed rates.
            s.Domyslny = 1
            s.Wartosc = "0,23"
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
            s.Kod = "8%"
            s.Nazwa = "8%"
            s.Wartosc = "0,08"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
            s.Kod = "5%"
            s.Nazwa = "5%"
            s.Wartosc = "0,05"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
            s.Kod = "22%"
            s.Nazwa = "22%"
            s.SubTyp = 0
            s.CzyUsunac = 1
            s.Domyslny = 0
            s.Wartosc = "0,22"
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
            s.Kod = "7%"
            s.Nazwa = "7%"
            s.Wartosc = "0,07"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
            s.Kod = "3%"
            s.Nazwa = "3%"
            s.Wartosc = "0,03"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
            s.Kod = "0%"
            s.Nazwa = "0%"
            s.Wartosc = "0"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
            s.Kod = "zw"
            s.Nazwa = "zwolniony"
            s.Wartosc = "0"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
        End If

        pr.Step()
        If Wersja < 1330 Then

            ' Adds the four bill types. RAC and KRA get Rejestr 0 but Finanse 1, while RUP and KRU
            ' get 1 for both. The Wersja < 2028 and Wersja < 2031 blocks later rely on these codes
            ' to force Stan and Finanse back to 1.
            Dim i1330 As New cTypDok(mBaza)
            If i1330.CzyJest("RUP") = False Then
                i1330.Skrot = "RUP"
                i1330.Nazwa = "Rachunek uproszczony"
                i1330.Format = "RU/#n/#r"
                i1330.Rodzaj = 0
                i1330.Typ_Dok = 0
                i1330.Rejestr = 1
                i1330.Finanse = 1
                i1330.Nr = 0
                i1330.Stan = 1
                i1330.Nowy()
            End If
            If i1330.CzyJest("RAC") = False Then
                i1330.Skrot = "RAC"
                i1330.Nazwa = "Rachunek"
                i1330.Format = "R/#n/#r"
                i1330.Rodzaj = 0
                i1330.Typ_Dok = 0
                i1330.Rejestr = 0
                i1330.Finanse = 1
                i1330.Nr = 0
                i1330.Stan = 1
                i1330.Nowy()
            End If
            If i1330.CzyJest("KRU") = False Then
                i1330.Skrot = "KRU"
                i1330.Nazwa = "Korekta rachunku uproszczonego"
                i1330.Format = "KRU/#n/#r"
                i1330.Rodzaj = 0
                i1330.Typ_Dok = 1
                i1330.Rejestr = 1
                i1330.Finanse = 1
                i1330.Nr = 0
                i1330.Stan = 1
                i1330.Nowy()
            End If
            If i1330.CzyJest("KRA") = False Then
                i1330.Skrot = "KRA"
                i1330.Nazwa = "Korekta rachunku"
                i1330.Format = "KR/#n/#r"
                i1330.Rodzaj = 0
                i1330.Typ_Dok = 1
                i1330.Rejestr = 0
                i1330.Finanse = 1
                i1330.Stan = 1
                i1330.Nr = 0
                i1330.Nowy()
            End If
            ' A new cSlownik is created so that nothing left over from the rate rows above carries
            ' into the "zw" row, which is rewritten in place when it exists.
            s = New cSlownik(mBaza, Slownik.vat)
            s.Kod = "zw"
            s.Nazwa = "zwolniony"
            s.Wartosc = "0"
            s.Domyslny = 0
            If s.CzyJest < 1 Then
                s.Nowy()
            Else
                s.Popraw(s.Id)
            End If
        End If

        pr.Step()
        If Wersja < 1331 Then
            ' Derives the foreign-currency amounts by dividing each PLN amount by kurs. For
            ' example, netto 410 at kurs 4.10 gives netto_waluta 100. Documents with kurs 0 are
            ' skipped, which avoids dividing by zero.
            mBaza.wykonajSQL("update dok set netto_waluta=netto/ kurs ,brutto_waluta=brutto/ kurs,vat_waluta=vat/ kurs where kurs<>0")
            ' Line amounts are joined to their document through dane.nrdok = dok.id and divided by
            ' the document's kurs, under the same kurs <> 0 filter as the document totals above.
            mBaza.wykonajSQL("update dok,dane set dane.netto_waluta=dane.netto/ dok.kurs ,dane.brutto_waluta=dane.brutto/ dok.kurs,dane.cena_waluta=dane.cena/ dok.kurs,dane.cenab_waluta=dane.cenab/ dok.kurs where dane.nrdok=dok.id and dok.kurs<>0")
        End If

        pr.Step()
        If Wersja < 1400 Then
            ' All of the renaming, the 23% rewrite and the FM/KFM creation sit in one Try with an
            ' empty Catch. A failure at any step silently skips the rest of this block. The Wersja
            ' < 2000 block creates FM and KFM again if they are still missing.
            Try
                'uzupełnienie nazw dokumentów
                Dim t As New cTypDok(mBaza)
                Dim nazwa As String
                ' Each type is handled in the same order. CzyJest loads the type, its current full
                ' name (or a fixed default when the name is empty) is copied into nazwa_dok of all
                ' its documents, and only then is the type given its short generic name. Doing it
                ' the other way round would copy the short name into the documents. Single quotes
                ' are doubled so a name with an apostrophe stays valid SQL.
                t.CzyJest("FV")
                If t.Nazwa = "" Then
                    nazwa = "Faktura VAT"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                ' This rename has to come after the nazwa_dok update just above, because the
                ' documents must keep the old full name "Faktura VAT" while the type itself
                ' becomes "Faktura".
                mBaza.wykonajSQL("update typdok set nazwa='Faktura' where id = " & t.Id)


                t.CzyJest("KFV")
                If t.Nazwa = "" Then
                    nazwa = "Faktura korygująca VAT"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)

                mBaza.wykonajSQL("update typdok set nazwa='Faktura korygująca' where id = " & t.Id)


                t.CzyJest("FVW")
                If t.Nazwa = "" Then
                    nazwa = "Faktura VAT w walucie"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                mBaza.wykonajSQL("update typdok set nazwa='Faktura' where id = " & t.Id)


                t.CzyJest("KFVW")
                If t.Nazwa = "" Then
                    nazwa = "Faktura korygująca VAT w walucie"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                mBaza.wykonajSQL("update typdok set nazwa='Faktura korygująca' where id = " & t.Id)


                t.CzyJest("WDT")
                If t.Nazwa = "" Then
                    nazwa = "Wewnątrzwspólnotowa dostawa towaru"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                mBaza.wykonajSQL("update typdok set nazwa='Faktura' where id = " & t.Id)


                t.CzyJest("KWDT")
                If t.Nazwa = "" Then
                    nazwa = "Wewnątrzwspólnotowa korekta dostawy towaru"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                mBaza.wykonajSQL("update typdok set nazwa='Faktura korygująca' where id = " & t.Id)


                t.CzyJest("FPV")
                If t.Nazwa = "" Then
                    nazwa = "Faktura proforma"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                mBaza.wykonajSQL("update typdok set nazwa='Proforma' where id = " & t.Id)


                t.CzyJest("FVMP")
                If t.Nazwa = "" Then
                    nazwa = "Faktura VAT MP"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                mBaza.wykonajSQL("update typdok set nazwa='Faktura' where id = " & t.Id)


                t.CzyJest("FKMP")
                If t.Nazwa = "" Then
                    nazwa = "Faktura korygująca VAT MP"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                mBaza.wykonajSQL("update typdok set nazwa='Faktura korygująca' where id = " & t.Id)

                ' For PAR, FZ, KFZ, GW, KP, NOT, RUP and KRU, only nazwa_dok is filled in. Their
                ' own type names are not changed.
                t.CzyJest("PAR")
                If t.Nazwa = "" Then
                    nazwa = "Paragon"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)

                t.CzyJest("FZ")
                If t.Nazwa = "" Then
                    nazwa = "Faktura zakupu"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)

                t.CzyJest("KFZ")
                If t.Nazwa = "" Then
                    nazwa = "Korekta faktury zakupu"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)


                t.CzyJest("GW")
                If t.Nazwa = "" Then
                    nazwa = "Gwarancja"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)


                t.CzyJest("KP")
                If t.Nazwa = "" Then
                    nazwa = "Kasa przyjmie"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)


                t.CzyJest("NOT")
                If t.Nazwa = "" Then
                    nazwa = "Nota korygująca"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)


                t.CzyJest("RUP")
                If t.Nazwa = "" Then
                    nazwa = "Rachunek uproszczony"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)


                t.CzyJest("RAC")
                If t.Nazwa = "" Then
                    nazwa = "Rachunek"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                mBaza.wykonajSQL("update typdok set nazwa='Faktura' where id = " & t.Id)


                t.CzyJest("KRU")
                If t.Nazwa = "" Then
                    nazwa = "Korekta rachunku uproszczonego"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)


                t.CzyJest("KRA")
                If t.Nazwa = "" Then
                    nazwa = "Korekta rachunku"
                Else
                    nazwa = t.Nazwa
                End If
                mBaza.wykonajSQL("update dok set nazwa_dok='" & Replace(nazwa, "'", "''") & "' where typ = " & t.Id)
                mBaza.wykonajSQL("update typdok set nazwa='Faktura korygująca' where id = " & t.Id)

                ' Rewrites the 23% rate as the default with value "0,23", or inserts it, using the
                ' same rule as the Wersja < 1321 block.
                Dim s1400 As New cSlownik(mBaza, Slownik.vat)
                s1400.Kod = "23%"
                s1400.Nazwa = "23%"
                s1400.SubTyp = 0
                s1400.CzyUsunac = 1
                s1400.Domyslny = 1
                s1400.Wartosc = "0,23"
                If s1400.CzyJest < 1 Then
                    s1400.Nowy()
                Else
                    s1400.Popraw(s1400.Id)
                End If

                ' The reused object t still holds the fields of the last type it loaded. The FM
                ' branch assigns every field again before Nowy, so nothing from KRA reaches the
                ' new row.
                If t.CzyJest("FM") = False Then
                    t.Skrot = "FM"
                    t.Nazwa = "Faktura"
                    t.Format = "FM/#n/#r"
                    t.Rodzaj = 0
                    t.Typ_Dok = 0
                    t.Rejestr = 1
                    t.Finanse = 1
                    t.Stan = 1
                    t.Nr = 0
                    t.Nowy()
                End If
                If t.CzyJest("KFM") = False Then
                    t.Skrot = "KFM"
                    t.Nazwa = "Faktura korygująca"
                    t.Format = "KFM/#n/#r"
                    t.Rodzaj = 0
                    t.Typ_Dok = 1
                    t.Rejestr = 1
                    t.Finanse = 1
                    t.Stan = 1
                    t.Nr = 0
                    t.Nowy()
                End If
            Catch
            End Try
        End If
        pr.Step()
        If Wersja < 1401 Then
            Dim t1401 As New cTypDok(mBaza)
            ' Looks up FPV by its code and sets its name to "Proforma" by Id.
            t1401.CzyJest("FPV")
            mBaza.wykonajSQL("update typdok set nazwa='Proforma' where id = " & t1401.Id)
        End If

        pr.Step()
        If Wersja < 1402 Then
            ' CzyJest is called on the payment dictionary without any code being set. When the
            ' Domyslny it reports is 0, the "prz7" row is marked as the default straight through
            ' SQL.
            Dim s1402 As New cSlownik(mBaza, Slownik.plat)
            s1402.CzyJest()
            If s1402.Domyslny = 0 Then
                mBaza.wykonajSQL("update slownik set domyslny='1' where kod like 'prz7' ")
            End If
        End If

        pr.Step()
        If Wersja < 2000 Then
            Dim i2000 As New cTypDok(mBaza)

            ' FM and KFM are checked again here because the Wersja < 1400 block can end in its
            ' Catch before it reaches them. The existence check prevents duplicates when that
            ' block did create them.
            If i2000.CzyJest("KPA") = False Then
                i2000.Skrot = "KPA"
                i2000.Nazwa = "Korekta paragonu"
                i2000.Format = "KPR/#n/#r"
                i2000.Rodzaj = 0
                i2000.Typ_Dok = 1
                i2000.Rejestr = 1
                i2000.Finanse = 1
                i2000.Stan = 1
                i2000.Nr = 0
                i2000.Nowy()
            End If

            If i2000.CzyJest("FM") = False Then
                i2000.Skrot = "FM"
                i2000.Nazwa = "Faktura"
                i2000.Format = "FM/#n/#r"
                i2000.Rodzaj = 0
                i2000.Typ_Dok = 0
                i2000.Rejestr = 1
                i2000.Finanse = 1
                i2000.Stan = 1
                i2000.Nr = 0
                i2000.Nowy()
            End If
            If i2000.CzyJest("KFM") = False Then
                i2000.Skrot = "KFM"
                i2000.Nazwa = "Faktura korygująca"
                i2000.Format = "KFM/#n/#r"
                i2000.Rodzaj = 0
                i2000.Typ_Dok = 1
                i2000.Rejestr = 1
                i2000.Finanse = 1
                i2000.Stan = 1
                i2000.Nr = 0
                i2000.Nowy()
            End If

            'dodanie ADMINA
            Dim u As New cUzytkownik(mBaza)
            ' The account is created only when CzyJest returns 0 for the name "admin", so an
            ' existing admin account is never changed here. The P1 to P12 masks are stored exactly
            ' as written, with P3 at &HF and P4 to P6 and P12 at 7.
            u.Nazwa = "admin"
            If u.CzyJest = 0 Then
                u.CzyUsunac = 0
                u.Nazwisko = "Administrator"
                u.Nazwa = "admin"
                u.Admin = 1
                u.Haslo = ""
                u.P1 = &H1
                u.P2 = &H1
                u.P3 = &HF
                u.P4 = &H7
                u.P5 = &H7
                u.P6 = &H7
                u.P7 = &H1
                u.P8 = &H1
                u.P9 = &H1
                u.P10 = &H1
                u.P11 = &H1
                u.P12 = 7
                u.Nowy()
            End If

        End If

        pr.Step()
        If Wersja < 2022 Then
            Dim i2022 As New cTypDok(mBaza)
            ' KW and BW are created with Rejestr 1 but Finanse 0. The Wersja < 2031 block later
            ' recomputes finanse for all types, and the Wersja < 2033 block flips the sign of
            ' their finance rows.
            If i2022.CzyJest("KW") = False Then
                i2022.Skrot = "KW"
                i2022.Nazwa = "Kasa wyda"
                i2022.Format = "KW/#n/#r"
                i2022.Rodzaj = 3
                i2022.Typ_Dok = 4
                i2022.Rejestr = 1
                i2022.Finanse = 0
                i2022.Stan = 0
                i2022.Nr = 0
                i2022.Nowy()
            End If
            If i2022.CzyJest("BW") = False Then
                i2022.Skrot = "BW"
                i2022.Nazwa = "Bank wyda"
                i2022.Format = "BW/#n/#r"
                i2022.Rodzaj = 3
                i2022.Typ_Dok = 5
                i2022.Rejestr = 1
                i2022.Finanse = 0
                i2022.Stan = 0
                i2022.Nr = 0
                i2022.Nowy()
            End If
            'tworzenie finansow dla KW i KP
            Dim grh As String
            ' Creates one finanse row for each existing document whose type has rodzaj 3, which
            ' covers KP, BP, KW and BW as configured above. Each finance row copies the document's
            ' fields and a description built from its lines.
            Dim rek As New cRekord(mBaza)
            grh = "select * from dok where typ in (select id from typdok where rodzaj=3)"
            rek.otworzRs(grh)
            rek.Poczatek()
            While Not rek.czyKoniec
                ' A new cRekord is opened for each document to read that document's lines while
                ' the outer recordset keeps its own position.
                grh = "select * from dane where nrdok=" & rek.WartoscI("id")
                Dim i2022sp As New cRekord(mBaza)
                i2022sp.otworzRs(grh)
                i2022sp.Poczatek()
                Dim nazwa As String
                ' VB.NET keeps the value of a loop-local variable declared without an initializer
                ' from one pass to the next, so nazwa is cleared explicitly. Without this, one
                ' document's line names would carry into the next description.
                nazwa = ""
                While Not i2022sp.czyKoniec
                    ' Joins the line names with ", ", so lines named "Usługa" and "Towar" give
                    ' "Usługa, Towar". A document with no lines gets an empty description.
                    If nazwa <> "" Then
                        nazwa = nazwa & ", "
                    End If
                    nazwa = nazwa & i2022sp.Wartosc("nazwa")
                    i2022sp.Nastepny()
                End While
                Dim sqlf As String
                Dim sqlf1 As String
                ' The column list and the value list are built in parallel and joined at the end.
                ' Every value, numeric ones included, is wrapped in quotes. Any change to one list
                ' must be mirrored in the other to keep the columns and values aligned.
                sqlf = "insert into finanse ("
                sqlf1 = ") values("
                sqlf = sqlf & "id"
                ' The finance row takes the document's own id, so afterwards a document and its
                ' finance entry share the same number.
                sqlf1 = sqlf1 & "'" & rek.WartoscI("id") & "'"
                sqlf = sqlf & ",nazwa"
                sqlf1 = sqlf1 & ",'" & Replace(rek.Wartosc("nazwa"), "'", "''") & "'"
                sqlf = sqlf & ",nazwa_dok"
                sqlf1 = sqlf1 & ",'" & Replace(rek.Wartosc("nazwa_dok"), "'", "''") & "'"
                sqlf = sqlf & ",nr"
                sqlf1 = sqlf1 & ",'" & rek.WartoscI("nr") & "'"
                sqlf = sqlf & ",typ"
                sqlf1 = sqlf1 & ",'" & rek.WartoscI("typ") & "'"
                sqlf = sqlf & ",subtyp"
                sqlf1 = sqlf1 & ",'" & 0 & "'"
                sqlf = sqlf & ",klient_id"
                sqlf1 = sqlf1 & ",'" & Replace(rek.Wartosc("idkontr"), "'", "''") & "'"
                sqlf = sqlf & ",data"
                ' The date and the amounts are concatenated from WartoscD and WartoscS, so their
                ' text follows the current culture's formatting.
                sqlf1 = sqlf1 & ",'" & rek.WartoscD("sprz") & "'"


                sqlf = sqlf & ",kwota"
                sqlf1 = sqlf1 & ",'" & rek.WartoscS("brutto") & "'"
                sqlf = sqlf & ",wplacil"
                sqlf1 = sqlf1 & ",'" & Replace(rek.Wartosc("osoba"), "'", "''") & "'"
                sqlf = sqlf & ",wystawil"
                sqlf1 = sqlf1 & ",'" & Replace(rek.Wartosc("wystawil"), "'", "''") & "'"
                sqlf = sqlf & ",kasa_id"
                ' Each generated entry goes to kasa_id 1 and is marked rozlicz 1, with rozliczono
                ' equal to the full brutto, which means it is recorded as fully settled.
                sqlf1 = sqlf1 & ",'" & 1 & "'"
                sqlf = sqlf & ",miejsce"
                sqlf1 = sqlf1 & ",'" & Replace(rek.Wartosc("miejsce"), "'", "''") & "'"
                sqlf = sqlf & ",rozlicz"
                sqlf1 = sqlf1 & ",'" & 1 & "'"
                sqlf = sqlf & ",rozliczono"
                sqlf1 = sqlf1 & ",'" & rek.WartoscS("brutto") & "'"
                sqlf = sqlf & ",opis"
                sqlf1 = sqlf1 & ",'" & Replace(nazwa, "'", "''") & "'"
                sqlf = sqlf & sqlf1 & ")"
                mBaza.wykonajSQL(sqlf)

                rek.Nastepny()
            End While
        End If

        pr.Step()
        ' Rebuilds product stock from the documents. Stock is zeroed first, set to the summed
        ' quantities of purchase types (rejestr 1, rodzaj 1), and then reduced by the summed
        ' quantities of sales types (rejestr 1, rodzaj 0). For example, purchases of 10 and 5 with
        ' a sale of 4 give 11. This block comes after the 2022 block in the file, but it tests its
        ' own threshold, so file order and threshold order differ.
        If Wersja < 2012 Then
            Dim sql As String
            sql = "update towar set stan=0"
            mBaza.wykonajSQL(sql)

            sql = "select sum(dane.ilosc) as ilosc,dane.idtow from dane , dok where dane.nrdok=dok.id and dok.typ in (select id from typdok where rejestr=1 and rodzaj=1) group by dane.idtow "
            Dim rek As New cRekord(mBaza)
            rek.otworzRs(sql)
            While Not rek.czyKoniec
                Dim ilosc As Decimal
                ilosc = rek.WartoscS("ilosc")
                ' The purchase total is quoted text built with the default culture formatting.
                ' Each product with purchases gets its stan set to that sum, replacing the zero
                ' written just above.
                sql = "update towar set stan='" & ilosc & "'"
                sql = sql & " where id = " & rek.WartoscI("idtow")
                mBaza.wykonajSQL(sql)
                rek.Nastepny()
            End While

            sql = "select sum(dane.ilosc) as ilosc,dane.idtow from dane , dok where dane.nrdok=dok.id and dok.typ in (select id from typdok where rejestr=1 and rodzaj=0) group by dane.idtow "
            rek.otworzRs(sql)
            While Not rek.czyKoniec
                Dim ilosc As Decimal
                ilosc = rek.WartoscS("ilosc")
                ' Here the quantity goes into the SQL without quotes as part of an arithmetic
                ' expression, so it is formatted with the invariant culture. That guarantees a dot
                ' as the decimal separator, e.g. "stan=stan -4.5".
                sql = "update towar set stan=stan -" & ilosc.ToString(System.Globalization.CultureInfo.InvariantCulture) & ""
                sql = sql & " where id = " & rek.WartoscI("idtow")
                mBaza.wykonajSQL(sql)
                rek.Nastepny()
            End While
        End If

        pr.Step()
        If Wersja < 2015 Then
            Dim j2015 As New cTypDok(mBaza)

            ' The same create-if-missing pattern is used for the two pro forma types, which get
            ' Rejestr, Finanse and Stan 0, and the RAW/KRAW pair, which gets 1 for all three.
            If j2015.CzyJest("PFW") = False Then
                j2015.Skrot = "PFW"
                j2015.Nazwa = "Proforma walutowa"
                j2015.Format = "PW/#n/#r"
                j2015.Rodzaj = 0
                j2015.Typ_Dok = 0
                j2015.Rejestr = 0
                j2015.Finanse = 0
                j2015.Stan = 0
                j2015.Nr = 0
                j2015.Nowy()
            End If

            If j2015.CzyJest("PRR") = False Then
                j2015.Skrot = "PRR"
                j2015.Nazwa = "Proforma"
                j2015.Format = "PR/#n/#r"
                j2015.Rodzaj = 0
                j2015.Typ_Dok = 0
                j2015.Rejestr = 0
                j2015.Finanse = 0
                j2015.Nr = 0
                j2015.Stan = 0
                j2015.Nowy()
            End If

            If j2015.CzyJest("RAW") = False Then
                j2015.Skrot = "RAW"
                j2015.Nazwa = "Faktura"
                j2015.Format = "RaW/#n/#r"
                j2015.Rodzaj = 0
                j2015.Typ_Dok = 0
                j2015.Rejestr = 1
                j2015.Finanse = 1
                j2015.Stan = 1
                j2015.Nr = 0
                j2015.Nowy()
            End If
            If j2015.CzyJest("KRAW") = False Then
                j2015.Skrot = "KRAW"
                j2015.Nazwa = "Faktura korygująca"
                j2015.Format = "KRaW/#n/#r"
                j2015.Rodzaj = 0
                j2015.Typ_Dok = 1
                j2015.Rejestr = 1
                j2015.Finanse = 1
                j2015.Stan = 1
                j2015.Nr = 0
                j2015.Nowy()
            End If
        End If

        pr.Step()
        If Wersja < 2028 Then
            Dim gr As String
            ' Sets Stan on every type to match its Rejestr. It then forces Stan to 1 for RAC and
            ' KRA, which have Rejestr 0 but must still count.
            gr = "update typdok set stan=1 where rejestr=1"
            mBaza.wykonajSQL(gr)
            gr = "update typdok set stan=0 where rejestr=0"
            mBaza.wykonajSQL(gr)

            gr = "update typdok set stan=1 where skrot='RAC'"
            mBaza.wykonajSQL(gr)
            gr = "update typdok set stan=1 where skrot='KRA'"
            mBaza.wykonajSQL(gr)

            gr = "update typdok set stan=1 where skrot='RAC'"
            mBaza.wykonajSQL(gr)

            Dim i2028 As New cTypDok(mBaza)
            If i2028.CzyJest("ZAM") = False Then
                i2028.Skrot = "ZAM"
                i2028.Nazwa = "Zamówienie"
                i2028.Format = "Z/#n/#r"
                i2028.Rodzaj = 0
                i2028.Typ_Dok = 0
                i2028.Rejestr = 0
                i2028.Finanse = 0
                i2028.Stan = 0
                i2028.Nr = 0
                i2028.Nowy()
            End If


        End If

        ' A separate block on the same 2028 threshold. It rebuilds the per-rate VAT summary table
        ' for every document and resets the per-document calculation flags first.
        If Wersja < 2028 Then
            '===============================================================================
            'zmiana przeliczenia

            Dim nbr As Integer
            nbr = 0
            Dim ip As New cParametry(mBaza)
            ' When the "brutto" parameter exists, every document is marked as calculated from
            ' gross amounts (1). Otherwise it is marked as calculated from net amounts (0). The
            ' recalculation below branches on this flag.
            If ip.CzyJest("brutto", 0) = False Then
                nbr = 0
            Else
                nbr = 1
            End If
            ' Sets the flag on all documents, clears the advance-invoice markers and copies the
            ' current totals into the *_cal columns, which the loop below does not change.
            mBaza.wykonajSQL("update dok set nettoczybrutto=" & nbr & " , iszaliczka=0, iskoncowa=0, netto_cal=netto, brutto_cal=brutto,netto_cal_waluta=netto_waluta, brutto_cal_waluta=brutto_waluta ")
            Dim dok As New cRekord(mBaza)
            Dim pozycja As New cRekord(mBaza)
            Dim rvat As New cRekord(mBaza)
            Dim grh, grh62 As String
            ' The document count becomes the progress maximum, since each document advances the
            ' bar by one step.
            grh = "select count(id) as l from dok "
            pozycja.otworzRs(grh)
            pr.SetValue(0)
            pr.SetMax(pozycja.WartoscI("l"))

            grh = "select id from dok "
            Dim nrdok As Long
            Dim lk As Integer
            Dim lp As Integer
            Dim l As Integer

            pozycja.otworzRs(grh)
            While Not pozycja.czyKoniec
                ' An array Dim with bounds runs again on every pass of the loop, so each document
                ' starts with fresh zeroed sums. The arrays have indices 0 to 10, but only slots 1
                ' to 8 are filled, summed and written out.
                Dim vat(10) As String
                Dim vatw(10) As Decimal
                Dim netto(10) As Decimal
                Dim netto_waluta(10) As Decimal
                Dim kwota_vat(10) As Decimal
                Dim brutto(10) As Decimal
                Dim brutto_waluta(10) As Decimal
                lk = 0
                nrdok = pozycja.WartoscI("id")
                ' Finds the distinct rates on the document's lines, highest first, so slot 1 holds
                ' the highest rate. For example, lines at 0.23 and 0.08 put 0.23 in slot 1 and
                ' 0.08 in slot 2.
                grh = "select vat,vatw from dane where nrdok =" & nrdok & " group by vat,vatw order by vatw desc  "
                rvat.otworzRs(grh)
                lp = 1
                While Not rvat.czyKoniec
                    lk = lk + 1
                    vat(lp) = rvat.Wartosc("vat")
                    vatw(lp) = rvat.WartoscS("vatw")
                    rvat.Nastepny()
                    lp = lp + 1
                End While
                rvat.Close()
                Dim typ As New cTypDok(mBaza)


                ' The document's full row is reopened. Its kurs, nettoczybrutto, skorygowany and
                ' typ decide which branch each line takes.
                dok = New cRekord(mBaza)
                grh = "SELECT * FROM  Dok where id = " & nrdok
                dok.otworzRs(grh)
                dok.Poczatek()
                ' When no document row is found, control jumps straight to the label where the
                ' end-of-recordset test fails. The code then falls through to write the slots,
                ' with every amount still at zero.
                If dok.czyKoniec Then
                    GoTo nastepny
                End If
                l = l + 1

                ' Loads the type by its numeric id. Only the Skrot is used afterwards, to decide
                ' whether FM and KFM lines take off brutto_zakup.
                typ.CzyJest(dok.WartoscI("typ"))

                'ZAOKRĄGLENIE
                For lp = 1 To 8
                    ' For each occupied slot, every line at that rate name is summed. Each summed
                    ' amount is rounded to two places with Format "0.00" before it is added, and
                    ' then converted back to Decimal.
                    If vat(lp) <> "" Then
                        grh = "select netto , brutto, netto_waluta,brutto_waluta,brutto_zakup,vatw from dane where nrdok=" & dok.WartoscI("id") & " and vat='" & Replace(vat(lp), "'", "''") & "'"
                        rvat.otworzRs(grh)
                        Dim vatwarto As Decimal
                        vatwarto = 0
                        While Not rvat.czyKoniec
                            ' A kurs other than 0 or 1 marks a foreign-currency document. Its
                            ' currency amounts are summed as they are, and the PLN amounts are
                            ' converted from currency with kurs before rounding.
                            If dok.WartoscS("kurs") <> 1 And dok.WartoscS("kurs") <> 0 Then
                                If dok.WartoscI("nettoczybrutto") = 0 Then
                                    netto_waluta(lp) = netto_waluta(lp) + rvat.WartoscS("netto_waluta")
                                    ' In net mode the currency net amount drives everything. For
                                    ' example, netto_waluta 100 at rate 0.23 and kurs 4 gives
                                    ' brutto_waluta 123, netto 400.00, vat 92.00 and brutto
                                    ' 492.00.
                                    brutto_waluta(lp) = brutto_waluta(lp) + rvat.WartoscS("netto_waluta") * (1 + vatw(lp))
                                    netto(lp) = netto(lp) + Format(rvat.WartoscS("netto_waluta") * dok.WartoscS("kurs"), "0.00")
                                    kwota_vat(lp) = kwota_vat(lp) + Format(rvat.WartoscS("netto_waluta") * dok.WartoscS("kurs") * vatw(lp), "0.00")
                                    brutto(lp) = brutto(lp) + Format(rvat.WartoscS("netto_waluta") * (1 + vatw(lp)) * dok.WartoscS("kurs"), "0.00")
                                Else
                                    ' In gross mode the currency gross amount is split into net
                                    ' and tax. The expression -(-b + b/(1+r)) is simply b -
                                    ' b/(1+r). For example, brutto_waluta 123 at 0.23 and kurs 4
                                    ' gives netto 400.00, vat 92.00 and brutto 492.00.
                                    netto_waluta(lp) = netto_waluta(lp) + Format(rvat.WartoscS("brutto_waluta") / (1 + vatw(lp)), "0.00")
                                    brutto_waluta(lp) = brutto_waluta(lp) + rvat.WartoscS("brutto_waluta")
                                    netto(lp) = netto(lp) + Format(rvat.WartoscS("brutto_waluta") / (1 + vatw(lp)) * dok.WartoscS("kurs"), "0.00")
                                    kwota_vat(lp) = kwota_vat(lp) + Format(-(-rvat.WartoscS("brutto_waluta") + rvat.WartoscS("brutto_waluta") / (1 + vatw(lp))) * dok.WartoscS("kurs"), "0.00")
                                    brutto(lp) = brutto(lp) + Format(rvat.WartoscS("brutto_waluta") * dok.WartoscS("kurs"), "0.00")
                                End If
                            Else
                                If dok.WartoscI("nettoczybrutto") = 0 Then
                                    ' For FM and KFM, the line's brutto_zakup is taken off first,
                                    ' so tax is figured on the difference. For example, netto 100
                                    ' with brutto_zakup 61.50 at 0.23 takes off 50.00 of net,
                                    ' leaving netto 50.00, vat 23.00 - 11.50 = 11.50 and brutto
                                    ' 123.00 - 61.50 = 61.50.
                                    netto(lp) = netto(lp) + Format(rvat.WartoscS("netto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", CDec(Format(rvat.WartoscS("brutto_zakup") / (1 + vatw(lp)), "0.00")), 0), "0.00")
                                    kwota_vat(lp) = kwota_vat(lp) + Format(rvat.WartoscS("netto") * vatw(lp) - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", CDec(Format(CDec(Format(rvat.WartoscS("brutto_zakup") / (1 + vatw(lp)), "0.00")) * vatw(lp), "0.00")), 0), "0.00")
                                    brutto(lp) = brutto(lp) + Format(rvat.WartoscS("netto") * (1 + vatw(lp)) - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0), "0.00")
                                Else
                                    ' In gross mode the base is brutto minus brutto_zakup for
                                    ' FM/KFM (for any other type, brutto alone), and it is split
                                    ' by the rate. For example, a base of 61.50 at 0.23 gives
                                    ' netto 50.00 and vat 11.50.
                                    netto(lp) = netto(lp) + CDec(Format((rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) / (1 + vatw(lp)), "0.00"))
                                    kwota_vat(lp) = kwota_vat(lp) + CDec(Format(-(-(rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) + (rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) / (1 + vatw(lp))), "0.00"))
                                    brutto(lp) = brutto(lp) + Format(rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0), "0.00")
                                End If
                            End If
                            ' The rate used in the recomputation below is the vatw of the last
                            ' line read. If a slot matched no lines, it stays 0, so the tax
                            ' becomes 0 and brutto equals netto.
                            vatwarto = rvat.WartoscS("vatw")
                            rvat.Nastepny()
                        End While
                        ' When SumowanieVAT is False, the slot's tax is recomputed from the slot
                        ' total instead of being kept as the sum of rounded line taxes. For
                        ' example, in net mode netto 100.01 at 0.23 gives vat 23.00 and brutto
                        ' 123.01. In gross mode brutto 123.00 gives netto 100.00 and vat 23.00.
                        If SumowanieVAT = False Then
                            If dok.WartoscI("nettoczybrutto") = 1 Then
                                netto(lp) = Format(brutto(lp) / (1 + vatwarto), "0.00")
                                kwota_vat(lp) = brutto(lp) - CDec(Format(brutto(lp) / (1 + vatwarto), "0.00"))
                            Else
                                kwota_vat(lp) = Format(netto(lp) * vatwarto, "0.00")
                                brutto(lp) = kwota_vat(lp) + netto(lp)
                            End If
                        End If
                    End If
                Next
                'KOREKTA
                If dok.WartoscI("skorygowany") > 0 Then
                    ' For a correcting document, the lines of the document named in skorygowany
                    ' are subtracted slot by slot, so the stored VAT rows hold the difference. For
                    ' example, an original netto of 100 corrected to 80 leaves -20. Only rates
                    ' that appear on the correcting document's own lines are subtracted.
                    For lp = 1 To 8
                        If vat(lp) <> "" Then
                            grh = "select (netto),(brutto),netto_waluta,brutto_waluta,brutto_zakup,vatw  from dane where nrdok=" & dok.WartoscI("skorygowany") & " and vat='" & Replace(vat(lp), "'", "''") & "'"
                            rvat.otworzRs(grh)
                            Dim vatwarto As Decimal
                            vatwarto = 0
                            Dim dokor As New cRekord(mBaza)
                            ' The currency test uses the corrected document's own kurs. The type
                            ' and the gross/net flag still come from the correcting document.
                            dokor.otworzRs("SELECT kurs FROM  Dok where id = " & dok.WartoscI("skorygowany"))
                            While Not rvat.czyKoniec
                                If dokor.WartoscS("kurs") <> 1 And dokor.WartoscS("kurs") <> 0 Then
                                    If dok.WartoscI("nettoczybrutto") = 0 Then
                                        netto_waluta(lp) = netto_waluta(lp) - rvat.WartoscS("netto_waluta")
                                        brutto_waluta(lp) = brutto_waluta(lp) - rvat.WartoscS("netto_waluta") * (1 + vatw(lp))
                                        netto(lp) = netto(lp) - Format(rvat.WartoscS("netto_waluta") * dokor.WartoscS("kurs"), "0.00")
                                        kwota_vat(lp) = kwota_vat(lp) - Format(rvat.WartoscS("netto_waluta") * dokor.WartoscS("kurs") * vatw(lp), "0.00")
                                        brutto(lp) = brutto(lp) - Format(rvat.WartoscS("netto_waluta") * (1 + vatw(lp)) * dokor.WartoscS("kurs"), "0.00")
                                    Else
                                        netto_waluta(lp) = netto_waluta(lp) - Format(rvat.WartoscS("brutto_waluta") / (1 + vatw(lp)), "0.00")
                                        brutto_waluta(lp) = brutto_waluta(lp) - rvat.WartoscS("brutto_waluta")
                                        netto(lp) = netto(lp) - Format(rvat.WartoscS("brutto_waluta") / (1 + vatw(lp)) * dokor.WartoscS("kurs"), "0.00")
                                        kwota_vat(lp) = kwota_vat(lp) - Format(-(-rvat.WartoscS("brutto_waluta") + rvat.WartoscS("brutto_waluta") / (1 + vatw(lp))) * dokor.WartoscS("kurs"), "0.00")
                                        brutto(lp) = brutto(lp) - Format(rvat.WartoscS("brutto_waluta") * dokor.WartoscS("kurs"), "0.00")
                                    End If
                                Else
                                    If dok.WartoscI("nettoczybrutto") = 0 Then
                                        netto(lp) = netto(lp) - Format(rvat.WartoscS("netto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", CDec(Format(rvat.WartoscS("brutto_zakup") / (1 + vatw(lp)), "0.00")), 0), "0.00")
                                        kwota_vat(lp) = kwota_vat(lp) - Format(rvat.WartoscS("netto") * vatw(lp) - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", CDec(Format(CDec(Format(rvat.WartoscS("brutto_zakup") / (1 + vatw(lp)), "0.00")) * vatw(lp), "0.00")), 0), "0.00")
                                        brutto(lp) = brutto(lp) - Format(rvat.WartoscS("netto") * (1 + vatw(lp)) - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0), "0.00")
                                    Else
                                        netto(lp) = netto(lp) - CDec(Format((rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) / (1 + vatw(lp)), "0.00"))
                                        kwota_vat(lp) = kwota_vat(lp) - CDec(Format(-(-(rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) + (rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) / (1 + vatw(lp))), "0.00"))
                                        brutto(lp) = brutto(lp) - Format(rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0), "0.00")
                                    End If
                                End If
                                vatwarto = rvat.WartoscS("vatw")
                                rvat.Nastepny()
                            End While
                            If SumowanieVAT = False Then
                                If dok.WartoscI("nettoczybrutto") = 1 Then
                                    netto(lp) = Format(brutto(lp) / (1 + vatwarto), "0.00")
                                    kwota_vat(lp) = brutto(lp) - CDec(Format(brutto(lp) / (1 + vatwarto), "0.00"))
                                Else
                                    kwota_vat(lp) = Format(netto(lp) * vatwarto, "0.00")
                                    brutto(lp) = kwota_vat(lp) + netto(lp)
                                End If
                            End If
                        End If
                    Next
                End If
                ' After the first row is processed, the recordset moves on and jumps to the
                ' end-of-rows test. Because the query selects by id, the repeated block below runs
                ' only when that query returns more than one row.
                dok.Nastepny()
                GoTo nastepny
' Repeats the per-row work for any further row. In the PLN branches this copy adds the unrounded
' line amounts, where the first pass rounds each line to two places before adding.
nastepny1:
                l = l + 1
                For lp = 1 To 8
                    If vat(lp) <> "" Then
                        grh = "select netto , brutto, netto_waluta,brutto_waluta,brutto_zakup,vatw from dane where nrdok=" & dok.WartoscI("id") & " and vat='" & Replace(vat(lp), "'", "''") & "'"
                        rvat.otworzRs(grh)
                        Dim vatwarto As Decimal
                        vatwarto = 0
                        While Not rvat.czyKoniec
                            If dok.WartoscS("kurs") <> 1 And dok.WartoscS("kurs") <> 0 Then
                                If dok.WartoscI("nettoczybrutto") = 0 Then
                                    netto_waluta(lp) = netto_waluta(lp) + rvat.WartoscS("netto_waluta")
                                    brutto_waluta(lp) = brutto_waluta(lp) + rvat.WartoscS("netto_waluta") * (1 + vatw(lp))
                                    netto(lp) = netto(lp) + Format(rvat.WartoscS("netto_waluta") * dok.WartoscS("kurs"), "0.00")
                                    kwota_vat(lp) = kwota_vat(lp) + Format(rvat.WartoscS("netto_waluta") * dok.WartoscS("kurs") * vatw(lp), "0.00")
                                    brutto(lp) = brutto(lp) + Format(rvat.WartoscS("netto_waluta") * (1 + vatw(lp)) * dok.WartoscS("kurs"), "0.00")
                                Else
                                    netto_waluta(lp) = netto_waluta(lp) + Format(rvat.WartoscS("brutto_waluta") / (1 + vatw(lp)), "0.00")
                                    brutto_waluta(lp) = brutto_waluta(lp) + rvat.WartoscS("brutto_waluta")
                                    netto(lp) = netto(lp) + Format(rvat.WartoscS("brutto_waluta") / (1 + vatw(lp)) * dok.WartoscS("kurs"), "0.00")
                                    kwota_vat(lp) = kwota_vat(lp) + Format(-(-rvat.WartoscS("brutto_waluta") + rvat.WartoscS("brutto_waluta") / (1 + vatw(lp))) * dok.WartoscS("kurs"), "0.00")
                                    brutto(lp) = brutto(lp) + Format(rvat.WartoscS("brutto_waluta") * dok.WartoscS("kurs"), "0.00")
                                End If
                            Else
                                If dok.WartoscI("nettoczybrutto") = 0 Then
                                    netto(lp) = netto(lp) + (rvat.WartoscS("netto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", CDec(Format(rvat.WartoscS("brutto_zakup") / (1 + vatw(lp)), "0.00")), 0))
                                    kwota_vat(lp) = kwota_vat(lp) + (rvat.WartoscS("netto") * vatw(lp) - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", CDec(Format(CDec(Format(rvat.WartoscS("brutto_zakup") / (1 + vatw(lp)), "0.00")) * vatw(lp), "0.00")), 0))
                                    brutto(lp) = brutto(lp) + (rvat.WartoscS("netto") * (1 + vatw(lp)) - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0))
                                Else
                                    netto(lp) = netto(lp) + CDec(Format((rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) / (1 + vatw(lp)), "0.00"))
                                    kwota_vat(lp) = kwota_vat(lp) + CDec(Format(-(-(rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) + (rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) / (1 + vatw(lp))), "0.00"))
                                    brutto(lp) = brutto(lp) + (rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0))
                                End If
                            End If
                            vatwarto = rvat.WartoscS("vatw")
                            rvat.Nastepny()
                        End While
                        If SumowanieVAT = False Then
                            If dok.WartoscI("nettoczybrutto") = 1 Then
                                netto(lp) = Format(brutto(lp) / (1 + vatwarto), "0.00")
                                kwota_vat(lp) = brutto(lp) - CDec(Format(brutto(lp) / (1 + vatwarto), "0.00"))
                            Else
                                kwota_vat(lp) = Format(netto(lp) * vatwarto, "0.00")
                                brutto(lp) = kwota_vat(lp) + netto(lp)
                            End If
                        End If
                    End If
                Next
                'KOREKTA
                If dok.WartoscI("skorygowany") > 0 Then
                    For lp = 1 To 8
                        If vat(lp) <> "" Then
                            grh = "select (netto),(brutto),netto_waluta,brutto_waluta,brutto_zakup,vatw  from dane where nrdok=" & dok.WartoscI("skorygowany") & " and vat='" & Replace(vat(lp), "'", "''") & "'"
                            rvat.otworzRs(grh)
                            Dim vatwarto As Decimal
                            vatwarto = 0
                            Dim dokor As New cRekord(mBaza)
                            dokor.otworzRs("SELECT kurs FROM  Dok where id = " & dok.WartoscI("skorygowany"))
                            While Not rvat.czyKoniec
                                If dokor.WartoscS("kurs") <> 1 And dokor.WartoscS("kurs") <> 0 Then
                                    If dok.WartoscI("nettoczybrutto") = 0 Then
                                        netto_waluta(lp) = netto_waluta(lp) - rvat.WartoscS("netto_waluta")
                                        brutto_waluta(lp) = brutto_waluta(lp) - rvat.WartoscS("netto_waluta") * (1 + vatw(lp))
                                        netto(lp) = netto(lp) - Format(rvat.WartoscS("netto_waluta") * dokor.WartoscS("kurs"), "0.00")
                                        kwota_vat(lp) = kwota_vat(lp) - Format(rvat.WartoscS("netto_waluta") * dokor.WartoscS("kurs") * vatw(lp), "0.00")
                                        brutto(lp) = brutto(lp) - Format(rvat.WartoscS("netto_waluta") * (1 + vatw(lp)) * dokor.WartoscS("kurs"), "0.00")
                                    Else
                                        netto_waluta(lp) = netto_waluta(lp) - Format(rvat.WartoscS("brutto_waluta") / (1 + vatw(lp)), "0.00")
                                        brutto_waluta(lp) = brutto_waluta(lp) - rvat.WartoscS("brutto_waluta")
                                        netto(lp) = netto(lp) - Format(rvat.WartoscS("brutto_waluta") / (1 + vatw(lp)) * dokor.WartoscS("kurs"), "0.00")
                                        kwota_vat(lp) = kwota_vat(lp) - Format(-(-rvat.WartoscS("brutto_waluta") + rvat.WartoscS("brutto_waluta") / (1 + vatw(lp))) * dokor.WartoscS("kurs"), "0.00")
                                        brutto(lp) = brutto(lp) - Format(rvat.WartoscS("brutto_waluta") * dokor.WartoscS("kurs"), "0.00")
                                    End If
                                Else
                                    If dok.WartoscI("nettoczybrutto") = 0 Then
                                        netto(lp) = netto(lp) - (rvat.WartoscS("netto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", CDec(Format(rvat.WartoscS("brutto_zakup") / (1 + vatw(lp)), "0.00")), 0))
                                        kwota_vat(lp) = kwota_vat(lp) - (rvat.WartoscS("netto") * vatw(lp) - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", CDec(Format(CDec(Format(rvat.WartoscS("brutto_zakup") / (1 + vatw(lp)), "0.00")) * vatw(lp), "0.00")), 0))
                                        brutto(lp) = brutto(lp) - (rvat.WartoscS("netto") * (1 + vatw(lp)) - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0))
                                    Else
                                        netto(lp) = netto(lp) - CDec(Format((rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) / (1 + vatw(lp)), "0.00"))
                                        kwota_vat(lp) = kwota_vat(lp) - CDec(Format(-(-(rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) + (rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0)) / (1 + vatw(lp))), "0.00"))
                                        brutto(lp) = brutto(lp) - (rvat.WartoscS("brutto") - IIf(typ.Skrot = "FM" Or typ.Skrot = "KFM", rvat.WartoscS("brutto_zakup"), 0))
                                    End If
                                End If
                                vatwarto = rvat.WartoscS("vatw")
                                rvat.Nastepny()
                            End While
                            If SumowanieVAT = False Then
                                If dok.WartoscI("nettoczybrutto") = 1 Then
                                    netto(lp) = Format(brutto(lp) / (1 + vatwarto), "0.00")
                                    kwota_vat(lp) = brutto(lp) - CDec(Format(brutto(lp) / (1 + vatwarto), "0.00"))
                                Else
                                    kwota_vat(lp) = Format(netto(lp) * vatwarto, "0.00")
                                    brutto(lp) = kwota_vat(lp) + netto(lp)
                                End If
                            End If
                        End If
                    Next
                End If
                dok.Nastepny()
nastepny:
                ' While rows remain, control loops back to the repeated block. Once they run out,
                ' the accumulated slots are written out.
                If Not dok.czyKoniec Then GoTo nastepny1
                '======================================vat
                dok.Close()
                ' The document's old VAT rows are deleted first, so that rerunning the
                ' recalculation replaces them rather than adding duplicates. One row is then
                ' inserted for each occupied slot among 1 to 8.
                mBaza.wykonajSQL("delete from vat where iddok=" & nrdok)
                For lp = 1 To 8
                    If vat(lp) <> "" Then

                        grh = "insert into vat ("
                        grh62 = ") values("
                        grh = grh & "iddok"
                        grh62 = grh62 & "'" & nrdok & "'"
                        grh = grh & ",vatw"
                        ' The Decimal values are concatenated inside quotes, so they use the
                        ' current culture's number formatting, as the other quoted values in this
                        ' method do.
                        grh62 = grh62 & ",'" & vatw(lp) & "'"
                        grh = grh & ",vatnazwa"
                        grh62 = grh62 & ",'" & Replace(vat(lp), "'", "''") & "'"
                        grh = grh & ",netto"
                        grh62 = grh62 & ",'" & netto(lp) & "'"
                        grh = grh & ",brutto"
                        grh62 = grh62 & ",'" & brutto(lp) & "'"


                        grh = grh & ",netto_waluta"
                        grh62 = grh62 & ",'" & netto_waluta(lp) & "'"
                        grh = grh & ",brutto_waluta"
                        grh62 = grh62 & ",'" & brutto_waluta(lp) & "'"
                        grh = grh & ",vat"
                        grh62 = grh62 & ",'" & kwota_vat(lp) & "'"

                        grh = grh & grh62 & ")"
                        mBaza.wykonajSQL(grh)
                    End If
                Next
                pozycja.Nastepny()
                ' One step per document, matching the maximum set from the document count above.
                pr.Step()
            End While
        End If

        pr.Step()
        If Wersja < 2031 Then
            ' Resets finanse on every type, then sets it back to 1 for registered sales and
            ' purchase types and for RAC and KRA. This overrides the earlier per-type values, such
            ' as the 0 given to KW and BW.
            mBaza.wykonajSQL("update typdok set finanse=0 ")
            mBaza.wykonajSQL("update typdok set finanse=1 where rejestr=1 and rodzaj =1 ")
            mBaza.wykonajSQL("update typdok set finanse=1 where rejestr=1 and rodzaj =0 ")

            mBaza.wykonajSQL("update typdok set finanse=1 where skrot like 'RAC'  ")
            mBaza.wykonajSQL("update typdok set finanse=1 where skrot like 'KRA'  ")
        End If

        pr.Step()
        If Wersja < 2033 Then
            Dim t As New cTypDok(mBaza)
            If t.CzyJest("KW") Then
                ' The KW and BW finance rows become subtyp 1 with non-positive amounts. These two
                ' updates run outside the Try below, so they still take effect if a later step
                ' fails.
                mBaza.wykonajSQL("update finanse set subtyp=1, rozliczono=-abs(rozliczono),kwota=-abs(kwota) where typ=" & t.Id)
            End If
            If t.CzyJest("BW") Then
                mBaza.wykonajSQL("update finanse set subtyp=1, rozliczono=-abs(rozliczono),kwota=-abs(kwota) where typ=" & t.Id)
            End If
            Dim rek As New cRekord(mBaza)
            ' Everything from here to the report rebuild shares one Try with an empty Catch, so a
            ' failure skips the remaining steps of this block without any message.
            Try
                If t.CzyJest("FZ") Then
                    ' For the lines of FZ and KFZ documents, the document link moves from dok_id
                    ' into koszt_id, and dok_id is set to 0.
                    mBaza.wykonajSQL("update finanse_poz set  koszt_id=dok_id , dok_id=0 where dok_id>0 and dok_id in (select id from dok where typ=" & t.Id & ")")
                End If

                If t.CzyJest("KFZ") Then
                    mBaza.wykonajSQL("update finanse_poz set  koszt_id=dok_id , dok_id=0  where dok_id>0 and dok_id in (select id from dok where typ=" & t.Id & ")")
                End If

                If t.CzyJest("KFZ") Then
                    rek.otworzRs("select count(id) as l from dok where brutto<0 and typ=" & t.Id)
                    pr.SetValue(0)
                    ' Resets the bar to the number of negative KFZ documents plus 5 steps of
                    ' margin. Each such document advances it by one.
                    pr.SetMax(rek.WartoscI("l") + 5)
                    rek.otworzRs("select id,brutto from dok where brutto<0 and typ=" & t.Id)
                    While Not rek.czyKoniec
                        mBaza.wykonajSQL("update finanse_poz set  poz_kwota=abs(poz_kwota),poz_rozliczono=abs(poz_rozliczono) where koszt_id=" & rek.WartoscI("id"))
                        rek.Nastepny()
                        pr.Step()
                    End While
                End If
                ' Applies -abs to the amounts of every row with koszt_id > 0, so every cost-linked
                ' amount ends up zero or negative, including the rows handled by the loop just
                ' above.
                mBaza.wykonajSQL("update finanse_poz set  poz_kwota=-abs(poz_kwota),poz_rozliczono=-abs(poz_rozliczono) where koszt_id>0")
                Dim grh23 As String
                Dim fn As cFinanse
                Dim dt As DateTime
                ' Takes the earliest finance date and rebuilds both the bank and the cash reports
                ' from that day onward, so the reports take in the sign changes made above.
                grh23 = "select min(data) as dnia  from finanse   "
                rek.otworzRs(grh23)
                fn = New cFinanse(mBaza)
                dt = rek.WartoscD("dnia")
                fn.Raport_bankowy(dt)
                fn.Raport_kasowy(dt)
            Catch ex As Exception

            End Try
        End If

        pr.Step()
        If Wersja < 2034 Then
            ' Fills the null columns with explicit zeros, and null finance-line dates with
            ' '00:00:00', so later code does not meet nulls in these fields.
            mBaza.wykonajSQL("update dane set ilosc_old=0 where ilosc_old is null ")
            mBaza.wykonajSQL("update dane set fz=0 where  fz is null")

            mBaza.wykonajSQL("update dok set idzal=0 where  idzal is null ")
            mBaza.wykonajSQL("update dok set idpopzal=0 where  idpopzal is null ")
            mBaza.wykonajSQL("update dok set iszaliczka=0 where  iszaliczka is null ")
            mBaza.wykonajSQL("update dok set iskoncowa=0 where  iskoncowa is null ")

            mBaza.wykonajSQL("update finanse_poz set poz_data='00:00:00' where  poz_data is null ")
        End If

        pr.Step()
        If Wersja < 2100 Then
            Dim i2100 As New cTypDok(mBaza)
            ' The advance-invoice types are created with Rejestr and Finanse 1 but Stan 0, unlike
            ' the other registered sales types that get Stan 1.
            If i2100.CzyJest("ZAL") = False Then
                i2100.Skrot = "ZAL"
                i2100.Nazwa = "Faktura zaliczkowa"
                i2100.Format = "FZAL/#n/#r"
                i2100.Rodzaj = 0
                i2100.Typ_Dok = 0
                i2100.Rejestr = 1
                i2100.Finanse = 1
                i2100.Stan = 0
                i2100.Nr = 0
                i2100.Nowy()
            End If
            If i2100.CzyJest("KZAL") = False Then
                i2100.Skrot = "KZAL"
                i2100.Nazwa = "Faktura zaliczkowa korygująca"
                i2100.Format = "FKZAL/#n/#r"
                i2100.Rodzaj = 0
                i2100.Typ_Dok = 1
                i2100.Rejestr = 1
                i2100.Finanse = 1
                i2100.Stan = 0
                i2100.Nr = 0
                i2100.Nowy()
            End If
        End If

        pr.Step()
        If Wersja < 2102 Then
            Dim s1400 As New cSlownik(mBaza, Slownik.vat)
            s1400.Kod = "OO"
            s1400.Nazwa = "Odwrotne obciążenie"
            s1400.Wartosc = "0"
            s1400.Domyslny = 0
            ' Inserts the reverse-charge rate entry only if it is missing. An existing "OO" row is
            ' left as it is.
            If s1400.CzyJest < 1 Then
                s1400.Nowy()
            End If
        End If

        pr.Step()
        ' Stores the running product version: it is inserted when no version row exists, or
        ' otherwise updated by Id. Future calls compare against this version, so every step above
        ' is skipped next time.
        w.Odswierz()
        w.Nazwa = Application.ProductVersion
        If w.CzyKoniec Then
            w.Nowy()
            If Wersja <> 0 Then
                Wersja = 1
            End If
        Else
            w.Popraw(w.Id)
        End If
        ' The bar is completed and closed only on the normal path. An exception thrown outside the
        ' local Try blocks leaves this method before reaching it.
        pr.SetEnd()
        pr.Close()

    End Sub


End Class
