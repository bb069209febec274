' Builds and shows a vehicle-cost report: the constructor loads a report template from an embedded
' resource and sets its fixed parameters, then Podglad or Drukuj configures the page from printer
' settings and fills the report. Both of those rebuild the data the same way: a new DataSet, then
' Naglowek for header parameters, then oblicz, which queries the paliwo table joined to samochod
' and copies the rows into that DataSet. Only after that are the data registered and the report
' prepared. The keyboard handler adds shortcuts for printing and PDF export.
Imports FastReport
Imports System.IO
Partial Public Class wydrukWPaliwa : Inherits wydrukPodglad
    ''' <summary>
    ''' Date bounds as entered strings; an empty string means that side of the range is open, both
    ''' in the header text and in the query.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    ''' <summary>
    ''' Recreated on every preview or print; oblicz adds its table here, so it must exist before
    ''' oblicz runs.
    ''' </summary>
    Friend dataSet As DataSet
    ''' <summary>
    ''' Vehicle to report on; 0 means all vehicles.
    ''' </summary>
    Private samID As Long

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal sam As Long, ByVal DataOd As String, ByVal DataDo As String)
        InitializeComponent()
        mBaza = baza
        samID = sam
        Me.Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        ' Firm data is refreshed once here and later read by Naglowek for the issuer block.
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        Dim strumien As New MemoryStream(My.Resources.wydrukWPaliwa)

        ' The template is kept as a resource and loaded as text, so each form instance starts from
        ' the same layout.
        Report1.LoadFromString(ReadAll(strumien))

        Dim skala As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / skala)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / skala)

    End Sub

    Private Sub Naglowek()

        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoicetool.example")
        End If
        Dim txtFirma As String
        txtFirma = Firma.Nazwa & vbLf

        Dim nip2 As String

        txtFirma &= Firma.Ulica & vbLf
        txtFirma &= Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf
        nip2 = ""
        If Firma.Nip2 <> "" Then nip2 = Firma.Nip2 & " "
        txtFirma &= "NIP: " & nip2 & Firma.Nip & vbLf
        Report1.SetParameterValue("firma", txtFirma)

        Dim strNaglowek As String = "Koszty pojazdu"
        NazwaPliku(strNaglowek)
        Report1.SetParameterValue("zestawienie", strNaglowek)

        ' The period line is set only when at least one bound is given; with no dates the
        ' "przedzial" parameter keeps whatever the template holds.
        If oddnia <> "" Or dodnia <> "" Then
            If oddnia <> "" And dodnia = "" Then
                strNaglowek = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                strNaglowek = "Do dnia " & dodnia
            Else
                strNaglowek = "Od dnia " & oddnia & " do " & dodnia
            End If
            Report1.SetParameterValue("przedzial", strNaglowek)
        End If
    End Sub

    Public Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page1 As ReportPage = Report1.FindObject("Page1")
        page1.Landscape = Landscape

        ' PaperSize reports hundredths of an inch, so dividing by about 3.937 gives millimetres,
        ' e.g. A4 portrait 827 x 1169 becomes 210 x 297.
        Dim mm As Decimal = 39370.0787 / 10000
        ' Margins are also in hundredths of an inch; dividing by 3.9 turns e.g. 100 into about
        ' 25.64 mm.
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9
        ' In landscape the paper's width and height are swapped before being given to the page.
        If Landscape = True Then
            page1.PaperHeight = Math.Round(papier.Width / mm)
            page1.PaperWidth = Math.Round(papier.Height / mm)

            Dim szerokosc As Integer
            ' Printable width is the paper width less both margins, scaled by 3.78, e.g. (210 -
            ' 25.64 - 25.64) * 3.78 = 599.95, rounded to 600.
            szerokosc = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)

            Report1.SetParameterValue("sSzerokoscStrony", szerokosc)
        Else
            page1.PaperWidth = Math.Round(papier.Width / mm)
            page1.PaperHeight = Math.Round(papier.Height / mm)
            Dim szerokosc As Integer
            szerokosc = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokosc)
        End If

        Report1.Preview = PreviewControl1

        ' Data are rebuilt from scratch each call so repeated previews do not add a second
        ' "wyniki" table.
        dataSet = New DataSet
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)


        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same page setup and data build as Podglad, but ends by sending the prepared report to the
    ''' printer instead of showing it.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page1 As ReportPage = Report1.FindObject("Page1")
        page1.Landscape = Landscape

        Dim mm As Decimal = 39370.0787 / 10000

        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            page1.PaperHeight = Math.Round(papier.Width / mm)
            page1.PaperWidth = Math.Round(papier.Height / mm)

            Dim szerokosc As Integer
            szerokosc = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokosc)
        Else
            page1.PaperWidth = Math.Round(papier.Width / mm)
            page1.PaperHeight = Math.Round(papier.Height / mm)
            Dim szerokosc As Integer
            szerokosc = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokosc)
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

    Public Sub oblicz()
        Dim filtr As String
        Dim oddaty As String
        Dim dodaty As String
        Dim Rek As New cRekord(mBaza)
        Dim wynik As DataTable
        Dim data As Date
        ' filtr stays empty when no vehicle is chosen, so appending it to the query adds nothing.
        If samID <> 0 Then
            filtr = " and p.idsam=" & samID & "   "
        End If

        If oddnia = "" Then
        Else
            ' The string is converted to Date using the current culture, then re-formatted as
            ' year-month-day for the # date literals in the query.
            data = oddnia
            oddaty = data.Year & "-" & data.Month & "-" & data.Day
        End If
        If dodnia = "" Then
        Else
            data = dodnia
            dodaty = data.Year & "-" & data.Month & "-" & data.Day

        End If


        Dim strZapytalnia As String

        ' Equal bounds give an exact-date match, different bounds an inclusive range, a single
        ' bound a one-sided range; with no dates a non-empty vehicle filter gives a plain idsam
        ' condition, otherwise all rows. Every branch orders by purchase date.
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then
                ' LEFT JOIN keeps fuel rows whose vehicle id has no match in samochod; for those
                ' nrrej is empty.
                strZapytalnia = " Select p.*,s.nrrej " & _
                              "  from  paliwo as p  LEFT JOIN samochod as s ON p.idsam = s.id where p.datazak =#" & oddaty & "# " & filtr & "  order by p.datazak"
            Else
                strZapytalnia = " Select p.*,s.nrrej from  paliwo as p LEFT JOIN samochod as s ON p.idsam = s.id where ((p.datazak>=#" & oddaty & "#) and (p.datazak<=#" & dodaty & "#)) " & filtr & "  order by p.datazak"
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            strZapytalnia = " Select p.*,s.nrrej from  paliwo as p LEFT JOIN samochod as s ON p.idsam = s.id where ((p.datazak>=#" & oddaty & "#) ) " & filtr & "  order by p.datazak"
        ElseIf oddnia = "" And dodnia <> "" Then
            strZapytalnia = " Select p.*,s.nrrej  from  paliwo as p LEFT JOIN samochod as s ON p.idsam = s.id where ((p.datazak<=#" & dodaty & "#)) " & filtr & "  order by p.datazak"
        ElseIf filtr <> "" Then
            strZapytalnia = " Select p.*,s.nrrej  from  paliwo as p LEFT JOIN samochod as s ON p.idsam = s.id where  idsam=" & samID & "  order by p.datazak"
        Else
            strZapytalnia = " Select p.*,s.nrrej  from  paliwo as p LEFT JOIN samochod as s ON p.idsam = s.id order by p.datazak"
        End If

        Rek.otworzRs(strZapytalnia)
        Rek.Poczatek()

        ' Column names must match those used by the report template's data bindings.
        wynik = New DataTable("wyniki")
        dataSet.Tables.Add(wynik)
        wynik.Columns.Add("data")
        wynik.Columns.Add("dok")
        wynik.Columns.Add("pojazd")
        wynik.Columns.Add("opis")
        ' wartosc is typed as Decimal so the report can sum it; the other columns are plain
        ' strings.
        wynik.Columns.Add("wartosc", Type.GetType("System.Decimal"))
        ' The first record is copied before the loop, then the loop continues from the next one,
        ' so every returned row ends up in the table once.
        If Not Rek.czyKoniec Then
            Dim row As DataRow = wynik.NewRow
            ' Dates are stored as short-date strings in the current culture rather than as Date
            ' values.
            row("data") = Rek.WartoscD("datazak").ToShortDateString
            row("dok") = Rek.Wartosc("nrfak")
            row("pojazd") = Rek.Wartosc("nrrej")
            row("opis") = Rek.Wartosc("opis")
            row("wartosc") = Rek.WartoscS("cena")
            wynik.Rows.Add(row)

            Rek.Nastepny()
        End If
        Do While Not Rek.czyKoniec
            Dim pierwszy As Boolean = False
            Dim row As DataRow = wynik.NewRow
            row("data") = Rek.WartoscD("datazak").ToShortDateString
            row("dok") = Rek.Wartosc("nrfak")
            row("pojazd") = Rek.Wartosc("nrrej")
            row("opis") = Rek.Wartosc("opis")
            row("wartosc") = Rek.WartoscS("cena")

            wynik.Rows.Add(row)

            Rek.Nastepny()
        Loop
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

        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print; F12 also prints
        ' and F9 exports to PDF.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If

    End Sub

End Class
