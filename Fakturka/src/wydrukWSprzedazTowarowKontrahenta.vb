''' <summary>
''' Builds a report of every document line item for one counterparty, either sales (kind 0) or the
''' documents whose type has the given kind, and then previews or prints it. The constructor stores
''' the database, window, counterparty id, kind and date bounds, and loads the report layout.
''' Podglad and Drukuj set the printer, orientation, margins and paper size. Each then runs Naglowek
''' to fill the header parameters and oblicz to query the database into a "wyniki" table in a fresh
''' DataSet, and registers that DataSet before preparing the report. The button and key handlers
''' print what the preview control already holds.
''' </summary>
Public Class wydrukWSprzedazTowarowKontrahenta


    Friend oddnia, dodnia As String
    Friend dataSet As DataSet
    Private NettoR, VatR, BruttoR As Decimal

    Dim Rodz As Long
    Private m_Id As Integer


    ''' <summary>
    ''' Dates stay as strings, and an empty string means that side of the range is open. Firma is
    ''' refreshed here so that Naglowek can later read the company details.
    ''' </summary>
    Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal ID As Integer, ByVal rodzaj As Long, ByVal DataOd As String, ByVal DataDo As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        mBaza = baza
        Rodz = rodzaj
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        m_Id = ID
        ' Add any initialization after the InitializeComponent() call.
        Firma = New cFirma(mBaza)
        Call Firma.Odswierz()
        ' The layout is read from the embedded resource bytes through a memory stream and turned
        ' into the text that LoadFromString accepts.
        Dim str As New System.IO.MemoryStream(My.Resources.wydrukWSprzedazTowarowKontrahenta)
        Report1.LoadFromString(ReadAll(str))
        '
        Dim skala As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / skala)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / skala)
    End Sub
    ''' <summary>
    ''' Fills the footer, company block, title and date-range parameters. It needs the layout loaded
    ''' and Firma refreshed, both of which the constructor does.
    ''' </summary>
    Private Sub Naglowek()

        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.przyklad-program.example")
        End If

        ' The counterparty record for m_Id is looked up so that its Nazwa can go into the title.
        Dim kontr As New cKontrahent(mBaza)
        kontr.Id = m_Id
        kontr.CzyJest()
        '
        Dim nip2 As String
        Dim pom As String
        Dim tekst As String
        '
      
        pom = Firma.Nazwa & vbLf
        pom &= Firma.Ulica & vbLf
        pom &= Firma.KodPoczt & " " & Firma.Miejscowosc & vbLf
        nip2 = ""
        ' The second tax-id part is added only when it is non-empty, followed by a space, so "PL"
        ' and "1234567890" give "NIP: PL 1234567890".
        If Firma.Nip2 <> "" Then
            nip2 = Firma.Nip2 + " "
        End If
        pom &= "NIP: " & nip2 & Firma.Nip & vbLf
        Report1.SetParameterValue("firma", pom)
        '
        If (Rodz = 0) Then
            tekst = "Zestawienie sprzedaży towarów dla " & kontr.Nazwa
            NazwaPliku("Zestawienie sprzedaży")
        Else
            tekst = "Zestawienie zakupów towarów od " & kontr.Nazwa
            NazwaPliku("Zestawienie zakupow")
        End If
        Report1.SetParameterValue("zestawienie", tekst)

        ' "przedzial" is set only when at least one bound is given. With only oddnia set to X the
        ' text is "Od dnia X", and with both set it reads "Od dnia X do Y".
        If (oddnia <> "") Or (dodnia <> "") Then

            If (oddnia <> "") And (dodnia = "") Then

                tekst = "Od dnia " + oddnia

            ElseIf (oddnia = "") And (dodnia <> "") Then

                tekst = "Do dnia " + dodnia

            Else

                tekst = "Od dnia " + oddnia + " do " + dodnia

            End If
            Report1.SetParameterValue("przedzial", tekst)
        End If
        '
    End Sub

    ''' <summary>
    ''' Runs the same page setup as Drukuj but shows the prepared report in PreviewControl1 instead
    ''' of printing it.
    ''' </summary>
    Public Sub Podglad(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor

        '
        Report1.PrintSettings.Printer = PrinterName
        '

        Dim page As FastReport.ReportPage
        Dim Mnoznik As Decimal


        ' The layout must contain a page object named "Page1".
        page = Report1.FindObject("Page1")
        page.Landscape = Landscape


        ' PaperSize values are in hundredths of an inch, and dividing by 3.937 turns them into
        ' millimetres, so an A4 width of 827 gives 210.
        Mnoznik = 3.93700787
        ' Margins are scaled the same way with 3.9, so a margin of 100 becomes about 25.64.
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9


        ' In landscape the paper's width and height are swapped, so PaperWidth always holds the
        ' side that runs across the page.
        If Landscape Then

            page.PaperHeight = Math.Round(papier.Width / Mnoznik)
            page.PaperWidth = Math.Round(papier.Height / Mnoznik)

            Dim s1 As Integer

            ' The usable width is the paper width minus both margins, times 3.78, rounded. For
            ' landscape A4 with 100 margins this is (297 − 51.28) × 3.78 ≈ 929.
            s1 = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)

            Me.Report1.SetParameterValue("sSzerokoscStrony", s1)

        Else

            page.PaperWidth = Math.Round(papier.Width / Mnoznik)
            page.PaperHeight = Math.Round(papier.Height / Mnoznik)

            Dim s1 As Integer

            ' For portrait A4 with 100 margins this is (210 − 51.28) × 3.78 ≈ 600.
            s1 = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)

            Me.Report1.SetParameterValue("sSzerokoscStrony", s1)

        End If
        ' The preview control is attached before Prepare so that ShowPrepared draws into it.
        Report1.Preview = PreviewControl1

        ' A new DataSet is used on every call because adding a second "wyniki" table to the same
        ' set would throw a duplicate-name error.
        dataSet = New DataSet
        Naglowek()
        oblicz()


        ' Registration comes after oblicz so that the report sees the filled table.
        Report1.RegisterData(dataSet)

        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default


    End Sub
    ''' <summary>
    ''' Same sequence as Podglad, but it ends by sending the prepared report straight to the
    ''' printer.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)

        Glo.Cursor = Cursors.WaitCursor


        Report1.PrintSettings.Printer = PrinterName


        Dim page As FastReport.ReportPage
        Dim Mnoznik As Decimal

        page = Report1.FindObject("Page1")
        page.Landscape = Landscape


        Mnoznik = 3.93700787

        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9


        If Landscape Then

            page.PaperHeight = Math.Round(papier.Width / Mnoznik)
            page.PaperWidth = Math.Round(papier.Height / Mnoznik)

            Dim s1 As Integer

            s1 = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)

            Me.Report1.SetParameterValue("sSzerokoscStrony", s1)

        Else

            page.PaperWidth = Math.Round(papier.Width / Mnoznik)
            page.PaperHeight = Math.Round(papier.Height / Mnoznik)

            Dim s1 As Integer

            s1 = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)

            Me.Report1.SetParameterValue("sSzerokoscStrony", s1)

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
    ''' Resets the running totals and turns the date bounds into query literals. It then picks one
    ''' of four queries and copies each result row into a new "wyniki" table in dataSet, so dataSet
    ''' must already exist.
    ''' </summary>
    Public Sub oblicz()
        Dim c2, c1 As String

        Dim data As DateTime
        NettoR = 0
        VatR = 0
        BruttoR = 0
        If oddnia <> "" Then

            data = CDate(oddnia)
            ' CDate parses oddnia using the current culture, and the literal has no zero padding,
            ' so day 5 of month 3 ends in "-3-5#".
            c1 = "#" + data.Year.ToString + "-" + data.Month.ToString + "-" + data.Day.ToString + "#"

        End If

        If dodnia <> "" Then

            data = CDate(dodnia)

            c2 = "#" + data.Year.ToString + "-" + data.Month.ToString + "-" + data.Day.ToString + "#"

        End If

        Dim reck As New cRekord(mBaza)
        Dim sql As String

        Dim dt As DataTable
        Dim col As DataColumn
        Dim row As DataRow
        Dim typ As String
        ' Both branches select the financial document types whose rodzaj equals Rodz, so 0 and any
        ' other kind use the same filter.
        If Rodz = 0 Then
            typ = " (select id from typdok where finanse=1  and rodzaj=0)"
        Else
            typ = " (select id from typdok where finanse=1 and rodzaj=" + Rodz.ToString + ")"
        End If

        ' Equal bounds match that exact day, two bounds give an inclusive range, one bound is
        ' open-ended, and no bounds means no date filter. Every variant filters by counterparty
        ' and lists the newest line ids first.
        If (oddnia <> "") And (dodnia <> "") Then

            If oddnia = dodnia Then

                ' The left join brings in the line referenced by korekta as nettok, ilosck and
                ' bruttok, which are empty when there is no such line.
                sql = "SELECT dane.nazwa, dane.netto,dane.brutto,dane.jm, dok.wyst, dok.nazwa AS nazwad,dok.nrdokdos, dane.ilosc, (dane.netto/dane.ilosc) as cena ,dane2.netto as nettok,dane2.ilosc as ilosck,dane2.brutto as bruttok  FROM (dane left join dane as dane2 on dane2.id=dane.korekta) INNER JOIN dok ON dane.nrdok = dok.id where (dok.wyst=" + c1 + ") and dok.typ in " + typ + " and dok.idkontr= " & m_Id & "  order by dane.id desc"
            Else
                sql = "SELECT dane.nazwa, dane.netto,dane.brutto,dane.jm, dok.wyst, dok.nazwa AS nazwad,dok.nrdokdos, dane.ilosc, (dane.netto/dane.ilosc) as cena,dane2.netto as nettok,dane2.ilosc as ilosck,dane2.brutto as bruttok  FROM (dane left join dane as dane2 on dane2.id=dane.korekta) INNER JOIN dok ON dane.nrdok = dok.id  where ((dok.wyst>=" + c1 + ") and (dok.wyst<=" + c2 + ")) and dok.typ in " + typ + " and dok.idkontr= " & m_Id & " order by dane.id desc"

            End If

        ElseIf (oddnia <> "") And (dodnia = "") Then

            sql = "SELECT dane.nazwa, dane.netto,dane.brutto,dane.jm, dok.wyst, dok.nazwa AS nazwad,dok.nrdokdos, dane.ilosc, (dane.netto/dane.ilosc) as cena ,dane2.netto as nettok,dane2.ilosc as ilosck,dane2.brutto as bruttok  FROM (dane left join dane as dane2 on dane2.id=dane.korekta) INNER JOIN dok ON dane.nrdok = dok.id  where (dok.wyst>=" + c1 + ") and dok.typ in " + typ + " and dok.idkontr= " & m_Id & " order by dane.id desc"

        ElseIf (oddnia = "") And (dodnia <> "") Then

            sql = "SELECT dane.nazwa, dane.netto,dane.brutto,dane.jm, dok.wyst, dok.nazwa AS nazwad,dok.nrdokdos, dane.ilosc, (dane.netto/dane.ilosc) as cena,dane2.netto as nettok,dane2.ilosc as ilosck,dane2.brutto as bruttok  FROM (dane left join dane as dane2 on dane2.id=dane.korekta) INNER JOIN dok ON dane.nrdok = dok.id  where (dok.wyst<=" + c2 + ") and dok.typ in " + typ + " and dok.idkontr= " & m_Id & " order by dane.id desc"

        Else
            sql = "SELECT dane.nazwa, dane.netto,dane.brutto,dane.jm, dok.wyst, dok.nazwa AS nazwad,dok.nrdokdos, dane.ilosc as ilosc, (dane.netto/dane.ilosc) as cena ,dane2.netto as nettok,dane2.ilosc as ilosck,dane2.brutto as bruttok  FROM (dane left join dane as dane2 on dane2.id=dane.korekta) INNER JOIN dok ON dane.nrdok = dok.id  where dok.typ in " + typ + " and dok.idkontr= " & m_Id & " order by dane.id desc"

        End If


        reck.otworzRs(sql)
        reck.Poczatek()

        ' The table and its columns are created before the empty check, so an empty result still
        ' registers an empty "wyniki" table.
        dt = New DataTable("wyniki")
        dataSet.Tables.Add(dt)

        col = dt.Columns.Add("nazwa")
        col.Caption = "Zestawienie"
        dt.Columns.Add("wyst")
        dt.Columns.Add("nazwad")
        dt.Columns.Add("jm")

        dt.Columns.Add("cena", System.Type.GetType("System.Decimal"))
        dt.Columns.Add("ilosc", System.Type.GetType("System.Decimal"))
        dt.Columns.Add("netto", System.Type.GetType("System.Decimal"))
        dt.Columns.Add("brutto", System.Type.GetType("System.Decimal"))


        If reck.czyKoniec = True Then
            Exit Sub
        End If

        ' The first record is copied the same way as in the loop below.
        row = dt.NewRow()
        row.Item("wyst") = reck.WartoscD("wyst").ToShortDateString()
        ' Kind 1 shows the document's nrdokdos field, and other kinds show its name.
        If Rodz = 1 Then
            row.Item("nazwad") = reck.Wartosc("nrdokdos")
        Else
            row.Item("nazwad") = reck.Wartosc("nazwad")
        End If
        row.Item("nazwa") = reck.Wartosc("nazwa")
        row.Item("jm") = reck.Wartosc("jm")

        row.Item("cena") = reck.WartoscS("cena")
        
        ' Each amount is the line's value minus the linked line's value, with an empty link
        ' counting as zero. For example, ilosc 10 with ilosck 3 gives 7, and without a link it
        ' gives 10.
        row.Item("ilosc") = reck.WartoscS("ilosc") - IIf(String.IsNullOrEmpty(reck.Wartosc("ilosck")), 0, reck.WartoscS("ilosck"))
        row.Item("netto") = reck.WartoscS("netto") - IIf(String.IsNullOrEmpty(reck.Wartosc("nettok")), 0, reck.WartoscS("nettok"))
        row.Item("brutto") = reck.WartoscS("brutto") - IIf(String.IsNullOrEmpty(reck.Wartosc("bruttok")), 0, reck.WartoscS("bruttok"))
        dt.Rows.Add(row)
        reck.Nastepny()


        ' Nastepny moves the recordset forward until czyKoniec reports the end.
        Do While reck.czyKoniec = False
            row = dt.NewRow()
            row.Item("wyst") = reck.WartoscD("wyst").ToShortDateString()
            If Rodz = 1 Then
                row.Item("nazwad") = reck.Wartosc("nrdokdos")
            Else
                row.Item("nazwad") = reck.Wartosc("nazwad")
            End If
            row.Item("nazwa") = reck.Wartosc("nazwa")
            row.Item("jm") = reck.Wartosc("jm")

            row.Item("cena") = reck.WartoscS("cena")
            
            row.Item("ilosc") = reck.WartoscS("ilosc") - IIf(String.IsNullOrEmpty(reck.Wartosc("ilosck")), 0, reck.WartoscS("ilosck"))
            row.Item("netto") = reck.WartoscS("netto") - IIf(String.IsNullOrEmpty(reck.Wartosc("nettok")), 0, reck.WartoscS("nettok"))
            row.Item("brutto") = reck.WartoscS("brutto") - IIf(String.IsNullOrEmpty(reck.Wartosc("bruttok")), 0, reck.WartoscS("bruttok"))
            dt.Rows.Add(row)

            reck.Nastepny()

        Loop


    End Sub

    ''' <summary>
    ''' Prints whatever the preview control holds, so Podglad must have run first.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Me.PreviewControl1.Print()
    End Sub

    ''' <summary>
    ''' F12 and Ctrl+P print from the preview control, and F9 calls zapiszPDF.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode

            Case Keys.F12 : PreviewControl1.Print()
            Case Keys.F9 : zapiszPDF()

        End Select

        ' Modifiers must equal Control exactly, so Ctrl+Shift+P does not print.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            PreviewControl1.Print()
        End If
    End Sub
End Class
