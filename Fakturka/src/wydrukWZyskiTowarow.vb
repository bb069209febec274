' Builds a FastReport listing, per item, the net sales value against its cost at the latest
' recorded price, for an optional date range and name filter. The constructor loads the report
' layout from a resource and scales the column-width parameters. Podglad and Drukuj then apply
' printer, paper and margins, create a fresh DataSet, fill the header parameters in Naglowek, and
' let oblicz query the database and add a single "wyniki" table before the DataSet is registered
' and the report prepared. The date bounds and search text are fixed in the constructor and reused
' on every run.
Imports FastReport
Imports PoleTekstowe

Public Class wydrukWZyskiTowarow
    Inherits wydrukPodglad
    ''' <summary>
    ''' Date bounds as the caller passed them. An empty string leaves that side of the range open; a
    ''' non-empty one is converted to Date in oblicz, which throws if the text is not a date.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    ''' <summary>
    ''' oblicz adds its result table to this, so Podglad and Drukuj assign a new DataSet before each
    ''' call; otherwise a second run would add a duplicate "wyniki" table.
    ''' </summary>
    Friend dataSet As DataSet

    ''' <summary>
    ''' Item-name search text. Empty means no name filter; otherwise single quotes are doubled
    ''' before it is placed inside the SQL literal.
    ''' </summary>
    Dim mSzukana As String
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal DataOd As String, ByVal DataDo As String, ByVal Szukana As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mBaza = baza
        mSzukana = Szukana
        Glo = gl

        dodnia = DataDo
        oddnia = DataOd

        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        Dim stream As New System.IO.MemoryStream(My.Resources.wydrukWZyskiTowarow)
        Report1.LoadFromString(ReadAll(stream))

        ' Every stored column width is divided by the same factor before reaching the report, so
        ' all width parameters grow by one common ratio.
        Dim wsp As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / wsp)
        Report1.SetParameterValue("sIlosc", mDanePodstawowe.szIlosc / wsp)
        Report1.SetParameterValue("sJm", mDanePodstawowe.szJm / wsp)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / wsp)
    End Sub
    Private Sub Naglowek()


        ' A Licencja value of 1 selects the shorter footer; any other value gets the longer one.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoice-app.example")
        End If

        Dim Gfirma As String
        ' The company block has one line each for name, street, postcode with town, and tax
        ' number. A non-empty Nip2 is placed before Nip with a separating space.
        Gfirma = Firma.Nazwa & vbLf
        Gfirma = Gfirma & Firma.Ulica & vbLf
        Gfirma = Gfirma & Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf
        Dim nip2txt As String
        nip2txt = ""
        If Firma.Nip2 <> "" Then
            nip2txt = Firma.Nip2 & " "
        End If
        Gfirma = Gfirma & "NIP: " & nip2txt & Firma.Nip & vbLf
        Report1.SetParameterValue("firma", Gfirma)
        Dim tyt As String = "Zyski towarów wg ostaniej ceny zakupu "
        ' The title goes through NazwaPliku before it becomes the "zestawienie" parameter.
        NazwaPliku(tyt)
        Report1.SetParameterValue("zestawienie", tyt)

        ' The "przedzial" text is set only when at least one bound exists: "Od dnia" for a start
        ' only, "Do dnia" for an end only, and both dates otherwise.
        If oddnia <> "" Or dodnia <> "" Then
            If oddnia <> "" And dodnia = "" Then
                tyt = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                tyt = "Do dnia " & dodnia
            Else
                tyt = "Od dnia " & oddnia & " do " & dodnia
            End If


            Report1.SetParameterValue("przedzial", tyt)
        End If
    End Sub

    ''' <summary>
    ''' Shows the report in the embedded preview. It shares all of its setup with Drukuj and differs
    ''' only in calling ShowPrepared instead of Print.
    ''' </summary>
    Public Overloads Sub Podglad(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName


        Dim page1 As ReportPage = DirectCast(Report1.FindObject("Page1"), ReportPage)
        page1.Landscape = Landscape
        ' Paper sizes are divided by cfcm and rounded, while margins are divided by 3.9. For
        ' example, a width of 827 with left and right margins of 100 gives 210, about 25.64 per
        ' margin, and a page-width parameter of round((210 − 51.28) × 3.78) = 600.
        Dim cfcm As Decimal = 3.93700787D
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9
        ' In landscape the paper's width and height are swapped before being assigned, so the
        ' width parameter is computed from the longer side.
        If Landscape = True Then
            page1.PaperHeight = Math.Round(papier.Width / cfcm)
            page1.PaperWidth = Math.Round(papier.Height / cfcm)
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            page1.PaperWidth = Math.Round(papier.Width / cfcm)
            page1.PaperHeight = Math.Round(papier.Height / cfcm)
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If

        Report1.Preview = PreviewControl1
        ' The order matters: oblicz fills the new DataSet, and only then is it registered and the
        ' report prepared.
        dataSet = New DataSet
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Prints straight to the chosen printer with the same page setup and data preparation as
    ''' Podglad.
    ''' </summary>
    Public Overloads Sub Drukuj(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page1 As ReportPage = DirectCast(Report1.FindObject("Page1"), ReportPage)
        page1.Landscape = Landscape
        Dim cfcm As Decimal = 3.93700787D
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            page1.PaperHeight = Math.Round(papier.Width / cfcm)
            page1.PaperWidth = Math.Round(papier.Height / cfcm)
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            page1.PaperWidth = Math.Round(papier.Width / cfcm)
            page1.PaperHeight = Math.Round(papier.Height / cfcm)
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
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
    ''' Sums sold quantity and net value per item, looks up each item's latest cena, and writes one
    ''' row per distinct indeks to the "wyniki" table.
    ''' </summary>
    Public Sub oblicz()
        Dim rs As New cRekord(mBaza)
        Dim tbl As System.Data.DataTable


        Dim nazwa(0) As String
        Dim indeks(0) As String
        Dim jm(0) As String

        Dim ilosc(0), netto(0), zysk(0), nettoz(0) As Decimal
        Dim sql, od, dod As String
        Dim g As Long

        Dim war As String = ""
        'dla szablonu
        If mSzukana <> "" Then
            war = " and Dane.idtow in( select id from towar where lcase(nazwa) " & _
               " like lcase( '*" & Replace(mSzukana, "'", "''") & "*'))"
        End If
        ' Dates are formatted as year-month-day without zero padding, for example 2024-3-5, inside
        ' # delimiters.
        If oddnia <> "" Then
            Dim m As Date = oddnia
            od = m.Year & "-" & m.Month & "-" & m.Day
        End If
        If dodnia <> "" Then
            Dim m As Date = dodnia
            dod = m.Year & "-" & m.Month & "-" & m.Day
        End If
        Dim daty As String
        ' When both bounds are equal, the filter uses an exact match on Dok.wyst instead of a
        ' range.
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then

                daty = " and (Dok.wyst=#" & od & "#)"
            Else
                daty = "  and ((Dok.wyst>=#" & od & "#) and (Dok.wyst<=#" & dod & "#))"
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            daty = " and ((dok.wyst>=#" & od & "#) )"
        ElseIf oddnia = "" And dodnia <> "" Then
            daty = " and ((dok.wyst<=#" & dod & "#))"

        Else
            daty = ""
        End If

        ' Counts only lines on documents with korekta below 1, of types with finanse=1, rodzaj=0
        ' and stan=1, and with fz=0. Rows are grouped by idtow together with indeks, nazwa and jm.
        sql = "SELECT Dane.indeks, Dane.nazwa, Dane.jm,dane.idtow, SUM(Dane.ilosc) AS ilosc2, SUM(Dane.netto) AS netto2 " & _
           "   FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE (Dok.korekta < 1)  " & _
           daty & " " & war & _
           "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0 and stan=1)  and dane.fz=0" & _
           " GROUP BY dane.idtow, Dane.indeks, Dane.nazwa, Dane.jm"
        sql = sql & " order by dane.nazwa"
        ' Without an end date, the price lookup is capped at today. This runs after the main query
        ' is built, so the sales filter stays open-ended.
        If dodnia = "" Then
            Dim m As Date = Now()
            dod = m.Year & "-" & m.Month & "-" & m.Day
        End If

        rs.otworzRs(sql)
        rs.Poczatek()
        ' The first record fills slot 0, which the arrays already have; later records either merge
        ' into an existing slot or append a new one.
        If Not rs.czyKoniec() Then
            nazwa(0) = rs.Wartosc("Nazwa")
            indeks(0) = rs.Wartosc("Indeks")
            jm(0) = rs.Wartosc("jm")
            ilosc(0) = rs.WartoscS("Ilosc2")
            netto(0) = rs.WartoscS("Netto2")

            ' Takes cena from the newest line (highest Dane.id) on rodzaj=1 documents dated up to
            ' dod. If there is none, nettoz stays 0 and the whole net value counts as profit.
            sql = "SELECT  Dane.cena  " & _
                "FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE (Dok.wyst<=#" & dod & "#)" & _
                "  and dok.typ in (select id from typdok where finanse=1 and rodzaj=1 and stan=1) " & _
                " and dane.idtow=" & rs.WartoscS("idtow") & " and dane.fz=0  "
            sql = sql & " order by Dane.id desc  "

            Dim rs1 As New cRekord(mBaza)
            rs1.otworzRs(sql)
            If Not rs1.czyKoniec Then
                nettoz(0) = rs1.WartoscS("cena")
            End If
            rs.Nastepny()
        End If
        While Not rs.czyKoniec()
            Dim jest As Boolean = False
            ' Rows sharing an indeks are merged, and the first row's name, unit and price are
            ' kept. If no match is found, the loop ends with g = Length + 1, so g − 1 is the next
            ' free slot; with 3 entries, g ends at 4 and slot 3 is created.
            For g = 1 To indeks.Length
                If rs.Wartosc("Indeks") = indeks(g - 1) Then
                    ilosc(g - 1) += rs.WartoscS("Ilosc2")
                    netto(g - 1) += rs.WartoscS("Netto2")
                    jest = True
                    Exit For
                End If
            Next
            If Not jest Then
                ReDim Preserve nazwa(g - 1)
                ReDim Preserve indeks(g - 1)
                ReDim Preserve jm(g - 1)
                ReDim Preserve ilosc(g - 1)
                ReDim Preserve netto(g - 1)
                ReDim Preserve zysk(g - 1)
                ReDim Preserve nettoz(g - 1)
                nazwa(g - 1) = rs.Wartosc("Nazwa")
                indeks(g - 1) = rs.Wartosc("Indeks")
                jm(g - 1) = rs.Wartosc("jm")
                ilosc(g - 1) = rs.WartoscS("Ilosc2")
                netto(g - 1) = rs.WartoscS("Netto2")

                sql = "SELECT  Dane.cena    " & _
                    "FROM  Dane  INNER JOIN Dok ON Dane.nrdok = Dok.id WHERE (Dok.wyst<=#" & dod & "#)" & _
                    "  and dok.typ in (select id from typdok where finanse=1 and rodzaj=1 and stan=1) " & _
                    " and dane.idtow=" & rs.WartoscS("idtow") & " and dane.fz=0  "
                sql = sql & " order by Dane.id desc  "

                Dim rs2 As New cRekord(mBaza)
                rs2.otworzRs(sql)
                If Not rs2.czyKoniec Then
                    nettoz(g - 1) = rs2.WartoscS("cena")
                End If
            End If
            rs.Nastepny()
        End While

        tbl = New System.Data.DataTable("wyniki")
        dataSet.Tables.Add(tbl)
        tbl.Columns.Add("indeks")
        tbl.Columns.Add("nazwa")
        tbl.Columns.Add("jm")
        tbl.Columns.Add("ilosc", Type.GetType("System.Decimal"))
        tbl.Columns.Add("Netto", Type.GetType("System.Decimal"))
        tbl.Columns.Add("nettoz", Type.GetType("System.Decimal"))
        tbl.Columns.Add("zysk", Type.GetType("System.Decimal"))
        ' Slots with an empty or unset indeks are skipped. This includes slot 0 when the query
        ' returned nothing, because Nothing compares equal to "".
        For g = 1 To indeks.Length
            If indeks(g - 1) <> "" Then
                Dim dr As DataRow = tbl.NewRow()
                dr("Nazwa") = nazwa(g - 1)
                dr("Ilosc") = ilosc(g - 1)
                dr("jm") = jm(g - 1)
                dr("indeks") = indeks(g - 1)
                dr("Netto") = netto(g - 1)
                ' Cost is the latest price times the summed quantity, and profit is net value
                ' minus that cost. For example, a net value of 500 with 10 units at a price of 30
                ' gives a cost of 300 and a profit of 200.
                dr("nettoz") = nettoz(g - 1) * ilosc(g - 1)
                dr("zysk") = netto(g - 1) - nettoz(g - 1) * ilosc(g - 1)
                tbl.Rows.Add(dr)
            End If
        Next
    End Sub


    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.PreviewControl1.Print()
    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F12 prints from the preview control and F9 calls zapiszPDF.
        Select Case e.KeyCode

            Case Keys.F12
                Me.PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()

        End Select
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And (e.Modifiers = Keys.Control) Then
            Me.PreviewControl1.Print()
        End If
    End Sub

End Class
