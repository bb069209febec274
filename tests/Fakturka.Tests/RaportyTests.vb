Imports System.IO

''' <summary>
''' Reports: the sales summary opened from the document list's menu shows in its preview the
''' documents its code read from the database, with the header parameters its code set; an
''' invoice's preview exports each of its values whole; a customer's turnover chart and unsettled
''' sales take the periods their menus name.
''' </summary>
Public Class RaportyTests

    <Fact>
    Public Sub ZestawienieSprzedazyZListyDokumentowPokazujeDokumentyZBazy()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        ' The main window the program's reports open in (StartTests opens and closes a second one).
        Fakturka.mDanePodstawowe._MDI = glo
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim typ As New Fakturka.cTypDok(baza)
        Assert.True(typ.CzyJest("FV"))
        Dim idTypu As Long = typ.Id
        For Each d As String() In {New String() {"FV 901/RAP", "Odbiorca Raportu A", "100", "23", "123"},
                                   New String() {"FV 902/RAP", "Odbiorca Raportu B", "50", "4", "54"}}
            Dim dok As New Fakturka.cDok(baza)
            dok.Typ = idTypu
            dok.Nazwa = d(0)
            dok.NazwaK = d(1)
            dok.Wyst = New Date(2031, 3, 5)
            dok.Netto = CDec(d(2)) : dok.Vat = CDec(d(3)) : dok.Brutto = CDec(d(4))
            dok.Nowy()
        Next
        For i As Integer = 1 To 58 ' enough documents for a second page
            Dim dok As New Fakturka.cDok(baza) With {.Typ = idTypu, .Nazwa = "FV " & i & "/STR", .NazwaK = "Odbiorca Raportu D", .Wyst = New Date(2031, 3, 5)}
            dok.Nowy()
        Next

        ' Sprzedaż → Lista dokumentów, then "Sprzedaż za okres" from the list's menu.
        glo.mnuListaDok.PerformClick()
        Dim lista As Fakturka.frmListaDok = Okno(Of Fakturka.frmListaDok)(glo)
        lista.mnuSprzedazZaOkres.PerformClick()
        Dim okres As Fakturka.frmWSprzedaz = Okno(Of Fakturka.frmWSprzedaz)(glo)
        Dim od As String = New Date(2031, 3, 1).ToShortDateString()
        okres.Controls("txtOd").Text = od
        okres.Controls("txtDo").Text = New Date(2031, 3, 31).ToShortDateString()
        Dim zegar As Timer = Okna.Odpowiadaj(DialogResult.OK)
        DirectCast(okres.Controls("btPodglad"), Button).PerformClick()
        zegar.Stop()

        Dim wydruk As Fakturka.wydrukWSprzedaz = Okno(Of Fakturka.wydrukWSprzedaz)(glo)
        Dim plik As String = Path.Combine(Path.GetTempPath(), "RaportyTests.html")
        wydruk.PreviewControl1.Report.Export(New FastReport.Export.Html.HTMLExport(), plik)
        Dim strona As String = Net.WebUtility.HtmlDecode(File.ReadAllText(plik))
        For Each tekst As String In {"zestawienie: Sprzedaż", "firma: Firma Testowa", "Od dnia " & od,
                                     "<td>Odbiorca Raportu A</td><td>FV 901/RAP</td>", "<td>Odbiorca Raportu B</td><td>FV 902/RAP</td>"}
            Assert.Contains(tekst, strona)
        Next
        Assert.Equal("1", wydruk.tbPageNo.Text)
        ' The paging buttons show an arrow within the window and page forward, back, to the last and the first page.
        Dim przyciski As Button() = {wydruk.btnNext, wydruk.btnPrior, wydruk.btnLast, wydruk.btnFirst}
        For i As Integer = 0 To 3
            Assert.InRange(przyciski(i).Right, 1, wydruk.ClientSize.Width)
            Assert.NotEqual(0, DirectCast(przyciski(i).Image, Drawing.Bitmap).GetPixel(11, 12).A)
            przyciski(i).PerformClick()
            Assert.Equal({"2", "1", "2", "1"}(i), wydruk.tbPageNo.Text)
        Next
        wydruk.Close()
        okres.Close()
        lista.Close()
    End Sub

    ''' <summary>
    ''' An invoice's values wider than their columns (its number, the amount in words) and the
    ''' buyer's address of several lines come out whole, line by line, in the preview's PDF export
    ''' as pdftotext reads it; its VAT summary, summed from items at 23 and 8 per cent, prints each
    ''' amount with two decimals.
    ''' </summary>
    <Fact>
    Public Sub FakturaWEksporciePdfMaWartosciWCalosciIWierszeAdresu()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim typ As New Fakturka.cTypDok(baza)
        Assert.True(typ.CzyJest("FV"))
        Dim dok As New Fakturka.cDok(baza)
        dok.Typ = typ.Id : dok.Nazwa = "FV 903/RAP" : dok.NazwaK = "Odbiorca Raportu C"
        dok.Ulica = "ul. Długa 7" : dok.KodPoczt = "60-100" : dok.Miasto = "Poznań" : dok.Nip = "7770001122"
        dok.Wyst = New Date(2031, 3, 5) : dok.Brutto = 4567.89D
        dok.Nowy()
        Dim id As Long = CLng(baza.Wartosc("max(id)", "dok", ""))
        For Each p As Decimal() In {New Decimal() {1, 1234.56D, 1518.5088D, 23}, New Decimal() {2, 157.8D, 170.424D, 8}}
            Dim poz As New Fakturka.cPozycja(baza)
            poz.NrDok = CStr(id) : poz.Nazwa = "Usluga " & p(3) : poz.Jm = "szt" : poz.Ilosc = p(0)
            poz.Netto = p(1) : poz.Brutto = p(2) : poz.Vatw = p(3) : poz.NazwaVat = p(3) & "%"
            poz.Nowy(0, 0, 0)
        Next
        Dim w As New Fakturka.wydrukDokument(baza, id, glo, False)
        Dim zegar As Timer = Okna.Odpowiadaj(DialogResult.OK)
        Assert.True(w.Podglad())
        zegar.Stop()
        Dim plik As String = Path.Combine(Path.GetTempPath(), "RaportyTests.pdf")
        w.PreviewControl1.Report.Export(New FastReport.Export.Pdf.PDFExport(), plik)
        Dim tekst As String = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", "-layout " & plik & " -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Assert.Matches("23%\s+1.234,56\s+283,95\s+1.518,51\s", tekst)
        Assert.Matches("8%\s+157,80\s+12,62\s+170,42\s", tekst)
        For Each wartosc As String In {"Faktura Nr FV 903/RAP", "Słownie: cztery tysiące pięćset sześćdziesiąt siedem złotych osiemdziesiąt dziewięć groszy",
                                       "ul. Długa 7" & vbLf, "60-100 Poznań" & vbLf, "NIP: 7770001122" & vbLf}
            Assert.Contains(wartosc, tekst)
        Next
        w.Close()
    End Sub

    ''' <summary>
    ''' A customer's turnover chart over "Wszystkie daty" takes in a document issued years ago.
    ''' </summary>
    <Fact>
    Public Sub ObrotyKlientaZaWszystkieDatyObejmujaDawnyDokument()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim nazwa As String = "Klient Obrotow " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim k As New Fakturka.cKontrahent(baza) With {.Nazwa = nazwa, .Indeks = nazwa}
        k.Nowy()
        Assert.True(k.CzyJest(nazwa))
        Dim typ As New Fakturka.cTypDok(baza)
        Assert.True(typ.CzyJest("FV"))
        Dim dok As New Fakturka.cDok(baza) With {.Typ = typ.Id, .Nazwa = "FV 904/RAP", .IdK = k.Id, .NazwaK = nazwa, .Wyst = New Date(2020, 1, 15), .Netto = 77D}
        dok.Nowy()

        Dim okres As New Fakturka.frmWDObrotyKlientow(baza, glo, k.Id)
        okres.MdiParent = glo
        okres.Show()
        okres.MenuItem1.PerformClick()
        Dim zegar As Timer = Okna.Odpowiadaj(DialogResult.OK)
        DirectCast(okres.Controls("btWykonaj"), Button).PerformClick()
        zegar.Stop()

        Dim wykres As Fakturka.wydrukWykresObrotyKlienta = Okno(Of Fakturka.wydrukWykresObrotyKlienta)(glo)
        Assert.Equal({77D}, From r As DataRow In wykres.dataSet.Tables("wyniki").Rows Select CDec(r("netto")))
        wykres.Close()
        okres.Close()
    End Sub

    ''' <summary>
    ''' A customer's unsettled sales by due date: "Przeterminowane" lists the invoice past its due
    ''' date, "Terminowe" the one not yet due.
    ''' </summary>
    <Fact>
    Public Sub NierozliczonaSprzedazPrzeterminowanaITerminowa()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim nazwa As String = "Klient Terminow " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim k As New Fakturka.cKontrahent(baza) With {.Nazwa = nazwa, .Indeks = nazwa}
        k.Nowy()
        Assert.True(k.CzyJest(nazwa))
        Dim typ As New Fakturka.cTypDok(baza)
        Assert.True(typ.CzyJest("FV"))
        For Each d As Object() In {New Object() {"FV 905/RAP", -10}, New Object() {"FV 906/RAP", 10}}
            Dim dok As New Fakturka.cDok(baza) With {.Typ = typ.Id, .Nazwa = d(0), .IdK = k.Id, .NazwaK = nazwa, .Wyst = Today.AddDays(-20), .Termin = Today.AddDays(d(1)), .Brutto = 100D}
            dok.Nowy()
        Next

        Dim wybor As New Fakturka.frmWNieRozliczonaKontrahenta(baza, glo, CInt(k.Id), 0)
        wybor.MdiParent = glo
        wybor.Show()
        Dim pokazane As New List(Of String)
        For Each pozycja As MenuItem In {wybor.MenuItem11, wybor.MenuItem12}
            Assert.Equal({"Przeterminowane", "Terminowe"}(pokazane.Count), pozycja.Text)
            pozycja.PerformClick()
            Dim zegar As Timer = Okna.Odpowiadaj(DialogResult.OK)
            DirectCast(wybor.Controls.Find("btPodglad", True)(0), Button).PerformClick()
            zegar.Stop()
            Dim wydruk As Fakturka.wydrukWNieRozliczonaKontrahenta = Okno(Of Fakturka.wydrukWNieRozliczonaKontrahenta)(glo)
            pokazane.Add(String.Join(" ", From r As DataRow In wydruk.dataSet.Tables("wyniki").Rows Select CStr(r("nazwa"))))
            wydruk.Close()
        Next
        wybor.Close()
        Assert.Equal({"FV 905/RAP", "FV 906/RAP"}, pokazane)
    End Sub

    ''' <summary>The newest open child window of the main window of type T.</summary>
    Private Shared Function Okno(Of T As Form)(ByVal glo As Form) As T
        Application.DoEvents()
        Dim wynik As T = Nothing
        For Each f As Form In glo.MdiChildren
            If TypeOf f Is T Then wynik = DirectCast(f, T)
        Next
        Assert.NotNull(wynik)
        Return wynik
    End Function

End Class
