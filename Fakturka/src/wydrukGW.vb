' Fills a DataSet from one stored document, its positions, the buyer and the seller, and shows it
' through two FastReport reports: Report1 for the main print and Report2 for copies. The
' constructor loads the document and its positions. Each public entry point sets _Oryginal, and
' sometimes iloscKopii, then calls Podglad_W. Podglad_W picks the printer, paper and margins, with
' dialogs only on its first successful run per instance. It then sizes both report pages, builds a
' fresh DataSet through Dane and prepares the reports into the preview controls. Wydruk prints
' from those controls, so it depends on an earlier Podglad_W, and printer, paper and margin
' choices are saved per user through mParametry.
Imports System.Drawing
Imports System.Windows
Imports System.Windows.Forms
Imports System.Drawing.Printing
Public Class wydrukGW
    Inherits wydrukPodglad

    ''' <summary>
    ''' Replaced by a new DataSet on every Podglad_W call and registered with both reports, so
    ''' Report2 sees the change Podglad_W makes to the "dok" row after Report1 is prepared.
    ''' </summary>
    Friend dataSet As DataSet

    Private mBaza As cBaza
    Dim mTyp As Long
    Dim IdProcesu As Long

    Dim _currentPageK As Long

    Dim IDSeryjne() As String
    ''' <summary>
    ''' Dok is loaded once in the constructor, and Poz is restricted to that document's number, so
    ''' every later print of this instance shows the same document.
    ''' </summary>
    Dim Dok As cDok
    Dim Poz As cPozycja
    Dim Firma As cFirma

    Dim Lp As Long = 0

    Dim _Opis As Boolean
    ''' <summary>
    ''' Label selector read by Dokument and Podglad_W: 1 original (plus a copy label in oryginal2),
    ''' 2 copy, 3 combined label, 4 dated duplicate original, 5 dated duplicate copy.
    ''' </summary>
    Dim _Oryginal As Long
    Dim _Przesuniecie As Long

    ' page setup
    Dim pageSetup As PageSetupDialog
    ''' <summary>
    ''' Created in Podglad_W and kept, together with mar, for later calls once bezWyboruDrukarki is
    ''' True.
    ''' </summary>
    Dim WithEvents _PDoc As System.Drawing.Printing.PrintDocument

    Dim leftMargin As Decimal = 0
    Dim rightMargin As Decimal = 0
    Dim topMargin As Decimal = 0
    Dim bottomMargin As Decimal = 0
    Dim pageHeight As Decimal = 0
    Dim pageWidth As Decimal = 0

    ' position on page
    Dim currentY As Decimal

    ' strankowanie
    Dim _currentPage As Long = 0

    ' fonts
    Dim _headerFont As Font
    Dim _bodyFont As Font
    Dim _defaultBrush As Brush = Brushes.Black
    ''' <summary>
    ''' Table fill brush chosen in the constructor: white when mDanePodstawowe.Szary is set, light
    ''' gray otherwise.
    ''' </summary>
    Dim _tabelkaBrush
    Dim _defaultPen As Pen = New Pen(Brushes.Black, 0.5)
    Dim _bodySmallFont As Font
    Dim _tabelkaFont As Font
    Dim _SmallFont As Font
    Dim bodyFontHeight As Decimal
    Dim linesPerPage As Long

    ' printing
    Dim _podglad As Boolean
    Dim _iloscKopii As Long

    ' header/footer offsets
    Dim headerHeight As Decimal
    Dim footerHeight As Decimal

    ''' <summary>
    ''' Number of extra copies: read from the "kopii" parameter with default 0, and set to 0 by Pdf,
    ''' Email, DrukujKopie and DrukujOryginalKopie. The value stays on the instance for later calls.
    ''' </summary>
    Dim iloscKopii As Long

    Dim ReportheaderR As RectangleF
    Dim bodyR As RectangleF
    Dim ReportFooterR As RectangleF

    Dim mLandscape As Boolean

    ''' <summary>
    ''' False until Podglad_W finishes its dialogs. After that, the dialog and settings block is
    ''' skipped and the saved _PDoc and mar are reused.
    ''' </summary>
    Dim bezWyboruDrukarki As Boolean

    Dim mar As System.Drawing.Printing.Margins

    ''' <summary>
    ''' Looks up a document type by its short code through cTypDok.CzyJest and returns the Id that
    ''' lookup leaves in the object.
    ''' </summary>
    Public Function JakiTyp(ByVal typ As String) As Long
        Dim mTypDok As cTypDok
        mTypDok = New cTypDok(mBaza)

        mTypDok.Skrot = typ
        mTypDok.CzyJest()
        Return mTypDok.Id
    End Function

    ''' <summary>
    ''' Only loads data; nothing is prepared or printed until a public entry point runs Podglad_W.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        mBaza = baza
        bezWyboruDrukarki = False
        mar = New System.Drawing.Printing.Margins


        Dim ss2 As IO.MemoryStream
        ss2 = New IO.MemoryStream(My.Resources.wydrukGW)
        ' Both report layouts come from the same embedded resource bytes, read through ReadAll.
        Report2.LoadFromString(ReadAll(ss2))
        Report1.LoadFromString(ReadAll(ss2))

        Glo = gl
        iloscKopii = mDanePodstawowe.mParametry.CzyJest("kopii", 0)

        If mDanePodstawowe.Szary Then
            _tabelkaBrush = Brushes.White
        Else
            _tabelkaBrush = Brushes.LightGray
        End If

        Dok = New cDok(mBaza)
        Poz = New cPozycja(mBaza)

        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' Positions are selected by the loaded document's Id and rewound, ready for Pozycje, which
        ' rewinds again before reading.
        Dok.CzyJest(id)
        Poz.NrDok = Dok.Id
        Poz.CzyJest()
        Poz.Poczatek()

    End Sub

    Private Sub Naglowek()
        ' Both the value-column and Lp-column widths are divided by this factor; for example a
        ' szWartosc of 100 is sent to the reports as about 116.3.
        Dim przelicznik As Decimal = 0.85978835978836D

        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / przelicznik)
        Report2.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / przelicznik)

        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / przelicznik)
        Report2.SetParameterValue("sLp", mDanePodstawowe.szLp / przelicznik)

        ' The footer parameter text depends only on whether Licencja equals 1.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
            Report2.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.vendor.example")
            Report2.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.vendor.example")
        End If

    End Sub

    Public Function Podglad_W() As Boolean

        ' The printer, paper and margin setup runs only until it first completes. A cancel returns
        ' False with the flag still False, so the next call asks again.
        If bezWyboruDrukarki = False Then
            Try
                ' The first call has no document yet; the empty Catch absorbs that failure.
                _PDoc.Dispose()
            Catch
            End Try


            _PDoc = New System.Drawing.Printing.PrintDocument()

            If Not mDanePodstawowe.mParametry.CzyJest("drukdokkp", mDanePodstawowe.idUzytkownik) = "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokkp", mDanePodstawowe.idUzytkownik)
            End If

            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokkplandscape", mDanePodstawowe.idUzytkownik)

            ' A stored paper kind of 0 keeps the printer's default. Otherwise the first paper size
            ' of that kind is used, and if the printer has none the default stays.
            If Not mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", mDanePodstawowe.idUzytkownik) = 0 Then


                For Each pp As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If pp.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", mDanePodstawowe.idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = pp
                        Exit For
                    End If
                Next


            End If

            pageSetup = New PageSetupDialog()
            pageSetup.Document = _PDoc

            Dim St As String
            ' Each margin falls back to 100 when its saved string is empty or cannot be converted,
            ' because the conversion exception is caught.
            St = mDanePodstawowe.mParametry.CzyJest("lewymargind", mDanePodstawowe.idUzytkownik)
            Try
                If St <> "" Then
                    mar.Left = St
                Else
                    mar.Left = 100
                End If

            Catch
                mar.Left = 100
            End Try

            St = mDanePodstawowe.mParametry.CzyJest("prawymargind", mDanePodstawowe.idUzytkownik)
            Try
                If St <> "" Then
                    mar.Right = St
                Else
                    mar.Right = 100

                End If

            Catch
                mar.Right = 100
            End Try

            St = mDanePodstawowe.mParametry.CzyJest("goramargind", mDanePodstawowe.idUzytkownik)
            Try
                If St <> "" Then
                    mar.Top = St
                Else
                    mar.Top = 100
                End If


            Catch
                mar.Top = 100
            End Try

            St = mDanePodstawowe.mParametry.CzyJest("dolmargind", mDanePodstawowe.idUzytkownik)
            Try

                If St <> "" Then
                    mar.Bottom = St
                Else
                    mar.Bottom = 100
                End If


            Catch
                mar.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = mar

            If mDanePodstawowe.WyborDrukarki Then
                Dim pd As New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim resultP As DialogResult = pd.ShowDialog()
                If resultP = DialogResult.Cancel Then
                    Return False
                End If
                ' The printer was already chosen in the PrintDialog, so the page setup dialog
                ' hides its printer button.
                pageSetup.AllowPrinter = False
            End If

            Dim result As DialogResult = pageSetup.ShowDialog()
            If result = DialogResult.Cancel Then Return False

            ' Margins are read back after the dialog so the user's edits are used below and saved.
            mar = _PDoc.DefaultPageSettings.Margins

            ' The stored value is the margin divided by 3.94, rounded by CLng, times ten; for
            ' example 100 / 3.94 = 25.38, which becomes 25 and is stored as 250.
            mDanePodstawowe.mParametry.Zapisz("lewymargind", CLng(mar.Left / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", CLng(mar.Right / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargind", CLng(mar.Top / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", CLng(mar.Bottom / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukdokkplandscape", _PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukdokkpPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, mDanePodstawowe.idUzytkownik)

            ' From here on, calls on this instance skip the dialogs and go straight to configuring
            ' the reports.
            bezWyboruDrukarki = True

        End If

        ' Set the printer name
        Dim printerName As String = _PDoc.PrinterSettings.PrinterName

        Dim paperSize As PaperSize = _PDoc.DefaultPageSettings.PaperSize

        ' Set printer name
        Report1.PrintSettings.Printer = printerName
        Report2.PrintSettings.Printer = printerName
        ' Printing from the preview controls then goes straight to the chosen printer without a
        ' FastReport dialog.
        Report1.PrintSettings.ShowDialog = False
        Report2.PrintSettings.ShowDialog = False

        Dim page As FastReport.ReportPage
        page = Report1.FindObject("Page1")
        Dim page2 As FastReport.ReportPage
        page2 = Report2.FindObject("Page1")

        ' Set paper size and margins
        mLandscape = _PDoc.DefaultPageSettings.Landscape
        page.Landscape = mLandscape
        page2.Landscape = mLandscape


        Dim ck As Decimal = 3.93700787
        ' Page margins are the printer margins divided by 3.9; for example 100 gives about 25.64
        ' on both pages.
        page.LeftMargin = (mar.Left / 3.9)
        page2.LeftMargin = (mar.Left / 3.9)
        page.RightMargin = (mar.Right / 3.9)
        page2.RightMargin = (mar.Right / 3.9)
        page.TopMargin = (mar.Top / 3.9)
        page2.TopMargin = (mar.Top / 3.9)
        page.BottomMargin = (mar.Bottom / 3.9)
        page2.BottomMargin = (mar.Bottom / 3.9)

        Dim iSzerokoscStrony As Integer

        ' PaperSize gives its dimensions unrotated, so in landscape Height becomes the page width.
        ' Sizes are divided by ck and rounded; for example 827 / 3.93700787 ≈ 210.06 gives 210.
        If mLandscape Then
            page.PaperHeight = System.Convert.ToSingle(Math.Round(paperSize.Width / ck))
            page2.PaperHeight = System.Convert.ToSingle(Math.Round(paperSize.Width / ck))

            page.PaperWidth = System.Convert.ToSingle(Math.Round(paperSize.Height / ck))
            page2.PaperWidth = System.Convert.ToSingle(Math.Round(paperSize.Height / ck))


            ' Usable width passed to the layout: (210 − 25.64 − 25.64) × 3.78 ≈ 599.96, rounded to
            ' 600.
            iSzerokoscStrony = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)

            Report1.SetParameterValue("sSzerokoscStrony", iSzerokoscStrony)
            Report2.SetParameterValue("sSzerokoscStrony", iSzerokoscStrony)

        Else
            page.PaperWidth = System.Convert.ToSingle(Math.Round(paperSize.Width / ck))
            page2.PaperWidth = System.Convert.ToSingle(Math.Round(paperSize.Width / ck))
            page.PaperHeight = System.Convert.ToSingle(Math.Round(paperSize.Height / ck))
            page2.PaperHeight = System.Convert.ToSingle(Math.Round(paperSize.Height / ck))

            iSzerokoscStrony = Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78)

            Report1.SetParameterValue("sSzerokoscStrony", iSzerokoscStrony)
            Report2.SetParameterValue("sSzerokoscStrony", iSzerokoscStrony)


        End If


        Report1.Preview = PreviewControl1


        ' PreviewControl2 is attached only when copies are configured; Wydruk prints it under the
        ' same condition.
        If iloscKopii > 0 Then
            Report2.Preview = PreviewControl2
        End If


        Glo.Cursor = Cursors.WaitCursor
        dataSet = New DataSet()

        ' Naglowek and Dane must run after the new DataSet is created. Dane adds fixed table
        ' names, and the same name cannot be added twice to one DataSet.
        Naglowek()
        Dane()
        ' register Report and show it

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default

        If iloscKopii > 0 Then
            ' Report1 is already prepared, so the copy keeps the same data with only the label
            ' changed. A duplicate run (4) becomes 5, and any other run becomes 2.
            If _Oryginal = 4 Then
                _Oryginal = 5
            Else
                _Oryginal = 2
            End If
            Glo.Cursor = Cursors.WaitCursor
            Dim dt As DataTable
            Dim dr As DataRow
            dt = dataSet.Tables("dok")
            dr = dt.Rows.Item(0)
            ' Only 2 or 5 can reach this point, so the label is either "KOPIA" or the dated
            ' duplicate copy text.
            Select Case _Oryginal
                Case 1
                    dr("oryginal") = "KOPIA"
                Case 2
                    dr("oryginal") = "KOPIA"
                Case 3
                    dr("oryginal") = "ORYGINAŁ/KOPIA/DUPLIKAT"
                Case 4
                    dr("oryginal") = "DUPLIKAT KOPIA data: " & Now.Date
                Case 5
                    dr("oryginal") = "DUPLIKAT KOPIA data: " & Now.Date
            End Select

            Report2.RegisterData(dataSet)
            Report2.Prepare()
            Report2.ShowPrepared()
            Glo.Cursor = Cursors.Default

        End If

        Return True
    End Function

    ''' <summary>
    ''' Builds the single-row "nabywca" table: the name with a prefix, and the address lines joined
    ''' with vbLf.
    ''' </summary>
    Private Function Nabywca()

        Dim dt As DataTable
        ' Get the Table and Columns First     
        dt = New DataTable("nabywca")
        dataSet.Tables.Add(dt)

        dt.Columns.Add("nazwa")
        dt.Columns.Add("adres")

        Dim dtTable As DataRow

        Dim strText As String
        Dim str As String

        strText = ""
        str = ""

        dtTable = dt.NewRow()
        dtTable.Item("nazwa") = "Nabywca: " & Dok.NazwaK

        Dim strUL As String

        ' With AutomatycznieUL on, a street starting with "ul.", "os.", "pl." or "al." in any
        ' letter case is kept as is. Any other street gets "ul. " in front, so "Długa 5" becomes
        ' "ul. Długa 5".
        If mDanePodstawowe.AutomatycznieUL = False Then
            strUL = Dok.Ulica
        Else
            Select Case LCase(Mid(Dok.Ulica, 1, 3))
                Case "ul."
                    strUL = Dok.Ulica
                Case "os."
                    strUL = Dok.Ulica
                Case "pl."
                    strUL = Dok.Ulica
                Case "al."
                    strUL = Dok.Ulica
                Case Else
                    strUL = "ul. " & Dok.Ulica
            End Select
        End If
        strText = strUL & vbLf & Dok.KodPoczt & " " & Dok.Miasto

        ' A non-empty Pesel replaces the NIP line, so at most one of the two is printed.
        If Not Dok.Pesel = "" Then
            strText = strText & vbLf & "Pesel: " & Dok.Pesel
        Else
            If Not Dok.Nip = "" Then
                strText = strText & vbLf & "NIP: " & Dok.Nip
            End If
        End If


        If Not Dok.Regon = "" Then
            strText = strText & vbLf & "Regon: " & Dok.Regon
        End If

        If Not Dok.Krs = "" Then
            strText = strText & vbLf & "Krs: " & Dok.Krs
        End If


        dtTable.Item("adres") = strText

        dt.Rows.Add(dtTable)

    End Function

    ''' <summary>
    ''' Builds the single-row "firma" table for the seller and sets the shade and logo parameters on
    ''' both reports.
    ''' </summary>
    Private Sub DaneFirma()


        Dim dt As DataTable
        ' Get the Table and Columns First     
        dt = New DataTable("firma")
        dataSet.Tables.Add(dt)

        dt.Columns.Add("nazwa")
        dt.Columns.Add("adres")

        ' czySzary is sent as the inverse of mDanePodstawowe.Szary.
        If mDanePodstawowe.Szary = True Then
            Report1.SetParameterValue("czySzary", False)
            Report2.SetParameterValue("czySzary", False)
        Else
            Report1.SetParameterValue("czySzary", True)
            Report2.SetParameterValue("czySzary", True)
        End If


        Dim dtTable As DataRow

        Dim strText As String
        Dim strText2 As String

        'firma
        dtTable = dt.NewRow()



        Try
            ' And does not short-circuit, so Dir runs even when the path is empty. Any exception
            ' here is swallowed and leaves sLogo unset. The logo is used only with Licencja 1 and
            ' an existing file.
            If Not Trim(Firma.Logo) = "" And mDanePodstawowe.Licencja = 1 And (Not Dir(Trim(Firma.Logo)) = "") Then
                Report1.SetParameterValue("sLogo", Trim(Firma.Logo))
                Report2.SetParameterValue("sLogo", Trim(Firma.Logo))
            Else
                Report1.SetParameterValue("sLogo", "")
                Report2.SetParameterValue("sLogo", "")
            End If
        Catch
        End Try

        dtTable.Item("nazwa") = "Sprzedawca: " + Firma.Nazwa

        strText = Firma.Ulica & vbLf & Firma.KodPoczt & " " & Firma.Miejscowosc

        If Not Firma.Nip = "" Then
            strText = strText & vbLf & "NIP: " & Firma.Nip
        End If

        If Not Firma.Regon = "" Then
            strText = strText & vbLf & "Regon: " & Firma.Regon
        End If

        If Not Firma.Krs = "" Then
            strText = strText & vbLf & "Krs: " & Firma.Krs
        End If

        If Not Firma.Email = "" Then
            strText = strText & vbLf & "Email: " & Firma.Email
        End If

        If Not Firma.WWW = "" Then
            strText = strText & vbLf & "WWW: " & Firma.WWW
        End If

        strText2 = ""

        ' Phones are joined on one line; Tel1 "111", Tel2 "222" and Fax "333" give "tel: 111 , 222
        ' fax: 333".
        If Not Firma.Tel1 = "" Then
            strText2 = "tel: " & Firma.Tel1
        End If

        If Not Firma.Tel2 = "" Then
            If strText2 = "" Then
                strText2 = "tel: " & Firma.Tel2
            Else
                strText2 = strText2 & " , " & Firma.Tel2
            End If

        End If

        If Not Firma.Fax = "" Then
            If strText2 = "" Then
                strText2 = "fax: " & Firma.Fax
            Else
                strText2 = strText2 & " fax: " & Firma.Fax
            End If

        End If
        ' The contact line is appended without a check, so it is added even when it is empty.
        strText = strText & vbLf & strText2

        dtTable.Item("adres") = strText

        dt.Rows.Add(dtTable)

    End Sub

    ''' <summary>
    ''' Builds the single-row "dok" table: the title, the original/copy labels chosen by _Oryginal,
    ''' the issue text and the description.
    ''' </summary>
    Public Sub Dokument()

        Dim dt As DataTable
        ' Get the Table and Columns First     
        dt = New DataTable("dok")
        dataSet.Tables.Add(dt)

        dt.Columns.Add("nazwa")
        dt.Columns.Add("oryginal")
        dt.Columns.Add("oryginal2")
        dt.Columns.Add("wyst")
        dt.Columns.Add("nazwaStrona2")
        dt.Columns.Add("opis")


        Dim dtTable As DataRow
        dtTable = dt.NewRow()

        Dim mTypDok As cTypDok
        mTypDok = New cTypDok(mBaza)
        mTypDok.CzyJest(Dok.Typ)

        dtTable.Item("nazwa") = Dok.Nazwa_dok & " Nr " & Dok.Nazwa


        ' An _Oryginal outside 1 to 5 leaves both label columns empty.
        Select Case _Oryginal
            Case 1
                dtTable.Item("oryginal") = "ORYGINAŁ"
                dtTable.Item("oryginal2") = "KOPIA"
            Case 2
                dtTable.Item("oryginal") = "KOPIA"
            Case 3
                dtTable.Item("oryginal") = "ORYGINAŁ/KOPIA/DUPLIKAT"
            Case 4
                dtTable.Item("oryginal") = "DUPLIKAT ORYGINAŁ data: " & Now.Date
                dtTable.Item("oryginal2") = "DUPLIKAT KOPIA data: " & Now.Date
            Case 5
                dtTable.Item("oryginal") = "DUPLIKAT KOPIA data: " & Now.Date
        End Select

        dtTable.Item("wyst") = Dok.Sprz & " " & Dok.Miejsce & vbLf & "Data i miejsce wystawienia dokumentu"

        dtTable.Item("nazwaStrona2") = Dok.Nazwa_dok & " Nr " & Dok.Nazwa & " z dnia " & Dok.Sprz


        ' The file name is the title with spaces, slashes, backslashes, colons and pipes turned
        ' into "_" and quotes removed; "GW Nr 5/A" becomes "GW_Nr_5_A".
        NazwaPliku((Dok.Nazwa_dok & " Nr " & Dok.Nazwa).ToString.Replace(" ", "_").Replace("\\", "_").Replace("/", "_").Replace(":", "_").Replace("|", "_").Replace("\", "_").Replace("'", "").Replace("""", ""))

        ' The copy report's file name gets a "_kopia" suffix. Failures here are ignored.
        If iloscKopii > 0 And mDanePodstawowe.BezOryginal = False Then
            Try
                PreviewControl2.Report.FileName = (Dok.Nazwa_dok & " Nr " & Dok.Nazwa & " kopia").ToString.Replace(" ", "_").Replace("\\", "_").Replace("/", "_").Replace(":", "_").Replace("|", "_").Replace("\", "_").Replace("'", "").Replace("""", "")
            Catch ex As Exception
            End Try
        End If


        dtTable.Item("opis") = Firma.Gw

        dt.Rows.Add(dtTable)

    End Sub

    ''' <summary>
    ''' Rewinds Poz and reads it from the first position to the end.
    ''' </summary>
    Public Sub Pozycje()

        Dim dt As DataTable
        ' Get the Table and Columns First     
        dt = New DataTable("pozycje")
        dataSet.Tables.Add(dt)

        dt.Columns.Add("lp")
        dt.Columns.Add("nazwa")
        dt.Columns.Add("nr")
        dt.Columns.Add("ilosc")
        dt.Columns.Add("gw")



        ' Lp numbering starts at 1 and follows the order in which Poz returns positions.
        Dim licznik As Long = 1

        Dim dtTable As DataRow

        Dim mCzyRuchomosci As Boolean
        Poz.Poczatek()
        While Not Poz.CzyKoniec
            mCzyRuchomosci = False
            dtTable = dt.NewRow()
            dtTable.Item("lp") = licznik
            dtTable.Item("nazwa") = Poz.Nazwa

            dtTable.Item("nr") = Poz.nrSeryjny
            dtTable.Item("ilosc") = Poz.Ilosc

            dtTable.Item("gw") = Poz.Gw

            dt.Rows.Add(dtTable)

            Poz.Nastepny()
            licznik = licznik + 1
        End While

    End Sub

    ''' <summary>
    ''' Order fixes the table order in the DataSet. Call this only on a fresh DataSet, because each
    ''' helper adds a named table.
    ''' </summary>
    Public Sub Dane()
        DaneFirma()
        Nabywca()
        Dokument()
        Pozycje()
    End Sub

    ''' <summary>
    ''' Exports only the original report. Export errors are shown to the user. Any other error reports a
    ''' printer problem and clears the saved "drukdok" setting.
    ''' </summary>
    Public Sub Pdf()
        Try
            ' With the original label and no copies, Podglad_W prepares only Report1, and only
            ' PreviewControl1 is exported.
            _Oryginal = 1
            iloscKopii = 0
            If Podglad_W() = True Then
                Try
                    SaveFileDialog2.FileName = m_nazwaPliku
                    If SaveFileDialog2.ShowDialog() = DialogResult.OK Then
                        Dim PdfExport As FastReport.Export.Pdf.PDFExport = New FastReport.Export.Pdf.PDFExport()
                        PreviewControl1.Report.Export(PdfExport, SaveFileDialog2.FileName)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    Public Sub Email()
        Try
            ' Same setup as Pdf: only the original report is prepared and exported.
            _Oryginal = 1
            iloscKopii = 0
            If Podglad_W() = True Then

                Dim st As String
                ' The PDF goes to the TEMP folder under the name set by Dokument, with no save
                ' dialog.
                st = Environment.GetEnvironmentVariable("TEMP") & "/" & m_nazwaPliku & ".pdf"
                Try
                    SaveFileDialog2.FileName = st
                    Dim PdfExport As FastReport.Export.Pdf.PDFExport = New FastReport.Export.Pdf.PDFExport()
                    PreviewControl1.Report.Export(PdfExport, SaveFileDialog2.FileName)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    ' An export failure stops here, before the external program is launched.
                    Exit Sub
                End Try

                Dim Tmp As cTypDok
                Tmp = New cTypDok(mBaza)
                Tmp.CzyJest(Dok.Typ)

                Dim kg As [Object]
                kg = "Witam. W zalaczniku przesylamy dokument:" & Tmp.Nazwa & ". Pozdrawiam. " & Firma.Nazwa
                Dim temp As String
                ' smf.exe is started from the application folder with '#'-separated arguments,
                ' including the PDF path, the document type name and the message text.
                temp = """" & Application.StartupPath & "/smf.exe"" #222#" & temp & "#" & st & "#" & Tmp.Nazwa & "#" & kg & "#1#"

                Try
                    IdProcesu = Shell(temp, AppWinStyle.NormalFocus)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub DrukujKopie()
        Try

            ' Prints Report1 alone with the "KOPIA" label; no separate copy report is prepared.
            _Oryginal = 2
            iloscKopii = 0


            If Podglad_W() = True Then

                Wydruk()

            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    Public Sub Drukuj()
        Try
            ' With no extra copies and originals not suppressed, the single print carries the
            ' combined label (3). Otherwise it is marked original, and Podglad_W also prepares the
            ' copy report when copies exist.
            If iloscKopii = 0 And mDanePodstawowe.BezOryginal = False Then
                _Oryginal = 3
            Else
                _Oryginal = 1
            End If

            If Podglad_W() = True Then

                Wydruk()

            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    Public Sub DrukujOryginalKopie()
        Try
            ' Prints Report1 alone with the combined label, whatever the configured copy count.
            _Oryginal = 3
            iloscKopii = 0

            If Podglad_W() = True Then

                Wydruk()
            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    Public Sub DrukujDuplikat()
        Try

            ' iloscKopii is left as it is, so with copies configured Podglad_W also prepares a
            ' dated duplicate copy (5) for Report2.
            _Oryginal = 4


            If Podglad_W() = True Then

                Wydruk()
            End If

        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    Public Function Podglad() As Boolean
        Try
            ' Same label choice as Drukuj, but the reports are only prepared and shown in the
            ' previews.
            If iloscKopii = 0 And mDanePodstawowe.BezOryginal = False Then
                _Oryginal = 3
            Else
                _Oryginal = 1
            End If


            If Podglad_W() = True Then
                Return True

            Else
                Return False
            End If

        Catch EX As Exception
            MsgBox(EX.Message)
            ' Any failure clears the user's saved "drukdok" setting, the same as the print entry
            ' points do.
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Relies on an earlier Podglad_W: it prints whatever the preview controls hold.
    ''' </summary>
    Private Sub Wydruk()
        Try


            ' With BezOryginal, Report1 is printed iloscKopii + 1 times and Report2 never; for
            ' example kopii 2 gives three prints of Report1.
            If mDanePodstawowe.BezOryginal = True Then
                Report1.PrintSettings.Copies = iloscKopii + 1
                PreviewControl1.Print()
            Else
                Report1.PrintSettings.Copies = 1
                PreviewControl1.Print()
            End If

            ' Otherwise Report1 prints once and Report2 prints iloscKopii times, matching the copy
            ' report attached in Podglad_W.
            If iloscKopii > 0 And mDanePodstawowe.BezOryginal = False Then
                Report2.PrintSettings.Copies = iloscKopii
                PreviewControl2.Print()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' button print clicked - print the document
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Wydruk()
    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F12 prints the prepared reports, and F9 calls zapiszPDF.
        Select Case e.KeyCode
            Case Keys.F12
                Wydruk()
            Case Keys.F9
                zapiszPDF()

        End Select

        ' The modifier test is exact, so only Ctrl+P prints; Ctrl+Shift+P does not.
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Wydruk()
        End If


    End Sub



End Class
