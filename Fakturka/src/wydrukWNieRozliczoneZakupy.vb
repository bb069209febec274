' Builds a report of unpaid sales balances per counterparty and shows it in a preview or sends it
' straight to the printer. The constructor stores the date range, search text and date criterion,
' loads company data and reads the report layout from an embedded resource. Podglad and Drukuj set
' the printer and page geometry, then create a new DataSet. Naglowek fills the header parameters
' and oblicz queries the database and fills the "wyniki" table. Only after those steps do they
' register the data and prepare the report, so that order must stay. Key presses in the preview
' start printing or a PDF save.
Imports System
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System.Data
Imports FastReport
Imports FastReport.Data
Imports FastReport.Utils
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.IO
Imports fastReport.Export.Pdf


Public Class wydrukWNieRozliczoneZakupy
    Inherits wydrukPodglad

    ''' <summary>
    ''' Date bounds as typed; an empty string means that side of the range is open.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    Friend dataSet As DataSet
    ''' <summary>
    ''' The value "termin płatności" filters by the payment-due column; any other value filters by
    ''' the issue-date column.
    ''' </summary>
    Private mKryterium As String
    Private mSzukana As String


#Region "ctor"
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal DataOd As String, ByVal DataDo As String, ByVal Szukana As String, ByVal Kryterium As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() 
        mBaza = baza
        mKryterium = Kryterium
        mSzukana = Szukana
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        Firma = New Fakturka.cFirma(mBaza)
        Firma.Odswierz()

        ' The layout is kept as a resource in the binary, so no report file has to ship alongside
        ' the program.
        Dim mstream As MemoryStream = New MemoryStream(My.Resources.wydrukWNieRozliczonaKontrahentom)
        Report1.LoadFromString(ReadAll(mstream))

        ' The stored column widths are divided by this constant before they are passed to the
        ' report.
        Dim skala As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / skala)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / skala)
    End Sub
#End Region

    Private Sub Naglowek()


        ' Licence level 1 gets the short footer; every other value gets the longer footer text.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")

        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoice-software.example")
        End If

        Dim s As String
        Dim nip As String

        ' Company block is name, street, then postal code and town, one item per line.
        s = Firma.Nazwa & vbLf
        s += Firma.Ulica & vbLf
        s += Firma.KodPoczt & " " & Firma.Miejscowosc

        s += vbLf

        nip = ""
        ' A non-empty Nip2 is put before the tax number, e.g. Nip2 "PL" and Nip "1234567890" give
        ' "NIP: PL 1234567890".
        If Firma.Nip2 <> "" Then
            nip = Firma.Nip2 & " "
        End If

        s += "NIP: " & nip & Firma.Nip & vbLf

        Report1.SetParameterValue("firma", s)

        'naglowek raportu
        s = "Sprzedaż nierozliczona kontrahentów"
        NazwaPliku(s)
        Report1.SetParameterValue("zestawienie", s)
        'naglowek raportu/przedzial
        If Not oddnia = "" Or Not dodnia = "" Then
            If Not oddnia = "" And dodnia = "" Then

                s = "Od dnia " & oddnia
            ElseIf oddnia = "" And Not dodnia = "" Then

                s = "Do dnia " & dodnia
            Else
                s = "Od dnia " & oddnia & " do " & dodnia
            End If
            Report1.SetParameterValue("przedzial", s)
        End If

    End Sub


    Public Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)


        ' Glo must be a form or control exposing Cursor, because it is late-bound as Object.
        Glo.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As ReportPage = Report1.FindObject("Page1")
        page.Landscape = Landscape
        ' PaperSize is in hundredths of an inch, and one millimetre is about 3.937 of those, so
        ' dividing gives millimetres, e.g. A4 width 827 / 3.937 ≈ 210.
        Dim factor As Decimal = 3.93700787D
        ' Margins are scaled by 3.9 rather than the exact factor, so 100 becomes about 25.6 mm.
        page.LeftMargin = CType(mar.Left / 3.9, System.Single)
        page.RightMargin = CType(mar.Right / 3.9, System.Single)
        page.TopMargin = CType(mar.Top / 3.9, System.Single)
        page.BottomMargin = CType(mar.Bottom / 3.9, System.Single)
        ' In landscape the paper's width and height are swapped before they are assigned.
        If Landscape Then
            page.PaperHeight = Math.Round((papier.Width / factor))
            page.PaperWidth = Math.Round((papier.Height / factor))
            ' Printable width is converted from millimetres to pixels at 96 dpi (about 3.78
            ' px/mm), e.g. (210 − 10 − 10) × 3.78 ≈ 718. The layout reads this width through
            ' sSzerokoscStrony.
            Dim szerokoscstrony As Integer = Math.Round(((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", szerokoscstrony)
        Else
            page.PaperWidth = Math.Round((papier.Width / factor))
            page.PaperHeight = Math.Round((papier.Height / factor))
            Dim szerokoscstrony As Integer = Math.Round(((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", szerokoscstrony)
        End If

        Report1.Preview = PreviewControl1

        ' A new DataSet on each run keeps a repeated preview from adding a second "wyniki" table.
        dataSet = New DataSet

        Naglowek()

        oblicz()

        Report1.RegisterData(dataSet)

        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Drukuj repeats Podglad step for step and differs only in printing instead of showing the
    ''' prepared report, so changes to page setup or data loading belong in both.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)


        Glo.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As ReportPage = Report1.FindObject("Page1")
        page.Landscape = Landscape
        Dim factor As Decimal = 3.93700787D
        page.LeftMargin = CType(mar.Left / 3.9, System.Single)
        page.RightMargin = CType(mar.Right / 3.9, System.Single)
        page.TopMargin = CType(mar.Top / 3.9, System.Single)
        page.BottomMargin = CType(mar.Bottom / 3.9, System.Single)

        If Landscape Then
            page.PaperHeight = Math.Round((papier.Width / factor))
            page.PaperWidth = Math.Round((papier.Height / factor))
            Dim szerokoscstrony As Integer = Math.Round(((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", szerokoscstrony)
        Else
            page.PaperWidth = Math.Round((papier.Width / factor))
            page.PaperHeight = Math.Round((papier.Height / factor))
            Dim szerokoscstrony As Integer = Math.Round(((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78))
            Report1.SetParameterValue("sSzerokoscStrony", szerokoscstrony)
        End If

        Report1.Preview = PreviewControl1

        dataSet = New DataSet

        Naglowek()

        oblicz()

        Report1.RegisterData(dataSet)

        Report1.Prepare()
        Report1.Print()
        Glo.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Sub oblicz()
        Dim rekord As New cRekord(mBaza)

        Dim sSzukana As String
        Dim sDo As String = Nothing
        Dim kolumna As String
        Dim zapytanie As String
        Dim data As Date
        Dim i As Long

        sSzukana = ""
        If Not mSzukana = "" Then
            ' Single quotes are doubled so the search text stays inside the literal, and * is the
            ' wildcard for LIKE in this SQL dialect.
            sSzukana = " and nazwaK  like '*" & mSzukana.Replace("'", "''") & "*'   "
        End If

        If mKryterium = "termin płatności" Then
            kolumna = "termin"
        Else
            kolumna = "wyst"
        End If


        Dim nazwa(0) As String
        Dim inde(0) As String
        Dim brutto(0) As Decimal
        Dim IDk(0) As Long

        Dim sOd As String = Nothing
        If Not oddnia = "" Then
            data = CDate(oddnia)
            ' Dates are rebuilt as year-month-day without zero padding, e.g. 5 March 2024 becomes
            ' 2024-3-5, to go between the # date delimiters.
            sOd = data.Year & "-" & data.Month & "-" & data.Day
        End If
        If Not dodnia = "" Then
            data = CDate(dodnia)
            sDo = data.Year & "-" & data.Month & "-" & data.Day
        End If


        'otwieramy tabele z zapytaniem: wystawiony albo zaplacono
        If Not oddnia = "" And Not dodnia = "" Then
            If oddnia = dodnia Then

                zapytanie = "SELECT * FROM  Dok  where zaplacony=0 and (" & kolumna & "=#" & oddnia & "#) ORDER BY nazwak;"

                ' The query sums, per counterparty, the unpaid part of each unpaid document:
                ' brutto minus zaplacono, or the full brutto when zaplacono is null. Only document
                ' types flagged finanse=1 and rodzaj=1 are counted.
                zapytanie = "SELECT     idkontr, nazwaK, indeks,  SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM Dok where zaplacony=0 and   " & kolumna & " =#" & sOd & "# " & sSzukana & "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=1) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
            Else
                zapytanie = "SELECT * FROM  Dok  where zaplacony=0 and ((" & kolumna & ">=#" & oddnia & "#) and (" & kolumna & "<=#" & dodnia & "#))  ORDER BY nazwak;"
                zapytanie = "SELECT     idkontr, nazwaK, indeks,  SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM Dok where zaplacony=0 and  ((" & kolumna & ">=#" & sOd & "#) and (" & kolumna & "<=#" & sDo & "#))" & sSzukana & "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=1) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
            End If
        ElseIf Not oddnia = "" And dodnia = "" Then

            zapytanie = "SELECT * FROM  Dok  where zaplacony=0 and ((" & kolumna & ">=#" & oddnia & "#) )  ORDER BY nazwak;"
            zapytanie = "SELECT     idkontr, nazwaK, indeks,  SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM dok   where zaplacony=0 and  ((" & kolumna & ">=#" & sOd & "#) )" & sSzukana & "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=1) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
        ElseIf oddnia = "" And Not dodnia = "" Then
            zapytanie = "SELECT * FROM  Dok  where zaplacony=0 and ((" & kolumna & "<=#" & dodnia & "#))  ORDER BY nazwak;"
            zapytanie = "SELECT     idkontr, nazwaK, indeks, SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM Dok where  zaplacony=0 and ((" & kolumna & "<=#" & sDo & "#))" & sSzukana & "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=1) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
        Else
            zapytanie = "SELECT * FROM  Dok where zaplacony=0  ORDER BY nazwak;"
            zapytanie = "SELECT     idkontr, nazwaK, indeks, SUM(IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) ) AS brutto2 FROM Dok where zaplacony=0 " & sSzukana & "  and dok.typ in (select id from typdok where finanse=1  and rodzaj=1) GROUP BY idkontr, nazwaK, indeks ORDER BY nazwaK"
        End If


        rekord.otworzRs(zapytanie)
        rekord.Poczatek()
        ' The first row is written straight into slot 0 so the search loop below always has at
        ' least one entry to compare against.
        If rekord.czyKoniec = False Then


            IDk(0) = rekord.WartoscI("idkontr")
            nazwa(0) = rekord.Wartosc("Nazwak")
            inde(0) = rekord.Wartosc("Indeks")
            brutto(0) = rekord.WartoscS("brutto2")
            rekord.Nastepny()
        End If

        ' The grouping also uses name and index, so one idkontr can come back in several rows.
        ' Those rows are merged here by id, e.g. rows (5, 100) and (5, 50) become one entry of 150
        ' that keeps the first row's name.
        While Not rekord.czyKoniec
            Dim test As Boolean = False
            'szukamy, czy jest taki kontrahent, jesli jest - zwiekszamy dla niego brutto

            For i = 1 To inde.Length
                If rekord.WartoscI("idkontr") = IDk(i - 1) Then
                    IDk(i - 1) = rekord.WartoscI("idkontr")
                    brutto(i - 1) += rekord.WartoscS("brutto2")
                    test = True
                    Exit For
                End If
            Next

            If test = False Then
                'redim i dodajemy nowego kontraha
                ReDim Preserve nazwa(i - 1)
                ReDim Preserve inde(i - 1)
                ReDim Preserve IDk(i - 1)
                ReDim Preserve brutto(i - 1)
                nazwa(i - 1) = rekord.Wartosc("Nazwak")
                inde(i - 1) = rekord.Wartosc("indeks")
                IDk(i - 1) = rekord.WartoscI("idkontr")
                brutto(i - 1) = rekord.WartoscS("brutto2")
            End If

            rekord.Nastepny()
        End While

        Dim tabela As DataTable
        ' Creating Table
        tabela = New DataTable("wyniki")
        dataSet.Tables.Add(tabela)
        tabela.Columns.Add("indeks")
        tabela.Columns.Add("nazwa")
        ' The brutto column is typed Decimal so the report can format and total it as a number;
        ' the other columns default to String.
        tabela.Columns.Add("brutto", Type.GetType("System.Decimal"))

        Dim rec As DataRow
        For i = 1 To inde.Length
            ' An entry whose index is empty is not written. This also covers the unfilled slot 0
            ' left when the query returned no rows, so an empty result gives an empty table.
            If inde(i - 1) <> "" Then
                rec = tabela.NewRow
                rec.Item("Nazwa") = nazwa(i - 1)
                rec.Item("indeks") = inde(i - 1)
                rec.Item("brutto") = brutto(i - 1)
                tabela.Rows.Add(rec)
            End If
        Next
    End Sub

#Region "przyciski"

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 or Ctrl+P prints the prepared report and F9 calls zapiszPDF.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F12
                PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()

        End Select

        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If

    End Sub

#End Region

End Class
