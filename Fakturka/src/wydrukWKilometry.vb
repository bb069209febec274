' Builds and prints a vehicle mileage log with FastReport. The constructor loads the report
' template from an embedded resource and stores the database, the vehicle id and an optional date
' range. Podglad and Drukuj follow the same sequence. They size the page from the chosen paper and
' margins and create a fresh DataSet. Naglowek then fills the header parameters, and oblicz fills
' the table wyniki from the kilometry query. Finally the data is registered and the report
' prepared, then either shown in the preview control or sent to the printer.
Imports Fakturka.cSQL
Imports System.IO
Imports System.IO.File
Imports System.IO.Path
Imports Fakturka.Fun
Imports FastReport

Public Class wydrukWKilometry
    Inherits wydrukPodglad
    ''' <summary>
    ''' Range bounds as date strings, parsed with CDate in oblicz; an empty string leaves that side
    ''' of the range open.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    ''' <summary>
    ''' Replaced by a new DataSet on every Podglad or Drukuj run, because oblicz adds a table named
    ''' wyniki and adding a second table with that name would make Tables.Add throw.
    ''' </summary>
    Friend dataSet As DataSet
    ''' <summary>
    ''' Vehicle filter; zero adds no idsam condition in oblicz, so every vehicle's trips are listed.
    ''' </summary>
    Private samID As Long

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal sam As Long, ByVal DataOd As String, ByVal DataDo As String)
        InitializeComponent()
        mBaza = baza
        samID = sam
        Glo = gl
        dodnia = DataDo : oddnia = DataOd
        Firma = New cFirma(mBaza) : Firma.Odswierz()
        ' The report layout is read as text from an embedded resource.
        Dim m As New MemoryStream(My.Resources.wydrukWKilometry)
        Report1.LoadFromString(ReadAll(m))
        ' Both column width settings are divided by the same fixed scale before being passed to
        ' the template.
        Dim skala As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", CDec(mDanePodstawowe.szWartosc) / skala)
        Report1.SetParameterValue("sLp", CDec(mDanePodstawowe.szLp) / skala)
    End Sub
    Private Sub Naglowek()
        'dane firmy
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.wystawianie-faktur.example")
        End If
        Dim F As String = Firma.Nazwa & vbLf
        F &= Firma.Ulica & vbLf
        F &= Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf
        Dim n As String = ""
        ' Nip2, when present, is printed in front of the NIP number, separated by a space.
        If Firma.Nip2 <> "" Then n = Firma.Nip2 & " "
        F &= "NIP: " & n & Firma.Nip & vbLf
        Report1.SetParameterValue("firma", F)
        Dim s As String = "Ewidencja przebiegu samochodu"
        ' The title is handed to NazwaPliku before it becomes the zestawienie parameter.
        NazwaPliku(s)
        Report1.SetParameterValue("zestawienie", s)
        'przedział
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
    Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim p As ReportPage = CType(Report1.FindObject("Page1"), ReportPage)
        p.Landscape = Landscape
        Dim CalibrationFactorX As Decimal = 3.93700787D
        ' Margins are divided by 3.9 and paper sizes by CalibrationFactorX before going onto the
        ' page; e.g. a paper width of 827 gives 827 / 3.93700787 ≈ 210.06, rounded to 210, and
        ' margins of 39 give 10 each.
        p.LeftMargin = mar.Left / 3.9 : p.RightMargin = mar.Right / 3.9 : p.TopMargin = mar.Top / 3.9 : p.BottomMargin = mar.Bottom / 3.9
        ' In landscape the paper's width and height are swapped onto the page, so sSzerokoscStrony
        ' is computed from the horizontal span of the rotated page.
        If Landscape = True Then
            p.PaperHeight = Math.Round(CDec(papier.Width) / CalibrationFactorX)
            p.PaperWidth = Math.Round(CDec(papier.Height) / CalibrationFactorX)
            ' Continuing the example, (210 − 10 − 10) × 3.78 = 718.2, rounded to 718 and passed to
            ' the template as sSzerokoscStrony.
            Dim szerr As Integer = Math.Round((p.PaperWidth - p.LeftMargin - p.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerr)
        Else
            p.PaperWidth = Math.Round(CDec(papier.Width) / CalibrationFactorX)
            p.PaperHeight = Math.Round(CDec(papier.Height) / CalibrationFactorX)
            Dim szerr As Integer = Math.Round((p.PaperWidth - p.LeftMargin - p.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerr)
        End If
        Report1.Preview = PreviewControl1
        dataSet = New DataSet
        ' Naglowek and oblicz must run after the new DataSet exists and before RegisterData, since
        ' oblicz adds its table to it and Prepare reads the registered data.
        Naglowek() : oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same steps as Podglad, but the prepared report goes straight to the printer named in
    ''' PrintSettings instead of the preview.
    ''' </summary>
    Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim p As ReportPage = CType(Report1.FindObject("Page1"), ReportPage)
        p.Landscape = Landscape
        Dim CalibrationFactorX As Decimal = 3.93700787D
        p.LeftMargin = mar.Left / 3.9 : p.RightMargin = mar.Right / 3.9 : p.TopMargin = mar.Top / 3.9 : p.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            p.PaperHeight = Math.Round(CDec(papier.Width) / CalibrationFactorX)
            p.PaperWidth = Math.Round(CDec(papier.Height) / CalibrationFactorX)
            Dim szerr As Integer = Math.Round((p.PaperWidth - p.LeftMargin - p.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerr)
        Else
            p.PaperWidth = Math.Round(CDec(papier.Width) / CalibrationFactorX)
            p.PaperHeight = Math.Round(CDec(papier.Height) / CalibrationFactorX)
            Dim szerr As Integer = Math.Round((p.PaperWidth - p.LeftMargin - p.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerr)
        End If
        Report1.Preview = PreviewControl1
        dataSet = New DataSet
        Naglowek() : oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()
        Glo.Cursor = Cursors.Default
    End Sub

    Sub oblicz()
        Dim sFiltr As String
        Dim pRs As New cRekord(mBaza)
        Dim dData As Date
        ' A zero samID leaves sFiltr Nothing, which concatenates as empty text and compares equal
        ' to "" further down, so no vehicle condition is added.
        If samID <> Nothing Then
            sFiltr = " and p.idsam=" & samID & "   " : End If
        Dim koniec As String, od As String
        ' Dates are rebuilt as year-month-day without leading zeros for the # date literals in the
        ' SQL.
        If oddnia <> "" Then dData = CDate(oddnia) : od = dData.Year & "-" & dData.Month & "-" & dData.Day
        If dodnia <> "" Then dData = CDate(dodnia) : koniec = dData.Year & "-" & dData.Month & "-" & dData.Day
        Dim sSql As String
        If oddnia <> "" And dodnia <> "" Then
            ' Equal bounds select a single day with an equality test; otherwise both bounds are
            ' inclusive.
            If oddnia = dodnia Then _
                sSql = " Select p.*,s.nrrej  ,s.cena as stawka  from  kilometry as p  LEFT JOIN samochod as s ON p.idsam = s.id where p.dzien =#" & _
                              od & "# " & sFiltr & "  order by p.dzien" _
            Else sSql = " Select p.*,s.nrrej ,s.cena as stawka from  kilometry as p " & _
                                                             "LEFT JOIN samochod as s ON p.idsam = s.id " & _
                                                              "where ((p.dzien>=#" & od & "#) and (p.dzien<=#" & koniec & "#)) " & sFiltr & "  order by p.dzien"
        ElseIf oddnia <> "" And dodnia = "" Then
            sSql = " Select p.*,s.nrrej  ,s.cena as stawka from  kilometry as p LEFT JOIN samochod as s ON p.idsam = s.id " & _
                       "where ((p.dzien>=#" & od & "#) ) " & sFiltr & "  order by p.dzien"
        ElseIf oddnia = "" And dodnia <> "" Then
            sSql = " Select p.*,s.nrrej  ,s.cena as stawka from  kilometry as p " & _
                    "LEFT JOIN samochod as s ON p.idsam = s.id " & _
                    "where ((p.dzien<=#" & koniec & "#)) " & sFiltr & "  order by p.dzien"
        ElseIf sFiltr <> "" Then
            ' With no dates given, a nonzero samID is the only condition.
            sSql = " Select p.*,s.nrrej  ,s.cena as stawka from  kilometry as p LEFT JOIN samochod as s ON p.idsam = s.id where  p.idsam=" & samID & "  order by p.dzien"
        Else
            sSql = " Select p.*,s.nrrej ,s.cena as stawka from  kilometry as p LEFT JOIN samochod as s ON p.idsam = s.id order by p.dzien"
        End If
        pRs.otworzRs(sSql) : pRs.Poczatek()
        Dim Tab As DataTable = New DataTable("wyniki")
        ' The table and its columns are added before the empty check, so an empty result still
        ' gives the report a wyniki table with no rows.
        dataSet.Tables.Add(Tab)
        Tab.Columns.Add("data")
        Tab.Columns.Add("trasa")
        Tab.Columns.Add("pojazd")
        Tab.Columns.Add("cel")
        Tab.Columns.Add("stawka", Type.GetType("System.Decimal"))
        Tab.Columns.Add("wartosc", Type.GetType("System.Decimal"))
        Tab.Columns.Add("odleglosc", Type.GetType("System.Decimal"))
        If pRs.czyKoniec Then Exit Sub
        ' The first record is copied before the loop and each later one inside it; both use the
        ' same column mapping, so a change to one must be repeated in the other.
        Dim DRow As DataRow = Tab.NewRow()
        ' The date is stored as short date text, so the data column is a string, while stawka,
        ' wartosc and odleglosc are Decimal columns.
        DRow("data") = pRs.WartoscD("dzien").ToShortDateString()
        DRow("trasa") = pRs.Wartosc("trasa")
        DRow("pojazd") = pRs.Wartosc("nrrej")
        DRow("cel") = pRs.Wartosc("cel")
        DRow("stawka") = pRs.WartoscS("stawka")
        DRow("wartosc") = pRs.WartoscS("wartosc")
        DRow("odleglosc") = pRs.WartoscS("km")
        Tab.Rows.Add(DRow)
        pRs.Nastepny()
        While Not pRs.czyKoniec
            DRow = Tab.NewRow()
            DRow("data") = pRs.WartoscD("dzien").ToShortDateString()
            DRow("trasa") = pRs.Wartosc("trasa")
            DRow("pojazd") = pRs.Wartosc("nrrej")
            DRow("cel") = pRs.Wartosc("cel")
            DRow("stawka") = pRs.WartoscS("stawka")
            DRow("wartosc") = pRs.WartoscS("wartosc")
            DRow("odleglosc") = pRs.WartoscS("km")
            Tab.Rows.Add(DRow)
            pRs.Nastepny()
        End While
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Prints what the preview already holds, without preparing the report again.
        PreviewControl1.Print()
    End Sub
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F12 : PreviewControl1.Print()
            ' F12 prints the preview, F9 calls zapiszPDF.
            Case Keys.F9 : zapiszPDF()
        End Select
        ' Ctrl+P works only with Control as the sole modifier; Ctrl+Shift+P does nothing.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then _
            PreviewControl1.Print()
    End Sub
End Class
