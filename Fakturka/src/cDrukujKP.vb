' Prints and previews one stored payment document: a table of payment rows, their total, the
' amount in Polish words and signature lines. The constructor loads the company, the document and
' its rows through objects bound to cBaza. Each public entry point builds a fresh PrintDocument,
' restores printer, paper, orientation and margins from mDanePodstawowe.mParametry, shows the
' setup dialogs, saves the chosen settings, then prints or opens a preview. The framework then
' calls BeginPrint to create the fonts, PrintPage once per page to lay it out, and EndPrint to
' dispose the fonts. The drawing helpers share page state through fields (ee, currentLine,
' currentY, bodyR), so they can only run inside PrintPage.
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports ADODB
Public Class cDrukujKP
    Dim Glo As frmGlo
    Private mBaza As cBaza
    Private mTyp As Long 'wykorzystywane gdy drukuje kila dok'ów
    Private Id As Long 'aktualnie drukowany dokument
    ''' <summary>
    ''' Page number within the current pass, where a pass is the original or one copy. PrintPage
    ''' draws the logo, title, copy mark, date, seller and buyer only when this is 1, and resets it
    ''' to 0 when it starts a copy.
    ''' </summary>
    Private _currentPageK As Long
    Private Dok As cDok
    Private Poz As cPozycja
    Private Firma As cFirma

    ''' <summary>
    ''' Running number shown in the LP column. PrintPage resets it on the first page of each pass,
    ''' so every copy numbers its rows from 1 and continuation pages carry on from the previous
    ''' page.
    ''' </summary>
    Private Lp As Long = 0
    Private _Podpis As Boolean
    Private _Razem As Boolean
    Private _WtymVat As Boolean
    ''' <summary>
    ''' Selects the mark shown in the header and in the copy box: 1 ORYGINAŁ, 2 KOPIA, 3
    ''' ORYGINAŁ/KOPIA/DUPLIKAT, 4 DUPLIKAT with today's date. Each entry point sets it, and
    ''' PrintPage switches it to 2 when it appends a copy.
    ''' </summary>
    Private _Oryginal As Long
    Private _Przesuniecie As Long
    Private pageSetup As PageSetupDialog
    ''' <summary>
    ''' Event args of the page being drawn, stored at the top of PrintPage. Every drawing helper
    ''' reaches the page's Graphics through this field, so calling any helper outside PrintPage
    ''' fails on a stale or empty value.
    ''' </summary>
    Private ee As System.Drawing.Printing.PrintPageEventArgs
    ''' <summary>
    ''' Rebuilt by every entry point; WithEvents wires the new instance to the BeginPrint, PrintPage
    ''' and EndPrint handlers below.
    ''' </summary>
    Private WithEvents _PDoc As PrintDocument
    Private WithEvents previewDialog As PrintPreviewDialog
    Private pd As PrintDialog
    Private leftMargin As Decimal = 0
    Private rightMargin As Decimal = 0
    Private topMargin As Decimal = 0
    Private bottomMargin As Decimal = 0
    Private pageHeight As Decimal = 0
    Private pageWidth As Decimal = 0
    ''' <summary>
    ''' Body line counter measured from topMargin in body-font lines; getCurrentY turns it into a Y
    ''' coordinate. PrintPage compares it with linesPerPage to decide page breaks.
    ''' </summary>
    Private currentLine As Long
    Private currentY As Decimal
    ''' <summary>
    ''' Page number printed in the header and footer. BeginPrint resets it for each job, and it
    ''' keeps counting through appended copies, so a one-page original with two copies shows pages
    ''' 1, 2 and 3.
    ''' </summary>
    Private _currentPage As Long = 0
    Private _headerFont As Font
    Private _bodyFont As Font
    Private _defaultBrush As Brush = Brushes.Black
    ''' <summary>
    ''' Fill for the table heading cells. The constructor picks white when mDanePodstawowe.Szary is
    ''' set and light gray otherwise; drawRect uses it only when asked to fill.
    ''' </summary>
    Private _tabelkaBrush
    Private _defaultPen As Pen = New Pen(Brushes.Black, 0.5F)
    Private _bodySmallFont As Font
    Private _tabelkaFont As Font
    Private _SmallFont As Font
    Private bodyFontHeight As Decimal
    ''' <summary>
    ''' Number of body lines that fit above the footer, computed on every page in PrintPage.
    ''' </summary>
    Private linesPerPage As Long
    ''' <summary>
    ''' True while drawing for the preview window. PrintPage then never appends copies, even when
    ''' the preview's Enter key prints.
    ''' </summary>
    Private _podglad As Boolean
    ''' <summary>
    ''' Copies already appended in the current job; each entry point resets it to 0.
    ''' </summary>
    Private _iloscKopii As Long


    Private headerHeight As Decimal
    Private footerHeight As Decimal
    ''' <summary>
    ''' Number of copies to append after an original on paper, read once from the "kopii" parameter
    ''' in the constructor.
    ''' </summary>
    Private iloscKopii As Long
    ''' <summary>
    ''' Header band at the top of the margin area. bodyR starts below it and ReportFooterR sits at
    ''' the bottom margin; all three are rebuilt on each page from that page's margins.
    ''' </summary>
    Private ReportheaderR As RectangleF
    Private bodyR As RectangleF
    Private ReportFooterR As RectangleF

    ''' <summary>
    ''' Loads everything the pages need before any print call: the company record, the document
    ''' found by the given id, and that document's rows with the row cursor rewound to the start.
    ''' </summary>
    Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object)
        Glo = gl
        mBaza = baza
        ' How many copies follow an original on paper. PrintPage compares _iloscKopii against this
        ' value.
        iloscKopii = mDanePodstawowe.mParametry.CzyJest("kopii", 0)
        If mDanePodstawowe.Szary Then
            _tabelkaBrush = System.Drawing.Brushes.White
        Else
            _tabelkaBrush = System.Drawing.Brushes.LightGray
        End If
        id = id
        Dok = New cDok(mBaza)
        Poz = New cPozycja(mBaza)
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        Dok.CzyJest(id)
        ' Rows are filtered by the loaded document's own Id, so the row set matches whatever
        ' document CzyJest found.
        Poz.NrDok = Dok.Id
        Poz.CzyJest()
        ' Rewinds the row cursor; PrintPage rewinds it again on the first page of each pass.
        Poz.Poczatek()
    End Sub
    ''' <summary>
    ''' Prints the original. When iloscKopii is above 0, PrintPage appends that many copies marked
    ''' KOPIA. The setup steps here are repeated in the other entry points, which differ only in the
    ''' _Oryginal code and in preview handling.
    ''' </summary>
    Public Sub Drukuj()
        Try
            ' Releases objects left from an earlier call. On the first call the fields are
            ' Nothing, and the empty Catch blocks swallow the resulting error.
            Try
                _PDoc.Dispose()
            Catch : End Try
            Try
                previewDialog.Dispose()
            Catch : End Try

            Try
                pd.Dispose()
            Catch
            End Try

            _PDoc = New PrintDocument()

            ' An empty saved name keeps the system default printer. The outer Catch clears this
            ' parameter, so after a failed print the next attempt starts from the default printer
            ' again.
            If mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0)
            End If
            ' The saved parameter is converted implicitly to Boolean; it holds whatever Landscape
            ' value was saved by a previous run.
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokkplandscape", 0)
            ' A saved Kind of 0 means no paper was stored. Otherwise the first matching size of
            ' the chosen printer is used; if none matches, the printer's default paper stays.
            If mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) <> 0 Then
                For Each ps As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            pageSetup = New PageSetupDialog()
            pageSetup.Document = _PDoc
            ' Margins are read back one by one. An empty or unconvertible value falls back to 100,
            ' which is one inch in the hundredths-of-an-inch units that Margins uses.
            Dim pm As New Margins
            Dim wartosc As String
            wartosc = mDanePodstawowe.mParametry.CzyJest("lewymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Left = wartosc
                Else
                    pm.Left = 100
                End If
            Catch
                pm.Left = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("prawymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Right = wartosc
                Else
                    pm.Right = 100
                End If
            Catch
                pm.Right = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("goramargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Top = wartosc
                Else
                    pm.Top = 100
                End If
            Catch
                pm.Top = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("dolmargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Bottom = wartosc
                Else
                    pm.Bottom = 100
                End If
            Catch
                pm.Bottom = 100
            End Try
            ' The page setup dialog below opens with these margins, and the user's edits are
            ' written back into DefaultPageSettings.
            _PDoc.DefaultPageSettings.Margins = pm
            ' When printer choice is enabled, the printer dialog runs first and Cancel aborts the
            ' whole call. The page setup dialog then hides its own printer button, so the printer
            ' cannot be changed twice.
            If mDanePodstawowe.WyborDrukarki Then
                Dim pds As New PrintDialog
                pds.Document = _PDoc
                pds.AllowPrintToFile = False
                Dim result As DialogResult = pds.ShowDialog
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            ' Cancel here also aborts before any setting is saved, so the stored parameters change
            ' only when the user confirms.
            Dim dr As DialogResult = pageSetup.ShowDialog()
            If dr = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            ' Each margin is saved as itself divided by 3.94, rounded to a whole number and
            ' multiplied by 10. For example, 100 is saved as CLng(25.38) × 10 = 250, and the next
            ' call loads 250 into Margins.
            pm = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargindkp", CLng(pm.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargindkp", CLng(pm.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargindkp", CLng(pm.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargindkp", CLng(pm.Bottom / 3.94) * 10, 0)
            ' The printer, orientation and paper kind are stored so the next call and the preview
            ' start from the same setup.
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", _PDoc.PrinterSettings.PrinterName, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkplandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkpPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            ' Starts the job as an original with no copies yet and not in preview. These three
            ' fields drive the copy loop at the end of PrintPage.
            _Oryginal = 1
            _iloscKopii = 0
            _podglad = False
            ' Print raises BeginPrint, then one PrintPage per page, then EndPrint.
            If dr = Windows.Forms.DialogResult.OK Then
                _PDoc.Print()
            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", "", 0)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as Drukuj, but marks every page KOPIA. Because _Oryginal starts at 2 and
    ''' _iloscKopii at 0, PrintPage appends no further copies.
    ''' </summary>
    Public Sub DrukujKopie()
        Try
            Try
                _PDoc.Dispose()
            Catch : End Try
            Try
                previewDialog.Dispose()
            Catch : End Try

            Try
                pd.Dispose()
            Catch
            End Try

            _PDoc = New PrintDocument()

            If mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokkplandscape", 0)
            If mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) <> 0 Then
                For Each ps As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            pageSetup = New PageSetupDialog()
            pageSetup.Document = _PDoc
            Dim pm As New Margins
            Dim wartosc As String
            wartosc = mDanePodstawowe.mParametry.CzyJest("lewymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Left = wartosc
                Else
                    pm.Left = 100
                End If
            Catch
                pm.Left = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("prawymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Right = wartosc
                Else
                    pm.Right = 100
                End If
            Catch
                pm.Right = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("goramargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Top = wartosc
                Else
                    pm.Top = 100
                End If
            Catch
                pm.Top = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("dolmargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Bottom = wartosc
                Else
                    pm.Bottom = 100
                End If
            Catch
                pm.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = pm
            If mDanePodstawowe.WyborDrukarki Then
                Dim pds As New PrintDialog
                pds.Document = _PDoc
                pds.AllowPrintToFile = False
                Dim result As DialogResult = pds.ShowDialog
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim dr As DialogResult = pageSetup.ShowDialog()
            If dr = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            pm = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargindkp", CLng(pm.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargindkp", CLng(pm.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargindkp", CLng(pm.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargindkp", CLng(pm.Bottom / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", _PDoc.PrinterSettings.PrinterName, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkplandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkpPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            ' Code 2 shows KOPIA in the header and copy box. It also blocks the copy loop, which
            ' needs _Oryginal = 1 or copies already started.
            _Oryginal = 2
            _iloscKopii = 0
            _podglad = False
            If dr = Windows.Forms.DialogResult.OK Then
                _PDoc.Print()
            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", "", 0)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as Drukuj with the duplicate mark, which appends today's date in the header and
    ''' copy box.
    ''' </summary>
    Public Sub DrukujDuplikat()
        Try
            Try
                _PDoc.Dispose()
            Catch : End Try
            Try
                previewDialog.Dispose()
            Catch : End Try

            Try
                pd.Dispose()
            Catch
            End Try

            _PDoc = New PrintDocument()

            If mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokkplandscape", 0)
            If mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) <> 0 Then
                For Each ps As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            pageSetup = New PageSetupDialog()
            pageSetup.Document = _PDoc
            Dim pm As New Margins
            Dim wartosc As String
            wartosc = mDanePodstawowe.mParametry.CzyJest("lewymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Left = wartosc
                Else
                    pm.Left = 100
                End If
            Catch
                pm.Left = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("prawymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Right = wartosc
                Else
                    pm.Right = 100
                End If
            Catch
                pm.Right = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("goramargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Top = wartosc
                Else
                    pm.Top = 100
                End If
            Catch
                pm.Top = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("dolmargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Bottom = wartosc
                Else
                    pm.Bottom = 100
                End If
            Catch
                pm.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = pm
            If mDanePodstawowe.WyborDrukarki Then
                Dim pds As New PrintDialog
                pds.Document = _PDoc
                pds.AllowPrintToFile = False
                Dim result As DialogResult = pds.ShowDialog
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim dr As DialogResult = pageSetup.ShowDialog()
            If dr = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            pm = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargindkp", CLng(pm.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargindkp", CLng(pm.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargindkp", CLng(pm.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargindkp", CLng(pm.Bottom / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", _PDoc.PrinterSettings.PrinterName, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkplandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkpPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            ' Code 4 selects the DUPLIKAT text; as with code 2, no copies are appended.
            _Oryginal = 4
            _iloscKopii = 0
            _podglad = False
            If dr = Windows.Forms.DialogResult.OK Then
                _PDoc.Print()
            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", "", 0)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as Drukuj, but prints a single pass carrying the combined ORYGINAŁ/KOPIA/DUPLIKAT
    ''' mark.
    ''' </summary>
    Public Sub DrukujOryginalKopie()
        Try
            Try
                _PDoc.Dispose()
            Catch : End Try
            Try
                previewDialog.Dispose()
            Catch : End Try

            Try
                pd.Dispose()
            Catch
            End Try

            _PDoc = New PrintDocument()

            If mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokkplandscape", 0)
            If mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) <> 0 Then
                For Each ps As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            pageSetup = New PageSetupDialog()
            pageSetup.Document = _PDoc
            Dim pm As New Margins
            Dim wartosc As String
            wartosc = mDanePodstawowe.mParametry.CzyJest("lewymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Left = wartosc
                Else
                    pm.Left = 100
                End If
            Catch
                pm.Left = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("prawymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Right = wartosc
                Else
                    pm.Right = 100
                End If
            Catch
                pm.Right = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("goramargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Top = wartosc
                Else
                    pm.Top = 100
                End If
            Catch
                pm.Top = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("dolmargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Bottom = wartosc
                Else
                    pm.Bottom = 100
                End If
            Catch
                pm.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = pm
            If mDanePodstawowe.WyborDrukarki Then
                Dim pds As New PrintDialog
                pds.Document = _PDoc
                pds.AllowPrintToFile = False
                Dim result As DialogResult = pds.ShowDialog
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim dr As DialogResult = pageSetup.ShowDialog()
            If dr = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            pm = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargindkp", CLng(pm.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargindkp", CLng(pm.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargindkp", CLng(pm.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargindkp", CLng(pm.Bottom / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", _PDoc.PrinterSettings.PrinterName, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkplandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkpPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            ' Code 3 prints the combined mark; the copy loop stays off because _Oryginal is not 1
            ' and no copies have started.
            _Oryginal = 3
            _iloscKopii = 0
            _podglad = False
            If dr = Windows.Forms.DialogResult.OK Then
                _PDoc.Print()
            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", "", 0)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the original in a non-modal preview window inside the main MDI form, using the same
    ''' printer, paper and margin setup as printing. No copies are appended in preview.
    ''' </summary>
    Public Sub Podglad()
        Try
            _Oryginal = 1
            ' Setting preview mode before anything else means an exception later in this method
            ' still leaves the copy loop disabled.
            _podglad = True
            _iloscKopii = 0
            Try
                _PDoc.Dispose()
            Catch
            End Try
            Try
                previewDialog.Dispose()
            Catch
            End Try
            Try
                pd.Dispose()
            Catch
            End Try
            ' Unlike the print methods, the previous page setup dialog is disposed too before a
            ' new one is built.
            Try
                pageSetup.Dispose()
            Catch
            End Try
            _PDoc = New PrintDocument()
            If mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokkplandscape", 0)
            If mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) <> 0 Then
                For Each ps As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If

            ' A new preview dialog per call; its WithEvents field connects Closed and KeyPress to
            ' the handlers at the end of the class.
            previewDialog = New PrintPreviewDialog()
            pageSetup = New PageSetupDialog()
            pageSetup.Document = _PDoc
            Dim pm As New Margins
            Dim wartosc As String
            wartosc = mDanePodstawowe.mParametry.CzyJest("lewymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Left = wartosc
                Else
                    pm.Left = 100
                End If
            Catch
                pm.Left = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("prawymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Right = wartosc
                Else
                    pm.Right = 100
                End If
            Catch
                pm.Right = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("goramargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Top = wartosc
                Else
                    pm.Top = 100
                End If
            Catch
                pm.Top = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("dolmargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Bottom = wartosc
                Else
                    pm.Bottom = 100
                End If
            Catch
                pm.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = pm

            If mDanePodstawowe.WyborDrukarki Then
                Dim pds As New PrintDialog
                pds.Document = _PDoc
                pds.AllowPrintToFile = False
                Dim result As DialogResult = pds.ShowDialog
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim dr As DialogResult = pageSetup.ShowDialog()
            If dr = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            pm = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargindkp", CLng(pm.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargindkp", CLng(pm.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargindkp", CLng(pm.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargindkp", CLng(pm.Bottom / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", _PDoc.PrinterSettings.PrinterName, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkplandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkpPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            ' The preview renders pages by running BeginPrint, PrintPage and EndPrint, so the
            ' flags must already be set when Document is assigned and the window is shown.
            _podglad = True
            previewDialog.Document = _PDoc
            ' Zoom 1 shows the page at full size.
            previewDialog.PrintPreviewControl.Zoom = 1
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            ' Shows the preview as a child of the application's main MDI window.
            previewDialog.MdiParent = mDanePodstawowe._MDI
            ' Restores the window size and position that previewDialog_Closed saved last time.
            With previewDialog
                .Height = mDanePodstawowe.mParametry.CzyJest("heightdrukkp", 0)
                .Width = mDanePodstawowe.mParametry.CzyJest("widthdrukkp", 0)
                .Left = mDanePodstawowe.mParametry.CzyJest("leftdrukkp", 0)
                .Top = mDanePodstawowe.mParametry.CzyJest("topdrukkp", 0)
                ' A missing or tiny saved size (width at most 200, height at most 50), such as 0
                ' on the first run, is replaced by a default of 686 by 456.
                If .Width <= 200 Then .Width = 686
                If .Height <= 50 Then .Height = 456
            End With
            ' Lets the form receive key presses before its controls, so previewDialog_KeyPress can
            ' close the preview on Escape and print on Enter.
            previewDialog.KeyPreview = True
            previewDialog.Show()
        Catch ex As Exception
            MsgBox(ex.Message())
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", "", 0)
        End Try
    End Sub
    ''' <summary>
    ''' Preview counterpart of DrukujOryginalKopie: the same window setup as Podglad, but with the
    ''' combined mark.
    ''' </summary>
    Public Sub PodgladOryginalKopie()
        Try
            ' Code 3, with _podglad set, means a single pass without copies.
            _Oryginal = 3
            _podglad = True
            _iloscKopii = 0
            Try
                _PDoc.Dispose()
            Catch
            End Try
            Try
                previewDialog.Dispose()
            Catch
            End Try
            Try
                pd.Dispose()
            Catch
            End Try
            Try
                pageSetup.Dispose()
            Catch
            End Try
            _PDoc = New PrintDocument()
            If mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokkp", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokkplandscape", 0)
            If mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) <> 0 Then
                For Each ps As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokkpPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog()
            pageSetup = New PageSetupDialog()
            pageSetup.Document = _PDoc
            Dim pm As New Margins
            Dim wartosc As String
            wartosc = mDanePodstawowe.mParametry.CzyJest("lewymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Left = wartosc
                Else
                    pm.Left = 100
                End If
            Catch
                pm.Left = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("prawymargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Right = wartosc
                Else
                    pm.Right = 100
                End If
            Catch
                pm.Right = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("goramargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Top = wartosc
                Else
                    pm.Top = 100
                End If
            Catch
                pm.Top = 100
            End Try
            wartosc = mDanePodstawowe.mParametry.CzyJest("dolmargindkp", 0)
            Try
                If wartosc <> "" Then
                    pm.Bottom = wartosc
                Else
                    pm.Bottom = 100
                End If
            Catch
                pm.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = pm
            If mDanePodstawowe.WyborDrukarki Then
                Dim pds As New PrintDialog
                pds.Document = _PDoc
                pds.AllowPrintToFile = False
                Dim result As DialogResult = pds.ShowDialog
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim dr As DialogResult = pageSetup.ShowDialog()
            If dr = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            pm = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargindkp", CLng(pm.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargindkp", CLng(pm.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargindkp", CLng(pm.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargindkp", CLng(pm.Bottom / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", _PDoc.PrinterSettings.PrinterName, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkplandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokkpPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            _podglad = True
            previewDialog.Document = _PDoc
            previewDialog.PrintPreviewControl.Zoom = 1
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            previewDialog.MdiParent = mDanePodstawowe._MDI
            With previewDialog
                .Height = mDanePodstawowe.mParametry.CzyJest("heightdrukkp", 0)
                .Width = mDanePodstawowe.mParametry.CzyJest("widthdrukkp", 0)
                .Left = mDanePodstawowe.mParametry.CzyJest("leftdrukkp", 0)
                .Top = mDanePodstawowe.mParametry.CzyJest("topdrukkp", 0)
                If .Width <= 200 Then .Width = 686
                If .Height <= 50 Then .Height = 456
            End With
            previewDialog.KeyPreview = True
            previewDialog.Show()
        Catch ex As Exception
            MsgBox(ex.Message())
            mDanePodstawowe.mParametry.Zapisz("drukdokkp", "", 0)
        End Try
    End Sub
    ''' <summary>
    ''' Draws the heading row of the table as three filled, centred cells at the current line, one
    ''' and a half body lines tall: number, payment description, amount.
    ''' </summary>
    Private Sub Tabelka()
        Dim x2 As Decimal = 0
        Dim y2 As Decimal = 0

        Dim w, h As Long
        Dim fh2 As Long
        ' Stored in a Long, so the height is rounded; for example, a 15-unit line gives 22.5,
        ' which rounds to 22.
        fh2 = bodyFontHeight * 1.5


        ' The description column takes all width left after the number and amount columns. For
        ' example, pageWidth 650 with szLp 30 and szWartosc 100 leaves 520. Pozycje uses the same
        ' formula, so rows line up under the heading.
        Dim x6 As Decimal = pageWidth - mDanePodstawowe.szLp - mDanePodstawowe.szWartosc

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        w = mDanePodstawowe.szLp
        Ramka("LP", _tabelkaFont, bodyR.Left + x2, currentY, w, fh2, 0, True)

        x2 += w
        w = x6
        Ramka("Treść wpłaty", _tabelkaFont, bodyR.Left + x2, currentY, w, fh2, 0, True)

        x2 += w
        w = mDanePodstawowe.szWartosc
        Ramka("Kwota", _tabelkaFont, bodyR.Left + x2, currentY, w, fh2, 0, True)

        x2 += w

    End Sub
    ''' <summary>
    ''' Draws one payment row: number, description and amount, bordered and left, left and right
    ''' aligned. It also advances currentLine by the extra lines a long description needs; the
    ''' caller adds the row's first line.
    ''' </summary>
    Private Sub Pozycje(ByVal i As Long)
        Dim x2 As Decimal = 0
        Dim y2 As Decimal = 0

        Dim w, h As Long
        Dim fh2 As Decimal
        fh2 = bodyFontHeight


        Dim x6 As Decimal = pageWidth - mDanePodstawowe.szLp - mDanePodstawowe.szWartosc

        Dim dzi As Boolean = False
        Dim wMax
        Dim wh As Decimal
        Try
            ' Height of the description when wrapped to the description column width; later it
            ' becomes the row height. The Try leaves the values unset if measuring fails.
            wh = ee.Graphics.MeasureString(Poz.Nazwa, _tabelkaFont, x6).Height
            ' Unwrapped width of the description. When it exceeds the column, the row is treated
            ' as wrapping, and this width is used below to count extra lines.
            If ee.Graphics.MeasureString(Poz.Nazwa, _tabelkaFont).Width > x6 Then
                wMax = ee.Graphics.MeasureString(Poz.Nazwa, _tabelkaFont).Width
                dzi = True
            Else
                wMax = 0
            End If

        Catch
        End Try
        Try
            ' The amount may also wrap in its narrow column; the row takes whichever of the two
            ' wrapped heights is taller.
            If CSng(wh) < ee.Graphics.MeasureString(Format(Poz.Netto, "##,##0.00"), _tabelkaFont, mDanePodstawowe.szWartosc).Height Then
                wh = ee.Graphics.MeasureString(Format(Poz.Netto, "##,##0.00"), _tabelkaFont, mDanePodstawowe.szWartosc).Height
            End If
            ' An amount wider than its column also marks the row as wrapping, which costs one
            ' extra line when the description itself fits.
            If ee.Graphics.MeasureString(Format(Poz.Netto, "##,##0.00"), _tabelkaFont).Width > mDanePodstawowe.szWartosc Then
                dzi = True
            End If
        Catch
        End Try

        If dzi Then
            If wMax > 0 Then
                fh2 = bodyFontHeight * (CLng((wMax / x6 + 0.51)))
            Else
                fh2 = bodyFontHeight * 2
            End If
        End If
        ' Row height is the taller measured height rounded up to whole body lines. For example, a
        ' body line of 15 and a measured height of 28 give Ceiling(1.87) × 15 = 30.
        fh2 = (Math.Ceiling(wh / bodyFontHeight)) * bodyFontHeight

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        w = mDanePodstawowe.szLp
        ' The row number is left aligned in a cell as tall as the row, with no fill.
        Ramka(i, _tabelkaFont, bodyR.Left + x2, currentY, w, fh2, -1, False)

        x2 += w
        w = x6
        Ramka(Poz.Nazwa, _tabelkaFont, bodyR.Left + x2, currentY, w, fh2, -1, False)

        x2 += w
        w = mDanePodstawowe.szWartosc
        ' Amount formatted with grouping and two decimals, so 1234.5 prints as 1,234.50 with the
        ' culture's separators, right aligned.
        Ramka(Format(Poz.Netto, "##,##0.00"), _tabelkaFont, bodyR.Left + x2, currentY, w, fh2, 1, False)

        x2 += w

        ' Extra lines come from the unwrapped width divided by the column width, plus 0.51 and
        ' rounded, minus one. For example, 900 over 400 gives 2.25 + 0.51 = 2.76, which rounds to
        ' 3, so currentLine moves 2 more. A wrapping amount with a fitting description adds 1.
        If dzi Then
            If wMax > 0 Then
                currentLine += ((CLng((wMax / x6 + 0.51)) - 1))
            Else
                currentLine += 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws the total row under the table: a filled "Razem" label cell and the document's gross
    ''' amount, both in the last two amount-wide columns.
    ''' </summary>
    Private Sub WtymVat()
        Dim x2 As Decimal = 0
        Dim y2 As Decimal = 0

        Dim w, h As Decimal
        Dim fh2 As Decimal = bodyFontHeight
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        ' Start of the label cell. For example, pageWidth 650 and szWartosc 100 put "Razem" at 450
        ' and the total at 550, which aligns the total under the amount column.
        Dim x6 As Decimal = pageWidth - (mDanePodstawowe.szWartosc * 2)


        Dim _f As System.Drawing.Font
        Try
            _f = New Font("Arial", 10, FontStyle.Bold)
        Catch
            _f = New Font("New Currier", 10, FontStyle.Bold)
        End Try

        Dim re As RectangleF = New RectangleF((bodyR.Left + x2) + 1, CSng(currentY), w - 2, fh2)

        w = x6
        x2 = w

        w = mDanePodstawowe.szWartosc
        Ramka("Razem", _tabelkaFont, bodyR.Left + x2, currentY, w, fh2, 0, True)

        x2 += w
        w = mDanePodstawowe.szWartosc
        ' Right aligned, unfilled, and in the same number format as the rows.
        Ramka(Format(Dok.Brutto, "##,##0.00"), _tabelkaFont, bodyR.Left + x2, currentY, w, fh2, 1)

        x2 += w

    End Sub
    ''' <summary>
    ''' Prints "Słownie:" and, 60 units to its right, the gross amount in Polish words, wrapped into
    ''' a box two body lines tall. It then advances two lines.
    ''' </summary>
    Private Sub Razem()
        Dim fh2 As Decimal = bodyFontHeight
        currentLine += 1
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        Dim x6 As Decimal = pageWidth


        Dim _f As System.Drawing.Font
        Try
            _f = New Font("Arial", 10)
        Catch
            _f = New Font("New Currier", 10)
        End Try
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ' The label is drawn at the start of the body; the wording box starts 60 units further
        ' right and reaches the right edge of the page width.
        ee.Graphics.DrawString("Słownie:", _bodySmallFont, _defaultBrush, bodyR.Left, CSng(currentY))
        Dim r As New System.Drawing.RectangleF(bodyR.Left + 60, CSng(currentY), CSng(pageWidth) - bodyR.Left - 60, CSng((bodyFontHeight * 2)))
        LeftText(ee.Graphics, Slownie(Dok.Brutto), _f, _defaultBrush, r)

        currentLine += 2

    End Sub
    ''' <summary>
    ''' Turns an amount into Polish words for złote and grosze. Each digit is read from a fixed
    ''' position in a padded string, a word is chosen for it, and the words are placed into ten
    ''' slots that are joined from millions down to grosze. Amounts up to 99 999 999.99 fit the
    ''' layout.
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal) As String
        Dim jednos_zl(10), units_gr(10), dziesietne_gr(10), dziesiatki_gr(10) As String
        Dim tmp
        Dim units_zl(10), dziesietne_zl(10), setki_zl(10), tys(10), mil(10) As String

        Dim zl As Decimal
        Dim is_minus As Boolean
        Dim d As Long
        Dim pos_zl
        Dim jGr, dGr, jZl, dZl, sZl, jTys, dTys, sTys, jMil, dMil As Long
        ' Negative amounts are worded by their absolute value.
        is_minus = False
        'Zabezpieczenie na "twarde zera"
        'Ponieważ istnieje niebezpieczeństwo, że jeżeli r zostanie określone
        'jako Single (bez rzutowania do Decimal), toliczba 0,56 na przykład
        'будет обозначаться не как 0,56 а как 0,560000001. Чтобы избежать
        'этого, форматируем число к виду с плавающей запятой (2 знака
        'после запятой, отделяется запятой), а затем обратно преобразуем
        'это в число типа Decimal.
        r = Format(r, "0.00")
        'Дальнейшая работа с числом
        If r < 0 Then
            is_minus = True
            r = -r
        End If
        'Инициализируем строки до пустого значения
        For d = 1 To 10
            jednos_zl(d) = ""
        Next d
        'Для грошей
        units_gr(0) = ""
        units_gr(1) = "jeden grosz"
        units_gr(2) = "dwa grosze"
        units_gr(3) = "trzy grosze"
        units_gr(4) = "cztery grosze"
        units_gr(5) = "pięć groszy"
        units_gr(6) = "sześć groszy"
        units_gr(7) = "siedem groszy"
        units_gr(8) = "osiem groszy"
        units_gr(9) = "dziewięć groszy"

        dziesietne_gr(0) = "dziesięć groszy"
        dziesietne_gr(1) = "jedenaście groszy"
        dziesietne_gr(2) = "dwanaście groszy"
        dziesietne_gr(3) = "trzynaście groszy"
        dziesietne_gr(4) = "czternaście groszy"
        dziesietne_gr(5) = "piętnaście groszy"
        dziesietne_gr(6) = "szesnaście groszy"
        dziesietne_gr(7) = "siedemnaście groszy"
        dziesietne_gr(8) = "osiemnaście groszy"
        dziesietne_gr(9) = "dziewiętnaście groszy"
        '(десятки)
        dziesiatki_gr(0) = "zero groszy"
        dziesiatki_gr(1) = ""
        dziesiatki_gr(2) = "dwadzieścia "
        dziesiatki_gr(3) = "trzydzieści "
        dziesiatki_gr(4) = "czterdzieści "
        dziesiatki_gr(5) = "pięćdziesiąt "
        dziesiatki_gr(6) = "sześćdziesiąt "
        dziesiatki_gr(7) = "siedemdziesiąt "
        dziesiatki_gr(8) = "osiemdziesiąt "
        dziesiatki_gr(9) = "dziewięćdziesiąt "
        'Dla złotych
        units_zl(0) = ""
        units_zl(1) = "jeden złoty "
        units_zl(2) = "dwa złote "
        units_zl(3) = "trzy złote "
        units_zl(4) = "cztery złote "
        units_zl(5) = "pięć złotych "
        units_zl(6) = "sześć złotych "
        units_zl(7) = "siedem złotych "
        units_zl(8) = "osiem złotych "
        units_zl(9) = "dziewięć złotych "

        dziesietne_zl(0) = "dziesięć "
        dziesietne_zl(1) = "jedenaście "
        dziesietne_zl(2) = "dwanaście "
        dziesietne_zl(3) = "trzynaście "
        dziesietne_zl(4) = "czternaście "
        dziesietne_zl(5) = "piętnaście "
        dziesietne_zl(6) = "szesnaście "
        dziesietne_zl(7) = "siedemnaście "
        dziesietne_zl(8) = "osiemnaście "
        dziesietne_zl(9) = "dziewiętnaście "

        setki_zl(0) = ""
        setki_zl(1) = "sto "
        setki_zl(2) = "dwieście "
        setki_zl(3) = "trzysta "
        setki_zl(4) = "czterysta "
        setki_zl(5) = "pięćset "
        setki_zl(6) = "sześćset "
        setki_zl(7) = "siedemset "
        setki_zl(8) = "osiemset "
        setki_zl(9) = "dziewięćset "

        tys(0) = ""
        tys(1) = "jeden tysiąc "
        tys(2) = "dwa tysiące "
        tys(3) = "trzy tysiące "
        tys(4) = "cztery tysiące "
        tys(5) = "pięć tysięcy "
        tys(6) = "sześć tysięcy "
        tys(7) = "siedem tysięcy "
        tys(8) = "osiem tysięcy "
        tys(9) = "dziewięć tysięcy "

        mil(0) = ""
        mil(1) = "jeden milion "
        mil(2) = "dwa miliony "
        mil(3) = "trzy miliony "
        mil(4) = "cztery miliony "
        mil(5) = "pięć milionów "
        mil(6) = "sześć milionów "
        mil(7) = "siedem milionów "
        mil(8) = "osiem milionów "
        mil(9) = "dziewięć milionów "

        ' Adding 100000000.0001 gives every amount the same digit layout. The offset puts a
        ' leading 1 before eight whole-number digits, and the extra .0001 forces two decimals even
        ' for whole amounts. For example, 5 becomes " 100000005.0001", with the leading space that
        ' Str gives positive numbers.
        tmp = Str(r + 100000000.0001)
        ' Keeping 13 characters cuts to the two grosze digits. For example, 1234.56 gives "
        ' 100001234.56": the space and the 1 at positions 1 and 2, whole digits at 3 to 10, the
        ' point at 11, and grosze at 12 and 13.
        tmp = Left(tmp, 13)
        ' Integer division leaves a whole number, and removing the offset gives the złote part. It
        ' is used only to count its digits.
        zl = Val(tmp) \ 1 - 100000000

        ' Digit count of the złote part plus four, where the leading space of Str counts as one.
        ' One digit gives 5, and each further digit adds one. The GoTo checks below use it to stop
        ' before the positions that hold only zero padding.
        pos_zl = Len(Str(zl)) + 3

        'Через функцию Mid получаем каждую из разрядов числа в переменные

        jGr = Mid(tmp, 13, 1) 'единицы грошей
        dGr = Mid(tmp, 12, 1) 'десятки грошей

        jZl = Mid(tmp, 10, 1) 'единицы złotych
        dZl = Mid(tmp, 9, 1) 'десятки złotych
        sZl = Mid(tmp, 8, 1) 'сотни złotych
        jTys = Mid(tmp, 7, 1) 'единицы тысяч
        dTys = Mid(tmp, 6, 1) 'десятка тысяч
        sTys = Mid(tmp, 5, 1) 'сотни тысяч
        jMil = Mid(tmp, 4, 1) 'единицы миллионов
        dMil = Mid(tmp, 3, 1) 'десятки миллионов

        'И определяем ГРОШИ
        'единицы
        jGr = Val(jGr)

        ' Slot 1 holds the grosze units, slot 2 the grosze tens. The slots continue upward: 3
        ' złote units, 4 złote tens, 5 hundreds, 6 to 8 thousands, 9 and 10 millions.
        jednos_zl(1) = units_gr(jGr)

        'десятки
        dGr = Val(dGr)
        ' A tens digit of 1 puts the teen word into slot 1, replacing the unit word: .15 reads
        ' "piętnaście groszy". For .00, slot 2 gets "zero groszy". For .30, the later check gives
        ' "trzydzieści groszy"; for .25, the result is "dwadzieścia pięć groszy".
        If dGr = 1 Then
            jednos_zl(1) = dziesietne_gr(jGr)
        ElseIf jGr = 0 Then
            jednos_zl(2) = dziesiatki_gr(dGr)
        ElseIf dGr <> 0 Then
            jednos_zl(2) = dziesiatki_gr(dGr)
        End If
        If jGr = 0 Then
            If dGr > 1 Then
                jednos_zl(2) = dziesiatki_gr(dGr) + "groszy"
            End If
        End If
        ' "jeden grosz" takes "y" after tens of 2 to 9, so 0.21 gives "dwadzieścia jeden groszy".
        If jGr = 1 And dGr > 1 Then jednos_zl(1) = jednos_zl(1) + "y"
        ' Below, dziesiatki_gr words the tens of złote, thousands and millions, where a zero digit
        ' gives no word: 101 reads "sto jeden złotych", not "sto zero groszyjeden złotych".
        dziesiatki_gr(0) = ""

        'И определяем ZŁOTE
        'единицы złotych
        jZl = Val(jZl)
        ' For example, 22 gives "dwa złote ", which the tens word completes to "dwadzieścia dwa
        ' złote ". Units of 0 give no word here; the currency word then comes from the tens or
        ' hundreds step.
        jednos_zl(3) = units_zl(jZl)
        ' For a whole amount above 1, e.g. 21, "jeden złoty " loses its last 6 characters ("złoty
        ' ") and becomes "jeden złotych ".
        If jZl = 1 And Int(r) > 1 Then
            jednos_zl(3) = Left(jednos_zl(3), Len(jednos_zl(3)) - 6) + "złotych "
        End If

        ' For a one-digit amount, the number is complete after the units and grosze, so the higher
        ' slots stay empty.
        If pos_zl = 5 Then GoTo Pantalyki
        'десятки złotych
        dZl = Val(dZl)

        ' For teens, slot 3 is replaced by the teen word plus "złotych " (for example, 14 reads
        ' "czternaście złotych "), and slot 4 stays empty.
        If dZl = 1 Then
            jednos_zl(3) = dziesietne_zl(jZl) + "złotych "
        Else
            jednos_zl(4) = dziesiatki_gr(dZl)
        End If
        ' Round tens have no unit word to carry the currency, so it is added here: 30 reads
        ' "trzydzieści złotych ".
        If jZl = 0 And dZl > 1 Then
            jednos_zl(4) = dziesiatki_gr(dZl) + "złotych "
        End If

        'сотни
        If pos_zl = 6 Then GoTo Pantalyki
        sZl = Val(sZl)
        ' With both lower digits zero, slot 4 carries the currency word alone. For example, 300
        ' reads "trzysta złotych ", and 1000 reads "jeden tysiąc złotych ".
        If jZl = 0 And dZl = 0 Then
            jednos_zl(4) = "złotych "
        End If
        jednos_zl(5) = setki_zl(sZl)

        'единицы тысяч
        If pos_zl = 7 Then GoTo Pantalyki
        jTys = Val(jTys)
        ' For example, 1234.56 ends at this slot, because pos_zl is 8. The slots give "jeden
        ' tysiąc dwieście trzydzieści cztery złote pięćdziesiąt sześć groszy".
        jednos_zl(6) = tys(jTys)
        ' Same trimming as for złote: "jeden tysiąc " minus 7 characters is "jeden ", so 21 000
        ' reads "dwadzieścia jeden tysięcy ".
        If jTys = 1 And Val(sTys & dTys) > 0 Then
            jednos_zl(6) = Left(jednos_zl(6), _
            Len(jednos_zl(6)) - 7) + "tysięcy "
        End If

        'десятки тысяч
        If pos_zl = 8 Then GoTo Pantalyki
        dTys = Val(dTys)
        ' The thousands follow the złote pattern: teens give the teen word plus "tysięcy ", and
        ' round tens get "tysięcy " added, so 40 000 reads "czterdzieści tysięcy ".
        If dTys = 1 Then
            jednos_zl(6) = dziesietne_zl(jTys) + "tysięcy "
        Else
            jednos_zl(7) = dziesiatki_gr(dTys)
        End If
        If jTys = 0 And dTys > 1 Then
            jednos_zl(7) = dziesiatki_gr(dTys) + "tysięcy "
        End If

        'сотни тысяч
        If pos_zl = 9 Then GoTo Pantalyki
        sTys = Val(sTys)
        ' Whole hundreds of thousands need the thousands word on its own: 300 000 reads "trzysta
        ' tysięcy ".
        If dTys = 0 And jTys = 0 And sTys <> 0 Then
            jednos_zl(7) = "tysięcy "
        End If
        jednos_zl(8) = setki_zl(sTys)

        'единицы миллионов
        If pos_zl = 10 Then GoTo Pantalyki
        jMil = Val(jMil)
        ' A single million digit uses the mil table, e.g. "dwa miliony " or "pięć milionów ".
        jednos_zl(9) = mil(jMil)

        'десятки миллионов
        If pos_zl = 11 Then GoTo Pantalyki
        dMil = Val(dMil)
        ' Ten to nineteen million use the teen word plus "milionów ". A zero units digit puts
        ' "milionów " after the tens word instead.
        If dMil = 1 Then
            jednos_zl(9) = dziesietne_zl(jMil) + "milionów "
        Else
            jednos_zl(10) = dziesiatki_gr(dMil)
        End If
        If jMil = 0 Then
            jednos_zl(10) = dziesiatki_gr(dMil) + "milionów "
        End If
Pantalyki:
        ' The slots are joined from highest to lowest. Each non-empty word already ends with its
        ' own space, except the grosze words, which end the text.
        Slownie = jednos_zl(10) + jednos_zl(9) + jednos_zl(8) + jednos_zl(7) + _
                  jednos_zl(6) + jednos_zl(5) + jednos_zl(4) + jednos_zl(3) + _
                  jednos_zl(2) + jednos_zl(1)

    End Function
    ''' <summary>
    ''' Adds a small-print note about unsigned documents four body lines tall across the page, two
    ''' lines below the signatures. Documents whose type is looked up by the short codes "KFV" or
    ''' "FKMP" get no note. PrintPage calls it only when mDanePodstawowe.VatBezPodpisu is set.
    ''' </summary>
    Private Sub BezPodpisu()
        currentLine += 2
        Dim fh As System.Drawing.Font
        Try
            fh = New Font("Arial", 7)
        Catch
            fh = New Font("New Currier", 7)
        End Try

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        Dim h As Long = bodyFontHeight * 4
        Dim cT As New cTypDok(mBaza)
        Dim funBez As Long
        Dim faktVatMarza As Long
        Dim ryc As String
        ' The type ids are looked up by short code on every call, then compared with the
        ' document's type.
        cT.Skrot = "KFV"
        cT.CzyJest()
        funBez = cT.Id
        cT.Skrot = "FKMP"
        cT.CzyJest()
        faktVatMarza = cT.Id

        ' For these two types, the branch is left empty and nothing is drawn.
        If Dok.Typ = funBez Or Dok.Typ = faktVatMarza Then

        Else
            ryc = "zgodnie z Rozporządzeniem Ministra Finansów z dnia 27-04-2004r. (Dz. U. Nr 97, Poz 971 z dnia 01-05-2004 Rozdz. 4 paragraf 12), dostosowującym polskie przepisy do regulacji VI Dyrektywy Unii Europejskiej, nie ma wymogu podpisywania faktur VAT zarówno przez sprzedawcę jak i nabywcę."
            Ramka2(ryc, fh, bodyR.Left + 10, currentY, pageWidth - 20, h, 0)
        End If
        Exit Sub

    End Sub
    ''' <summary>
    ''' Draws the signature area. The issuer's name goes on the right half; dotted lines with
    ''' captions go under both halves for the receiver of the amount and the issuer. A "paid" image
    ''' is added when the document is fully settled.
    ''' </summary>
    Private Sub Podpis()
        currentLine += 1
        currentLine += 1
        ' The image is drawn only when gross minus paid is exactly zero. It is placed two lines
        ' lower than the current line, lifted by 50 units, and starts 100 units left of the page
        ' centre.
        If Dok.Brutto - Dok.Zaplacono = 0 Then
            Dim im As Image = My.Resources.zaplacono
            currentY = getCurrentY(currentLine + 2, topMargin, bodyFontHeight)
            Dim Pip As New System.Drawing.Point(CInt(bodyR.Left + CSng(pageWidth / 2) - 100), CInt(currentY - 50))
            ee.Graphics.DrawImage(im, Pip)
        End If
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ' The issuer's name starts 100 units right of the page centre, matching the right dotted
        ' line below.
        ee.Graphics.DrawString(Dok.Wystawil, _bodyFont, _defaultBrush, bodyR.Left + CSng(pageWidth / 2) + 100, CSng(currentY))
        currentLine += 1
        currentLine += 1

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("....................................", _bodyFont, _defaultBrush, bodyR.Left + 100, CSng(currentY))
        ee.Graphics.DrawString("....................................", _bodyFont, _defaultBrush, bodyR.Left + CSng(pageWidth / 2) + 100, CSng(currentY))

        currentLine += 1

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("(kwotę powyższą otrzymałem)", _SmallFont, _defaultBrush, bodyR.Left + 110, CSng(currentY))
        ee.Graphics.DrawString("(wystawil)", _SmallFont, _defaultBrush, bodyR.Left + CSng(pageWidth / 2) + 120, CSng(currentY))
        ' Reserves two more lines when the unsigned-document note will follow, so the note starts
        ' below the captions.
        If mDanePodstawowe.VatBezPodpisu = 1 Then
            currentLine += 2
        End If
    End Sub

    ''' <summary>
    ''' Draws the page header: a rule under the header band, the page number on the right, and on
    ''' the left the document type name, number and sale date, followed by the mark chosen by
    ''' _Oryginal.
    ''' </summary>
    Private Sub Naglowek()
        'Print header.
        ee.Graphics.DrawLine(_defaultPen, ReportheaderR.Left, ReportheaderR.Bottom + 1, ReportheaderR.Right, ReportheaderR.Bottom + 1)
        RightText(ee.Graphics, "Strona " & _currentPage.ToString, _headerFont, _defaultBrush, ReportheaderR)
        Dim tpd As String
        Select Case _Oryginal
            Case 1
                tpd = "ORYGINAŁ"
            Case 2
                tpd = "KOPIA"
            Case 3
                tpd = "ORYGINAŁ/KOPIA/DUPLIKAT"
            Case 4
                ' The duplicate mark carries today's date, not a date stored with the document.
                tpd = "DUPLIKAT dnia:" & Now.Date
        End Select
        Dim t As cTypDok = New cTypDok(mBaza)
        t.CzyJest(Dok.Typ)
        LeftText(ee.Graphics, t.Nazwa & " Nr " & Dok.Nazwa & " z dnia " & Dok.Sprz & "          " & tpd, _headerFont, _defaultBrush, ReportheaderR)
    End Sub
    ''' <summary>
    ''' Draws the footer: a rule at the bottom of the body area and the page number. "ostatnia" is
    ''' appended when no more pages follow, so PrintPage must set HasMorePages before calling this;
    ''' all its call sites do.
    ''' </summary>
    Private Sub Stopka()
        'Print footer.
        Dim l As String = ""
        If Not ee.HasMorePages Then
            l = "ostatnia"
        End If
        ee.Graphics.DrawLine(_defaultPen, bodyR.Left, bodyR.Bottom, bodyR.Right, bodyR.Bottom)
        RightText(ee.Graphics, "Strona " & _currentPage.ToString & " " & l, _SmallFont, _defaultBrush, ReportFooterR)
        ' The footer credit line is shorter when mDanePodstawowe.Licencja is 1.
        If mDanePodstawowe.Licencja = 1 Then
            LeftText(ee.Graphics, "DRUK: Mega Fakturka ", _SmallFont, _defaultBrush, ReportFooterR)
        Else
            LeftText(ee.Graphics, "DRUK: Mega Fakturka - prosty program do fakturowania  www.program.example", _SmallFont, _defaultBrush, ReportFooterR)
        End If
    End Sub
    ''' <summary>
    ''' Draws the buyer box in the right column (left edge at x2 + 3), with height y2 less 3.
    ''' Inside, from one line below the current line, it prints the bold name, the street, the
    ''' postcode and city, then NIP or PESEL, then REGON if present. It does not move currentLine.
    ''' </summary>
    Private Sub Nabywca(ByVal x2 As Long, ByVal y2 As Long)

        Dim w2, h2 As Long
        Dim fh, fh2 As Decimal
        Dim _f As System.Drawing.Font
        Try
            _f = New Font("Arial", 10, FontStyle.Bold)
        Catch
            _f = New Font("New Currier", 10, FontStyle.Bold)
        End Try

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        ' The frame uses the height passed in, which PrintPage derives from the seller box's line
        ' count, so the two boxes match.
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, (currentY + 6), x2, y2 - 3)
        Dim t As String = "Nabywca: "
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim il As Long
        ' Estimated number of lines the bold name takes in a column x2 wide, rounded to nearest.
        ' For example, a name 500 units wide in a 320-unit column gives 1.56 + 0.5, which is 2
        ' lines. Each following line is shifted down by this count.
        il = Val((ee.Graphics.MeasureString(t & Dok.NazwaK, _f).Width) / x2 + 0.5)
        Dim rt As RectangleF = New RectangleF(bodyR.Left + x2 + 3 + 10, CSng(currentY), CSng(x2), CSng(bodyFontHeight * il))
        LeftText(ee.Graphics, t & Dok.NazwaK, _f, _defaultBrush, rt)

        currentY = getCurrentY(currentLine + il + 1, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("" & Dok.Ulica, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, CSng(currentY))
        currentY = getCurrentY(currentLine + il + 2, topMargin, bodyFontHeight)
        ee.Graphics.DrawString(Dok.KodPoczt & " " & Dok.Miasto, _bodySmallFont, _defaultBrush, bodyR.Left + x2 + 3 + 10, CSng(currentY))
        currentY = getCurrentY(currentLine + il + 3, topMargin, bodyFontHeight)
        Dim n2 As String = ""
        ' A second NIP part, when present, is printed before the main number.
        If Dok.Nip2 <> "" Then
            n2 = Dok.Nip2 & " "
        End If
        ' A PESEL replaces the NIP line whenever it is not empty.
        If Dok.Pesel <> "" Then
            ee.Graphics.DrawString("Pesel: " & Dok.Pesel, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, CSng(currentY))
        Else
            ee.Graphics.DrawString("NIP: " & n2 & Dok.Nip, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, CSng(currentY))
        End If
        currentY = getCurrentY(currentLine + il + 4, topMargin, bodyFontHeight)
        If Dok.Regon <> "" Then
            ee.Graphics.DrawString("Regon: " & Dok.Regon, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, CSng(currentY))
            currentY = getCurrentY(currentLine + il + 5, topMargin, bodyFontHeight)
        End If

    End Sub
    ''' <summary>
    ''' Draws the seller block in the left column: the bold company name, address, NIP with REGON,
    ''' phones and fax, then bank, account and email when present. It frames the block and returns
    ''' the number of lines the block spans, which PrintPage uses for the buyer box height and to
    ''' advance currentLine.
    ''' </summary>
    Private Function Sprzedawca(ByVal x2 As Long, ByVal y2 As Long) As Long '0-y wysokosć
        Dim w, h As Long
        Dim fh, fh2 As Decimal
        Dim _f As System.Drawing.Font
        Try
            _f = New Font("Arial", 10, FontStyle.Bold)
        Catch
            _f = New Font("New Currier", 10, FontStyle.Bold)
        End Try

        ' Top of the frame, kept before currentY moves down for the text lines.
        Dim poszCurY As Decimal = getCurrentY(currentLine, topMargin, bodyFontHeight)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)

        Dim sz As System.Drawing.SizeF
        sz = ee.Graphics.MeasureString("Sprzedawca: " + Firma.Nazwa, _f)
        ' The same rounded line estimate as in Nabywca: the name's width over the column width,
        ' plus 0.5.
        Dim il As Long = Val(sz.Width / x2 + 0.5)
        ' Each name line is sized by the bold font's own height plus 2, not by the body line
        ' height.
        Dim br As RectangleF = New RectangleF(bodyR.Left + 10, CSng(currentY), x2, CSng(Val(_f.GetHeight(ee.Graphics) + 2) * il))

        LeftText(ee.Graphics, "Sprzedawca: " + Firma.Nazwa, _f, _defaultBrush, br)

        ' The address goes on the first line after the name; NIP and phones follow on the next
        ' two.
        currentY = getCurrentY(currentLine + il + 1, topMargin, bodyFontHeight)
        ee.Graphics.DrawString(Firma.KodPoczt & " " & Firma.Miejscowosc & ", " & Firma.Ulica, _bodySmallFont, _defaultBrush, bodyR.Left + 10, CSng(currentY))
        currentY = getCurrentY(currentLine + il + 2, topMargin, bodyFontHeight)
        Dim n2 As String = ""
        Dim r As String = ""
        If Firma.Regon <> "" Then
            r = "  Regon:" & Firma.Regon
        End If
        If Firma.Nip2 <> "" Then
            n2 = Firma.Nip2 & " "
        End If
        ee.Graphics.DrawString("NIP: " & n2 & Firma.Nip & r, _bodySmallFont, _defaultBrush, bodyR.Left + 10, CSng(currentY))
        currentY = getCurrentY(currentLine + il + 3, topMargin, bodyFontHeight)
        Dim s As String
        s = ""
        ' Phones and fax are joined into one line. For example, two phones and a fax give "tel: A
        ' , B fax: C"; a fax alone gives "fax: C".
        If Firma.Tel1 <> "" Then
            s = "tel: " & Firma.Tel1
        End If
        If Firma.Tel2 <> "" Then
            If s = "" Then
                s = "tel: " & Firma.Tel2
            Else
                s = s & " , " & Firma.Tel2
            End If
        End If
        If Firma.Fax <> "" Then
            If s = "" Then
                s = "fax: " & Firma.Fax
            Else
                s = s & " fax: " & Firma.Fax
            End If
        End If
        ee.Graphics.DrawString(s, _bodySmallFont, _defaultBrush, bodyR.Left + 10, CSng(currentY))
        Dim l As Long
        ' Next free line: name lines, plus one empty line above the name, plus three contact
        ' lines. Bank and account each add one only when present.
        l = il + 4

        If Firma.Bank <> "" Then
            currentY = getCurrentY(currentLine + l, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("Bank: " & Firma.Bank, _bodySmallFont, _defaultBrush, bodyR.Left + 10, CSng(currentY))
            l += 1
        End If

        If Firma.Nr <> "" Then
            currentY = getCurrentY(currentLine + l, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("Konto: " & Firma.Nr, _bodySmallFont, _defaultBrush, bodyR.Left + 10, CSng(currentY))
            l += 1
        End If
        If Firma.Email <> "" Then
            currentY = getCurrentY(currentLine + l, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("Email: " & Firma.Email, _bodySmallFont, _defaultBrush, bodyR.Left + 10, CSng(currentY))
        End If
        ' One line is always counted for the email slot, even when no email is printed. For
        ' example, il = 1 with bank and account gives 1 + 4 + 1 + 1 + 1 = 8.
        l += 1

        ' The frame height is the line count times the body line height, less 3; the line offset
        ' ignores topMargin because 0 is passed.
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, (poszCurY + 6), x2, getCurrentY(l, 0, bodyFontHeight) - 3)

        ' Returned as a count of lines, not a coordinate.
        Return l
    End Function
    ''' <summary>
    ''' Frames a box in the left column at the current line and centres the mark chosen by _Oryginal
    ''' on its second line.
    ''' </summary>
    Private Sub Oryginal(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, (currentY + 6), x2, y2 - 3)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim r As RectangleF = New RectangleF(bodyR.Left, CSng(currentY), x2, CSng(bodyFontHeight))

        Select Case _Oryginal
            Case 1
                centerText(ee.Graphics, "ORYGINAŁ", _bodySmallFont, _defaultBrush, r)
            Case 2
                centerText(ee.Graphics, "KOPIA", _bodySmallFont, _defaultBrush, r)
            Case 3
                centerText(ee.Graphics, "ORYGINAŁ/KOPIA/DUPLIKAT", _bodySmallFont, _defaultBrush, r)
            Case 4
                centerText(ee.Graphics, "DUPLIKAT data:" & Now.Date, _bodySmallFont, _defaultBrush, r)
        End Select

    End Sub
    ''' <summary>
    ''' Frames a box in the right column and prints "Data: " in its left half and the sale date in
    ''' its right half, both centred on the box's second line.
    ''' </summary>
    Private Sub DataSp(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, (currentY + 6), x2, y2 - 3)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        ' Each half is half a column wide; the date half starts x2 / 2 further right.
        Dim r As RectangleF = New RectangleF(bodyR.Left + x2 + 3, CSng(currentY), CSng(x2 / 2), CSng(bodyFontHeight))
        centerText(ee.Graphics, "Data: ", _bodySmallFont, _defaultBrush, r)
        r = New RectangleF((bodyR.Left + x2 / 2 + x2 + 3), CSng(currentY), CSng(x2 / 2), CSng(bodyFontHeight))
        centerText(ee.Graphics, Dok.Sprz, _bodyFont, _defaultBrush, r)

    End Sub
    ''' <summary>
    ''' Frames a box in the left column and centres the document type name and number in it, in a
    ''' 14-point bold font.
    ''' </summary>
    Private Sub Faktura(ByVal x2 As Long, ByVal y2 As Long)
        Dim w3, h3 As Long
        Dim _f As System.Drawing.Font
        Try
            _f = New Font("Arial", 14, FontStyle.Bold)
        Catch
            _f = New Font("New Currier", 14, FontStyle.Bold)
        End Try

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        drawRect(ee.Graphics, _defaultPen, bodyR.Left, (currentY + 6), x2, y2 - 3)

        Dim r As RectangleF = New RectangleF(bodyR.Left, CSng(currentY + 6), x2, y2 - 3)
        Dim t As cTypDok = New cTypDok(mBaza)
        t.CzyJest(Dok.Typ)
        centerText(ee.Graphics, t.Nazwa & " Nr " & Dok.Nazwa, _f, _defaultBrush, r)

    End Sub
    ''' <summary>
    ''' Right-column version of Oryginal. The line is passed in, so the first-page layout can stack
    ''' boxes without changing the shared currentLine.
    ''' </summary>
    Private Sub Oryginal2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + 3 + x2, (currentY + 6), x2, y2 - 3)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim r As RectangleF = New RectangleF(bodyR.Left + x2 + 3, CSng(currentY), CSng(x2), CSng(bodyFontHeight))

        Select Case _Oryginal
            Case 1
                centerText(ee.Graphics, "ORYGINAŁ", _bodySmallFont, _defaultBrush, r)
            Case 2
                centerText(ee.Graphics, "KOPIA", _bodySmallFont, _defaultBrush, r)
            Case 3
                centerText(ee.Graphics, "ORYGINAŁ/KOPIA/DUPLIKAT", _bodySmallFont, _defaultBrush, r)
            Case 4
                centerText(ee.Graphics, "DUPLIKAT data:" & Now.Date, _bodySmallFont, _defaultBrush, r)
        End Select
    End Sub
    ''' <summary>
    ''' Right-column box with the "Data sprzedaży" label and the sale date. The line is taken as a
    ''' parameter, like Oryginal2.
    ''' </summary>
    Private Sub DataSp2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, (currentY + 6), x2, y2 - 3)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim r As RectangleF = New RectangleF(bodyR.Left + x2 + 3, CSng(currentY), CSng(x2 / 2), CSng(bodyFontHeight))
        centerText(ee.Graphics, "Data sprzedaży", _bodySmallFont, _defaultBrush, r)
        r = New RectangleF((bodyR.Left + x2 / 2 + x2 + 3), CSng(currentY), CSng(x2 / 2), CSng(bodyFontHeight))
        centerText(ee.Graphics, Dok.Sprz, _bodyFont, _defaultBrush, r)

    End Sub
    ''' <summary>
    ''' Right-column title box with the document type name and number. PrintPage draws it at the top
    ''' of the first page's right column.
    ''' </summary>
    Private Sub Faktura2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        Dim w3, h3 As Long
        Dim _f As System.Drawing.Font
        Try
            _f = New Font("Arial", 14, FontStyle.Bold)
        Catch
            _f = New Font("New Currier", 14, FontStyle.Bold)
        End Try

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, (currentY + 6), x2, y2 - 3)

        Dim r As RectangleF = New RectangleF(bodyR.Left + x2 + 3, CSng(currentY + 6), x2, y2 - 3)
        Dim t As cTypDok = New cTypDok(mBaza)
        t.CzyJest(Dok.Typ)
        centerText(ee.Graphics, t.Nazwa & " Nr " & Dok.Nazwa, _f, _defaultBrush, r)

    End Sub
    ''' <summary>
    ''' Frames the left-column logo box and draws the company logo image from the file path
    ''' Firma.Logo, centred by offsets computed from the image size and resolution. Any failure
    ''' while loading or drawing leaves the box empty.
    ''' </summary>
    Private Sub logo(ByVal x2 As Long, ByVal y2 As Long)
        Dim _f As System.Drawing.Font
        Try
            _f = New Font("Arial", 14, FontStyle.Bold)
        Catch
            _f = New Font("New Currier", 14, FontStyle.Bold)
        End Try

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        drawRect(ee.Graphics, _defaultPen, bodyR.Left, (currentY + 6), x2, y2 - 3)
        Try


            ' The image is loaded from the file on every first page and disposed right after
            ' drawing.
            Dim im As Image = System.Drawing.Image.FromFile(Firma.Logo)
            ' Each offset is half the gap between the box size and the image's scaled size, so the
            ' image sits centred in the box.
            Dim ow As Double = ((x2 - (((im.Size.Width * 72) / im.HorizontalResolution) * 1.357)) / 2)
            Dim oh As Double = ((y2 - (((im.Size.Height * 72) / im.HorizontalResolution) * 1.375)) / 2)


            drawLogo(ee.Graphics, bodyR.Left + ow, currentY + oh, im)
            im.Dispose()
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Draws the image at its own size with its top-left corner at the given point.
    ''' </summary>
    Private Sub drawLogo(ByVal g As Graphics, ByVal left As Decimal, ByVal top As Decimal, ByVal im As Image)

        Dim pi As PointF
        pi.X = left
        pi.Y = top
        g.DrawImage(im, pi)
    End Sub


    ' MOJE PROCEDURY OGÓLNE------------------------------------------------
    ''' <summary>
    ''' Lays out the cash document. The first page of each pass carries the logo, title, copy mark,
    ''' sale date, seller and buyer; every page carries the header, the table heading, as many
    ''' payment rows as fit, and the footer. The total, the amount in words and the signatures
    ''' follow the last row. On paper an original is followed by iloscKopii copies marked KOPIA.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _PDoc.PrintPage
        ' The helpers read the page's Graphics from this field, so it must be set before anything
        ' is drawn.
        ee = e
        _currentPage += 1
        ' Each print or preview pass starts with the first page of the document.
        If _currentPage = 1 Then _currentPageK = 0
        _currentPageK += 1

        ' The layout is rebuilt from the current margins on every page, so margin changes made in
        ' page setup apply to all pages.
        leftMargin = e.MarginBounds.Left
        rightMargin = e.MarginBounds.Right
        topMargin = e.MarginBounds.Top
        bottomMargin = e.MarginBounds.Bottom
        pageWidth = e.MarginBounds.Width
        pageHeight = e.MarginBounds.Height
        ' The body line height, measured on this page's Graphics, is the unit for every line count
        ' in this class.
        bodyFontHeight = _bodyFont.GetHeight(e.Graphics)
        headerHeight = _headerFont.GetHeight(e.Graphics)
        footerHeight = _SmallFont.GetHeight(e.Graphics)
        ReportheaderR = New RectangleF(leftMargin, topMargin, pageWidth, headerHeight)
        ' The body area sits between the header band and the footer band.
        bodyR = New RectangleF(leftMargin, topMargin + headerHeight, pageWidth, pageHeight - headerHeight - footerHeight)
        ReportFooterR = New RectangleF(leftMargin, bottomMargin - footerHeight, pageWidth, footerHeight)
        ' The last body line leaves room for the footer.
        linesPerPage = CLng(Math.Floor((bottomMargin - footerHeight - topMargin) / bodyFontHeight)) - 1

        currentLine = 2
        Naglowek()

        ' Two columns, each half of the width with 3 units between them, and boxes three body
        ' lines tall. For example, pageWidth 650 and a 15-unit line give x2 = 324 and y2 = 45.
        Dim x2 As Long = CLng((pageWidth - 3) / 2)
        Dim y2 As Long = CLng(bodyFontHeight * 3)

        If _currentPageK = 1 Then
            ' Each pass starts from the first row, so a copy repeats every row of the original.
            Poz.Poczatek()
            Lp = 0
            logo(x2, y2 * 3)
            Faktura2(x2, y2, currentLine)
            Oryginal2(x2, y2, currentLine + 3)
            DataSp2(x2, y2, currentLine + 6)
            currentLine += 10
            Dim wys As Long = Sprzedawca(x2, y2)
            ' The buyer box gets the seller box's height in units, so both frames end on the same
            ' line.
            Nabywca(x2, CLng(getCurrentY(wys, 0, bodyFontHeight)))
            currentLine += wys + 1
        End If

        ' The table heading is repeated on every page, including continuation pages.
        Tabelka()
        currentLine += 2

        ' Rows are printed until the cursor ends or the page is full. A page break leaves the
        ' cursor on the next unprinted row, and Lp keeps its value, so the next page continues the
        ' numbering.
        Do While Not Poz.CzyKoniec
            If currentLine >= linesPerPage Then
                e.HasMorePages = True
                Stopka()
                Exit Sub
            End If
            Lp += 1
            Pozycje(Lp)
            currentLine += 1
            Poz.Nastepny()
        Loop

        ' The total, the amount in words and the signatures take about ten lines.
        If currentLine + 10 >= linesPerPage Then
            e.HasMorePages = True
            Stopka()
            Exit Sub
        End If
        ' The total row, then one line down, then the amount in words, which advances its own
        ' lines.
        WtymVat()
        currentLine += 1
        Razem()
        Podpis()
        If mDanePodstawowe.VatBezPodpisu Then BezPodpisu()

        ' Copies follow the original only on paper.
        If Not _podglad And (_Oryginal = 1 Or _iloscKopii > 0) And _iloscKopii < iloscKopii Then
            _iloscKopii += 1
            _Oryginal = 2
            ' Resetting the pass page counter makes the next page a first page again, with the
            ' logo, parties and rewound rows.
            _currentPageK = 0
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        Stopka()
    End Sub

    ''' <summary>
    ''' Runs once per job and per preview render, before the first page. It resets the page number
    ''' and creates the fonts that PrintPage and the helpers use.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
        ' Page numbers restart for each job, and they also restart when the preview renders again.
        _currentPage = 0
        Try
            ' Font sizes use GraphicsUnit.World, so they are given in the page's drawing units
            ' rather than in points.
            _headerFont = New Font("Arial", 14, GraphicsUnit.World)
        Catch
            _headerFont = New Font("New Currier", 14, GraphicsUnit.World)
        End Try
        Try
            _bodyFont = New Font("Arial", 13, GraphicsUnit.World)
        Catch
            _bodyFont = New Font("New Currier", 13, GraphicsUnit.World)
        End Try
        Try
            _bodySmallFont = New Font("Arial", 11, GraphicsUnit.World)
        Catch
            _bodySmallFont = New Font("New Currier", 11, GraphicsUnit.World)
        End Try
        _tabelkaFont = New Font("New Currier", 11, GraphicsUnit.World)
        Try
            _SmallFont = New Font("Arial", 8, GraphicsUnit.World)
        Catch
            _SmallFont = New Font("New Currier", 8, GraphicsUnit.World)
        End Try

    End Sub
    ''' <summary>
    ''' Draws a rectangle with coordinates rounded to whole units. When asked to fill, it fills with
    ''' _tabelkaBrush first, so the outline stays visible on top. The outline always uses
    ''' _defaultPen, whatever pen is passed.
    ''' </summary>
    Private Sub drawRect(ByVal g As System.Drawing.Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False)
        If _Wypelnij Then
            g.FillRectangle(_tabelkaBrush, CLng(left), CLng(top), CLng(width), CLng(height))
        End If
        g.DrawRectangle(_defaultPen, CLng(left), CLng(top), CLng(width), CLng(height))
    End Sub
    ''' <summary>
    ''' Disposes the fonts created in BeginPrint. Every print or preview render recreates them, so
    ''' this runs after the last page of each job.
    ''' </summary>
    Private Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        _headerFont.Dispose()
        _bodyFont.Dispose()
        _bodySmallFont.Dispose()
        _tabelkaFont.Dispose()
        _SmallFont.Dispose()
    End Sub
    Private Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal
        Return topMargin + (currentLine * fontHeight)
    End Function
    Private Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        'Print top-center aligned text in rect.
        Dim sf As New StringFormat()
        ' Both alignments are Center, so the text is centred horizontally and vertically in the
        ' rectangle.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, sf)
    End Sub
    ''' <summary>
    ''' Text is aligned to the right and top of the rectangle, wrapping within its width; used for
    ''' page numbers and amounts.
    ''' </summary>
    Private Sub RightText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        'Print top-right aligned text in rect.
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Far
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub
    ''' <summary>
    ''' Text is aligned to the left and top of the rectangle and wraps within its width; used for
    ''' names, descriptions and the amount in words.
    ''' </summary>
    Private Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        'Print top-left aligned text in rect.
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub
    ''' <summary>
    ''' Draws one bordered table cell (filled when wypelnienie is True), then the text inset by 1
    ''' unit on each side. The alignment code follows the comment below; any other value draws the
    ''' border without text.
    ''' </summary>
    Private Sub Ramka(ByVal tekst As String, ByVal _Font As System.Drawing.Font, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, ByVal polozenie As Long, Optional ByVal wypelnienie As Boolean = False)
        ' polozenie: -1 do lewej, 0 środek, 1 do prawej

        drawRect(ee.Graphics, _defaultPen, left, top, width, height, wypelnienie)
        ' The 1-unit inset keeps the text off the cell's border lines.
        Dim r2 As RectangleF = New RectangleF(left + 1, top, width - 2, height)
        Select Case polozenie
            Case -1
                LeftText(ee.Graphics, tekst, _Font, _defaultBrush, r2)
            Case 0
                centerText(ee.Graphics, tekst, _Font, _defaultBrush, r2)
            Case 1
                RightText(ee.Graphics, tekst, _Font, _defaultBrush, r2)
        End Select
    End Sub
    ''' <summary>
    ''' Same text placement as Ramka, but without a border or fill; used for the unsigned-document
    ''' note.
    ''' </summary>
    Private Sub Ramka2(ByVal tekst As String, ByVal _Font As System.Drawing.Font, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, ByVal polozenie As Long, Optional ByVal wypelnienie As Boolean = False)
        Dim r2 As RectangleF = New RectangleF(left + 1, top, width - 2, height)
        Select Case polozenie
            Case -1
                LeftText(ee.Graphics, tekst, _Font, _defaultBrush, r2)
            Case 0
                centerText(ee.Graphics, tekst, _Font, _defaultBrush, r2)
            Case 1
                RightText(ee.Graphics, tekst, _Font, _defaultBrush, r2)
        End Select
    End Sub
    ''' <summary>
    ''' Saves the preview window's size and position for the next preview, but only when it was
    ''' closed in the normal state, so a maximised or minimised size is never stored.
    ''' </summary>
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed

        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mDanePodstawowe.mParametry.Zapisz("heightdrukkp", .Height, 0)
                mDanePodstawowe.mParametry.Zapisz("widthdrukkp", .Width, 0)
                mDanePodstawowe.mParametry.Zapisz("leftdrukkp", .Left, 0)
                mDanePodstawowe.mParametry.Zapisz("topdrukkp", .Top, 0)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Keyboard shortcuts for the preview, received through KeyPreview: Escape closes it, and Enter
    ''' prints.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress

        If e.KeyChar = Chr(Keys.Escape) Then
            previewDialog.Close()
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            ' Prints the document already shown, with the same settings. _podglad is still True,
            ' so no copies are appended and the mark stays as previewed.
            _PDoc.Print()
        End If

    End Sub

End Class
