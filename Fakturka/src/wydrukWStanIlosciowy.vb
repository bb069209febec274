' Builds a printable quantity-on-hand list of goods with FastReport and either previews it in the
' form's PreviewControl1 or sends it straight to the printer. The constructor loads the report
' layout from an embedded resource and sets the column-width parameters. Podglad and Drukuj then
' take the same steps in the same order: apply page geometry, create a new DataSet, fill header
' parameters (Naglowek), fill the "wyniki" table (oblicz), register the data and prepare the
' report. oblicz depends on dataSet already existing, so it cannot be called on its own before one
' of those two methods.
Imports System.Drawing.Printing
Imports FastReport
Imports system.io

Public Class wydrukWStanIlosciowy
    Inherits wydrukPodglad

    ''' <summary>
    ''' Replaced on every Podglad or Drukuj call, and holds only the "wyniki" table that oblicz
    ''' adds.
    ''' </summary>
    Friend dataSet As DataSet


    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mBaza = baza

        Me.glo = gl
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        Dim st As New MemoryStream(My.Resources.wydrukWStanIlosciowy)
        Report1.LoadFromString(ReadAll(st))
        ' Each stored column width is divided by this factor before it reaches the layout, so a
        ' stored width of 50 becomes a parameter of about 58.15.
        Dim proporcja As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / proporcja)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / proporcja)
        Report1.SetParameterValue("sJm", mDanePodstawowe.szJm / proporcja)
    End Sub
    ''' <summary>
    ''' Sets the footer text by licence, the company address block and the report title, all as
    ''' report parameters.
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

        ' The company block is name, street, then postcode and town, then NIP, one item per line,
        ' separated by vbLf.
        s = Firma.Nazwa & vbLf
        f = s & Firma.Ulica & vbLf & Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf
        ' When Nip2 is set it is printed, followed by a space, in front of the main NIP on the
        ' same line.
        If Firma.Nip2 <> "" Then
            nip = Firma.Nip2 & " "
        End If
        f = f & "NIP: " & nip & Firma.Nip & vbLf

        Report1.SetParameterValue("firma", f)
        s = "Stan ilościowy towarów"

        Me.NazwaPliku(s)
        Report1.SetParameterValue("zestawienie", s)
    End Sub
    Public Sub Podglad(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)

        ' The wait cursor is set on the object passed in as gl, and is restored only when the
        ' whole method completes.
        glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName

        Dim page1 As FastReport.ReportPage = Report1.FindObject("Page1")

        page1.Landscape = Landscape
        Dim mmNaCM As Decimal = 3.93700787D
        ' Margins are divided by 3.9, so a margin of 100 becomes about 25.64 on the report page.
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9

        ' In landscape the paper's width and height are swapped, so the report page is wider than
        ' it is tall.
        If Landscape = True Then
            page1.PaperHeight = Math.Round(papier.Width / mmNaCM)
            page1.PaperWidth = Math.Round(papier.Height / mmNaCM)
            ' Example: paper width 827 gives Math.Round(210.06) = 210, and with 25.64 on each side
            ' (210 − 51.28) × 3.78 ≈ 599.96, which rounds to 600.
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78) ' 3.78 piksela na milimetr  =padding
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            page1.PaperWidth = Math.Round(papier.Width / mmNaCM)
            page1.PaperHeight = Math.Round(papier.Height / mmNaCM)
            Dim szer As Integer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78) ' 3.78 piksela na milimetr  =padding
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If

        Report1.Preview = PreviewControl1
        ' A new DataSet on each run keeps oblicz from adding a second "wyniki" table, which
        ' DataTableCollection rejects as a duplicate name.
        dataSet = New DataSet
        Me.Naglowek()
        Me.oblicz()
        Report1.RegisterData(dataSet)

        Report1.Prepare()
        Report1.ShowPrepared()
        glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same steps as Podglad, except that the prepared report is printed to PrinterName rather than
    ''' shown.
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
    ''' Copies every matching goods record into "wyniki" in name order; an empty result leaves the
    ''' table with its columns but no rows.
    ''' </summary>
    Public Sub oblicz()

        Dim RekTW As New cRekord(mBaza)
        Dim sel As String
        Dim dataTable As New DataTable("wyniki")
        dataSet.Tables.Add(dataTable)
        Dim nowyRow As System.Data.DataRow


        dataTable.Columns.Add("nazwa")
        dataTable.Columns.Add("indeks")
        dataTable.Columns.Add("jm")
        dataTable.Columns.Add("stan", Type.GetType("System.Decimal"))

        ' Only goods with status 0 and rodzaj '0' are listed; of the columns selected, only nazwa,
        ' kod, jm and stan are copied into the table.
        sel = "Select towar.id,towar.indeks as kod,towar.nazwa,towar.jm, towar.cena,towar.cenab, slownik.kod as vat,  towar.stan from  towar LEFT JOIN slownik ON towar.vat = slownik.id where status=0 and towar.rodzaj='0' order by towar.nazwa "
        RekTW.otworzRs(sel)
        RekTW.Poczatek()
        If Not RekTW.czyKoniec Then

            While Not RekTW.czyKoniec

                nowyRow = dataTable.NewRow()
                nowyRow("nazwa") = RekTW.Wartosc("nazwa")
                nowyRow("indeks") = RekTW.Wartosc("kod")
                nowyRow("jm") = RekTW.Wartosc("jm")
                ' stan is read with WartoscS so that it fits the Decimal column declared above.
                nowyRow("stan") = RekTW.WartoscS("stan")
                dataTable.Rows.Add(nowyRow)

                RekTW.Nastepny()
            End While
        End If
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 and Ctrl+P print from the preview, and F9 calls zapiszPDF.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.F12
                PreviewControl1.Print()

            Case Keys.F9
                Me.zapiszPDF()
        End Select
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If
    End Sub

End Class
