Imports System.Linq
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Reflection

''' <summary>
''' The document list's "na podstawie" menus and the print pages: each menu opens the shared
''' document window as the kind it names, filled from the selected document, and refuses a source
''' of the wrong kind; each class's PrintPage lays out a page that is not blank.
''' </summary>
Public Class ObslugaTests

    Private Shared Function Typ(ByVal baza As Fakturka.cBaza, ByVal skrot As String) As Long
        Dim t As New Fakturka.cTypDok(baza)
        t.Skrot = skrot
        t.CzyJest()
        Return t.Id
    End Function

    ''' <summary>A document of the given kind for the given contractor, issued today, numbered nazwa when given.</summary>
    Private Shared Function Dokument(ByVal baza As Fakturka.cBaza, ByVal skrot As String, ByVal idK As Long, Optional ByVal nazwa As String = Nothing) As Long
        Dim d As New Fakturka.cDok(baza)
        d.Nazwa = If(nazwa, "OT/" & skrot & "/" & idK)
        d.Typ = Typ(baza, skrot)
        d.IdK = idK
        d.NazwaK = "Odbiorca testów obsługi"
        d.Wyst = Now.Date
        d.Sprz = Now.Date
        d.Termin = Now.Date
        d.Zdnia = Now.Date
        d.Otrzymano = Now.Date
        d.Kurs = 1
        d.Nowy()
        Return CLng(baza.Wartosc("max(id)", "dok", ""))
    End Function

    ''' <summary>Selects the row of the document in the list; False when the list does not show it.</summary>
    Private Shared Function Zaznacz(ByVal lista As Fakturka.frmListaDok, ByVal id As Long) As Boolean
        Dim cm As CurrencyManager = CType(lista.BindingContext(lista.Tabelka.DataSource, lista.Tabelka.DataMember), CurrencyManager)
        For i As Integer = 0 To cm.Count - 1
            If Val(lista.Tabelka.Item(i, 0)) = id Then
                lista.Tabelka.CurrentRowIndex = i
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Runs akcja, answering each message box shown meanwhile with OK; returns their texts.
    ''' </summary>
    Friend Shared Function Komunikaty(ByVal akcja As Action) As List(Of String)
        Dim teksty As New List(Of String)
        Dim zegar As New Timer With {.Interval = 100}
        AddHandler zegar.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                        teksty.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        zegar.Start()
        akcja()
        Application.DoEvents()
        zegar.Stop()
        Return teksty
    End Function

    <Fact>
    Public Sub MenusMakeTheirKindFromTheSelectedDocumentAndRefuseOtherKinds()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim k As New Fakturka.cKontrahent(baza)
        k.Nazwa = "Kontrahent testów obsługi"
        k.Nowy()
        Dim idK As Long = CLng(baza.Wartosc("max(id)", "klienci", ""))

        Dim lista As New Fakturka.frmListaDok(baza, glo)
        lista.MdiParent = glo
        lista.Show()

        ' Menu, source kind, the kind the window is turned into.
        Dim przypadki As New List(Of Tuple(Of MenuItem, String, String)) From {
            Tuple.Create(lista.menuFVWnaPodstawie, "PFW", "FVW"),
            Tuple.Create(lista.menuWDTnaPodstawie, "FVW", "WDT"),
            Tuple.Create(lista.menuRachuneknapodstawie, "PRR", "RAC"),
            Tuple.Create(lista.mnuZamowienienaPostawie, "FPV", "ZAM"),
            Tuple.Create(lista.mnuFakturaKoncowa, "ZAM", "FV")}
        For Each p In przypadki
            Dim id As Long = Dokument(baza, p.Item2, idK)
            lista.Odswierz()
            Assert.True(Zaznacz(lista, id), p.Item2)
            Dim teksty As List(Of String) = Komunikaty(Sub() p.Item1.PerformClick())
            Assert.DoesNotContain(teksty, Function(t) t.StartsWith("Nieodpowiedni"))
            Dim okno As Fakturka.frmDokument = glo.mDokument
            Assert.True(okno.Visible, p.Item1.Text)
            Assert.Equal(Typ(baza, p.Item3), okno.Typ)
            Assert.Equal(id, okno.ID)
            Assert.Equal("Kontrahent testów obsługi", okno.Controls.Find("txtNazwa", True)(0).Text)
            okno.Dispose()
        Next

        ' A source of another kind is refused with the menu's message, and no window opens.
        Dim fm As Long = Dokument(baza, "FM", idK)
        lista.Odswierz()
        Assert.True(Zaznacz(lista, fm))
        For Each menu As MenuItem In {lista.menuFVWnaPodstawie, lista.menuWDTnaPodstawie, lista.menuRachuneknapodstawie,
                                      lista.mnuZamowienienaPostawie, lista.mnuFakturaKoncowa, lista.mnuFakturaZaliczkowa}
            Dim teksty As List(Of String) = Komunikaty(Sub() menu.PerformClick())
            Assert.Contains(teksty, Function(t) t.StartsWith("Nieodpowiedni typ dokumentu."))
            Assert.True(glo.mDokument.IsDisposed, menu.Text)
        Next

        ' Faktura marża makes a new margin invoice (a new document first asks for its contractor);
        ' the proforma summary opens in the main window.
        Okna.Obsluz(Of Fakturka.frmListKontrahentow)(Sub(f) f.Close())
        lista.menuMarza.PerformClick()
        Assert.Equal(Typ(baza, "FM"), glo.mDokument.Typ)
        Assert.Equal(0L, glo.mDokument.ID)
        glo.mDokument.Dispose()
        lista.menuZestawieniProform.PerformClick()
        Dim zestawienie As Form = glo.MdiChildren.FirstOrDefault(Function(f) TypeOf f Is Fakturka.frmZestawienieProform)
        Assert.NotNull(zestawienie)
        zestawienie.Dispose()
        lista.Dispose()
        baza.zamknijBaze()
    End Sub

    ''' <summary>
    ''' Prints through the object's own PrintDocument handlers to a preview controller and returns
    ''' the pages that have anything drawn on them.
    ''' </summary>
    Private Shared Function Strony(ByVal obiekt As Object) As Integer
        Dim doc As New PrintDocument()
        Dim kontroler As New PreviewPrintController()
        doc.PrintController = kontroler
        doc.DefaultPageSettings.Margins = New Margins(100, 100, 100, 100)
        ' _PDoc is WithEvents: setting it joins the class's Handles _PDoc.* handlers.
        obiekt.GetType().GetProperty("_PDoc", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).SetValue(obiekt, doc)
        doc.Print()
        Dim zapisane As Integer = 0
        For Each strona As PreviewPageInfo In kontroler.GetPreviewPageInfo()
            Dim b As New Bitmap(strona.Image)
            Dim tusz As Boolean = False
            For x As Integer = 0 To b.Width - 1 Step 3
                For y As Integer = 0 To b.Height - 1 Step 3
                    Dim c As Color = b.GetPixel(x, y)
                    If c.A > 0 AndAlso (c.R < 200 OrElse c.G < 200 OrElse c.B < 200) Then tusz = True : Exit For
                Next
                If tusz Then Exit For
            Next
            If tusz Then zapisane += 1
        Next
        Return zapisane
    End Function

    <Fact>
    Public Sub EachPrintPageDrawsItsPage()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim fv As Long = Dokument(baza, "FV", 0)
        Dim kp As Long = Dokument(baza, "KP", 0)

        Assert.True(Strony(New Fakturka.cDrukuj(baza, fv, glo)) >= 1, "cDrukuj")
        Assert.True(Strony(New Fakturka.cDrukujKP(baza, kp, glo)) >= 1, "cDrukujKP")
        For Each okno As Form In New Form() {New Fakturka.frmListKontrahentow(baza, glo), New Fakturka.frmListaDok(baza, glo),
                                             New Fakturka.frmListaZamowien(baza, glo), New Fakturka.frmPotwierdzenieNadania(baza, glo),
                                             New Fakturka.frmPrzelewZus(baza, glo)}
            Assert.Equal(1, Strony(okno))
            okno.Dispose()
        Next
        baza.zamknijBaze()
    End Sub

    ''' <summary>
    ''' The document list's Potwierdzenie nadania printed with Drukuj to the default queue (the PDF
    ''' one, README Printing): the file holds the title, the address, the sender and the box labels.
    ''' </summary>
    <Fact>
    Public Sub PotwierdzenieNadaniaDrukujeCalyTekst()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim id As Long = Dokument(baza, "FV", 0)
        Dim lista As New Fakturka.frmListaDok(baza, glo) With {.MdiParent = glo}
        lista.Show()
        lista.Odswierz()
        Assert.True(Zaznacz(lista, id))
        lista.mnuNadanie.PerformClick()
        Dim okno = Application.OpenForms.OfType(Of Fakturka.frmPotwierdzenieNadania)().Last()
        Dim znak As String = "Adresat " & Now.Ticks
        okno.txtOdbiorca.Text = znak
        okno.txtUlO.Text = "ul. Długa 7"
        ' The printer and page setup dialogs are answered with OK.
        Dim zegar As New Timer With {.Interval = 100}
        AddHandler zegar.Tick, Sub() Application.OpenForms.OfType(Of Form)().Where(Function(f) f.Modal AndAlso f.AcceptButton IsNot Nothing).ToList().ForEach(Sub(f) f.AcceptButton.PerformClick())
        zegar.Start()
        okno.btWydruk.PerformClick()
        zegar.Stop()

        ' The queue writes to ~/PDF, where other prints land too: this one is the file naming the addressee.
        Dim tekst As String = TekstPdf(znak)
        Assert.Contains(znak, tekst)
        For Each s In {"POTWIERDZENIE NADANIA", "ul. Długa 7", "Firma Testowa", "Nr nadawczy"}
            Assert.Contains(s, tekst)
        Next
        okno.Close()
        lista.Close()
        baza.zamknijBaze()
    End Sub

    ''' <summary>The text pdftotext reads from a file in ~/PDF that holds znak (other prints land there too).</summary>
    Private Shared Function TekstPdf(ByVal znak As String) As String
        Dim koniec As Date = Now.AddSeconds(60)
        While Now < koniec
            Threading.Thread.Sleep(500)
            For Each plik In New IO.DirectoryInfo(Environment.GetEnvironmentVariable("HOME") & "/PDF").GetFiles("*.pdf").Where(Function(p) p.LastWriteTime > Now.AddSeconds(-60) AndAlso p.LastWriteTime < Now.AddSeconds(-1))
                Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & plik.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim t As String = p.StandardOutput.ReadToEnd()
                If t.Contains(znak) Then Return t
            Next
        End While
        Return ""
    End Function

    ''' <summary>
    ''' An invoice printed with Drukuj to the default queue (the PDF one): the page header, beside
    ''' the number and date, carries the ORYGINAŁ mark.
    ''' </summary>
    <Fact>
    Public Sub NaglowekFakturyNiesieOznaczenieOryginalu()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim numer As String = "NG/" & Now.Ticks
        Dim id As Long = Dokument(baza, "FV", 0, numer)
        Dim bez As Boolean = Fakturka.mDanePodstawowe.BezOryginal
        Fakturka.mDanePodstawowe.BezOryginal = False
        ' The printer and page setup dialogs are answered with OK.
        Dim zegar As Timer = Okna.Odpowiadaj(DialogResult.OK)
        Try
            Dim druk As New Fakturka.cDrukuj(baza, id, glo)
            druk.Drukuj()
        Finally
            zegar.Stop()
            Fakturka.mDanePodstawowe.BezOryginal = bez
        End Try
        Dim naglowek As String = TekstPdf(numer).Split(ChrW(10)).FirstOrDefault(Function(l) l.Contains(" Nr " & numer & " z dnia "))
        Assert.NotNull(naglowek)
        Assert.Contains("ORYGINAŁ", naglowek)
        baza.zamknijBaze()
    End Sub

    ''' <summary>
    ''' A KWDT at a rate of 4 written as HTML: the złoty amounts in brackets (in words, and the sum
    ''' left to return) are the document's złoty amounts, 101 EUR reads "sto jeden EUR", and the
    ''' per-rate gross of the corrected 23% item is its net plus its złoty VAT divided by the rate.
    ''' </summary>
    <Fact>
    Public Sub KorektaWdtWHtmlPodajeKwotyWZlotych()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim korygowana As String = "WDT/H/" & Now.Ticks
        Dim wdt As New Fakturka.cDok(baza)
        wdt.Nazwa = korygowana
        wdt.Typ = Typ(baza, "WDT")
        wdt.NazwaK = "Odbiorca WDT"
        wdt.Wyst = New Date(2026, 3, 31) : wdt.Sprz = New Date(2026, 3, 15) : wdt.Termin = wdt.Wyst : wdt.Zdnia = wdt.Wyst : wdt.Otrzymano = wdt.Wyst
        wdt.Kurs = 4 : wdt.Waluta = "EUR"
        wdt.Nowy()
        Dim poz As New Fakturka.cPozycja(baza)
        poz.NrDok = baza.Wartosc("max(id)", "dok", "") : poz.Nazwa = "Usługa WDT" : poz.Jm = "szt" : poz.Ilosc = 1
        poz.Netto_waluta = 100 : poz.Brutto_waluta = 123 : poz.Netto = 400 : poz.Brutto = 492 : poz.Vatw = 0.23D : poz.NazwaVat = "23%"
        poz.Nowy(0, 0, 0)
        Dim kwdt As New Fakturka.cDok(baza)
        kwdt.Nazwa = "KWDT/H/" & Now.Ticks
        kwdt.Typ = Typ(baza, "KWDT")
        kwdt.NazwaK = "Odbiorca WDT"
        kwdt.Wyst = Now.Date : kwdt.Sprz = Now.Date : kwdt.Termin = Now.Date : kwdt.Zdnia = Now.Date : kwdt.Otrzymano = Now.Date
        kwdt.Skorygowany = CLng(baza.Wartosc("max(id)", "dok", ""))
        kwdt.Kurs = 4 : kwdt.Waluta = "EUR"
        kwdt.Brutto = -404 : kwdt.Zaplacono = -200
        kwdt.Nowy()
        Dim html As New Fakturka.cHtml(baza, CLng(baza.Wartosc("max(id)", "dok", "")), glo)
        Dim plik As String = IO.Path.Combine(IO.Path.GetTempPath(), "ObslugaTests" & Now.Ticks & ".html")
        ' The file dialog Drukuj opens is answered with plik, as a user types it.
        Dim zegar As Timer = Okna.WybierzPlik(Function() Wspolne.Pole(Of SaveFileDialog)(html, "Zapis"), plik)
        Komunikaty(Sub() html.Drukuj())
        zegar.Stop()
        Dim tekst As String = IO.File.ReadAllText(plik)
        Assert.Contains("sto jeden EUR zero", tekst)
        Assert.Contains("(czterysta cztery złote", tekst)
        Assert.Contains("Pozostało do zwrotu: 51,00 EUR (204,00 zł)", tekst)
        Assert.Matches(">23%</td>\s*<td[^>]*>-92,00</td>\s*<td[^>]*>-123,00</td>", tekst)
        baza.zamknijBaze()
    End Sub

End Class
