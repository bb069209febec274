' Fills one or two report previews for a sales document and prints them, exports them to PDF or
' hands them to a mail helper. The public print, preview, PDF and mail entry points set the label
' code _Oryginal, and sometimes iloscKopii, then call Podglad_W. On its first call per instance,
' Podglad_W asks for the printer and page setup. It then applies paper size and margins to both
' reports, rebuilds dataSet through Naglowek and Dane, and prepares Report1, plus Report2 when
' copies are wanted. Wydruk sends the prepared previews to the printer. Dok, Poz and Firma must be
' loaded first, either by a constructor or by DrukujS.
Imports System.Drawing
Imports System.Windows
Imports System.Windows.Forms
Imports System.Drawing.Printing

''' <summary>
''' Print preview of a sales document (invoice, correction, receipt and the like) on the
''' wydrukFaktura report, or on wydrukFakturaPrzelew when the bank transfer slip is printed with it.
''' The original goes to Report1 and PreviewControl1, the copies to Report2 and PreviewControl2.
''' </summary>
Public Class wydrukDokument
    Inherits wydrukPodglad

    ''' <summary>
    ''' Rebuilt by each Podglad_W call. Dane adds the tables firma, nabywca, dok, pozycje, vat and,
    ''' for the transfer slip, przelew, and both reports register this one DataSet.
    ''' </summary>
    Friend dataSet As DataSet

    Private mBaza As cBaza
    Dim IdProcesu As Long

    ''' <summary>
    ''' Filled only by the String constructor. Element 0 holds whatever precedes the first ";", and
    ''' DrukujS skips it.
    ''' </summary>
    Dim IDSeryjne() As String
    Dim Dok As cDok
    Dim Poz As cPozycja
    Dim Firma As cFirma

    ''' <summary>
    ''' Label code read by Dokument and Podglad_W: 1 original (with a second "KOPIA" label), 2 copy,
    ''' 3 combined ORYGINAŁ/KOPIA, 4 duplicate of the original, 5 duplicate of a copy. Each entry
    ''' point sets it before calling Podglad_W.
    ''' </summary>
    Dim _Oryginal As Long
    Dim _Przelew As Boolean

    ' page setup
    Dim pageSetup As PageSetupDialog
    ''' <summary>
    ''' Recreated only while bezWyboruDrukarki is False. Later calls reuse its printer, orientation
    ''' and paper size.
    ''' </summary>
    Dim WithEvents _PDoc As System.Drawing.Printing.PrintDocument

    Dim _tabelkaBrush

    ''' <summary>
    ''' Number of copies printed from Report2. When it is above zero, Podglad_W also prepares
    ''' Report2. Entry points that set it to 0 leave it at 0 for every later call on the same
    ''' instance.
    ''' </summary>
    Dim iloscKopii As Long

    Dim mLandscape As Boolean

    ''' <summary>
    ''' Stays False until the dialogs in Podglad_W are accepted once. After that, later calls on the
    ''' instance, such as the next documents of DrukujS, skip the dialogs.
    ''' </summary>
    Dim bezWyboruDrukarki As Boolean

    ''' <summary>
    ''' Margins in the PrintDocument's units, kept between calls. Podglad_W converts them for the
    ''' report pages.
    ''' </summary>
    Dim mar As System.Drawing.Printing.Margins

    ''' <summary>
    ''' One document. With przelew True the report with the bank transfer slip is used.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object, ByVal przelew As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Inicjuj must run first, because it creates Dok and Poz, which the lines below load.
        Inicjuj(baza, gl, przelew)

        Dok.CzyJest(id)
        Poz.NrDok = Dok.Id
        ' CzyJest loads the positions of document Dok.Id, and Poczatek rewinds to the first of
        ' them.
        Poz.CzyJest()
        Poz.Poczatek()

    End Sub

    ''' <summary>
    ''' A series of documents for DrukujS. The id string is a ";"-separated list of document ids,
    ''' read from index 1, e.g. ";12;15".
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal id As String, ByVal gl As Object)

        InitializeComponent()

        Inicjuj(baza, gl, False)

        ' Only the id list is set here. Dok and Poz stay empty until DrukujS loads each document
        ' in turn.
        IDSeryjne = Split(id, ";")

    End Sub

    Private Sub Inicjuj(ByVal baza As cBaza, ByVal gl As Object, ByVal przelew As Boolean)
        mBaza = baza
        bezWyboruDrukarki = False
        mar = New System.Drawing.Printing.Margins
        _Przelew = przelew

        Dim ss2 As IO.MemoryStream
        ' This choice fixes the layout of both reports for the life of the instance. Dane adds the
        ' przelew table only under the same flag, so the data and the layout stay matched.
        If _Przelew Then
            ss2 = New IO.MemoryStream(My.Resources.wydrukFakturaPrzelew)
        Else
            ss2 = New IO.MemoryStream(My.Resources.wydrukFaktura)
        End If
        Report2.LoadFromString(ReadAll(ss2))
        Report1.LoadFromString(ReadAll(ss2))

        Glo = gl
        ' The copy count is read for user 0, unlike the printer and margin settings, which are
        ' read for idUzytkownik.
        iloscKopii = mDanePodstawowe.mParametry.CzyJest("kopii", 0)

        If mDanePodstawowe.Szary Then
            _tabelkaBrush = Brushes.White
        Else
            _tabelkaBrush = Brushes.LightGray
        End If

        Dok = New cDok(mBaza)
        Poz = New cPozycja(mBaza)

        Firma = New cFirma(mBaza)
        ' Loads the company record that DaneFirma, Konto and Przelew read.
        Firma.Odswierz()
    End Sub

    Private Sub Naglowek()
        Dim przelicznik As Decimal = 0.85978835978836D

        ' Every parameter here is set on both reports, so the original and the copies render
        ' alike.
        Report1.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / przelicznik)
        Report2.SetParameterValue("sWartosc", mDanePodstawowe.szWartosc / przelicznik)

        Report1.SetParameterValue("sLp", mDanePodstawowe.szLp / przelicznik)
        Report2.SetParameterValue("sLp", mDanePodstawowe.szLp / przelicznik)

        ' The footer text depends on Licencja; a value of 1 gives the short form.
        If mDanePodstawowe.Licencja = 1 Then
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
            Report2.SetParameterValue("stopka", "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.vendor.example")
            Report2.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.vendor.example")
        End If

    End Sub

    ''' <summary>
    ''' Returns False when the print or page setup dialog is cancelled. Returns True once Report1,
    ''' and Report2 when iloscKopii &gt; 0, are prepared into their previews. Exceptions are not
    ''' caught here, so the caller's Catch handles them.
    ''' </summary>
    Public Function Podglad_W() As Boolean

        If bezWyboruDrukarki = False Then
            Try
                ' On the first call _PDoc is Nothing and Dispose throws, so the call is wrapped in
                ' a Try.
                _PDoc.Dispose()
            Catch
            End Try


            _PDoc = New System.Drawing.Printing.PrintDocument()

            ' An empty saved name keeps the system default printer. The entry points store ""
            ' after a printing error, so the next attempt falls back to the default.
            If Not mDanePodstawowe.mParametry.CzyJest("drukdok", mDanePodstawowe.idUzytkownik) = "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdok", mDanePodstawowe.idUzytkownik)
            End If

            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdoklandscape", mDanePodstawowe.idUzytkownik)

            ' A stored 0 means no paper size was saved. Otherwise the printer's sizes are searched
            ' for the saved Kind, and if the printer has none of that kind its default size stays.
            If Not mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", mDanePodstawowe.idUzytkownik) = 0 Then


                For Each pp As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If pp.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", mDanePodstawowe.idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = pp
                        Exit For
                    End If
                Next


            End If

            pageSetup = New PageSetupDialog()
            pageSetup.Document = _PDoc

            Dim St As String
            ' Each margin is read as a string. An empty value gives 100, and a value that cannot
            ' be converted makes the assignment throw, so the Catch also sets 100.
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

            ' With WyborDrukarki set, the printer is chosen in PrintDialog first, and the page
            ' setup dialog then hides its printer button. Cancelling either dialog returns False
            ' before anything is saved or prepared.
            If mDanePodstawowe.WyborDrukarki Then
                Dim pd As New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim resultP As DialogResult = pd.ShowDialog()
                If resultP = DialogResult.Cancel Then
                    Return False
                End If
                pageSetup.AllowPrinter = False
            End If

            Dim result As DialogResult = pageSetup.ShowDialog()
            If result = DialogResult.Cancel Then Return False

            ' The page setup dialog edits the document's DefaultPageSettings, so the margins the
            ' user chose are read back from there.
            mar = _PDoc.DefaultPageSettings.Margins

            ' Each margin is saved as CLng(margin / 3.94) * 10. For example, a margin of 100 gives
            ' CLng(25.38) = 25, which is stored as 250.
            mDanePodstawowe.mParametry.Zapisz("lewymargind", CLng(mar.Left / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", CLng(mar.Right / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargind", CLng(mar.Top / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", CLng(mar.Bottom / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukdok", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            ' Orientation, printer name and paper Kind are saved per user, so the next instance
            ' starts from them.
            mDanePodstawowe.mParametry.Zapisz("drukdoklandscape", _PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukdokPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, mDanePodstawowe.idUzytkownik)

            ' From here on the instance reuses _PDoc and mar without showing the dialogs.
            bezWyboruDrukarki = True

        End If

        ' Set the printer name
        Dim printerName As String = _PDoc.PrinterSettings.PrinterName

        Dim paperSize As PaperSize = _PDoc.DefaultPageSettings.PaperSize

        ' Set printer name
        Report1.PrintSettings.Printer = printerName
        Report2.PrintSettings.Printer = printerName
        ' The reports print to the named printer without their own dialog, because the printer was
        ' already chosen above.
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
        ' Report margins are mar divided by 3.9, so a margin of 100 becomes about 25.64 on each
        ' page.
        page.LeftMargin = (mar.Left / 3.9)
        page2.LeftMargin = (mar.Left / 3.9)
        page.RightMargin = (mar.Right / 3.9)
        page2.RightMargin = (mar.Right / 3.9)
        page.TopMargin = (mar.Top / 3.9)
        page2.TopMargin = (mar.Top / 3.9)
        page.BottomMargin = (mar.Bottom / 3.9)
        page2.BottomMargin = (mar.Bottom / 3.9)

        Dim iSzerokoscStrony As Integer

        ' PaperSize reports its width and height in portrait, so landscape swaps them. A size of
        ' 827 × 1169 gives a page 297 wide and 210 high after dividing by ck and rounding.
        If mLandscape Then
            page.PaperHeight = System.Convert.ToSingle(Math.Round(paperSize.Width / ck))
            page2.PaperHeight = System.Convert.ToSingle(Math.Round(paperSize.Width / ck))

            page.PaperWidth = System.Convert.ToSingle(Math.Round(paperSize.Height / ck))
            page2.PaperWidth = System.Convert.ToSingle(Math.Round(paperSize.Height / ck))


            ' sSzerokoscStrony is the width between the margins, multiplied by 3.78 and rounded.
            ' With a width of 210 and margins of 25.64 it is (210 − 51.28) × 3.78 ≈ 600.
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


        ' Report2 is bound to its preview only when copies are wanted, the same condition under
        ' which it is prepared below.
        Report1.Preview = PreviewControl1


        If iloscKopii > 0 Then
            Report2.Preview = PreviewControl2
        End If


        ' Glo is late-bound; its Cursor shows the wait cursor while the reports are prepared.
        Glo.Cursor = Cursors.WaitCursor
        ' A new DataSet on every call, so a repeated call (such as the next document of DrukujS)
        ' does not add tables with the same names again, which DataTableCollection.Add would
        ' reject.
        dataSet = New DataSet()

        Naglowek()
        ' Dane builds every table the reports read, so it must run before RegisterData.
        Dane()
        ' register Report and show it

        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default

        ' The copies reuse the same dataSet with only the "oryginal" field of the "dok" row
        ' changed. A duplicate (4) becomes 5 and any other code becomes 2, so Report2 shows
        ' "DUPLIKAT KOPIA" with today's date or "KOPIA". The new code stays in _Oryginal after the
        ' call.
        If iloscKopii > 0 Then
            If _Oryginal = 4 Then
                _Oryginal = 5
            Else
                _Oryginal = 2
            End If
            Glo.Cursor = Cursors.WaitCursor
            Dim dt As DataTable
            Dim dr As DataRow
            dt = dataSet.Tables("dok")
            ' Dokument adds exactly one row to "dok", so Rows(0) is that row.
            dr = dt.Rows.Item(0)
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
    ''' Adds the one-row "nabywca" table: the buyer's name and an address block whose lines are
    ''' joined with vbLf.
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

        ' With AutomatycznieUL, "ul. " is added unless the street's first three characters, in
        ' lower case, are already ul., os., pl. or al. For example, "Długa 5" becomes "ul. Długa
        ' 5" and "Al. Róż 2" stays unchanged.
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

        ' A PESEL takes the place of the NIP line, so the NIP is printed only when Pesel is empty.
        ' Regon and Krs follow, each only when it is not empty.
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
    ''' Adds the one-row "firma" table for the seller and sets the czySzary and sLogo parameters on
    ''' both reports.
    ''' </summary>
    Private Sub DaneFirma()


        Dim dt As DataTable
        ' Get the Table and Columns First     
        dt = New DataTable("firma")
        dataSet.Tables.Add(dt)

        dt.Columns.Add("nazwa")
        dt.Columns.Add("adres")

        ' czySzary receives the opposite of Szary.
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
            ' The logo path is passed only when it is not blank, Licencja is 1 and Dir finds the
            ' file; otherwise "" is passed. An error during these checks is swallowed, and this
            ' call then sets no sLogo.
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

        ' Phone numbers and fax share one line. With Tel1, Tel2 and Fax all set it reads "tel: A ,
        ' B fax: C"; with only Fax set it reads "fax: C".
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
        ' The phone line is appended even when it is empty, which then ends the block with a bare
        ' line break.
        strText = strText & vbLf & strText2

        dtTable.Item("adres") = strText

        dt.Rows.Add(dtTable)

    End Sub

    ''' <summary>
    ''' Adds the one-row "dok" table: heading, label, dates, payment, bank and totals, all as
    ''' display strings.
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
        dt.Columns.Add("sprz")
        dt.Columns.Add("nazwaStrona2")
        dt.Columns.Add("platnosc")
        dt.Columns.Add("termin")
        dt.Columns.Add("bank")
        dt.Columns.Add("konto")
        dt.Columns.Add("netto")
        dt.Columns.Add("vat")
        dt.Columns.Add("brutto")
        dt.Columns.Add("zaplacono")
        dt.Columns.Add("dozaplaty")
        dt.Columns.Add("waluta")
        dt.Columns.Add("slownie")
        dt.Columns.Add("przyczyna")
        dt.Columns.Add("osoba")
        dt.Columns.Add("wystawil")
        dt.Columns.Add("opis")

        Dim dtTable As DataRow
        dtTable = dt.NewRow()

        dtTable.Item("nazwa") = Dok.Nazwa_dok & " Nr " & Dok.Nazwa

        ' The label follows _Oryginal. "oryginal2" is filled only for codes 1 and 4, and any code
        ' outside 1 to 5 leaves both label fields empty.
        Select Case _Oryginal
            Case 1
                dtTable.Item("oryginal") = "ORYGINAŁ"
                dtTable.Item("oryginal2") = "KOPIA"
            Case 2
                dtTable.Item("oryginal") = "KOPIA"
            Case 3
                dtTable.Item("oryginal") = "ORYGINAŁ/KOPIA"
            Case 4
                dtTable.Item("oryginal") = "DUPLIKAT ORYGINAŁ data: " & Now.Date
                dtTable.Item("oryginal2") = "DUPLIKAT KOPIA data: " & Now.Date
            Case 5
                dtTable.Item("oryginal") = "DUPLIKAT KOPIA data: " & Now.Date
        End Select

        dtTable.Item("wyst") = Dok.Wyst & " " & Dok.Miejsce & vbLf & "Data i miejsce wystawienia dokumentu"
        dtTable.Item("sprz") = "Data sprzedaży: " & Dok.Sprz

        dtTable.Item("nazwaStrona2") = Dok.Nazwa_dok & " Nr " & Dok.Nazwa & " z dnia " & Dok.Wyst

        ' Spaces and the characters \, /, : and | become "_" and quotes are dropped, so "FV Nr
        ' 12/A" gives "FV_Nr_12_A". The two-character "\\" is replaced before the single "\", so a
        ' doubled backslash becomes one underscore.
        NazwaPliku((Dok.Nazwa_dok & " Nr " & Dok.Nazwa).ToString.Replace(" ", "_").Replace("\\", "_").Replace("/", "_").Replace(":", "_").Replace("|", "_").Replace("\", "_").Replace("'", "").Replace("""", ""))

        If iloscKopii > 0 And mDanePodstawowe.BezOryginal = False Then
            Try
                ' The copy preview gets its own file name ending in "_kopia"; any failure while
                ' setting it is ignored.
                PreviewControl2.Report.FileName = (Dok.Nazwa_dok & " Nr " & Dok.Nazwa & " kopia").ToString.Replace(" ", "_").Replace("\\", "_").Replace("/", "_").Replace(":", "_").Replace("|", "_").Replace("\", "_").Replace("'", "").Replace("""", "")
            Catch ex As Exception
            End Try
        End If

        dtTable.Item("platnosc") = "Płatność: " & Dok.Platnosc
        ' The due date is left out entirely when BezTerminu is set.
        If Not Dok.BezTerminu Then dtTable.Item("termin") = "Termin: " & CStr(Dok.Termin)

        Dim strBank As String = ""
        Dim strKonto As String = ""
        ' Konto fills both strings through ByRef, using the same choice as Przelew, so the invoice
        ' and the transfer slip show the same account.
        Konto(strBank, strKonto)
        dtTable.Item("bank") = strBank
        dtTable.Item("konto") = strKonto

        dtTable.Item("netto") = Format(Dok.Netto, "##,##0.00")
        dtTable.Item("vat") = Format(Dok.Vat, "##,##0.00")
        dtTable.Item("brutto") = Format(Dok.Brutto, "##,##0.00")
        dtTable.Item("zaplacono") = Format(Dok.Zaplacono, "##,##0.00")
        ' The amount to pay is Brutto − Zaplacono: 1230 gross with 230 paid gives 1000. The words
        ' line below uses the same difference, with typ 0.
        dtTable.Item("dozaplaty") = Format(Dok.Brutto - Dok.Zaplacono, "##,##0.00")
        dtTable.Item("waluta") = Dok.Waluta
        dtTable.Item("slownie") = "Słownie: " & Slownie(Dok.Brutto - Dok.Zaplacono, 0)
        ' The correction reason is printed only when it is not empty.
        If Dok.Przyczyna <> "" Then dtTable.Item("przyczyna") = "Przyczyna korekty: " & Dok.Przyczyna
        dtTable.Item("osoba") = Dok.Osoba
        dtTable.Item("wystawil") = Dok.Wystawil
        dtTable.Item("opis") = Dok.Opis

        dt.Rows.Add(dtTable)

    End Sub

    ''' <summary>
    ''' Account choice: 1 to 5 selects the numbered account and falls back to the default Firma
    ''' account when that number is empty. 0 uses the default only.
    ''' </summary>
    Private Sub Konto(ByRef strBank As String, ByRef strKonto As String)
        ' A bank number outside 1 to 5 matches no Case and leaves both strings empty, so it also
        ' falls back to the default account.
        Select Case Dok.Bank
            Case 1
                strBank = Firma.Bank1 : strKonto = Firma.Nr1
            Case 2
                strBank = Firma.Bank2 : strKonto = Firma.Nr2
            Case 3
                strBank = Firma.Bank3 : strKonto = Firma.Nr3
            Case 4
                strBank = Firma.Bank4 : strKonto = Firma.Nr4
            Case 5
                strBank = Firma.Bank5 : strKonto = Firma.Nr5
        End Select
        ' The fallback tests only the account number, so a numbered account that has a bank name
        ' but no number is replaced entirely by the default.
        If strKonto = "" Then
            strBank = Firma.Bank : strKonto = Firma.Nr
        End If
    End Sub

    ''' <summary>
    ''' Reads Poz from its current position to the end. The cursor is rewound by whoever loads the
    ''' document.
    ''' </summary>
    Public Sub Pozycje()

        ' Adds two tables: "pozycje" with one formatted row per position, and "vat" with one row
        ' per rate name holding the sums for that rate.
        Dim dt As DataTable
        ' Get the Table and Columns First     
        dt = New DataTable("pozycje")
        dataSet.Tables.Add(dt)

        dt.Columns.Add("lp")
        dt.Columns.Add("nazwa")
        dt.Columns.Add("pkwiu")
        dt.Columns.Add("jm")
        dt.Columns.Add("ilosc")
        dt.Columns.Add("cena")
        dt.Columns.Add("rabat")
        dt.Columns.Add("netto")
        dt.Columns.Add("stawka")
        dt.Columns.Add("vat")
        dt.Columns.Add("brutto")

        Dim dv As DataTable
        dv = New DataTable("vat")
        dataSet.Tables.Add(dv)

        dv.Columns.Add("stawka")
        ' The sums use Decimal columns so they add as numbers, while the position table holds
        ' formatted strings.
        dv.Columns.Add("netto", GetType(Decimal))
        dv.Columns.Add("vat", GetType(Decimal))
        dv.Columns.Add("brutto", GetType(Decimal))

        Dim licznik As Long = 1

        Dim dtTable As DataRow
        Dim drVat As DataRow

        ' Poz is rewound here too, so the loop starts at the first position even when an earlier
        ' pass, such as a previous Podglad_W call, reached the end.
        Poz.Poczatek()
        While Not Poz.CzyKoniec
            dtTable = dt.NewRow()
            dtTable.Item("lp") = licznik
            dtTable.Item("nazwa") = Poz.Nazwa
            dtTable.Item("pkwiu") = Poz.Pkwiu
            dtTable.Item("jm") = Poz.Jm
            dtTable.Item("ilosc") = Poz.Ilosc
            dtTable.Item("cena") = Format(Poz.Cena, "##,##0.00")
            ' Rabat holds a percentage: 5 is divided by 100 and shown as "5.00%". A zero discount
            ' leaves the cell empty.
            If Poz.Rabat > 0 Then dtTable.Item("rabat") = Format(Poz.Rabat / 100, "0.00%")
            dtTable.Item("netto") = Format(Poz.Netto, "##,##0.00")
            dtTable.Item("stawka") = Poz.NazwaVat
            ' A position's VAT is derived as Brutto − Netto, not read as a separate value.
            dtTable.Item("vat") = Format(Poz.Brutto - Poz.Netto, "##,##0.00")
            dtTable.Item("brutto") = Format(Poz.Brutto, "##,##0.00")
            dt.Rows.Add(dtTable)

            ' The "W tym" table sums the positions by VAT rate name.
            drVat = Nothing
            ' Linear search by rate name. Two positions with the same rate, netto 100 and 50 and
            ' brutto 123 and 61.50, end in one row holding 150, 34.50 and 184.50.
            For Each r As DataRow In dv.Rows
                If r("stawka") = Poz.NazwaVat Then drVat = r
            Next
            If drVat Is Nothing Then
                drVat = dv.NewRow()
                drVat("stawka") = Poz.NazwaVat
                ' A new row starts at 0, so the additions below never meet DBNull.
                drVat("netto") = 0
                drVat("vat") = 0
                drVat("brutto") = 0
                dv.Rows.Add(drVat)
            End If
            drVat("netto") = drVat("netto") + Poz.Netto
            drVat("vat") = drVat("vat") + Poz.Brutto - Poz.Netto
            drVat("brutto") = drVat("brutto") + Poz.Brutto

            Poz.Nastepny()
            licznik = licznik + 1
        End While

    End Sub

    ''' <summary>
    ''' Builds the one-row "przelew" table for the bank transfer slip of wydrukFakturaPrzelew: the
    ''' company receives the amount still to be paid from the buyer.
    ''' </summary>
    Private Sub Przelew()

        Dim dt As DataTable
        dt = New DataTable("przelew")
        dataSet.Tables.Add(dt)

        dt.Columns.Add("odbiorca")
        dt.Columns.Add("odbiorca2")
        dt.Columns.Add("rachunek")
        dt.Columns.Add("kwota")
        dt.Columns.Add("slownie")
        dt.Columns.Add("zleceniodawca")
        dt.Columns.Add("zleceniodawca2")
        dt.Columns.Add("tytulem")

        Dim dtTable As DataRow
        dtTable = dt.NewRow()

        Dim strBank As String = ""
        Dim strKonto As String = ""
        ' Uses the same account choice as Dokument.
        Konto(strBank, strKonto)

        dtTable.Item("odbiorca") = Firma.Nazwa
        ' The company is the recipient and the buyer is the payer (zleceniodawca); each address is
        ' flattened to one line joined with spaces.
        dtTable.Item("odbiorca2") = Firma.Ulica & " " & Firma.KodPoczt & " " & Firma.Miejscowosc
        dtTable.Item("rachunek") = strKonto
        ' kwota and slownie both use Brutto − Zaplacono, the same figure printed as dozaplaty.
        dtTable.Item("kwota") = Format(Dok.Brutto - Dok.Zaplacono, "##,##0.00")
        dtTable.Item("slownie") = Slownie(Dok.Brutto - Dok.Zaplacono, 0)
        dtTable.Item("zleceniodawca") = Dok.NazwaK
        dtTable.Item("zleceniodawca2") = Dok.Ulica & " " & Dok.KodPoczt & " " & Dok.Miasto
        dtTable.Item("tytulem") = Dok.Nazwa_dok & " Nr " & Dok.Nazwa

        dt.Rows.Add(dtTable)

    End Sub

    Public Sub Dane()
        ' Dokument must run before Podglad_W reads "dok" for the copies. The przelew table is
        ' added only for the report that was loaded with the slip.
        DaneFirma()
        Nabywca()
        Dokument()
        Pozycje()
        If _Przelew Then Przelew()
    End Sub

    Public Sub Pdf()
        Try
            ' Code 1 with no copies prepares only Report1, labelled ORYGINAŁ, and only that report
            ' is exported. iloscKopii stays 0 for later calls on this instance.
            _Oryginal = 1
            iloscKopii = 0
            If Podglad_W() = True Then
                Try
                    ' m_nazwaPliku is offered as the file name. An export error is ignored without
                    ' a message.
                    SaveFileDialog2.FileName = m_nazwaPliku
                    If SaveFileDialog2.ShowDialog() = DialogResult.OK Then
                        Dim PdfExport As FastReport.Export.Pdf.PDFExport = New FastReport.Export.Pdf.PDFExport()
                        PreviewControl1.Report.Export(PdfExport, SaveFileDialog2.FileName)
                    End If
                Catch ex As Exception

                End Try

            End If
        Catch
            ' Any other error, such as one from the printer setup, shows a message and clears the
            ' saved printer, so the next attempt uses the default printer.
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    Public Sub Email()
        Try
            _Oryginal = 1
            iloscKopii = 0
            If Podglad_W() = True Then

                Dim st As String
                ' The PDF is written to the TEMP folder under the document's file name, with "/"
                ' as the path separator.
                st = Environment.GetEnvironmentVariable("TEMP") & "/" & m_nazwaPliku & ".pdf"
                Try
                    SaveFileDialog2.FileName = st
                    Dim PdfExport As FastReport.Export.Pdf.PDFExport = New FastReport.Export.Pdf.PDFExport()
                    PreviewControl1.Report.Export(PdfExport, SaveFileDialog2.FileName)
                Catch ex As Exception

                End Try

                Dim Tmp As cTypDok
                Tmp = New cTypDok(mBaza)
                Tmp.CzyJest(Dok.Typ)

                Dim kg As [Object]
                kg = "Witam. W zalaczniku przesylamy dokument:" & Tmp.Nazwa & ". Pozdrawiam. " & Firma.Nazwa
                Dim temp As String
                ' The mail helper in the startup folder receives everything on one command line,
                ' with fields separated by "#": among them the PDF path, the document type name
                ' and the message text.
                temp = """" & Application.StartupPath & "/smf.exe"" #222#" & temp & "#" & st & "#" & Tmp.Nazwa & "#" & kg & "#1#"

                Try
                    ' Shell starts the helper without waiting, and its process id is kept in
                    ' IdProcesu. Errors before this point, outside the export, are swallowed by
                    ' the outer Catch with no message.
                    IdProcesu = Shell(temp, AppWinStyle.NormalFocus)
                Catch ex As Exception
                    MsgBox("Nie udało się uruchomić programu pocztowego: " & ex.Message, MsgBoxStyle.Exclamation)
                End Try

            End If
        Catch
        End Try
    End Sub

    Public Sub DrukujKopie()
        Try

            ' Code 2 labels Report1 "KOPIA". With iloscKopii at 0, Report1 is the only report
            ' prepared and printed.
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
            ' With no copies configured and BezOryginal off, a single printout carries the
            ' combined ORYGINAŁ/KOPIA label (3). Otherwise Report1 is labelled ORYGINAŁ (1), and
            ' Podglad_W relabels Report2 for the copies.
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
            ' Forces the combined label and a single printout, whatever copy count is configured.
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

            ' iloscKopii keeps its configured value, so with copies Podglad_W relabels Report2 as
            ' a duplicate copy (5).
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
            ' Same label choice as Drukuj, but nothing is printed; the prepared preview is printed
            ' later through btnPrint, F12 or Ctrl+P.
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
            ' Unlike the print entry points, this shows the exception's own message.
            MsgBox(EX.Message)
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
            Return False
        End Try
    End Function

    Private Sub Wydruk()
        Try


            ' With BezOryginal, only Report1 is printed, iloscKopii + 1 times: 2 configured copies
            ' print it 3 times, and Report2 is not printed even when prepared. Otherwise Report1
            ' prints once and Report2 prints iloscKopii times.
            If mDanePodstawowe.BezOryginal = True Then
                Report1.PrintSettings.Copies = iloscKopii + 1
                PreviewControl1.Print()
            Else
                Report1.PrintSettings.Copies = 1
                PreviewControl1.Print()
            End If

            If iloscKopii > 0 And mDanePodstawowe.BezOryginal = False Then
                Report2.PrintSettings.Copies = iloscKopii
                PreviewControl2.Print()
            End If

        Catch ex As Exception
            ' Errors are shown as full text and not rethrown, so a print failure here does not
            ' reach the entry points' Catch and does not clear the saved printer.
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ' button print clicked - print the document
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Wydruk()
    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' F12 and Ctrl+P print what is prepared; F9 saves a PDF through zapiszPDF.
            Case Keys.F12
                Wydruk()
            Case Keys.F9
                zapiszPDF()

        End Select

        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Wydruk()
        End If


    End Sub




    ''' <summary>
    ''' Prints every document of the series given to the String constructor, one after another,
    ''' with the printer dialogs shown only for the first one.
    ''' </summary>
    Public Sub DrukujS()
        Try
            ' Val converts each id text to a number. Dok and Poz are reloaded and rewound for each
            ' document before Podglad_W rebuilds the data.
            For p As Long = 1 To IDSeryjne.Length - 1
                Dok.CzyJest(Val(IDSeryjne(p)))
                Poz.NrDok = Dok.Id
                Poz.CzyJest()
                Poz.Poczatek()

                ' The label is chosen for each document with the same rule as Drukuj.
                If iloscKopii = 0 And mDanePodstawowe.BezOryginal = False Then
                    _Oryginal = 3
                Else
                    _Oryginal = 1
                End If

                ' Only the first document can show the dialogs, because Podglad_W then sets
                ' bezWyboruDrukarki. A False return (a cancel) stops the series, and an exception
                ' stops the rest of it and clears the saved printer.
                If Podglad_W() = True Then
                    Wydruk()
                Else
                    Exit For
                End If
            Next
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    ''' <summary>
    ''' Writes an amount in Polish words, digit by digit. Each digit position fills one slot of
    ''' maslownie: 1 hundredths and 2 tenths of the fraction, 3 units with the currency word, 4
    ''' tens, 5 hundreds, 6 thousands, 7 ten thousands, 8 hundred thousands, 9 millions, 10 ten
    ''' millions.
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal, ByVal typ As Long) As String

        Dim g As Long
        Dim ogonslownie(10) As String
        Dim magorszeslownie(10) As String
        Dim nascieslownie(10) As String
        Dim maslownie(10) As String
        Dim tysiacslownie(10) As String
        Dim millionslownie(10) As String
        Dim dziesiateslownie(10) As String
        Dim sslownie As Object
        Dim SerialSlownie(10) As String
        Dim setkislownie(10) As String

        Dim RMiliony, RTysiace, RSetki, RDziesiatki, RJednosci, RGrosze As Long


        Dim c As Object
        Dim A2 As Long
        Dim result As New Decimal
        Dim ujemna As Boolean
        ujemna = False
        ' Rounds to two decimals first, so the digit read at position 13 is the last cent kept.
        r = Format(r, "0.00")

        If r < 0 Then ujemna = True : r = -r


        ' Slots start empty, so any slot not set below adds nothing at Koniec.
        For g = 1 To 10

            maslownie(g) = ""

        Next g


        magorszeslownie(0) = ""
        ' When the document's type equals typ (every call here passes 0), the currency is written
        ' as Dok.Waluta and the cents as bare numbers. Otherwise the złoty and grosz words are
        ' used with their plural forms.
        If Dok.Typ = typ Then
            magorszeslownie(1) = "jeden "
            magorszeslownie(2) = "dwa "
            magorszeslownie(3) = "trzy "
            magorszeslownie(4) = "cztery "
            magorszeslownie(5) = "pięć "
            magorszeslownie(6) = "sześć "
            magorszeslownie(7) = "siedem "
            magorszeslownie(8) = "osiem "
            magorszeslownie(9) = "dziewięć "
            dziesiateslownie(0) = "dziesięć "
            dziesiateslownie(1) = "jedenaście "
            dziesiateslownie(2) = "dwanaście "
            dziesiateslownie(3) = "trzynaście "
            dziesiateslownie(4) = "czternaście "
            dziesiateslownie(5) = "piętnaście "
            dziesiateslownie(6) = "szesnaście "
            dziesiateslownie(7) = "siedemnaście "
            dziesiateslownie(8) = "osiemnaście "
            dziesiateslownie(9) = "dziewiętnaście "
            SerialSlownie(0) = ""
            SerialSlownie(1) = "jeden " & Dok.Waluta & " "
            SerialSlownie(2) = "dwa " & Dok.Waluta & " "
            SerialSlownie(3) = "trzy " & Dok.Waluta & " "
            SerialSlownie(4) = "cztery " & Dok.Waluta & " "
            SerialSlownie(5) = "pięć " & Dok.Waluta & " "
            SerialSlownie(6) = "sześć " & Dok.Waluta & " "
            SerialSlownie(7) = "siedem " & Dok.Waluta & " "
            SerialSlownie(8) = "osiem " & Dok.Waluta & " "
            SerialSlownie(9) = "dziewięć " & Dok.Waluta & " "
        Else
            magorszeslownie(1) = "jeden grosz"
            magorszeslownie(2) = "dwa grosze"
            magorszeslownie(3) = "trzy grosze"
            magorszeslownie(4) = "cztery grosze"
            magorszeslownie(5) = "pięć groszy"
            magorszeslownie(6) = "sześć groszy"
            magorszeslownie(7) = "siedem groszy"
            magorszeslownie(8) = "osiem groszy"
            magorszeslownie(9) = "dziewięć groszy"
            dziesiateslownie(0) = "dziesięć groszy"
            dziesiateslownie(1) = "jedenaście groszy"
            dziesiateslownie(2) = "dwanaście groszy"
            dziesiateslownie(3) = "trzynaście groszy"
            dziesiateslownie(4) = "czternaście groszy"
            dziesiateslownie(5) = "piętnaście groszy"
            dziesiateslownie(6) = "szesnaście groszy"
            dziesiateslownie(7) = "siedemnaście groszy"
            dziesiateslownie(8) = "osiemnaście groszy"
            dziesiateslownie(9) = "dziewiętnaście groszy"
            SerialSlownie(0) = ""
            SerialSlownie(1) = "jeden złoty "
            SerialSlownie(2) = "dwa złote "
            SerialSlownie(3) = "trzy złote "
            SerialSlownie(4) = "cztery złote "
            SerialSlownie(5) = "pięć złotych "
            SerialSlownie(6) = "sześć złotych "
            SerialSlownie(7) = "siedem złotych "
            SerialSlownie(8) = "osiem złotych "
            SerialSlownie(9) = "dziewięć złotych "
        End If
        ogonslownie(0) = ""
        ogonslownie(1) = ""
        ogonslownie(2) = "dwadzieścia "
        ogonslownie(3) = "trzydzieści "
        ogonslownie(4) = "czterdzieści "
        ogonslownie(5) = "pięćdziesiąt "
        ogonslownie(6) = "sześćdziesiąt "
        ogonslownie(7) = "siedemdziesiąt "
        ogonslownie(8) = "osiemdziesiąt "
        ogonslownie(9) = "dziewięćdziesiąt "

        tysiacslownie(0) = "dziesięć "
        tysiacslownie(1) = "jedenaście "
        tysiacslownie(2) = "dwanaście "
        tysiacslownie(3) = "trzynaście "
        tysiacslownie(4) = "czternaście "
        tysiacslownie(5) = "piętnaście "
        tysiacslownie(6) = "szesnaście "
        tysiacslownie(7) = "siedemnaście "
        tysiacslownie(8) = "osiemnaście "
        tysiacslownie(9) = "dziewiętnaście "

        setkislownie(0) = ""
        setkislownie(1) = "sto "
        setkislownie(2) = "dwieście "
        setkislownie(3) = "trzysta "
        setkislownie(4) = "czterysta "
        setkislownie(5) = "pięćset "
        setkislownie(6) = "sześćset "
        setkislownie(7) = "siedemset "
        setkislownie(8) = "osiemset "
        setkislownie(9) = "dziewięćset "
        nascieslownie(0) = ""
        nascieslownie(1) = "jeden tysiąc "
        nascieslownie(2) = "dwa tysiące "
        nascieslownie(3) = "trzy tysiące "
        nascieslownie(4) = "cztery tysiące "
        nascieslownie(5) = "pięć tysięcy "
        nascieslownie(6) = "sześć tysięcy "
        nascieslownie(7) = "siedem tysięcy "
        nascieslownie(8) = "osiem tysięcy "
        nascieslownie(9) = "dziewięć tysięcy "

        millionslownie(0) = ""
        millionslownie(1) = "jeden milion "
        millionslownie(2) = "dwa miliony "
        millionslownie(3) = "trzy miliony "
        millionslownie(4) = "cztery miliony "
        millionslownie(5) = "pięć milionów "
        millionslownie(6) = "sześć milionów "
        millionslownie(7) = "siedem milionów "
        millionslownie(8) = "osiem milionów "
        millionslownie(9) = "dziewięć milionów "

        ' Adding 100000000.0001 fixes the layout of Str's text: a leading space, a 1, eight whole
        ' digits, the point and at least two decimals, which the .0001 keeps even for whole
        ' amounts. For 1234.56 the first 13 characters are " 100001234.56".
        sslownie = Str(r + 100000000.0001)
        sslownie = Strings.Left(sslownie, 13)

        ' result is the whole part, and c is its digit count plus 4, since Str adds a leading
        ' space. For 1234.56, Str gives " 1234", so c = 8, and the GoTo checks below stop once
        ' every whole digit has been written.
        result = Val(sslownie) \ 1 - 100000000
        c = Len(Str(result)) + 3
        ' In " 100001234.56", position 13 is the hundredths digit (6), 12 the tenths (5), 10 the
        ' units (4), 9 the tens (3), 8 the hundreds (2) and 7 the thousands (1); positions 6 to 3
        ' hold the higher digits. RTysiace therefore holds the tens digit.
        RGrosze = Strings.Mid(sslownie, 13, 1)
        RDziesiatki = Strings.Mid(sslownie, 12, 1)
        RJednosci = Strings.Mid(sslownie, 10, 1)
        RTysiace = Strings.Mid(sslownie, 9, 1)
        RSetki = Strings.Mid(sslownie, 8, 1)
        A2 = Strings.Mid(sslownie, 7, 1)
        Dim B2 As Long = Strings.Mid(sslownie, 6, 1)
        Dim C2 As Long = Strings.Mid(sslownie, 5, 1)
        Dim D2 As Long = Strings.Mid(sslownie, 4, 1)
        RMiliony = Strings.Mid(sslownie, 3, 1)
        RGrosze = Val(RGrosze)
        maslownie(1) = magorszeslownie(RGrosze)
        RDziesiatki = Val(RDziesiatki)

        ' A tenths digit of 1 gives the teen word on its own, and two zero digits give "zero"
        ' (with "groszy" in złoty). For .56 in złoty the slots become "pięćdziesiąt " and "sześć
        ' groszy".
        If RDziesiatki = 1 Then
            maslownie(1) = dziesiateslownie(RGrosze)
        ElseIf RGrosze = 0 Then
            If RDziesiatki = 0 Then
                If Dok.Typ = typ Then
                    maslownie(2) = "zero "
                Else
                    maslownie(2) = "zero groszy"
                End If
            Else
                maslownie(2) = ogonslownie(RDziesiatki)

            End If
        Else
            If RDziesiatki <> 0 Then maslownie(2) = ogonslownie(RDziesiatki)
        End If

        If Dok.Typ = typ Then
            If RGrosze = 0 Then
                ' Round tens of cents carry the unit word in slot 2, so .50 in złoty gives
                ' "pięćdziesiąt groszy".
                If RDziesiatki > 1 Then maslownie(2) = ogonslownie(RDziesiatki) & " "
            End If
        Else
            If RGrosze = 0 Then
                If RDziesiatki > 1 Then
                    maslownie(2) = ogonslownie(RDziesiatki) & "groszy"
                End If
            End If
            ' "jeden grosz" takes "y" after tens of 2 to 9: .21 gives "dwadzieścia jeden groszy".
            If RGrosze = 1 And RDziesiatki > 1 Then maslownie(1) = maslownie(1) & "y"
        End If
        RJednosci = Val(RJednosci)

        maslownie(3) = SerialSlownie(RJednosci)

        If Dok.Typ = typ Then
            ' A units digit of one takes the plural after a nonzero hundreds digit, and in złoty in
            ' any whole amount above 1. Cutting 6 characters turns "jeden złoty " into "jeden ", so
            ' 21 becomes "dwadzieścia jeden złotych".
            If RJednosci = 1 And Val(RSetki) > 0 Then
                maslownie(3) = Strings.Left(maslownie(3), Len(maslownie(3)) - Len(Dok.Waluta) - 1) & Dok.Waluta & " "
            End If
        Else
            If RJednosci = 1 And Int(r) > 1 Then
                maslownie(3) = Strings.Left(maslownie(3), Len(maslownie(3)) - 6) & "złotych "
            End If

        End If

        ' c = 5 means a one-digit whole part; each later check stops one digit further on.
        If 5 = c Then GoTo Koniec

        RTysiace = Val(RTysiace)
        ' RTysiace is the tens digit. A value of 1 puts a teen word in slot 3, so 15 gives
        ' "piętnaście złotych ".
        If RTysiace = 1 Then
            If Dok.Typ = typ Then
                maslownie(3) = tysiacslownie(RJednosci) & Dok.Waluta & " "
            Else
                maslownie(3) = tysiacslownie(RJednosci) & "złotych "
            End If
        Else

            maslownie(4) = ogonslownie(RTysiace)
        End If

        If Dok.Typ = typ Then
            If RJednosci = 0 Then
                If RTysiace > 1 Then
                    maslownie(4) = ogonslownie(RTysiace) & Dok.Waluta & " "
                End If
            End If
        Else
            ' A round number of tens carries the currency word in slot 4, because slot 3 is empty:
            ' 40 gives "czterdzieści złotych ".
            If RJednosci = 0 Then
                If RTysiace > 1 Then
                    maslownie(4) = ogonslownie(RTysiace) & "złotych "
                End If

            End If
        End If

        If 6 = c Then GoTo Koniec
        RSetki = Val(RSetki)
        If Dok.Typ = typ Then
            If RJednosci = 0 And RTysiace = 0 Then
                maslownie(4) = Dok.Waluta & " "
            End If
        Else
            ' Hundreds with no tens or units still need the currency word, so 300.00 in złoty
            ' reads "trzysta złotych zero groszy".
            If RJednosci = 0 And RTysiace = 0 Then
                maslownie(4) = "złotych "
            End If

        End If
        maslownie(5) = setkislownie(RSetki)

        If 7 = c Then GoTo Koniec

        A2 = Val(A2)
        ' The thousands digit fills slot 6.
        maslownie(6) = nascieslownie(A2)


        ' The same plural rule applies to thousands. The 7 characters cut are "tysiąc ", so 21000
        ' gives "dwadzieścia jeden tysięcy".
        If A2 = 1 And Val(C2 & B2) > 0 Then
            maslownie(6) = Strings.Left(maslownie(6), Len(maslownie(6)) - 7) & "tysięcy "

        End If

        If 8 = c Then GoTo Koniec

        B2 = Val(B2)
        ' A ten-thousands digit of 1 puts a teen word plus "tysięcy" in slot 6, replacing the
        ' thousands word: 15000 gives "piętnaście tysięcy ".
        If B2 = 1 Then
            maslownie(6) = tysiacslownie(A2) & "tysięcy "
        Else

            maslownie(7) = ogonslownie(B2)

        End If

        ' Round tens of thousands carry "tysięcy" in slot 7, so 20000 gives "dwadzieścia tysięcy
        ' ".
        If A2 = 0 AndAlso B2 > 1 Then
            maslownie(7) = ogonslownie(B2) & "tysięcy "
        End If

        If 9 = c Then GoTo Koniec
        C2 = Val(C2)
        ' Hundreds of thousands whose two lower digits are 0 still need "tysięcy", so 300000 gives
        ' "trzysta tysięcy ".
        If B2 = 0 And A2 = 0 And C2 <> 0 Then
            maslownie(7) = "tysięcy "
        End If

        maslownie(8) = setkislownie(C2)

        If 10 = c Then GoTo Koniec
        D2 = Val(D2)
        ' The millions digit fills slot 9.
        maslownie(9) = millionslownie(D2)

        If 11 = c Then GoTo Koniec
        RMiliony = Val(RMiliony)
        ' A ten-millions digit of 1 puts a teen word plus "milionów" in slot 9, in the same way as
        ' for thousands.
        If RMiliony = 1 Then
            maslownie(9) = tysiacslownie(D2) & "milionów "
        Else

            maslownie(10) = ogonslownie(RMiliony)
        End If

        ' Round tens of millions carry "milionów" in slot 10.
        If D2 = 0 Then
            maslownie(10) = ogonslownie(RMiliony) & "milionów "

        End If

Koniec:
        ' Slots are joined from the highest down. For 1234.56 in złoty the result is "jeden tysiąc
        ' dwieście trzydzieści cztery złote pięćdziesiąt sześć groszy".
        Return maslownie(10) & maslownie(9) & maslownie(8) & maslownie(7) & maslownie(6) & maslownie(5) & maslownie(4) & maslownie(3) & maslownie(2) & maslownie(1)

    End Function

End Class
