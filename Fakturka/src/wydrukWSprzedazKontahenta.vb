' A sales summary for one contractor is built as a printable form on top of the inherited preview
' form. The constructor loads the report layout and stores the contractor id and date bounds.
' Podglad and Drukuj both size the report page from the chosen paper and margins, then build a new
' DataSet and fill the header parameters through Naglowek. They then fill the rows and totals
' through oblicz, register the data and prepare the report. Podglad shows the result in the
' preview control, and Drukuj sends it straight to the printer.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports FastReport
Public Class wydrukWSprzedazKontahenta
    Inherits wydrukPodglad
    ''' <summary>
    ''' Contractor id that oblicz uses to filter documents through dok.idkontr.
    ''' </summary>
    Friend idK As Long
    ''' <summary>
    ''' Date bounds as entered; an empty string means that side of the range is open.
    ''' </summary>
    Friend oddnia, dodnia As String
    ''' <summary>
    ''' Replaced with a new DataSet before each preparation, because oblicz adds a table named
    ''' "wyniki" and a second table with the same name would be rejected.
    ''' </summary>
    Friend dataSet As DataSet
    ''' <summary>
    ''' Running totals of the listed documents, reset at the start of each oblicz run.
    ''' </summary>
    Friend NettoR, VatR, BruttoR As Decimal
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal id As Long, ByVal DataOd As String, ByVal DataDo As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mBaza = baza
        idK = id
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        ' The report layout comes from an embedded resource, so the report must be loaded before
        ' any parameter is set on it.
        Dim str As New IO.MemoryStream(My.Resources.wydrukWSprzedaz)
        Me.Report1.LoadFromString(ReadAll(str))
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp)

    End Sub
    Private Sub Naglowek()

        ' The footer text depends on whether the licence value equals 1.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.program.example")
        End If
        Dim tekst As String = Firma.Nazwa & vbLf
        tekst &= Firma.Ulica & vbLf
        tekst &= Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf
        Dim nip As String = ""
        ' A non-empty Nip2 is placed before the main NIP, separated by one space.
        If Firma.Nip2 <> "" Then
            nip = Firma.Nip2 & " "
        End If

        tekst &= "NIP: " & nip & Firma.Nip & vbLf
        Report1.SetParameterValue("firma", tekst)

        tekst = "Zestawienie sprzedaży"
        Report1.SetParameterValue("zestawienie", tekst)

        ' The range parameter is set only when at least one bound is given, and the wording
        ' follows which bounds are present.
        If oddnia <> "" Or dodnia <> "" Then

            If oddnia <> "" And dodnia = "" Then
                tekst = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                tekst = "Do dnia " & dodnia
            Else
                tekst = "Od dnia " & oddnia & " do " & dodnia
            End If

            Report1.SetParameterValue("przedzial", tekst)
        End If
    End Sub
    Public Sub Podglad(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As ReportPage
        page = CType(Me.Report1.FindObject("Page1"), ReportPage)
        page.Landscape = Landscape
        ' There are 3.937 hundredths of an inch per millimetre, so page sizes convert from
        ' PaperSize units to the millimetres the report page uses; for example, a width of 827
        ' becomes 210.
        Dim mm As Decimal = 3.93700787D
        ' The margins use 3.9 as an approximate divisor, so a margin of 100 hundredths of an inch
        ' becomes about 25.6 mm.
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9

        ' In landscape the paper width and height are swapped before the usable width is computed.
        If Landscape = True Then
            page.PaperHeight = Math.Round(papier.Width / mm)
            page.PaperWidth = Math.Round(papier.Height / mm)
            Dim sz As Integer
            ' The printable width in millimetres is scaled by about 3.78 pixels per millimetre (96
            ' dpi); for example, (210 − 25.6 − 25.6) × 3.78 rounds to 600.
            sz = CInt(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", sz)
        Else
            page.PaperWidth = Math.Round(papier.Width / mm)
            page.PaperHeight = Math.Round(papier.Height / mm)
            Dim sz As Integer
            sz = CInt(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", sz)

        End If

        Report1.Preview = PreviewControl1

        ' Naglowek and oblicz must run after this line and before RegisterData, so that the
        ' registered DataSet already holds the filled table.
        dataSet = New DataSet
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Uses the same page setup and data steps as Podglad, but calls Print instead of ShowPrepared.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As ReportPage
        page = CType(Me.Report1.FindObject("Page1"), ReportPage)
        page.Landscape = Landscape
        Dim mm As Decimal = 3.93700787D
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9

        If Landscape = True Then
            page.PaperHeight = Math.Round(papier.Width / mm)
            page.PaperWidth = Math.Round(papier.Height / mm)
            Dim sz As Integer
            sz = CInt(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", sz)
        Else
            page.PaperWidth = Math.Round(papier.Width / mm)
            page.PaperHeight = Math.Round(papier.Height / mm)
            Dim sz As Integer
            sz = CInt(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", sz)

        End If

        Report1.Preview = PreviewControl1
        dataSet = New DataSet()
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()

        Glo.Cursor = Cursors.Default

    End Sub
    Public Sub oblicz()
        Dim sDataOdR, sDataDoR As String
        Dim f As New cRekord(mBaza)
        NettoR = 0
        VatR = 0
        BruttoR = 0

        Dim sql, zapyt As String
        ' This subquery limits the listed documents to types with finanse=1 and rodzaj=0.
        zapyt = "select id from typdok where finanse=1  and rodzaj=0"
        If oddnia <> "" Then
            Dim t As Date = CDate(oddnia)

            ' Each bound is rewritten as an unpadded year-month-day string and wrapped in #
            ' delimiters in the query text.
            sDataOdR = t.Year & "-" & t.Month & "-" & t.Day
        End If
        If dodnia <> "" Then
            Dim t As Date = CDate(dodnia)

            sDataDoR = t.Year & "-" & t.Month & "-" & t.Day
        End If


        If oddnia <> "" And dodnia <> "" Then
            ' When both bounds are the same day, an exact match on wyst replaces the range test.
            If oddnia = dodnia Then
                sql = "SELECT * FROM  Dok  where (wyst=#" & sDataOdR & "#)  and dok.typ in (" & zapyt & ") and dok.idkontr =" & idK & " ORDER BY wyst , nr ;"
            Else
                sql = "SELECT * FROM  Dok  where ((wyst>=#" & sDataOdR & "#) and (wyst<=#" & sDataDoR & "#))  and dok.idkontr =" & idK & " and dok.typ in (" & zapyt & ")  ORDER BY wyst , nr;"
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            sql = "SELECT * FROM  Dok  where  ((wyst>=#" & sDataOdR & "#) )   and dok.typ in (" & zapyt & ") and dok.idkontr =" & idK & " ORDER BY wyst , nr;"
        ElseIf oddnia = "" And dodnia <> "" Then
            sql = "SELECT * FROM  Dok  where  ((wyst<=#" & sDataDoR & "#))  and dok.typ in (" & zapyt & ") and dok.idkontr =" & idK & "  ORDER BY wyst , nr;"
        Else
            ' With no bounds, every matching document of the contractor is listed. Every branch
            ' orders by issue date and then by number.
            sql = "SELECT * FROM  Dok  where   dok.typ in (" & zapyt & ") and dok.idkontr =" & idK & "  ORDER BY wyst , nr;"
        End If


        f.otworzRs(sql)
        f.Poczatek()
        Dim nr As Long = 1
        Dim dbUsl As DataTable
        dbUsl = New DataTable("wyniki")
        ' Columns are added after the table joins the DataSet; the report binds to them by these
        ' names.
        dataSet.Tables.Add(dbUsl)
        dbUsl.Columns.Add("Nazwak")
        dbUsl.Columns.Add("nazwa")
        dbUsl.Columns.Add("wyst")
        dbUsl.Columns.Add("Netto", GetType(Decimal))
        dbUsl.Columns.Add("vat", GetType(Decimal))
        dbUsl.Columns.Add("brutto", GetType(Decimal))

        ' The first record is handled apart and its values are assigned to the totals instead of
        ' added. Since the totals start at zero, the result is the same. With no records, the
        ' table stays empty and all totals remain 0.
        If Not f.czyKoniec Then
            Dim rowUsl As DataRow = dbUsl.NewRow()
            ' The issue date is stored as a short-date string, not as a Date.
            rowUsl("wyst") = f.WartoscD("wyst").ToShortDateString
            rowUsl("Nazwak") = f.Wartosc("Nazwak")
            rowUsl("nazwa") = f.Wartosc("nazwa")

            rowUsl("Netto") = f.WartoscS("Netto")
            rowUsl("Vat") = f.WartoscS("vat")
            rowUsl("brutto") = f.WartoscS("brutto")
            NettoR = f.WartoscS("Netto")
            VatR = f.WartoscS("vat")
            BruttoR = f.WartoscS("brutto")
            dbUsl.Rows.Add(rowUsl)
            f.Nastepny()
        End If
        ' Each remaining record adds one row and raises the totals. For example, a second document
        ' with Netto 100 after one with 50 gives a NettoR of 150.
        While Not f.czyKoniec
            Dim czy As Boolean = False

            nr += 1
            Dim rowUsl1 As DataRow = dbUsl.NewRow()
            rowUsl1("Nazwak") = f.Wartosc("Nazwak")
            rowUsl1("wyst") = f.WartoscD("wyst").ToShortDateString
            rowUsl1("nazwa") = f.Wartosc("nazwa")

            rowUsl1("Netto") = f.WartoscS("Netto")
            rowUsl1("Vat") = f.WartoscS("Vat")
            rowUsl1("brutto") = f.WartoscS("brutto")

            NettoR += f.WartoscS("Netto")
            VatR += f.WartoscS("vat")
            BruttoR += f.WartoscS("brutto")
            dbUsl.Rows.Add(rowUsl1)


            f.Nastepny()
        End While

    End Sub

    ''' <summary>
    ''' Prints the report that is already prepared in the preview control, without preparing it
    ''' again.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F12 and Ctrl+P print the preview, and F9 saves it through zapiszPDF.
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
