Imports System.IO
Imports System.Reflection

''' <summary>
''' The Operacje menu: parameters kept across a start, the archive written and restored, and the
''' merge of customers, products and documents from another database file of the same version.
''' </summary>
Public Class OperacjeTests

    ''' <summary>Answers every message box shown until stopped, noting its text.</summary>
    Private Shared Function Komunikaty(ByVal teksty As List(Of String), Optional ByVal odpowiedz As String = "OkClick") As Timer
        ' Komunikaty polls every 100 ms. Because the WinForms Timer ticks on the UI thread, it
        ' still fires while a modal message box runs its own loop. It finds the box by the
        ' toolkit's internal form type name, which is why every caller stops the returned timer
        ' once its own steps are done.
        Dim zegar As New Timer With {.Interval = 100}
        AddHandler zegar.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible Then
                        ' The text is read from a private field of the box before the box is
                        ' answered, so teksty holds the messages in the order they appeared; tests
                        ' compare teksty(0) or the whole array against that order.
                        teksty.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                        Dim metoda As String = odpowiedz
                        ' A box whose only button is OK is answered with OkClick whatever
                        ' odpowiedz says, so another answer only matters for boxes with more
                        ' buttons.
                        If f.GetType.GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f) = MessageBoxButtons.OK Then metoda = "OkClick"
                        ' The private click handler is invoked directly with a Nothing sender,
                        ' which ends the box and lets the blocked caller go on.
                        f.GetType.GetMethod(metoda, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
                        ' At most one box is answered per tick; a box opened in reply to the
                        ' answer is taken on a later tick.
                        Exit For
                    End If
                Next
            End Sub
        zegar.Start()
        ' The timer is not stopped here: it keeps answering boxes from later steps until the
        ' caller stops it.
        Return zegar
    End Function

    ''' <summary>Whether the customers' list window, opened from the menu, shows the customer.</summary>
    Private Shared Function NaLiscieKontrahentow(ByVal indeks As String) As Boolean
        ' The customer counts as shown only if the list that the menu opens has exactly one row
        ' with that code.
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        ' A list left open by an earlier step shows the rows of its own opening, so it is closed
        ' and the menu opens it anew.
        For Each okno As Form In glo.MdiChildren
            If TypeOf okno Is Fakturka.frmListKontrahentow Then okno.Close()
        Next
        glo.mnuListaKon.PerformClick()
        ' DoEvents lets the newly opened list finish loading before its grid's data is read.
        Application.DoEvents()
        For Each okno As Form In glo.MdiChildren
            Dim lista As Fakturka.frmListKontrahentow = TryCast(okno, Fakturka.frmListKontrahentow)
            If lista IsNot Nothing Then
                ' The grid's data table is named Customers and its code column is kod, while the
                ' database table uses indeks; no row or two rows with the code both give False.
                Dim wiersze As DataRow() = DirectCast(lista.Tabelka.DataSource, DataSet).Tables("Customers").Select("kod='" & indeks & "'")
                ' The list is closed before returning, so the next call opens a fresh one instead
                ' of reading stale rows.
                lista.Close()
                Return wiersze.Length = 1
            End If
        Next
        ' If the menu opened no list window, the customer counts as not shown.
        Return False
    End Function

    Private Shared Function Klucz(ByVal przedrostek As String) As String
        ' Appends the first eight hex digits of a new GUID, for example Klucz("AR") gives "AR"
        ' followed by eight characters, so records made in one run do not clash with rows left in
        ' the shared database by earlier runs.
        Return przedrostek & Guid.NewGuid.ToString("N").Substring(0, 8)
    End Function

    Private Shared Function NowyKontrahent(ByVal baza As Fakturka.cBaza, ByVal indeks As String, ByVal nazwa As String, ByVal obcy As Long, ByVal aktualizacja As Date) As Long
        Dim k As New Fakturka.cKontrahent(baza)
        k.Indeks = indeks
        k.Nazwa = nazwa
        k.Obcy = obcy
        k.Aktualizacja = aktualizacja
        k.Nowy()
        ' The new id is read back by indeks, so indeks has to be unique in klienci for the right
        ' row to be returned.
        Return CLng(baza.Wartosc("id", "klienci", "where indeks='" & indeks & "'"))
    End Function

    Private Shared Function Nazwa(ByVal baza As Fakturka.cBaza, ByVal tabela As String, ByVal indeks As String) As String
        ' Concatenating with "" turns Nothing or DBNull into an empty string; the tests take "" as
        ' meaning no such row.
        Return CStr(baza.Wartosc("nazwa", tabela, "where indeks='" & indeks & "'") & "")
    End Function

    ''' <summary>A second database of the same version: a copy of the program's own file.</summary>
    Private Shared Function KopiaBazy() As String
        ' Called only for its effect; the main window is started before PlikBazy is read and
        ' copied.
        Wspolne.Glowne()
        ' The copy gets a fresh name in the temp folder because File.Copy throws when the target
        ' already exists.
        Dim plik As String = Path.Combine(Path.GetTempPath, Klucz("obca") & ".mdb")
        File.Copy(Wspolne.PlikBazy, plik)
        Return plik
    End Function

    Private Shared Sub Synchronizuj(ByVal menu As MenuItem, ByVal plik As String, ByVal teksty As List(Of String))
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        ' The message timer has to run before the menu click, since the click blocks in the file
        ' dialog and in the message boxes until they are answered.
        Dim z As Timer = Komunikaty(teksty)
        ' The dialog is reached through a function because openMDB may exist only once the menu
        ' opens it. WybierzPlik's timer stops itself after its one choice, so it is not stopped
        ' here.
        Okna.WybierzPlik(Function() glo.openMDB, plik)
        ' PerformClick returns only after the merge and its message boxes are finished, so teksty
        ' is complete when z is stopped.
        menu.PerformClick()
        z.Stop()
    End Sub

    <Fact>
    Public Sub ParametryZapisaneWracajaPrzyNastepnymStarcie()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim teksty As New List(Of String)
        Dim z As Timer = Komunikaty(teksty)
        ' szary is the opposite of the current setting, so saving it is a real change whichever
        ' way the flag stood before.
        Dim szary As Boolean = Not Fakturka.mDanePodstawowe.Szary
        Dim lp As Integer = Fakturka.mDanePodstawowe.szLp
        ' The stored copies value, with 0 as the default, is kept so that the last step can put it
        ' back.
        Dim kopii As String = CStr(Fakturka.mDanePodstawowe.mParametry.CzyJest("kopii", 0))
        ' The handler runs from the timer while mnuParametry's click is blocked in the modal
        ' window; f.Close ends that window so PerformClick can return.
        Okna.Obsluz(Of Fakturka.frmParametry)(Sub(f)
                                                  f.txtIlosc.Text = "3"
                                                  f.txtLp.Text = "37"
                                                  f.cbSzary.Checked = szary
                                                  f.btZapisz.PerformClick()
                                                  f.Close()
                                              End Sub)
        glo.mnuParametry.PerformClick()
        ' Contains on a list of strings needs an exact match with one box's text.
        Assert.Contains("Dane zostały zapisane", teksty)

        ' The next start reads them back from the database into the program's settings.
        Fakturka.mDanePodstawowe.Szary = Not szary
        ' The in-memory values are set to something else first, so the assertions below can pass
        ' only if the new main window reads the saved values.
        Fakturka.mDanePodstawowe.szLp = 25
        Dim drugi As New Fakturka.frmGlo()
        drugi.Show()
        ' DoEvents lets the shown window's start-up handlers run before the settings are checked.
        Application.DoEvents()
        Assert.Equal(szary, Fakturka.mDanePodstawowe.Szary)
        Assert.Equal(37, Fakturka.mDanePodstawowe.szLp)
        drugi.Close()

        ' The window shows them again, and saving the old values puts them back.
        Dim pokazane As String = ""
        Okna.Obsluz(Of Fakturka.frmParametry)(Sub(f)
                                                  ' What the window shows is captured before the same
                                                  ' handler overwrites the boxes with the old values.
                                                  pokazane = f.txtIlosc.Text & "|" & f.txtLp.Text & "|" & f.cbSzary.Checked
                                                  f.txtIlosc.Text = kopii
                                                  f.txtLp.Text = CStr(lp)
                                                  f.cbSzary.Checked = Not szary
                                                  f.btZapisz.PerformClick()
                                                  f.Close()
                                              End Sub)
        glo.mnuParametry.PerformClick()
        z.Stop()
        ' The flag is turned into text the same way on both sides, for example "3|37|True" when
        ' szary is True.
        Assert.Equal("3|37|" & szary, pokazane)
        Assert.Equal(kopii, CStr(Fakturka.mDanePodstawowe.mParametry.CzyJest("kopii", 0)))
    End Sub

    <Fact>
    Public Sub ArchiwumZapisaneIPrzywrocone()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim indeks As String = Klucz("AR")
        ' The customer is made with Obcy 0 and the current time, directly through the program's
        ' class rather than a window.
        Dim id As Long = NowyKontrahent(baza, indeks, "Archiwalny " & indeks, 0, Now)
        ' The archive file is named after the unique key, so a zip left by an earlier run is never
        ' read.
        Dim zip As String = Path.Combine(Path.GetTempPath, indeks & ".zip")
        Dim teksty As New List(Of String)
        Dim z As Timer = Komunikaty(teksty)

        ' The Lite licence refuses the archive button; the archive is written as the button does.
        Okna.Obsluz(Of Fakturka.frmArchiwum)(Sub(f)
                                                 f.btArchiwum.PerformClick()
                                                 f.Zip(zip, "")
                                                 f.Close()
                                                 ' Close and Dispose end the modal window, letting
                                                 ' mnuArchiwizacja's click return.
                                                 f.Dispose()
                                             End Sub)
        glo.mnuArchiwizacja.PerformClick()
        ' The refusal has to be the first box shown in this test, since teksty(0) is checked with
        ' Contains.
        Assert.Contains("Opcja niedostępna w wersji bezpłatnej Lite", teksty(0))
        Dim wpisy As New List(Of String)
        ' SharpZipLib lists the entry names; the test needs the database file among them.
        Using zf As New ICSharpCode.SharpZipLib.Zip.ZipFile(zip)
            For Each w As ICSharpCode.SharpZipLib.Zip.ZipEntry In zf
                wpisy.Add(w.Name)
            Next
        End Using
        Assert.Contains("fakturka.mdb", wpisy)

        ' The customer removed after the archive comes back with the restore, which closes the
        ' window it was started from.
        Dim k As New Fakturka.cKontrahent(baza)
        ' The customer is removed after the archive was written, so only the restore can bring it
        ' back.
        k.Usun(id)
        Assert.Equal("", Nazwa(baza, "klienci", indeks))
        ' The restore is started from a second main window, because it closes the window it came
        ' from; glo then stays open for the later steps and tests.
        Dim drugi As New Fakturka.frmGlo()
        drugi.Show()
        Application.DoEvents()
        Fakturka.mDanePodstawowe.mParametry.Zapisz("archiwum", zip, 0)
        Okna.Obsluz(Of Fakturka.frmArchiwum)(Sub(f)
                                                 ' The file chooser is armed inside the handler, once
                                                 ' f exists, because OpenPlik belongs to this window;
                                                 ' btPrzywroc then opens that dialog and the timer
                                                 ' picks zip.
                                                 Okna.WybierzPlik(Function() f.OpenPlik, zip)
                                                 f.btPrzywroc.PerformClick()
                                                 f.Close()
                                                 f.Dispose()
                                             End Sub)
        drugi.mnuArchiwizacja.PerformClick()
        ' DoEvents lets the closing and reconnecting queued by the restore run before the checks.
        Application.DoEvents()
        z.Stop()
        Assert.True(teksty.Exists(Function(t) t.Contains("Dane zostały przywrócone z archiwum")), String.Join("|", teksty))
        ' The main window's connection is open again on the restored file.
        Assert.Equal(1, drugi.conect.State)
        ' Mono drops the restore's Close of the main window while the archive dialog holds it
        ' disabled, so the window is closed here as the user would.
        If Not drugi.IsDisposed Then drugi.Close()
        ' The test's own baza connection then reads the restored row.
        Assert.Equal("Archiwalny " & indeks, Nazwa(baza, "klienci", indeks))

        ' The list opened fresh from the menu has to show the restored customer too.
        Assert.True(NaLiscieKontrahentow(indeks))
        baza.zamknijBaze()
        File.Delete(zip)
    End Sub

    <Fact>
    Public Sub SynchronizacjaKontrahentowWedlugZasad()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        ' A copy of the program's own file has the same version, so the merge accepts it.
        Dim plik As String = KopiaBazy()
        Dim obca As New Fakturka.cBaza(plik, "admin", "")
        obca.otworzBaze()
        Dim nowy As String = Klucz("SN"), cudzy As String = Klucz("SC")
        Dim moj As String = Klucz("SM"), pobrany As String = Klucz("SP")
        ' New in the other file; taken from elsewhere by the other file; a local original; a
        ' customer imported earlier whose original changed since.
        NowyKontrahent(obca, nowy, "Nowy obcy", 0, #1/2/2020#)
        NowyKontrahent(obca, cudzy, "Cudzy", 1, #1/2/2020#)
        NowyKontrahent(obca, moj, "Zmieniony tam", 0, #1/3/2020#)
        NowyKontrahent(baza, moj, "Moj", 0, #1/1/2020#)
        NowyKontrahent(obca, pobrany, "Nowa nazwa", 0, #1/3/2020#)
        NowyKontrahent(baza, pobrany, "Stara nazwa", 1, #1/1/2020#)
        ' The other file is closed before the merge so the program can open it.
        obca.zamknijBaze()

        Dim teksty As New List(Of String)
        Synchronizuj(glo.mnuSynchronizacja, plik, teksty)
        ' Exactly one box is expected, the final one; any extra box makes the array comparison
        ' fail.
        Assert.Equal({"Zakończono synchronizacje"}, teksty.ToArray)
        Assert.Equal("Nowy obcy", Nazwa(baza, "klienci", nowy))
        Assert.True(NaLiscieKontrahentow(nowy))
        ' A customer brought in from the other file is marked obcy = 1 locally.
        Assert.Equal(1L, CLng(baza.Wartosc("obcy", "klienci", "where indeks='" & nowy & "'")))
        ' cudzy, which the other file marks as taken from elsewhere, is not passed on.
        Assert.Equal("", Nazwa(baza, "klienci", cudzy))
        ' The local original (obcy 0) keeps "Moj" even though the other file's copy is newer
        ' (1/3/2020 against 1/1/2020).
        Assert.Equal("Moj", Nazwa(baza, "klienci", moj))
        ' The earlier import (obcy 1, dated 1/1/2020) takes the newer name dated 1/3/2020.
        Assert.Equal("Nowa nazwa", Nazwa(baza, "klienci", pobrany))
        ' The path of the chosen file is kept in the settings under obcy.
        Assert.Equal(plik, CStr(glo.oSettings.Items("obcy")))

        ' Another version, or a file that is not a database, is refused and nothing is merged.
        Dim inna As New Fakturka.cBaza(plik, "admin", "")
        inna.otworzBaze()
        ' Changing the version row makes the copy another version; the customer added next would
        ' show up if anything were merged.
        inna.wykonajSQL("update wer set nazwa='0.0.0.1'")
        NowyKontrahent(inna, Klucz("SW"), "Z innej wersji", 0, Now)
        inna.zamknijBaze()
        ' The same call after both refused attempts has to give the same value.
        Dim przed As Long = baza.Rozmiar("klienci")
        Dim tekst As String = Path.Combine(Path.GetTempPath, Klucz("tekst") & ".mdb")
        ' A text file with the database extension draws the same refusal as a version mismatch.
        File.WriteAllText(tekst, "to nie jest baza danych")
        For Each zly As String In {plik, tekst}
            teksty.Clear()
            Synchronizuj(glo.mnuSynchronizacja, zly, teksty)
            ' StartsWith is used because the message goes on past this prefix.
            Assert.StartsWith("Niezgodne wersje baz danych.", teksty(0))
        Next
        Assert.Equal(przed, baza.Rozmiar("klienci"))
        baza.zamknijBaze()
        File.Delete(plik)
        File.Delete(tekst)
    End Sub

    <Fact>
    Public Sub SynchronizacjaTowarowSzukaStawkiVatPoKodzie()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim plik As String = KopiaBazy()
        Dim obca As New Fakturka.cBaza(plik, "admin", "")
        obca.otworzBaze()
        ' A rate known in both files, under another id in the other one, and a rate known only
        ' there.
        Dim kod As String = CStr(baza.Wartosc("kod", "slownik", "where subtyp=0 order by id"))
        Dim mojaStawka As Long = CLng(baza.Wartosc("id", "slownik", "where subtyp=0 and kod='" & kod & "'"))
        ' Moving every rate id in the other file up by 1000 (a local id 1 becomes 1001 there)
        ' means the product's vat cannot match a local rate by id, only by kod.
        obca.wykonajSQL("update slownik set id=id+1000 where subtyp=0")
        Dim obcaStawka As Long = CLng(obca.Wartosc("id", "slownik", "where subtyp=0 and kod='" & kod & "'"))
        Dim brak As String = Klucz("V")
        Dim s As New Fakturka.cSlownik(obca, 0)
        s.Nazwa = brak
        s.Kod = brak
        ' This rate, with a fresh code, exists only in the other file.
        s.Nowy()
        Dim znany As String = Klucz("TZ"), nieznany As String = Klucz("TN")
        For Each t As String() In {New String() {znany, "aaa " & znany, CStr(obcaStawka)},
                                   New String() {nieznany, "zzzz " & nieznany, CStr(obca.Wartosc("id", "slownik", "where kod='" & brak & "'"))}}
            Dim towar As New Fakturka.cTowar(obca)
            towar.Indeks = t(0)
            towar.Nazwa = t(1)
            towar.Jm = "szt"
            towar.Vat = CLng(t(2))
            towar.Aktualizacja = Now
            towar.Nowy()
        Next
        obca.zamknijBaze()

        Dim teksty As New List(Of String)
        Synchronizuj(glo.mnuSyncht, plik, teksty)
        ' Two boxes are expected: the note about the missing rate, then the final message.
        Assert.Equal(2, teksty.Count)
        ' The note starts with a space, and StartsWith includes it.
        Assert.StartsWith(" Brak w słowniku stawki VAT o kodzie " & brak, teksty(0))
        Assert.Equal("Zakończono synchronizacje", teksty(1))
        Assert.Equal("aaa " & znany, Nazwa(baza, "towar", znany))
        ' The imported product carries the local id of the rate with the same kod, not the other
        ' file's id.
        Assert.Equal(mojaStawka, CLng(baza.Wartosc("vat", "towar", "where indeks='" & znany & "'")))
        Assert.Equal(1L, CLng(baza.Wartosc("obcy", "towar", "where indeks='" & znany & "'")))
        ' A product whose rate has no local match is not added.
        Assert.Equal("", Nazwa(baza, "towar", nieznany))
        baza.zamknijBaze()
        File.Delete(plik)
    End Sub

    <Fact>
    Public Sub SynchronizacjaDokumentowZPozycjami()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim klient As String = Klucz("DK"), towar As String = Klucz("DT")
        NowyKontrahent(baza, klient, "Klient " & klient, 0, Now)
        Dim t As New Fakturka.cTowar(baza)
        t.Indeks = towar
        t.Nazwa = "Towar " & towar
        t.Vat = CLng(baza.Wartosc("id", "slownik", "where subtyp=0 order by id"))
        t.Nowy()
        Dim typ As New Fakturka.cTypDok(baza)
        typ.Skrot = "FV"
        ' The test depends on CzyJest filling typ.Id for the type with Skrot FV.
        typ.CzyJest()
        Dim fv As Long = typ.Id
        ' A local original that shares its number with one in the other file.
        Dim wspolny As String = Klucz("FV/")
        ' Quantity 1 marks the local original's line, to tell it apart from the imported copy with
        ' 7.
        NowyDokument(baza, wspolny, fv, klient, towar, 1)

        ' The other file holds only its own two invoices, each with one line.
        Dim plik As String = KopiaBazy()
        Dim obca As New Fakturka.cBaza(plik, "admin", "")
        obca.otworzBaze()
        obca.wykonajSQL("delete from dane")
        obca.wykonajSQL("delete from dok")
        ' Shifting customer and product ids by 1000 makes the other file's ids differ from the
        ' local ones, so the merge has to link documents through indeks.
        obca.wykonajSQL("update klienci set id=id+1000")
        obca.wykonajSQL("update towar set id=id+1000")
        Dim nowy As String = Klucz("FV/")
        ' NowyDokument looks up ids in the base it is given, so the documents here store the
        ' shifted ids.
        NowyDokument(obca, nowy, fv, klient, towar, 5)
        ' A correction of it comes before the next invoice, which must not take its reference.
        Dim korekta As String = Klucz("KFV/")
        NowyDokument(obca, korekta, fv, klient, towar, 3)
        ' The correction points at nowy's id in the other file; after the merge it has to point at
        ' nowy's local id.
        obca.wykonajSQL("update dok set skorygowany=" & CLng(obca.Wartosc("id", "dok", "where nazwa='" & nowy & "'")) & " where nazwa='" & korekta & "'")
        ' Same number as the local original, with quantity 7.
        NowyDokument(obca, wspolny, fv, klient, towar, 7)
        obca.zamknijBaze()

        Dim teksty As New List(Of String)
        Synchronizuj(glo.mnuSynchd, plik, teksty)
        ' The first box names the shared number; the merge still goes on and finishes.
        Assert.Equal("Kod faktury " & wspolny & " jest identyczny , nie można wykonać poprawnie synchronizacji. Zmienić faktury", teksty(0))
        Assert.Equal("Zakończono synchronizacje", teksty(1))
        Dim idTowaru As Long = CLng(baza.Wartosc("id", "towar", "where indeks='" & towar & "'"))
        Dim idKlienta As Long = CLng(baza.Wartosc("id", "klienci", "where indeks='" & klient & "'"))
        ' Each invoice is stored once, marked as taken, with the local customer and product and
        ' its own line; the local original keeps its line.
        For Each d As String() In {New String() {nowy, "5"}, New String() {korekta, "3"}, New String() {"s-" & wspolny, "7"}, New String() {wspolny, "1"}}
            Dim id As Long = CLng(baza.Wartosc("id", "dok", "where nazwa='" & d(0) & "'"))
            ' Val of the value joined with "" reads an empty or null obcy as 0; only the local
            ' original has 0.
            Assert.Equal(If(d(0) = wspolny, 0L, 1L), CLng(Val(baza.Wartosc("obcy", "dok", "where id=" & id) & "")))
            Assert.Equal(idKlienta, CLng(baza.Wartosc("idkontr", "dok", "where id=" & id)))
            Assert.Equal(1L, CLng(baza.Wartosc("count(*)", "dane", "where nrdok=" & id)))
            Assert.Equal(CDec(d(1)), CDec(baza.Wartosc("ilosc", "dane", "where nrdok=" & id)))
            Assert.Equal(idTowaru, CLng(baza.Wartosc("idtow", "dane", "where nrdok=" & id)))
            ' Only korekta points at nowy's local id; every other document, including the invoice
            ' after the correction, has 0.
            Assert.Equal(If(d(0) = korekta, CLng(baza.Wartosc("id", "dok", "where nazwa='" & nowy & "'")), 0L), CLng(Val(baza.Wartosc("skorygowany", "dok", "where id=" & id) & "")))
        Next
        baza.zamknijBaze()
        File.Delete(plik)
    End Sub

    Private Shared Sub NowyDokument(ByVal baza As Fakturka.cBaza, ByVal numer As String, ByVal typ As Long, ByVal klient As String, ByVal towar As String, ByVal ilosc As Decimal)
        Dim d As New Fakturka.cDok(baza)
        d.Nazwa = numer
        d.Typ = typ
        ' Ids are looked up in the given base, so each file gets its own customer and product ids.
        d.IdK = CLng(baza.Wartosc("id", "klienci", "where indeks='" & klient & "'"))
        d.KodK = klient
        d.Wyst = Today
        d.Aktualizacja = Now
        d.Nowy()
        ' The test depends on CzyJest after Nowy filling d.Id, which the line then uses as NrDok.
        d.CzyJest()
        Dim p As New Fakturka.cPozycja(baza)
        p.NrDok = d.Id
        p.IDTow = CLng(baza.Wartosc("id", "towar", "where indeks='" & towar & "'"))
        p.Indeks = towar
        p.Nazwa = "Towar " & towar
        p.Ilosc = ilosc
        p.Jm = "szt"
        p.Nowy(0, 0, 0)
    End Sub

    <Fact>
    Public Sub DaneFirmyZapisaneIPokazaneZnowu()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim teksty As New List(Of String)
        Dim z As Timer = Komunikaty(teksty)
        Dim dawne As String() = Nothing
        ' An empty name is refused; the rest is saved, then shown again and put back.
        Okna.Obsluz(Of Fakturka.frmDane)(Sub(f)
                                             ' dawne holds the values shown at the start, so the
                                             ' second window can restore them.
                                             dawne = {f.txtNazwa.Text, f.txtUlica.Text, f.txtNip.Text, f.txtBank.Text, f.txtEmailSmtpServer.Text}
                                             f.txtNazwa.Text = ""
                                             ' A save with an empty name has to produce the single
                                             ' refusal box; the save that follows produces none,
                                             ' since teksty must equal one text.
                                             f.btZapisz.PerformClick()
                                             f.txtNazwa.Text = dawne(0)
                                             f.txtUlica.Text = "Polna 7"
                                             f.txtNip.Text = "123-456-32-18"
                                             f.txtBank.Text = "Bank Testowy"
                                             f.txtEmailSmtpServer.Text = "smtp.example"
                                             f.btZapisz.PerformClick()
                                         End Sub)
        glo.mnuDane.PerformClick()
        Assert.Equal({"Podaj nazwe firmy"}, teksty.ToArray)
        Dim pokazane As String = ""
        Okna.Obsluz(Of Fakturka.frmDane)(Sub(f)
                                             pokazane = String.Join("|", {f.txtNazwa.Text, f.txtUlica.Text, f.txtNip.Text, f.txtBank.Text, f.txtEmailSmtpServer.Text})
                                             ' The name is not written back, because the
                                             ' successful save never changed it.
                                             f.txtUlica.Text = dawne(1)
                                             f.txtNip.Text = dawne(2)
                                             f.txtBank.Text = dawne(3)
                                             f.txtEmailSmtpServer.Text = dawne(4)
                                             f.btZapisz.PerformClick()
                                         End Sub)
        glo.mnuDane.PerformClick()
        z.Stop()
        Assert.Equal(dawne(0) & "|Polna 7|123-456-32-18|Bank Testowy|smtp.example", pokazane)
    End Sub

    <Fact>
    Public Sub UzytkownikLogowanieIZmianaHasla()
        ' The network edition's forms, run as its menu and start run them.
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim teksty As New List(Of String)
        Dim z As Timer = Komunikaty(teksty)
        Dim nazwa As String = Klucz("u")
        ' The user list is opened as an MDI child of glo; its Dodaj button opens the modal user
        ' form that the handler answers.
        Dim lista As New Fakturka.frmListaUzytkownikow(baza, glo)
        lista.MdiParent = glo
        lista.Show()
        Okna.Obsluz(Of Fakturka.frmUzytkownik)(Sub(f)
                                                   ' The first save, with every box empty, has to
                                                   ' produce one box naming both missing fields.
                                                   f.btZapisz.PerformClick()
                                                   f.txtNazwa.Text = nazwa
                                                   f.txtNazwisko.Text = "Jan Kowalski"
                                                   f.txtHaslo.Text = "tajne"
                                                   f.txtNazwa.Focus()
                                                   f.txtNazwisko.Focus()
                                                   f.txtHaslo.Focus()
                                                   f.btZapisz.PerformClick()
                                                   f.Dispose()
                                               End Sub)
        lista.btDodaj.PerformClick()
        Assert.Equal({"Musisz podać Imię i nazwisko! Musisz podać Użytkownika! "}, teksty.ToArray)
        ' The list's grid has to show the new user exactly once after the save.
        Assert.Equal(1, DirectCast(lista.Tabelka.DataSource, DataSet).Tables(0).Select("nazwa='" & nazwa & "'").Length)
        lista.Close()
        Dim id As Long = CLng(baza.Wartosc("id", "uzytkownik", "where nazwa='" & nazwa & "'"))

        Dim poprzedni As Long = Fakturka.mDanePodstawowe.idUzytkownik
        Dim poprzedniaNazwa As String = Fakturka.mDanePodstawowe.nUzytkownik
        Try
            ' A wrong password comes first, then the right one; the form's own ShowDialog blocks
            ' until the handler ends it.
            For Each haslo As String In {"zle", "tajne"}
                teksty.Clear()
                Okna.Obsluz(Of Fakturka.frmLogowanie)(Sub(f)
                                                          f.txtPass.Text = haslo
                                                          f.btOk.PerformClick()
                                                          ' The test closes the form only if it is still
                                                          ' visible, since the login may close itself.
                                                          If f.Visible Then f.Close()
                                                      End Sub)
                Dim logowanie As New Fakturka.frmLogowanie(baza, nazwa)
                logowanie.ShowDialog(glo)
                logowanie.Dispose()
            Next
            ' teksty is cleared on each round, so this check covers only the round with the right
            ' password.
            Assert.Empty(teksty)
            ' The global user id and name have to belong to the new user after the successful
            ' login.
            Assert.Equal(id, Fakturka.mDanePodstawowe.idUzytkownik)
            Assert.Equal(nazwa, Fakturka.mDanePodstawowe.nUzytkownik)

            For Each stare As String In {"zle", "tajne"}
                teksty.Clear()
                Dim zmiana As New Fakturka.frmZmianaHasla(baza)
                zmiana.Show()
                zmiana.txtHasloOld.Text = stare
                zmiana.txtPass.Text = "nowe"
                zmiana.txtPass2.Text = "nowe"
                zmiana.btOk.PerformClick()
                ' The form is closed here only if it is still undisposed, since a round may have
                ' ended it already.
                If Not zmiana.IsDisposed Then zmiana.Close()
            Next
            ' As teksty is cleared per round, only the attempt with the right old password is
            ' checked here.
            Assert.Equal({"Hasło zostało zmienione"}, teksty.ToArray)
            Assert.Equal("nowe", CStr(baza.Wartosc("haslo", "uzytkownik", "where id=" & id)))
        Finally
            ' The previous user's globals are put back, so later tests do not run as the test
            ' user.
            Fakturka.mDanePodstawowe.idUzytkownik = poprzedni
            Fakturka.mDanePodstawowe.nUzytkownik = poprzedniaNazwa
            z.Stop()
            baza.zamknijBaze()
        End Try
    End Sub

End Class
