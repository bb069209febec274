''' <summary>
''' Produces a report titled "Proformy nierozliczone" listing documents from Dok with zaplacony=0,
''' either shown in an on-screen preview or sent straight to a printer. The constructor stores the
''' database handle, kind, date criterion and date bounds, and loads the report layout from an
''' embedded resource. Podglad and Drukuj take the same path: they size the page from the chosen
''' paper and margins, create a fresh DataSet, fill the header parameters through Naglowek and the
''' rows through oblicz, then register the data and prepare the report. The print button and the
''' keyboard shortcuts act on the preview that has already been prepared.
''' </summary>
Public Class wydrukWNieRozliczonaProforma
    Inherits Fakturka.wydrukPodglad
    ''' <summary>
    ''' Date bounds as entered; an empty string means that side of the range is open, both in the
    ''' header text and in the SQL filter.
    ''' </summary>
    Friend oddnia, dodnia As String
    Friend dataSet As DataSet
    Dim NettoR As Decimal
    Dim VatR As Decimal
    Dim BruttoR As Decimal
    ''' <summary>
    ''' Kind 0 or 1; it filters typdok.rodzaj and decides whether the name column shows nazwa or
    ''' nrdokdos.
    ''' </summary>
    Dim Rodz As Long
    ''' <summary>
    ''' Compared with "termin płatności" to choose which date column the range filter applies to.
    ''' </summary>
    Dim mKryterium As String
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal rodzaj As Long, ByVal Kryterium As String, ByVal DataOd As String, ByVal DataDo As String)

        ' Required by the Windows Form Designer
        InitializeComponent()
        mBaza = baza
        Rodz = rodzaj
        mKryterium = Kryterium
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        ' The layout is read in full into a string before loading, so the report definition always
        ' comes from the resource and not from a file.
        Dim mStream As New System.IO.MemoryStream(My.Resources.wydrukWNieRozliczonaSprzedaz)
        Report1.LoadFromString(ReadAll(mStream))
        Report1.SetParameterValue("sWartosc", CDec(mDanePodstawowe.szWartosc) / 0.85978835978836D)
        Report1.SetParameterValue("sLp", CDec(mDanePodstawowe.szLp) / 0.85978835978836D)


    End Sub
    Private Sub Naglowek()
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur " & _
            " " & "www.invoice-app.example")

        End If

        Dim tekst As String

        Tekst = Firma.Nazwa & vbLf
        Tekst = Tekst & Firma.Ulica & vbLf
        Tekst = Tekst & Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf
        Dim Nip As String
        Nip = ""

        ' A non-empty Nip2 is placed before the main number with a space, giving "NIP: " followed
        ' by Nip2, a space, then Nip.
        If Firma.Nip2 <> "" Then Nip = Firma.Nip2 & " "
        Tekst = Tekst & "NIP: " & Nip & Firma.Nip & vbLf
        Report1.SetParameterValue("firma", Tekst)
        If Rodz = 0 Then
            Tekst = "Proformy nierozliczone"
        Else
            Tekst = "Proformy nierozliczone"
        End If
        NazwaPliku(Tekst)
        Report1.SetParameterValue("zestawienie", Tekst)

        ' The joined string is non-empty when either bound is set; with both empty the przedzial
        ' parameter is never set and keeps whatever the layout holds.
        If oddnia & dodnia <> "" Then
            If oddnia <> "" And dodnia = "" Then
                Tekst = "Od dnia " & oddnia
            ElseIf oddnia = "" And dodnia <> "" Then
                Tekst = "Do dnia " & dodnia
            Else
                Tekst = "Od dnia " & oddnia & " do " & dodnia

            End If
            Report1.SetParameterValue("przedzial", Tekst)

        End If
    End Sub
    Public Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As FastReport.ReportPage
        page = Report1.FindObject("Page1")
        page.Landscape = Landscape
        Dim czynnik As Decimal
        ' Paper sizes are divided by this factor and rounded, e.g. a width of 827 gives 827 /
        ' 3.937 ≈ 210.06, which rounds to 210.
        czynnik = 3.93700787
        ' Margins use 3.9 rather than czynnik, e.g. a margin of 100 becomes about 25.64.
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9

        ' In landscape the paper width and height are swapped before the printable width is
        ' computed from the new PaperWidth.
        If Landscape Then
            page.PaperHeight = Math.Round(papier.Width / czynnik)
            page.PaperWidth = Math.Round(papier.Height / czynnik)
            Dim szerokosc As Integer
            ' Printable width after margins, scaled by 3.78, e.g. (210 − 25.64 − 25.64) × 3.78 ≈
            ' 600, passed to the layout as sSzerokoscStrony.
            szerokosc = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokosc)

        Else
            page.PaperWidth = Math.Round(papier.Width / czynnik)
            page.PaperHeight = Math.Round(papier.Height / czynnik)
            Dim szerokosc As Integer
            szerokosc = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokosc)
        End If


        Report1.Preview = PreviewControl1

        ' A new DataSet is needed on every call because oblicz adds a table named "wyniki", and
        ' adding a second table with the same name to one DataSet throws.
        dataSet = New DataSet
        Naglowek()
        oblicz()
        ' Registration must follow oblicz so the report sees the filled table; Prepare then builds
        ' the pages that ShowPrepared displays.
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()

        Glo.Cursor = Cursors.Default

    End Sub
    Public Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page As FastReport.ReportPage

        page = Report1.FindObject("Page1")
        page.Landscape = Landscape
        Dim czynnik As Decimal
        czynnik = 3.93700787

        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9

        If Landscape Then
            page.PaperHeight = Math.Round(papier.Width / czynnik)
            page.PaperWidth = Math.Round(papier.Height / czynnik)
            Dim szerokosc As Integer
            szerokosc = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokosc)

        Else
            page.PaperWidth = Math.Round(papier.Width / czynnik)
            page.PaperHeight = Math.Round(papier.Height / czynnik)
            Dim szerokosc As Integer
            szerokosc = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szerokosc)
        End If


        Report1.Preview = PreviewControl1

        dataSet = New DataSet

        Naglowek()
        oblicz()
        Report1.RegisterData(dataSet)
        Report1.Prepare()

        ' Sends the prepared report straight to the printer chosen in PrintSettings without
        ' showing the preview.
        Report1.Print()


        Glo.Cursor = Cursors.Default

    End Sub
    Public Sub oblicz()
        NettoR = 0
        VatR = 0
        BruttoR = 0
        Dim r As New cRekord(mBaza)
        Dim pole As String
        ' Any criterion other than "termin płatności" filters on the issue date wyst.
        If mKryterium = "termin płatności" Then pole = "termin" Else pole = "wyst"

        Dim ood As Date
        Dim odd As String
        If oddnia <> "" Then
            ood = CDate(oddnia)
            ' The bound is rebuilt as year-month-day without zero padding, for use inside the
            ' #...# date literals of the query.
            odd = ood.Year & "-" & ood.Month & "-" & ood.Day

        End If
        Dim ddo As Date
        Dim dod As String
        If dodnia <> "" Then
            ddo = CDate(dodnia)
            dod = ddo.Year & "-" & ddo.Month & "-" & ddo.Day
        End If

        Dim sql As String
        Dim typ As String

        ' The typdok subquery is built only for kinds 0 and 1, matching three type codes of that
        ' kind.
        If Rodz = 0 Or Rodz = 1 Then
            typ = "select id from typdok where (skrot='FPV' or skrot='PFW' or skrot='PRR')  and rodzaj=" & Rodz

        End If

        ' The four branches cover both bounds set, only the start, only the end, and neither;
        ' equal bounds use an exact date match instead of a range.
        If oddnia <> "" And dodnia <> "" Then
            If oddnia = dodnia Then
                ' brutto2 is the amount still due: brutto minus zaplacono, or the full brutto when
                ' zaplacono is null. Results are sorted by wyst, then nr.
                sql = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) as brutto2 FROM  Dok  where zaplacony=0 and (" & pole & "=#" & odd & "#)  and dok.typ in (" & typ & ")  ORDER BY wyst , nr ;"
            Else
                sql = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono]) as brutto2 FROM  Dok  where zaplacony=0 and ((" & pole & ">=#" & odd & "#) and (" & pole & "<=#" & dod & "#))  and dok.typ in (" & typ & ")  ORDER BY wyst, nr ;"
            End If

        ElseIf oddnia <> "" And dodnia = "" Then
            sql = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono])as brutto2 FROM  Dok  where zaplacony=0 and ((" & pole & ">=#" & odd & "#) )   and dok.typ in (" & typ & ") ORDER BY wyst , nr ;"

        ElseIf oddnia = "" And dodnia <> "" Then
            sql = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono])as brutto2 FROM  Dok  where zaplacony=0 and ((" & pole & "<=#" & dod & "#))   and dok.typ in (" & typ & ") ORDER BY wyst , nr ;"
        Else
            sql = "SELECT nazwa,nrdokdos,Nazwak,wyst,termin,brutto,IIf(IsNull([zaplacono]), [brutto], [brutto]-[zaplacono])as brutto2 FROM  Dok where zaplacony=0  and dok.typ in (" & typ & ")  ORDER BY wyst, nr;"
        End If

        r.otworzRs(sql)

        Dim dtbl As DataTable
        dtbl = New DataTable("wyniki")
        ' The table is added to the DataSet before the early exit, so an empty result still
        ' registers a table that has columns but no rows.
        dataSet.Tables.Add(dtbl)
        Dim mcol As DataColumn
        mcol = dtbl.Columns.Add("nazwaK")
        mcol.Caption = "Kontrahent"

        dtbl.Columns.Add("nazwa")
        dtbl.Columns.Add("wyst")
        dtbl.Columns.Add("termin")
        dtbl.Columns.Add("brutto", Type.GetType("System.Decimal"))
        dtbl.Columns.Add("brutto2", Type.GetType("System.Decimal"))

        If r.czyKoniec() Then Exit Sub

        Dim row As DataRow

        row = dtbl.NewRow
        row("wyst") = r.WartoscD("wyst").ToShortDateString
        ' "Nazwak" resolves to the column created as "nazwaK" because DataTable column lookup by
        ' name ignores case when the name is unique.
        row("Nazwak") = r.Wartosc("Nazwak")

        ' For kind 1 the name column shows nrdokdos from the record; otherwise it shows nazwa.
        If Rodz = 1 Then
            row("nazwa") = r.Wartosc("nrdokdos")
        Else
            row("nazwa") = r.Wartosc("nazwa")
        End If

        row("termin") = r.WartoscD("termin").ToShortDateString

        ' The Decimal columns take the values that WartoscS returns for brutto and brutto2.
        row("brutto") = r.WartoscS("brutto")
        row("brutto2") = r.WartoscS("brutto2")

        ' The first record is added before the loop, and each pass of the loop adds the current
        ' record and then advances until czyKoniec reports the end.
        dtbl.Rows.Add(row)
        r.Nastepny()
        While Not r.czyKoniec
            row = dtbl.NewRow
            row("Nazwak") = r.Wartosc("Nazwak")
            row("wyst") = r.WartoscD("wyst").ToShortDateString
            If Rodz = 1 Then
                row("nazwa") = r.Wartosc("nrdokdos")
            Else
                row("nazwa") = r.Wartosc("nazwa")
            End If
            row("termin") = r.WartoscD("termin").ToShortDateString
            row("brutto") = r.WartoscS("brutto")
            row("brutto2") = r.WartoscS("brutto2")
            dtbl.Rows.Add(row)
            r.Nastepny()
        End While
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 prints the prepared preview and F9 calls zapiszPDF.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            Case Keys.F12
                PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()
        End Select
        ' Modifiers must equal Control exactly, so Ctrl+P prints but Ctrl+Shift+P does not.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If
    End Sub


End Class
