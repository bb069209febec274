' Builds a printed price list of selected goods with FastReport. The constructor stores which text
' columns and price levels A to D (net and/or gross) to show, loads the report layout from an
' embedded resource and sets the column-width parameters. Podglad and Drukuj apply the printer,
' orientation, paper and margins to Page1, then call Naglowek for header parameters and oblicz to
' fill a new DataSet. They then register that DataSet and either show the preview or print.
Imports PoleTekstowe
Imports ADODB
Public Class wydrukWCennik
    Inherits Fakturka.wydrukPodglad

    ''' <summary>
    ''' List form whose Tabelka supplies the ids of the goods to include.
    ''' </summary>
    Dim obj As frmListaTowarow
    ''' <summary>
    ''' Holds the "wyniki" table that oblicz adds, so it must be a new DataSet before each oblicz
    ''' call, as Podglad and Drukuj ensure.
    ''' </summary>
    Friend dataSet As System.Data.DataSet
    ''' <summary>
    ''' Column switches copied from the constructor; they decide which cells oblicz fills and are
    ''' also passed to the layout as the czy* parameters.
    ''' </summary>
    Private nazwa As Boolean
    Private kod As Boolean
    Private cenaA As Boolean
    Private cenaB As Boolean
    Private cenaC As Boolean
    Private cenaD As Boolean
    Private netto As Boolean
    Private brutto As Boolean


    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal lista As frmListaTowarow, ByVal czyNazwa As Boolean, ByVal czyKod As Boolean, ByVal czyCenaA As Boolean, ByVal czyCenaB As Boolean, ByVal czyCenaC As Boolean, ByVal czyCenaD As Boolean, ByVal czyNetto As Boolean, ByVal czyBrutto As Boolean)
        ' To wywołanie jest wymagane przez projektanta.
        InitializeComponent()
        ' Dodaj wszelkie inicjowania po wywołaniu metody InitializeComponent().
        mBaza = baza
        Glo = gl
        nazwa = czyNazwa
        kod = czyKod
        cenaA = czyCenaA
        cenaB = czyCenaB
        cenaC = czyCenaC
        cenaD = czyCenaD
        netto = czyNetto
        brutto = czyBrutto
        obj = lista


        ' Refreshed here so Naglowek can read the company name, address and tax numbers later.
        Firma = New cFirma(mBaza)
        Firma.Odswierz()


        Dim s As New IO.MemoryStream(My.Resources.wydrukWCennik)
        Report1.LoadFromString(ReadAll(s))

        ' Each width is divided by this factor, so a width of 20 becomes about 23.26.
        Dim skala As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", CType(mDanePodstawowe.szWartosc, Decimal) / skala)
        Report1.SetParameterValue("sLp", CType(mDanePodstawowe.szLp, Decimal) / skala)
        Report1.SetParameterValue("sJm", CType(mDanePodstawowe.szJm, Decimal) / skala)

    End Sub
    Private Sub Naglowek()
        ' A Licencja value of 1 gives the short footer; any other value gives the longer one.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.wystawianie-faktur.example")
        End If
        Dim firmaTekst As String

        ' Company block lines are joined with Chr(10) line feeds.
        firmaTekst = Firma.Nazwa & Chr(10)
        firmaTekst &= Firma.Ulica & Chr(10)
        firmaTekst &= Firma.KodPoczt & " " & Firma.Miejscowosc & Chr(10)
        Dim nip2 As String = ""
        ' Nip2 and a space are prefixed only when Nip2 is non-empty, so Nip2 "PL" with Nip "123"
        ' gives "NIP: PL 123".
        If Firma.Nip2 <> "" Then
            nip2 = Firma.Nip2 & " "
        End If
        firmaTekst &= "NIP: " & nip2 & Firma.Nip & Chr(10)
        Report1.SetParameterValue("firma", firmaTekst)

        Dim zestawienie As String = "Cennik towarów"
        NazwaPliku(zestawienie)

        Report1.SetParameterValue("zestawienie", zestawienie)
        Report1.SetParameterValue("przedzial", "")
        ' The same column switches used in oblicz are exposed to the report layout as parameters.
        Report1.SetParameterValue("czyNetto", netto)
        Report1.SetParameterValue("czyBrutto", brutto)
        Report1.SetParameterValue("czyNazwa", nazwa)
        Report1.SetParameterValue("czyKod", kod)
        Report1.SetParameterValue("czyCenaA", cenaA)
        Report1.SetParameterValue("czyCenaB", cenaB)
        Report1.SetParameterValue("czyCenaC", cenaC)
        Report1.SetParameterValue("czyCenaD", cenaD)

    End Sub
    Public Sub Podglad(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName

        Dim sz As Integer
        Dim pg1 As FastReport.ReportPage
        pg1 = CType(Report1.FindObject("Page1"), FastReport.ReportPage)
        pg1.Landscape = Landscape
        Dim mm As Decimal
        ' PaperSize is in hundredths of an inch, and 3.937 hundredths make a millimetre, so an A4
        ' width of 827 becomes round(210.06) = 210 mm.
        mm = CType(3.93700787, Decimal)

        ' Margins use a divisor of 3.9 instead, so 100 becomes about 25.64.
        pg1.LeftMargin = mar.Left / 3.9
        pg1.RightMargin = mar.Right / 3.9
        pg1.TopMargin = mar.Top / 3.9
        pg1.BottomMargin = mar.Bottom / 3.9
        ' In landscape, width and height are swapped. A4 with 100 margins gives a width of 297,
        ' and (297 - 25.64 - 25.64) * 3.78 is about 928.8, stored as 929.
        If Landscape = True Then
            pg1.PaperHeight = Math.Round(papier.Width / mm)
            pg1.PaperWidth = Math.Round(papier.Height / mm)
            sz = (pg1.PaperWidth - pg1.LeftMargin - pg1.RightMargin) * 3.78
            Report1.SetParameterValue("sSzerokoscStrony", sz)
        Else
            pg1.PaperWidth = Math.Round(papier.Width / mm)
            pg1.PaperHeight = Math.Round(papier.Height / mm)
            Dim sz2 As Integer
            sz2 = (pg1.PaperWidth - pg1.LeftMargin - pg1.RightMargin) * 3.78
            Report1.SetParameterValue("sSzerokoscStrony", sz2)
        End If
        ' The preview target is set before Prepare so that ShowPrepared renders into this form's
        ' control.
        Report1.Preview = PreviewControl1  'ustaw widok na kontrolke z Form 
        ' A new DataSet is needed on every call, because adding a second "wyniki" table to the
        ' same DataSet would throw.
        dataSet = New DataSet


        ' Header parameters and data must be ready before RegisterData and Prepare.
        Naglowek() 'wstaw nagłówek
        oblicz() 'oblicz wartości

        Report1.RegisterData(dataSet) 'wstaw dataset
        Report1.Prepare() 'przygotuj raport
        Report1.ShowPrepared() 'pokaz przygotowane
        Glo.Cursor = Cursors.Default
    End Sub
    'Drukuje dokument
    Public Sub Drukuj(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)
        ' Uses the same page setup as Podglad, but ends by sending the prepared report to the
        ' printer named in PrintSettings.
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim sz As Integer
        Dim pg1 As FastReport.ReportPage
        pg1 = CType(Report1.FindObject("Page1"), FastReport.ReportPage)
        pg1.Landscape = Landscape
        Dim mm As Decimal
        mm = CType(3.93700787, Decimal)

        pg1.LeftMargin = mar.Left / 3.9
        pg1.RightMargin = mar.Right / 3.9
        pg1.TopMargin = mar.Top / 3.9
        pg1.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            pg1.PaperHeight = Math.Round(papier.Width / mm)
            pg1.PaperWidth = Math.Round(papier.Height / mm)
            sz = (pg1.PaperWidth - pg1.LeftMargin - pg1.RightMargin) * 3.78
            Report1.SetParameterValue("sSzerokoscStrony", sz)
        Else
            pg1.PaperWidth = Math.Round(papier.Width / mm)
            pg1.PaperHeight = Math.Round(papier.Height / mm)
            Dim sz2 As Integer
            sz2 = (pg1.PaperWidth - pg1.LeftMargin - pg1.RightMargin) * 3.78
            Report1.SetParameterValue("sSzerokoscStrony", sz2)
        End If
        Report1.Preview = PreviewControl1  'ustaw widok na kontrolke z Form

        dataSet = New DataSet

        Naglowek() 'wstaw nagłówek
        oblicz() 'oblicz wartości

        Report1.RegisterData(dataSet) 'wstaw dataset
        Report1.Prepare() 'przygotuj raport
        Report1.Print()
        Glo.Cursor = Cursors.Default
    End Sub

    'Obliczanai wynikow
    Public Sub oblicz()
        ' Text columns are untyped. Price columns are Decimal, and a cell whose switch is off
        ' stays DBNull.
        Dim dataTable As System.Data.DataTable = New System.Data.DataTable("wyniki")
        dataSet.Tables.Add(dataTable)
        dataTable.Columns.Add("nazwa")
        dataTable.Columns.Add("indeks")
        dataTable.Columns.Add("vat")
        dataTable.Columns.Add("jm")
        dataTable.Columns.Add("nettoA", Type.GetType("System.Decimal"))
        dataTable.Columns.Add("bruttoA", Type.GetType("System.Decimal"))
        dataTable.Columns.Add("nettoB", Type.GetType("System.Decimal"))
        dataTable.Columns.Add("bruttoB", Type.GetType("System.Decimal"))
        dataTable.Columns.Add("nettoC", Type.GetType("System.Decimal"))
        dataTable.Columns.Add("bruttoC", Type.GetType("System.Decimal"))
        dataTable.Columns.Add("nettoD", Type.GetType("System.Decimal"))
        dataTable.Columns.Add("bruttoD", Type.GetType("System.Decimal"))
        Dim rekord As New cRekord(mBaza)


        Dim wiersz As System.Data.DataRow
        ' The id list starts with -1 so the IN clause is never empty; ids 5 and 9 give "-1,5,9".
        Dim numerTowaru As String = "-1"
        Dim i As Integer = 0
        Try
            ' Collection stops at the first entry that converts to False. Any exception, such as
            ' reading past the table's end, only ends the loop with the ids gathered so far.
            Do While obj.Tabelka(i, 0)
                numerTowaru = numerTowaru & "," & obj.Tabelka(i, 0)
                i += 1
            Loop
        Catch ex As Exception
        End Try

        ' Only goods with status 0 are selected, ordered by name. The LEFT JOIN keeps goods
        ' without a matching slownik row, whose kods is then empty.
        Dim Zapytanie As String = "SELECT Towar.*, slownik.kod as kods, slownik.wartosc  as wartoscs FROM Towar LEFT JOIN slownik ON Towar.vat = slownik.id where towar.status=0 and Towar.id in (" & numerTowaru & ") order by Towar.nazwa;"
        rekord.otworzRs(Zapytanie)

        rekord.Poczatek()

        ' Each record becomes one row of the table, in query order.
        Do Until rekord.czyKoniec

            wiersz = dataTable.NewRow()
            ' Name and index are filled only when their switch is on, while vat code and unit are
            ' always filled.
            If nazwa = True Then wiersz.Item("nazwa") = rekord.Wartosc("nazwa")
            If kod = True Then wiersz.Item("indeks") = rekord.Wartosc("indeks")
            wiersz.Item("vat") = rekord.Wartosc("kods")
            wiersz.Item("jm") = rekord.Wartosc("jm")
            ' A price cell needs both its level switch and its net or gross switch. For example,
            ' cenaB with brutto fills bruttoB from cenab2, while nettoB stays empty when netto is
            ' off.
            If cenaA = True And netto = True Then wiersz.Item("nettoA") = rekord.WartoscS("cena")
            If cenaA = True And brutto = True Then wiersz.Item("bruttoA") = rekord.WartoscS("cenab")
            If cenaB = True And netto = True Then wiersz.Item("nettoB") = rekord.WartoscS("cena2")
            If cenaB = True And brutto = True Then wiersz.Item("bruttoB") = rekord.WartoscS("cenab2")
            If cenaC = True And netto = True Then wiersz.Item("nettoC") = rekord.WartoscS("cena3")
            If cenaC = True And brutto = True Then wiersz.Item("bruttoC") = rekord.WartoscS("cenab3")
            If cenaD = True And netto = True Then wiersz.Item("nettoD") = rekord.WartoscS("cena4")
            If cenaD = True And brutto = True Then wiersz.Item("bruttoD") = rekord.WartoscS("cenab4")

            dataTable.Rows.Add(wiersz)
            rekord.Nastepny()
        Loop
    End Sub
    ''' <summary>
    ''' Prints whatever the preview control currently shows, without preparing the report again.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub
    Private Sub wydrukDokument_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 saves a PDF and F12 prints the preview.
        Select Case e.KeyCode
            Case Keys.F9
                zapiszPDF()
            Case Keys.F12
                PreviewControl1.Print()
        End Select
        ' Modifiers must equal exactly Control, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If
    End Sub
End Class
