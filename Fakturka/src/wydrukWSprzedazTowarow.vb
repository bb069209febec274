' Builds a printable summary of goods and services sold (or purchased) over an optional date
' range, with one row per product index giving quantity, net, VAT and gross totals. The
' constructor loads the report layout and company data. Podglad and Drukuj then set the page
' geometry, call Naglowek to fill the header parameters and oblicz to query the database into a
' "wyniki" table, register that table with the report and prepare it. Podglad shows the result in
' the preview control and Drukuj sends it to the printer. Key handlers on the window reprint it or
' export it.
Imports FastReport
Imports System.Drawing.Printing
Imports FastReport.Preview

Public Class wydrukWSprzedazTowarow
    Inherits wydrukPodglad

    Friend oddnia, dodnia As String
    Friend dataSet As DataSet
    Dim NettoR, VatR, BruttoR As Decimal
    Dim Rodz As Long
    Dim mSzukana As String
    Dim towary As Boolean
    Dim uslugi As Boolean
    ''' <summary>
    ''' Stores the settings that Naglowek and oblicz read later. Rodz 0 selects a sales summary, and
    ''' any other value is used as the typdok.rodzaj of the documents to sum. Dates are kept as text
    ''' and may be empty, which leaves that end of the range open.
    ''' </summary>
    Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal rodzaj As Long, ByVal tow As Boolean, ByVal usl As Boolean, ByVal DataOd As String, ByVal DataDo As String, ByVal Szukana As String)

        InitializeComponent()
        Me.mBaza = baza
        Rodz = rodzaj
        Me.mSzukana = Szukana
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        uslugi = usl
        towary = tow

        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' The layout comes from an embedded resource, so the template must contain Page1 and every
        ' parameter set in this class.
        Dim mMemoryStream As IO.MemoryStream = New System.IO.MemoryStream(My.Resources.wydrukWSprzedazTowarow)
        Report1.LoadFromString(ReadAll(mMemoryStream))
        ' Column-width parameters are taken from the stored base settings and scaled by a fixed
        ' divisor. CDec throws if a setting is not numeric.
        Report1.SetParameterValue("sWartosc", CDec(mDanePodstawowe.szWartosc) / 0.85978835978836D)
        Report1.SetParameterValue("sIlosc", CDec(mDanePodstawowe.szIlosc) / 0.85978835978836D)
        Report1.SetParameterValue("sJm", CDec(mDanePodstawowe.szJm) / 0.85978835978836D)
        Report1.SetParameterValue("sLp", CDec(mDanePodstawowe.szLp) / 0.85978835978836D)
    End Sub

    ''' <summary>
    ''' Fills the footer, company block, title and date-range parameters. The footer text depends
    ''' only on whether Licencja equals 1.
    ''' </summary>
    Private Sub Naglowek()

        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoice-app.example")
        End If

        Dim tekst As String
        tekst = Me.Firma.Nazwa & vbLf
        tekst = tekst & Me.Firma.Ulica & vbLf
        tekst = tekst + Me.Firma.KodPoczt & " " + Me.Firma.Miejscowosc + vbLf

        ' When Nip2 is present it is printed before the main NIP, separated by a single space,
        ' giving "NIP: <Nip2> <Nip>".
        Dim nip2 = ""
        If Me.Firma.Nip2 <> "" Then
            nip2 = Me.Firma.Nip2 + " "
        End If
        tekst = tekst + "NIP: " + nip2 + Me.Firma.Nip + vbLf
        Report1.SetParameterValue("firma", tekst)

        ' For sales, the title names goods, services or both (joined by " i"), following the
        ' flags. Any other Rodz gives a fixed purchase title. The same title is passed to
        ' NazwaPliku.
        If Rodz = 0 Then
            tekst = "Sprzedaż "
            If Me.towary Then
                tekst = tekst & " towarów"
            End If
            If Me.towary AndAlso Me.uslugi Then
                tekst = tekst & " i"
            End If
            If Me.uslugi Then
                tekst = tekst + " usług"
            End If
        Else
            tekst = "Zakup towarów"
        End If
        NazwaPliku(tekst)
        Report1.SetParameterValue("zestawienie", tekst)
        ' przedzial is set only when at least one bound is given. With a single bound the text
        ' names just that side.
        If (Me.oddnia <> "" = True Or Me.dodnia <> "" = True) Then


            If Me.oddnia <> "" = True And Me.dodnia <> "" = False Then
                tekst = "Od dnia " + Me.oddnia
            ElseIf Me.oddnia <> "" = False And Me.dodnia <> "" = True Then
                tekst = "Do dnia " + Me.dodnia
            Else
                tekst = "Od dnia " + Me.oddnia + " do " + Me.dodnia

            End If
            Report1.SetParameterValue("przedzial", tekst)
        End If




    End Sub

    ''' <summary>
    ''' Margins are divided by 3.9 and paper sizes by mnoznik, then rounded. In landscape the
    ''' PaperSize width becomes the page height and the height becomes the width. sSzerokoscStrony
    ''' is the width left between the margins, multiplied by 3.78 and rounded.
    ''' </summary>
    Public Sub Podglad(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)
        Glo.Cursor = Cursors.WaitCursor

        Report1.PrintSettings.Printer = PrinterName
        Dim mPage As ReportPage
        mPage = CType(Report1.FindObject("Page1"), ReportPage)
        mPage.Landscape = Landscape
        Dim mnoznik As Decimal = 3.93700787D
        mPage.LeftMargin = mar.Left / 3.9
        mPage.RightMargin = mar.Right / 3.9
        mPage.TopMargin = mar.Top / 3.9
        mPage.BottomMargin = mar.Bottom / 3.9
        Dim szerstrony As Integer

        If Landscape Then
            mPage.PaperHeight = Math.Round(papier.Width / mnoznik)
            mPage.PaperWidth = Math.Round(papier.Height / mnoznik)
            szerstrony = Math.Round((mPage.PaperWidth - mPage.LeftMargin - mPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerstrony)
        Else

            mPage.PaperWidth = Math.Round(papier.Width / mnoznik)
            mPage.PaperHeight = Math.Round(papier.Height / mnoznik)
            szerstrony = Math.Round((mPage.PaperWidth - mPage.LeftMargin - mPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerstrony)
        End If


        Report1.Preview = PreviewControl1
        ' A new DataSet is created on every run because oblicz adds a table named "wyniki", and
        ' adding a second table with that name to the same DataSet would throw. Naglowek and
        ' oblicz must run before RegisterData so the table exists when the report binds to it.
        dataSet = New System.Data.DataSet

        Naglowek()
        oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()

        Glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Performs the same setup as Podglad but prints the prepared report straight to PrinterName
    ''' instead of showing it.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)
        Glo.Cursor = Cursors.WaitCursor

        Report1.PrintSettings.Printer = PrinterName
        Dim mPage As ReportPage
        mPage = CType(Report1.FindObject("Page1"), ReportPage)
        mPage.Landscape = Landscape
        Dim mnoznik As Decimal = 3.93700787D
        mPage.LeftMargin = mar.Left / 3.9
        mPage.RightMargin = mar.Right / 3.9
        mPage.TopMargin = mar.Top / 3.9
        mPage.BottomMargin = mar.Bottom / 3.9
        Dim szerstrony As Integer

        If Landscape Then
            mPage.PaperHeight = Math.Round(papier.Width / mnoznik)
            mPage.PaperWidth = Math.Round(papier.Height / mnoznik)
            szerstrony = Math.Round((mPage.PaperWidth - mPage.LeftMargin - mPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerstrony)
        Else

            mPage.PaperWidth = Math.Round(papier.Width / mnoznik)
            mPage.PaperHeight = Math.Round(papier.Height / mnoznik)
            szerstrony = Math.Round((mPage.PaperWidth - mPage.LeftMargin - mPage.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerstrony)
        End If


        Report1.Preview = PreviewControl1
        dataSet = New System.Data.DataSet

        Naglowek()
        oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()

        Glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Builds a SQL query from the stored settings and reads the grouped sums. It then merges rows
    ''' that share an index and writes one DataTable row per index into dataSet.
    ''' </summary>
    Public Sub oblicz()
        Dim cnt2 As Long
        Dim data1 As Date
        Dim reks As cRekord
        reks = New cRekord(mBaza)

        Dim dataod, datado As String

        dataod = ""
        datado = ""
        Dim filtr As String
        filtr = ""
        ' Matches the search text as a case-insensitive substring of towar.nazwa. Single quotes in
        ' the text are doubled so they stay inside the literal.
        If mSzukana <> "" Then
            filtr = " and Dane.idtow in( select id from towar where lcase(nazwa)  like lcase( '*" & Replace(mSzukana, "'", "''") & "*'))"
        End If
        NettoR = 0
        VatR = 0
        BruttoR = 0
        Dim sql2, sql2k As String
        If oddnia <> "" Then

            data1 = CDate(oddnia)
            ' Dates become #year-month-day# literals without zero padding, so day 5 of month 3
            ' ends in "-3-5#".
            dataod = "#" + CStr(data1.Year) + "-" + CStr(data1.Month) + "-" + CStr(data1.Day) + "#"

        End If
        If dodnia <> "" Then
            data1 = CDate(dodnia)
            datado = "#" + CStr(data1.Year) + "-" + CStr(data1.Month) + "-" + CStr(data1.Day) + "#"
        End If
        Dim sqltowary As String = ""
        Dim sqltowary2 As String = ""
        ' For sales, only document types with finanse=1, rodzaj=0 and stan=1 are counted. The
        ' towar join and its rodzaj condition are added only when exactly one flag is set: towary
        ' alone gives '0' and uslugi alone gives '1'. With both flags or neither, the join is left
        ' out.
        If Rodz = 0 Then
            sql2k = "select id from typdok where finanse=1  and rodzaj=0  and stan=1"
            If Me.towary AndAlso Me.uslugi Then
                sqltowary = ""
                sqltowary2 = ""
            Else
                If Me.towary Then
                    sqltowary = " and towar.rodzaj='0' "
                    sqltowary2 = " inner join towar on towar.id=dane.idtow "
                End If
                If Me.uslugi Then
                    sqltowary = " and towar.rodzaj='1' "
                    sqltowary2 = " inner join towar on towar.id=dane.idtow "
                End If
            End If

        Else

            sql2k = "select id from typdok where stan=1 and rodzaj=" & Rodz & ""

        End If
        Dim gdzdatatext As String = ""
        ' Equal bounds use an equality test. A missing bound leaves that side open, and with no
        ' bounds no date condition is added.
        If (Me.oddnia <> "" = True And Me.dodnia <> "" = True) Then
            If Me.oddnia = Me.dodnia Then
                gdzdatatext = " and (dok.wyst=" + dataod + ") "
            Else
                gdzdatatext = " and ((dok.wyst>=" + dataod + ") and (dok.wyst<=" + datado + ")) "
            End If


        ElseIf Me.oddnia <> "" = True And Me.dodnia <> "" = False Then
            gdzdatatext = " and ((dok.wyst>=" + dataod + ") ) "
        ElseIf Me.oddnia <> "" = False And Me.dodnia <> "" = True Then
            gdzdatatext = " and ((dok.wyst<=" + datado + ")) "
        End If

        ' Each line is left-joined to the line its korekta field points to and inner-joined to its
        ' document. Only documents with korekta below 1 and lines with fz=0 are summed, grouped by
        ' indeks, nazwa and jm.
        sql2 = "SELECT dane.indeks, dane.nazwa, dane.jm, " _
        & " SUM(dane.ilosc)  AS ilosc2 ,SUM(dane2.ilosc) as ilosc2k,sum(dane.ilosc_old) as ilosc_oldk, SUM(dane.netto) AS netto2," _
    & "SUM(dane2.netto) AS netto2k, " _
        & " SUM(dane.vatw * dane.netto) AS vat , SUM(dane2.vatw * dane2.netto) AS vatk, SUM(dane.brutto) AS brutto2 ," _
        & "SUM(dane2.brutto)  AS brutto2k " _
        & " FROM ((" _
        & " dane left join dane as dane2 on dane2.id=dane.korekta" _
        & ") INNER JOIN " _
        & " dok ON dane.nrdok = dok.id) " + sqltowary2 + "  WHERE(dok.korekta < 1) " + sqltowary + gdzdatatext + filtr


        sql2 = sql2 & "  and dok.typ in (" + sql2k + ")  and dane.fz=0 GROUP BY dane.indeks, dane.nazwa, dane.jm"
        sql2 = sql2 & " order by dane.nazwa"




        reks.otworzRs(sql2)
        Dim tWyniki As New DataTable("wyniki")
        dataSet.Tables.Add(tWyniki)


        tWyniki.Columns.Add("indeks")
        tWyniki.Columns.Add("nazwa")
        tWyniki.Columns.Add("jm")
        tWyniki.Columns.Add("ilosc", Type.GetType("System.Decimal"))
        tWyniki.Columns.Add("Netto", Type.GetType("System.Decimal"))
        tWyniki.Columns.Add("vat", Type.GetType("System.Decimal"))
        tWyniki.Columns.Add("brutto", Type.GetType("System.Decimal"))


        ' The parallel arrays start with one empty slot. If the query returns no rows, that slot
        ' stays empty and is skipped at the end, so the table ends up empty.
        Dim nazwa(0) As String
        Dim indeks(0) As String
        Dim jm(0) As String
        Dim nettos(0) As Decimal
        Dim vats(0) As Decimal
        Dim brutto(0) As Decimal
        Dim ilosc1(0) As Decimal


        If Not reks.czyKoniec Then
            nazwa(0) = reks.Wartosc("Nazwa")
            indeks(0) = reks.Wartosc("Indeks")
            jm(0) = reks.Wartosc("Jm")
            ilosc1(0) = reks.WartoscS("Ilosc2")

            nettos(0) = reks.WartoscS("Netto2")
            ' VAT and gross are rounded to two decimals per group through Format before they are
            ' stored or summed. Net is kept unrounded.
            vats(0) = Format(reks.WartoscS("vat"), "0.00")
            brutto(0) = Format(reks.WartoscS("brutto2"), "0.00")

            reks.Nastepny()

            ' Rows with the same indeks but a different nazwa or jm arrive from the query as
            ' separate groups, and this loop merges them, keeping the first name and unit. For
            ' example, two groups for indeks "A" with Netto2 of 10 and 5.5 become one entry with
            ' 15.5.
            Do Until reks.czyKoniec
                Dim szuk As Boolean
                szuk = False
                For cnt2 = 1 To indeks.Length
                    If reks.Wartosc("Indeks") = indeks(cnt2 - 1) Then

                        ilosc1(cnt2 - 1) = ilosc1(cnt2 - 1) + reks.WartoscS("Ilosc2")
                        nettos(cnt2 - 1) = nettos(cnt2 - 1) + reks.WartoscS("Netto2")
                        vats(cnt2 - 1) = vats(cnt2 - 1) + Format(reks.WartoscS("vat"), "0.00")
                        brutto(cnt2 - 1) = brutto(cnt2 - 1) + Format(reks.WartoscS("brutto2"), "0.00")
                        szuk = True
                        Exit For
                    End If
                Next
                ' After a full pass with no match, cnt2 equals indeks.Length + 1, so ReDim to cnt2
                ' - 1 grows each array by one slot and the new entry goes into that last slot. For
                ' example, at length 1 the loop ends with cnt2 = 2, the arrays get upper bound 1,
                ' and the data goes to index 1.
                If szuk = False Then
                    ReDim Preserve nazwa(cnt2 - 1)
                    ReDim Preserve indeks(cnt2 - 1)
                    ReDim Preserve jm(cnt2 - 1)
                    ReDim Preserve ilosc1(cnt2 - 1)

                    ReDim Preserve nettos(cnt2 - 1)
                    ReDim Preserve vats(cnt2 - 1)
                    ReDim Preserve brutto(cnt2 - 1)
                    nazwa(cnt2 - 1) = reks.Wartosc("Nazwa")
                    indeks(cnt2 - 1) = reks.Wartosc("Indeks")
                    jm(cnt2 - 1) = reks.Wartosc("Jm")
                    ilosc1(cnt2 - 1) = reks.WartoscS("Ilosc2")
                    nettos(cnt2 - 1) = reks.WartoscS("Netto2")
                    vats(cnt2 - 1) = Format(reks.WartoscS("vat"), "0.00")
                    brutto(cnt2 - 1) = Format(reks.WartoscS("brutto2"), "0.00")
                End If

                reks.Nastepny()
            Loop
        End If
        Dim cnt As Long
        For cnt = 1 To indeks.Length
            ' Entries with an empty indeks are left out, which also drops the unused initial slot.
            If indeks(cnt - 1) <> "" Then
                Dim trows As DataRow
                trows = tWyniki.NewRow()

                trows("Nazwa") = nazwa(cnt - 1)
                trows("Ilosc") = ilosc1(cnt - 1)
                trows("jm") = jm(cnt - 1)
                trows("indeks") = indeks(cnt - 1)
                trows("Netto") = nettos(cnt - 1)
                trows("Vat") = vats(cnt - 1)
                trows("brutto") = brutto(cnt - 1)
                tWyniki.Rows.Add(trows)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Prints whatever the preview control currently shows.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 and Ctrl+P print the preview, and F9 saves it through zapiszPDF. Ctrl+P fires only when
    ''' Control is the sole modifier held.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown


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
