' Builds a VAT register report from database documents and shows it in a FastReport preview or
' sends it to the printer. When Rodz is 0 the report is titled as a sales register; any other
' value gives the purchase title. The constructor loads the report template and the company data.
' Podglad and Drukuj set up the page, create a fresh DataSet, and call Naglowek for the header
' parameters and then oblicz to fill the table. oblicz first finds the distinct VAT rates used by
' the chosen documents and assigns them to at most eight rate columns. It then adds one row per
' document with its per-rate amounts and its totals.
Imports System.IO

Public Class wydrukRejestrSprzedazy
    Inherits wydrukPodglad
    Friend oddnia As String
    Friend dodnia As String
    Friend dataSet As DataSet
    ''' <summary>
    ''' Rate names by slot, starting at index 1 and filled in descending vatw order. A document's
    ''' VAT lines are matched to a column by comparing against these names.
    ''' </summary>
    Private tnVat(10) As String
    Private twVat(10) As Decimal
    ''' <summary>
    ''' Per-rate sums indexed by slot and by document position i. The second dimension is grown with
    ''' ReDim Preserve as each document is reached.
    ''' </summary>
    Private tNetto(10, 0) As Decimal
    Private tVat(10, 0) As Decimal
    Private tBrutto(10, 0) As Decimal
    ''' <summary>
    ''' Register kind from the constructor. It selects the typdok rodzaj, the title, and whether the
    ''' nazwa column shows nrdokdos (only when it is 1).
    ''' </summary>
    Private Rodz As Long

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal rodzaj As Long, ByVal DataOd As String, ByVal DataDo As String)
        InitializeComponent()
        mBaza = baza
        Rodz = rodzaj

        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        Firma = New cFirma(mBaza)
        ' Refreshed here so that Naglowek, run later from Podglad or Drukuj, reads the current
        ' company name, address and NIP.
        Firma.Odswierz()
        Dim s As New MemoryStream(My.Resources.wydrukRejstrSprzedazy)
        Report1.LoadFromString(ReadAll(s))

        ' Both width settings are divided by wsp before they reach the template parameters sLp and
        ' sWartosc.
        Dim wsp As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / wsp)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / wsp)
    End Sub

    Private Sub Naglowek()
        ' A Licencja of 1 selects the short footer; any other value selects the longer footer
        ' text.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoicing-app.example")
        End If

        'dane firmy
        Dim n As String
        ' Company block for the "firma" parameter, with lines separated by Chr(10): name, street,
        ' postcode with town, then NIP. When Nip2 is present it goes in front of Nip, separated by
        ' a space.
        n = Firma.Nazwa & Chr(10)
        n = n + Firma.Ulica + "" + Chr(10)

        n = n + Firma.KodPoczt + " " + Firma.Miejscowosc + "" + Chr(10)

        Dim nip As String = ""
        If Firma.Nip2 <> "" Then
            nip = Firma.Nip2 + " "
        End If

        n = n + "NIP: " + nip + Firma.Nip + "" + Chr(10)
        Report1.SetParameterValue("firma", n)

        Dim tyt As String

        If Rodz = 0 Then
            tyt = "Rejestr sprzedaży VAT"
        Else
            tyt = "Rejestr zakupów VAT"
        End If

        NazwaPliku(tyt)
        'Tytul
        Report1.SetParameterValue("zestawienie", tyt)

        'przedzialy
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
    ''' Order matters: the page is set up first, then a new DataSet is created, because oblicz adds
    ''' its table to it. Naglowek and oblicz run before RegisterData and Prepare, so every parameter
    ''' is set before the report is built.
    ''' </summary>
    Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor

        Report1.PrintSettings.Printer = PrinterName

        Dim tmpPage As FastReport.ReportPage
        tmpPage = Report1.FindObject("Page1")
        tmpPage.Landscape = Landscape

        Dim mn As Decimal = 0.00393700787D

        ' Each margin value is divided by 3.9, so a margin of 39 becomes 10 on the report page.
        tmpPage.LeftMargin = mar.Left / 3.9
        tmpPage.RightMargin = mar.Right / 3.9
        tmpPage.TopMargin = mar.Top / 3.9
        tmpPage.BottomMargin = mar.Bottom / 3.9
        ' In landscape, the paper's Width and Height are swapped into PaperHeight and PaperWidth.
        ' sSzerokoscStrony always comes from the resulting PaperWidth minus both margins, times
        ' 3.78 and rounded: 210 minus 10 and 10 gives 190 × 3.78 = 718.2, so 718.
        If Landscape = True Then
            tmpPage.PaperHeight = System.Convert.ToSingle(Math.Round(papier.Width / mn))
            tmpPage.PaperWidth = System.Convert.ToSingle(Math.Round(papier.Height / mn))
            Dim s As Integer
            s = Math.Round((tmpPage.PaperWidth - tmpPage.LeftMargin - tmpPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", s)
        Else
            tmpPage.PaperWidth = System.Convert.ToSingle(Math.Round(papier.Width / mn))
            tmpPage.PaperHeight = System.Convert.ToSingle(Math.Round(papier.Height / mn))
            Dim s As Integer
            s = Math.Round((tmpPage.PaperWidth - tmpPage.LeftMargin - tmpPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", s)
        End If

        Report1.Preview = PreviewControl1


        dataSet = New DataSet
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()

        Glo.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same setup and report build as Podglad, then the prepared report is also sent to the printer
    ''' named in PrintSettings.
    ''' </summary>
    Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor

        Report1.PrintSettings.Printer = PrinterName

        Dim tmpPage As FastReport.ReportPage
        tmpPage = Report1.FindObject("Page1")
        tmpPage.Landscape = Landscape

        Dim mn As Decimal = 0.00393700787D

        tmpPage.LeftMargin = mar.Left / 3.9
        tmpPage.RightMargin = mar.Right / 3.9
        tmpPage.TopMargin = mar.Top / 3.9
        tmpPage.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            tmpPage.PaperHeight = System.Convert.ToSingle(Math.Round(papier.Width / mn))
            tmpPage.PaperWidth = System.Convert.ToSingle(Math.Round(papier.Height / mn))
            Dim s As Integer
            s = Math.Round((tmpPage.PaperWidth - tmpPage.LeftMargin - tmpPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", s)
        Else
            tmpPage.PaperWidth = System.Convert.ToSingle(Math.Round(papier.Width / mn))
            tmpPage.PaperHeight = System.Convert.ToSingle(Math.Round(papier.Height / mn))
            Dim s As Integer
            s = Math.Round((tmpPage.PaperWidth - tmpPage.LeftMargin - tmpPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", s)
        End If

        Report1.Preview = PreviewControl1


        dataSet = New DataSet
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        PreviewControl1.Print()

        Glo.Cursor = Cursors.Default
    End Sub

    Sub oblicz()

        Dim rdok As New cRekord(mBaza)
        Dim skp2 As New cRekord(mBaza)
        Dim skp As cRekord
        Dim tabTyp As String

        ' Subquery for the document types that go into the register. Both branches produce rodzaj
        ' equal to Rodz.
        If Rodz = 0 Then
            tabTyp = "select id from typdok where rejestr=1 and rodzaj=0"
        Else
            tabTyp = "select id from typdok where rejestr=1 and rodzaj=" & Rodz & ""
        End If

        Dim dataODS As String
        Dim dataDOS As String
        Dim d As Date
        ' CDate parses the bound with the current culture, and the parts are rejoined as
        ' year-month-day without zero padding, for example 2015-3-5. The result is placed between
        ' # signs in the SQL.
        If oddnia <> "" Then
            d = CDate(oddnia)
            dataODS = CStr(d.Year) & "-" & CStr(d.Month) & "-" & CStr(d.Day)
        End If
        If dodnia <> "" Then
            d = CDate(dodnia)
            dataDOS = CStr(d.Year) & "-" & CStr(d.Month) & "-" & CStr(d.Day)
        End If

        Dim Daty As String = ""
        Dim Daty2 As String = ""

        ' Daty filters on the issue date wyst and Daty2 on the sale date sprz. Equal bounds give
        ' an equality test, one bound gives a one-sided test, and no bounds leave both strings
        ' empty, so no date filter is applied.
        If oddnia <> "" And dodnia <> "" Then

            If oddnia = dodnia Then
                Daty = " and  (wyst=" & "#" & dataODS & "#)  "
                Daty2 = " and  (sprz=" & "#" & dataODS & "#)  "
            Else
                Daty = " and  ((wyst>=" & "#" & dataODS & "#) and (wyst<=#" & dataDOS & "#)) "
                Daty2 = " and  ((sprz>=" & "#" & dataODS & "#) and (sprz<=#" & dataDOS & "#)) "
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            Daty = " and ((wyst>=" & "#" & dataODS & "#) ) "
            Daty2 = " and ((sprz>=" & "#" & dataODS & "#) ) "
        ElseIf oddnia = "" And dodnia <> "" Then
            Daty = " and  ((wyst<=#" & dataDOS & "#)) "
            Daty2 = " and  ((sprz<=#" & dataDOS & "#)) "
        End If


        Dim s As String

        ' Documents with sprz before 2014-01-01 are always filtered by wyst. Later documents are
        ' filtered by wyst when mc is true and by sprz when mc is false. The date range therefore
        ' applies to a different column depending on sprz and mc.
        s = "SELECT * FROM  Dok  where   dok.typ in (" & tabTyp & ") and ((sprz<#2014-01-01# " & Daty & " ) or (sprz>=#2014-01-01# and mc= true " & Daty & " ) or (sprz>=#2014-01-01# and mc=false " & Daty2 & " ) )"

        s = s & "  ORDER BY wyst , nr;"

        rdok.otworzRs(s)
        rdok.Poczatek()
        Dim tabela As New DataTable("wyniki")

        ' Clears all eight header parameters, so rate slots that stay unused show empty headers
        ' instead of values left from an earlier run.
        Report1.SetParameterValue("NazwaVat1", "")
        Report1.SetParameterValue("NazwaVat2", "")
        Report1.SetParameterValue("NazwaVat3", "")
        Report1.SetParameterValue("NazwaVat4", "")
        Report1.SetParameterValue("NazwaVat5", "")
        Report1.SetParameterValue("NazwaVat6", "")
        Report1.SetParameterValue("NazwaVat7", "")
        Report1.SetParameterValue("NazwaVat8", "")


        dataSet.Tables.Add(tabela)

        Dim column As DataColumn = tabela.Columns.Add("nazwaK")
        column.Caption = "Kontrahent"
        tabela.Columns.Add("nazwa")
        tabela.Columns.Add("adres")
        tabela.Columns.Add("wyst")
        tabela.Columns.Add("sprz")
        tabela.Columns.Add("Netto", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat", System.Type.GetType("System.Decimal"))

        ' Netto1/vat1 through Netto8/vat8 match the rate slots 1 to 8 in tnVat. Netto, vat and
        ' brutto hold the document totals.
        tabela.Columns.Add("Netto1", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat1", System.Type.GetType("System.Decimal"))

        tabela.Columns.Add("Netto2", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat2", System.Type.GetType("System.Decimal"))

        tabela.Columns.Add("Netto3", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat3", System.Type.GetType("System.Decimal"))

        tabela.Columns.Add("Netto4", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat4", System.Type.GetType("System.Decimal"))

        tabela.Columns.Add("Netto5", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat5", System.Type.GetType("System.Decimal"))

        tabela.Columns.Add("Netto6", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat6", System.Type.GetType("System.Decimal"))

        tabela.Columns.Add("Netto7", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat7", System.Type.GetType("System.Decimal"))

        tabela.Columns.Add("Netto8", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat8", System.Type.GetType("System.Decimal"))

        tabela.Columns.Add("brutto", System.Type.GetType("System.Decimal"))
        Dim i As Integer
        Dim lp As Integer
        ' ReDim resets the sums to a single document column each time oblicz runs.
        ReDim Me.tNetto(10, 0)
        ReDim Me.tVat(10, 0)
        ReDim Me.tBrutto(10, 0)
        For lp = 1 To 8
            tNetto(lp, 0) = 0
            tVat(lp, 0) = 0
            tBrutto(lp, 0) = 0
        Next

        Dim tekstid As String
        Dim lvat As Integer = 0
        skp = New cRekord(mBaza)
        ' Collects every matched document id as ",7,9" and so on. Starting the list at -1 keeps
        ' the IN clause valid when no documents match: (-1) with none, (-1,7,9) with two.
        Do While Not rdok.czyKoniec
            tekstid = tekstid + "," + CStr(rdok.WartoscI("id"))
            rdok.Nastepny()
        Loop
        ' Grouping by name and rate gives one row per distinct rate. Ordering by vatw descending
        ' puts the highest rate in slot 1.
        s = "select vatnazwa,vatw from vat where iddok in (-1" & tekstid & ") group by vatnazwa,vatw order by vatw desc  "
        skp.otworzRs(s)
        Dim i2 As Integer = 1
        Do While Not skp.czyKoniec
            lvat = lvat + 1
            Select Case lvat
                Case 1
                    ' Header text stacks "Stawka", the rate name, "netto" and "vat" on separate
                    ' lines. Only slots 1 to 8 get a header.
                    Report1.SetParameterValue("NazwaVat1", "Stawka" + Chr(10) + skp.Wartosc("vatnazwa") + Chr(10) + "netto" + Chr(10) + "vat")
                Case 2
                    Report1.SetParameterValue("NazwaVat2", "Stawka" + Chr(10) + skp.Wartosc("vatnazwa") + Chr(10) + "netto" + Chr(10) + "vat")
                Case 3
                    Report1.SetParameterValue("NazwaVat3", "Stawka" + Chr(10) + skp.Wartosc("vatnazwa") + Chr(10) + "netto" + Chr(10) + "vat")
                Case 4
                    Report1.SetParameterValue("NazwaVat4", "Stawka" + Chr(10) + skp.Wartosc("vatnazwa") + Chr(10) + "netto" + Chr(10) + "vat")
                Case 5
                    Report1.SetParameterValue("NazwaVat5", "Stawka" + Chr(10) + skp.Wartosc("vatnazwa") + Chr(10) + "netto" + Chr(10) + "vat")
                Case 6
                    Report1.SetParameterValue("NazwaVat6", "Stawka" + Chr(10) + skp.Wartosc("vatnazwa") + Chr(10) + "netto" + Chr(10) + "vat")
                Case 7
                    Report1.SetParameterValue("NazwaVat7", "Stawka" + Chr(10) + skp.Wartosc("vatnazwa") + Chr(10) + "netto" + Chr(10) + "vat")
                Case 8
                    Report1.SetParameterValue("NazwaVat8", "Stawka" + Chr(10) + skp.Wartosc("vatnazwa") + Chr(10) + "netto" + Chr(10) + "vat")
            End Select
            tnVat(i2) = skp.Wartosc("vatnazwa")
            twVat(i2) = skp.WartoscS("vatw")
            skp.Nastepny()
            i2 = i2 + 1
        Loop

        ' Rewinds the documents read by the id loop. With no documents the method returns here,
        ' leaving the empty "wyniki" table in the DataSet.
        rdok.Poczatek()
        If rdok.czyKoniec Then Exit Sub

        Dim row As DataRow
        Dim nw As Integer

        ' i is the document position used as the second index of tNetto, tVat and tBrutto. It is
        ' advanced once per document before that document's sums are written.
        i = i + 1

        For nw = 1 To 8
            If tnVat(nw) <> "" Then
                ReDim Preserve Me.tNetto(10, i)
                ReDim Preserve Me.tVat(10, i)
                ReDim Preserve Me.tBrutto(10, i)
            End If
        Next

        row = tabela.NewRow()

        row("wyst") = rdok.WartoscD("wyst").ToShortDateString

        ' Contractor text is the name followed by " NIP: " and " Pesel: " parts, each added only
        ' when the field is non-empty. A name ABC with NIP 123 and no PESEL gives "ABC NIP: 123".
        row("Nazwak") = rdok.Wartosc("Nazwak") & "" & IIf(rdok.Wartosc("nip") <> "", " NIP: " & rdok.Wartosc("nip"), "") & IIf(rdok.Wartosc("pesel") <> "", " Pesel: " & rdok.Wartosc("pesel"), "")
        Dim ul As String = ""
        ' When AutomatycznieUL is on, "ul. " is prefixed unless the first three characters,
        ' compared in lower case, are ul., os., pl. or al. "Długa 5" becomes "ul. Długa 5", while
        ' "Al. Róż" stays unchanged.
        If mDanePodstawowe.AutomatycznieUL = False Then
            ul = rdok.Wartosc("ulica")
        Else
            Dim w As String = LCase(Mid(rdok.Wartosc("ulica"), 1, 3))

            If w = "ul." Then
                ul = rdok.Wartosc("ulica")
            ElseIf w = "os." Then
                ul = rdok.Wartosc("ulica")
            ElseIf w = "pl." Then
                ul = rdok.Wartosc("ulica")
            ElseIf w = "al." Then
                ul = rdok.Wartosc("ulica")
            Else
                ul = "ul. " & rdok.Wartosc("ulica")
            End If
        End If

        row("adres") = ul & ", " & rdok.Wartosc("kod") & " " & rdok.Wartosc("miasto")
        If Rodz = 1 Then
            row("nazwa") = rdok.Wartosc("nrdokdos")
        Else
            row("nazwa") = rdok.Wartosc("nazwa")
        End If

        s = "select * from vat where iddok=" & rdok.WartoscI("id")
        skp.otworzRs(s)
        Dim vt As Decimal = 0


        ' Every VAT line of the document is added to the slot whose name matches, and the cell is
        ' rewritten with the running sum. Two lines of the same rate with netto 100 and 50
        ' therefore end as 150 in that slot's Netto column.
        Do While Not skp.czyKoniec

            For nw = 1 To 8
                If tnVat(nw) = skp.Wartosc("vatnazwa") Then
                    tNetto(nw, i) = tNetto(nw, i) + skp.WartoscS("netto")
                    tVat(nw, i) = tVat(nw, i) + skp.WartoscS("vat")
                    tBrutto(nw, i) = tBrutto(nw, i) + skp.WartoscS("brutto")
                    row("Netto" & nw) = tNetto(nw, i)
                    row("Vat" & nw) = tVat(nw, i)
                End If
            Next
            skp.Nastepny()
        Loop

        ' For a document with marza above 0, the row shows margin amounts: Netto is Netto minus
        ' Netto_zakup, and brutto is brutto minus brutto_zakup. For example, 100 and 60 give 40,
        ' and 123 and 80 give 43.
        If rdok.WartoscS("marza") > 0 Then
            ' For a document that points at another through skorygowany, the purchase amounts of
            ' the referenced document are added back. Netto 10, own Netto_zakup 60 and referenced
            ' Netto_zakup 50 give 10 − 60 + 50 = 0. Vat is then brutto minus Netto.
            If rdok.WartoscI("skorygowany") > 0 Then
                skp2.otworzRs("select brutto,Netto, Netto_zakup,brutto_zakup from dok where id = " & rdok.WartoscI("skorygowany"))
                row("Netto") = -rdok.WartoscS("Netto_zakup") + skp2.WartoscS("Netto_zakup") + rdok.WartoscS("Netto")
                row("brutto") = rdok.WartoscS("brutto") - rdok.WartoscS("brutto_zakup") + skp2.WartoscS("brutto_zakup")
                row("Vat") = row("brutto") - row("Netto")
            Else
                row("Netto") = rdok.WartoscS("Netto") - rdok.WartoscS("Netto_zakup")
                row("brutto") = rdok.WartoscS("brutto") - rdok.WartoscS("brutto_zakup")
                row("Vat") = row("brutto") - rdok.WartoscS("brutto_zakup") - (row("Netto") - rdok.WartoscS("Netto_zakup"))
            End If
        Else
            row("Netto") = rdok.WartoscS("Netto")
            row("Vat") = rdok.WartoscS("vat")
            row("brutto") = rdok.WartoscS("brutto")
        End If

        ' When mc is false, sprz is shown as stored. Otherwise it is shown as the month name and
        ' year, formatted with the current culture.
        row("sprz") = IIf(rdok.WartoscB("mc") = False, rdok.Wartosc("sprz"), rdok.WartoscD("sprz").ToString("MMMM yyyy"))

        tabela.Rows.Add(row)

        rdok.Nastepny()


        ' Remaining documents go through the same steps as the first row: grow the sum arrays for
        ' the new i, build the contractor, address and rate cells, then compute the totals.
        Do While Not rdok.czyKoniec()
            i = i + 1
            For nw = 1 To 8
                If tnVat(nw) <> "" Then
                    ReDim Preserve Me.tNetto(10, i)
                    ReDim Preserve Me.tVat(10, i)
                    ReDim Preserve Me.tBrutto(10, i)
                End If
            Next
            Dim row2 As DataRow
            row2 = tabela.NewRow()
            row2("Nazwak") = rdok.Wartosc("Nazwak") & "" & IIf(rdok.Wartosc("nip") <> "", " NIP: " & rdok.Wartosc("nip"), "") & IIf(rdok.Wartosc("pesel") <> "", " Pesel: " & rdok.Wartosc("pesel"), "")
            Dim ul2 As String
            If mDanePodstawowe.AutomatycznieUL = False Then
                ul2 = rdok.Wartosc("ulica")
            Else
                Dim w As String = LCase(Mid(rdok.Wartosc("ulica"), 1, 3))
                If w = "ul." Then
                    ul2 = rdok.Wartosc("ulica")
                ElseIf w = "os." Then
                    ul2 = rdok.Wartosc("ulica")
                ElseIf w = "pl." Then
                    ul2 = rdok.Wartosc("ulica")
                ElseIf w = "al." Then
                    ul2 = rdok.Wartosc("ulica")
                Else
                    ul2 = "ul. " & rdok.Wartosc("ulica")
                End If
            End If

            row2("adres") = ul2 & ", " & rdok.Wartosc("kod") & " " & rdok.Wartosc("miasto")
            row2("wyst") = rdok.WartoscD("wyst").ToShortDateString
            s = "select * from vat where iddok=" & rdok.WartoscI("id")
            skp.otworzRs(s)
            vt = 0

            Do While Not skp.czyKoniec

                For nw = 1 To 8
                    If tnVat(nw) = skp.Wartosc("vatnazwa") Then
                        tNetto(nw, i) = tNetto(nw, i) + skp.WartoscS("netto")
                        tVat(nw, i) = tVat(nw, i) + skp.WartoscS("vat")
                        tBrutto(nw, i) = tBrutto(nw, i) + skp.WartoscS("brutto")
                        row2("Netto" & nw) = tNetto(nw, i)
                        row2("Vat" & nw) = tVat(nw, i)
                    End If
                Next
                skp.Nastepny()
            Loop
            If Rodz = 1 Then
                row2("nazwa") = rdok.Wartosc("nrdokdos")
            Else
                row2("nazwa") = rdok.Wartosc("nazwa")
            End If

            row2("sprz") = IIf(rdok.WartoscB("mc") = False, rdok.Wartosc("sprz"), rdok.WartoscD("sprz").ToString("MMMM yyyy"))

            ' Same margin and correction arithmetic as for the first row, written into row2.
            If rdok.WartoscS("marza") > 0 Then
                If rdok.WartoscI("skorygowany") > 0 Then
                    skp2.otworzRs("select brutto,Netto, Netto_zakup,brutto_zakup from dok where id = " & rdok.WartoscI("skorygowany"))

                    row2("Netto") = -rdok.WartoscS("Netto_zakup") + skp2.WartoscS("Netto_zakup") + rdok.WartoscS("Netto")
                    row2("brutto") = rdok.WartoscS("brutto") - rdok.WartoscS("brutto_zakup") + skp2.WartoscS("brutto_zakup")
                    row2("Vat") = row2("brutto") - row2("Netto")
                Else
                    row2("Netto") = rdok.WartoscS("Netto") - rdok.WartoscS("Netto_zakup")
                    row2("brutto") = rdok.WartoscS("brutto") - rdok.WartoscS("brutto_zakup")
                    row2("Vat") = row2("brutto") - rdok.WartoscS("brutto_zakup") - (row2("Netto") - rdok.WartoscS("Netto_zakup"))
                End If
            Else
                row2("Netto") = rdok.WartoscS("Netto")
                row2("Vat") = rdok.WartoscS("Vat")
                row2("brutto") = rdok.WartoscS("brutto")
            End If

            tabela.Rows.Add(row2)


            rdok.Nastepny()
        Loop
    End Sub

    ''' <summary>
    ''' Prints whatever the preview currently holds, so a report must already have been prepared by
    ''' Podglad or Drukuj.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 and Ctrl+P print the previewed report, and F9 calls zapiszPDF. Ctrl+P fires only when
    ''' Control is the sole modifier, because Modifiers must equal Keys.Control exactly.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F12
                PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()
        End Select

        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If
    End Sub
End Class
