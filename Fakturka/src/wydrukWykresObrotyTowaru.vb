' Builds a FastReport chart of one product's net sales over a date range, for preview or printing.
' The constructor stores the product id, dates and grouping mode and loads the layout from an
' embedded resource. Podglad and Drukuj size the page, rebuild the data through Naglowek and
' oblicz, then register, prepare and show or print the report. Form shortcuts print from the
' preview or save a PDF.
Imports System.Drawing.Printing
Public Class wydrukWykresObrotyTowaru
    Inherits wydrukPodglad
    ''' <summary>
    ''' Both strings appear in the heading and are also pasted between # delimiters into the SQL
    ''' built in oblicz.
    ''' </summary>
    Friend oddnia, dodnia As String
    Friend dataSet As DataSet
    ''' <summary>
    ''' Grouping for oblicz: 0 sums per issue date, 1 per month, 2 per year.
    ''' </summary>
    Dim m_sumowanie As Integer

    Dim m_Id As Long
    Public Sub New(baza As cBaza, gl As Object, id As Long, DataOd As String, DataDo As String, sumowanie As Integer)

        ' To wywołanie jest wymagane przez projektanta.
        InitializeComponent()
        ' Dodaj dowolny kod inicjujący po wywołaniu funkcji InitializeComponent().
        mBaza = baza
        m_sumowanie = sumowanie
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        m_Id = id
        Firma = New cFirma(mBaza)


        ' Refreshed once here; Naglowek reads the company fields on every preview or print.
        Firma.Odswierz()
        Dim o As IO.MemoryStream

        o = New IO.MemoryStream(My.Resources.wydrukWykresObrotyTowary)
        Report1.LoadFromString(ReadAll(o))

    End Sub

    Private Sub Naglowek()

        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.programfv.example")
        End If

        Dim daneFirmy As String, wTowarow As cTowar, nazwaTowaru As String
        daneFirmy = Me.Firma.Nazwa & vbLf
        daneFirmy = daneFirmy & Me.Firma.Ulica & vbLf
        daneFirmy = daneFirmy & Me.Firma.KodPoczt & " " & Me.Firma.Miejscowosc & vbLf
        Dim str As String = ""
        ' A non-empty Nip2 is placed before the main number with a space.
        If Not Me.Firma.Nip2 = "" Then str = Firma.Nip2 & " "

        daneFirmy = daneFirmy & "NIP: " & str & Me.Firma.Nip & vbLf

        Me.Report1.SetParameterValue("firma", daneFirmy)

        nazwaTowaru = ""
        ' The product is looked up by m_Id, and its name fills the zestawienie parameter.
        wTowarow = New cTowar(mBaza)
        wTowarow.Id = m_Id
        wTowarow.CzyJest()
        wTowarow.Poczatek()
        nazwaTowaru = wTowarow.Nazwa

        Dim zestawienie As String = "Zestawienie sprzedaży "
        Me.Report1.SetParameterValue("zestawienie", nazwaTowaru)
        ' Set when either bound is given; if only one is, the other side prints empty.
        If Not oddnia = "" Or Not dodnia = "" Then
            Dim Przedział As String = "Od dnia " & oddnia & " do dnia " & dodnia
            Me.Report1.SetParameterValue("przedzial", Przedział)
        End If

    End Sub
    Public Sub Podglad(mar As Drawing.Printing.Margins, PrinterName As String, Landscape As Boolean, papier As Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As FastReport.ReportPage = CType(Report1.FindObject("Page1"), FastReport.ReportPage)
        page.Landscape = Landscape
        ' Margins come in hundredths of an inch and the page uses millimetres, so dividing by
        ' about 3.9 converts them: 100 becomes about 25.6 mm.
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9
        ' Landscape swaps the paper sides: an A4 width of 827 divided by 3.938 gives 210 mm, which
        ' becomes the page height.
        If Landscape = True Then
            page.PaperHeight = Convert.ToInt16(papier.Width / 3.938)
            page.PaperWidth = Convert.ToInt16(papier.Height / 3.938)
        Else
            page.PaperWidth = Convert.ToInt16(papier.Width / 3.938)
            page.PaperHeight = Convert.ToInt16(papier.Height / 3.938)
        End If
        Report1.Preview = PreviewControl1
        ' A fresh DataSet is needed on each run because oblicz adds a table named wyniki to it,
        ' and a second table with that name in the same set would fail.
        dataSet = New DataSet


        Naglowek()
        ' Both must run before RegisterData, which needs the filled wyniki table.
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub
    Public Sub Drukuj(mar As Drawing.Printing.Margins, PrinterName As String, Landscape As Boolean, papier As Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As FastReport.ReportPage = CType(Report1.FindObject("Page1"), FastReport.ReportPage)
        page.Landscape = Landscape
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            page.PaperHeight = Convert.ToInt16(papier.Width / 3.938)
            page.PaperWidth = Convert.ToInt16(papier.Height / 3.938)
        Else
            page.PaperWidth = Convert.ToInt16(papier.Width / 3.938)
            page.PaperHeight = Convert.ToInt16(papier.Height / 3.938)
        End If
        Report1.Preview = PreviewControl1
        ' Same setup as Podglad; only the last step differs, sending the report to the printer.
        dataSet = New DataSet

        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()
        Glo.Cursor = Cursors.Default
    End Sub
    Sub oblicz()

        Dim sql As String


        ' Each query sums dane.netto for m_Id over the range, limited to document types with
        ' finanse=1 and rodzaj=0 and rows with fz=0, and sorts by date; only the grouping differs.
        Select Case m_sumowanie
            Case 0
                sql = "SELECT  sum(dane.netto) as netto2, dok.wyst FROM  Dok inner join dane on dane.nrdok=dok.id where ((dok.wyst>=#" & oddnia & "#) and (dok.wyst<=#" & dodnia & "#))  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0) and dane.idtow= " & m_Id & " and dane.fz=0 group by dok.wyst order by dok.wyst"
            Case 1
                sql = "SELECT  sum(dane.netto) as netto2 , YEAR( dok.wyst) as wyst2 , MONTH ( dok.wyst) as wyst3 FROM  Dok inner join dane on dane.nrdok=dok.id where ((dok.wyst>=#" & oddnia & "#) and (dok.wyst<=#" & dodnia & "#))  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0) and dane.idtow= " & m_Id & " and dane.fz=0  group by MONTH( dok.wyst),YEAR( dok.wyst) order by YEAR( dok.wyst) ,MONTH( dok.wyst)"
            Case 2
                sql = "SELECT  sum(dane.netto) as netto2, YEAR( dok.wyst) as wyst2 FROM  Dok inner join dane on dane.nrdok=dok.id where ((dok.wyst>=#" & oddnia & "#) and (dok.wyst<=#" & dodnia & "#))  and dok.typ in (select id from typdok where finanse=1  and rodzaj=0) and dane.idtow= " & m_Id & " and dane.fz=0  group by YEAR( dok.wyst) order by YEAR( dok.wyst)"
        End Select

        Dim rs As cRekord = New cRekord(mBaza)
        rs.otworzRs(sql)
        Dim poz As Long = 1
        Dim tabela As DataTable = New DataTable("wyniki")


        dataSet.Tables.Add(tabela)


        ' The data column is always a real date, so monthly and yearly sums are pinned to the
        ' first day of their month or year.
        tabela.Columns.Add("netto", GetType(Decimal))
        tabela.Columns.Add("data", GetType(DateTime))
        Dim r As DataRow, t As Boolean
        If Not rs.czyKoniec Then
            r = tabela.NewRow
            Select Case m_sumowanie
                Case 0
                    r("data") = rs.WartoscD("wyst")
                Case 1
                    ' Year wyst2 and month wyst3 are joined as year-month-1 and parsed, giving the
                    ' first of that month.
                    r("data") = Convert.ToDateTime(rs.Wartosc("wyst2") & "-" & rs.Wartosc("wyst3") & "-" & "1")
                Case 2
                    r("data") = Convert.ToDateTime(rs.Wartosc("wyst2") & "-1-1")
            End Select
            r("Netto") = rs.WartoscS("Netto2")
            tabela.Rows.Add(r)
            rs.Nastepny()
        End If
        Do While Not rs.czyKoniec
            t = False
            poz += 1
            Dim r1 As DataRow = tabela.NewRow
            Select Case m_sumowanie
                Case 0
                    r1("data") = rs.WartoscD("wyst")
                Case 1
                    r1("data") = Convert.ToDateTime(rs.Wartosc("wyst2") & "-" & rs.Wartosc("wyst3") & "-" & "1")
                Case 2
                    r1("data") = Convert.ToDateTime(rs.Wartosc("wyst2") & "-1-1")
            End Select
            r1("netto") = rs.WartoscS("netto2")
            tabela.Rows.Add(r1)
            rs.Nastepny()
        Loop

    End Sub

    Private Sub wydrukDokument_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F12
                Me.PreviewControl1.Print()
            ' F9 saves a PDF through zapiszPDF; F12 prints from the preview.
            Case Keys.F9

                zapiszPDF()
        End Select
        ' Ctrl+P prints only when Control is the sole modifier, since Modifiers is compared for
        ' equality.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Me.PreviewControl1.Print()
        End If
    End Sub
End Class
