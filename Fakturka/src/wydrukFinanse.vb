' Prepares and prints a finance document as FastReport reports. The constructor loads the
' document, its positions and the company record, and loads the report templates; a second report
' (Report2) is used only for the KP and KW types. Every public print, preview, PDF or e-mail entry
' sets _Oryginal, and sometimes iloscKopii, and then calls Podglad_W. On its first successful run
' Podglad_W asks for printer, paper and margins and saves them per user; it then copies the page
' geometry into the reports, rebuilds dataSet through Dane and prepares Report1. For KP and KW
' with copies configured, Report2 is prepared from the same dataSet after the label row of "dok"
' is rewritten for the copy. Wydruk prints the prepared previews.
Imports System
Imports System.IO

''' <summary>
''' Preview class for one finance document. Report data is rebuilt into dataSet on each Podglad_W
''' call, while printer choices persist in _PDoc and mar across calls on the same instance.
''' </summary>
Public Class wydrukFinanse
    Inherits wydrukPodglad

    ''' <summary>
    ''' Recreated on every Podglad_W call. Holds the firma, nabywca, dok, pozycje and razem tables
    ''' that the reports register.
    ''' </summary>
    Friend dataSet As DataSet
    Private Glo As frmGlo
    Private mBaza As cBaza
    Private mTyp As Long
    Private idProcesu As Long
    Private _currentPageK As Long

    Private suma() As Decimal = New Decimal(1) {}
    Private sumab() As Decimal = New Decimal(1) {}
    Private nazwavat() As String = New String(1) {}
    Private IDSeryjne() As String
    Private Dok As cFinanse
    Private Poz As cFinansePoz
    Private Firma As cFirma
    Private Lp As Long = 0
    Private Lpk As Long = 0

    Private _Podpis As Boolean
    Private _Opis As Boolean
    Private _Razem As Boolean
    ''' <summary>
    ''' Selects the label written into the "oryginal" and "oryginal2" columns. The public entry
    ''' points set it to 1 to 5 before Podglad_W. Podglad_W then rewrites it to 5 (from 4) or to 2
    ''' for the Report2 copy, and the field keeps that value after the call.
    ''' </summary>
    Private _Oryginal As Long
    Private _Przesuniecie As Long

    Private pageSetup As PageSetupDialog
    Private WithEvents _PDoc As Printing.PrintDocument

    Private leftMargin As Decimal = 0.0F
    Private rightMargin As Decimal = 0.0F
    Private topMargin As Decimal = 0.0F
    Private bottomMargin As Decimal = 0.0F
    Private pageHeight As Decimal = 0.0F
    Private pageWidth As Decimal = 0.0F
    Private currentLine As Long

    Private currentY As Decimal
    Private _currentPage As Long = 0
    ' Fonts that don't change from page to page
    Private _headerFont As Font
    Private _bodyFont As Font
    ' Brushes that don't change from page to page
    Private _defaultBrush As Brush = Brushes.Black
    Private _tabelkaBrush

    ' Pens that don't change from page to page
    Private _defaultPen As Pen = New Pen(Brushes.Black, 0.5)
    ' Fonts that don't change from page to page
    Private _bodySmallFont As Font
    Private _tabelkaFont As Font
    Private _SmallFont As Font

    Private bodyFontHeight As Decimal
    Private linesPerPage As Long
    Private _podglad As Boolean
    Private _iloscKopii As Long
    Private headerHeight As Decimal
    Private footerHeight As Decimal

    ''' <summary>
    ''' Number of extra copies. It is read from the "kopii" parameter only for KP and KW, so other
    ''' types keep 0. At 0, Report2 is never attached to its preview, prepared or printed.
    ''' </summary>
    Private iloscKopii As Long


    Private ReportheaderR As RectangleF
    Private bodyR As RectangleF
    Private ReportFooterR As RectangleF
    Private mLandscape As Boolean
    ''' <summary>
    ''' False until Podglad_W completes its dialogs once. After that the dialogs are skipped and the
    ''' existing _PDoc printer, paper and margins are reused.
    ''' </summary>
    Private bezWyboruDrukarki As Boolean

    ''' <summary>
    ''' Margins of _PDoc in PrintDocument units (hundredths of an inch). Filled from per-user
    ''' parameters and read back after the page setup dialog.
    ''' </summary>
    Private mar As Printing.Margins

    ''' <summary>
    ''' Resolves a type abbreviation to its id with a new cTypDok lookup on every call, returning
    ''' whatever Id the lookup leaves. Each KP/KW test in the class therefore builds two lookups
    ''' every time it runs.
    ''' </summary>
    Public Function JakiTyp(ByVal typ As String) As Long
        Dim TD As New cTypDok(mBaza)
        TD.Skrot = typ
        TD.CzyJest()
        Return TD.Id
    End Function

    Public Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mBaza = baza
        bezWyboruDrukarki = False
        mar = New Printing.Margins
        ' Add any initialization after the InitializeComponent() call.
        Dok = New cFinanse(mBaza)
        Dok.CzyJest(id)

        Dim s As MemoryStream
        ' KP and KW load the KP template into Report2. Report1 is loaded after the branch from the
        ' same stream variable, so for these types it reads the stream Report2 has just read; for
        ' all other types it reads the general template.
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            s = New MemoryStream(My.Resources.wydrukFinanseKP)
            Report2.LoadFromString(ReadAll(s))
            ' Copies apply only to KP and KW; the fallback of 0 leaves copy printing off.
            iloscKopii = CType(mParametry.CzyJest("kopii", 0L), Long)
        Else
            s = New MemoryStream(My.Resources.wydrukFinanse)
        End If
        Report1.LoadFromString(ReadAll(s))

        Glo = gl
        ' szary selects a white table brush instead of light gray. DaneFirma passes the inverse of
        ' the same flag to the templates as czySzary.
        If szary = True Then
            _tabelkaBrush = Brushes.White
        Else
            _tabelkaBrush = Brushes.LightGray
        End If

        id = id
        Poz = New cFinansePoz(mBaza)
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        ' Positions are filtered by this document's id and the cursor is moved to the start.
        ' Pozycje walks it forward with Nastepny until CzyKoniec.
        Poz.Poz_F_id = Dok.Id
        Poz.CzyJest()
        Poz.Poczatek()
    End Sub


    ''' <summary>
    ''' Sets column widths and the footer text as report parameters. Report2 gets the same values
    ''' only for KP and KW, the types for which it was loaded.
    ''' </summary>
    Private Sub Naglowek()
        ' Widths are divided by bl, which scales them up by 378/325; a szWartosc of 100 is passed
        ' as about 116.31.
        Dim bl As Decimal = 0.85978835978836D
        Report1.SetParameterValue("sWartosc", szWartosc / bl)
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            Report2.SetParameterValue("sWartosc", szWartosc / bl)
        End If

        Report1.SetParameterValue("sLp", szLp / bl)
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            Report2.SetParameterValue("sLp", szLp / bl)
        End If


        ' Licence 1 gets the short footer line; any other value gets the longer one.
        If mDanePodstawowe.Licencja = 1 Then


            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka")
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                Report2.SetParameterValue("stopka", "DRUK: Mega Fakturka")
            End If

        Else
            Report1.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.vendor.example")
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                Report2.SetParameterValue("stopka", "DRUK: Mega Fakturka - program do wystawiania faktur  www.vendor.example")
            End If

        End If


    End Sub
    ''' <summary>
    ''' Returns False only when a dialog is cancelled. Exceptions propagate to the caller, whose
    ''' Catch shows a message. The dialog part runs only while bezWyboruDrukarki is False.
    ''' </summary>
    Public Function Podglad_W() As Boolean


        If bezWyboruDrukarki = False Then
            Try
                ' The previous document is disposed before a new one is built. On the first call
                ' _PDoc is Nothing, and the empty Catch absorbs the resulting error.
                _PDoc.Dispose()

            Catch
            End Try
            _PDoc = New Printing.PrintDocument
            ' Pobieranie informacji  ------------------------------------------------------------------------------------------------------------------------------------------
            If mParametry.CzyJest("drukdokkp", mDanePodstawowe.idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukdokkp", mDanePodstawowe.idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukdokkplandscape", mDanePodstawowe.idUzytkownik)
            ' The saved paper Kind is matched against the printer's own sizes. When the saved
            ' value is 0, or no size matches, the printer's default paper stays.
            If mParametry.CzyJest("drukdokkpPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                For Each rozmiarPapieru As Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If rozmiarPapieru.Kind = mParametry.CzyJest("drukdokkpPaperSize", mDanePodstawowe.idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = rozmiarPapieru
                        Exit For
                    End If
                Next
            End If


            '----------------------------------------------------------------------------------------------------------------------------------
            pageSetup = New PageSetupDialog()
            pageSetup.Document = _PDoc
            Dim _s As String

            ' Each margin falls back to 100 when its parameter is empty or cannot be converted to
            ' Integer.
            _s = mParametry.CzyJest("lewymargind", mDanePodstawowe.idUzytkownik)
            Try
                If _s <> "" Then
                    mar.Left = CType(_s, Integer)
                Else
                    mar.Left = 100
                End If
            Catch
                mar.Left = 100
            End Try

            _s = mParametry.CzyJest("prawymargind", mDanePodstawowe.idUzytkownik)
            Try
                If _s <> "" Then
                    mar.Right = CType(_s, Integer)
                Else
                    mar.Right = 100
                End If
            Catch
                mar.Right = 100
            End Try

            _s = mParametry.CzyJest("goramargind", mDanePodstawowe.idUzytkownik)
            Try
                If _s <> "" Then
                    mar.Top = CType(_s, Integer)
                Else
                    mar.Top = 100
                End If
            Catch
                mar.Top = 100
            End Try

            _s = mParametry.CzyJest("dolmargind", mDanePodstawowe.idUzytkownik)
            Try
                If _s <> "" Then
                    mar.Bottom = CType(_s, Integer)
                Else
                    mar.Bottom = 100
                End If
            Catch
                mar.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = mar

            ' With WyborDrukarki on, the print dialog comes first. Cancel returns without saving
            ' anything; OK hides the printer button of the page setup dialog that follows.
            If WyborDrukarki = True Then
                Dim dlg As New PrintDialog
                dlg.Document = _PDoc
                dlg.AllowPrintToFile = False
                Dim result1 As DialogResult = dlg.ShowDialog()
                If result1 = DialogResult.Cancel Then
                    Return False
                Else
                    pageSetup.AllowPrinter = False
                End If
            End If


            ' Cancelling page setup returns False before anything is saved and before
            ' bezWyboruDrukarki is set, so the next call shows the dialogs again.
            Dim result As DialogResult = pageSetup.ShowDialog()

            If result = DialogResult.Cancel Then
                Return False
            End If
            mar = _PDoc.DefaultPageSettings.Margins

            ' Each margin is divided by 3.94, rounded to a whole number and multiplied by 10
            ' before saving. A margin of 100 gives 25.38, then 25, then 250.
            mParametry.Zapisz("lewymargind", CType(mar.Left / 3.94, Long) * 10, mDanePodstawowe.idUzytkownik)
            mParametry.Zapisz("prawymargind", CType(mar.Right / 3.94, Long) * 10, mDanePodstawowe.idUzytkownik)
            mParametry.Zapisz("goramargind", CType(mar.Top / 3.94, Long) * 10, mDanePodstawowe.idUzytkownik)
            mParametry.Zapisz("dolmargind", CType(mar.Bottom / 3.94, Long) * 10, mDanePodstawowe.idUzytkownik)
            '-------------------------------------------------------------
            mParametry.Zapisz("drukdokkp", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            ' Orientation and paper Kind are stored under the current user, so the next dialog
            ' pass starts from them.
            mParametry.Zapisz("drukdokkplandscape", _PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)
            mParametry.Zapisz("drukdokkpPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, mDanePodstawowe.idUzytkownik)

            ' From here on this instance skips the dialogs, and the report setup below uses _PDoc
            ' as configured.
            bezWyboruDrukarki = True
        End If


        ' The chosen printer and paper are copied into the FastReport pages. page2 exists only for
        ' KP and KW, so every Report2 step carries the same type test.
        Dim drukarka As String = _PDoc.PrinterSettings.PrinterName
        Dim paper As Printing.PaperSize = _PDoc.DefaultPageSettings.PaperSize
        Report1.PrintSettings.Printer = drukarka
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            Report2.PrintSettings.Printer = drukarka
        End If
        ' The report's own print dialog is turned off, since the printer was chosen above.
        Report1.PrintSettings.ShowDialog = False

        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            Report2.PrintSettings.ShowDialog = False
        End If
        Dim page As FastReport.ReportPage = CType(Report1.FindObject("Page1"), FastReport.ReportPage)
        Dim page2 As FastReport.ReportPage = Nothing
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            page2 = CType(Report2.FindObject("Page1"), FastReport.ReportPage)
        End If
        mLandscape = _PDoc.DefaultPageSettings.Landscape
        page.Landscape = mLandscape
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            page2.Landscape = mLandscape
        End If

        ' Paper sizes are divided by k and rounded; a paper width of 827 gives about 210.06,
        ' stored as 210.
        Dim k As Decimal = 3.93700787D

        ' Margins use the divisor 3.9 rather than k, so the default 100 becomes about 25.64 on the
        ' report page.
        page.LeftMargin = mar.Left / 3.9
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            page2.LeftMargin = mar.Left / 3.9
        End If
        page.RightMargin = mar.Right / 3.9
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            page2.RightMargin = mar.Right / 3.9
        End If
        page.TopMargin = mar.Top / 3.9
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            page2.TopMargin = mar.Top / 3.9
        End If

        page.BottomMargin = mar.Bottom / 3.9
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            page2.BottomMargin = mar.Bottom / 3.9
        End If

        Dim x As Integer
        ' The PaperSize keeps its portrait width and height, so in landscape the two are swapped
        ' onto the report page.
        If mLandscape Then
            page.PaperHeight = System.Convert.ToSingle(Math.Round(paper.Width / k))
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                page2.PaperHeight = System.Convert.ToSingle(Math.Round(paper.Width / k))
            End If
            page.PaperWidth = System.Convert.ToSingle(Math.Round(paper.Height / k))
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                page2.PaperWidth = System.Convert.ToSingle(Math.Round(paper.Height / k))
            End If
            ' The printable width times 3.78, rounded, goes to the template as sSzerokoscStrony. A
            ' width of 210 with two margins of 25.64 gives 158.72 times 3.78, about 600.
            x = CType(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78), Integer)
            Report1.SetParameterValue("sSzerokoscStrony", x)
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                Report2.SetParameterValue("sSzerokoscStrony", x)
            End If
        Else
            page.PaperWidth = System.Convert.ToSingle(Math.Round(paper.Width / k))
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                page2.PaperWidth = System.Convert.ToSingle(Math.Round(paper.Width / k))
            End If
            page.PaperHeight = System.Convert.ToSingle(Math.Round(paper.Height / k))
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                page2.PaperHeight = System.Convert.ToSingle(Math.Round(paper.Height / k))
            End If
            x = CType(Math.Round((page.PaperWidth - page.LeftMargin - page.RightMargin) * 3.78), Integer)
            Report1.SetParameterValue("sSzerokoscStrony", x)
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                Report2.SetParameterValue("sSzerokoscStrony", x)
            End If
        End If
        ' Report2 is attached to its preview only when copies are configured, the same condition
        ' used for its preparation below.
        Report1.Preview = PreviewControl1
        If iloscKopii > 0 Then
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                Report2.Preview = PreviewControl2
            End If
        End If
        Glo.Cursor = Cursors.WaitCursor
        ' The order matters. dataSet is replaced, Naglowek and Dane set parameters and fill every
        ' table, and only then is the data registered and Report1 prepared and shown.
        dataSet = New DataSet()
        Naglowek()
        Dane()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default

        If iloscKopii > 0 And ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then

            ' Copy preparation changes _Oryginal in place: a duplicate (4) becomes 5 and anything
            ' else becomes 2. The copy row therefore reads KOPIA, or DUPLIKAT KOPIA with today's
            ' date.
            If _Oryginal = 4 Then
                _Oryginal = 5
            Else
                _Oryginal = 2
            End If
            Glo.Cursor = Cursors.WaitCursor
            Dim mDok As Data.DataTable = dataSet.Tables("dok")
            Dim dr As DataRow
            ' Dokument adds exactly one row to "dok", so row 0 is the label row. Report1 was
            ' prepared before this edit and keeps its own label.
            dr = mDok.Rows(0)
            Select Case _Oryginal
                Case 1
                    dr("oryginal") = "KOPIA"
                Case 2
                    dr("oryginal") = "KOPIA"
                Case 3
                    dr("oryginal") = "ORYGINAŁ/KOPIA/DUPLIKAT"
                Case 4
                    dr("oryginal") = "DUPLIKAT KOPIA data: " + Now.Date
                Case 5
                    dr("oryginal") = "DUPLIKAT KOPIA data: " + Now.Date
            End Select
            Report2.RegisterData(dataSet)
            Report2.Prepare()
            Report2.ShowPrepared()
            Glo.Cursor = Cursors.Default
        End If
        Return True
    End Function


    ''' <summary>
    ''' Adds the "nabywca" table with one row: the counterparty name and a two-line address of
    ''' street, then postcode and city.
    ''' </summary>
    Private Function Nabywca()
        Dim mDaneKontrahenta As Data.DataTable
        Dim dr As DataRow

        mDaneKontrahenta = New Data.DataTable("nabywca")
        dataSet.Tables.Add(mDaneKontrahenta)
        mDaneKontrahenta.Columns.Add("nazwa")
        mDaneKontrahenta.Columns.Add("adres")
        dr = mDaneKontrahenta.NewRow
        Dim s As String = ""
        Dim w As String = ""

        dr("nazwa") = "Kontrahent: " + Dok.NazwaK
        Dim ul As String
        ' With AutomatycznieUL on, "ul. " is prefixed unless the first three characters, in lower
        ' case, are ul., os., pl. or al. For example, "Długa 5" becomes "ul. Długa 5" while "Al.
        ' Róż 2" is kept, and an empty street becomes "ul. ".
        If mDanePodstawowe.AutomatycznieUL = False Then
            ul = Dok.Ulica
        Else

            Select Case LCase(Mid(Dok.Ulica, 1, 3))
                Case "ul."
                    ul = Dok.Ulica
                Case "os."
                    ul = Dok.Ulica
                Case "pl."
                    ul = Dok.Ulica
                Case "al."
                    ul = Dok.Ulica
                Case Else
                    ul = "ul. " + Dok.Ulica
            End Select


        End If
        s = ul + vbLf + Dok.KodPoczt + " " + Dok.Miasto
        dr("adres") = s
        mDaneKontrahenta.Rows.Add(dr)
    End Function


    ''' <summary>
    ''' Adds the "firma" table with one seller row, and sets the czySzary and sLogo template
    ''' parameters.
    ''' </summary>
    Private Sub DaneFirma()
        Dim mDaneFirmy As Data.DataTable
        Dim dr As DataRow
        Dim k1 As String
        mDaneFirmy = New Data.DataTable("firma")
        dataSet.Tables.Add(mDaneFirmy)
        mDaneFirmy.Columns.Add("nazwa")
        mDaneFirmy.Columns.Add("adres")
        ' czySzary is passed as the inverse of szary.
        If szary = True Then
            Report1.SetParameterValue("czySzary", False)
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                Report2.SetParameterValue("czySzary", False)
            End If

        Else
            Report1.SetParameterValue("czySzary", True)
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                Report2.SetParameterValue("czySzary", True)
            End If

        End If

        dr = mDaneFirmy.NewRow
        Dim s As String
        Try
            ' The logo path is passed only when it is non-blank, the licence is 1 and Dir finds
            ' the file; otherwise an empty path is passed. An exception in this check is
            ' swallowed, and this call then sets no sLogo.
            If Trim(Firma.Logo) <> "" And mDanePodstawowe.Licencja = 1 And Dir(Trim(Firma.Logo)) <> "" Then
                Report1.SetParameterValue("sLogo", Trim(Firma.Logo))
                If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                    Report2.SetParameterValue("sLogo", Trim(Firma.Logo))
                End If
            Else
                Report1.SetParameterValue("sLogo", "")
                If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                    Report2.SetParameterValue("sLogo", "")
                End If

            End If
        Catch
        End Try

        ' The NIP, Regon, Krs, Email and WWW lines are appended only when non-empty, each on its
        ' own line.
        dr("nazwa") = "Sprzedawca: " + Firma.Nazwa
        s = Firma.Ulica + vbLf + Firma.KodPoczt + " " + Firma.Miejscowosc
        If Firma.Nip <> "" Then s = s & vbLf & "NIP: " + Firma.Nip
        If Firma.Regon <> "" Then s = s & vbLf & "Regon: " + Firma.Regon
        If Firma.Krs <> "" Then s = s & vbLf & "Krs: " + Firma.Krs
        If Firma.Email <> "" Then s = s & vbLf & "Email: " + Firma.Email

        If Firma.WWW <> "" Then s = s & vbLf & "WWW: " + Firma.WWW
        k1 = ""
        ' Phones and fax share one line. Tel1 "111", Tel2 "222" and Fax "333" give "tel: 111 , 222
        ' fax: 333", while Tel2 alone gives "tel: 222".
        If Firma.Tel1 <> "" Then
            k1 = "tel: " + Firma.Tel1
        End If

        If Firma.Tel2 <> "" Then
            If k1 = "" Then
                k1 = "tel: " + Firma.Tel2
            Else
                k1 = k1 + " , " + Firma.Tel2
            End If
        End If

        If Firma.Fax <> "" Then
            If k1 = "" Then
                k1 = "fax: " + Firma.Fax
            Else
                k1 = k1 + " fax: " + Firma.Fax
            End If
        End If
        ' The contact line is appended even when empty, which leaves a trailing line break in the
        ' address.
        s = s & vbLf & k1
        dr("adres") = s
        mDaneFirmy.Rows.Add(dr)
    End Sub


    ''' <summary>
    ''' Adds the single-row "dok" table, sets the Winien/Ma and cash-report parameters for KP and
    ''' KW, and sets the export file names.
    ''' </summary>
    Sub Dokument()
        Dim dr As DataRow
        Dim mDokumenty As Data.DataTable = New Data.DataTable("dok")

        '----------------------------------------------------------------------------
        If Dok.Typ = JakiTyp("KW") Then
            ' For KW the captions are swapped relative to KP, putting Ma over Kasa and Winien over
            ' Konto. These Report2 calls run only for KW or KP, the types for which Report2 is
            ' loaded.
            Report1.SetParameterValue("Winien", "Ma" & vbLf & "Kasa")
            Report1.SetParameterValue("Ma", "Winien" & vbLf & "Konto")
            Report2.SetParameterValue("Winien", "Ma" & vbLf & "Kasa")
            Report2.SetParameterValue("Ma", "Winien" & vbLf & "Konto")


        End If

        If Dok.Typ = JakiTyp("KP") Then
            Report1.SetParameterValue("Winien", "Winien" & vbLf & "Kasa")
            Report1.SetParameterValue("Ma", "Ma" & vbLf & "Konto")

            Report2.SetParameterValue("Winien", "Winien" & vbLf & "Kasa")
            Report2.SetParameterValue("Ma", "Ma" & vbLf & "Konto")

        End If
        '----------------------------------------------------------------------------
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            ' The report number is the count of days since the first day of the current year (that
            ' day gives 0), then "/" and the year from its third digit on.
            Report1.SetParameterValue("raport_kasowy", "Rap. Kasowy nr RK " & DateDiff(DateInterval.Day, CType(CStr(Now.Year) & "/01/01", Date), Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) & "/" & Mid(Now.Year, 3))
            Report2.SetParameterValue("raport_kasowy", "Rap. Kasowy nr RK " & DateDiff(DateInterval.Day, CType(CStr(Now.Year) & "/01/01", Date), Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) & "/" & Mid(Now.Year, 3))
        End If
        '----------------------------------------------------------------------------
        dataSet.Tables.Add(mDokumenty)
        mDokumenty.Columns.Add("nazwa")
        mDokumenty.Columns.Add("oryginal")
        mDokumenty.Columns.Add("oryginal2")
        mDokumenty.Columns.Add("wyst")
        mDokumenty.Columns.Add("slownie")
        mDokumenty.Columns.Add("podpis")
        mDokumenty.Columns.Add("opis")
        mDokumenty.Columns.Add("osoba")

        dr = mDokumenty.NewRow
        Dim mTD As New cTypDok(mBaza)
        mTD.CzyJest(Dok.Typ)
        dr("nazwa") = Dok.Nazwa_dok & " Nr " & Dok.Nazwa
        If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
            ' Labels by _Oryginal: 1 writes ORYGINAŁ with KOPIA in oryginal2, and 2 writes KOPIA.
            ' 3 writes the combined label, 4 writes dated duplicate labels in both columns, and 5
            ' writes a dated duplicate copy. Other document types leave both columns empty.
            Select Case _Oryginal
                Case 1
                    dr("oryginal") = "ORYGINAŁ"
                    dr("oryginal2") = "KOPIA"
                Case 2
                    dr("oryginal") = "KOPIA"
                Case 3
                    dr("oryginal") = "ORYGINAŁ/KOPIA/DUPLIKAT"
                Case 4
                    dr("oryginal") = "DUPLIKAT ORYGINAŁ data: " + Now.Date
                    dr("oryginal2") = "DUPLIKAT KOPIA data: " + Now.Date
                Case 5
                    dr("oryginal") = "DUPLIKAT KOPIA data: " + Now.Date
            End Select
        End If
        dr("wyst") = Dok.Data & " " & Dok.Miejsce & vbLf & "Data i miejsce wystawienia dokumentu"

        ' The file name turns spaces, slashes, backslashes, colons and pipes into underscores and
        ' drops quote characters, so "KP Nr 5/2" becomes "KP_Nr_5_2".
        NazwaPliku((Dok.Nazwa_dok & " Nr " & Dok.Nazwa).ToString.Replace(" ", "_").Replace("\\", "_").Replace("/", "_").Replace(":", "_").Replace("|", "_").Replace("\", "_").Replace("'", "").Replace("""", ""))

        ' The copy preview gets the same name plus "_kopia", only when copies are configured and
        ' BezOryginal is off. Any error here is ignored.
        If iloscKopii > 0 And Not mDanePodstawowe.BezOryginal Then
            Try
                If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                    PreviewControl2.Report.FileName = (Dok.Nazwa_dok & " Nr " & Dok.Nazwa & " kopia").ToString.Replace(" ", "_").Replace("\\", "_").Replace("/", "_").Replace(":", "_").Replace("|", "_").Replace("\", "_").Replace("'", "").Replace("""", "")
                End If

            Catch ex As Exception

            End Try

        End If

        ' Slownie compares its second argument with Dok.Typ. A match selects Dok.Waluta wording;
        ' otherwise złoty and grosz wording is used.
        dr("slownie") = "Słownie: " + Slownie(Dok.Kwota, 0L)
        dr("podpis") = Dok.Wystawil
        dr("osoba") = Dok.Osoba
        dr("opis") = Dok.Opis

        mDokumenty.Rows.Add(dr)


    End Sub

    ''' <summary>
    ''' Adds the "pozycje" table: one row per position from the cursor set up in the constructor,
    ''' numbered from 1.
    ''' </summary>
    Sub Pozycje()
        Dim r As DataRow
        Dim lpPoz As Long = 1
        Dim mPozycje As Data.DataTable = New Data.DataTable("pozycje")
        dataSet.Tables.Add(mPozycje)
        mPozycje.Columns.Add("lp")
        mPozycje.Columns.Add("nazwa")
        mPozycje.Columns.Add("brutto")


        While Poz.CzyKoniec = False
            Dim cBrutto As Boolean = False
            r = mPozycje.NewRow
            r("lp") = lpPoz
            ' KP and KW show only the position name; other types append " termin: " and the due
            ' date.
            If ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                r("nazwa") = Poz.Nazwa
            Else
                r("nazwa") = Poz.Nazwa & " termin: " & Poz.Termin
            End If

            ' Amounts are shown as absolute values with two decimals and the current culture's
            ' group separator; -1234.5 gives 1,234.50 in an English culture.
            r("brutto") = Format(Math.Abs(Poz.Rozliczono), "##,##0.00")

            mPozycje.Rows.Add(r)
            Poz.Nastepny()
            lpPoz = lpPoz + 1
        End While
        ' A non-zero unsettled remainder adds one more row, "Nie rozliczono", numbered after the
        ' last position and showing its absolute value.
        If Dok.Dorozliczenia <> 0 Then
            r = mPozycje.NewRow
            r("lp") = lpPoz
            r("nazwa") = "Nie rozliczono"
            r("brutto") = Format(Math.Abs(Dok.Dorozliczenia), "##,##0.00")
            mPozycje.Rows.Add(r)
        End If

    End Sub

    ''' <summary>
    ''' Adds the "razem" table with one total row holding the absolute document amount.
    ''' </summary>
    Sub Razem()
        Dim dr As DataRow
        Dim mSumy As Data.DataTable
        mSumy = New Data.DataTable("razem")
        dataSet.Tables.Add(mSumy)
        mSumy.Columns.Add("nazwa")
        mSumy.Columns.Add("brutto")


        dr = mSumy.NewRow
        dr("nazwa") = "Razem"

        dr("brutto") = Format(Math.Abs(Dok.Kwota), "##,##0.00")

        mSumy.Rows.Add(dr)
    End Sub
    ''' <summary>
    ''' Fills every table the templates read, in this order. DaneFirma and Dokument also set report
    ''' parameters, and Podglad_W later edits the "dok" row for Report2.
    ''' </summary>
    Sub Dane()
        DaneFirma()
        Nabywca()
        Dokument()
        Pozycje()
        Razem()
    End Sub

    ''' <summary>
    ''' Prepares only Report1, as an original, and exports it to a PDF file the user chooses.
    ''' iloscKopii is forced to 0 and stays 0 for later calls on this instance. Export errors are
    ''' ignored, while a failure in Podglad_W shows a message and clears the "drukdok" parameter.
    ''' </summary>
    Public Sub Pdf()
        Try
            _Oryginal = 1
            iloscKopii = 0
            If Podglad_W() Then
                Try
                    SaveFileDialog2.FileName = m_nazwaPliku
                    If SaveFileDialog2.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Dim e As New FastReport.Export.Pdf.PDFExport
                        PreviewControl1.Report.Export(e, SaveFileDialog2.FileName)
                    End If
                Catch ex As Exception

                End Try
            End If

        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)

        End Try
    End Sub

    ''' <summary>
    ''' Exports Report1 as an original to a PDF in the TEMP folder, named after the document. It
    ''' then starts smf.exe from the application folder with '#'-separated arguments, including the
    ''' PDF path, the type name and a short message naming the company.
    ''' </summary>
    Public Sub Email()
        Try
            _Oryginal = 1
            iloscKopii = 0
            If Podglad_W() Then
                Dim sciezka As String = Environment.GetEnvironmentVariable("TEMP") + "/" + m_nazwaPliku + ".pdf"
                Try


                    SaveFileDialog2.FileName = sciezka
                    Dim e As New FastReport.Export.Pdf.PDFExport
                    PreviewControl1.Report.Export(e, SaveFileDialog2.FileName)
                Catch ex As Exception

                End Try


                Dim T As New cTypDok(mBaza)
                T.CzyJest(Dok.Typ)
                Dim Tekst As Object

                Tekst = "Witam. W zalaczniku przesylamy dokument:" & T.Nazwa & ". Pozdrawiam. " & Firma.Nazwa
                Dim cmd As String
                cmd = """" + Application.StartupPath + "/smf.exe"" #222#" + cmd + "#" + sciezka + "#" & T.Nazwa & "#" & Tekst & "#1#"
                Try
                    ' Shell does not wait and returns the process id. A failed launch is reported.
                    idProcesu = Shell(cmd, AppWinStyle.NormalFocus)
                Catch ex As Exception
                    MsgBox("Nie udało się uruchomić programu pocztowego: " & ex.Message, MsgBoxStyle.Exclamation)
                End Try

            End If
        Catch

        End Try
    End Sub


    ''' <summary>
    ''' Prints only Report1, labelled KOPIA; iloscKopii is forced to 0, so Report2 is not prepared.
    ''' </summary>
    Public Sub DrukujKopie()
        Try


            _Oryginal = 2
            iloscKopii = 0
            If Podglad_W() Then
                Wydruk()
            End If

        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)

        End Try
    End Sub

    ''' <summary>
    ''' With no copies configured and BezOryginal off, one sheet carries the combined label (3).
    ''' Otherwise Report1 is the original (1) and Wydruk adds the copies.
    ''' </summary>
    Public Sub Drukuj()
        'Czy Oryginal
        Try
            If iloscKopii = 0 And Not mDanePodstawowe.BezOryginal Then
                _Oryginal = 3
            Else
                _Oryginal = 1
            End If
            If Podglad_W() Then

                Wydruk()

            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)

        End Try
    End Sub


    ''' <summary>
    ''' Forces the combined label and zero copies, so a single Report1 sheet is printed.
    ''' </summary>
    Public Sub DrukujOryginalKopie()
        'Czy Oryginal
        Try

            _Oryginal = 3
            iloscKopii = 0
            If Podglad_W() Then
                Wydruk()
            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)

        End Try
    End Sub


    ''' <summary>
    ''' Keeps iloscKopii. For KP and KW with copies, Report1 prints the dated duplicate original and
    ''' Report2 the dated duplicate copy.
    ''' </summary>
    Public Sub DrukujDuplikat()
        Try


            _Oryginal = 4
            If Podglad_W() Then
                Wydruk()
            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)

        End Try
    End Sub


    ''' <summary>
    ''' Chooses the label as Drukuj does but only shows the previews. Any exception is shown, clears
    ''' "drukdok" and returns False.
    ''' </summary>
    Public Function Podglad() As Boolean
        Try

            'Czy Oryginal
            If iloscKopii = 0 And Not mDanePodstawowe.BezOryginal Then
                _Oryginal = 3
            Else
                _Oryginal = 1
            End If
            If Podglad_W() Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
            Return False
        End Try
    End Function



    ''' <summary>
    ''' Spells r in Polish words, with the fraction spelled last. When typ equals Dok.Typ, unit
    ''' words come from Dok.Waluta and the fraction gets no unit. Otherwise złoty and grosz forms
    ''' with Polish plural endings are used. Negative amounts are spelled as their absolute value.
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal, ByVal typ As Long) As String
        Dim j As Decimal
        Dim k As Object
        Dim m As Object
        Dim rozbicie() As String = New String(10) {}
        Dim jedynki() As String = New String(10) {}
        Dim dziesiatki() As String = New String(10) {}
        Dim setki() As String = New String(10) {}
        Dim Zl() As String = New String(10) {}
        Dim nascie() As String = New String(10) {}
        Dim tysiace() As String = New String(10) {}
        Dim miliony() As String = New String(10) {}
        Dim mln() As String = New String(10) {}


        Dim ujemna As Boolean = False

        ' Rounds to two decimals by formatting to a string and converting back.
        r = Format(r, "0.00")
        If r < 0 Then
            ujemna = True
            r = -r
        End If


        Dim i As Long
        For i = 1 To 10
            rozbicie(i) = ""
        Next

        jedynki(0) = ""
        If Dok.Typ = typ Then
            jedynki(1) = "jeden "
            jedynki(2) = "dwa "
            jedynki(3) = "trzy "
            jedynki(4) = "cztery "
            jedynki(5) = "pięć "
            jedynki(6) = "sześć "
            jedynki(7) = "siedem "
            jedynki(8) = "osiem "
            jedynki(9) = "dziewięć "

            dziesiatki(0) = "dziesięć "
            dziesiatki(1) = "jedenaście "
            dziesiatki(2) = "dwanaście "
            dziesiatki(3) = "trzynaście "
            dziesiatki(4) = "czternaście "
            dziesiatki(5) = "piętnaście "
            dziesiatki(6) = "szesnaście "
            dziesiatki(7) = "siedemnaście "
            dziesiatki(8) = "osiemnaście "
            dziesiatki(9) = "dziewiętnaście "


            Zl(0) = ""
            Zl(1) = "jeden " + Dok.Waluta + " "
            Zl(2) = "dwa " + Dok.Waluta + " "
            Zl(3) = "trzy " + Dok.Waluta + " "
            Zl(4) = "cztery " + Dok.Waluta + " "
            Zl(5) = "pięć " + Dok.Waluta + " "
            Zl(6) = "sześć " + Dok.Waluta + " "
            Zl(7) = "siedem " + Dok.Waluta + " "
            Zl(8) = "osiem " + Dok.Waluta + " "
            Zl(9) = "dziewięć " + Dok.Waluta + " "

        Else

            jedynki(1) = "jeden grosz"
            jedynki(2) = "dwa grosze"
            jedynki(3) = "trzy grosze"
            jedynki(4) = "cztery grosze"
            jedynki(5) = "pięć groszy"
            jedynki(6) = "sześć groszy"
            jedynki(7) = "siedem groszy"
            jedynki(8) = "osiem groszy"
            jedynki(9) = "dziewięć groszy"

            dziesiatki(0) = "dziesięć groszy"
            dziesiatki(1) = "jedenaście groszy"
            dziesiatki(2) = "dwanaście groszy"
            dziesiatki(3) = "trzynaście groszy"
            dziesiatki(4) = "czternaście groszy"
            dziesiatki(5) = "piętnaście groszy"
            dziesiatki(6) = "szesnaście groszy"
            dziesiatki(7) = "siedemnaście groszy"
            dziesiatki(8) = "osiemnaście groszy"
            dziesiatki(9) = "dziewiętnaście groszy"


            Zl(0) = ""
            Zl(1) = "jeden złoty "
            Zl(2) = "dwa złote "
            Zl(3) = "trzy złote "
            Zl(4) = "cztery złote "
            Zl(5) = "pięć złotych "
            Zl(6) = "sześć złotych "
            Zl(7) = "siedem złotych "
            Zl(8) = "osiem złotych "
            Zl(9) = "dziewięć złotych "

        End If

        ' setki holds the words for 20 to 90 by digit, with index 1 empty because 10 to 19 come
        ' from the teen tables. tysiace holds the hundreds and miliony the thousands.
        setki(0) = ""
        setki(1) = ""
        setki(2) = "dwadzieścia "
        setki(3) = "trzydzieści "
        setki(4) = "czterdzieści "
        setki(5) = "pięćdziesiąt "
        setki(6) = "sześćdziesiąt "
        setki(7) = "siedemdziesiąt "
        setki(8) = "osiemdziesiąt "
        setki(9) = "dziewięćdziesiąt "

        nascie(0) = "dziesięć "
        nascie(1) = "jedenaście "
        nascie(2) = "dwanaście "
        nascie(3) = "trzynaście "
        nascie(4) = "czternaście "
        nascie(5) = "piętnaście "
        nascie(6) = "szesnaście "
        nascie(7) = "siedemnaście "
        nascie(8) = "osiemnaście "
        nascie(9) = "dziewiętnaście "

        tysiace(0) = ""
        tysiace(1) = "sto "
        tysiace(2) = "dwieście "
        tysiace(3) = "trzysta "
        tysiace(4) = "czterysta "
        tysiace(5) = "pięćset "
        tysiace(6) = "sześćset "
        tysiace(7) = "siedemset "
        tysiace(8) = "osiemset "
        tysiace(9) = "dziewięćset "

        miliony(0) = ""
        miliony(1) = "jeden tysiąc "
        miliony(2) = "dwa tysiące "
        miliony(3) = "trzy tysiące "
        miliony(4) = "cztery tysiące "
        miliony(5) = "pięć tysięcy "
        miliony(6) = "sześć tysięcy "
        miliony(7) = "siedem tysięcy "
        miliony(8) = "osiem tysięcy "
        miliony(9) = "dziewięć tysięcy "

        mln(0) = ""
        mln(1) = "jeden milion "
        mln(2) = "dwa miliony "
        mln(3) = "trzy miliony "
        mln(4) = "cztery miliony "
        mln(5) = "pięć milionów "
        mln(6) = "sześć milionów "
        mln(7) = "siedem milionów "
        mln(8) = "osiem milionów "
        mln(9) = "dziewięć milionów "

        ' The single Case always runs, and the Exit Select statements inside it stop once the
        ' highest digit present has been spelled.
        Select Case 1
            Case 1
                ' Adding 100000000.0001 gives a whole part of fixed width, and the extra 0.0001
                ' keeps two decimals even for whole amounts. Str adds a leading space, so for
                ' 123.45 the 13 characters are " 100000123.45".
                m = Str(CType(r, Double) + 100000000.0001)
                m = Strings.Left(m, 13)
                ' j is the whole part; for 123.45 it is 123.
                j = (Val(m) \ 1 - 100000000)

                ' k is the digit count of the whole part plus 4. Str(123) is " 123", so k is 7. A
                ' whole part of 0 gives k = 5. Each Exit Select at k = 5, 6, 7 and so on stops
                ' once that many digits are spelled.
                k = Len(Str(j)) + 3
                ' Each variable takes the digit at a fixed position: setka hundredths, dziesiatka
                ' tenths, jednosci units, dziesiatkie tens and setkie hundreds. dziesiatkii takes
                ' thousands, setkii ten thousands, milionya hundred thousands, dziesiatkiy
                ' millions and setkiy ten millions.
                Dim setka As Long = CType(Mid(m, 13, 1), Long)
                Dim dziesiatka As Long = CType(Mid(m, 12, 1), Long)
                Dim jednosci As Long = CType(Mid(m, 10, 1), Long)
                Dim dziesiatkie As Long = CType(Mid(m, 9, 1), Long)
                Dim setkie As Long = CType(Mid(m, 8, 1), Long)
                Dim dziesiatkii As Long = CType(Mid(m, 7, 1), Long)
                Dim setkii As Long = CType(Mid(m, 6, 1), Long)
                Dim milionya As Long = CType(Mid(m, 5, 1), Long)
                Dim dziesiatkiy As Long = CType(Mid(m, 4, 1), Long)
                Dim setkiy As Long = CType(Mid(m, 3, 1), Long)


                setka = Val(setka)
                rozbicie(1) = jedynki(setka)
                dziesiatka = Val(dziesiatka)

                'jedynki dobre bez zera nad spodem 
                If dziesiatka = 1 Then
                    ' A tenths digit of 1 makes a teen from the hundredths digit, so .15 gives
                    ' "piętnaście groszy".
                    rozbicie(1) = dziesiatki(setka)
                Else
                    ' A zero fraction is written as zero. Otherwise the word for the tenths digit
                    ' goes into rozbicie(2), so .45 gives "czterdzieści " before "pięć groszy".
                    If setka = 0 Then
                        If dziesiatka = 0 Then

                            If Dok.Typ = typ Then
                                rozbicie(2) = "zero "
                            Else
                                rozbicie(2) = "zero groszy"
                            End If
                        Else
                            rozbicie(2) = setki(dziesiatka)

                        End If
                    Else
                        If Not dziesiatka = 0 Then
                            rozbicie(2) = setki(dziesiatka)
                        End If
                    End If
                End If

                'dodatkowo

                If Dok.Typ = typ Then
                    ' Without a unit word, a round tens fraction only gets an extra space.
                    If setka = 0 Then
                        If dziesiatka > 1 Then
                            rozbicie(2) = setki(dziesiatka) + " "
                        End If
                    End If
                Else
                    ' In złoty wording a round tens fraction carries the unit itself, so .40 gives
                    ' "czterdzieści groszy".
                    If setka = 0 Then
                        If dziesiatka > 1 Then
                            rozbicie(2) = setki(dziesiatka) + "groszy"
                        End If
                    End If
                    ' "jeden grosz" takes "y" after tens of 2 to 9: .21 gives "dwadzieścia
                    ' jeden groszy".
                    If setka = 1 And dziesiatka > 1 Then rozbicie(1) = rozbicie(1) + "y"


                End If

                jednosci = Val(jednosci)
                ' The units digit of the whole part goes into rozbicie(3) with its unit word, so 3
                ' gives "trzy złote ".
                rozbicie(3) = Zl(jednosci)

                If Dok.Typ = typ Then
                    ' The ending "złoty " is cut (6 characters) and replaced after a non-zero
                    ' hundreds digit, and in złoty in any whole amount above 1. For example, 21
                    ' gives "dwadzieścia jeden złotych".
                    If jednosci = 1 And Val(setkie) > 0 Then
                        rozbicie(3) = Strings.Left(rozbicie(3), Len(rozbicie(3)) - 6) + Dok.Waluta + " "
                    End If
                Else
                    If jednosci = 1 And Int(r) > 1 Then
                        rozbicie(3) = Strings.Left(rozbicie(3), Len(rozbicie(3)) - 6) + "złotych "
                    End If

                End If



                ' One-digit whole parts end here.
                If k = 5 Then Exit Select

                dziesiatkie = Val(dziesiatkie)
                ' A tens digit of 1 replaces the units word with a teen plus the plural unit, so
                ' 15 gives "piętnaście złotych ".
                If dziesiatkie = 1 Then
                    If Dok.Typ = typ Then
                        rozbicie(3) = nascie(jednosci) + Dok.Waluta + " "
                    Else
                        rozbicie(3) = nascie(jednosci) + "złotych "
                    End If
                Else
                    rozbicie(4) = setki(dziesiatkie)

                End If
                'dodatkowo

                If Dok.Typ = typ Then
                    ' A round tens amount moves the unit word onto the tens, so 40 gives
                    ' "czterdzieści złotych ".
                    If jednosci = 0 Then
                        If dziesiatkie > 1 Then
                            rozbicie(4) = setki(dziesiatkie) + Dok.Waluta + " "
                        End If
                    End If
                Else
                    If jednosci = 0 Then
                        If dziesiatkie > 1 Then
                            rozbicie(4) = setki(dziesiatkie) + "złotych "
                        End If
                    End If
                End If
                If k = 6 Then Exit Select
                '-------------------------------------
                setkie = Val(setkie)
                ' When units and tens are both 0, the unit word stands alone after the hundreds,
                ' so 100.00 gives "sto złotych zero groszy".
                If Dok.Typ = typ Then
                    If jednosci = 0 And dziesiatkie = 0 Then
                        rozbicie(4) = Dok.Waluta + " "
                    End If
                Else
                    If jednosci = 0 And dziesiatkie = 0 Then
                        rozbicie(4) = "złotych "
                    End If
                End If
                ' Hundreds come from tysiace, so 123.45 gives "sto dwadzieścia trzy złote
                ' czterdzieści pięć groszy".
                rozbicie(5) = tysiace(setkie)
                If k = 7 Then Exit Select
                '-------------------------------------
                dziesiatkii = Val(dziesiatkii)
                ' The thousands digit comes from miliony, so 2000 gives "dwa tysiące ".
                rozbicie(6) = miliony(dziesiatkii)
                'dodatkowo 
                If dziesiatkii = 1 And Val(milionya & setkii) > 0 Then
                    ' Cuts "tysiąc " (7 characters) from "jeden tysiąc " when a higher thousands
                    ' digit is non-zero, so 21000 gives "dwadzieścia jeden tysięcy złotych zero
                    ' groszy".
                    rozbicie(6) = Strings.Left(rozbicie(6), Len(rozbicie(6)) - 7) + "tysięcy "
                End If
                If k = 8 Then Exit Select
                '-------------------------------------

                setkii = Val(setkii)
                ' A ten-thousands digit of 1 makes a teen thousand, so 15000 gives "piętnaście
                ' tysięcy ".
                If setkii = 1 Then
                    rozbicie(6) = nascie(dziesiatkii) + "tysięcy "
                Else
                    rozbicie(7) = setki(setkii)

                End If
                'dodatkowo 
                If dziesiatkii = 0 And setkii > 1 Then
                    ' A round tens of thousands carries the word itself, so 30000 gives
                    ' "trzydzieści tysięcy ".
                    rozbicie(7) = setki(setkii) + "tysięcy "
                End If

                If k = 9 Then Exit Select
                '-------------------------------------
                milionya = Val(milionya)

                ' When both lower thousands digits are 0, the hundreds of thousands still need the
                ' word, so 200000 gives "dwieście tysięcy ".
                If setkii = 0 And dziesiatkii = 0 And Not milionya = 0 Then
                    rozbicie(7) = "tysięcy "
                End If

                rozbicie(8) = tysiace(milionya)
                If k = 10 Then Exit Select
                dziesiatkiy = Val(dziesiatkiy)
                ' Millions and tens of millions follow the same pattern with mln, nascie and
                ' setki, so 20000000 gives "dwadzieścia milionów ".
                rozbicie(9) = mln(dziesiatkiy)
                If k = 11 Then Exit Select
                setkiy = Val(setkiy)
                If setkiy = 1 Then
                    rozbicie(9) = nascie(dziesiatkiy) + "milionów "
                Else
                    rozbicie(10) = setki(setkiy)
                End If
                If dziesiatkiy = 0 Then
                    rozbicie(10) = setki(setkiy) + "milionów "
                End If


        End Select
        ' The pieces join from the highest group down to the fraction; empty slots add nothing.
        Return _
        rozbicie(10) & rozbicie(9) & rozbicie(8) & rozbicie(7) & rozbicie(6) & rozbicie(5) & _
        rozbicie(4) & rozbicie(3) & rozbicie(2) & rozbicie(1)
    End Function

    ''' <summary>
    ''' Prints the previews prepared by Podglad_W, so a successful Podglad_W must come first.
    ''' </summary>
    Private Sub Wydruk()

        Try
            ' With BezOryginal on, Report1 prints iloscKopii + 1 times and Report2 is skipped.
            ' Otherwise Report1 prints once and, for KP and KW with copies, Report2 prints
            ' iloscKopii times.
            If mDanePodstawowe.BezOryginal Then
                Report1.PrintSettings.Copies = iloscKopii + 1
                PreviewControl1.Print()
            Else
                Report1.PrintSettings.Copies = 1
                PreviewControl1.Print()
            End If
            If iloscKopii > 0 And Not mDanePodstawowe.BezOryginal And ((Dok.Typ = JakiTyp("KW")) Or (Dok.Typ = JakiTyp("KP"))) Then
                Report2.PrintSettings.Copies = iloscKopii
                PreviewControl2.Print()
            End If


        Catch ex As Exception
            ' Shows the full exception text here instead of rethrowing, so the callers'
            ' printer-error Catch never sees a print failure.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Reprints the current previews without rebuilding the data.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Wydruk()
    End Sub

    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F12 and Ctrl+P print the current previews; F9 calls zapiszPDF.
        Select Case e.KeyCode
            Case Keys.F12
                Wydruk()
            Case Keys.F9
                zapiszPDF()

        End Select
        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then

            Wydruk()

        End If

    End Sub

End Class
