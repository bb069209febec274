' Builds a FastReport listing of goods turnover per product, optionally limited by a date range
' and a product-name fragment. The constructor loads the report layout from resources and fixes
' the dates and search text for the life of the form. Podglad and Drukuj then set the page
' geometry, fill the header parameters in Naglowek, build a fresh DataSet in oblicz and prepare
' the report for preview or printing. oblicz runs two grouped queries that differ only in the
' document type's rodzaj (0 and 1), merges them by product index and writes one row per product
' with the difference of the two net totals.
Imports FastReport

Public Class wydrukWObrotyTowarow
    ''' <summary>
    ''' Date bounds kept as text. An empty string leaves that side of the range open, and both
    ''' Naglowek and oblicz branch on which of the two are empty.
    ''' </summary>
    Friend oddnia, dodnia As String
    ''' <summary>
    ''' Replaced by a new DataSet on every Podglad or Drukuj run before oblicz adds its "wyniki"
    ''' table. A repeated run therefore never adds a second table of the same name to one set.
    ''' </summary>
    Friend dataSet As DataSet

    ''' <summary>
    ''' Matched case-insensitively anywhere in a product name. Empty means no product filter is
    ''' applied.
    ''' </summary>
    Private mSzukana As String

    ''' <summary>
    ''' Stores the connection, search text and date bounds, and refreshes company data for the
    ''' header. It then loads the layout and scales the column-width parameters.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal DataOd As String, ByVal DataDo As String, ByVal Szukana As String)

        InitializeComponent()
        mBaza = baza
        mSzukana = Szukana
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' The report definition comes from an embedded resource, so no layout file is needed at
        ' run time.
        Dim mInputStream As New IO.MemoryStream(My.Resources.wydrukWObrotyTowarow)
        Report1.LoadFromString(ReadAll(mInputStream))

        ' Each stored column width is divided by this factor, so a value of 100 reaches the report
        ' as about 116.31.
        Dim skala As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / skala)
        Report1.SetParameterValue("sIlosc", mDanePodstawowe.szIlosc / skala)
        Report1.SetParameterValue("sJm", mDanePodstawowe.szJm / skala)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / skala)

    End Sub

    ''' <summary>
    ''' Sets the text parameters shown above and below the data: footer, company block, report title
    ''' and date range.
    ''' </summary>
    Private Sub Naglowek()

        ' A Licencja of exactly 1 gets the short footer. Any other value gets the longer text.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoicing-app.example")
        End If

        Dim wartosc As String
        ' The company block is one parameter whose lines are separated by line feeds.
        wartosc = Firma.Nazwa & Chr(10)

        wartosc = wartosc & Firma.Ulica & Chr(10)
        wartosc = wartosc & Firma.KodPoczt & " " & Firma.Miejscowosc & Chr(10)

        Dim Nip2 As String
        Nip2 = ""
        ' The second tax prefix and its trailing space appear only when that prefix is non-empty.
        ' Otherwise "NIP: " is followed directly by the main number.
        If Not Firma.Nip2 = "" Then Nip2 = Firma.Nip2 & " "
        wartosc = wartosc & "NIP: " & Nip2 & Firma.Nip & Chr(10)

        Report1.SetParameterValue("firma", wartosc)
        wartosc = "Obroty towarów"
        NazwaPliku(wartosc)
        Report1.SetParameterValue("zestawienie", wartosc)

        ' Gives "Od dnia X", "Do dnia Y" or "Od dnia X do Y" depending on which bounds are set.
        ' With neither set, "przedzial" is left as the layout holds it.
        If Not oddnia = "" Or Not dodnia = "" Then
            If oddnia <> "" And dodnia = "" Then
                wartosc = "Od dnia " + oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                wartosc = "Do dnia " + dodnia
            Else : wartosc = "Od dnia " + oddnia + " do " + dodnia
            End If
            Report1.SetParameterValue("przedzial", wartosc)
        End If

    End Sub

    ''' <summary>
    ''' Sets up the page from the printer dialog values, fills and prepares the report, and shows it
    ''' in the embedded preview control.
    ''' </summary>
    Public Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim rp = CType(Report1.FindObject("Page1"), ReportPage)
        rp.Landscape = Landscape
        Dim mn As Decimal = 3.93700787D
        ' Margins are divided by 3.9 before use, so a margin of 100 becomes about 25.64.
        rp.LeftMargin = mar.Left / 3.9
        rp.RightMargin = mar.Right / 3.9
        rp.TopMargin = mar.Top / 3.9
        rp.BottomMargin = mar.Bottom / 3.9
        ' In landscape the paper's width and height are swapped before conversion, so the page
        ' stays wider than it is tall.
        If Landscape = True Then
            rp.PaperHeight = Math.Round(papier.Width / mn)
            rp.PaperWidth = Math.Round(papier.Height / mn)
            ' The usable width is passed to the layout. For example, 827 / 3.93700787 rounds to
            ' 210, and margins of 25.64 each give (210 - 51.28) * 3.78 ≈ 600.
            Dim szer As Integer = Math.Round((rp.PaperWidth - rp.LeftMargin - rp.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            rp.PaperWidth = Math.Round(papier.Width / mn)
            rp.PaperHeight = Math.Round(papier.Height / mn)
            Dim szer As Integer = Math.Round((rp.PaperWidth - rp.LeftMargin - rp.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If

        Report1.Preview = PreviewControl1
        ' The order matters. A new DataSet must exist before oblicz fills it, and both the header
        ' and data must be in place before RegisterData and Prepare.
        dataSet = New DataSet
        Naglowek()
        oblicz()

        Report1.RegisterData(dataSet)

        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Performs the same setup as Podglad, but sends the prepared report straight to the printer
    ''' instead of showing it.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim rp = CType(Report1.FindObject("Page1"), ReportPage)
        rp.Landscape = Landscape
        Dim mn As Decimal = 3.93700787D
        rp.LeftMargin = mar.Left / 3.9
        rp.RightMargin = mar.Right / 3.9
        rp.TopMargin = mar.Top / 3.9
        rp.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            rp.PaperHeight = Math.Round(papier.Width / mn)
            rp.PaperWidth = Math.Round(papier.Height / mn)
            Dim szer As Integer = Math.Round((rp.PaperWidth - rp.LeftMargin - rp.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            rp.PaperWidth = Math.Round(papier.Width / mn)
            rp.PaperHeight = Math.Round(papier.Height / mn)
            Dim szer As Integer = Math.Round((rp.PaperWidth - rp.LeftMargin - rp.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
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
    ''' Reads two grouped result sets, merges them by product index into parallel arrays and writes
    ''' the table "wyniki" into dataSet.
    ''' </summary>
    Sub oblicz()

        Dim Kom As New cRekord(mBaza)

        ' Parallel arrays share one index per product. They start with a single slot, and each new
        ' product grows all seven together.
        Dim Nazwa(0) As String
        Dim Indeks(0) As String
        Dim Jm(0) As String
        Dim Ilosc(0) As Decimal
        Dim Netto(0) As Decimal
        Dim Ilosc2(0) As Decimal
        Dim Netto2(0) As Decimal
        Dim filtrTowar As String = ""
        Dim od As String = Nothing
        Dim [do] As String = Nothing
        ' Doubling apostrophes keeps the search text inside the quoted LIKE pattern. The asterisks
        ' match the text anywhere in the lower-cased product name.
        If mSzukana <> "" Then filtrTowar = " and Dane.idtow in( select id from towar where lcase(nazwa)  like lcase( '*" + mSzukana.Replace("'", "''") + "*'))"
        If oddnia <> "" Then
            Dim aDate As Date
            ' The stored text is converted implicitly to a Date and rewritten as year-month-day
            ' without zero padding, for use between # delimiters in the query.
            aDate = oddnia
            od = aDate.Year & "-" & aDate.Month & "-" & aDate.Day

        End If
        If dodnia <> "" Then
            Dim aDate As Date
            aDate = dodnia
            [do] = aDate.Year & "-" & aDate.Month & "-" & aDate.Day
        End If

        Dim sq As String
        ' Picks one of four date conditions. Equal bounds use an exact match on wyst, and no
        ' bounds drop the date condition entirely. Every variant keeps korekta < 1, fz = 0 and
        ' document types with finanse = 1 and stan = 1.
        If oddnia <> "" And dodnia <> "" Then

            If oddnia = dodnia Then
                sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1) and (Dok.wyst=#" & od + "#)" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0 and stan=1) and dane.fz=0  GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
            Else
                sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1) and ((Dok.wyst>=#" & od + "#) and (Dok.wyst<=#" & [do] + "#))" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0 and stan=1) and dane.fz=0 GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1) and ((dok.wyst>=#" & od + "#) )" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0 and stan=1) and dane.fz=0 GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
        ElseIf oddnia = "" And dodnia <> "" Then
            sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1) and ((dok.wyst<=#" & [do] + "#))" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1 and rodzaj=0 and stan=1) and dane.fz=0 GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
        Else
            sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1)" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0 and stan=1) and dane.fz=0 GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
        End If

        sq += " order by dane.nazwa"
        ' The first query covers document types with rodzaj = 0. Its totals go into Ilosc and
        ' Netto.
        Kom.otworzRs(sq)
        Kom.Poczatek()

        ' The second query repeats the same filters for rodzaj = 1. Its totals go into Ilosc2 and
        ' Netto2.
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then
                sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1) and (Dok.wyst=#" & od + "#)" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1 and rodzaj=1 and stan=1) and dane.fz=0  GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
            Else
                sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1) and ((Dok.wyst>=#" & od + "#) and (Dok.wyst<=#" & [do] + "#))" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1 and rodzaj=1 and stan=1) and dane.fz=0 GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1) and ((dok.wyst>=#" & od + "#) )" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1 and rodzaj=1 and stan=1) and dane.fz=0 GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
        ElseIf oddnia = "" And dodnia <> "" Then
            sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1) and ((dok.wyst<=#" & [do] + "#))" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1 and rodzaj=1 and stan=1) and dane.fz=0  GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
        Else
            sq = ("SELECT Dane.indeks, Dane.nazwa, Dane.jm, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2    FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE(Dok.korekta < 1)" & filtrTowar & "  and dok.typ in (select id from typdok where finanse=1 and rodzaj=1 and stan=1) and dane.fz=0 GROUP BY Dane.indeks, Dane.nazwa, Dane.jm")
        End If
        sq += " order by dane.nazwa"

        Dim mKomZ As New cRekord(mBaza)
        mKomZ.otworzRs(sq)


        Dim i As Long
        Dim znaleziono As Boolean
        ' The first row of the first set fills slot 0. If that set is empty, slot 0 stays Nothing
        ' and is skipped when rows are written.
        If Not Kom.czyKoniec Then
            Nazwa(0) = Kom.Wartosc("Nazwa")
            Indeks(0) = Kom.Wartosc("Indeks")
            Jm(0) = Kom.Wartosc("jm")
            Ilosc(0) = Kom.WartoscS("Ilosc2")
            Netto(0) = Kom.WartoscS("Netto2")
            Kom.Nastepny()
        End If
        While Not Kom.czyKoniec
            znaleziono = False

            ' The queries group by index, name and unit together, so one index can arrive in
            ' several rows. Those rows are summed into the same slot here.
            For i = 1 To Indeks.Length
                If Kom.Wartosc("Indeks") = Indeks(i - 1) Then

                    Ilosc(i - 1) += Kom.WartoscS("Ilosc2")
                    Netto(i - 1) += Kom.WartoscS("Netto2")
                    znaleziono = True
                    Exit For
                End If

            Next
            ' When no match is found, the loop ends with i = Length + 1, so the arrays grow by
            ' one. For example, a length of 3 gives i = 4, upper bound 3, and the new product is
            ' written at index 3.
            If znaleziono = False Then
                ReDim Preserve Nazwa(i - 1)
                ReDim Preserve Indeks(i - 1)
                ReDim Preserve Jm(i - 1)
                ReDim Preserve Ilosc(i - 1)
                ReDim Preserve Netto(i - 1)
                ReDim Preserve Ilosc2(i - 1)
                ReDim Preserve Netto2(i - 1)
                Nazwa(i - 1) = Kom.Wartosc("Nazwa")

                Indeks(i - 1) = Kom.Wartosc("Indeks")
                Jm(i - 1) = Kom.Wartosc("jm")
                Ilosc(i - 1) = Kom.WartoscS("Ilosc2")
                Netto(i - 1) = Kom.WartoscS("Netto2")

            End If
            Kom.Nastepny()
        End While

        ' Rows of the second set are merged the same way. A product found only here keeps zero in
        ' Ilosc and Netto, because ReDim Preserve fills new Decimal elements with zero.
        While Not mKomZ.czyKoniec
            znaleziono = False

            For i = 1 To Indeks.Length
                If mKomZ.Wartosc("Indeks") = Indeks(i - 1) Then
                    Ilosc2(i - 1) += mKomZ.WartoscS("Ilosc2")
                    Netto2(i - 1) += mKomZ.WartoscS("Netto2")
                    znaleziono = True
                    Exit For
                End If

            Next
            If znaleziono = False Then
                ReDim Preserve Nazwa(i - 1)
                ReDim Preserve Indeks(i - 1)
                ReDim Preserve Jm(i - 1)
                ReDim Preserve Ilosc(i - 1)
                ReDim Preserve Netto(i - 1)
                ReDim Preserve Ilosc2(i - 1)
                ReDim Preserve Netto2(i - 1)
                Nazwa(i - 1) = mKomZ.Wartosc("Nazwa")

                Indeks(i - 1) = mKomZ.Wartosc("Indeks")
                Jm(i - 1) = mKomZ.Wartosc("jm")
                Ilosc2(i - 1) = mKomZ.WartoscS("Ilosc2")
                Netto2(i - 1) = mKomZ.WartoscS("Netto2")

            End If
            mKomZ.Nastepny()
        End While

        Dim table As DataTable
        table = New DataTable("wyniki")
        dataSet.Tables.Add(table)

        table.Columns.Add("indeks")
        table.Columns.Add("nazwa")
        table.Columns.Add("jm")
        table.Columns.Add("ilosc", Type.GetType("System.Decimal"))
        table.Columns.Add("ilosc2", Type.GetType("System.Decimal"))
        table.Columns.Add("Netto", Type.GetType("System.Decimal"))
        table.Columns.Add("nettoz", Type.GetType("System.Decimal"))
        table.Columns.Add("zysk", Type.GetType("System.Decimal"))
        Dim row As DataRow

        For i = 1 To Indeks.Length
            ' Slots whose index is Nothing or empty are left out. Visual Basic treats Nothing = ""
            ' as true, so an unused slot 0 never becomes a row.
            If Not Indeks(i - 1) = "" Then
                row = table.NewRow()
                row("Nazwa") = Nazwa(i - 1)
                row("Ilosc") = Ilosc(i - 1)
                row("Ilosc2") = Ilosc2(i - 1)
                row("jm") = Jm(i - 1)
                row("indeks") = Indeks(i - 1)
                row("Netto") = Netto(i - 1)
                row("nettoz") = Netto2(i - 1)
                ' Zysk is the first set's net minus the second's. For example, 1000 - 700 gives
                ' 300, and the result can be negative.
                row("zysk") = Netto(i - 1) - Netto2(i - 1)
                table.Rows.Add(row)
            End If
        Next
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        ' Prints the report already prepared in the preview control. It does not rebuild the data.
        PreviewControl1.Print()
    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode

            ' F12 prints the previewed report and F9 calls zapiszPDF.
            Case Keys.F12 : PreviewControl1.Print()
            Case Keys.F9 : zapiszPDF()
        End Select

        ' Printing is triggered only when Control is the sole modifier held with P.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then PreviewControl1.Print()

    End Sub
End Class
