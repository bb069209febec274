' Builds a chart-ready net-sales summary for one contractor over a date range and either previews
' or prints it with FastReport. The constructor stores the database, date bounds, contractor id
' and grouping mode, refreshes company data and loads the report layout from an embedded resource.
' Podglad and Drukuj run one shared sequence: apply printer, margins and paper size to Page1,
' create a fresh DataSet, fill report parameters in Naglowek, build the wyniki table in oblicz,
' register the data, then prepare. The grouping mode fixed at construction decides whether oblicz
' totals by day, month or year.
Imports System.Data.OleDb
Imports FastReport

Public Class wydrukWykresObrotyKlienta
    Friend oddnia As String
    Friend dodnia As String
    Friend dataSet As DataSet
    ''' <summary>
    ''' Grouping mode read by oblicz: 0 totals per issue date, 1 per month, 2 per year.
    ''' </summary>
    Private m_sumowanie As Integer
    ''' <summary>
    ''' Contractor id used both for the header name and for the idkontr filter of the query.
    ''' </summary>
    Private m_Id As Int64

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal id As Int64, ByVal DataOd As String, ByVal DataDo As String, ByVal sumowanie As Integer)

        ' Ta wywo³anie jest wymagane przez projektanta.
        InitializeComponent()

        ' Tu nale¿y umieœciæ ew. dodatkowy kod inicjuj¹cy
        mBaza = baza
        m_sumowanie = sumowanie
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        m_Id = id
        Firma = New cFirma(mBaza)
        Firma.Odswierz()


        ' The resource bytes are wrapped in a MemoryStream and read back as layout text; Podglad
        ' and Drukuj rely on this layout, since they look up Page1 and set its report parameters.
        Dim st As New System.IO.MemoryStream(My.Resources.wydrukWykresObrotyTowary)
        Report1.LoadFromString(ReadAll(st))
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
        ' A non-empty Nip2 goes before the main NIP, followed by a separating space.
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
        tresc = "Zestawienie sprzedaż"
        Report1.SetParameterValue("zestawienie", Nazwakh)
        ' The range line is set only when at least one bound is non-empty; otherwise the przedzial
        ' parameter keeps whatever the layout holds.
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
        ' Margins arrive in hundredths of an inch and FastReport page margins are in millimetres,
        ' so dividing by 3.9 approximates the conversion: a margin of 100 (one inch) becomes about
        ' 25.6 mm.
        page.LeftMargin = mar.Left / 3.9
        page.RightMargin = mar.Right / 3.9
        page.TopMargin = mar.Top / 3.9
        page.BottomMargin = mar.Bottom / 3.9
        ' In landscape the paper dimensions are swapped. An A4 PaperSize of 827 by 1169 hundredths
        ' of an inch gives 827/3.938 rounded to 210 and 1169/3.938 rounded to 297, so landscape
        ' sets width 297 and height 210.
        If Landscape Then
            page.PaperHeight = Convert.ToInt16(papier.Width / 3.938)
            page.PaperWidth = Convert.ToInt16(papier.Height / 3.938)
        Else
            page.PaperWidth = Convert.ToInt16(papier.Width / 3.938)
            page.PaperHeight = Convert.ToInt16(papier.Height / 3.938)
        End If
        Report1.Preview = PreviewControl1
        ' A new DataSet per run is needed because oblicz adds a table named wyniki, and adding
        ' that name twice to the same DataSet would throw.
        dataSet = New DataSet
        Naglowek()
        oblicz()
        ' Registration has to follow oblicz so that the filled wyniki table is present before
        ' Prepare.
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
        ' Same steps as Podglad, but the prepared report is sent to PrinterName instead of being
        ' shown in the preview control.
        Report1.Print()
        Glo.Cursor = Cursors.Default
    End Sub
    Public Sub oblicz()
        ' Podglad zestawienie
        Dim rekord2 As New cRekord(mBaza)
        Dim zapyt As String = Nothing
        ' Any mode other than 0, 1 or 2 leaves zapyt as Nothing.
        Select Case m_sumowanie
            Case 0
                ' Jet date literals are delimited by #, so any # in the bounds is stripped before
                ' they are wrapped. Only documents of this contractor whose type has finanse=1 and
                ' rodzaj=0 are summed.
                zapyt = "SELECT  sum(netto) as netto2, wyst FROM  Dok where ((wyst>=#" & Replace(oddnia, "#", "") & "#) and (wyst<=#" & Replace(dodnia, "#", "") & "#)) " & _
                    " and typ in (select id from typdok where finanse=1  and rodzaj=0)" & _
                    " and idkontr= " & m_Id & _
                    " group by wyst" & _
                    " order by wyst"
            Case 1
                ' Month mode returns the year and the month as separate columns wyst2 and wyst3,
                ' which oblicz later combines into one date.
                zapyt = "SELECT  sum(netto) as netto2 , YEAR( wyst) as wyst2 , MONTH ( wyst) as wyst3 FROM  Dok where ((wyst>=#" & Replace(oddnia, "#", "") & "#) and (wyst<=#" & Replace(dodnia, "#", "") & "#)) " & _
                    " and typ in (select id from typdok where finanse=1  and rodzaj=0)" & _
                    " and idkontr= " & m_Id & _
                    " group by MONTH( wyst),YEAR( wyst)" & _
                    " order by YEAR( wyst) ,MONTH( wyst)"
            Case 2
                zapyt = "SELECT  sum(netto) as netto2, YEAR( wyst) as wyst2 FROM  Dok where ((wyst>=#" & Replace(oddnia, "#", "") & "#) and (wyst<=#" & Replace(dodnia, "#", "") & "#)) " & _
                    " and typ in (select id from typdok where finanse=1  and rodzaj=0)" & _
                    " and idkontr= " & m_Id & _
                    " group by YEAR( wyst)" & _
                    " order by YEAR( wyst)"
        End Select
        rekord2.otworzRs(zapyt)
        Dim i As Int64 = 1
        Dim wynik As DataTable
        wynik = New DataTable("wyniki")
        ' The table is attached to dataSet at once, so the caller must have created dataSet first;
        ' an empty result leaves the table with columns but no rows.
        dataSet.Tables.Add(wynik)

        wynik.Columns.Add("netto", GetType(Decimal))
        wynik.Columns.Add("data", GetType(DateTime))
        If Not rekord2.czyKoniec() Then
            Dim wiersz As DataRow = wynik.NewRow
            Select Case m_sumowanie
                Case 0
                    wiersz.Item("data") = rekord2.WartoscD("wyst")
                Case 1
                    ' A month bucket is dated on its first day: year value Y and month 4 form the
                    ' string Y-4-1, which Convert.ToDateTime parses under the current culture.
                    wiersz.Item("data") = Convert.ToDateTime(rekord2.Wartosc("wyst2") & "-" & rekord2.Wartosc("wyst3") & "-" & "1")
                Case 2
                    ' A year bucket is dated on the first day of January of that year.
                    wiersz.Item("data") = Convert.ToDateTime(rekord2.Wartosc("wyst2") & "-1-1")
            End Select
            ' DataRow column lookup ignores case, so Netto here fills the netto column.
            wiersz.Item("Netto") = rekord2.WartoscS("Netto2")
            wynik.Rows.Add(wiersz)
            rekord2.Nastepny()
        End If
        ' The first record is mapped before the loop in the same way; the loop then reads each
        ' remaining record until czyKoniec reports the end.
        While Not rekord2.czyKoniec()
            Dim przerwa As Boolean = False
            i += 1
            Dim wiersz2 As DataRow = wynik.NewRow
            Select Case m_sumowanie
                Case 0
                    wiersz2.Item("data") = rekord2.WartoscD("wyst")
                Case 1
                    wiersz2.Item("data") = Convert.ToDateTime(rekord2.Wartosc("wyst2") & "-" & rekord2.Wartosc("wyst3") & "-" & "1")
                Case 2
                    wiersz2.Item("data") = Convert.ToDateTime(rekord2.Wartosc("wyst2") & "-1-1")
            End Select
            wiersz2.Item("netto") = rekord2.WartoscS("netto2")
            wynik.Rows.Add(wiersz2)
            rekord2.Nastepny()
        End While
    End Sub
    ''' <summary>
    ''' F12 and Ctrl+P print from the preview control, and F9 calls zapiszPDF. The Ctrl+P test
    ''' requires Control to be the only modifier, so Ctrl+Shift+P does nothing.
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
