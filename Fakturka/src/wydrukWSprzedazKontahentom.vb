' Produces a per-contractor sales summary for an optional date range and an optional search
' phrase, and shows it as a FastReport preview or sends it straight to the printer. The
' constructor keeps the range and phrase, loads the company data and the report template from an
' embedded resource. Podglad and Drukuj set the page size and margins, create a fresh DataSet, and
' call Naglowek to fill the header parameters. They then call oblicz to query Dok into a "wyniki"
' table, register the data and prepare the report, so both fill steps must come before
' RegisterData and Prepare.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Printing
Public Class wydrukWSprzedazKontahentom
    Inherits wydrukPodglad
    ''' <summary>
    ''' Date bounds as text, where an empty string means no bound; oblicz converts them to Date
    ''' implicitly, so text that does not parse as a date throws there.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    ''' <summary>
    ''' Replaced by Podglad and Drukuj before every oblicz call, because oblicz adds a table named
    ''' "wyniki" and adding that name twice to one DataSet throws.
    ''' </summary>
    Friend dataSet As DataSet
    Friend NettoR As Decimal
    Friend VatR As Decimal
    ''' <summary>
    ''' Search phrase from the caller; when it is empty, no text filter is added to the query.
    ''' </summary>
    Private mSzukana As String
    Friend BruttoR As Decimal

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal DataOd As String, ByVal DataDo As String, ByVal Szukaj As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mBaza = baza
        mSzukana = Szukaj
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd

        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        ' The template text read from the embedded resource replaces whatever report the designer
        ' holds, so parameters are set only after this load.
        Dim stream As New MemoryStream(My.Resources.ZestawieniSprzedazyZaOkresKontrahentom)
        Report1.LoadFromString(ReadAll(stream))

        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp)

    End Sub


    Private Sub Naglowek()
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoice-software.example")
        End If
        Dim Str, Str2 As String

        Str = Firma.Nazwa & vbLf
        Str = Str & Firma.Ulica & vbLf
        Str = Str & Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf
        Str2 = ""
        ' The optional second tax-number part goes before the main number with a space, e.g. Nip2
        ' "PL" and Nip "123" give "NIP: PL 123".
        If Firma.Nip2 <> "" Then Str2 = Firma.Nip2 & " "
        Str = Str & "NIP: " & Str2 & Firma.Nip & vbLf
        Report1.SetParameterValue("firma", Str)
        Str = "Zestawienie sprzedaży"

        Report1.SetParameterValue("zestawienie", Str)

        ' "przedzial" is set only when at least one bound exists; with no range, the template's
        ' own value is left.
        If oddnia <> "" Or dodnia <> "" Then
            If oddnia <> "" And dodnia = "" Then
                Str = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                Str = "Do dnia " & dodnia
            Else
                Str = "Od dnia " & oddnia & " do " & dodnia
            End If


            Report1.SetParameterValue("przedzial", Str)
        End If
    End Sub
    Public Sub Podglad(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim Page As FastReport.ReportPage = CType(Report1.FindObject("Page1"), FastReport.ReportPage)

        Page.Landscape = Landscape
        ' PaperSize reports hundredths of an inch and the page takes millimetres; 100/25.4 gives
        ' this divisor, so A4 at 827 x 1169 becomes 210 x 297. The margins use 3.9 as a rounder
        ' version of the same factor.
        Dim dz As Decimal = 3.93700787D
        Page.LeftMargin = mar.Left / 3.9
        Page.RightMargin = mar.Right / 3.9
        Page.TopMargin = mar.Top / 3.9
        Page.BottomMargin = mar.Bottom / 3.9
        Dim sz, szer As Integer
        If Landscape Then
            ' In landscape the paper's width and height are swapped before being assigned.
            Page.PaperHeight = Math.Round(papier.Width / dz)
            Page.PaperWidth = Math.Round(papier.Height / dz)
            ' The printable width in millimetres times about 96/25.4 gives pixels; A4 portrait
            ' with 100 margins gives (210 - 2 x 25.64) x 3.78 ≈ 600.
            sz = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", sz)
        Else
            Page.PaperWidth = Math.Round(papier.Width / dz)
            Page.PaperHeight = Math.Round(papier.Height / dz)
            szer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)

        End If

        ' Binds the report to this form's preview control, so ShowPrepared renders inside the
        ' form.
        Report1.Preview = PreviewControl1
        dataSet = New DataSet()
        Naglowek()
        oblicz()

        ' Registered only after oblicz has filled the table, so Prepare finds the "wyniki" source
        ' populated.
        Report1.RegisterData(dataSet)

        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Same page setup and data filling as Podglad, but it ends with Print instead of showing the
    ''' preview.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim Page As FastReport.ReportPage = CType(Report1.FindObject("Page1"), FastReport.ReportPage)

        Page.Landscape = Landscape
        Dim dz As Decimal = 3.93700787D
        Page.LeftMargin = mar.Left / 3.9
        Page.RightMargin = mar.Right / 3.9
        Page.TopMargin = mar.Top / 3.9
        Page.BottomMargin = mar.Bottom / 3.9
        Dim sz, szer As Integer
        If Landscape Then
            Page.PaperHeight = Math.Round(papier.Width / dz)
            Page.PaperWidth = Math.Round(papier.Height / dz)
            sz = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", sz)
        Else
            Page.PaperWidth = Math.Round(papier.Width / dz)
            Page.PaperHeight = Math.Round(papier.Height / dz)
            szer = Math.Round((Page.PaperWidth - Page.LeftMargin - Page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)

        End If


        Report1.Preview = PreviewControl1
        dataSet = New DataSet()

        Naglowek()
        oblicz()

        Report1.RegisterData(dataSet)

        Report1.Prepare()

        Report1.Print()
        Glo.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds a query per range case with # date literals and * wildcards, sums netto, vat and
    ''' brutto per contractor, and copies each grouped row into the "wyniki" table.
    ''' </summary>
    Public Sub oblicz()
        NettoR = 0
        VatR = 0
        BruttoR = 0
        Dim Rekord As New cRekord(mBaza)
        Dim lp As Long
        Dim SQL, s, d, z, szWhere As String

        szWhere = ""
        If mSzukana <> "" Then
            ' Doubling apostrophes keeps a phrase such as O'Neil (sent as O''Neil) inside its
            ' string literal; the phrase may match anywhere in any of five columns.
            Dim szFraza As String = Replace(mSzukana, "'", "''")
            szWhere = " and (Nazwak  like '*" & szFraza & "*' or indeks like '*" & szFraza & "*' or krs like '*" & szFraza & "*' or nip like '*" & szFraza & "*' or pesel like '*" & szFraza & "*')  "
        End If

        ' Used as a subquery so that only document types with finanse=1 and rodzaj=0 are summed.
        z = "select id from typdok where finanse=1  and rodzaj=0"

        If oddnia <> "" Then
            Dim ddz As Date
            ddz = oddnia
            ' Year-month-day without zero padding, built from the parsed date so the literal does
            ' not depend on how the user typed it.
            s = ddz.Year & "-" & ddz.Month & "-" & ddz.Day
        End If
        If dodnia <> "" Then
            Dim ddz As Date
            ddz = dodnia
            d = ddz.Year & "-" & ddz.Month & "-" & ddz.Day
        End If
        If oddnia <> "" And dodnia <> "" Then
            ' Equal bounds become an exact match on wyst rather than a two-sided range.
            If oddnia = dodnia Then
                SQL = "SELECT     idkontr, nazwaK, indeks, SUM(netto) AS netto2, SUM(vat) AS vat2, SUM(brutto) AS brutto2, nip FROM Dok where  wyst =#" & s & "# " & szWhere & "  and dok.typ in (" & z & ")" & _
                      " GROUP BY idkontr, nazwaK, indeks,nip ORDER BY nazwaK"
            Else
                SQL = "SELECT     idkontr, nazwaK, indeks, SUM(netto) AS netto2, SUM(vat) AS vat2, SUM(brutto) AS brutto2, nip FROM Dok where ((wyst>=#" & s & "#) and (wyst<=#" & d & "#))" & szWhere & "  and dok.typ in (" & z & ")" & _
                       " GROUP BY idkontr, nazwaK, indeks,nip ORDER BY nazwaK"
            End If
        ElseIf oddnia <> "" And dodnia = "" Then
            SQL = "SELECT     idkontr, nazwaK, indeks, SUM(netto) AS netto2, SUM(vat) AS vat2, SUM(brutto) AS brutto2,nip  FROM dok   where ((wyst>=#" & s & "#) )" & szWhere & _
                    "  and dok.typ in (" & z & ")" & _
                    " GROUP BY idkontr, nazwaK, indeks,nip ORDER BY nazwaK"
        ElseIf oddnia = "" And dodnia <> "" Then


            SQL = "SELECT     idkontr, nazwaK, indeks, SUM(netto) AS netto2, SUM(vat) AS vat2, SUM(brutto) AS brutto2 ,nip  FROM Dok where ((wyst<=#" & d & "#))" & szWhere & _
                    "  and dok.typ in (" & z & ")" & _
                    " GROUP BY idkontr, nazwaK, indeks,nip ORDER BY nazwaK"
        Else
            ' With no range, the query also excludes rows whose idkontr is not above zero; the
            ' dated branches do not add that condition.
            SQL = "SELECT idkontr, nazwaK, indeks, SUM(netto) AS netto2, SUM(vat) AS vat2, SUM(brutto) AS brutto2 ,nip FROM Dok "

            SQL = SQL & " where idkontr>0 " & szWhere
            SQL = SQL & "  and dok.typ in (" & z & ")  GROUP BY idkontr, nazwaK, indeks,nip ORDER BY nazwaK"
        End If
        Rekord.otworzRs(SQL)
        Rekord.Poczatek()
        lp = 1
        ' The column names are the ones the template binds to; DataRow lookups below fall back to
        ' case-insensitive matching, so "Nazwa" and "Netto" still reach these columns.
        Dim Table As New DataTable("wyniki")
        dataSet.Tables.Add(Table)
        Dim NRow As DataRow
        Dim c1 As Boolean

        Table.Columns.Add("indeks")
        Table.Columns.Add("nazwa")
        Table.Columns.Add("nip")
        Table.Columns.Add("netto", GetType(Decimal))
        Table.Columns.Add("vat", GetType(Decimal))
        Table.Columns.Add("brutto", GetType(Decimal))

        ' The first record is copied before the loop with the same fields the loop uses; an empty
        ' result leaves the table with columns but no rows.
        If Not Rekord.czyKoniec Then

            NRow = Table.NewRow()
            NRow.Item("Nazwa") = Rekord.Wartosc("Nazwak")
            NRow.Item("indeks") = Rekord.Wartosc("indeks")
            NRow.Item("nip") = Rekord.Wartosc("nip")
            NRow.Item("Netto") = Rekord.WartoscS("Netto2")
            NRow.Item("Vat") = Rekord.WartoscS("vat2")
            NRow.Item("brutto") = Rekord.WartoscS("brutto2")
            Table.Rows.Add(NRow)
            Rekord.Nastepny()


        End If
        ' Runs until the recordset reports its end, with each pass adding one row and advancing
        ' the cursor once.
        While Not Rekord.czyKoniec

            c1 = False
            lp += 1
            NRow = Table.NewRow()
            NRow.Item("Nazwa") = Rekord.Wartosc("Nazwak")
            NRow.Item("indeks") = Rekord.Wartosc("indeks")
            NRow.Item("nip") = Rekord.Wartosc("nip")
            NRow.Item("Netto") = Rekord.WartoscS("Netto2")
            NRow.Item("Vat") = Rekord.WartoscS("Vat2")
            NRow.Item("brutto") = Rekord.WartoscS("brutto2")
            Table.Rows.Add(NRow)
            Rekord.Nastepny()

        End While

    End Sub


    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Prints the report already prepared in the preview control, not a new one.
        PreviewControl1.Print()
    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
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

End Class
