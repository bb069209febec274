' Builds a FastReport listing of one contractor's unsettled documents (zaplacony=0), either sales
' or purchases, and shows it in the preview control or sends it to a printer. The constructor
' stores the filters and loads the report template. Podglad and Drukuj then apply page settings,
' create a fresh DataSet, call Naglowek for the header parameters and oblicz to fill the "wyniki"
' table, register the data and prepare the report. oblicz must run after the DataSet is created
' and before RegisterData, because it adds its table to that DataSet. An empty oddnia or dodnia
' leaves that side of the date range open.
Option Strict Off
Imports System.Math
Imports FastReport
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing

Public Class wydrukWNieRozliczonaKontrahenta
    Inherits wydrukPodglad

    ''' <summary>
    ''' Dates are held as entered text. An empty string leaves that bound open in both the header
    ''' and the query; otherwise oblicz converts the text with CType to Date.
    ''' </summary>
    Friend oddnia, dodnia As String
    Friend dataSet As DataSet
    Dim NettoR, VatR, BruttoR As Decimal
    ''' <summary>
    ''' Rodz 0 selects sales documents and their nazwa. Any other value is used as typdok.rodzaj,
    ''' and Rodz 1 shows nrdokdos instead of nazwa. When mKryterium equals "termin płatności", rows
    ''' are filtered by due date; any other value filters by issue date.
    ''' </summary>
    Dim Rodz As Long, mKryterium As String

    ''' <summary>
    ''' Contractor id. Every query in oblicz is restricted to dok.idkontr equal to this value.
    ''' </summary>
    Private m_Id As Integer

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal ID As Integer, ByVal rodzaj As Long, ByVal Kryterium As String, ByVal DataOd As String, ByVal DataDo As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mBaza = baza
        Rodz = rodzaj
        mKryterium = Kryterium
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        m_Id = ID

        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        ' The template comes from an embedded resource read through a memory stream, so no report
        ' file is needed on disk.
        Dim streamReport1 As New System.IO.MemoryStream(My.Resources.wydrukWNieRozliczonaSprzedaz)
        Report1.LoadFromString(ReadAll(streamReport1))
        ' Width settings from mDanePodstawowe are divided by this factor before they reach the
        ' template parameters sWartosc and sLp.
        Dim skala As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / skala)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / skala)
    End Sub
    ''' <summary>
    ''' Sets the footer, company block, title and optional date range parameters, and passes the
    ''' title to NazwaPliku.
    ''' </summary>
    Private Sub Naglowek()
        ' A licence value of 1 gets the short footer; any other value gets the longer text.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoice-app.example")
        End If

        ' Company lines are joined with Chr(10) so the template prints them as separate lines.
        Dim FirmaDane As String = Firma.Nazwa & Chr(10)
        FirmaDane = FirmaDane & Firma.Ulica & Chr(10)
        FirmaDane = FirmaDane & Firma.KodPoczt & " " & Firma.Miejscowosc & Chr(10)
        Dim NIP2 As String = ""
        ' The second tax number prefix is added only when it is not empty, followed by a space
        ' before the main number.
        If Firma.Nip2 <> "" Then
            NIP2 = Firma.Nip2 & " "
        End If
        FirmaDane = FirmaDane & "NIP: " & NIP2 & Firma.Nip & Chr(10)

        Report1.SetParameterValue("firma", FirmaDane)
        Dim Nag As String
        If Rodz = 0 Then
            Nag = "Sprzedaż nierozliczona"
        Else
            Nag = "Zakupy nierozliczone"
        End If
        NazwaPliku(Nag)
        Report1.SetParameterValue("zestawienie", Nag)

        ' When both dates are empty, the przedzial parameter is not set at all.
        If oddnia <> "" Or dodnia <> "" Then

            If oddnia <> "" And dodnia = "" Then
                Nag = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                Nag = "Do dnia " & dodnia
            Else
                Nag = "Od dnia " & oddnia & " do " & dodnia
            End If
            Report1.SetParameterValue("przedzial", Nag)
        End If

    End Sub
    Public Sub Podglad(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        ' Przekazanie ustawień strony
        Dim pStr As FastReport.ReportPage = Report1.FindObject("Page1")
        pStr.Landscape = Landscape
        Dim mmNaPunkty As Decimal = 3.93700787D
        pStr.LeftMargin = mar.Left / 3.9
        pStr.RightMargin = mar.Right / 3.9
        pStr.TopMargin = mar.Top / 3.9
        pStr.BottomMargin = mar.Bottom / 3.9

        ' Paper size is divided by mmNaPunkty and rounded. In landscape, width and height are
        ' swapped. sSzerokoscStrony is the paper width minus both margins, multiplied by 3.78 and
        ' rounded.
        If Landscape = True Then
            pStr.PaperHeight = Math.Round(papier.Width / mmNaPunkty)
            pStr.PaperWidth = Math.Round(papier.Height / mmNaPunkty)
            Dim sz As Integer = Math.Round((pStr.PaperWidth - pStr.LeftMargin - pStr.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", sz)
        Else
            pStr.PaperWidth = Math.Round(papier.Width / mmNaPunkty)
            pStr.PaperHeight = Math.Round(papier.Height / mmNaPunkty)
            Dim sz As Integer = Math.Round((pStr.PaperWidth - pStr.LeftMargin - pStr.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", sz)

        End If
        Report1.Preview = PreviewControl1
        ' A new DataSet on each call keeps a repeated preview from adding a second wyniki table.
        ' Naglowek and oblicz must both finish before RegisterData and Prepare.
        dataSet = New DataSet
        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same preparation as Podglad, but the prepared report goes to the printer named in
    ''' PrintSettings instead of the preview.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As System.Drawing.Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        ' Przekazanie ustawień strony
        Dim pStr As FastReport.ReportPage = Report1.FindObject("Page1")
        pStr.Landscape = Landscape
        Dim mmNaPunkty As Decimal = 3.93700787D
        pStr.LeftMargin = mar.Left / 3.9
        pStr.RightMargin = mar.Right / 3.9
        pStr.TopMargin = mar.Top / 3.9
        pStr.BottomMargin = mar.Bottom / 3.9
        If Landscape = True Then
            pStr.PaperHeight = Math.Round(papier.Width / mmNaPunkty)
            pStr.PaperWidth = Math.Round(papier.Height / mmNaPunkty)
            Dim sz As Integer = Math.Round((pStr.PaperWidth - pStr.LeftMargin - pStr.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", sz)
        Else
            pStr.PaperWidth = Math.Round(papier.Width / mmNaPunkty)
            pStr.PaperHeight = Math.Round(papier.Height / mmNaPunkty)
            Dim sz As Integer = Math.Round((pStr.PaperWidth - pStr.LeftMargin - pStr.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", sz)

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

    ''' <summary>
    ''' Builds an SQL query from the filters, reads it through cRekord, and copies each record into
    ''' the wyniki table of the current dataSet.
    ''' </summary>
    Public Sub oblicz()
        NettoR = 0
        VatR = 0
        BruttoR = 0
        Dim rs As New cRekord(mBaza)
        Dim kolumna, sqlw, od, do1 As String
        ' Picks the date column that the range filter compares: termin for due date, wyst for
        ' issue date.
        If mKryterium = "termin płatności" Then
            kolumna = "termin"
        Else
            kolumna = "wyst"
        End If

        Dim data As Date
        If oddnia <> "" Then
            data = CType(oddnia, Date)
            ' Dates are written into the SQL in year-month-day order between # delimiters, without
            ' zero padding, so the query does not follow the local date format of the input text.
            od = data.Year & "-" & data.Month & "-" & data.Day
        End If
        If dodnia <> "" Then
            data = CType(dodnia, Date)
            do1 = data.Year & "-" & data.Month & "-" & data.Day
        End If

        ' The subquery limits documents to types with finanse=1 and the chosen rodzaj.
        Dim typ As String
        If Rodz = 0 Then
            typ = "select id from typdok where finanse=1  and rodzaj=0"
        Else
            typ = "select id from typdok where finanse=1 and rodzaj=" & Rodz & ""
        End If

        ' There are four query shapes. Equal dates use a single-day equality, two different dates
        ' a closed range, one date an open range, and no dates no date filter. All of them keep
        ' zaplacony=0, the type subquery and the contractor id, and sort by issue date and then
        ' number.
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then
                'równe do siebie M2
                sqlw = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) as brutto2 FROM  Dok  where zaplacony=0 and (" & kolumna & "=#" & od & "#)  and dok.typ in (" & typ & ") and dok.idkontr=" & m_Id & " ORDER BY wyst , nr ;"
            Else
                'na przedziale
                sqlw = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) as brutto2 FROM  Dok  where zaplacony=0 and ((" & kolumna & ">=#" & od & "#) and (" & kolumna & "<=#" & do1 & "#))  and dok.typ in (" & typ & ") and dok.idkontr=" & m_Id & " ORDER BY wyst, nr ;"
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            'od dnia 
            sqlw = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono])as brutto2 FROM  Dok  where zaplacony=0 and ((" & kolumna & ">=#" & od & "#) )   and dok.typ in (" & typ & ") and dok.idkontr=" & m_Id & " ORDER BY wyst , nr ;"
        ElseIf oddnia = "" And dodnia <> "" Then
            'do dnia 
            sqlw = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono])as brutto2 FROM  Dok  where zaplacony=0 and ((" & kolumna & "<=#" & do1 & "#))   and dok.typ in (" & typ & ") and dok.idkontr=" & m_Id & " ORDER BY wyst , nr ;"
        Else
            sqlw = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono])as brutto2 FROM  Dok where zaplacony=0  and dok.typ in (" & typ & ") and dok.idkontr=" & m_Id & "  ORDER BY wyst, nr;"
        End If

        rs.otworzRs(sqlw)
        rs.Poczatek()

        ' dane faktur

        Dim tDane As New DataTable("wyniki")
        ' The table must be added before rows are filled so that RegisterData later sees it under
        ' the name wyniki.
        dataSet.Tables.Add(tDane)
        ' The column is named nazwaK while rows write Nazwak. DataTable column lookup ignores
        ' case, so both names reach the same column.
        Dim col As DataColumn = tDane.Columns.Add("nazwaK")
        col.Caption = "Kontrahent"
        tDane.Columns.Add("nazwa")
        tDane.Columns.Add("wyst")
        tDane.Columns.Add("termin")
        tDane.Columns.Add("brutto", GetType(System.Decimal))
        ' brutto2 is the amount still due: brutto minus zaplacono, or brutto when zaplacono is
        ' null. For example, 1000 with 400 paid gives 600.
        tDane.Columns.Add("brutto2", GetType(System.Decimal))

        ' The first record is copied before the loop, and the loop handles the rest the same way.
        ' An empty result leaves the table with no rows.
        If rs.czyKoniec = False Then

            Dim wr As DataRow = tDane.NewRow
            ' Dates are stored as short-date text, so the template receives strings rather than
            ' Date values.
            wr("wyst") = rs.WartoscD("wyst").ToShortDateString
            wr("Nazwak") = rs.Wartosc("Nazwak")
            If Rodz = 1 Then
                wr("nazwa") = rs.Wartosc("nrdokdos")
            Else
                wr("nazwa") = rs.Wartosc("nazwa")
            End If

            wr("termin") = rs.WartoscD("termin").ToShortDateString
            wr("brutto") = rs.WartoscS("brutto")
            wr("brutto2") = rs.WartoscS("brutto2")
            tDane.Rows.Add(wr)
            rs.Nastepny()

        End If

        While rs.czyKoniec = False
            Dim wr As DataRow = tDane.NewRow
            wr("Nazwak") = rs.Wartosc("Nazwak")
            wr("wyst") = rs.WartoscD("wyst").ToShortDateString

            If Rodz = 1 Then
                wr("nazwa") = rs.Wartosc("nrdokdos")
            Else
                wr("nazwa") = rs.Wartosc("nazwa")
            End If
            wr("termin") = rs.WartoscD("termin").ToShortDateString
            wr("brutto") = rs.WartoscS("brutto")
            wr("brutto2") = rs.WartoscS("brutto2")
            tDane.Rows.Add(wr)
            rs.Nastepny()

        End While

    End Sub
    ''' <summary>
    ''' Prints whatever the preview control currently shows, without preparing the report again.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.PreviewControl1.Print()
    End Sub
    Private Sub wydrukDokument_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F12 prints the shown preview and F9 saves it through zapiszPDF.
        Select Case e.KeyCode
            Case Keys.F12
                PreviewControl1.Print()
            Case Keys.F9
                Me.zapiszPDF()
        End Select
        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Me.PreviewControl1.Print()
        End If

    End Sub

End Class
