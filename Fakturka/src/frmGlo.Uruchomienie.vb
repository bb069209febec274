' Startup of the main form: it loads the XML settings, picks the Access database file, opens it
' and compares the version stored in the database with the program's own version, then upgrades
' the database or refuses to run. In network mode it also registers this machine's encrypted
' program code, requires a login, and saves the path, server flag and user name back to the
' settings. It then opens a second ADODB connection to the same file, switches menus by the
' licence flags, loads global and per-user parameters into mDanePodstawowe, runs first-time
' company setup, sets the title and date context, and starts the timers. The order matters: mBaza
' must exist before cParametry, the login sets idUzytkownik before the per-user lookups, and
' conect must be open before the purchase query. Startup ends early, with the form closed, when no
' database is found, the database is newer than the program, the login fails or company setup is
' not saved.
#Region "Imports"

Imports System.Data.OleDb
Imports ADODB


#End Region

Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each Me.Close followed by Exit Sub below stops startup at that point, so every global
    ''' assigned after it is left unset.
    ''' </summary>
    Private Sub frmGlo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Created first because every later read or write of "ver", "serwer", "sciezka" and
        ' "Uzytkownik" goes through oSettings.Items.
        oSettings = New Settings   'zapis ustawien w pliku xml


        Dim wer As Long, wer2 As Long
        Dim tDok As cDok, wDate As Date
        Dim oTyp As cTypDok

        Dim sMDB As String = ""

        ' Called only while Licencja is still 0, before the demo flag below can raise it.
        If mDanePodstawowe.Licencja = 0 Then
            enkrypt2()
        End If


        ' The demo turns on the full-licence and purchase features and sets Sieciowa to 0, so
        ' every network-only branch in this method is skipped.
        If mDanePodstawowe.Demo2 = 1 Then
            mDanePodstawowe.Licencja = 1
            mDanePodstawowe.Zakupy = 1
            mDanePodstawowe.Sieciowa = 0
        End If


        mDanePodstawowe._MDI = Me   'okno glowne

        Dim sAppPath As String = Application.StartupPath

        Dim oldver As String
        ' A missing "ver" key throws and becomes an empty string, which never equals
        ' ProductVersion, so the current version is saved later in this method.
        Try
            oldver = oSettings.Items.Item("ver")  'sprawdz wersje
        Catch
            oldver = ""
        End Try

        oldver = Trim(oldver)
        ' In network mode the server flag and database path come from the settings, and a failed
        ' read of the flag sets Serwer to 0.
        If mDanePodstawowe.Sieciowa > 0 Then
            Try
                mDanePodstawowe.Serwer = Trim(oSettings.Items.Item("serwer"))
            Catch
                mDanePodstawowe.Serwer = 0
            End Try

            Try
                sMDB = Trim(oSettings.Items.Item("sciezka"))

                ' Dir returns an empty string for a file that does not exist. A client (Serwer 0)
                ' with a missing file gets an empty path so the user must choose one, while a
                ' server falls back to fakturka.mdb in the startup folder and saves that path at
                ' once.
                If mDanePodstawowe.Serwer = 0 Then
                    If Dir(sMDB) = "" Then
                        sMDB = ""
                    End If
                Else
                    If Dir(sMDB) = "" Then
                        sMDB = Application.StartupPath & "\fakturka.mdb"
                        oSettings.Items.Item("sciezka") = sMDB
                        oSettings.SaveWriter()
                    End If
                End If
            Catch
                sMDB = ""
            End Try

            ' With no usable path, frmSerwer is shown and may change Serwer. Only a client then
            ' gets the file picker, and cancelling it leaves the path empty, which ends startup
            ' with an error message.
            If sMDB = "" Then
                Dim frmS As New frmSerwer
                frmS.ShowDialog()
                If mDanePodstawowe.Serwer = 0 Then
                    openMDB.FileName = sMDB
                    If openMDB.ShowDialog = Windows.Forms.DialogResult.OK Then  'wywolanie okna otwieranie pliku i sprawdzanie czy plik wybrano
                        sMDB = openMDB.FileName
                    End If
                    If sMDB = "" Then
                        MsgBox("Nie znaleziono bazy danych. Nie można uruchomić programu.", MsgBoxStyle.Critical)  'wyswietlenie komunikatu
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If
            ' A server that still has no path after the dialog uses the default file beside the
            ' program.
            If sMDB = "" Then
                sMDB = Application.StartupPath & "\fakturka.mdb"
            End If
        Else
            ' Outside network mode the database is always fakturka.mdb in the startup folder.
            sMDB = Application.StartupPath & "\fakturka.mdb"
        End If
        mBaza = New cBaza(sMDB, "admin", "")
        ' If opening fails, SprawdzBazeNowa is called and the version comparison below is skipped.
        If Not mBaza.otworzBaze Then  ' otworzenie bazy sprawdzenie czy baza jest 
            SprawdzBazeNowa()
        Else
            ' cWer reads the version name stored in the database. wf keeps the raw text so
            ' SprawdzBaze can see which version it is upgrading from.
            Dim wrs As New cWer(mBaza)
            wrs.Odswierz()
            Dim nazwa2 As String()
            nazwa2 = Split(wrs.Nazwa, ".")
            Dim wf As String = wrs.Nazwa
            ' With fewer than four parts, indexing throws and the partial sum is kept, so "1.2"
            ' counts as 1.2.0.0. With an empty name, wer stays 0 and counts as older than the program.
            Try
                wer = CLng(Val(nazwa2(0))) * 1000000000000000L
                wer = wer + CLng(Val(nazwa2(1))) * 10000000000L
                wer = wer + CLng(Val(nazwa2(2))) * 100000L
                wer = wer + CLng(Val(nazwa2(3)))

            Catch

            End Try
            Dim nazwa3 As String()
            ' The running program's ProductVersion is packed the same way, so both Long values can
            ' be compared directly.
            nazwa3 = Split(Application.ProductVersion, ".")
            Try
                wer2 = CLng(Val(nazwa3(0))) * 1000000000000000L
                wer2 = wer2 + CLng(Val(nazwa3(1))) * 10000000000L
                wer2 = wer2 + CLng(Val(nazwa3(2))) * 100000L
                wer2 = wer2 + CLng(Val(nazwa3(3)))
            Catch
            End Try
            ' An older database is compacted and then upgraded from its old version name. An equal
            ' version goes straight on.
            If wer < wer2 Then
                mBaza.Kompakt()

                SprawdzBaze(wf)

            ElseIf wer > wer2 Then
                MsgBox("Wersja bazy danych jest nowsza od wersji programu." & Chr(13) & "Aktualna wersja bazy danych to " & wrs.Nazwa & "." & Chr(13) & "Zaisntaluj nowszą wersje programu.", MsgBoxStyle.Critical)
                Me.Close()
                Exit Sub
            End If
        End If


        ' Only network installations whose TypProgramu is 5, 7, 8 or 9 register here. The same set
        ' controls the deactivation menu further down.
        If mDanePodstawowe.Sieciowa > 0 Then
            If TypProgramu = 7 Or TypProgramu = 5 Or TypProgramu = 9 Or TypProgramu = 8 Then

                Dim encbuffer As Byte()
                ' The program code is encrypted with GetKey and GetIV and turned into text one
                ' byte at a time.
                encbuffer = EncryptStringToBytes(KodProgramu, GetKey, GetIV)
                Dim sbHex As New Text.StringBuilder(encbuffer.Length * 2)

                Dim b As Byte
                For Each b In encbuffer
                    ' Hex does not pad, so byte 10 becomes "A" and not "0A". This formatting must
                    ' stay as it is, because the result is compared with codes already stored
                    ' through cSiec.
                    sbHex.Append(Hex(b))
                Next
                Dim wNazwa2 As String = sbHex.ToString
                ' The processor serial number is stored next to the encrypted code as the record's
                ' Nazwa.
                Dim wNazwa As String = GetProcesorSerialNumber()


                Dim oSiec As New cSiec(mBaza)

                ' A record is added only when the encrypted code is not already stored, so
                ' starting again on the same machine adds no duplicate.
                If oSiec.CzyJestKod(wNazwa2) = True Then
                Else
                    oSiec.Nazwa2 = wNazwa2
                    oSiec.Nazwa = wNazwa
                    oSiec.Nowy()
                End If

            End If
        End If

        'sprawdz uzytkownika
        If mDanePodstawowe.Sieciowa > 0 Then
            Dim nid As String
            ' The last user name saved in the settings pre-fills the login dialog, and a missing
            ' key becomes an empty name.
            Try
                nid = oSettings.Items.Item("Uzytkownik")
            Catch
                nid = ""
            End Try

            Dim frmlog As New frmLogowanie(mBaza, nid)
            frmlog.ShowDialog(Me)
            ' frmLogowanie sets idUzytkownik. A value below 1 means nobody logged in, so startup
            ' stops.
            If mDanePodstawowe.idUzytkownik < 1 Then
                Me.Close()
                Exit Sub
            End If
            ' The name is saved so the next login dialog starts with this user.
            oSettings.Items.Item("Uzytkownik") = mDanePodstawowe.nUzytkownik
            oSettings.SaveWriter()
        End If

        ' A second connection, through ADODB and the Jet 4.0 provider, to the same file that mBaza
        ' uses. The purchase-document query below runs on it.
        conect = New ADODB.Connection
        With conect
            .Provider = "microsoft.jet.oledb.4.0"
            .Open(sMDB)   'otworzenie pliku bazy danych
        End With

        ' Runs only when the program version differs from the one saved last time. The new version
        ' is saved, and in network mode the path and server flag are saved with it.
        If oldver <> Application.ProductVersion Then  'mamy nowa wesrje zapisujemy w ustawienich
            oSettings.Items.Item("ver") = Application.ProductVersion
            If mDanePodstawowe.Sieciowa > 0 Then
                oSettings.Items.Item("sciezka") = sMDB
                oSettings.Items.Item("serwer") = mDanePodstawowe.Serwer
            End If
            oSettings.SaveWriter()
        End If

        ' In network mode the server flag and path are also written on every start, so the same
        ' database opens next time.
        If mDanePodstawowe.Sieciowa > 0 Then
            oSettings.Items.Item("serwer") = mDanePodstawowe.Serwer
            oSettings.Items.Item("sciezka") = sMDB
            oSettings.SaveWriter()
        End If

        ' The full licence (1) enables every document type and tool listed here, and any other
        ' value disables the same set.
        If mDanePodstawowe.Licencja = 1 Then
            MenuItem28.Enabled = True
            MenuItem23.Enabled = True
            mnuFaktwwalucie.Enabled = True
            mnuMarza.Enabled = True
            menuFakturaMP.Enabled = True
            menuParagon.Enabled = True
            menuRachunek.Enabled = True
            menuRachunekUproszczony.Enabled = True
            mnuRachunekWWalucie.Enabled = True
            btKilometrowka.Enabled = True
            BtNoty.Enabled = True
            btKasa.Enabled = True

            mnuProformaRachunek.Enabled = True
            mnuProformawWalucie.Enabled = True
            mnuProforma.Enabled = True
        Else
            menuParagon.Enabled = False
            menuFakturaMP.Enabled = False
            mnuMarza.Enabled = False
            MenuItem28.Enabled = False
            MenuItem23.Enabled = False
            mnuFaktwwalucie.Enabled = False

            menuRachunek.Enabled = False
            menuRachunekUproszczony.Enabled = False
            mnuRachunekWWalucie.Enabled = False
            btKilometrowka.Enabled = False
            BtNoty.Enabled = False
            btKasa.Enabled = False

            mnuProformaRachunek.Enabled = False
            mnuProformawWalucie.Enabled = False
            mnuProforma.Enabled = False
        End If

        'sprawdz uzytkownika
        If mDanePodstawowe.Sieciowa > 0 Then
            mnuPasek1.Visible = True
            mnuZamianaHasla.Visible = True
            mnuZmian.Visible = True

            Dim uz As cUzytkownik
            uz = New cUzytkownik(mBaza)
            uz.CzyJest(mDanePodstawowe.idUzytkownik)
            If uz.Admin = 1 Then
                mnuUzytkownicy.Visible = True
            Else
                mnuUzytkownicy.Visible = False
            End If
            If mDanePodstawowe.Serwer = 0 Then
                mnuZnajdzBaze.Visible = True
            End If
        End If

        ' Purchase features enable their menus and hide the synchronisation items. Without them
        ' the cash button gets the label "Kasa" and orders are disabled.
        If mDanePodstawowe.Zakupy > 0 Then
            mnuZamowienie.Enabled = True
            mnuFaktZaliczkowa.Enabled = True

            mnuSynchronizacja.Visible = False
            mnuSyncht.Visible = False
            mnuSynchd.Visible = False
            mnuHandlowcy.Enabled = True
            mnuZakupy.Enabled = True
            btZakupy.Enabled = True
            mnuZamowienia.Enabled = True
        Else
            btKasa.Text = "Kasa"
            mnuZamowienia.Enabled = False
        End If

        ' The whole parameter block sits in one Try with an empty Catch. A read or conversion that
        ' throws skips every line after it, and the remaining mDanePodstawowe fields keep their
        ' earlier values.
        Try
            mDanePodstawowe.mParametry = New cParametry(mBaza)

            With Me

                ' Window size and position are stored per user (second argument idUzytkownik),
                ' while most other parameters use 0 and are shared by everyone. A missing value
                ' gives 0 through Val, and the size check further down corrects that.
                .Height = Val(mDanePodstawowe.mParametry.CzyJest("height", mDanePodstawowe.idUzytkownik))
                .Width = Val(mDanePodstawowe.mParametry.CzyJest("width", mDanePodstawowe.idUzytkownik))
                .Left = Val(mDanePodstawowe.mParametry.CzyJest("left", mDanePodstawowe.idUzytkownik))
                .Top = Val(mDanePodstawowe.mParametry.CzyJest("top", mDanePodstawowe.idUzytkownik))
            End With
            mDanePodstawowe.PrzecinkiNaWydruku = False

            ' Unlike the flags further down, this one has no empty check before CBool.
            mDanePodstawowe.VatBezPodpisu = CBool(mDanePodstawowe.mParametry.CzyJest("VatBezPodpisu", 0))

            ' The full licence reads the default document and the number of decimal places, and
            ' saves "FV" and 2 when they are empty. Any other licence always uses 2 decimal places
            ' and saves that.
            If mDanePodstawowe.Licencja = 1 Then
                If mDanePodstawowe.mParametry.CzyJest("DomyslnyDokument", 0) <> "" Then
                    mDanePodstawowe.DomyslnyDokument = mDanePodstawowe.mParametry.CzyJest("DomyslnyDokument", 0)
                Else
                    mDanePodstawowe.DomyslnyDokument = "FV"
                    mDanePodstawowe.mParametry.Zapisz("DomyslnyDokument", mDanePodstawowe.DomyslnyDokument, 0)
                End If


                If mDanePodstawowe.mParametry.CzyJest("Miejsc_po_przecinku", 0) <> "" Then
                    mDanePodstawowe.Miejsc_po_przecinku = CInt(mDanePodstawowe.mParametry.CzyJest("Miejsc_po_przecinku", 0))

                Else
                    mDanePodstawowe.Miejsc_po_przecinku = 2
                    mDanePodstawowe.mParametry.Zapisz("Miejsc_po_przecinku", mDanePodstawowe.Miejsc_po_przecinku, 0)
                End If
                mDanePodstawowe.PrzecinkiNaWydruku = CBool(mDanePodstawowe.mParametry.CzyJest("PrzecinkiNaWydruku", 0))
            Else
                mDanePodstawowe.Miejsc_po_przecinku = 2
                mDanePodstawowe.mParametry.Zapisz("Miejsc_po_przecinku", mDanePodstawowe.Miejsc_po_przecinku, 0)
            End If
            If mDanePodstawowe.mParametry.CzyJest("IleLatWyswietalc", 0) <> "" Then
                mDanePodstawowe.IleLatWyswietalc = CInt(mDanePodstawowe.mParametry.CzyJest("IleLatWyswietalc", 0))
            End If

            ' One "0" per decimal place is added after "0.", so 2 places give "0.00" and 0 places
            ' give "0.".
            mDanePodstawowe.Maska = "0."

            For x As Integer = 1 To mDanePodstawowe.Miejsc_po_przecinku
                mDanePodstawowe.Maska = mDanePodstawowe.Maska + "0"
            Next

            mDanePodstawowe.PodgladD = mDanePodstawowe.mParametry.CzyJest("PodgladD", 0)
            mDanePodstawowe.MetodaKasowa = CBool(mDanePodstawowe.mParametry.CzyJest("MetodaKasowa", 0))

            ' The printer-choice flag is per user, like the window geometry.
            mDanePodstawowe.WyborDrukarki = CBool(mDanePodstawowe.mParametry.CzyJest("WyborDrukarki", mDanePodstawowe.idUzytkownik))

            If mDanePodstawowe.mParametry.CzyJest("BezOryginal", 0) <> "" Then
                mDanePodstawowe.BezOryginal = CBool(mDanePodstawowe.mParametry.CzyJest("BezOryginal", 0))
            End If


            If mDanePodstawowe.mParametry.CzyJest("PokazMarze", 0) <> "" Then
                mDanePodstawowe.PokazMarze = CBool(mDanePodstawowe.mParametry.CzyJest("PokazMarze", 0))
            End If

            If mDanePodstawowe.mParametry.CzyJest("SprawdzanieNoweWersji", 0) <> "" Then
                mDanePodstawowe.SprawdzanieNoweWersji = CBool(mDanePodstawowe.mParametry.CzyJest("SprawdzanieNoweWersji", 0))
            End If


            ' The two highlighting flags are read per user. Empty values leave the earlier setting
            ' unchanged.
            If mDanePodstawowe.mParametry.CzyJest("KolowaniePrzeterminowane", mDanePodstawowe.idUzytkownik) <> "" Then
                mDanePodstawowe.KolowaniePrzeterminowane = CBool(mDanePodstawowe.mParametry.CzyJest("KolowaniePrzeterminowane", mDanePodstawowe.idUzytkownik))
            End If

            If mDanePodstawowe.mParametry.CzyJest("KolowanieTabeli", mDanePodstawowe.idUzytkownik) <> "" Then
                mDanePodstawowe.KolowanieTabeli = CBool(mDanePodstawowe.mParametry.CzyJest("KolowanieTabeli", mDanePodstawowe.idUzytkownik))
            End If

            If mDanePodstawowe.mParametry.CzyJest("DataDostawy", 0) <> "" Then
                mDanePodstawowe.DataDostawy = CBool(mDanePodstawowe.mParametry.CzyJest("DataDostawy", 0))
            End If

            If mDanePodstawowe.mParametry.CzyJest("AutomatycznieUL", 0) <> "" Then
                mDanePodstawowe.AutomatycznieUL = CBool(mDanePodstawowe.mParametry.CzyJest("AutomatycznieUL", 0))
            End If


            mDanePodstawowe.Szary = CBool(mDanePodstawowe.mParametry.CzyJest("szary", 0))
            mDanePodstawowe.cBrutto = CBool(mDanePodstawowe.mParametry.CzyJest("brutto", 0))
            mDanePodstawowe.PrzedRabatem = CBool(mDanePodstawowe.mParametry.CzyJest("przedrabatem", 0))
            mDanePodstawowe.Zaplacono = CBool(mDanePodstawowe.mParametry.CzyJest("zaplacono", 0))
            mDanePodstawowe.Odbiorca = CBool(mDanePodstawowe.mParametry.CzyJest("odbiorca", 0))
            ' VAT summing and archiving come from the parameters only with a licence. Otherwise
            ' they are fixed to on and off.
            If mDanePodstawowe.Licencja > 0 Then
                If mDanePodstawowe.mParametry.CzyJest("SumowanieVAT", 0) <> "" Then
                    mDanePodstawowe.SumowanieVAT = CBool(mDanePodstawowe.mParametry.CzyJest("SumowanieVAT", 0))
                End If
                If mDanePodstawowe.mParametry.CzyJest("CzyArchiwizowac", 0) <> "" Then
                    mDanePodstawowe.CzyArchiwizowac = CBool(mDanePodstawowe.mParametry.CzyJest("CzyArchiwizowac", 0))
                End If
            Else
                mDanePodstawowe.SumowanieVAT = True
                mDanePodstawowe.CzyArchiwizowac = False
            End If
            ' A width up to 200 or a height up to 50, for example the 0 from a missing parameter,
            ' is replaced by the 950 x 740 default.
            If Me.Width <= 200 Then
                Me.Width = 950
            End If

            If Me.Height <= 50 Then
                Me.Height = 740
            End If
            ' Each column width overwrites its default only when the stored value is greater than
            ' 0.
            If mDanePodstawowe.mParametry.CzyJest("szLp", 0) > 0 Then
                mDanePodstawowe.szLp = mDanePodstawowe.mParametry.CzyJest("szLp", 0)
            End If

            If mDanePodstawowe.mParametry.CzyJest("szWartosc", 0) > 0 Then
                mDanePodstawowe.szWartosc = mDanePodstawowe.mParametry.CzyJest("szWartosc", 0)
            End If

            If mDanePodstawowe.mParametry.CzyJest("szPkwiu", 0) > 0 Then
                mDanePodstawowe.szPkwiu = mDanePodstawowe.mParametry.CzyJest("szPkwiu", 0)
            End If

            If mDanePodstawowe.mParametry.CzyJest("szVat", 0) > 0 Then
                mDanePodstawowe.szVat = mDanePodstawowe.mParametry.CzyJest("szVat", 0)
            End If

            If mDanePodstawowe.mParametry.CzyJest("szRabat", 0) > 0 Then
                mDanePodstawowe.szRabat = mDanePodstawowe.mParametry.CzyJest("szRabat", 0)
            End If

            If mDanePodstawowe.mParametry.CzyJest("szJm", 0) > 0 Then
                mDanePodstawowe.szJm = mDanePodstawowe.mParametry.CzyJest("szJm", 0)
            End If

            If mDanePodstawowe.mParametry.CzyJest("szData", 0) > 0 Then
                mDanePodstawowe.szData = mDanePodstawowe.mParametry.CzyJest("szData", 0)
            End If

            If mDanePodstawowe.mParametry.CzyJest("szNip", 0) > 0 Then
                mDanePodstawowe.szNip = mDanePodstawowe.mParametry.CzyJest("szNip", 0)
            End If

            If mDanePodstawowe.mParametry.CzyJest("szilosc", 0) > 0 Then
                mDanePodstawowe.szIlosc = mDanePodstawowe.mParametry.CzyJest("szilosc", 0)
            End If

        Catch
        End Try

        'sprawdz czy jest to pierwsze uruchomienie programu


        Firma = New cFirma(mBaza)' dane firmy
        Firma.Odswierz()

        ' CzyKoniec true means the company data is still empty. Closing the dialog without saving
        ' ends startup.
        If Firma.CzyKoniec = True Then  'sprawdzenie czy baza jest wypelniona jezeli nie to trzeba wypelnic dane firmowe
            mDane = New frmDane(mBaza, Me) 'okno danych firmowych
            mDane.PierwszyRaz = True
            mDane.ShowDialog(Me)
            If mDane.Zapisane = False Then
                Me.Close()
                Exit Sub
            Else
                ' After the company data is saved, the first-run print defaults are written: one
                ' copy, "orginal" set to 0, and margins of 100 for the four margin sets (no
                ' suffix, "d", "r" and "p").
                Firma.Odswierz()
                mDane.Dispose()  ' czyszczenie okna danych
                mDane = Nothing
                GC.Collect()
                GC.WaitForPendingFinalizers()

                mDanePodstawowe.mParametry.Zapisz("kopii", 1, 0)
                mDanePodstawowe.mParametry.Zapisz("orginal", 0, 0)

                mDanePodstawowe.mParametry.Zapisz("lewymargin", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("prawymargin", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("goramargin", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("dolmargin", 100, 0)

                mDanePodstawowe.mParametry.Zapisz("lewymargind", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("prawymargind", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("goramargind", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("dolmargind", 100, 0)

                mDanePodstawowe.mParametry.Zapisz("lewymarginr", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("prawymarginr", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("goramarginr", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("dolmarginr", 100, 0)

                mDanePodstawowe.mParametry.Zapisz("lewymarginp", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("prawymarginp", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("goramarginp", 100, 0)
                mDanePodstawowe.mParametry.Zapisz("dolmarginp", 100, 0)

            End If
        End If

        ' The licence clears the background image and enables the cash and full-document menus.
        ' Without it the purchase menu is shown instead.
        If mDanePodstawowe.Licencja = 1 Then
            Me.BackgroundImage = Nothing
            menuGw.Enabled = True
            mnuKasa.Enabled = True
            menuZakup.Visible = False

            mnuAktywacja.Text = "Wprowadz nowy kod aktywacyjny"

            menuFakturaMP.Enabled = True
            menuParagon.Enabled = True
            ' The deactivation menu appears only for the same network program types that
            ' registered their code above.
            If mDanePodstawowe.Sieciowa > 0 And (TypProgramu = 7 Or TypProgramu = 5 Or TypProgramu = 9 Or TypProgramu = 8) Then
                mnuDeaktywacja.Visible = True
            End If
        Else
            mnuKasa.Enabled = False
            menuZakup.Visible = True
            menuFakturaMP.Enabled = False
            menuParagon.Enabled = False
            menuGw.Enabled = False
        End If

        If mDanePodstawowe.Licencja = 1 Then
            menuKlKilometrowka.Enabled = True
            menuKlKoszty.Enabled = True
            menuKlSamochody.Enabled = True
            menuKlTrasy.Enabled = True
        Else
            menuKlKilometrowka.Enabled = False
            menuKlKoszty.Enabled = False
            menuKlSamochody.Enabled = False
            menuKlTrasy.Enabled = False
        End If

        ' Later assignments override earlier ones: purchases replace the Pro title and the demo
        ' replaces everything. The version text is read from the settings, which were brought up
        ' to date above.
        If mDanePodstawowe.Licencja = 1 Then
            Me.Text = ("Mega Fakturka Pro wer. " & CStr(oSettings.Items.Item("ver")))
            If mDanePodstawowe.Sieciowa > 0 Then
                If mDanePodstawowe.Serwer = 0 Then
                    Me.Text = ("Mega Fakturka Pro Lan (klient) wer. " & CStr(oSettings.Items.Item("ver")))
                Else
                    Me.Text = ("Mega Fakturka Pro Lan (serwer) wer. " & CStr(oSettings.Items.Item("ver")))
                End If
            End If
            If mDanePodstawowe.Zakupy > 0 Then
                Me.Text = ("Mega Fakturka Pro+ wer. " & CStr(oSettings.Items.Item("ver")))
                If mDanePodstawowe.Sieciowa > 0 Then
                    If mDanePodstawowe.Serwer = 0 Then
                        Me.Text = ("Mega Fakturka Pro+ Lan (klient) wer. " & CStr(oSettings.Items.Item("ver")))
                    Else
                        Me.Text = ("Mega Fakturka Pro+ Lan (serwer) wer. " & CStr(oSettings.Items.Item("ver")))
                    End If
                End If
            End If
        Else
            Me.Text = ("Mega Fakturka Lite wer. " & CStr(oSettings.Items.Item("ver")))
        End If

        If mDanePodstawowe.Demo2 = 1 Then
            Me.Text = ("Mega Fakturka Pro+ Wersja Demonstracyjna wer. " & CStr(oSettings.Items.Item("ver")))
        End If

        ' The year and month of the latest document go into rok and miesiac, and the current clock
        ' gives rok2 and miesiac2.
        tDok = New cDok(mBaza)
        wDate = tDok.Odtatniadata
        rok = Year(wDate)

        rok2 = Year(Now)
        miesiac = Month(wDate)

        miesiac2 = Month(Now)
        ' cTypDok is refreshed and closed straight away, with only its side effects kept.
        oTyp = New cTypDok(mBaza)
        oTyp.Odswierz()
        oTyp.Close()

        If mDanePodstawowe.Zakupy > 0 Then
            mnuSynchronizacja.Visible = False
            mnuSyncht.Visible = False
            mnuSynchd.Visible = False
            mnuHandlowcy.Enabled = True
            mnuZakupy.Enabled = True
            btZakupy.Enabled = True

        End If

        ' This test needs Zakupy to be exactly 1, while the others above use > 0. The ADODB
        ' recordset of documents whose type has rodzaj 3 is copied into a DataSet through
        ' OleDbDataAdapter.Fill, and the KP list shows only when at least one such document
        ' exists.
        If mDanePodstawowe.Zakupy = 1 Then
            Dim rs4 As Recordset
            Dim da4 As OleDbDataAdapter
            Dim ds4 As DataSet


            rs4 = New Recordset
            da4 = New OleDbDataAdapter ' dataadapter


            rs4.Open("select id,nazwa,sprz as data,nazwak as kontrahent,nip,brutto from dok where typ in (select id from typdok where rodzaj=3) order by sprz desc, nr desc ", conect) 'wprowadzenie danych pobranych z bazy do dataadapter 
            Try
                ds4 = New DataSet  'utworzenie nowego dataset
            Catch
            End Try
            da4.Fill(ds4, rs4, "Customers")
            If ds4.Tables(0).Rows.Count > 0 Then
                mnuListaKP.Visible = True
            End If

            mnuListaFinanse.Visible = True
        ElseIf mDanePodstawowe.Licencja = 1 Then
            mnuListaKP.Visible = True
            mnuListaKP.Text = "Lista dokumentów KP"
            mnuListaFinanse.Visible = False
        End If

        If mDanePodstawowe.Sklep = 1 Then
            mnuZamowienia.Visible = True
        Else
            mnuZamowienia.Visible = False
        End If
        Dim nx3 As Long
        ' If reading the copy count throws, the count is stored as 0.
        Try
            nx3 = mDanePodstawowe.mParametry.CzyJest("kopii", 0)
        Catch
            nx3 = 0
            mDanePodstawowe.mParametry.Zapisz("kopii", nx3, 0)
        End Try

        ' The timers start only after every global above has been set.
        Timer1.Enabled = True
        Timer3.Enabled = True

        ' Only without a licence, and only when the "wyst" value read from dok is more than three
        ' days older than today, does the background change.
        If mDanePodstawowe.Licencja = 0 Then
            Dim dat As Date = Now.Date
            Dim dat2 As Date

            dat2 = dat.AddDays(-3)

            Dim wyst As Date = mBaza.Wartosc("wyst", "dok", "")

            If wyst = "#12:00:00 AM#" Then
                wyst = Now.Date
            End If
            If wyst < dat2 Then
                Try
                    Dim temppath As String = System.Environment.GetEnvironmentVariable("TEMP")
                    ' A waiting .jpg2 file replaces the .jpg file in the TEMP folder before
                    ' loading. sMDB is reused here only as the image path, because both
                    ' connections were opened earlier.
                    If Dir(temppath & "/elvetor2.jpg2") <> "" Then

                        Kill(temppath & "/elvetor2.jpg")
                        FileCopy(temppath & "/elvetor2.jpg2", temppath & "/elvetor2.jpg")

                        Kill(temppath & "/elvetor2.jpg2")
                    End If
                    sMDB = temppath & "/elvetor2.jpg"

                    ' Any failure, such as a missing or unreadable file, falls back to the
                    ' built-in elvetor2 resource.
                    Dim img As Image = System.Drawing.Image.FromFile(sMDB)
                    If Not img Is Nothing Then
                        Me.BackgroundImage = img
                    Else
                        Me.BackgroundImage = My.Resources.elvetor2
                    End If
                Catch
                    Me.BackgroundImage = My.Resources.elvetor2
                End Try
            End If

        End If

    End Sub


End Class
