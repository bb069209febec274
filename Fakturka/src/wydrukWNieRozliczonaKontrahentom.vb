' Builds a FastReport listing of each contractor's unpaid sales balance, optionally limited by a
' date range and by a contractor name fragment, and shows it in a preview or sends it to a
' printer. The constructor stores the filters and loads the report layout. Podglad and Drukuj then
' apply page settings, create a fresh DataSet, fill header parameters through Naglowek and the
' data table through oblicz, and only then register the data and prepare the report. oblicz must
' run after the DataSet exists because it adds its table to it.
Imports FastReport
Public Class wydrukWNieRozliczonaKontrahentom
    Inherits Fakturka.wydrukPodglad
    ''' <summary>
    ''' Date bounds as text; an empty string means no bound on that side, and oblicz parses
    ''' non-empty values with CDate.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    ''' <summary>
    ''' Replaced with a new DataSet on every Podglad or Drukuj call.
    ''' </summary>
    Friend dataSet As DataSet
    ''' <summary>
    ''' Only the exact value "termin płatności" makes oblicz filter on the termin column; any other
    ''' value filters on wyst.
    ''' </summary>
    Private mKryterium As String
    Private mSzukana As String

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal DataOd As String, ByVal DataDo As String, ByVal Szukana As String, ByVal Kryterium As String)
        InitializeComponent()
        mBaza = baza
        mKryterium = Kryterium
        mSzukana = Szukana
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd

        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' The report layout comes from an embedded resource byte array, wrapped in a stream and
        ' read as text.
        Dim str2 As New System.IO.MemoryStream(My.Resources.wydrukWNieRozliczonaKontrahentom)

        Report1.LoadFromString(ReadAll(str2))
        ' sWartosc and sLp receive the stored widths divided by dzielnik, which enlarges them; for
        ' example 100 becomes about 116.3.
        Dim dzielnik As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / dzielnik)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / dzielnik)
    End Sub
    Private Sub Naglowek()
        Dim tytul, adres As String

        ' Licencja equal to 1 selects the short footer; any other value selects the longer one.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")

        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka" + " - program do wystawiania faktur " + " www.program-do-faktur.example")
        End If
        adres = Firma.Nazwa & Chr(10)
        adres = adres + Firma.Ulica + Chr(10)
        adres = adres + Firma.KodPoczt + " " + Firma.Miejscowosc + Chr(10)
        Dim nip2 As String = ""
        ' The second NIP part and its trailing space are added only when it is non-empty, so no
        ' leading space appears otherwise.
        If Firma.Nip2 <> "" Then
            nip2 = Firma.Nip2 + " "
        End If
        adres = adres + "NIP: " + nip2 + Firma.Nip + Chr(10)

        Report1.SetParameterValue("firma", adres)

        tytul = "Sprzedaż nierozliczona kontrahentów"
        NazwaPliku(tytul)
        Report1.SetParameterValue("zestawienie", tytul)


        ' przedzial is set only when at least one bound is given; with both empty the parameter is
        ' left as it was.
        If oddnia <> "" Or dodnia <> "" Then
            If oddnia <> "" And dodnia = "" Then
                tytul = "Od dnia " + oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                tytul = "Do dnia " + dodnia
            Else
                tytul = "Od dnia " + oddnia + " do " + dodnia
            End If
            Report1.SetParameterValue("przedzial", tytul)
        End If

    End Sub
    Public Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page1 As FastReport.ReportPage = Report1.FindObject("Page1")
        page1.Landscape = Landscape
        ' Margins are divided by 3.9 (39 gives 10) and paper sizes by skala, then rounded. In
        ' landscape, width and height are swapped so the long edge becomes the page width.
        ' szerStrony is the width between margins times 3.78, rounded: 210 with 10 and 10 margins
        ' gives 190 × 3.78 = 718.2, so 718.
        Dim skala As Decimal = 3.93700787D
        Dim szerStrony As Integer
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            page1.PaperHeight = Math.Round(papier.Width / skala)
            page1.PaperWidth = Math.Round(papier.Height / skala)
            szerStrony = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerStrony)
        Else
            page1.PaperWidth = Math.Round(papier.Width / skala)
            page1.PaperHeight = Math.Round(papier.Height / skala)
            szerStrony = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerStrony)
        End If
        ' The preview control is attached here, and Drukuj attaches it as well.
        Report1.Preview = PreviewControl1
        ' A fresh DataSet keeps the "wyniki" table that oblicz adds from clashing with one from an
        ' earlier run.
        dataSet = New DataSet
        Naglowek()
        oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs the same steps as Podglad but prints the prepared report instead of showing it.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page1 As FastReport.ReportPage = Report1.FindObject("Page1")
        page1.Landscape = Landscape
        Dim skala As Decimal = 3.93700787D
        Dim szerStrony As Integer
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            page1.PaperHeight = Math.Round(papier.Width / skala)
            page1.PaperWidth = Math.Round(papier.Height / skala)
            szerStrony = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerStrony)
        Else
            page1.PaperWidth = Math.Round(papier.Width / skala)
            page1.PaperHeight = Math.Round(papier.Height / skala)
            szerStrony = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerStrony)
        End If
        Report1.Preview = PreviewControl1
        dataSet = New DataSet
        Naglowek()
        oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()
        Glo.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Queries the unpaid totals, merges the rows by contractor id, and writes one row per
    ''' contractor into a "wyniki" table in dataSet.
    ''' </summary>
    Sub oblicz()
        Dim Rekord As New cRekord(mBaza)
        Dim wynik As DataTable
        Dim linia As DataRow
        Dim sql As String
        Dim sTerminPlatnosci As String
        Dim sOd, sDo As String
        Dim licznik As Long
        Dim dlugosc As Long
        Dim kolumna As String

        Dim dd As DateTime
        Dim j As Long, jest As Boolean

        Dim dodatek As String
        dodatek = ""
        If mSzukana <> "" Then
            ' Single quotes are doubled so a name containing an apostrophe stays inside the
            ' literal. The * on both sides matches the text anywhere in nazwaK.
            dodatek = " and nazwaK  like '*" + mSzukana.Replace("'", "''") + "*'   "
        End If
        If mKryterium = "termin płatności" Then kolumna = "termin" Else kolumna = "wyst"

        Dim nazwy(0) As String
        Dim indeksy(0) As String
        Dim wartoscBrutto(0) As Decimal
        Dim idKontrahentow(0) As Long, idkontr As Long

        ' Dates are rebuilt as year-month-day without zero padding, so a day 5 stays "5", not
        ' "05".
        If oddnia <> "" Then
            dd = CDate(oddnia)
            sOd = dd.Year & "-" & dd.Month & "-" & dd.Day
        End If

        If dodnia <> "" Then
            dd = CDate(dodnia)
            sDo = dd.Year & "-" & dd.Month & "-" & dd.Day
        End If
        ' Equal bounds use an equality test, two different bounds an inclusive range, and a single
        ' bound >= or <=. With no bounds there is no date filter. Every variant keeps only
        ' zaplacony=0 documents whose type has finanse=1 and rodzaj=0, and sums brutto minus
        ' zaplacono, or brutto alone when zaplacono is null.
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then
                sql = "SELECT     idkontr, nazwaK, indeks,  SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM Dok where zaplacony=0 and   " + kolumna + " =#" + sOd + "# " + dodatek + "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
            Else
                sql = "SELECT     idkontr, nazwaK, indeks,  SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM Dok where zaplacony=0 and  ((" + kolumna + ">=#" + sOd + "#) and (" + kolumna + "<=#" + sDo + "#))" + dodatek + "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
            End If
        Else
            If oddnia <> "" And dodnia = "" Then
                sql = "SELECT     idkontr, nazwaK, indeks,  SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM dok   where zaplacony=0 and  ((" + kolumna + ">=#" + sOd + "#) )" + dodatek + "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
            Else
                If oddnia = "" And dodnia <> "" Then
                    sql = "SELECT     idkontr, nazwaK, indeks, SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM Dok where  zaplacony=0 and ((" + kolumna + "<=#" + sDo + "#))" + dodatek + "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
                Else
                    sql = "SELECT     idkontr, nazwaK, indeks, SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM Dok where zaplacony=0 " + dodatek + "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
                End If
            End If
        End If

        Rekord.otworzRs(sql)

        Rekord.Poczatek()

        ' The first row fills slot 0 of the one-element arrays. With no rows that slot stays empty
        ' and is dropped later by the indeks check.
        If Not Rekord.czyKoniec Then
            idKontrahentow(0) = Rekord.WartoscI("idkontr")
            nazwy(0) = Rekord.Wartosc("Nazwak")
            indeksy(0) = Rekord.Wartosc("Indeks")
            wartoscBrutto(0) = Rekord.WartoscS("brutto2")
            Rekord.Nastepny()
        End If
        ' Grouping also uses nazwaK and indeks, so one idkontr can come back as several rows. This
        ' linear search adds each of them to the first entry for that id, which keeps the first
        ' name and indeks seen.
        Do Until Rekord.czyKoniec
            jest = False
            For j = 1 To indeksy.Length
                If Rekord.WartoscI("idkontr") = idKontrahentow(j - 1) Then
                    wartoscBrutto(j - 1) = wartoscBrutto(j - 1) + Rekord.WartoscS("brutto2")
                    jest = True
                    Exit For
                End If
            Next
            ' When no match is found the For loop ends with j one past the array length, so ReDim
            ' to j - 1 adds exactly one slot. With 3 entries, j ends at 4 and the new entry goes
            ' to index 3.
            If jest = False Then
                ReDim Preserve nazwy(j - 1)
                ReDim Preserve indeksy(j - 1)
                ReDim Preserve idKontrahentow(j - 1)
                ReDim Preserve wartoscBrutto(j - 1)

                nazwy(j - 1) = Rekord.Wartosc("Nazwak")
                indeksy(j - 1) = Rekord.Wartosc("indeks")
                idKontrahentow(j - 1) = Rekord.WartoscI("idkontr")
                wartoscBrutto(j - 1) = Rekord.WartoscS("brutto2")
            End If
            Rekord.Nastepny()
        Loop

        wynik = New DataTable("wyniki")
        dataSet.Tables.Add(wynik)

        wynik.Columns.Add("indeks")
        wynik.Columns.Add("nazwa")
        ' Only brutto is typed as Decimal; indeks and nazwa are untyped columns.
        wynik.Columns.Add("brutto", Type.GetType("System.Decimal"))

        For licznik = 1 To indeksy.Length
            ' Entries with an empty indeks are skipped, including the unfilled seed slot, because
            ' Nothing compares equal to "" in VB. A contractor whose indeks is empty therefore
            ' does not appear, even though its total was summed.
            If indeksy(licznik - 1) <> "" Then
                linia = wynik.NewRow
                linia.Item("Nazwa") = nazwy(licznik - 1)
                linia.Item("indeks") = indeksy(licznik - 1)
                linia.Item("brutto") = wartoscBrutto(licznik - 1)
                wynik.Rows.Add(linia)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Prints the report already prepared in the preview control, without running the query again.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F12
                PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()
        End Select
        ' Modifiers must equal Control alone, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If
    End Sub
End Class
