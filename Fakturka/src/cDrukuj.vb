' Prints invoices and their corrections with System.Drawing.Printing, drawing every page by hand
' in the PrintPage handler. The Long constructor loads one document, its positions and, for a
' correction type, the corrected document. The String constructor only keeps a semicolon list of
' ids, which DrukujS loads one at a time. Drukuj and DrukujS build a PrintDocument from the saved
' printer, paper, orientation and margin parameters, show the dialogs, print, and store the user's
' choices back. The handler keeps its place between pages in shared fields (_etap, Lp, Lpk, the
' position cursors, _currentPageK), so a document must be loaded before Print is called.
Imports Fakturka.mDataTypes
Imports FastReport

Partial Public Class cDrukuj

#Region "Deklaracje zmiennych"

    Private Glo As frmGlo
    Private mBaza As cBaza
    Private mTyp As Long

    Private Id As Long
    ''' <summary>
    ''' Page number within the current pass (the original or one copy); the value 1 selects the
    ''' first-page layout, which also resets the totals and cursors.
    ''' </summary>
    Private _currentPageK As Long
    ''' <summary>
    ''' Two-element arrays (indexes 0 and 1) that PrintPage clears with ReDim on the first page of
    ''' each pass, so amounts never carry from one copy into the next.
    ''' </summary>
    Dim suma(1) As Decimal
    Dim sumab(1) As Decimal
    Dim sumavat(1) As Decimal
    Dim stawkavat(1) As Decimal
    Dim nazwavat(1) As String
    ''' <summary>
    ''' Document ids from the String constructor, split at ";"; DrukujS reads them from index 1 on.
    ''' </summary>
    Dim IDSeryjne() As String

    ''' <summary>
    ''' Dok and Poz are the printed document and its position cursor; Dokk and Pozk are the document
    ''' it corrects and that document's positions, set only for correction types.
    ''' </summary>
    Private Dok As cDok
    Private Dokk As cDok
    Private Poz As cPozycja
    Private Pozk As cPozycja
    Private Firma As cFirma
    ''' <summary>
    ''' Row numbers of the printed and the corrected positions; 0 also marks that no row of that
    ''' list has been drawn yet, which decides whether the Kor1 or Kor2 heading is drawn.
    ''' </summary>
    Private Lp As Long = 0
    Private Lpk As Long = 0
    Private _Podpis As Boolean
    Private _Opis As Boolean
    Private _VatBezPodpisu As Boolean
    Private _Razem As Boolean
    Private _WtymVat As Boolean
    ''' <summary>
    ''' Pass kind: Drukuj and DrukujS start with 1, 4 also starts a pass, and PrintPage turns these
    ''' into 2 and 5 for the copies.
    ''' </summary>
    Private _Oryginal As Long
    Private _Przesuniecie As Long
    Private pageSetup As System.Windows.Forms.PageSetupDialog
    ''' <summary>
    ''' Print event arguments of the page being drawn, set at the top of every PrintPage call.
    ''' </summary>
    Private ee As Drawing.Printing.PrintPageEventArgs

    Dim pd As Windows.Forms.PrintDialog

    ' Parametry wydruków, których mogą się zdarzyć zmieniać
    Private leftMargin As Decimal = 0
    Private rightMargin As Decimal = 0
    Private topMargin As Decimal = 0
    Private bottomMargin As Decimal = 0
    Private pageHeight As Decimal = 0
    Private pageWidth As Decimal = 0
    ''' <summary>
    ''' Body line index on the current page, counted in steps of bodyFontHeight and compared with
    ''' linesPerPage to decide page breaks.
    ''' </summary>
    Private currentLine As Long
    Private _Rabat As Boolean
    Private _Pkwiu As Boolean
    Private currentY As Decimal
    Private _currentPage As Long = 0
    Private _headerFont As Drawing.Font
    Private _bodyFont As Drawing.Font
    Private _defaultBrush As Drawing.Brush = Brushes.Black
    Private _tabelkaBrush
    Private _defaultPen As New Drawing.Pen(Brushes.Black, 0.5F)
    Private _bodySmallFont As Drawing.Font
    Private _tabelkaFont As Drawing.Font
    Private _SmallFont As Drawing.Font

    Private bodyFontHeight As Decimal
    Private linesPerPage As Long

    ''' <summary>
    ''' When True, no copies are appended after the original. _iloscKopii counts the copies already
    ''' printed in this job, while iloscKopii is the number wanted, read from the "kopii" parameter.
    ''' </summary>
    Private _podglad As Boolean
    Private _iloscKopii As Long

    Private headerHeight As Decimal
    Private footerHeight As Decimal
    Private iloscKopii As Long

    Private ReportheaderR As RectangleF
    Private bodyR As RectangleF
    Private ReportFooterR As RectangleF

    ''' <summary>
    ''' Ids of document types found by short code in Typy; they are refreshed on the first page of
    ''' every pass.
    ''' </summary>
    Private Typ4 As Long
    Private Typ5 As Long
    Private TypKPA As Long
    Private TypPAR As Long
    Private TypFVW As Long
    Private TypFPV As Long
    Private TypKFVW
    Private TypFM As Long
    Private TypKFM As Long
    Private TypRAC As Long
    Private TypKRA As Long
    Private TypRUP As Long
    Private TypKRU As Long
    ''' <summary>
    ''' Exchange rate of the document, 1 when absent; mWaluta holds its currency only when the rate
    ''' differs from 1.
    ''' </summary>
    Private Kurs As Decimal
    Private mWaluta As String
#End Region

#Region "Procedury wspólne"

    ''' <summary>
    ''' Keeps the semicolon-separated id list without loading any document; DrukujS loads each one
    ''' later.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal id As String, ByVal gl As Object)
        Glo = gl
        mBaza = baza
        iloscKopii = mDanePodstawowe.mParametry.CzyJest("kopii", 0)
        ' Table shading is white when mDanePodstawowe.Szary is set, and light gray otherwise.
        If mDanePodstawowe.Szary Then
            _tabelkaBrush = Brushes.White
        Else
            _tabelkaBrush = Brushes.LightGray
        End If
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        IDSeryjne = Split(id, ";")
    End Sub

    ''' <summary>
    ''' Loads one document ready for Drukuj: the document itself, its positions with the cursor
    ''' rewound, and the corrected document when the type is a correction.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object)
        Glo = gl
        mBaza = baza
        iloscKopii = mDanePodstawowe.mParametry.CzyJest("kopii", 0)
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
        ' Scans all positions once to learn whether any has a discount above 0 or a non-empty
        ' Pkwiu; the second Poczatek rewinds the cursor for printing.
        Do While Not Poz.CzyKoniec
            If Poz.Rabat > 0 Then _Rabat = True
            If Not Poz.Pkwiu = "" Then _Pkwiu = True
            Poz.Nastepny()
        Loop
        Poz.Poczatek()
        ' Correction type ids are resolved by short code each time, so the check below works
        ' whatever ids the database gives them.
        Dim d As New cTypDok(mBaza)
        d.Skrot = "KFV"
        d.CzyJest()
        Dim tkfv As Long = d.Id
        d.Skrot = "FKMP"
        d.CzyJest()
        Dim tkfvmp As Long = d.Id
        d.Skrot = "KWDT"
        d.CzyJest()
        Dim kfvwdt As Long = d.Id
        d.Skrot = "KFVW"
        d.CzyJest()
        Dim tkfvw As Long = d.Id
        d.Skrot = "KRA"
        d.CzyJest()
        Dim tkra As Long = d.Id
        d.Skrot = "KRU"
        d.CzyJest()
        Dim tkru As Long = d.Id
        d.Skrot = "KFM"
        d.CzyJest()
        Dim tkfm As Long = d.Id
        d.Skrot = "KPA"
        d.CzyJest()
        Dim tkpa As Long = d.Id

        If (Dok.Typ = tkfv Or Dok.Typ = tkfvmp Or Dok.Typ = kfvwdt Or Dok.Typ = tkfvw Or Dok.Typ = tkra Or Dok.Typ = tkru Or Dok.Typ = tkfm Or Dok.Typ = tkpa) Then
            ' Dokk holds the document named by Dok.Skorygowany and Pozk holds its positions;
            ' PrintPage prints these first, under the Kor1 heading.
            Dokk = New cDok(mBaza)
            Pozk = New cPozycja(mBaza)
            Dokk.CzyJest(Dok.Skorygowany)
            Pozk.NrDok = Dokk.Id
            Pozk.CzyJest()
        End If

    End Sub

    ''' <summary>
    ''' Batch print: one set of dialogs serves every id in IDSeryjne, then Print is called once per
    ''' document, and the chosen settings are saved at the end.
    ''' </summary>
    Sub DrukujS()
        ' Fresh cursors for the batch; each loop pass reloads them with the next id.
        Dok = New cDok(mBaza)
        Poz = New cPozycja(mBaza)
        Try
            ' Disposes leftovers of an earlier run. On the first run the field is Nothing, and the
            ' resulting exception is swallowed, as is any other Dispose failure.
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

            _PDoc = New Drawing.Printing.PrintDocument
            ' An empty saved name leaves the PrintDocument on the system default printer.
            If Not mDanePodstawowe.mParametry.CzyJest("drukdok", 0) = "" Then _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdok", 0)

            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdoklandscape", 0)

            ' A stored paper kind of 0 means none was saved. Otherwise the first of the printer's
            ' paper sizes with that Kind is taken; if the printer has none, the default size
            ' stays.
            If Not mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) = 0 Then
                For Each size As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If size.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = size
                        Exit For
                    End If
                Next
            End If

            pageSetup = New PageSetupDialog 'setup dialog class

            pageSetup.Document = _PDoc 'our printDocument object

            ' Margins are in hundredths of an inch; a missing or non-numeric saved value falls
            ' back to 100, which is one inch.
            Dim m As New Drawing.Printing.Margins
            Dim n As String
            n = mDanePodstawowe.mParametry.CzyJest("lewymargind", 0)
            ' Assigning the string to the numeric margin property converts it and throws on text
            ' such as "abc", which the Catch turns into the default.
            Try
                If Not n = "" Then
                    m.Left = n
                Else
                    m.Left = 100
                End If
            Catch
                m.Left = 100
            End Try
            n = mDanePodstawowe.mParametry.CzyJest("prawymargind", 0)
            Try
                If Not n = "" Then
                    m.Right = n
                Else
                    m.Right = 100
                End If
            Catch
                m.Right = 100
            End Try
            n = mDanePodstawowe.mParametry.CzyJest("goramargind", 0)
            Try
                If Not n = "" Then
                    m.Top = n
                Else
                    m.Top = 100
                End If
            Catch
                m.Top = 100
            End Try
            n = mDanePodstawowe.mParametry.CzyJest("dolmargind", 0)
            Try
                If Not n = "" Then
                    m.Bottom = n
                Else
                    m.Bottom = 100
                End If
            Catch
                m.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = m

            ' With printer choice enabled, the print dialog comes first, and Cancel aborts without
            ' printing or saving. The page setup dialog then hides its printer button because the
            ' printer is already chosen.
            If mDanePodstawowe.WyborDrukarki Then
                Dim u As New System.Windows.Forms.PrintDialog
                u.Document = _PDoc
                u.AllowPrintToFile = False
                Dim dr As DialogResult = u.ShowDialog()
                If dr = Windows.Forms.DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If

            Dim u1 As DialogResult
            ' Cancel here also aborts; otherwise the dialog has written the user's margins, paper
            ' and orientation into _PDoc.DefaultPageSettings.
            u1 = pageSetup.ShowDialog
            If u1 = Windows.Forms.DialogResult.Cancel Then Exit Sub

            Dim idDok As Long
            ' Index 0 of the split list is not printed; for "x;12;15" only documents 12 and 15 are
            ' printed.
            For p As Long = 1 To IDSeryjne.Length - 1
                ' Val gives 0 for text that does not start with a number.
                idDok = Val(IDSeryjne(p))
                Dok.CzyJest(idDok)
                Poz.NrDok = Dok.Id
                Poz.CzyJest()
                Poz.Poczatek()
                Do While Not Poz.CzyKoniec
                    ' These flags are not cleared between documents, so once one document sets a
                    ' flag it stays set for the later documents in the batch.
                    If Poz.Rabat > 0 Then _Rabat = True
                    If Not Poz.Pkwiu = "" Then _Pkwiu = True
                    Poz.Nastepny()
                Loop
                Poz.Poczatek()
                Dim d As New cTypDok(mBaza)

                d.Skrot = "KFV"
                d.CzyJest()
                Dim tkfv As Long = d.Id
                d.Skrot = "FKMP"
                d.CzyJest()
                Dim tkfvmp As Long = d.Id
                d.Skrot = "KWDT"
                d.CzyJest()
                Dim kfvwdt As Long = d.Id
                d.Skrot = "KFVW"
                d.CzyJest()
                Dim tkfvw As Long = d.Id
                d.Skrot = "KRU"
                d.CzyJest()
                Dim tkru As Long = d.Id
                d.Skrot = "KRA"
                d.CzyJest()
                Dim tkra As Long = d.Id
                d.Skrot = "KFM"
                d.CzyJest()
                Dim tkfm As Long = d.Id
                d.Skrot = "KPA"
                d.CzyJest()
                Dim tkpa As Long = d.Id
                ' This batch check covers the same correction codes as the Long constructor does.
                If (Dok.Typ = tkfv Or Dok.Typ = tkfvmp Or Dok.Typ = kfvwdt Or Dok.Typ = tkfvw Or Dok.Typ = tkru Or Dok.Typ = tkra Or Dok.Typ = tkfm Or Dok.Typ = tkpa) Then
                    ' When a later document is not a correction, Dokk and Pozk keep the previous
                    ' correction's data; PrintPage only uses them if Dokk.Id equals
                    ' Dok.Skorygowany.
                    Dokk = New cDok(mBaza)
                    Pozk = New cPozycja(mBaza)
                    Dokk.CzyJest(Dok.Skorygowany)
                    Pozk.NrDok = Dokk.Id
                    Pozk.CzyJest()
                End If
                ' Each document starts as an original, with no copies printed yet and at its first
                ' page; PrintPage adds the copies.
                _Oryginal = 1
                _iloscKopii = 0
                _podglad = False
                _currentPageK = 0
                If u1 = Windows.Forms.DialogResult.OK Then
                    _PDoc.Print()
                End If

            Next
            ' The margins are read back after the dialogs, so the values the user chose are stored
            ' rather than the ones loaded.
            m = _PDoc.DefaultPageSettings.Margins
            ' The saved value is the margin divided by 3.94, rounded to a whole number and
            ' multiplied by ten: 100 gives 25.38, then 25, then 250, which the next run loads as
            ' is.
            mDanePodstawowe.mParametry.Zapisz("lewymargind", CLng(m.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", CLng(m.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargind", CLng(m.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", CLng(m.Bottom / 3.94) * 10, 0)

            ' Printer name, orientation and paper kind are stored so the next run starts from
            ' them.
            mDanePodstawowe.mParametry.Zapisz("drukdok", _PDoc.PrinterSettings.PrinterName, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdoklandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
        Catch
            ' Any failure in setup, the dialogs or printing lands here; clearing the saved printer
            ' makes the next run use the default printer.
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", 0)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the single document loaded by the Long constructor. Unlike DrukujS, it saves margins,
    ''' orientation and paper before printing, so these are kept even if Print fails, while the
    ''' Catch clears the printer name.
    ''' </summary>
    Sub Drukuj()
        Try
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

            _PDoc = New Drawing.Printing.PrintDocument
            If Not mDanePodstawowe.mParametry.CzyJest("drukdok", 0) = "" Then _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdok", 0)

            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdoklandscape", 0)

            If Not mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) = 0 Then
                For Each size As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If size.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = size
                        Exit For
                    End If
                Next
            End If

            pageSetup = New PageSetupDialog 'setup dialog class

            pageSetup.Document = _PDoc 'our printDocument object

            Dim m As New Drawing.Printing.Margins
            Dim n As String
            n = mDanePodstawowe.mParametry.CzyJest("lewymargind", 0)
            Try
                If Not n = "" Then
                    m.Left = n
                Else
                    m.Left = 100
                End If
            Catch
                m.Left = 100
            End Try
            n = mDanePodstawowe.mParametry.CzyJest("prawymargind", 0)
            Try
                If Not n = "" Then
                    m.Right = n
                Else
                    m.Right = 100
                End If
            Catch
                m.Right = 100
            End Try
            n = mDanePodstawowe.mParametry.CzyJest("goramargind", 0)
            Try
                If Not n = "" Then
                    m.Top = n
                Else
                    m.Top = 100
                End If
            Catch
                m.Top = 100
            End Try
            n = mDanePodstawowe.mParametry.CzyJest("dolmargind", 0)
            Try
                If Not n = "" Then
                    m.Bottom = n
                Else
                    m.Bottom = 100
                End If
            Catch
                m.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = m

            If mDanePodstawowe.WyborDrukarki Then
                Dim u As New System.Windows.Forms.PrintDialog
                u.Document = _PDoc
                u.AllowPrintToFile = False
                Dim dr As DialogResult = u.ShowDialog()
                If dr = Windows.Forms.DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If

            Dim u1 As DialogResult
            u1 = pageSetup.ShowDialog
            If u1 = Windows.Forms.DialogResult.Cancel Then Exit Sub
            m = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargind", CLng(m.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", CLng(m.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargind", CLng(m.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", CLng(m.Bottom / 3.94) * 10, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdok", _PDoc.PrinterSettings.PrinterName, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdoklandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)

            ' State for a fresh job: the original mark, no copies printed, and not a preview.
            _Oryginal = 1
            _iloscKopii = 0
            _podglad = False

            If u1 = Windows.Forms.DialogResult.OK Then
                _PDoc.Print()
            End If
        Catch
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdok", "", 0)
        End Try

    End Sub

    ''' <summary>
    ''' Which item list the next page continues: 0 the positions before correction (corrections
    ''' only), 1 the document's own positions, 2 the totals and signatures.
    ''' </summary>
    Private _etap As Long

    ''' <summary>
    ''' Lays out the invoice. The first page of each pass carries the logo, title, copy mark, dates,
    ''' payment, currency, seller and buyer, and for a correction the corrected document and reason.
    ''' Every page carries the header, the table heading, as many rows as fit, and the footer. The
    ''' VAT summary, totals, remarks and signatures follow the last row. On paper an original (or a
    ''' duplicate) is followed by iloscKopii copies.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _PDoc.PrintPage
        ee = e
        ' _currentPage counts pages across the whole job, while _currentPageK counts them within
        ' one pass.
        _currentPage += 1
        ' Each print or preview pass starts with the first page of the document.
        If _currentPage = 1 Then _currentPageK = 0
        _currentPageK += 1

        ' Mono's printer Graphics places text and sizes World fonts in points whatever its PageUnit
        ' says, while lines and DrawString's clipping box follow PageUnit (hundredths of an inch), so
        ' the text fell outside its box and was cut away or ran over the table. There the page is
        ' drawn in points scaled to hundredths of an inch, once the font heights below are read; the
        ' same Graphics serves every page, so each page first returns to hundredths of an inch.
        Dim drukarkaMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not _PDoc.PrintController.IsPreview
        If drukarkaMono Then e.Graphics.PageUnit = GraphicsUnit.Display : e.Graphics.ResetTransform()
        leftMargin = e.MarginBounds.Left
        rightMargin = e.MarginBounds.Right
        topMargin = e.MarginBounds.Top
        bottomMargin = e.MarginBounds.Bottom
        pageWidth = e.MarginBounds.Width
        pageHeight = e.MarginBounds.Height
        ' On Mono these heights are read while PageUnit is Display, so they are in hundredths of
        ' an inch, like the margin bounds.
        bodyFontHeight = _bodyFont.GetHeight(e.Graphics)
        headerHeight = _headerFont.GetHeight(e.Graphics)
        footerHeight = _SmallFont.GetHeight(e.Graphics)
        ' One hundredth of an inch is 0.72 point, so a box 100 units wide maps to 72 points, which
        ' is one inch.
        If drukarkaMono Then e.Graphics.PageUnit = GraphicsUnit.Point : e.Graphics.ScaleTransform(0.72F, 0.72F)
        ' The header strip sits at the top of the margin area and the footer strip at the bottom,
        ' and the body rectangle lies between them.
        ReportheaderR = New RectangleF(leftMargin, topMargin, pageWidth, headerHeight)
        bodyR = New RectangleF(leftMargin, topMargin + headerHeight, pageWidth, pageHeight - headerHeight - footerHeight)
        ReportFooterR = New RectangleF(leftMargin, bottomMargin - footerHeight, pageWidth, footerHeight)
        ' The last body line leaves room for the footer.
        linesPerPage = CLng(Math.Floor((bottomMargin - footerHeight - topMargin) / bodyFontHeight)) - 1

        ' A correction is printed with the corrected document's positions first.
        Dim korekta As Boolean = (Dokk IsNot Nothing AndAlso Dok.Skorygowany <> 0 AndAlso Dokk.Id = Dok.Skorygowany)

        ' Every page restarts the line count at 2 and redraws the header.
        currentLine = 2
        Naglowek()

        ' Two columns with a 3-unit gap: a 650-wide page gives x2 = 324, since 323.5 rounds to
        ' even. y2 is three body lines tall.
        Dim x2 As Long = CLng((pageWidth - 3) / 2)
        Dim y2 As Long = CLng(bodyFontHeight * 3)

        ' Only the first page of a pass draws the heading blocks and resets totals, cursors and
        ' row numbers, so each copy prints the full lists again.
        If _currentPageK = 1 Then
            Typy()
            ' Rate 1 means złoty amounts; any other rate prints the foreign-currency amounts.
            Kurs = Dok.Kurs
            ' A rate of 0 is treated as 1.
            If Kurs = 0 Then Kurs = 1
            If Kurs <> 1 Then
                mWaluta = Dok.Waluta
            Else
                mWaluta = ""
            End If
            ' ReDim without Preserve gives new zeroed two-element arrays.
            ReDim suma(1)
            ReDim sumab(1)
            ReDim sumavat(1)
            ReDim stawkavat(1)
            ReDim nazwavat(1)
            Poz.Poczatek()
            Lp = 0
            Lpk = 0
            ' Stage 0 applies only to corrections whose corrected document is loaded; other
            ' documents start straight at their own positions.
            If korekta Then
                Pozk.Poczatek()
                _etap = 0
            Else
                _etap = 1
            End If

            ' Logo on the left beside the title, copy mark and issue date on the right.
            logo(x2, y2 * 3)
            Faktura2(x2, y2, currentLine)
            Oryginal2(x2, y2, currentLine + 3)
            DataWy2(x2, y2, currentLine + 6)
            currentLine += 9

            ' Payment on the left beside the sale date on the right.
            DataSp2(x2, y2, currentLine)
            ' Platnosc returns the number of lines it used, and the block takes at least three
            ' lines to match the sale date beside it: 4 lines advance the count by 5, and 1 line
            ' by 3.
            Dim wysPlatnosc As Long = Platnosc(x2, y2)
            currentLine += Math.Max(wysPlatnosc + 1, 3)

            If Kurs <> 1 Then
                Waluta(x2, y2)
                currentLine += 3
            End If

            ' Seller and buyer side by side, framed to the taller of the two.
            Dim wysS As Long = Sprzedawca(x2)
            Dim wysN As Long = Nabywca(x2)
            Dim wys As Long = Math.Max(wysS, wysN) + 1
            currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
            drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, getCurrentY(wys, 0, bodyFontHeight) - 3)
            drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, getCurrentY(wys, 0, bodyFontHeight) - 3)
            currentLine += wys + 1

            If korekta Then
                ' Two three-line blocks name the corrected document and the reason.
                DokKor(pageWidth, y2)
                currentLine += 3
                Powod(pageWidth, y2)
                currentLine += 3
            End If
        End If

        ' Corrected positions: on a continuation page _etap is still 0, and Pozk continues where
        ' the last page stopped, because the cursor is only rewound on a first page.
        If _etap = 0 Then
            ' The Kor1 heading appears only above the first corrected row, not on continuation
            ' pages.
            If Lpk = 0 Then
                Kor1(x2, y2)
                currentLine += 2
            End If
            Tabelka()
            currentLine += 2
            Do While Not Pozk.CzyKoniec
                ' The room check comes before each row, so a page break never splits a row, and
                ' the next call resumes at that same row.
                If currentLine >= linesPerPage Then
                    e.HasMorePages = True
                    Stopka()
                    Exit Sub
                End If
                Lpk += 1
                Pozycjek(Lpk)
                currentLine += 1
                Pozk.Nastepny()
            Loop
            _etap = 1
            currentLine += 1
            ' After the corrected list, if fewer than five lines remain, the document's own table
            ' starts on a fresh page.
            If currentLine + 4 >= linesPerPage Then
                e.HasMorePages = True
                Stopka()
                Exit Sub
            End If
        End If

        If _etap = 1 Then
            ' Kor2 is drawn only for corrections, and only above the first row.
            If korekta And Lp = 0 Then
                Kor2(x2, y2)
                currentLine += 2
            End If
            Tabelka()
            currentLine += 2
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
            ' The position list is done; a later page with _etap 2 skips both tables and goes
            ' straight to the totals.
            _etap = 2
        End If

        ' The VAT summary, totals, remarks and signatures need about twenty lines.
        If currentLine + 20 >= linesPerPage Then
            ' This page then ends with only the footer, and the next page, at stage 2, prints the
            ' summary below its header.
            e.HasMorePages = True
            Stopka()
            Exit Sub
        End If
        WtymVat()
        Razem()
        Opis()
        Podpis()
        ' The note about a VAT invoice without a signature is added only when
        ' mDanePodstawowe.VatBezPodpisu is set.
        If mDanePodstawowe.VatBezPodpisu Then BezPodpisu()

        ' Copies follow the original (or the duplicate) only on paper.
        If Not _podglad And (_Oryginal = 1 Or _Oryginal = 4 Or _iloscKopii > 0) And _iloscKopii < iloscKopii Then
            _iloscKopii += 1
            If _Oryginal = 4 Or _Oryginal = 5 Then
                _Oryginal = 5
            Else
                _Oryginal = 2
            End If
            ' Resetting _currentPageK makes the next page a first page, so the copy redraws its
            ' heading and restarts all lists.
            _currentPageK = 0
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        ' The footer is drawn on every page, after HasMorePages has been set.
        Stopka()
    End Sub

    ''' <summary>
    ''' Looks up the ids of the document types whose layout differs, by their short codes, so the
    ''' checks do not depend on fixed ids in the database.
    ''' </summary>
    Private Sub Typy()
        ' One cTypDok is reused: each new Skrot followed by CzyJest loads that type, and its Id is
        ' copied before the next lookup.
        Dim t As New cTypDok(mBaza)
        t.Skrot = "WDT"
        t.CzyJest()
        Typ4 = t.Id
        t.Skrot = "KWDT"
        t.CzyJest()
        Typ5 = t.Id
        t.Skrot = "KPA"
        t.CzyJest()
        TypKPA = t.Id
        t.Skrot = "PAR"
        t.CzyJest()
        TypPAR = t.Id
        t.Skrot = "FVW"
        t.CzyJest()
        TypFVW = t.Id
        t.Skrot = "KFVW"
        t.CzyJest()
        TypKFVW = t.Id
        t.Skrot = "FPV"
        t.CzyJest()
        TypFPV = t.Id
        t.Skrot = "FM"
        t.CzyJest()
        TypFM = t.Id
        t.Skrot = "KFM"
        t.CzyJest()
        TypKFM = t.Id
        t.Skrot = "RAC"
        t.CzyJest()
        TypRAC = t.Id
        t.Skrot = "KRA"
        t.CzyJest()
        TypKRA = t.Id
        t.Skrot = "RUP"
        t.CzyJest()
        TypRUP = t.Id
        t.Skrot = "KRU"
        t.CzyJest()
        TypKRU = t.Id
    End Sub

#End Region

End Class
