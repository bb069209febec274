' Builds a list of pro forma documents for an optional date range and previews or prints it with
' FastReport. The constructor keeps the range strings, loads the layout from the wydrukWSprzedaz
' resource and sets the column widths. Podglad and Drukuj both create a new DataSet, then call
' Naglowek for the header, footer and range parameters, then call oblicz, which builds a
' date-filtered query and fills the "wyniki" table while adding up net, VAT and gross. dataSet has
' to exist before oblicz runs, and oblicz reads oddnia and dodnia, so both fields must be set
' first.
Imports System.Drawing.Printing
Imports FastReport
Imports System.Data.OleDb
Imports system.io


Public Class wydrukWZestawienieProform
    Inherits wydrukPodglad

    ''' <summary>
    ''' Both range bounds are date strings, where an empty string means no bound on that side;
    ''' oblicz converts non-empty ones to Date, so they must parse in the current culture.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    Friend dataSet As DataSet
    ''' <summary>
    ''' These hold the running sums of the Netto, vat and brutto fields of the listed documents, and
    ''' are reset at the start of every oblicz call.
    ''' </summary>
    Dim NettoR As Decimal
    Dim VatR As Decimal
    Dim BruttoR As Decimal

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal DataOd As String, ByVal DataDo As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mBaza = baza
        Me.glo = gl
        dodnia = DataDo
        oddnia = DataOd
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        Dim st As New MemoryStream(My.Resources.wydrukWSprzedaz)
        Report1.LoadFromString(ReadAll(st))
        ' Only the value and Lp widths are set here, each divided by the factor (a stored 50 gives
        ' about 58.15); this report sets no sJm.
        Dim proporcja As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / proporcja)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / proporcja)
    End Sub
    ''' <summary>
    ''' Apart from the footer, company block and title, sets "przedzial" to describe the date range;
    ''' when both bounds are empty the parameter is left as it is.
    ''' </summary>
    Private Sub Naglowek()

        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoicesoft.example")
        End If
        Dim s As String
        Dim f As String

        Dim nip As String = ""

        s = Firma.Nazwa & vbLf
        f = s & Firma.Ulica & vbLf & Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf

        If Firma.Nip2 <> "" Then
            nip = Firma.Nip2 & " "
        End If
        f = f & "NIP: " & nip & Firma.Nip & vbLf

        Report1.SetParameterValue("firma", f)
        s = "Proformy"


        Me.NazwaPliku(s)
        Report1.SetParameterValue("zestawienie", s)
        ' One-sided ranges get a "from" or "to" text, and when both bounds are set the text names
        ' both, even if they are the same day.
        If oddnia <> "" Or dodnia <> "" Then

            If oddnia <> "" And dodnia = "" Then

                s = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then

                s = "Do dnia " & dodnia
            Else

                s = "Od dnia " & oddnia & " do " & dodnia
            End If
            Report1.SetParameterValue("przedzial", s)
        End If
    End Sub
    Public Sub Podglad(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)


        ' The cursor on gl stays a wait cursor until preparation finishes.
        glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName

        Dim page1 As FastReport.ReportPage = Report1.FindObject("Page1")

        page1.Landscape = Landscape
        Dim mmNaCM As Decimal = 3.93700787D
        ' Margins are divided by 3.9, so 100 becomes about 25.64; paper sizes are divided by
        ' mmNaCM and rounded, so 827 becomes 210.
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9

        ' Landscape swaps paper width and height. The usable width is (width − left − right) ×
        ' 3.78, so 210 with 25.64 margins gives about 600.
        If Landscape = True Then
            page1.PaperHeight = Math.Round(papier.Width / mmNaCM)
            page1.PaperWidth = Math.Round(papier.Height / mmNaCM)
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78) ' 3.78 piksela na milimetr  =padding

            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            page1.PaperWidth = Math.Round(papier.Width / mmNaCM)
            page1.PaperHeight = Math.Round(papier.Height / mmNaCM)
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78) ' 3.78 piksela na milimetr  =padding

            Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If

        Report1.Preview = PreviewControl1
        ' A new DataSet is needed on each run because oblicz adds a table named "wyniki", and a
        ' repeated name in one DataSet is rejected.
        dataSet = New DataSet
        Me.Naglowek()
        Me.oblicz()
        Report1.RegisterData(dataSet)

        Report1.Prepare()
        Report1.ShowPrepared()
        glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same sequence as Podglad, ending in Print to PrinterName rather than showing the report.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)

        glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName

        Dim page1 As FastReport.ReportPage = Report1.FindObject("Page1")

        page1.Landscape = Landscape
        Dim mmNaCM As Decimal = 3.93700787D
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9

        If Landscape = True Then
            page1.PaperHeight = Math.Round(papier.Width / mmNaCM)
            page1.PaperWidth = Math.Round(papier.Height / mmNaCM)
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78) ' 3.78 piksela na milimetr  =padding
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            page1.PaperWidth = Math.Round(papier.Width / mmNaCM)
            page1.PaperHeight = Math.Round(papier.Height / mmNaCM)
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78) ' 3.78 piksela na milimetr  =padding
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If


        Report1.Preview = PreviewControl1
        dataSet = New DataSet
        Me.Naglowek()
        Me.oblicz()
        Report1.RegisterData(dataSet)

        Report1.Prepare()
        Report1.Print()
        glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Picks the date-filter branch, queries Dok for the matching document types, and copies each
    ''' document into "wyniki" while adding to the totals.
    ''' </summary>
    Public Sub oblicz()

        NettoR = 0
        VatR = 0
        BruttoR = 0
        Dim RekDo As New cRekord(mBaza)
        Dim Od As String
        Dim Do1 As String
        Dim sel As String

        ' The subquery limits results to typdok ids whose skrot is one of the three codes and
        ' whose rodzaj is 0.
        Dim wzorIdProform As String = "select id from typdok where (skrot='FPV' or skrot='PFW' or skrot='PRR' ) and rodzaj=0"

        If oddnia <> "" Then
            Dim data As Date = oddnia

            ' The implicit String-to-Date conversion uses the current culture, and the
            ' year-month-day text has no zero padding, so month 3 day 5 gives "-3-5" at the end.
            Od = data.Year & "-" & data.Month & "-" & data.Day
        End If
        If dodnia <> "" Then
            Dim data As Date = dodnia
            Do1 = data.Year & "-" & data.Month & "-" & data.Day

        End If
        ' Equal bounds use exact equality on wyst; otherwise the range is inclusive at both ends,
        ' an empty bound drops that side, and with no bounds every document of those types is
        ' listed.
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then
                sel = "SELECT * FROM  Dok  where (wyst=#" & Od & "#)  and dok.typ in (" & wzorIdProform & ") ORDER BY wyst , nr ;"
            Else
                sel = "SELECT * FROM  Dok  where ((wyst>=#" & Od & "#) and (wyst<=#" & Do1 & "#))  and dok.typ in (" & wzorIdProform & ")  ORDER BY wyst , nr;"
            End If

        ElseIf oddnia <> "" And dodnia = "" Then
            sel = "SELECT * FROM  Dok  where  ((wyst>=#" & Od & "#) )   and dok.typ in (" & wzorIdProform & ") ORDER BY wyst , nr;"
        ElseIf oddnia = "" And dodnia <> "" Then

            sel = "SELECT * FROM  Dok  where  ((wyst<=#" & Do1 & "#))  and dok.typ in (" & wzorIdProform & ")  ORDER BY wyst , nr;"
        Else
            sel = "SELECT * FROM  Dok  where   dok.typ in (" & wzorIdProform & ")  ORDER BY wyst , nr;"
        End If

        RekDo.otworzRs(sel)
        RekDo.Poczatek()

        ' The table is added and its columns defined before the empty-result exit, so RegisterData
        ' still gets a "wyniki" table with the full schema.
        Dim tabela As DataTable = New DataTable("wyniki")
        Dim kolumna As DataColumn

        dataSet.Tables.Add(tabela)
        ' "nazwaK" is written later as "Nazwak"; DataRow lookup by column name falls back to a
        ' case-insensitive match, so both refer to this column.
        kolumna = tabela.Columns.Add("nazwaK")

        kolumna.Caption = "Kontrahent"
        tabela.Columns.Add("nazwa")
        tabela.Columns.Add("wyst")
        tabela.Columns.Add("Netto", Type.GetType("System.Decimal"))
        tabela.Columns.Add("vat", Type.GetType("System.Decimal"))
        tabela.Columns.Add("brutto", Type.GetType("System.Decimal"))

        Dim wiersz As DataRow
        Dim wiersz2 As DataRow
        If RekDo.czyKoniec Then Exit Sub

        wiersz = tabela.NewRow()
        ' Dates are stored as short-date text in the current culture, not as Date values.
        wiersz("wyst") = RekDo.WartoscD("wyst").ToShortDateString
        wiersz("Nazwak") = RekDo.Wartosc("Nazwak")
        wiersz("nazwa") = RekDo.Wartosc("nazwa")
        wiersz("Netto") = RekDo.WartoscS("Netto")
        wiersz("Vat") = RekDo.WartoscS("vat")
        wiersz("brutto") = RekDo.WartoscS("brutto")

        ' Assigning the first row's values gives the same totals as adding them to the zeros set
        ' above.
        NettoR = RekDo.WartoscS("Netto")
        VatR = RekDo.WartoscS("vat")
        BruttoR = RekDo.WartoscS("brutto")

        tabela.Rows.Add(wiersz)
        RekDo.Nastepny()



        ' Every remaining record is added as a row in query order (wyst, then nr), and its amounts
        ' are added to the totals.
        While Not RekDo.czyKoniec
            wiersz2 = tabela.NewRow()
            wiersz2("Nazwak") = RekDo.Wartosc("Nazwak")
            wiersz2("wyst") = RekDo.WartoscD("wyst").ToShortDateString
            wiersz2("nazwa") = RekDo.Wartosc("nazwa")
            wiersz2("Netto") = RekDo.WartoscS("Netto")
            wiersz2("Vat") = RekDo.WartoscS("Vat")
            wiersz2("brutto") = RekDo.WartoscS("brutto")

            NettoR = NettoR + RekDo.WartoscS("Netto")
            VatR = VatR + RekDo.WartoscS("vat")
            BruttoR = BruttoR + RekDo.WartoscS("brutto")

            tabela.Rows.Add(wiersz2)

            RekDo.Nastepny()
        End While


    End Sub
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 and Ctrl+P print from the preview control; F9 calls zapiszPDF.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.F12
                PreviewControl1.Print()

            Case Keys.F9
                Me.zapiszPDF()
        End Select
        ' Only plain Ctrl+P prints here, because Modifiers must be exactly Control.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If
    End Sub
End Class
