Imports System.Linq

''' <summary>
''' The document lists as the main window opens them: each shows the documents saved in it, its
''' filters narrow them, and its buttons and menus work on the selected document.
''' </summary>
Public Class ListyTests

    ''' <summary>Saves a document of the type with skrot through the program's cDok and returns its id.</summary>
    Private Shared Function NowyDok(ByVal skrot As String, ByVal nazwa As String, ByVal kontrahent As String, ByVal wyst As Date, Optional ByVal idk As Long = 0) As Long
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim typ As New Fakturka.cTypDok(b)
        typ.Skrot = skrot
        typ.CzyJest()
        Dim d As New Fakturka.cDok(b)
        d.Typ = typ.Id
        d.Nazwa = nazwa
        d.NazwaK = kontrahent
        d.IdK = idk
        d.Wyst = wyst
        d.Sprz = wyst
        d.Termin = wyst
        d.Zdnia = wyst : d.Otrzymano = wyst : d.Kurs = 1
        d.Brutto = 123
        d.Nowy()
        Dim rs As New ADODB.Recordset
        rs.Open("select max(id) from dok", b.podajBaze())
        Dim id As Long = CLng(rs.Fields(0).Value)
        rs.Close()
        b.zamknijBaze()
        Return id
    End Function

    Private Shared Function Okno(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>The ids the grid shows now, read through its current view.</summary>
    Private Shared Function Widoczne(ByVal tabelka As DataGrid) As List(Of Long)
        Dim cm As CurrencyManager = CType(tabelka.BindingContext(tabelka.DataSource, tabelka.DataMember), CurrencyManager)
        Dim ids As New List(Of Long)
        For i As Integer = 0 To cm.Count - 1
            ids.Add(CLng(tabelka(i, 0)))
        Next
        Return ids
    End Function

    Private Shared Sub Wybierz(ByVal tabelka As DataGrid, ByVal id As Long)
        Dim ids As List(Of Long) = Widoczne(tabelka)
        tabelka.CurrentRowIndex = ids.IndexOf(id)
    End Sub

    ''' <summary>Answers every message box the program shows (Mono's MessageBoxForm) with OK and keeps their titles, until stopped.</summary>
    Private Shared Function ZamykajKomunikaty(ByVal teksty As List(Of String)) As Timer
        Dim zegar As New Timer With {.Interval = 200}
        AddHandler zegar.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                        teksty.Add(f.Text)
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        zegar.Start()
        Return zegar
    End Function

    <Fact>
    Public Sub ListaDokumentowPokazujeIFiltruje()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim fv As Long = NowyDok("FV", "FV 1/L/2026", "Alfa Sp", Now.Date)
        ' Another day of the same year, so a list limited to the current year still shows it.
        Dim inny As Date = If(Now.Date.DayOfYear = 1, Now.Date.AddDays(1), Now.Date.AddDays(-1))
        Dim pro As Long = NowyDok("FPV", "PRO 1/L/2026", "Beta Sp", inny)
        glo.mnuListaDok.PerformClick()
        Dim f As Fakturka.frmListaDok = Okno(Of Fakturka.frmListaDok)()
        f.Odswierz()
        Dim ids As List(Of Long) = Widoczne(f.Tabelka)
        Assert.Contains(fv, ids)
        Assert.Contains(pro, ids)

        f.trDrzewoKategorii.SelectedNode = f.trDrzewoKategorii.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Proformy")
        ids = Widoczne(f.Tabelka)
        Assert.Contains(pro, ids)
        Assert.DoesNotContain(fv, ids)

        Dim okresy As TreeNode = f.trDrzewoKategorii.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Okresy")
        f.trDrzewoKategorii.SelectedNode = okresy.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Dzisiaj")
        ids = Widoczne(f.Tabelka)
        Assert.Contains(fv, ids)
        Assert.DoesNotContain(pro, ids)

        ' The search box: the customer matches anywhere in its text, the number only from its start.
        f.NoweDane()
        ids = Szukaj(f, "lfa s")
        Assert.Contains(fv, ids)
        Assert.DoesNotContain(pro, ids)
        ids = Szukaj(f, "PRO 1/L")
        Assert.Contains(pro, ids)
        Assert.DoesNotContain(fv, ids)
        ids = Szukaj(f, "1/L/2026")
        Assert.DoesNotContain(fv, ids)
        Assert.DoesNotContain(pro, ids)
    End Sub

    ''' <summary>Types into the list's search box as the user does; returns the ids left shown.</summary>
    Private Shared Function Szukaj(ByVal f As Form, ByVal tekst As String) As List(Of Long)
        Dim pole As Control = CType(f.GetType().GetProperty("lbSzukaj", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(f), Control)
        pole.Text = tekst
        f.GetType().GetMethod("lbSzukaj_KeyUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, New Object() {pole, New KeyEventArgs(Keys.A)})
        Dim tabelka As DataGrid = CType(f.GetType().GetProperty("Tabelka", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(f), DataGrid)
        Return Widoczne(tabelka)
    End Function

    <Fact>
    Public Sub ZakupyGwarancjeIZamowieniaPokazujaISzukaja()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim fz As Long = NowyDok("FZ", "FZ 1/L/2026", "Dostawca Omega", Now.Date)
        Dim gw As Long = NowyDok("GW", "GW 1/L/2026", "Klient Omega", Now.Date)
        Dim zam As Long = NowyDok("ZAM", "ZAM 1/L/2026", "Klient Omega", Now.Date)
        ' A list already open is brought forward as it was; Odswierz reloads it, as a saved document does.
        glo.mnuListaZakupów.PerformClick()
        Dim zak As Fakturka.frmListaDokZak = Okno(Of Fakturka.frmListaDokZak)()
        zak.Odswierz()
        Assert.Contains(fz, Widoczne(zak.Tabelka))
        ' Purchases are searched by the supplier's number, not by the own one.
        Assert.Contains(fz, Szukaj(zak, "omega"))
        Assert.DoesNotContain(fz, Szukaj(zak, "FZ 1/L"))
        glo.menuGw.PerformClick()
        Dim gwl As Fakturka.frmListaDokGw = Okno(Of Fakturka.frmListaDokGw)()
        gwl.Odswierz()
        Assert.Contains(gw, Szukaj(gwl, "GW 1/L"))
        Assert.DoesNotContain(gw, Szukaj(gwl, "Dostawca"))
        glo.mnuListaZamowien.PerformClick()
        Dim zaml As Fakturka.frmListaZamowien = Okno(Of Fakturka.frmListaZamowien)()
        zaml.Odswierz()
        Assert.Contains(zam, Szukaj(zaml, "ZAM 1/L"))
        Assert.DoesNotContain(zam, Szukaj(zaml, "Dostawca"))
    End Sub

    ''' <summary>A customer with an e-mail address, saved through the program's cKontrahent.</summary>
    Private Shared Function NowyKlient(ByVal nazwa As String, ByVal email As String) As Long
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim k As New Fakturka.cKontrahent(b)
        k.Nazwa = nazwa
        k.Email = email
        k.Nowy()
        Dim rs As New ADODB.Recordset
        rs.Open("select max(id) from klienci", b.podajBaze())
        Dim id As Long = CLng(rs.Fields(0).Value)
        rs.Close()
        b.zamknijBaze()
        Return id
    End Function

    Private Const Skrzynka As String = "http://127.0.0.1:5080/api/messages"

    ''' <summary>
    ''' The messages the local SMTP server holds (smtp4dev, which tests/run starts on port 25), as
    ''' its web API lists them: id, to, subject, attachmentCount.
    ''' </summary>
    Private Shared Function Poczta() As List(Of Dictionary(Of String, Object))
        Using w As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
            Dim lista As Dictionary(Of String, Object) = New Web.Script.Serialization.JavaScriptSerializer().Deserialize(Of Dictionary(Of String, Object))(w.DownloadString(Skrzynka & "?pageSize=100"))
            Return CType(lista("results"), ArrayList).Cast(Of Dictionary(Of String, Object)).ToList()
        End Using
    End Function

    ''' <summary>Waits for the message whose subject ends with temat, then gives it with its part (html, raw).</summary>
    Private Shared Function Odebrana(ByVal temat As String, ByVal czesc As String) As Dictionary(Of String, Object)
        Dim koniec As Date = Now.AddSeconds(30)
        Do
            Dim m As Dictionary(Of String, Object) = Poczta().FirstOrDefault(Function(p) CStr(p("subject")).EndsWith(temat))
            If m IsNot Nothing Then
                Using w As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
                    m(czesc) = w.DownloadString(Skrzynka & "/" & CStr(m("id")) & "/" & czesc)
                End Using
                Return m
            End If
            Assert.True(Now < koniec, temat & " not received")
            Threading.Thread.Sleep(200)
        Loop
    End Function

    ''' <summary>Runs xdotool, the user's mouse and keyboard on the X display, and gives the first line it prints.</summary>
    Private Shared Function Xdotool(ByVal polecenie As String) As String
        Dim p As New Diagnostics.ProcessStartInfo("xdotool", polecenie) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using x As Diagnostics.Process = Diagnostics.Process.Start(p)
            Dim wynik As String = x.StandardOutput.ReadLine()
            x.WaitForExit()
            Return If(wynik, "")
        End Using
    End Function

    ''' <summary>
    ''' Waits for the window of the mailer the program starts, types there as the user does, and
    ''' waits for the mailer to close it once the message is sent.
    ''' </summary>
    Private Shared Sub WpiszWOknoPoczty(ByVal klawisze As String)
        Const Szukaj As String = "search --onlyvisible --name ""^Wy.*lij dokument$"""
        Dim oknoPoczty As String = ""
        Dim koniec As Date = Now.AddSeconds(30)
        While oknoPoczty = "" AndAlso Now < koniec
            oknoPoczty = Xdotool(Szukaj)
        End While
        Assert.True(oknoPoczty <> "", "mailer window not shown")
        ' A second for the shown window to take the keyboard.
        Xdotool("sleep 1 windowfocus --sync " & oknoPoczty & " " & klawisze)
        While Xdotool(Szukaj) <> ""
            Assert.True(Now < koniec, "mailer not closed")
        End While
    End Sub

    ''' <summary>
    ''' The guarantee and purchase lists send the selected document as HTML through
    ''' System.Web.Mail to the server names they fix, which the machine's hosts file points here.
    ''' The sales and order lists hand the document's PDF or HTML to the mailer beside the program
    ''' (smf.exe), which sends through the company's SMTP server.
    ''' </summary>
    <Fact>
    Public Sub WyslanyEmailDocieraZDokumentem()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        ' Any notice the program shows is answered and kept, so an unexpected one fails the test
        ' instead of waiting for a user.
        Dim komunikaty As New List(Of String)
        Dim zamykaj As Timer = ZamykajKomunikaty(komunikaty)
        Try
            ' The sender's address, as the user gives it in the company data.
            Okna.Obsluz(Of Fakturka.frmDane)(Sub(f)
                                                 f.txtEmail.Text = "biuro@firma.example"
                                                 ' The SMTP tab, behind the licence, keeps what the mailer sends with.
                                                 f.txtEmailFrom.Text = "biuro@firma.example"
                                                 f.txtEmailSmtpServer.Text = "127.0.0.1"
                                                 f.txtEmailSmtpPort.Text = "25"
                                                 f.btZapisz.PerformClick()
                                                 If f.Visible Then f.Close()
                                             End Sub)
            glo.mnuDane.PerformClick()
            Dim bezAdresu As Long = NowyDok("GW", "GW 7/L/2026", "Bez adresu", Now.Date)
            Dim klient As Long = NowyKlient("Gamma Sp", "gamma@klient.example")
            Dim gw As Long = NowyDok("GW", "GW 8/L/2026", "Gamma Sp", Now.Date, klient)
            Dim fz As Long = NowyDok("FZ", "FZ 8/L/2026", "Gamma Sp", Now.Date, klient)
            Using w As New Net.WebClient
                w.UploadString(Skrzynka & "/*", "DELETE", "")
            End Using
            glo.menuGw.PerformClick()
            Dim lista As Fakturka.frmListaDokGw = Okno(Of Fakturka.frmListaDokGw)()
            lista.NoweDane()
            ' A customer without an address: only a notice, nothing is sent.
            Wybierz(lista.Tabelka, bezAdresu)
            lista.MenuItem18.PerformClick()
            Application.DoEvents()
            Assert.Empty(Poczta())
            Assert.Single(komunikaty)

            Wybierz(lista.Tabelka, gw)
            lista.MenuItem18.PerformClick()
            glo.mnuListaZakupów.PerformClick()
            Dim zak As Fakturka.frmListaDokZak = Okno(Of Fakturka.frmListaDokZak)()
            zak.NoweDane()
            Wybierz(zak.Tabelka, fz)
            zak.MenuItem18.PerformClick()

            Dim gwMail As Dictionary(Of String, Object) = Odebrana("GW 8/L/2026", "html")
            Assert.Equal("gamma@klient.example", CType(gwMail("to"), ArrayList)(0))
            Assert.Contains("GW 8/L/2026", CStr(gwMail("html")))
            Assert.Contains("FZ 8/L/2026", CStr(Odebrana("FZ 8/L/2026", "html")("html")))

            ' The sales list's Wyślij (behind the licence) hands the PDF to the mailer, where the
            ' user types the recipient and presses Enter.
            Dim fv As Long = NowyDok("FV", "FV 8/L/2026", "Gamma Sp", Now.Date, klient)
            glo.mnuListaDok.PerformClick()
            Dim sprzedaz As Fakturka.frmListaDok = Okno(Of Fakturka.frmListaDok)()
            sprzedaz.Odswierz()
            Wybierz(sprzedaz.Tabelka, fv)
            Dim ok As Timer = Odpowiadaj(DialogResult.OK)
            Zdarzenie(sprzedaz, "MenuItem18_Click")
            ok.Stop()
            WpiszWOknoPoczty("type --terminator KONIEC gamma@klient.example KONIEC key Return")
            Dim fvMail As Dictionary(Of String, Object) = Odebrana("Faktura", "raw")
            Assert.Equal("gamma@klient.example", CType(fvMail("to"), ArrayList)(0))
            Assert.Equal(1, fvMail("attachmentCount"))
            ' The document's PDF ("%PDF-" in base64).
            Assert.Contains("FV_8_L_2026.pdf", CStr(fvMail("raw")))
            Assert.Contains("JVBERi0", CStr(fvMail("raw")))

            ' The order list's Wyślij gives the mailer the customer's address and the HTML.
            Dim pro As Long = NowyDok("FPV", "PRO 8/L/2026", "Gamma Sp", Now.Date, klient)
            glo.mnuListaZamowien.PerformClick()
            Dim zamowienia As Fakturka.frmListaZamowien = Okno(Of Fakturka.frmListaZamowien)()
            zamowienia.NoweDane()
            Wybierz(zamowienia.Tabelka, pro)
            Zdarzenie(zamowienia, "MenuItem18_Click")
            WpiszWOknoPoczty("key Return")
            Dim proMail As Dictionary(Of String, Object) = Odebrana("Proforma", "raw")
            Assert.Equal("gamma@klient.example", CType(proMail("to"), ArrayList)(0))
            Assert.Contains("8_L_2026.html", CStr(proMail("raw")))
        Finally
            zamykaj.Stop()
        End Try
    End Sub

    ''' <summary>Two purchases e-mailed one after the other from the open list: each numbers its lines from 1.</summary>
    <Fact>
    Public Sub KolejnyEmailZListyZakupowNumerujeOdJednego()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        b.wykonajSQL("update firma set email='biuro@firma.example'")
        b.zamknijBaze()
        Dim klient As Long = NowyKlient("Kappa Sp", "kappa@klient.example")
        Dim ids As New List(Of Long)
        For Each nazwa As String In {"FZ 11/L/2026", "FZ 12/L/2026"}
            ids.Add(NowyDok("FZ", nazwa, "Kappa Sp", Now.Date, klient))
            b = Wspolne.Baza()
            Dim p As New Fakturka.cPozycja(b)
            p.NrDok = CStr(ids.Last()) : p.Nazwa = "Towar " & nazwa : p.Jm = "szt" : p.Ilosc = 3
            p.Cena = 10 : p.Cenab = 12.3D : p.Netto = 10 : p.Brutto = 12.3D : p.Vatw = 0.23D : p.NazwaVat = "23%"
            p.Nowy(0, 0, 0)
            b.zamknijBaze()
        Next
        glo.mnuListaZakupów.PerformClick()
        Dim zak As Fakturka.frmListaDokZak = Okno(Of Fakturka.frmListaDokZak)()
        zak.NoweDane()
        For Each id As Long In ids
            Wybierz(zak.Tabelka, id)
            zak.MenuItem18.PerformClick()
        Next
        Dim html As String = CStr(Odebrana("FZ 12/L/2026", "html")("html"))
        Assert.Contains("Towar FZ 12/L/2026", html)
        Assert.Contains(">1</td>", html)
        Assert.DoesNotContain(">2</td>", html)
    End Sub

    Private Shared Function Wartosc(ByVal pole As String, ByVal tabela As String, ByVal warunek As String) As String
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim w As String = CStr(b.Wartosc(pole, tabela, warunek))
        b.zamknijBaze()
        Return w
    End Function

    ''' <summary>
    ''' The order list's "Faktura VAT na podstawie" turns the selected pro forma into a VAT invoice
    ''' with the same customer and items; another kind of document gets a new, empty invoice.
    ''' </summary>
    <Fact>
    Public Sub FakturaNaPodstawieProformyZListyZamowien()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim klient As Long = NowyKlient("Delta Sp", "")
        Dim pro As Long = NowyDok("FPV", "PRO 5/L/2026", "Delta Sp", Now.Date, klient)
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim p As New Fakturka.cPozycja(b)
        p.NrDok = CStr(pro) : p.Nazwa = "Usluga L" : p.Jm = "szt" : p.Ilosc = 2
        p.Cena = 50 : p.Cenab = 61.5D : p.Netto = 100 : p.Brutto = 123 : p.Vatw = 23 : p.NazwaVat = "23%"
        p.Nowy(0, 0, 0)
        b.zamknijBaze()
        Dim inny As Long = NowyDok("FPV", "PRO 6/L/2026", "Omega Sp", Now.Date, NowyKlient("Omega Sp", ""))
        Dim przed As Long = CLng(Wartosc("max(id)", "dok", ""))

        glo.mnuListaZamowien.PerformClick()
        Dim lista As Fakturka.frmListaZamowien = Okno(Of Fakturka.frmListaZamowien)()
        lista.NoweDane()
        ' The document window, still open with another pro forma, takes the selected one.
        Wybierz(lista.Tabelka, inny)
        lista.MenuItem15.PerformClick()
        Wybierz(lista.Tabelka, pro)
        lista.MenuItem15.PerformClick()
        Application.DoEvents()
        Dim d As Fakturka.frmDokument = glo.mDokument
        Okna.Obsluz(Of Fakturka.frmZaplacono)(Sub(z)
                                                  z.txtZaplacono.Text = "0"
                                                  Zdarzenie(z, "btZapisz_Click")
                                              End Sub)
        ' Saving goes on to print; the print's page setup is cancelled.
        Dim anuluj As Timer = Odpowiadaj(DialogResult.Cancel)
        Try
            Zdarzenie(d, "btZapisz_Click")
            Application.DoEvents()
        Finally
            anuluj.Stop()
        End Try
        Dim fv As Long = CLng(Wartosc("max(id)", "dok", ""))
        Assert.True(fv > przed)
        Assert.StartsWith("FV/", Wartosc("nazwa", "dok", " where id=" & fv))
        Assert.Equal("Delta Sp", Wartosc("nazwak", "dok", " where id=" & fv))
        Assert.Equal("Usluga L", Wartosc("nazwa", "dane", " where nrdok=" & fv))
        Assert.Equal("PRO 5/L/2026", Wartosc("nazwa", "dok", " where id=" & pro))
    End Sub

    ''' <summary>
    ''' The order list's Edytuj, with the document window still open on another pro forma, opens
    ''' the selected one; on a KWDT it opens the correction window, as a double-click does.
    ''' </summary>
    <Fact>
    Public Sub EdytujZListyZamowienOtwieraWybrany()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim pierwszy As Long = NowyDok("FPV", "PRO 21/L/2026", "Sigma Sp", Now.Date)
        Dim drugi As Long = NowyDok("FPV", "PRO 22/L/2026", "Tau Sp", Now.Date)
        glo.mnuListaZamowien.PerformClick()
        Dim lista As Fakturka.frmListaZamowien = Okno(Of Fakturka.frmListaZamowien)()
        lista.NoweDane()
        Wybierz(lista.Tabelka, pierwszy)
        lista.btEdycja.PerformClick()
        Wybierz(lista.Tabelka, drugi)
        lista.btEdycja.PerformClick()
        Application.DoEvents()
        Assert.Equal(drugi, glo.mDokument.ID)
        Assert.Equal("Tau Sp", Pole(Of Control)(glo.mDokument, "_txtNazwa").Text)
        glo.mDokument.Close()
        Dim kwdt As Long = NowyDok("KWDT", "KWDT 1/L/2026", "Tau Sp", Now.Date)
        lista.NoweDane()
        Wybierz(lista.Tabelka, kwdt)
        lista.btEdycja.PerformClick()
        Dim korekta As Fakturka.frmKorekta = Okno(Of Fakturka.frmKorekta)()
        Assert.Equal(kwdt, korekta.ID)
        korekta.Close()
    End Sub

    ''' <summary>
    ''' Typing a bracket or an asterisk into a list's search filters on it as plain text in each
    ''' list that searches with LIKE, with no error raised or shown. Each list has a row, as the
    ''' filter is only read against rows.
    ''' </summary>
    <Fact>
    Public Sub SzukanieZNawiasemIGwiazdka()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim fv As Long = NowyDok("FV", "FV 7/L/2026", "Sigma Sp", Now.Date)
        NowyDok("FZ", "FZ 7/L/2026", "Sigma Sp", Now.Date)
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim n As New Fakturka.cNota(b) With {.Nazwa = "NOTA 7/L/2026"}
        n.Nowy()
        Dim km As New Fakturka.cKilometry(b) With {.Cel = "Cel L", .Dzien = Now.Date}
        km.Nowy()
        Dim t As New Fakturka.cTrasy(b) With {.Opis = "Trasa L", .Cel = "Cel L"}
        t.Nowy()
        Dim h As New Fakturka.cHandlowiec(b) With {.Nazwa = "Handlowiec S", .Skrot = "HS", .Procent = 5}
        h.Nowy()
        Dim dh As New Fakturka.cDokHand(b) With {.IdDok = fv, .idHand = CLng(b.Wartosc("max(id)", "handlowiec", "")), .Wartosc = 100, .DataSP = Now.Date, .DataZP = Now.Date, .DataRoz = Now.Date}
        dh.Nowy()
        Dim komunikaty As New List(Of String)
        Dim zamykaj As Timer = ZamykajKomunikaty(komunikaty)
        Dim listy As Form() = {New Fakturka.frmListaNot(b, glo), New Fakturka.frmListaDok(b, glo), New Fakturka.frmListaDokZak(b, glo),
            New Fakturka.frmListaKilometry(b, glo), New Fakturka.frmListaZamowien(b, glo), New Fakturka.frmListaHandlowcow(b, glo),
            New Fakturka.frmListaDokHand(b, glo, 0), New Fakturka.frmListaTrasy(b, glo)}
        For Each lista As Form In listy
            lista.MdiParent = glo
            lista.Show()
            For Each znak As Char In "[*"
                Zdarzenie(lista, lista.GetType().Name & "_KeyPress", New KeyPressEventArgs(znak))
            Next
            Application.DoEvents()
            Assert.Equal(0, CType(Pole(Of DataGrid)(lista, "_Tabelka").DataSource, DataView).Count)
            lista.Close()
        Next
        zamykaj.Stop()
        Assert.Empty(komunikaty)
        b.zamknijBaze()
    End Sub

    ''' <summary>
    ''' The salesmen list's Prowizje opens that salesman's commission documents only; Edytuj
    ''' changes one through frmDokHand and the list shows the new commission.
    ''' </summary>
    <Fact>
    Public Sub DokumentyHandlowcaZListyHandlowcow()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim fv As Long = NowyDok("FV", "FV 6/L/2026", "Epsilon Sp", Now.Date)
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim h As New Fakturka.cHandlowiec(b)
        h.Nazwa = "Handlowiec L" : h.Skrot = "HL" : h.Procent = 5
        h.Nowy()
        Dim idH As Long = CLng(b.Wartosc("max(id)", "handlowiec", ""))
        h.Nazwa = "Handlowiec M" : h.Skrot = "HM"
        h.Nowy()
        Dim idM As Long = CLng(b.Wartosc("max(id)", "handlowiec", ""))
        Dim dh As New Fakturka.cDokHand(b)
        dh.IdDok = fv : dh.idHand = idH : dh.Wartosc = 1000 : dh.Koszt = 600 : dh.Procent = 5
        dh.DataSP = Now.Date : dh.DataZP = Now.Date : dh.DataRoz = Now.Date
        dh.Nowy()
        Dim wpis As Long = CLng(b.Wartosc("max(id)", "dokhand", ""))
        b.zamknijBaze()

        glo.MenuItem17.PerformClick()
        Dim lh As Fakturka.frmListaHandlowcow = Okno(Of Fakturka.frmListaHandlowcow)()
        Wybierz(lh.Tabelka, idH)
        Dim pokazane As List(Of Long) = Nothing
        Dim prowizja As String = ""
        Okna.Obsluz(Of Fakturka.frmListaDokHand)(
            Sub(l)
                pokazane = Widoczne(l.Tabelka)
                Wybierz(l.Tabelka, wpis)
                Okna.Obsluz(Of Fakturka.frmDokHand)(Sub(d)
                                                        d.txtProwizja.Text = "10"
                                                        d.btZapisz.PerformClick()
                                                    End Sub)
                l.btEdycja.PerformClick()
                prowizja = CStr(l.Tabelka(l.Tabelka.CurrentRowIndex, 8))
                l.Close()
            End Sub)
        lh.btProwizja.PerformClick()
        lh.Close()
        Assert.Contains(wpis, pokazane)
        ' (1000 - 600) × 10% = 40.00, in the grid and in the saved row.
        Assert.Equal(40D, CDec(prowizja))
        Assert.Equal(40D, CDec(Wartosc("(wartosc-koszt)*procent/100", "dokhand", " where id=" & wpis)))

        Dim inny As New Fakturka.frmListaDokHand(Wspolne.Baza(), glo, idM)
        Assert.DoesNotContain(wpis, Widoczne(inny.Tabelka))
        inny.Dispose()
    End Sub

    ''' <summary>
    ''' F2 on a salesman's commissions list adds an entry through frmDokHand; once saved, the list
    ''' shows it once. (The sale date field is disabled on a new entry, so it is filled here as the
    ''' document would fill it.)
    ''' </summary>
    <Fact>
    Public Sub NowaProwizjaPojawiaSieNaLiscieRaz()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim h As New Fakturka.cHandlowiec(b)
        h.Nazwa = "Handlowiec N" : h.Skrot = "HN" : h.Procent = 5
        h.Nowy()
        Dim idH As Long = CLng(b.Wartosc("max(id)", "handlowiec", ""))
        b.zamknijBaze()
        Dim l As New Fakturka.frmListaDokHand(Wspolne.Baza(), glo, idH)
        l.Show()
        Okna.Obsluz(Of Fakturka.frmDokHand)(Sub(d)
                                                d.txtDataSP.Text = Now.Date.ToShortDateString
                                                d.txtDataZp.Text = Now.Date.ToShortDateString
                                                d.txtRozliczenie.Text = Now.Date.ToShortDateString
                                                d.txtWartość.Text = "1000"
                                                d.txtKoszt.Text = "600"
                                                d.txtProwizja.Text = "5"
                                                d.btZapisz.PerformClick()
                                            End Sub)
        Zdarzenie(l, "frmListaDokHand_KeyDown", New KeyEventArgs(Keys.F2))
        Dim wpis As Long = CLng(Wartosc("max(id)", "dokhand", " where idhand=" & idH))
        Dim pokazane As List(Of Long) = Widoczne(l.Tabelka)
        l.Close()
        Assert.Equal(1, pokazane.Count)
        Assert.Equal(wpis, pokazane(0))
    End Sub

    ''' <summary>
    ''' With no document on the list, Edytuj and entering the grid do nothing, as the list's
    ''' "nothing selected" guard means.
    ''' </summary>
    <Fact>
    Public Sub PustaListaNiczegoNieWybiera()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        glo.mnuListaDok.PerformClick()
        Dim lista As Fakturka.frmListaDok = Okno(Of Fakturka.frmListaDok)()
        Dim menedzer As CurrencyManager = CType(lista.BindingContext(lista.Tabelka.DataSource, lista.Tabelka.DataMember), CurrencyManager)
        CType(menedzer.List, DataView).RowFilter = "1 = 0"
        Assert.Equal(-1, lista.Tabelka.CurrentRowIndex)
        lista.btEdycja.PerformClick()
        lista.Tabelka.Focus()
        Application.DoEvents()
        Assert.False(lista.IsDisposed)
        lista.Close()
    End Sub

End Class
