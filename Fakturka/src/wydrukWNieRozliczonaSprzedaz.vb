''' <summary>
''' Lists the documents whose zaplacony flag is 0 as a FastReport report: sales when the kind is 0,
''' purchases otherwise, optionally limited to a date range on the issue or payment-due date. The
''' constructor stores the kind, the criterion and the date strings, then loads the layout from an
''' embedded resource. Podglad and Drukuj apply the same page setup. Each then calls Naglowek to
''' fill the header parameters and oblicz to query the database into a fresh DataSet, and registers
''' and prepares the report before showing or printing it. F12 and Ctrl+P print the preview, and F9
''' calls zapiszPDF.
''' </summary>
Public Class wydrukWNieRozliczonaSprzedaz
    Inherits wydrukPodglad

    ''' <summary>
    ''' Date strings from the caller, where an empty string leaves that side of the range open.
    ''' Non-empty values must convert to Date in oblicz.
    ''' </summary>
    Friend oddnia, dodnia As String
    Friend dataSet As System.Data.DataSet

    Private NettoR, VatR, BruttoR As Decimal
    ''' <summary>
    ''' Kind 0 selects rodzaj 0 and the sales title. Any other value goes straight into the typdok
    ''' query and gets the purchases title, and kind 1 also shows nrdokdos instead of nazwa.
    ''' </summary>
    Private Rodz As Long
    ''' <summary>
    ''' Only the exact text "termin płatności" filters on the termin column; any other value filters
    ''' on wyst.
    ''' </summary>
    Private mKryterium As String


    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal rodzaj As Long, ByVal Kryterium As String, ByVal DataOd As String, ByVal DataDo As String)

        ' To wywołanie jest wymagane przez projektanta.
        InitializeComponent()
        ' Dodaj wszelkie instrukcje inicjalizacji po wywołaniu metody InitializeComponent().
        mBaza = baza
        Rodz = rodzaj
        mKryterium = Kryterium
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' The layout is read from the embedded resource, so each new instance starts from the same
        ' template.
        Dim st As New System.IO.MemoryStream(My.Resources.wydrukWNieRozliczonaSprzedaz)

        Report1.LoadFromString(ReadAll(st))

        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / 0.85978835978836D)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / 0.85978835978836D)
    End Sub


    Private Sub Naglowek()
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoicing-app.example")
        End If

        Dim st As String
        st = Firma.Nazwa & vbLf
        st = st & Firma.Ulica & vbLf
        st = st & Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf

        Dim fi As String = ""
        ' A non-empty Nip2 is placed before the NIP with one trailing space; otherwise nothing is
        ' added.
        If Firma.Nip2 <> "" Then fi = Firma.Nip2 & " "

        st = st & "NIP: " & fi & Firma.Nip & vbLf

        Report1.SetParameterValue("firma", st)


        If Rodz = 0 Then
            st = "Sprzedaż nierozliczona"
        Else
            st = "Zakupy nierozliczone"
        End If

        NazwaPliku(st)

        Report1.SetParameterValue("zestawienie", st)


        ' The przedzial parameter is set only when at least one bound exists; with neither it
        ' keeps what the layout holds.
        If oddnia <> "" Or dodnia <> "" Then
            If oddnia <> "" And dodnia = "" Then
                st = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                st = "Do dnia " & dodnia
            Else
                st = "Od dnia " & oddnia & " do " & dodnia
            End If

            Report1.SetParameterValue("przedzial", st)
        End If


    End Sub

    Public Sub Podglad(ByVal mar As Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Drawing.Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor

        Report1.PrintSettings.Printer = PrinterName

        Dim page As FastReport.ReportPage = Report1.FindObject("Page1")

        page.Landscape = Landscape
        Dim mm As Decimal = 3.93700787D
        ' Margins are divided by 3.9, so a margin of 100 becomes about 25.64.
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            ' Landscape swaps the sides, so the paper's width becomes the page height. A width of
            ' 827 gives 827 / 3.93700787 ≈ 210.06, rounded to 210.
            page.PaperHeight = Math.Round(papier.Width / mm)
            page.PaperWidth = Math.Round(papier.Height / mm)

            ' With width 210 and margins of 25.64 each, (210 - 51.28) * 3.78 ≈ 599.96, which the
            ' Integer conversion rounds to 600 for sSzerokoscStrony.
            Dim szer As Integer = (page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            page.PaperWidth = Math.Round(papier.Width / mm)
            page.PaperHeight = Math.Round(papier.Height / mm)

            Dim szer As Integer = (page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If

        Report1.Preview = PreviewControl1

        ' A new DataSet is needed on every call because oblicz adds a table named wyniki, and
        ' adding a second table of that name to the same set would throw.
        dataSet = New DataSet

        ' Naglowek and oblicz must run before RegisterData and Prepare so that the parameters and
        ' the wyniki table exist when the report is built.
        Naglowek()
        oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()

        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same setup as Podglad, but the prepared report goes to the printer instead of the preview
    ''' control.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Drawing.Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor

        Report1.PrintSettings.Printer = PrinterName

        Dim page As FastReport.ReportPage = Report1.FindObject("Page1")

        page.Landscape = Landscape

        Dim mm As Decimal = 3.93700787D
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            page.PaperHeight = Math.Round(papier.Width / mm)
            page.PaperWidth = Math.Round(papier.Height / mm)

            Dim szer As Integer = (page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            page.PaperWidth = Math.Round(papier.Width / mm)
            page.PaperHeight = Math.Round(papier.Height / mm)

            Dim szer As Integer = (page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78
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
    ''' Reads every matching document into the wyniki table of dataSet, so the caller must create
    ''' dataSet first. Each call adds a new table rather than clearing an old one.
    ''' </summary>
    Public Sub oblicz()

        NettoR = 0
        VatR = 0
        BruttoR = 0

        Dim Rs2 As New cRekord(mBaza)

        Dim stSQL As String
        Dim kategoriaD As String

        Dim OddbVal, DodbVal As String
        If mKryterium = "termin płatności" Then
            kategoriaD = "termin"
        Else
            kategoriaD = "wyst"
        End If
        If oddnia <> "" Then
            ' The string converts to Date using the current culture and throws if it can't be
            ' read. It is then written as unpadded year-month-day inside Access-style #...#
            ' literals.
            Dim data As Date = oddnia
            OddbVal = data.Year & "-" & data.Month & "-" & data.Day
        End If

        If dodnia <> "" Then
            Dim data As Date = dodnia
            DodbVal = data.Year & "-" & data.Month & "-" & data.Day
        End If


        Dim stT As String
        If Rodz = 0 Then
            ' The subquery picks document types flagged finanse=1 of the chosen kind; both
            ' branches end up comparing rodzaj with Rodz.
            stT = "select id from typdok where finanse=1  and rodzaj=0"
        Else
            stT = "select id from typdok where finanse=1 and rodzaj=" & Rodz & ""
        End If

        ' Equal bounds become a single equality test on that day. Otherwise each present bound
        ' adds a >= or <= test, and with neither bound only the zaplacony and type filters apply.
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then
                ' brutto2 is what remains after zaplacono: brutto 100 with zaplacono 30 gives 70,
                ' and a null zaplacono gives the full 100.
                stSQL = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) as brutto2 FROM  Dok  where zaplacony=0 and (" & kategoriaD & "=#" & OddbVal & "#)  and dok.typ in (" & stT & ")  ORDER BY wyst , nr ;"
            Else
                stSQL = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) as brutto2 FROM  Dok  where zaplacony=0 and ((" & kategoriaD & ">=#" & OddbVal & "#) and (" & kategoriaD & "<=#" & DodbVal & "#))  and dok.typ in (" & stT & ")  ORDER BY wyst, nr ;"

            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            stSQL = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono])as brutto2 FROM  Dok  where zaplacony=0 and ((" & kategoriaD & ">=#" & OddbVal & "#) )   and dok.typ in (" & stT & ") ORDER BY wyst , nr ;"

        ElseIf oddnia = "" And dodnia <> "" Then
            stSQL = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono])as brutto2 FROM  Dok  where zaplacony=0 and ((" & kategoriaD & "<=#" & DodbVal & "#))   and dok.typ in (" & stT & ") ORDER BY wyst , nr ;"

        Else
            stSQL = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono])as brutto2 FROM  Dok where zaplacony=0  and dok.typ in (" & stT & ")  ORDER BY wyst, nr;"
        End If
        Rs2.otworzRs(stSQL)
        Rs2.Poczatek()


        ' Columns hold text except the two Decimal amounts, and dates are stored as short-date
        ' strings in the current culture.
        Dim dt As DataTable = New DataTable("wyniki")
        dataSet.Tables.Add(dt)

        Dim zn As DataColumn = dt.Columns.Add("nazwaK")
        zn.Caption = "Kontrahent"

        dt.Columns.Add("nazwa")
        dt.Columns.Add("wyst")
        dt.Columns.Add("termin")
        dt.Columns.Add("brutto", System.Type.GetType("System.Decimal"))
        dt.Columns.Add("brutto2", System.Type.GetType("System.Decimal"))


        ' The first record is added before the loop with the same fields as the rest; an empty
        ' result leaves the table without rows.
        If Rs2.czyKoniec = False Then
            Dim row1 As DataRow
            row1 = dt.NewRow
            row1("wyst") = Rs2.WartoscD("wyst").ToShortDateString
            ' DataRow lookup by name falls back to a case-insensitive match, so Nazwak reaches the
            ' nazwaK column.
            row1("Nazwak") = Rs2.Wartosc("Nazwak")
            If Rodz = 1 Then
                row1("nazwa") = Rs2.Wartosc("nrdokdos")
            Else
                row1("nazwa") = Rs2.Wartosc("nazwa")
            End If

            row1("termin") = Rs2.WartoscD("termin").ToShortDateString
            row1("brutto") = Rs2.WartoscS("brutto")
            row1("brutto2") = Rs2.WartoscS("brutto2")
            dt.Rows.Add(row1)
            Rs2.Nastepny()
        End If

        While Rs2.czyKoniec = False
            Dim row As DataRow
            row = dt.NewRow
            row("Nazwak") = Rs2.Wartosc("Nazwak")
            row("wyst") = Rs2.WartoscD("wyst").ToShortDateString

            If Rodz = 1 Then
                row("nazwa") = Rs2.Wartosc("nrdokdos")
            Else
                row("nazwa") = Rs2.Wartosc("nazwa")
            End If
            row("termin") = Rs2.WartoscD("termin").ToShortDateString
            row("brutto") = Rs2.WartoscS("brutto")
            row("brutto2") = Rs2.WartoscS("brutto2")
            dt.Rows.Add(row)
            Rs2.Nastepny()
        End While

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        PreviewControl1.Print()

    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode

            Case Keys.F12
                PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()
        End Select

        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then PreviewControl1.Print()
    End Sub


End Class
