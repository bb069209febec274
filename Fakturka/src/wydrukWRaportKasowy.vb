' Builds a one-day cash or bank report with FastReport. The constructor loads the report template
' and records the day and report kind. Podglad or Drukuj then sizes the page, fills the header
' parameters in Naglowek, and collects the day's finance entries into a fresh DataSet in oblicz.
' They then register that data and prepare the report. Naglowek and oblicz both read oddnia and
' Rodzaj, and oblicz also sets the opening-balance parameter, so both must run before Prepare.
Imports FastReport

Public Class wydrukWRaportKasowy
    Inherits wydrukPodglad

    ''' <summary>
    ''' Report day kept as text; Naglowek and oblicz convert it to Date with VB's culture-dependent
    ''' implicit conversion, which throws if the text is not a valid date.
    ''' </summary>
    Friend oddnia As String
    ''' <summary>
    ''' The constructor sets this to an empty string, so every branch that reads it takes its
    ''' single-day or start-only path.
    ''' </summary>
    Friend dodnia As String
    Friend dataSet As DataSet
    Private NettoR As Decimal
    Private VatR As Decimal
    Private BruttoR As Decimal
    Private Rodzaj As Integer ' 0 kasa 1 bank
    ''' <summary>
    ''' Stores the database and form references, takes NaDzien as the report day and Typ as the
    ''' report kind, reloads company data, and loads the report layout from an embedded resource.
    ''' </summary>
    Sub New(ByVal baza As Fakturka.cBaza, ByVal gl As Object, ByVal NaDzien As String, ByVal Typ As Integer)

        InitializeComponent()

        mBaza = baza
        Glo = gl

        dodnia = ""
        oddnia = NaDzien
        Rodzaj = Typ
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        Dim my_stream As New System.IO.MemoryStream(My.Resources.wydrukWRaportKasowy)
        Report1.LoadFromString(ReadAll(my_stream))
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / 0.85978835978836D)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / 0.85978835978836D)
    End Sub

    ''' <summary>
    ''' Fills the footer, company block and title parameters from Firma and the report day.
    ''' </summary>
    Private Sub Naglowek()
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoice-app.example")
        End If

        Dim k As String
        Dim d As Date
        Dim nipy As String
        k = Firma.Nazwa & vbLf
        k = k & Firma.Ulica & vbLf & Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf

        nipy = ""
        ' A second NIP value, when present, is printed before the main one on the same line.
        If Firma.Nip2 <> "" Then
            nipy = Firma.Nip2 & " "
        End If

        k = k & "NIP: " & nipy & Firma.Nip & vbLf
        Report1.SetParameterValue("firma", k)

        d = oddnia
        If Rodzaj = 0 Then
            ' The report number is the count of days since January 1 of the day's year, then a
            ' slash and the year's last two digits; January 1 gives 0 and February 1 gives 31.
            k = "Raport kasowy nr RK " & CStr(DateDiff(DateInterval.Day, CDate(CStr(d.Year) & "/01/01"), d)) & "/" & Mid(CStr(d.Year), 3) & " na dzień " & oddnia
        Else
            k = "Raport bankowy nr RB " & CStr(DateDiff(DateInterval.Day, CDate(CStr(d.Year) & "/01/01"), d)) & "/" & Mid(CStr(d.Year), 3) & " na dzień " & oddnia
        End If
        NazwaPliku(k)
        Report1.SetParameterValue("zestawienie", k)
        If oddnia <> "" Or dodnia <> "" Then
            If oddnia <> "" And dodnia = "" Then
                k = "za okres od " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                k = "za okres do " & dodnia
            ElseIf oddnia = dodnia And dodnia <> "" Then
                k = "na dzień " & dodnia
            Else
                k = "za okres od " & oddnia & " do " & dodnia
            End If
        End If
    End Sub

    ''' <summary>
    ''' Configures the page from printer settings, builds the data and shows the prepared report in
    ''' PreviewControl1.
    ''' </summary>
    Public Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor

        Report1.PrintSettings.Printer = PrinterName
        Dim Page = DirectCast(Report1.FindObject("Page1"), ReportPage)
        Page.Landscape = Landscape
        Dim mili As Decimal
        ' PaperSize values are in hundredths of an inch, and FastReport page sizes are in
        ' millimetres, so dividing by about 3.937 converts them.
        mili = 3.93700787
        Page.LeftMargin = mar.Left / 3.9
        Page.RightMargin = mar.Right / 3.9
        Page.TopMargin = mar.Top / 3.9
        Page.BottomMargin = mar.Bottom / 3.9
        Dim szer As Integer
        ' In landscape the paper's width and height are swapped before being applied to the page.
        If Landscape = True Then
            Page.PaperHeight = Math.Round(papier.Width / mili)
            Page.PaperWidth = Math.Round(papier.Height / mili)
            ' Printable width in millimetres times 3.78 gives roughly pixels at 96 dpi, which the
            ' template receives as sSzerokoscStrony.
            szer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            Page.PaperWidth = Math.Round(papier.Width / mili)
            Page.PaperHeight = Math.Round(papier.Height / mili)
            szer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        End If

        Report1.Preview = PreviewControl1
        ' A new DataSet on every call keeps oblicz from adding a second "wyniki" table, which
        ' DataSet.Tables.Add would reject as a duplicate name.
        dataSet = New DataSet
        Naglowek()
        oblicz()
        ' Registration must follow oblicz, because the table is only filled there.
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Same page and data setup as Podglad, but sends the report straight to the printer instead of
    ''' showing it.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName

        Dim Page = DirectCast(Report1.FindObject("Page1"), ReportPage)
        Page.Landscape = Landscape
        Dim mili As Decimal
        mili = 3.93700787
        Page.LeftMargin = mar.Left / 3.9
        Page.RightMargin = mar.Right / 3.9
        Page.TopMargin = mar.Top / 3.9
        Page.BottomMargin = mar.Bottom / 3.9
        Dim szer As Integer
        If Landscape = True Then
            Page.PaperHeight = Math.Round(papier.Width / mili)
            Page.PaperWidth = Math.Round(papier.Height / mili)
            szer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
        Else
            Page.PaperWidth = Math.Round(papier.Width / mili)
            Page.PaperHeight = Math.Round(papier.Height / mili)
            szer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)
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
    ''' Loads one day's entries into the "wyniki" table and sets the opening balance "poprzednio".
    ''' </summary>
    Sub oblicz()
        NettoR = 0
        VatR = 0
        BruttoR = 0
        Dim k As String, rek As DataRow
        Dim Rek2 As DataRow
        Dim rk As cRekord
        Dim d As Date, ds As String
        rk = New cRekord(mBaza)
        Dim sql, typ As String
        ' The subquery picks document types with typ_dok 4 for the cash report or 5 for any other
        ' Rodzaj.
        If Rodzaj = 0 Then
            typ = "select id from typdok where  typ_dok=4"
        Else
            typ = "select id from typdok where  typ_dok=5"
        End If

        If oddnia <> "" Then
            d = oddnia
            ' The date text has no zero padding, so month 3 and day 7 give year-3-7; it is placed
            ' between # delimiters as a date literal in the SQL.
            ds = d.Year & "-" & d.Month & "-" & d.Day
        End If
        If dodnia <> "" Then
            d = dodnia
            k = d.Year & "-" & d.Month & "-" & d.Day
        End If

        sql = "SELECT * FROM  finanse  where (data=#" & ds & "#)  and finanse.typ in (" & typ & ") ORDER BY data , nr ;"
        rk.otworzRs(sql)
        Dim table As DataTable, col As DataColumn
        table = New DataTable("wyniki")
        dataSet.Tables.Add(table)
        col = table.Columns.Add("nazwaK")
        col.Caption = "Kontrahent"
        table.Columns.Add("nazwa")
        table.Columns.Add("opis")
        table.Columns.Add("wn", Type.GetType("System.Decimal"))
        table.Columns.Add("ma", Type.GetType("System.Decimal"))

        ' The first row is copied before the loop; the loop then handles every remaining row the
        ' same way.
        If rk.czyKoniec = False Then
            rek = table.NewRow
            rek("nazwak") = rk.Wartosc("nazwak")
            rek("nazwa") = rk.Wartosc("nazwa")
            rek("opis") = rk.Wartosc("opis")
            ' A positive amount goes to the wn column. A zero or negative amount goes to ma with
            ' its sign flipped, so kwota -50 gives wn 0 and ma 50.
            If rk.WartoscS("kwota") > 0 Then
                rek("wn") = rk.WartoscS("kwota")
                rek("ma") = 0
            Else
                rek("wn") = 0
                rek("ma") = -rk.WartoscS("kwota")
            End If
            table.Rows.Add(rek)
            rk.Nastepny()
        End If

        While rk.czyKoniec = False
            Rek2 = table.NewRow
            Rek2("Nazwak") = rk.Wartosc("nazwak")
            Rek2("nazwa") = rk.Wartosc("nazwa")
            Rek2("opis") = rk.Wartosc("opis")
            If rk.WartoscS("kwota") > 0 Then
                Rek2("wn") = rk.WartoscS("kwota")
                Rek2("ma") = 0
            Else
                Rek2("wn") = 0
                Rek2("ma") = -rk.WartoscS("kwota")
            End If
            table.Rows.Add(Rek2)
            rk.Nastepny()
        End While

        ' The opening balance is the zamkniecia value of the latest report of the same kind dated
        ' strictly before this day, or 0 when no such report exists.
        If oddnia <> "" Then
            Dim poprzednio As Decimal
            poprzednio = 0
            Dim rk2 As cRekord
            rk2 = New cRekord(mBaza)
            sql = "SELECT top 1 data, zamkniecia FROM  raport_kasowy  where typ= " & CStr(Rodzaj) & " and  data" & "<#" & ds & "#   order by data desc;"
            rk2.otworzRs(sql)
            If rk2.czyKoniec = False Then
                poprzednio = rk2.WartoscS("zamkniecia")
            End If
            Report1.SetParameterValue("poprzednio", poprzednio)
        Else
            Report1.SetParameterValue("poprzednio", 0)
        End If
    End Sub
    ''' <summary>
    ''' Prints the report already shown in the preview without rebuilding it.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.F9
                zapiszPDF()
            Case Windows.Forms.Keys.F12
                PreviewControl1.Print()
        End Select
        ' Ctrl+P prints only when Control is the sole modifier, because Modifiers must equal
        ' Keys.Control exactly.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If
    End Sub

End Class
