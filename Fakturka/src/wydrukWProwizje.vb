' Builds a commission report for one sales representative on a FastReport template and either
' previews or prints it. The constructor stores the database, representative id and optional date
' bounds, loads company data and the template, and sets two column-width parameters. Podglad and
' Drukuj each apply printer, paper and margins, create a fresh DataSet, then call Naglowek for
' header parameters and oblicz to fill it. Only after that do they register the data and prepare
' the report. The shared dataSet field must exist before oblicz runs, because oblicz adds its
' table to it.
Imports FastReport
Imports FastReport.Utils

Public Class wydrukWProwizje
    Inherits wydrukPodglad


    ''' <summary>
    ''' Date bounds as entered; an empty string means that side of the range is open, both in the
    ''' header text and in the query.
    ''' </summary>
    Friend oddnia As String
    Friend dodnia As String
    Friend dataSet As DataSet


    Private m_id As String
    ''' <summary>
    ''' Only stores inputs and loads the template. No query runs here; data is read later, each time
    ''' Podglad or Drukuj is called.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal ID As String, ByVal DataOd As String, ByVal DataDo As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mBaza = baza
        m_id = ID
        Glo = gl
        dodnia = DataDo
        oddnia = DataOd
        Firma = New cFirma(mBaza)
        ' Refreshes the company record so that Naglowek can read its name, address and tax
        ' numbers.
        Firma.Odswierz()

        Dim resorce As IO.MemoryStream = New IO.MemoryStream(My.Resources.wydrukWSprzedazHandlowiec)

        Report1.LoadFromString(ReadAll(resorce))
        ' Both widths are divided by this factor before being passed to the report. For example, a
        ' width of 100 becomes about 116.3.
        Dim skala As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / skala)
        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / skala)
    End Sub

    Private Sub Naglowek()
        ' A licence value of 1 selects the short footer; any other value gets the longer footer.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.invoicing-app.example")
        End If
        ' wypełniamy firme

        Dim daneFirmy As String
        daneFirmy = Me.Firma.Nazwa & vbLf
        daneFirmy = daneFirmy & Me.Firma.Ulica & vbLf
        daneFirmy = daneFirmy & Me.Firma.KodPoczt & " " & Me.Firma.Miejscowosc & vbLf
        Dim Nip2 As String
        Nip2 = ""

        ' The second tax number is an optional prefix. When present it is placed before the main
        ' number and separated by a space.
        If Me.Firma.Nip2 <> "" Then
            Nip2 = Me.Firma.Nip2 & " "
        End If
        daneFirmy = daneFirmy & "NIP: " & Nip2 & Me.Firma.Nip & vbLf
        Me.Report1.SetParameterValue("firma", daneFirmy)

        Dim Hand As New cHandlowiec(Me.mBaza)
        Hand.Id = m_id
        ' Loads the representative by id so the title can carry its name; the same title is also
        ' used as the file name.
        Hand.CzyJest()
        Dim nazwa As String
        nazwa = "Prowizje handlowca " & Hand.Nazwa
        Me.NazwaPliku(nazwa)
        Me.Report1.SetParameterValue("zestawienie", nazwa)

        ' The period line is only set when at least one bound is given. With both empty, the
        ' "przedzial" parameter keeps whatever the template holds.
        If Me.oddnia <> "" Or Me.dodnia <> "" Then
            If Me.oddnia <> "" And Me.dodnia = "" Then
                nazwa = "Od dnia " & oddnia
            ElseIf Me.oddnia = "" And Me.dodnia <> "" Then
                nazwa = "Do dnia " & dodnia
            Else
                nazwa = "Od dnia " & oddnia & " do " & Me.dodnia
            End If

            Me.Report1.SetParameterValue("przedzial", nazwa)

        End If

    End Sub

    Public Sub Podglad(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page1 As ReportPage = Report1.FindObject("Page1")
        page1.Landscape = Landscape
        ' PaperSize dimensions are in hundredths of an inch, so dividing by this converts them to
        ' millimetres. For example, 827 by 1169 gives 210 by 297.
        Dim mm As Decimal = 3.93700787D
        ' Margins are also in hundredths of an inch and are divided by 3.9 here. For example, 100
        ' becomes about 25.64.
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9


        ' In landscape the paper's width and height are swapped, so the report page stays wide.
        If Landscape Then
            page1.PaperHeight = Math.Round((papier.Width / mm))
            page1.PaperWidth = Math.Round((papier.Height / mm))

            Dim szer As Integer
            ' Usable width is paper width minus both margins, times 3.78. For example, with 210 mm
            ' paper and 25.64 mm margins: (210 − 51.28) × 3.78 ≈ 600.
            szer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)


        Else
            page1.PaperWidth = Math.Round((papier.Width / mm))
            page1.PaperHeight = Math.Round((papier.Height / mm))

            Dim szer As Integer
            szer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)

        End If
        Report1.Preview = Me.PreviewControl1

        ' A new DataSet is created on each call, so repeated previews never add a second "wyniki"
        ' table to an old one.
        dataSet = New DataSet

        Naglowek()
        oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same setup as Podglad, but the prepared report goes straight to the printer instead of being
    ''' shown in the preview.
    ''' </summary>
    Public Sub Drukuj(ByVal mar As System.Drawing.Printing.Margins, ByVal PrinterName As String, ByVal Landscape As Boolean, ByVal papier As Printing.PaperSize)
        Glo.Cursor = Cursors.WaitCursor
        Report1.PrintSettings.Printer = PrinterName
        Dim page1 As ReportPage = Report1.FindObject("Page1")
        page1.Landscape = Landscape
        Dim mm As Decimal = 3.93700787D
        page1.LeftMargin = mar.Left / 3.9
        page1.RightMargin = mar.Right / 3.9
        page1.TopMargin = mar.Top / 3.9
        page1.BottomMargin = mar.Bottom / 3.9


        If Landscape Then
            page1.PaperHeight = Math.Round((papier.Width / mm))
            page1.PaperWidth = Math.Round((papier.Height / mm))

            Dim szer As Integer
            szer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)

        Else
            page1.PaperWidth = Math.Round((papier.Width / mm))
            page1.PaperHeight = Math.Round((papier.Height / mm))

            Dim szer As Integer
            szer = Math.Round((page1.PaperWidth - page1.LeftMargin - page1.RightMargin) * 3.78)
            Report1.SetParameterValue("sSzerokoscStrony", szer)

        End If

        Report1.Preview = Me.PreviewControl1

        dataSet = New DataSet


        Naglowek()
        oblicz()

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.Print()
        Glo.Cursor = Cursors.Default
    End Sub

    Public Sub oblicz()
        Dim dataDo As String
        Dim dataod As String
        ' A non-empty bound is converted to a Date using the current culture and rewritten as
        ' year-month-day without zero padding, for use inside # date literals. A string that
        ' cannot be converted throws here.
        If Me.oddnia <> "" Then
            Dim data1 As Date
            data1 = Me.oddnia
            dataod = data1.Year & "-" & data1.Month & "-" & data1.Day
        End If
        If Me.dodnia <> "" Then
            Dim data1 As Date
            data1 = Me.dodnia
            dataDo = data1.Year & "-" & data1.Month & "-" & data1.Day
        End If
        Dim domyslnaData As String
        domyslnaData = "00:00:00"
        Dim rekord As New cRekord(Me.mBaza)
        ' Val returns 0 for an id that does not start with a number, and the query then uses
        ' representative 0.
        Dim idHand As Long = CLng(Val(m_id))
        Dim zapytanie As String
        ' Picks one of five queries by which bounds are set. Equal bounds match datazp exactly.
        ' Each query selects only rows whose datazp differs from the 00:00:00 default and whose
        ' dataroz still equals it.
        If Me.oddnia <> "" And Me.dodnia <> "" Then

            If Me.oddnia = Me.dodnia Then
                ' prowizja is (wartosc − koszt) × procent / 100. For example, (1000 − 600) × 5 /
                ' 100 = 20. The LEFT JOIN keeps rows with no matching dok, leaving nazwa and
                ' nazwak empty.
                zapytanie = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from " & _
                            " dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where dokhand.datazp<>#" & domyslnaData & "# " & _
                            "and dokhand.dataroz=#" & domyslnaData & "# and dokhand.datazp =#" & dataod & "# and dokhand.idhand=" & idHand & _
                            "  order by dok.nazwa"
            Else
                zapytanie = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from " & _
                            " dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where dokhand.datazp<>#" & domyslnaData & "# " & _
                            "and dokhand.dataroz=#" & domyslnaData & "# and ((dokhand.datazp>=#" & dataod & "#) " & _
                            "and (dokhand.datazp<=#" & dataDo & "#)) and dokhand.idhand=" & idHand & _
                            "  order by dok.nazwa"
            End If


        ElseIf Me.oddnia <> "" And Me.dodnia = "" Then
            zapytanie = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from " & _
                        " dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where dokhand.datazp<>#" & domyslnaData & "# " & _
                        "and dokhand.dataroz=#" & domyslnaData & "# and ((dokhand.datazp>=#" & dataod & "#) ) and dokhand.idhand=" & idHand & _
                        "  order by dok.nazwa"
        ElseIf Me.oddnia = "" And Me.dodnia <> "" Then
            zapytanie = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from " & _
                        " dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where dokhand.datazp<>#" & domyslnaData & "# " & _
                        "and dokhand.dataroz=#" & domyslnaData & "# and ((dokhand.datazp<=#" & dataDo & "#)) and dokhand.idhand=" & idHand & _
                        "  order by dok.nazwa"
        Else
            zapytanie = " Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa, dok.nazwak from " & _
                        " dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where dokhand.datazp<>#" & domyslnaData & "# " & _
                        "and dokhand.dataroz=#" & domyslnaData & "# and dokhand.idhand=" & idHand & _
                        "  order by dok.nazwa"
        End If

        rekord.otworzRs(zapytanie)
        rekord.Poczatek()
        ' Table and column names must match those the template expects in the registered data.
        ' Netto and prowizja are typed Decimal so they can be summed and formatted as numbers.
        Dim dataTable As New DataTable("wyniki")
        Me.dataSet.Tables.Add(dataTable)
        dataTable.Columns.Add("nazwa")
        dataTable.Columns.Add("wyst")
        dataTable.Columns.Add("dok")
        dataTable.Columns.Add("zap")
        dataTable.Columns.Add("roz")

        dataTable.Columns.Add("Netto", Type.GetType("System.Decimal"))
        dataTable.Columns.Add("prowizja", Type.GetType("System.Decimal"))



        ' With no records, the table keeps its columns but has no rows.
        If Not rekord.czyKoniec Then
            Dim row As DataRow
            row = dataTable.NewRow
            row("nazwa") = rekord.Wartosc("nazwak")
            row("dok") = rekord.Wartosc("nazwa")
            row("wyst") = rekord.WartoscD("datasp").ToShortDateString()
            ' Dates still holding the 00:00:00 default leave their cell empty instead of showing a
            ' date.
            If rekord.Wartosc("datazp") <> "00:00:00" Then
                row("zap") = rekord.WartoscD("datazp").ToShortDateString()
            End If
            If rekord.Wartosc("dataroz") <> "00:00:00" Then
                row("roz") = rekord.WartoscD("dataroz").ToShortDateString()
            End If
            ' "netto" resolves to the "Netto" column because DataRow column lookup ignores case.
            row("netto") = rekord.WartoscS("wartosc")
            row("prowizja") = rekord.WartoscS("prowizja")
            dataTable.Rows.Add(row)

            ' The first record is written before the loop; the loop then maps each later record in
            ' the same way until czyKoniec is true.
            rekord.Nastepny()
            Do While rekord.czyKoniec = False
                row = dataTable.NewRow
                row("nazwa") = rekord.Wartosc("nazwak")
                row("dok") = rekord.Wartosc("nazwa")
                row("wyst") = rekord.WartoscD("datasp").ToShortDateString()
                If rekord.Wartosc("datazp") <> "00:00:00" Then
                    row("zap") = rekord.WartoscD("datazp").ToShortDateString()
                End If
                If rekord.Wartosc("dataroz") <> "00:00:00" Then
                    row("roz") = rekord.WartoscD("dataroz").ToShortDateString()
                End If
                row("netto") = rekord.WartoscS("wartosc")
                row("prowizja") = rekord.WartoscS("prowizja")

                dataTable.Rows.Add(row)
                rekord.Nastepny()
            Loop

        End If

    End Sub


    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.PreviewControl1.Print()

    End Sub

    ''' <summary>
    ''' F12 and Ctrl+P print from the preview, and F9 calls zapiszPDF. Any other key does nothing.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F12
                Me.PreviewControl1.Print()
            Case Keys.F9
                zapiszPDF()
            Case Else

        End Select
        ' Compares Modifiers for equality, so Ctrl+P only matches when Control is the sole
        ' modifier held.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Me.PreviewControl1.Print()
        End If
    End Sub
End Class
