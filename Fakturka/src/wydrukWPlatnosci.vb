' Builds a payments report, for preview or printing, from the "finanse" table for an optional date
' range and document type, using a FastReport layout loaded from an embedded resource. The
' constructor stores the database, document type and date strings, then loads the layout. Podglad
' and Drukuj both apply page settings, create a fresh DataSet, fill header parameters through
' Naglowek and rows through oblicz, then register the data and prepare the report. Podglad shows
' the report in the embedded preview and Drukuj sends it to the printer; key and button handlers
' print or save from that preview.
Imports FastReport
Imports System.IO

Public Class wydrukWPlatnosci
    Inherits wydrukPodglad
    ''' <summary>
    ''' Start and end dates as text; an empty string means that side of the range is open, both in
    ''' the header and in the query.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    Friend dataSet As DataSet

    ''' <summary>
    ''' The report layout comes from resource bytes, so the parameters set here exist only after
    ''' LoadFromString; sWartosc and sLp are the mDanePodstawowe values divided by wsp.
    ''' </summary>
    Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal typdok As Long, ByVal DataOd As String, ByVal DataDo As String)
        InitializeComponent()
        Me.mBaza = baza
        Typ_dok = typdok
        Me.Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        Me.Firma = New cFirma(mBaza)
        Me.Firma.Odswierz()
        Dim Str As MemoryStream = New System.IO.MemoryStream(My.Resources.wydrukWPlatnosci)
        Me.Report1.LoadFromString(ReadAll(Str))
        Dim wsp As Decimal = 0.85978835978836D
        Me.Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / wsp)
        Me.Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / wsp)
    End Sub
    Private NettoR As Decimal
    Private VatR As Decimal
    Private BruttoR As Decimal
    Private Typ_dok As Long

    ''' <summary>
    ''' Sets the footer, company block, title and date-range parameters; Typ_dok picks the title (0
    ''' for all, 4 for cash, anything else for bank).
    ''' </summary>
    Private Sub Naglowek()
        If mDanePodstawowe.Licencja = 1 Then
            Me.Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Me.Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur " & " www.invoice-program.example")
        End If
        Dim adres As String
        Dim NIP1 As String
        adres = Firma.Nazwa & vbLf
        adres = adres & Firma.Ulica & vbLf
        adres = adres & Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf
        NIP1 = ""
        ' Nip2, when present, is placed before the main NIP with a space between them.
        If Firma.Nip2 <> "" Then
            NIP1 = Firma.Nip2 & " "
        End If
        adres = adres & "NIP: " & NIP1 & Firma.Nip & vbLf
        Me.Report1.SetParameterValue("firma", adres)
        If Typ_dok = 0 Then
            adres = "Płatności"
        ElseIf Typ_dok = 4 Then
            adres = "Płatności Kasa"
        Else
            adres = "Płatności Bank"
        End If
        Call NazwaPliku(adres)
        Me.Report1.SetParameterValue("zestawienie", adres)
        ' przedzial is set only when at least one date is given, e.g. only dodnia gives "Do dnia "
        ' plus that date; with no dates the parameter is left untouched.
        If oddnia <> "" Or dodnia <> "" Then
            If oddnia <> "" And dodnia = "" Then
                adres = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                adres = "Do dnia " & dodnia
            Else
                adres = "Od dnia " & oddnia & " do " & dodnia
            End If
            Me.Report1.SetParameterValue("przedzial", adres)
        End If
    End Sub

    ''' <summary>
    ''' Shows the report in PreviewControl1; setup matches Drukuj and only the final call differs.
    ''' </summary>
    Public Sub Podglad(ByVal mar As Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Drawing.Printing.PaperSize)

        Me.Glo.Cursor = Cursors.WaitCursor
        Me.Report1.PrintSettings.Printer = PrinterName

        Dim page As ReportPage = CType(Report1.FindObject("Page1"), ReportPage)
        page.Landscape = Landscape

        Dim k As Decimal = 3.93700787D

        ' Margins are divided by 3.9 before being assigned, e.g. 100 becomes about 25.64.
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9
        ' Landscape swaps the paper sides, e.g. a width of 827 divided by k rounds to 210 and
        ' becomes PaperHeight. The printable width parameter is (PaperWidth - margins) * 3.78,
        ' e.g. (210 - 25.64 - 25.64) * 3.78 ≈ 599.96, stored as 600.
        If Landscape Then
            page.PaperHeight = Math.Round(papier.Width / k)
            page.PaperWidth = Math.Round(papier.Height / k)
            Dim szer As Integer = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            page.PaperWidth = Math.Round(papier.Width / k)
            page.PaperHeight = Math.Round(papier.Height / k)
            Dim szer As Integer = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If
        Report1.Preview = PreviewControl1
        ' A new DataSet is required on every run because oblicz adds a table named "wyniki", and
        ' adding a second table with that name to the same DataSet would throw.
        dataSet = New DataSet

        ' Parameters and data must be in place before RegisterData and Prepare, so these calls
        ' come first.
        Call Naglowek()
        Call oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Me.Glo.Cursor = Cursors.Default ''(normalny kursor)
    End Sub

    ''' <summary>
    ''' Same setup as Podglad, but the prepared report is printed directly rather than shown.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Drawing.Printing.PaperSize)

        Me.Glo.Cursor = Cursors.WaitCursor
        Me.Report1.PrintSettings.Printer = PrinterName

        Dim page As ReportPage = CType(Report1.FindObject("Page1"), ReportPage)
        page.Landscape = Landscape

        Dim k As Decimal = 3.93700787D

        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9
        If Landscape Then
            page.PaperHeight = Math.Round(papier.Width / k)
            page.PaperWidth = Math.Round(papier.Height / k)
            Dim szer As Integer = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            page.PaperWidth = Math.Round(papier.Width / k)
            page.PaperHeight = Math.Round(papier.Height / k)
            Dim szer As Integer = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)
            Me.Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If
        Report1.Preview = PreviewControl1
        dataSet = New DataSet

        Call Naglowek()
        Call oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()
        Me.Glo.Cursor = Cursors.Default ''(normalny kursor)
    End Sub

    ''' <summary>
    ''' Queries finance records with type ids whose rodzaj is 3, limited by the optional dates, and
    ''' fills the "wyniki" table ordered by date and number. This requires dataSet to have been
    ''' created by the caller.
    ''' </summary>
    Public Sub oblicz()
        Me.NettoR = 0
        Me.VatR = 0
        Me.BruttoR = 0
        Dim rs As New cRekord(mBaza)
        Dim zapytanie As String
        Dim odet As String
        Dim dodet As String
        Dim tabela As DataTable, row As DataRow, row2 As DataRow
        Dim data As Date
        Dim typ_dok_rodzaj As String
        ' Typ_dok 0 admits every rodzaj 3 type; any other value also filters typdok.typ_dok.
        If Typ_dok = 0 Then
            typ_dok_rodzaj = "select id from typdok where  rodzaj=3"
        Else
            typ_dok_rodzaj = "select id from typdok where rodzaj=3 and typ_dok=" & Typ_dok & ""
        End If
        ' The date strings are converted to Date with the current culture, then written as
        ' year-month-day without zero padding for the #...# literals in the query.
        If oddnia <> "" Then
            data = oddnia
            odet = data.Year & "-" & data.Month & "-" & data.Day
        End If
        If dodnia <> "" Then
            data = dodnia
            dodet = data.Year & "-" & data.Month & "-" & data.Day
        End If
        ' Four query shapes: an exact date when both bounds are equal, an inclusive range, a
        ' single bound, or no date filter.
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then
                zapytanie = "SELECT * FROM  finanse  where (data=#" & odet & "#)  and finanse.typ in (" & typ_dok_rodzaj & ") ORDER BY data , nr ;"
            Else
                zapytanie = "SELECT * FROM  finanse  where ((data>=#" & odet & "#) and (data<=#" & dodet & "#))  and finanse.typ in (" & typ_dok_rodzaj & ")  ORDER BY data , nr;"
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            zapytanie = "SELECT * FROM  finanse  where  ((data>=#" & odet & "#) )   and finanse.typ in (" & typ_dok_rodzaj & ") ORDER BY data , nr;"
        ElseIf oddnia = "" And dodnia <> "" Then
            zapytanie = "SELECT * FROM  finanse  where  ((data<=#" & dodet & "#))  and finanse.typ in (" & typ_dok_rodzaj & ")  ORDER BY data , nr;"
        Else
            zapytanie = "SELECT * FROM  finanse  where   finanse.typ in (" & typ_dok_rodzaj & ")  ORDER BY data , nr;"
        End If
        rs.otworzRs(zapytanie)
        rs.Poczatek()
        tabela = New DataTable("wyniki")
        dataSet.Tables.Add(tabela)
        ' Only nazwaK gets a caption; wplata and wyplata are typed Decimal so the report can treat
        ' them as numbers.
        Dim column As DataColumn = tabela.Columns.Add("nazwaK")
        column.Caption = "Kontrahent"
        tabela.Columns.Add("nazwa")
        tabela.Columns.Add("wyst")
        tabela.Columns.Add("opis")
        tabela.Columns.Add("wplata", System.Type.GetType("System.Decimal"))
        tabela.Columns.Add("wyplata", System.Type.GetType("System.Decimal"))
        ' The first record is handled before the loop with the same mapping the loop uses; either
        ' way, each record becomes one row.
        If rs.czyKoniec = False Then
            row = tabela.NewRow()
            row("wyst") = rs.WartoscD("data").ToShortDateString
            row("nazwak") = rs.Wartosc("nazwak")
            row("nazwa") = rs.Wartosc("nazwa")
            row("opis") = rs.Wartosc("opis")
            ' A positive kwota goes to wplata. Zero or negative goes to wyplata as a positive
            ' value, e.g. kwota -50 gives wplata 0 and wyplata 50, and kwota 0 gives 0 in both.
            If rs.WartoscS("kwota") > 0 Then
                row("wplata") = rs.WartoscS("kwota")
                row("wyplata") = 0
            Else
                row("wplata") = 0
                row("wyplata") = -rs.WartoscS("kwota")
            End If
            tabela.Rows.Add(row)
            rs.Nastepny()
        End If
        Do While rs.czyKoniec = False
            row2 = tabela.NewRow()
            row2("Nazwak") = rs.Wartosc("nazwak")
            row2("wyst") = rs.WartoscD("data").ToShortDateString
            row2("nazwa") = rs.Wartosc("nazwa")
            row2("opis") = rs.Wartosc("opis")
            If rs.WartoscS("kwota") > 0 Then
                row2("wplata") = rs.WartoscS("kwota")
                row2("wyplata") = 0
            Else
                row2("wplata") = 0
                row2("wyplata") = -rs.WartoscS("kwota")
            End If
            tabela.Rows.Add(row2)
            rs.Nastepny()
        Loop
    End Sub

    ''' <summary>
    ''' Prints the report already prepared in the preview control instead of preparing it again.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 and Ctrl+P print from the preview, and F9 calls zapiszPDF.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            Case Keys.F12
                Me.PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()
        End Select

        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Me.PreviewControl1.Print()
        End If
    End Sub
End Class
