' Prints, previews, exports to PDF and e-mails one stored document through two FastReport reports
' that share a template: Report1 carries the first print and Report2 the separate copies. The
' constructor loads the document, its positions and the company record. Each public print path
' sets _Oryginal, and sometimes iloscKopii, before calling Podglad_W. Podglad_W takes printer and
' page settings from dialogs once per instance, applies them to both reports, rebuilds dataSet
' through Dane and prepares the previews. Wydruk then prints those prepared previews, so a
' successful Podglad_W must come first.
Imports PoleTekstowe
Public Class wydrukKP
    Inherits wydrukPodglad
    ''' <summary>
    ''' Rebuilt by every Podglad_W call and registered with both reports, so a change to its dok row
    ''' after Report1 is prepared shows only in Report2.
    ''' </summary>
    Friend dataSet As DataSet

#Region "Procedury wspólna"
    Private Glo As frmGlo
    Private mBaza As cBaza
    ''' <summary>
    ''' Jaki to jest typ dokumentu.
    ''' </summary>
    ''' <param name="typ">
    ''' Skrót typu dokumentu do określenia.
    ''' </param>
    ''' <returns>
    ''' Zwraca Id typu dokumentu
    ''' </returns>
    Public Function JakiTyp(ByVal typ As String) As Long
        Dim typDok As New cTypDok(mBaza)
        typDok.Skrot = typ
        typDok.CzyJest()
        JakiTyp = typDok.Id
    End Function
    Private mTyp As Long
    Private mId As Long
    Private _currentPageK As Long
    Private suma(1) As Decimal
    Private sumab(1) As Decimal
    Private nazwavat(1) As String
    Private IDSeryjne() As String
    ''' <summary>
    ''' The gl argument is stored as the frmGlo whose cursor is switched during preparation. The
    ''' document is loaded by id, its positions are selected by Dok.Id and rewound, and the company
    ''' record is refreshed; Dane reads all three later.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object)

        ' Ta wywołanie jest konieczne dla projektanta.
        InitializeComponent()
        mBaza = baza

        ' Dodaj jakiekolwiek inicjowanie po wywołaniu InitializeComponent().
        
        bezWyboruDrukarki = False
        mar = New Drawing.Printing.Margins()
        ' Both reports load the same embedded template, so they differ only in the data and copy
        ' label each is prepared with.
        Dim t As System.IO.MemoryStream = New System.IO.MemoryStream(My.Resources.wydrukKP)

        Report2.LoadFromString(ReadAll(t))
        Report1.LoadFromString(ReadAll(t))
        
        Glo = gl
        ' Extra copies come from the "kopii" parameter, default 0; above zero they enable Report2.
        ' Pdf, Email, DrukujKopie and DrukujOryginalKopie overwrite this with 0 for the rest of
        ' the instance's life, which also changes what later Drukuj or Podglad calls choose.
        Me.iloscKopii = mDanePodstawowe.mParametry.CzyJest("kopii", 0)
        ' A set Szary flag gives a white table fill, otherwise light grey.
        If mDanePodstawowe.Szary Then
            _tabelkaBrush = Brushes.White
        Else
            _tabelkaBrush = Brushes.LightGray
        End If
        id = id
        Dok = New cDok(mBaza)
        Poz = New cPozycja(mBaza)
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        Dok.CzyJest(id)
        Poz.NrDok = Dok.Id
        Poz.CzyJest()
        Poz.Poczatek()

    End Sub

    ''' <summary>
    ''' Passes the value and Lp column widths to both reports divided by a fixed factor, so a
    ''' szWartosc of 100 becomes about 116.31. The footer text depends on whether Licencja equals 1.
    ''' Podglad_W calls this before Prepare, so the values are in place when the reports are built.
    ''' </summary>
    Private Sub Naglowek()
        Dim scale As Decimal = 0.85978835978836D
        Report1.SetParameterValue(("sWartosc"), mDanePodstawowe.szWartosc / scale)
        Report2.SetParameterValue(("sWartosc"), mDanePodstawowe.szWartosc / scale)
        Report1.SetParameterValue(("sLp"), mDanePodstawowe.szLp / scale)
        Report2.SetParameterValue(("sLp"), mDanePodstawowe.szLp / scale)
        If (mDanePodstawowe.Licencja = 1) Then
            Report1.SetParameterValue(("stopka"), "DRUK: Mega Fakturka")
            Report2.SetParameterValue(("stopka"), "DRUK: Mega Fakturka")
        Else
            Report1.SetParameterValue(("stopka"), "DRUK: Mega Fakturka - program do wystawiania faktur  www.vendor-site.example")
            Report2.SetParameterValue(("stopka"), "DRUK: Mega Fakturka - program do wystawiania faktur  www.vendor-site.example")
        End If
    End Sub
    Private WithEvents _PDoc As System.Drawing.Printing.PrintDocument
    Private pageSetup As PageSetupDialog
    Private leftMargin As Decimal = 0.0
    Private rightMargin As Decimal = 0.0
    Private topMargin As Decimal = 0.0
    Private bottomMargin As Decimal = 0.0
    Private pageHeight As Decimal = 0.0
    Private pageWidth As Decimal = 0.0
    Private currentLine As Long
    Private currentY As Decimal
    Private _currentPage As Long = 0
    Private _headerFont As Font
    Private _bodyFont As Font
    Private _defaultBrush As Brush = Brushes.Black
    Private _tabelkaBrush
    Private _defaultPen As New Pen(Brushes.Black, 0.5)
    Private _bodySmallFont As Font
    Private _tabelkaFont As Font
    Private _SmallFont As Font
    Private bodyFontHeight As Decimal
    Private linesPerPage As Long
    Private _podglad As Boolean
    Private _iloscKopii As Long
    Private headerHeight As Decimal
    Private footerHeight As Decimal
    Private iloscKopii As Long
    Private ReportheaderR As RectangleF
    Private bodyR As RectangleF
    Private ReportFooterR As RectangleF
    Private mLandscape As Boolean
    ''' <summary>
    ''' Stays False until the first Podglad_W has been through its dialogs.
    ''' </summary>
    Private bezWyboruDrukarki As Boolean
    ''' <summary>
    ''' Shared by the setup dialogs and both reports; after the first call it keeps the last values
    ''' the page setup dialog returned.
    ''' </summary>
    Private mar As Printing.Margins
    ''' <summary>
    ''' Returns False when the user cancels a dialog, leaving the reports unprepared. Returns True
    ''' after Report1, plus Report2 when copies are set, has been prepared and shown in its preview
    ''' control.
    ''' </summary>
    Public Function Podglad_W() As Boolean
        ' Dialogs run only on the first call per instance. Later calls reuse _PDoc and mar as they
        ' were left, so printer and page choices stick until the form is recreated.
        If Not bezWyboruDrukarki Then
            Try
                ' On the first call _PDoc is still Nothing, and the empty Catch absorbs that along
                ' with any dispose failure.
                _PDoc.Dispose()
            Catch
            End Try
            _PDoc = New Drawing.Printing.PrintDocument
            ' Saved printer, orientation and paper size are kept per user (idUzytkownik). An empty
            ' printer name keeps the system default.
            If mDanePodstawowe.mParametry.CzyJest("drukdokkp", mDanePodstawowe.idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokkp", mDanePodstawowe.idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokkplandscape", mDanePodstawowe.idUzytkownik)
            ' Paper size is stored as its Kind, and the first paper the printer lists with that
            ' Kind is chosen. If none matches, the default stays; a stored 0 skips the search.
            If mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                For Each item As Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If item.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", mDanePodstawowe.idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = item
                        Exit For
                    End If
                Next
            End If
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc

            ' Each margin falls back to 100 when the saved text is empty or can't be converted to
            ' a number.
            Dim margines As String = mDanePodstawowe.mParametry.CzyJest("lewymargind", mDanePodstawowe.idUzytkownik)
            Try
                If margines <> "" Then
                    mar.Left = margines
                Else
                    mar.Left = 100
                End If
            Catch
                mar.Left = 100
            End Try
            margines = mDanePodstawowe.mParametry.CzyJest("prawymargind", mDanePodstawowe.idUzytkownik)
            Try
                If margines <> "" Then
                    mar.Right = margines
                Else
                    mar.Right = 100
                End If
            Catch
                mar.Right = 100
            End Try
            margines = mDanePodstawowe.mParametry.CzyJest("goramargind", mDanePodstawowe.idUzytkownik)
            Try
                If margines <> "" Then
                    mar.Top = margines
                Else
                    mar.Top = 100
                End If
            Catch
                mar.Top = 100
            End Try
            margines = mDanePodstawowe.mParametry.CzyJest("dolmargind", mDanePodstawowe.idUzytkownik)
            Try
                If margines <> "" Then
                    mar.Bottom = margines
                Else
                    mar.Bottom = 100
                End If
            Catch
                mar.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = mar
            ' With WyborDrukarki set, the printer dialog comes first and the page setup dialog
            ' then hides its printer button, so the printer is picked only once.
            If mDanePodstawowe.WyborDrukarki Then
                Dim wybor As New System.Windows.Forms.PrintDialog
                wybor.Document = _PDoc
                wybor.AllowPrintToFile = False
                Dim wyb As System.Windows.Forms.DialogResult
                wyb = wybor.ShowDialog()
                If wyb = Windows.Forms.DialogResult.Cancel Then
                    Return False
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim res As DialogResult = pageSetup.ShowDialog()
            If res = Windows.Forms.DialogResult.Cancel Then Return False
            ' Margins are read back from the page settings the dialog edited. Saving divides by
            ' 3.94, rounds with CLng and multiplies by 10, so a margin of 100 gives 25.38, then
            ' 25, and is stored as 250.
            mar = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargind", (CLng((mar.Left / 3.94)) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", (CLng((mar.Right / 3.94)) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargind", (CLng((mar.Top / 3.94)) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", (CLng((mar.Bottom / 3.94)) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukdokkplandscape", _PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukdokkpPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, mDanePodstawowe.idUzytkownik)
            ' Marks setup as done, so later calls on this instance go straight to preparing the
            ' reports.
            bezWyboruDrukarki = True
        End If
        Dim drukarka As String = _PDoc.PrinterSettings.PrinterName
        Dim papier As System.Drawing.Printing.PaperSize = _PDoc.DefaultPageSettings.PaperSize
        Dim rep As FastReport.ReportPage
        Dim rep1 As FastReport.ReportPage
        Report1.PrintSettings.Printer = drukarka
        Report2.PrintSettings.Printer = drukarka
        Report1.PrintSettings.ShowDialog = False
        Report2.PrintSettings.ShowDialog = False
        ' Both templates must contain a page named Page1. Each setting below is applied to both
        ' reports so that original and copy lay out alike.
        rep = Report1.FindObject("Page1")
        rep1 = Report2.FindObject("Page1")

        mLandscape = _PDoc.DefaultPageSettings.Landscape
        rep.Landscape = mLandscape
        rep1.Landscape = mLandscape
        Dim calemargin As Decimal = 3.93700787D


        ' A margin of 100 becomes about 25.64 here.
        rep.LeftMargin = (mar.Left / 3.9)
        rep1.LeftMargin = (mar.Left / 3.9)
        rep.RightMargin = (mar.Right / 3.9)
        rep1.RightMargin = (mar.Right / 3.9)
        rep.TopMargin = (mar.Top / 3.9)
        rep1.TopMargin = (mar.Top / 3.9)
        rep.BottomMargin = (mar.Bottom / 3.9)
        rep1.BottomMargin = (mar.Bottom / 3.9)

        ' In landscape the paper width goes to the page height and the height to the page width.
        ' For a portrait sheet 827 wide with margins of 100, 827 / 3.93700787 rounds to 210, and
        ' sSzerokoscStrony = Round((210 - 25.64 - 25.64) * 3.78) = 600.
        If mLandscape Then
            rep.PaperHeight = Math.Round(papier.Width / calemargin)
            rep1.PaperHeight = Math.Round(papier.Width / calemargin)
            rep.PaperWidth = Math.Round(papier.Height / calemargin)
            rep1.PaperWidth = Math.Round(papier.Height / calemargin)
            Dim aa As Integer = Math.Round((rep.PaperWidth - rep.LeftMargin - rep.RightMargin) * 3.78)
            Report1.SetParameterValue(("sSzerokoscStrony"), aa)
            Report2.SetParameterValue(("sSzerokoscStrony"), aa)
        Else
            rep.PaperWidth = Math.Round(papier.Width / calemargin)
            rep1.PaperWidth = Math.Round(papier.Width / calemargin)
            rep.PaperHeight = Math.Round(papier.Height / calemargin)
            rep1.PaperHeight = Math.Round(papier.Height / calemargin)

            Dim m As Integer = Math.Round((rep.PaperWidth - rep.LeftMargin - rep.RightMargin) * 3.78)

            Report1.SetParameterValue(("sSzerokoscStrony"), m)
            Report2.SetParameterValue(("sSzerokoscStrony"), m)
        End If
        
        ' Report2 gets a preview only when copies are requested, and Wydruk prints PreviewControl2
        ' only under the same condition.
        Report1.Preview = PreviewControl1
        If iloscKopii > 0 Then
            Report2.Preview = PreviewControl2
        End If
        ' The wait cursor covers building the data and preparing Report1.
        Glo.Cursor = Cursors.WaitCursor

        dataSet = New DataSet
        Naglowek()
        Dane()
        Report1.RegisterData(dataSet)
        Report1.Prepare()
        Report1.ShowPrepared()
        Glo.Cursor = Cursors.Default
        If iloscKopii > 0 Then
            ' Report1 was prepared with the label Dokument chose from _Oryginal. The label is now
            ' switched to the copy variant (4 becomes 5, anything else becomes 2) and written
            ' straight into the shared dok row, so Report2 shows "KOPIA" or a dated "DUPLIKAT
            ' KOPIA". _Oryginal keeps this new value after the call.
            If _Oryginal = 4 Then
                _Oryginal = 5
            Else
                _Oryginal = 2
            End If

            Glo.Cursor = Cursors.WaitCursor
            Dim table1 As DataTable
            Dim row1 As DataRow
            table1 = dataSet.Tables("dok")
            row1 = table1.Rows(0)

            Select Case _Oryginal
                Case 1
                    row1("oryginal") = "KOPIA"
                Case 2
                    row1("oryginal") = "KOPIA"
                Case 3
                    row1("oryginal") = "ORYGINAŁ/KOPIA/DUPLIKAT"
                Case 4
                    row1("oryginal") = "DUPLIKAT KOPIA data: " & Now.Date
                Case 5
                    row1("oryginal") = "DUPLIKAT KOPIA data: " & Now.Date
            End Select
            ' Registering the same DataSet means only the oryginal column differs between the two
            ' prints.
            Report2.RegisterData(dataSet)
            Report2.Prepare()
            Report2.ShowPrepared()
            Glo.Cursor = Cursors.Default

        End If

        Return True

    End Function
#End Region

#Region "Procedury dotyczące generowania wydruku"
    ''' <summary>
    ''' Uzupełniam dane kontrahenta.
    ''' </summary>
    Private Function Nabywca() As Object
        ' Adds the "nabywca" table with one row: the buyer name prefixed "Kontrahent: " and a
        ' two-line address of street, then postal code and town.
        Dim table1 As DataTable = New DataTable("nabywca")
        dataSet.Tables.Add(table1)
        table1.Columns.Add("nazwa")
        table1.Columns.Add("adres")
        Dim row1 As DataRow = table1.NewRow
        Dim dane As String = ""
        Dim ar As String = ""
        row1("nazwa") = "Kontrahent: " & Dok.NazwaK

        Dim ulica As String
        ' With AutomatycznieUL set, "ul. " is prefixed unless the street already starts with
        ' "ul.", "os.", "pl." or "al.", in any letter case. "Długa 5" becomes "ul. Długa 5" and
        ' "Al. Róż 2" stays as it is. Strings.Mid returns a shorter string for streets under three
        ' characters instead of failing.
        If mDanePodstawowe.AutomatycznieUL = False Then
            ulica = Dok.Ulica
        Else
            Select Case LCase(Strings.Mid(Dok.Ulica, 1, 3))
                Case "ul."
                    ulica = Dok.Ulica
                Case "os."
                    ulica = Dok.Ulica
                Case "pl."
                    ulica = Dok.Ulica
                Case "al."
                    ulica = Dok.Ulica
                Case Else
                    ulica = "ul. " & Dok.Ulica
            End Select
        End If
        dane = ulica & vbLf & Dok.KodPoczt & " " & Dok.Miasto
        row1("adres") = dane
        table1.Rows.Add(row1)

    End Function

    ''' <summary>
    ''' Uzupełniam dane firmy.
    ''' </summary>
    Private Sub DaneFirma()
        ' Adds the "firma" table with the seller name and a multi-line address block, and sets the
        ' colour and logo parameters on both reports.
        Dim table1 As DataTable = New DataTable("firma")
        dataSet.Tables.Add(table1)
        table1.Columns.Add("nazwa")
        table1.Columns.Add("adres")
        ' czySzary is passed as the opposite of Szary.
        If mDanePodstawowe.Szary Then
            Report1.SetParameterValue("czySzary", False)
            Report2.SetParameterValue("czySzary", False)
        Else
            Report1.SetParameterValue("czySzary", True)
            Report2.SetParameterValue("czySzary", True)
        End If
        Dim row1 As DataRow = table1.NewRow
        Dim dane As String

        Dim ar As String
        Try
            ' The logo path is passed only with Licencja 1 and when Dir finds the file; otherwise
            ' an empty path is passed. An exception here is swallowed and leaves sLogo unset for
            ' this call.
            If Not (Trim(Firma.Logo) = "") And mDanePodstawowe.Licencja = 1 And Not (Dir(Trim(Firma.Logo)) = "") Then
                Report1.SetParameterValue("sLogo", Trim(Firma.Logo))
                Report2.SetParameterValue("sLogo", Trim(Firma.Logo))
            Else
                Report1.SetParameterValue("sLogo", "")
                Report2.SetParameterValue("sLogo", "")
            End If

        Catch
        End Try
        row1("nazwa") = "Sprzedawca: " + Firma.Nazwa
        dane = Firma.Ulica & vbLf & Firma.KodPoczt & " " & Firma.Miejscowosc
        ' Optional lines are added only when non-empty, each on its own line.
        If Not (Firma.Nip = "") Then dane = dane & vbLf & "NIP: " & Firma.Nip
        If Not (Firma.Regon = "") Then dane = dane & vbLf & "Regon: " & Firma.Regon
        If Not (Firma.Krs = "") Then dane = dane & vbLf & "Krs: " & Firma.Krs
        If Not (Firma.Email = "") Then dane = dane & vbLf & "Email: " & Firma.Email
        If Not (Firma.WWW = "") Then dane = dane & vbLf & "WWW: " & Firma.WWW

        ' Phones and fax share the last line. Two phones and a fax give "tel: A , B fax: F", and a
        ' fax alone gives "fax: F". With none of them the block still ends with an empty line.
        ar = ""
        If Not (Firma.Tel1 = "") Then ar = "tel: " & Firma.Tel1
        If Not (Firma.Tel2 = "") Then
            If ar = "" Then
                ar = "tel: " & Firma.Tel2
            Else
                ar = ar & " , " & Firma.Tel2
            End If
        End If
        If Not (Firma.Fax = "") Then
            If ar = "" Then
                ar = "fax: " & Firma.Fax
            Else
                ar = ar & " fax: " & Firma.Fax
            End If
        End If
        dane = dane & vbLf & ar
        row1("adres") = dane
        table1.Rows.Add(row1)

    End Sub
    ''' <summary>
    ''' Uzupełniam dane dokumentu
    ''' </summary>
    Public Sub Dokument()
        ' Adds the "dok" table with one row: title, copy labels, issue place line, amount in
        ' words, issuer and person. Also sets the export file names.
        Dim table1 As DataTable = New DataTable("dok")
        dataSet.Tables.Add(table1)
        table1.Columns.Add("nazwa")
        table1.Columns.Add("oryginal")
        table1.Columns.Add("oryginal2")
        table1.Columns.Add("wyst")
        table1.Columns.Add("slownie")
        table1.Columns.Add("podpis")
        table1.Columns.Add("osoba")
        Dim row1 As DataRow = table1.NewRow
        Dim typ As New cTypDok(mBaza)
        typ.CzyJest(Dok.Typ)

        row1("nazwa") = Dok.Nazwa_dok & " Nr " & Dok.Nazwa

        ' oryginal2 is filled only for 1 and 4, the cases that pair an original label with a copy
        ' label. Cases 4 and 5 stamp today's date.
        Select Case _Oryginal
            Case 1
                row1("oryginal") = "ORYGINAŁ"
                row1("oryginal2") = "KOPIA"
            Case 2
                row1("oryginal") = "KOPIA"
            Case 3
                row1("oryginal") = "ORYGINAŁ/KOPIA/DUPLIKAT"
            Case 4
                row1("oryginal") = "DUPLIKAT ORYGINAŁ data: " & Now.Date
                row1("oryginal2") = "DUPLIKAT KOPIA data: " & Now.Date
            Case 5
                row1("oryginal") = "DUPLIKAT KOPIA data: " & Now.Date

        End Select

        row1("wyst") = Dok.Sprz & " " & Dok.Miejsce & vbLf & "Data i miejsce wystawienia dokumentu" 
        ' The file name is the title with spaces, slashes, backslashes, colons and pipes turned
        ' into underscores and quotes removed, so "KP Nr 5/A" becomes "KP_Nr_5_A". The copy's name
        ' adds "_kopia" and is set only when Report2 prints separately; a failure there is
        ' ignored.
        NazwaPliku((Dok.Nazwa_dok & " Nr " & Dok.Nazwa).ToString.Replace(" ", "_").Replace("\\", "_").Replace("/", "_").Replace(":", "_").Replace("|", "_").Replace("\", "_").Replace("'", "").Replace("""", ""))
        If iloscKopii > 0 And Not (mDanePodstawowe.BezOryginal) Then
            Try
                Me.PreviewControl2.Report.FileName = (Dok.Nazwa_dok & " Nr " & Dok.Nazwa & " kopia").ToString.Replace(" ", "_").Replace("\\", "_").Replace("/", "_").Replace(":", "_").Replace("|", "_").Replace("\", "_").Replace("'", "").Replace("""", "")
            Catch ex As Exception

            End Try
        End If
        ' Slownie gets typ 0, so Dok.Waluta wording is used only for documents whose Typ is 0.
        row1("slownie") = "Słownie: " & Slownie(Dok.Brutto, 0)

        row1("podpis") = Dok.Wystawil
        row1("osoba") = Dok.Osoba

        table1.Rows.Add(row1)
    End Sub
#Region "Procedury dotyczące generowania wydruku"

    ''' <summary>
    ''' Uzupełniam dane pozycji dokumentu.
    ''' </summary>
    Public Sub Pozycje()
        ' Adds one "pozycje" row per position in reading order, numbered from 1. Amounts use
        ' "##,##0.00", so 1234.5 shows as 1,234.50 with the current culture's separators.
        Dim Lp As Long = 1

        Dim table1 As DataTable = New DataTable("pozycje")
        dataSet.Tables.Add(table1)
        table1.Columns.Add("lp")
        table1.Columns.Add("nazwa")
        table1.Columns.Add("brutto")


        Dim row1 As DataRow
        Dim c As Boolean
        ' Rewinds Poz and reads it from the first position to the end.
        Poz.Poczatek()
        While Not Poz.CzyKoniec

            c = False

            row1 = table1.NewRow


            row1("lp") = Lp
            row1("nazwa") = Poz.Nazwa
            row1("brutto") = Format(Poz.Netto, "##,##0.00")


            table1.Rows.Add(row1)

            Poz.Nastepny()
            Lp = Lp + 1

        End While
    End Sub

    ''' <summary>
    ''' Uzupełniam dane razem - wartość brutto.
    ''' </summary>
    Public Sub Razem()
        ' Adds a single "razem" row holding the document's gross total, in the same number format
        ' as the positions.
        Dim table1 As DataTable = New DataTable("razem")
        dataSet.Tables.Add(table1)
        table1.Columns.Add("nazwa")
        table1.Columns.Add("brutto")
        Dim row1 As DataRow

        row1 = table1.NewRow

        row1("nazwa") = "Razem"
        row1("brutto") = Format(Dok.Brutto, "##,##0.00")
        table1.Rows.Add(row1)

    End Sub
    ''' <summary>
    ''' Set once in the constructor and read by the Dane steps. Poz is a cursor, and Pozycje rewinds
    ''' it before reading.
    ''' </summary>
    Dim Dok As cDok
    Dim Poz As cPozycja
    Dim Firma As cFirma




    Private Lp As Long = 0, Lpk As Long = 0
    Private _Podpis, _Opis, _Razem As Boolean
    ''' <summary>
    ''' _Oryginal picks the copy label: 1 original with copy, 2 copy, 3 combined
    ''' ORYGINAŁ/KOPIA/DUPLIKAT, 4 dated duplicate original with copy, 5 dated duplicate copy. Each
    ''' public method that calls Podglad_W sets it first.
    ''' </summary>
    Private _Oryginal As Long
    Private _Przesuniecie As Long
    ''' <summary>
    '''Uzupełniam dane
    ''' </summary>
    Public Sub Dane()


        DaneFirma()
        Nabywca()
        Dokument()
        Pozycje()

        Razem()


    End Sub
    ''' <summary>
    ''' Prepares only Report1, labelled as original, because iloscKopii is forced to 0. It then
    ''' exports the preview to PDF at the path picked in the save dialog, which starts from the name
    ''' Dokument set. Export errors are ignored; preparation errors show a message and blank the
    ''' user's "drukdok" parameter.
    ''' </summary>
    Public Sub Pdf()
        Try
            _Oryginal = 1

            iloscKopii = 0

            If Podglad_W() Then
                Try
                    SaveFileDialog2.FileName = m_nazwaPliku
                    If SaveFileDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim exporter As New FastReport.Export.Pdf.PDFExport
                        PreviewControl1.Report.Export(exporter, SaveFileDialog2.FileName)
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares Report1 as Pdf does and writes it without a dialog to the TEMP folder as the
    ''' document name plus ".pdf". It then starts a helper program from the startup folder with
    ''' #-separated arguments that carry the file path, the document type name and a greeting.
    ''' Shell's process id is kept in mId.
    ''' </summary>
    Public Sub Email()
        Try
            _Oryginal = 1

            iloscKopii = 0

            If Podglad_W() Then
                Dim sFile As String
                sFile = System.Environment.GetEnvironmentVariable("TEMP") & "/" & m_nazwaPliku & ".pdf"
                Try
                    SaveFileDialog2.FileName = sFile

                    Dim exporter As New FastReport.Export.Pdf.PDFExport
                    PreviewControl1.Report.Export(exporter, SaveFileDialog2.FileName)
                Catch ex As Exception

                End Try
                Dim typDokumentu As New cTypDok(mBaza)
                typDokumentu.CzyJest(Dok.Typ)
                Dim Tresc As Object
                Dim sParam As String
                ' The message body names the document type and the seller.
                Tresc = "Witam. W zalaczniku przesylamy dokument:" & typDokumentu.Nazwa & ". Pozdrawiam. " & Firma.Nazwa
                sParam = """" & Application.StartupPath & "/smf.exe"" #222#" & sParam & "#" & sFile & "#" & typDokumentu.Nazwa & "#" & Tresc & "#1#"

                Try
                    Me.mId = Shell(sParam, AppWinStyle.NormalFocus)
                Catch ex As Exception
                    MsgBox("Nie udało się uruchomić programu pocztowego: " & ex.Message, MsgBoxStyle.Exclamation)
                End Try

            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Prints Report1 alone, labelled KOPIA, because iloscKopii is set to 0 first.
    ''' </summary>
    Public Sub DrukujKopie()
        Try
            _Oryginal = 2
            iloscKopii = 0
            If Podglad_W() Then Wydruk()
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    ''' <summary>
    ''' With no extra copies and BezOryginal off, one print carries the combined label. Otherwise
    ''' Report1 is labelled original, and Podglad_W relabels Report2 as a copy.
    ''' </summary>
    Public Sub Drukuj()
        Try
            If iloscKopii = 0 And Not (mDanePodstawowe.BezOryginal) Then
                _Oryginal = 3
            Else
                _Oryginal = 1
            End If
            If Podglad_W() Then Wydruk()
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    ''' <summary>
    ''' A single print with the combined label and no separate copies.
    ''' </summary>
    Public Sub DrukujOryginalKopie()
        Try
            _Oryginal = 3
            iloscKopii = 0
            If Podglad_W() Then Wydruk()
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps iloscKopii. With copies set, Report1 prints as a dated duplicate original and Report2
    ''' as a dated duplicate copy.
    ''' </summary>
    Public Sub DrukujDuplikat()
        Try
            _Oryginal = 4
            If Podglad_W() Then Wydruk()
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub
    ''' <summary>
    ''' Picks labels the same way as Drukuj but only prepares the previews. Any exception is shown,
    ''' blanks "drukdok" and returns False.
    ''' </summary>
    Public Function Podglad() As Boolean
        Try
            If iloscKopii = 0 And Not (mDanePodstawowe.BezOryginal) Then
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
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", mDanePodstawowe.idUzytkownik)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Spells an amount in Polish words, using the magnitude of r rounded to two decimals. Adding
    ''' 100000000.0001 and cutting Str to 13 characters gives a fixed layout. Position 3 is the
    ''' ten-millions digit, 4 to 10 run down to units, and 12 and 13 are the decimals; the extra
    ''' 0.0001 keeps both decimals for whole amounts. This layout holds for whole parts below
    ''' 100000000. For 1234.20 the string is " 100001234.20".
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
        r = Format(r, "0.00")

        If r < 0 Then ujemna = True : r = -r


        ' All ten slots start empty, so places above the amount's length add nothing. Slot 1 holds
        ' the second decimal, 2 the first, 3 units with unit word, 4 tens, 5 hundreds, 6 to 8
        ' thousands, and 9 and 10 millions.
        For g = 1 To 10

            maslownie(g) = ""

        Next g


        magorszeslownie(0) = ""
        ' When Dok.Typ equals typ, whole numbers carry Dok.Waluta and decimals have no unit word.
        ' Otherwise whole numbers use złoty forms and decimals use grosz forms.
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
        ' Index 1 is empty because ten to nineteen come from tysiacslownie, which supplies every
        ' teen for units, thousands and millions.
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

        sslownie = Str(r + 100000000.0001)
        sslownie = Strings.Left(sslownie, 13)

        ' c is the count of whole digits plus 4: Str(1234) is " 1234", so 1234 gives 8. The GoTo
        ' Koniec checks below stop once every whole digit is spelled: c = 5 stops after units, 6
        ' after tens, and so on.
        result = Val(sslownie) \ 1 - 100000000
        c = Len(Str(result)) + 3
        ' RGrosze reads the second decimal, RDziesiatki the first, RJednosci units, RTysiace tens,
        ' RSetki hundreds, A2 thousands, B2 ten-thousands, C2 hundred-thousands, D2 millions and
        ' RMiliony ten-millions.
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

        ' A first decimal of 1 picks a teen form, so .15 gives "piętnaście groszy". Two zero
        ' decimals give "zero" or "zero groszy". Otherwise tens and units combine, so .22 gives
        ' "dwadzieścia dwa grosze".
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
                If RDziesiatki > 1 Then maslownie(2) = ogonslownie(RDziesiatki) & " "
            End If
        Else
            ' A zero second decimal leaves slot 1 empty, so the unit word goes on the tens: .20
            ' gives "dwadzieścia groszy".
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

        ' A one-digit whole part ends here. For 0.00 only the decimal words remain, since
        ' SerialSlownie(0) is empty.
        If 5 = c Then GoTo Koniec

        RTysiace = Val(RTysiace)
        ' A tens digit of 1 puts the teen word plus the plural unit in the units slot: 15 gives
        ' "piętnaście złotych".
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
            ' A round tens value puts the unit on the tens slot because the units slot is empty:
            ' 20 gives "dwadzieścia złotych".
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
            ' With both units and tens zero, slot 4 carries the unit alone: 300 gives "trzysta
            ' złotych".
            If RJednosci = 0 And RTysiace = 0 Then
                maslownie(4) = "złotych "
            End If

        End If
        maslownie(5) = setkislownie(RSetki)

        If 7 = c Then GoTo Koniec

        A2 = Val(A2)
        ' nascieslownie already holds the right thousand form for 1 to 9, so 2000 gives "dwa
        ' tysiące ".
        maslownie(6) = nascieslownie(A2)


        ' The same plural rule applies to thousands. The 7 characters cut are "tysiąc ", so 21000
        ' gives "dwadzieścia jeden tysięcy".
        If A2 = 1 And Val(C2 & B2) > 0 Then
            maslownie(6) = Strings.Left(maslownie(6), Len(maslownie(6)) - 7) & "tysięcy "

        End If

        If 8 = c Then GoTo Koniec

        B2 = Val(B2)
        ' A ten-thousands digit of 1 merges with the thousands into a teen, so 15000 gives
        ' "piętnaście tysięcy ". A round tens of thousands puts "tysięcy" on slot 7, so 20000
        ' gives "dwadzieścia tysięcy ".
        If B2 = 1 Then
            maslownie(6) = tysiacslownie(A2) & "tysięcy "
        Else

            maslownie(7) = ogonslownie(B2)

        End If

        If A2 = 0 AndAlso B2 > 1 Then
            maslownie(7) = ogonslownie(B2) & "tysięcy "
        End If

        If 9 = c Then GoTo Koniec
        C2 = Val(C2)
        ' With only hundreds of thousands present, slot 7 supplies the word: 300000 gives "trzysta
        ' tysięcy ".
        If B2 = 0 And A2 = 0 And C2 <> 0 Then
            maslownie(7) = "tysięcy "
        End If

        maslownie(8) = setkislownie(C2)

        If 10 = c Then GoTo Koniec
        D2 = Val(D2)
        maslownie(9) = millionslownie(D2)

        If 11 = c Then GoTo Koniec
        RMiliony = Val(RMiliony)
        ' Millions follow the same pattern. A ten-millions digit of 1 gives a teen plus
        ' "milionów", and a round tens of millions puts "milionów" on slot 10.
        If RMiliony = 1 Then
            maslownie(9) = tysiacslownie(D2) & "milionów "
        Else

            maslownie(10) = ogonslownie(RMiliony)
        End If

        If D2 = 0 Then
            maslownie(10) = ogonslownie(RMiliony) & "milionów "

        End If

Koniec:
        ' Slots join from the highest place down, and the whole-number words already carry their
        ' unit. For example, 1234.20 in złoty reads "jeden tysiąc dwieście trzydzieści cztery
        ' złote dwadzieścia groszy".
        Return maslownie(10) & maslownie(9) & maslownie(8) & maslownie(7) & maslownie(6) & maslownie(5) & maslownie(4) & maslownie(3) & maslownie(2) & maslownie(1)

    End Function


    ''' <summary>
    ''' Prints the previews Podglad_W prepared. With BezOryginal, Report1 goes out iloscKopii + 1
    ''' times, so 2 extra copies give 3 identical prints. Otherwise Report1 prints once and Report2
    ''' prints iloscKopii times. Errors are shown in full in a message box.
    ''' </summary>
    Private Sub Wydruk()
        Try
            If mDanePodstawowe.BezOryginal Then
                Report1.PrintSettings.Copies = iloscKopii + 1
                PreviewControl1.Print()
            Else
                Report1.PrintSettings.Copies = 1
                PreviewControl1.Print()
            End If
            If iloscKopii > 0 And Not (mDanePodstawowe.BezOryginal) Then
                Report2.PrintSettings.Copies = iloscKopii
                PreviewControl2.Print()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' The button prints the previews already prepared, without calling Podglad_W again.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Wydruk()
    End Sub
    ''' <summary>
    ''' F12 and Ctrl+P print the prepared previews; F9 calls zapiszPDF.
    ''' </summary>
    Private Sub wydrukDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F12 'F12
                Wydruk()

            Case Keys.F9
                zapiszPDF()
        End Select

        If e.KeyCode = Keys.P And e.Modifiers = Keys.Control Then
            Wydruk()
        End If
    End Sub


#End Region

End Class
