' Builds a summary report of financial documents issued within an optional date range, and either
' previews or prints it. The constructor loads the report layout from an embedded resource and
' scales two column-width parameters. Podglad and Drukuj then size the page from the chosen paper
' and margins, create a fresh DataSet, and fill the header parameters through Naglowek. They then
' fill the "wyniki" table through oblicz, register the data and prepare the report. oddnia and
' dodnia feed both the header text and the query filter, so they must be set before either runs.
Imports System.Drawing.Printing

Public Class wydrukWSprzedaz
    Inherits Fakturka.wydrukPodglad
    ''' <summary>
    ''' Start and end dates as text; an empty string means no bound on that side. Non-empty values
    ''' must be convertible with CType to Date, because oblicz parses them.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    ''' <summary>
    ''' Recreated on every preview or print, so oblicz always adds its table to an empty set.
    ''' </summary>
    Friend dataSet As DataSet

    ''' <summary>
    ''' Running totals rebuilt by oblicz: reset at its start, assigned from the first row and added
    ''' to for each later row.
    ''' </summary>
    Private NettoR As Decimal
    Private VatR As Decimal
    Private BruttoR As Decimal
    ''' <summary>
    ''' Selects the document kind: 0 gives the title "Sprzedaż", any other value gives "Zakupy".
    ''' Only 1 switches the second column to the field nrdokdos.
    ''' </summary>
    Private Rodz As Long

    ''' <summary>
    ''' wydruk zestawienia dokumentow
    ''' </summary>
    ''' <param name="baza"></param>
    ''' <param name="gl"></param>
    ''' <param name="rodzaj"> 0 sprzedaz ,1-zakupy</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal rodzaj As Long, ByVal DataOd As String, ByVal DataDo As String)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        mBaza = baza
        Rodz = rodzaj
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd

        ' Refreshed here so Naglowek can read the company name, address and tax numbers later.
        Firma = New Fakturka.cFirma(mBaza)
        Firma.Odswierz()


        Dim st As IO.MemoryStream = New IO.MemoryStream(My.Resources.wydrukWSprzedaz)
        Report1.LoadFromString(ReadAll(st))
        ' Both widths are divided by this factor. For example, a szWartosc of 100 becomes about
        ' 116.31.
        Dim wsp As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", New Decimal(mDanePodstawowe.szWartosc) / wsp)
        Report1.SetParameterValue("sLp", New Decimal(mDanePodstawowe.szLp) / wsp)

    End Sub


    Private Sub Naglowek()
        ' A licence value of 1 gets the short footer; every other value gets the longer one.
        If _
mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoice-app.example")
        End If

        Dim bf As String
        Dim st As String
        st = Me.Firma.Nazwa & Chr(10)
        st = st & Me.Firma.Ulica & Chr(10)
        st = st & Me.Firma.KodPoczt & " " & Me.Firma.Miejscowosc & Chr(10)
        bf = ""
        ' Nip2 and a space are placed before Nip only when Nip2 is non-empty.
        If Me.Firma.Nip2 <> "" Then
            bf = Me.Firma.Nip2 & " "
        End If
        st = st & "NIP: " & bf & Me.Firma.Nip & Chr(10)

        Report1.SetParameterValue("firma", st)

        If (Rodz = 0) Then
            st = "Sprzedaż"
        Else
            st = "Zakupy"
        End If
        NazwaPliku(st)
        Report1.SetParameterValue("zestawienie", st)
        ' With both bounds empty, przedzial is not set at all. Otherwise the text names whichever
        ' bounds are present.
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

    Public Sub Podglad(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)
        Dim inc As Decimal

        Glo.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As FastReport.ReportPage = CType(Report1.FindObject("Page1"), FastReport.ReportPage)
        page.Landscape = Landscape

        ' PaperSize measures in hundredths of an inch; dividing by this factor gives millimetres.
        ' For example, a width of 827 gives 827 / 3.937 ≈ 210.
        inc = 3.93700787D
        ' Margins use the rounder divisor 3.9, so a margin of 100 becomes about 25.64.
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9

        ' In landscape the paper's width and height are swapped onto the page.
        If Landscape Then
            page.PaperHeight = System.Convert.ToSingle(Math.Round(New Decimal(papier.Width) / inc))
            page.PaperWidth = System.Convert.ToSingle(Math.Round(New Decimal(papier.Height) / inc))

            ' The printable width in millimetres times 3.78 gives the page width parameter. For
            ' example, (210 − 25.64 − 25.64) × 3.78 ≈ 600.
            Dim c As Integer = CInt(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", c)
        Else
            page.PaperWidth = System.Convert.ToSingle(Math.Round(New Decimal(papier.Width) / inc))
            page.PaperHeight = System.Convert.ToSingle(Math.Round(New Decimal(papier.Height) / inc))
            Dim c As Integer = CInt(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", c)

        End If

        Report1.Preview = PreviewControl1

        ' The DataSet must exist before oblicz adds its table, and both header and data must be
        ' filled before RegisterData and Prepare.
        dataSet = New DataSet()
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()

        Glo.Cursor = System.Windows.Forms.Cursors.Default


    End Sub

    Public Sub Drukuj(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)
        Dim inc As Decimal
        Glo.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As FastReport.ReportPage = CType(Report1.FindObject("Page1"), FastReport.ReportPage)
        page.Landscape = Landscape

        inc = 3.93700787D
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9

        If Landscape Then
            page.PaperHeight = System.Convert.ToSingle(Math.Round(New Decimal(papier.Width) / inc))
            page.PaperWidth = System.Convert.ToSingle(Math.Round(New Decimal(papier.Height) / inc))
            Dim c As Integer = CInt(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", c)
        Else
            page.PaperWidth = System.Convert.ToSingle(Math.Round(New Decimal(papier.Width) / inc))
            page.PaperHeight = System.Convert.ToSingle(Math.Round(New Decimal(papier.Height) / inc))
            Dim c As Integer = CInt(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", c)

        End If

        Report1.Preview = PreviewControl1

        dataSet = New DataSet()
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        ' Same setup as Podglad, but the prepared report goes to the printer instead of the
        ' preview.
        Report1.Print()
        Glo.Cursor = System.Windows.Forms.Cursors.Default


    End Sub


    Public Sub oblicz()

        ' Totals restart at zero, so calling this again does not double them.
        Me.NettoR = 0 : Me.VatR = 0 : Me.BruttoR = 0
        Dim kol As DataColumn
        Dim rs As New cRekord(mBaza)
        Dim st As String
        Dim dtypy As String
        ' A subquery picking the ids of document types flagged finanse=1 whose rodzaj equals Rodz;
        ' the 0 branch gives the same result as the general one.
        If Rodz = 0 Then
            dtypy = "select id from typdok where finanse=1  and rodzaj=0"
        Else
            dtypy = "select id from typdok where finanse=1 and rodzaj=" & Rodz & ""
        End If

        Dim datavyst As DateTime
        Dim od, de As String
        ' Dates are rewritten as year-month-day without zero padding. For example, day 5 of month
        ' 3 becomes Y-3-5, which is then wrapped in # delimiters in the query.
        If oddnia <> "" Then
            datavyst = CType(oddnia, Date)
            od = datavyst.Year & "-" & datavyst.Month & "-" & datavyst.Day
        End If
        If dodnia <> "" Then
            datavyst = CType(dodnia, Date)
            de = datavyst.Year & "-" & datavyst.Month & "-" & datavyst.Day
        End If


        ' od 1 do 2 wystawienie dokumentu
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then
                st = "SELECT * FROM  Dok  where (wyst=#" & od & "#)  and dok.typ in (" & dtypy & ") ORDER BY wyst , nr ;"
            Else
                st = "SELECT * FROM  Dok  where ((wyst>=#" & od & "#) and (wyst<=#" & _
                     de & "#))  and dok.typ in (" & dtypy & ")  ORDER BY wyst , nr;"
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            st = "SELECT * FROM  Dok  where  ((wyst>=#" & od & "#) )   and dok.typ in (" & dtypy & ") ORDER BY wyst , nr;"

        ElseIf oddnia = "" And dodnia <> "" Then
            st = "SELECT * FROM  Dok  where  ((wyst<=#" & de & "#))  and dok.typ in (" & dtypy & ")  ORDER BY wyst , nr;"
        Else
            st = "SELECT * FROM  Dok  where   dok.typ in (" & dtypy & ")  ORDER BY wyst , nr;"
        End If

        rs.otworzRs(st)


        ' Moves to the first record before the table is built and the end is tested.
        rs.Poczatek()

        ' The table and its columns are created before the emptiness check, so the report always
        ' finds "wyniki", even with no rows.
        Dim dt2 As DataTable = New DataTable("wyniki")
        dataSet.Tables.Add(dt2)
        kol = dt2.Columns.Add("nazwaK")
        kol.Caption = "Kontrahent"
        dt2.Columns.Add("nazwa")
        dt2.Columns.Add("wyst")
        dt2.Columns.Add("Netto", Type.GetType("System.Decimal"))
        dt2.Columns.Add("vat", Type.GetType("System.Decimal"))
        dt2.Columns.Add("brutto", Type.GetType("System.Decimal"))
        ' With no records the method returns with an empty table and zero totals.
        If rs.czyKoniec Then Exit Sub
        Dim dr As DataRow
        ' The first record is handled apart from the loop: its values are assigned to the totals
        ' rather than added.
        dr = dt2.NewRow
        dr.Item("wyst") = rs.WartoscD("wyst").ToShortDateString
        dr.Item("Nazwak") = rs.Wartosc("Nazwak")
        ' With Rodz = 1 the second column takes nrdokdos instead of nazwa.
        If Rodz = 1 Then
            dr.Item("nazwa") = rs.Wartosc("nrdokdos")
        Else
            dr.Item("nazwa") = rs.Wartosc("nazwa")
        End If
        dr.Item("Netto") = rs.WartoscS("Netto")
        dr.Item("Vat") = rs.WartoscS("vat")
        dr.Item("brutto") = rs.WartoscS("brutto")
        Me.NettoR = rs.WartoscS("Netto")
        Me.VatR = rs.WartoscS("vat")
        Me.BruttoR = rs.WartoscS("brutto")

        dt2.Rows.Add(dr)
        rs.Nastepny()
        ' Each later record adds a row and increases the three totals until the recordset reports
        ' its end.
        Do Until rs.czyKoniec
            dr = dt2.NewRow

            dr.Item("Nazwak") = rs.Wartosc("Nazwak")

            dr.Item("wyst") = rs.WartoscD("wyst").ToShortDateString

            If Rodz = 1 Then
                dr.Item("nazwa") = rs.Wartosc("nrdokdos")
            Else
                dr.Item("nazwa") = rs.Wartosc("nazwa")
            End If
            dr.Item("Netto") = rs.WartoscS("Netto")
            dr.Item("Vat") = rs.WartoscS("Vat")
            dr.Item("brutto") = rs.WartoscS("brutto")
            Me.NettoR = Me.NettoR + rs.WartoscS("Netto")
            Me.VatR = Me.VatR + rs.WartoscS("vat")
            Me.BruttoR = Me.BruttoR + rs.WartoscS("brutto")
            dt2.Rows.Add(dr)
            rs.Nastepny()

        Loop
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Prints whatever the preview control currently shows.
        PreviewControl1.Print()
    End Sub
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F12 prints and F9 calls zapiszPDF.
        Select Case e.KeyCode
            Case Keys.F12
                PreviewControl1.Print()

            Case Keys.F9
                zapiszPDF()
        End Select

        ' Ctrl+P prints as well, matching the print button.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If
    End Sub
End Class
