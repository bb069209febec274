' Builds a summary of net sales per product for one contractor over a date range and previews or
' prints it with FastReport. The constructor stores the database, date bounds and contractor id
' and refreshes company data. Podglad and Drukuj apply printer, margins and paper to Page1, create
' a fresh DataSet, fill parameters in Naglowek, build the wyniki table of product name and net
' total in oblicz, register the data and prepare the report. Rows arrive with the largest total
' first.
Imports System.Data.OleDb
Imports FastReport
Public Class wydrukWykresObrotyKlientaKolowy
    Friend oddnia As String
    Friend dodnia As String
    Friend dataSet As DataSet
    ''' <summary>
    ''' Contractor whose name heads the report and whose documents are summed.
    ''' </summary>
    Private m_Id As Int64

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal id As Int64, ByVal DataOd As String, ByVal DataDo As String)

        ' Ta wywo³anie jest wymagane przez projektanta.
        InitializeComponent()

        ' Tu nale¿y umieœciæ ew. dodatkowy kod inicjuj¹cy
        mBaza = baza
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        m_Id = id
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub
    Private Sub Naglowek()
        ' Naglowek
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.wystawianie-dokumentow.example")
        End If
        Dim tresc As String
        Dim nip As String
        tresc = Firma.Nazwa & (vbLf)
        tresc = tresc & Firma.Ulica & ("" & vbLf)
        tresc = tresc & Firma.KodPoczt & " " & Firma.Miejscowosc & (vbLf)
        nip = ""
        If Firma.Nip2 <> "" Then
            nip = Firma.Nip2 & " "
        End If
        tresc = tresc & "NIP: " & nip & Firma.Nip & (vbLf)
        Report1.SetParameterValue("firma", tresc)
        Dim Nazwakh As String = ""
        Dim Kh As New cKontrahent(mBaza)
        Kh.Id = m_Id
        Kh.CzyJest()
        Kh.Poczatek()
        Nazwakh = Kh.Nazwa
        tresc = "Zestawienie sprzedaży na dzień " & Now.Date
        Report1.SetParameterValue("zestawienie", Nazwakh)
        ' The range line is set only when at least one bound is non-empty; otherwise przedzial
        ' keeps its layout value.
        If oddnia <> "" Or dodnia <> "" Then
            tresc = "Od dnia " & oddnia & " do dnia " & dodnia
            Report1.SetParameterValue("przedzial", tresc)
        End If
    End Sub


    Public Sub Podglad(ByVal mar As Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        ' Podglad zestawienie
        Report1.PrintSettings.Printer = PrinterName
        Dim page As ReportPage = Report1.FindObject("Page1")
        page.Landscape = Landscape
        ' Hundredths of an inch divided by 3.9 give approximate millimetres, so one inch (100)
        ' becomes about 25.6 mm.
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9
        ' In landscape the PaperSize width becomes the page height. An A4 size of 827 by 1169
        ' gives width 297 and height 210 after dividing by 3.938 and rounding.
        If Landscape Then
            page.PaperHeight = Convert.ToInt16(papier.Width / 3.938)
            page.PaperWidth = Convert.ToInt16(papier.Height / 3.938)
        Else
            page.PaperWidth = Convert.ToInt16(papier.Width / 3.938)
            page.PaperHeight = Convert.ToInt16(papier.Height / 3.938)
        End If
        Report1.Preview = PreviewControl1
        ' A fresh DataSet per run keeps the wyniki table name from being added twice, which would
        ' throw.
        dataSet = New DataSet
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)

        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub
    Public Sub Drukuj(ByVal mar As Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        ' Podglad zestawienie
        Report1.PrintSettings.Printer = PrinterName
        Dim page As ReportPage = Report1.FindObject("Page1")
        page.Landscape = Landscape
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9
        If Landscape Then
            page.PaperHeight = Convert.ToInt16(papier.Width / 3.938)
            page.PaperWidth = Convert.ToInt16(papier.Height / 3.938)
        Else
            page.PaperWidth = Convert.ToInt16(papier.Width / 3.938)
            page.PaperHeight = Convert.ToInt16(papier.Height / 3.938)
        End If
        Report1.Preview = PreviewControl1
        dataSet = New DataSet
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)

        Report1.Prepare()
        ' Same steps as Podglad, but the prepared report is printed on PrinterName instead of
        ' being shown in the preview.
        Report1.Print()
        Glo.Cursor = Cursors.Default
    End Sub
    Public Sub oblicz()
        ' Podglad zestawienie
        Dim rekord2 As New cRekord(mBaza)


        ' Net values come from the dane lines of each qualifying document, joined through nrdok.
        ' The left join keeps lines whose idtow has no towar row, giving them a null name.
        ' Grouping by idtow and nazwa yields one total per product, sorted from highest to lowest,
        ' and # is stripped from the bounds because it delimits Jet date literals.
        Dim zapyt As String = "SELECT  sum(dane.netto) as netto2,towar.nazwa FROM  (Dok inner join dane on dane.nrdok=dok.id) left join towar on towar.id=dane.idtow " & _
                 " where ((dok.wyst>=#" & Replace(oddnia, "#", "") & "#) and (dok.wyst<=#" & Replace(dodnia, "#", "") & "#)) " & _
                 " and dok.typ in (select id from typdok where finanse=1  and rodzaj=0)" & _
                 " and dok.idkontr= " & m_Id & _
                 " group by dane.idtow,towar.nazwa" & _
                 " order by sum(dane.netto) desc "

        rekord2.otworzRs(zapyt)
        Dim i As Int64 = 1
        Dim wynik As DataTable
        wynik = New DataTable("wyniki")
        dataSet.Tables.Add(wynik)
        ' The two columns hold each product's total and its name, and rows are added in the order
        ' the query returns them.
        wynik.Columns.Add("netto", GetType(Decimal))
        wynik.Columns.Add("nazwa", GetType(String))
        If Not rekord2.czyKoniec() Then
            Dim wiersz As DataRow = wynik.NewRow
            wiersz.Item("nazwa") = rekord2.Wartosc("nazwa")
            ' DataRow column lookup ignores case, so Netto fills the netto column.
            wiersz.Item("Netto") = rekord2.WartoscS("Netto2")
            wynik.Rows.Add(wiersz)
            rekord2.Nastepny()
        End If
        ' After the first record, the loop copies each remaining record the same way until
        ' czyKoniec reports the end.
        While Not rekord2.czyKoniec()
            Dim przerwa As Boolean = False
            i += 1
            Dim wiersz2 As DataRow = wynik.NewRow
            wiersz2.Item("nazwa") = rekord2.Wartosc("nazwa")

            wiersz2.Item("netto") = rekord2.WartoscS("netto2")
            wynik.Rows.Add(wiersz2)
            rekord2.Nastepny()
        End While
    End Sub
    ''' <summary>
    ''' F12 and Ctrl+P print from the preview control and F9 calls zapiszPDF; Ctrl+P matches only
    ''' when Control is the sole modifier.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyClass.KeyDown
        Select Case e.KeyCode
            Case Keys.F12
                PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()
        End Select
        If (e.KeyCode = Keys.P) And (e.Modifiers = Keys.Control) Then
            PreviewControl1.Print()
        End If
    End Sub
End Class
