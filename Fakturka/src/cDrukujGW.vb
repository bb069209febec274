' Prints or previews a warranty card for one document: the header, the logo, the title, the sale
' date, the seller and buyer boxes, the item table, the warranty terms and the signatures, all
' drawn with GDI+ onto PrintDocument pages. The constructor loads the document, its items and the
' company data. Drukuj or Podglad then builds a new PrintDocument from the saved printer,
' orientation, paper and margins, shows the dialogs, writes the choices back to the parameters,
' and either prints or opens a preview. BeginPrint creates the fonts and splits the warranty text
' into lines, each PrintPage call draws one page, and EndPrint disposes the fonts. The item
' cursor, the term index and the line counters live in fields between PrintPage calls, so the
' pages of one pass depend on being drawn in order.
Imports System.Drawing.Printing
Imports ADODB

Partial Public Class cDrukujGW
    Dim Glo As frmGlo
    Dim mBaza As cBaza
    Dim mTyp As Long
    Dim Id As Long
    ''' <summary>
    ''' Lines of the company warranty text, filled by BeginPrint; pozycjaOpisu is the next line to
    ''' draw and carries over from one page to the next.
    ''' </summary>
    Dim daneOpisu() As Object
    Dim pozycjaOpisu As Long
    ''' <summary>
    ''' Page number within the current card, counted from 1. It is set back to 0 when a copy starts,
    ''' so the first-page blocks are drawn again for each copy.
    ''' </summary>
    Dim _currentPageK As Long
    Dim Dok As cDok
    Dim Poz As cPozycja
    Dim Firma As cFirma
    ''' <summary>
    ''' Running item number shown in the LP column. It is reset only on a card's first page, so
    ''' numbering continues across page breaks.
    ''' </summary>
    Dim Lp As Long = 0
    Dim Lpk As Long = 0
    Dim _Podpis As Long
    Dim _Opis As Long
    Dim _Oryginal As Long
    Dim _Przesuniecie As Long
    Dim pageSetup As PageSetupDialog
    ''' <summary>
    ''' The event args of the page being drawn, stored so the drawing helpers can reach its
    ''' Graphics. They are valid only during a PrintPage call.
    ''' </summary>
    Private ee As PrintPageEventArgs
    Private WithEvents _PDoc As PrintDocument
    Private WithEvents previewDialog As PrintPreviewDialog
    Dim pd As PrintDialog
    Dim leftMargin As Decimal = 0
    Dim rightMargin As Decimal = 0
    Dim topMargin As Decimal = 0
    Dim bottomMargin As Decimal = 0
    Dim pageHeight As Decimal = 0
    Dim pageWidth As Decimal = 0
    ''' <summary>
    ''' Body line counter measured from topMargin. getCurrentY turns it into a Y position, and it is
    ''' compared against linesPerPage to decide page breaks.
    ''' </summary>
    Dim currentLine As Long
    Dim currentY As Decimal
    Dim _currentPage As Long = 0
    Dim _headerFont As Font
    Dim _bodyFont As Font
    Dim _defaultBrush As Brush = System.Drawing.Brushes.Black
    ''' <summary>
    ''' Fill for the table heading cells, chosen in the constructor and cast to Brush in drawRect.
    ''' </summary>
    Dim _tabelkaBrush
    Dim _defaultPen As Pen = New System.Drawing.Pen(Brushes.Black, 0.5)
    Dim _bodySmallFont As Font
    Dim _tabelkaFont As Font
    Dim _SmallFont As Font
    Dim bodyFontHeight As Decimal
    Dim linesPerPage As Long
    ''' <summary>
    ''' -1 while previewing and 0 for a print from Drukuj. It decides whether copies are appended
    ''' after the original.
    ''' </summary>
    Dim _podglad As Long
    ''' <summary>
    ''' Copies printed so far in this pass, compared against iloscKopii, the copy count read from
    ''' the "kopii" parameter.
    ''' </summary>
    Dim _iloscKopii As Long
    Dim headerHeight As Decimal
    Dim footerHeight As Decimal
    Dim iloscKopii As Long
    Dim ReportheaderR As RectangleF
    Dim bodyR As RectangleF
    Dim ReportFooterR As RectangleF


    Public Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object)
        Glo = gl
        mBaza = baza
        ' The copy count is read once here, so a change to the parameter takes effect only for a
        ' new instance.
        iloscKopii = mDanePodstawowe.mParametry.CzyJest("kopii", 0)

        ' When Szary is true, the table heading is filled white; otherwise it is filled light
        ' gray.
        If mDanePodstawowe.Szary = True Then
            _tabelkaBrush = Brushes.White
        Else
            _tabelkaBrush = Brushes.LightGray
        End If

        id = id
        Dok = New cDok(mBaza)
        Poz = New cPozycja(mBaza)
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' The items are selected by the loaded document's own Id, so the document lookup has to
        ' come first. Poczatek places the item cursor on the first item.
        Dok.CzyJest(id)
        Poz.NrDok = Dok.Id
        Poz.CzyJest()
        Poz.Poczatek()
    End Sub

    Public Sub Drukuj()
        ' Any failure in setup or printing shows a message and clears the saved printer name, so
        ' the next attempt falls back to the default printer.
        Try
            ' On the first call these objects are Nothing, and the empty Catch blocks absorb the
            ' resulting exceptions.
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
            _PDoc = New System.Drawing.Printing.PrintDocument
            ' The handler is attached in code because _PDoc is replaced on every call. BeginPrint
            ' and EndPrint are wired through Handles on the WithEvents field instead.
            AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage
            ' The saved printer is applied only when a name was stored; otherwise the system
            ' default printer stays in place.
            If mDanePodstawowe.mParametry.CzyJest("drukdokGW", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokGW", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokGWlandscape", 0)
            ' The saved paper kind is matched against this printer's sizes. If no size matches,
            ' the printer's default paper is kept.
            If mDanePodstawowe.mParametry.CzyJest("drukdokGWPaperSize", 0) <> 0 Then
                For Each p As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If p.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokGWPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = p
                        Exit For
                    End If
                Next
            End If
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            Dim m As New Margins
            ' Each margin falls back to 100 hundredths of an inch when its parameter is empty or
            ' is not a number that CInt accepts.
            Dim i As String = mDanePodstawowe.mParametry.CzyJest("lewymargind", 0)
            Try
                If i <> "" Then
                    m.Left = CInt(i)
                Else
                    m.Left = 100
                End If
            Catch
                m.Left = 100
            End Try
            i = mDanePodstawowe.mParametry.CzyJest("prawymargind", 0)
            Try
                If i <> "" Then
                    m.Right = CInt(i)
                Else
                    m.Right = 100
                End If
            Catch
                m.Right = 100
            End Try
            i = mDanePodstawowe.mParametry.CzyJest("goramargind", 0)
            Try
                If i <> "" Then
                    m.Top = CInt(i)
                Else
                    m.Top = 100
                End If
            Catch
                m.Top = 100
            End Try
            i = mDanePodstawowe.mParametry.CzyJest("dolmargind", 0)
            Try
                If i <> "" Then
                    m.Bottom = CInt(i)
                Else
                    m.Bottom = 100
                End If
            Catch
                m.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = m
            ' When printer choice is switched on, the print dialog comes first. The page setup
            ' dialog then hides its printer button so the printer cannot be chosen twice.
            If mDanePodstawowe.WyborDrukarki Then
                Dim _pd As New PrintDialog
                _pd.Document = _PDoc
                _pd.AllowPrintToFile = False
                Dim result As DialogResult = _pd.ShowDialog()
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            ' Cancelling page setup leaves without saving anything, so the stored settings stay as
            ' they were.
            Dim Dres As DialogResult = pageSetup.ShowDialog()
            If Dres = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            m = _PDoc.DefaultPageSettings.Margins
            ' The stored value is CLng(margin / 3.94) * 10. A left margin of 100 gives CLng(25.38)
            ' = 25, stored as 250, and the next call reads this value back through CInt as its
            ' starting margin.
            mDanePodstawowe.mParametry.Zapisz("lewymargind", CLng(m.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", CLng(m.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargind", CLng(m.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", CLng(m.Bottom / 3.94) * 10, 0)

            mDanePodstawowe.mParametry.Zapisz("drukdokGW", _PDoc.PrinterSettings.PrinterName, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokGWlandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokGWPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            ' Resets the per-pass state for a real print: the copy counter starts at 0, and
            ' _podglad = 0 lets PrintPage append the copies.
            _Oryginal = 1
            _iloscKopii = 0
            _podglad = 0
            ' Only an OK result reaches the printer. Cancel has already returned, and any other
            ' result skips printing.
            If Dres = Windows.Forms.DialogResult.OK Then
                _PDoc.Print()
            End If

        Catch

            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mDanePodstawowe.mParametry.Zapisz("drukdokGW", "", 0)
        End Try

    End Sub

    Public Sub Podglad()
        Try
            _Oryginal = 1
            ' Marks a preview pass, so PrintPage shows only the original and does not append
            ' copies.
            _podglad = -1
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
                ' Unlike Drukuj, this method also disposes the previous page setup dialog before
                ' making a new one.
                pageSetup.Dispose()
            Catch
            End Try
            _PDoc = New System.Drawing.Printing.PrintDocument
            AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage
            If mDanePodstawowe.mParametry.CzyJest("drukdokGW", 0) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukdokGW", 0)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukdokGWlandscape", 0)
            If mDanePodstawowe.mParametry.CzyJest("drukdokGWPaperSize", 0) <> 0 Then
                For Each p As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If p.Kind = mDanePodstawowe.mParametry.CzyJest("drukdokGWPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = p
                        Exit For
                    End If
                Next
            End If
            ' The dialog is a field declared WithEvents, so its Closed and KeyPress handlers
            ' follow each new instance assigned here.
            previewDialog = New PrintPreviewDialog

            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            Dim m As New Margins
            Dim i As String = mDanePodstawowe.mParametry.CzyJest("lewymargind", 0)
            Try
                If i <> "" Then
                    m.Left = CInt(i)
                Else
                    m.Left = 100

                End If
            Catch
                m.Left = 100
            End Try
            i = mDanePodstawowe.mParametry.CzyJest("prawymargind", 0)
            Try
                If i <> "" Then

                    m.Right = CInt(i)
                Else
                    m.Right = 100
                End If
            Catch
                m.Right = 100
            End Try
            i = mDanePodstawowe.mParametry.CzyJest("goramargind", 0)
            Try
                If i <> "" Then

                    m.Top = CInt(i)
                Else
                    m.Top = 100
                End If
            Catch
                m.Top = 100
            End Try
            i = mDanePodstawowe.mParametry.CzyJest("dolmargind", 0)
            Try
                If i <> "" Then

                    m.Bottom = CInt(i)
                Else
                    m.Bottom = 100
                End If
            Catch
                m.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = m
            If mDanePodstawowe.WyborDrukarki Then
                Dim _pd As New PrintDialog
                _pd.Document = _PDoc
                _pd.AllowPrintToFile = False
                Dim result As DialogResult = _pd.ShowDialog()
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim Dres As DialogResult = pageSetup.ShowDialog()
            If Dres = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            m = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymargind", CLng(m.Left / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("prawymargind", CLng(m.Right / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("goramargind", CLng(m.Top / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("dolmargind", CLng(m.Bottom / 3.94) * 10, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokGW", _PDoc.PrinterSettings.PrinterName, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokGWlandscape", _PDoc.DefaultPageSettings.Landscape, 0)
            mDanePodstawowe.mParametry.Zapisz("drukdokGWPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            _podglad = -1
            previewDialog.Document = _PDoc
            previewDialog.PrintPreviewControl.Zoom = 1
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            ' The preview opens as a non-modal MDI child through Show, so this method returns
            ' while the preview stays open.
            previewDialog.MdiParent = mDanePodstawowe._MDI
            With previewDialog
                ' Restores the size and position saved by previewDialog_Closed. When the stored
                ' width is 200 or less, or the height 50 or less, as when nothing has been saved
                ' yet, 686 by 456 is used.
                .Height = mDanePodstawowe.mParametry.CzyJest("heightdruk", 0)
                .Width = mDanePodstawowe.mParametry.CzyJest("widthdruk", 0)
                .Left = mDanePodstawowe.mParametry.CzyJest("leftdruk", 0)
                .Top = mDanePodstawowe.mParametry.CzyJest("topdruk", 0)

                If .Width <= 200 Then .Width = 686
                If .Height <= 50 Then .Height = 456
            End With
            ' KeyPreview lets previewDialog_KeyPress see Esc and Enter even when a child control
            ' has focus.
            previewDialog.KeyPreview = True
            previewDialog.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukdokGW", "", 0)
        End Try

    End Sub

    ''' <summary>
    ''' Draws the filled heading row of the item table, 1.5 body lines high, with five centred
    ''' captions. Pozycje uses the same column widths, so the two methods have to change together.
    ''' </summary>
    Private Sub Tabelka()

        Dim pozycjaX As Decimal = 0
        Dim rozmiar As Decimal
        rozmiar = CLng(bodyFontHeight * 1.5)
        ' Nazwa takes whatever width the fixed columns leave. With pageWidth 650, szLp 30,
        ' szWartosc 80 and szIlosc 50, Nazwa is 650 - 30 - 240 - 50 = 330, and the columns add up
        ' to 30 + 330 + 160 + 50 + 80 = 650.
        Dim size As Decimal = pageWidth - mDanePodstawowe.szLp - mDanePodstawowe.szWartosc * 3 - mDanePodstawowe.szIlosc
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        Dim szerokosc As Decimal = mDanePodstawowe.szLp
        Ramka("LP", _tabelkaFont, bodyR.Left + pozycjaX, currentY, szerokosc, rozmiar, 0, -1)

        pozycjaX = pozycjaX + szerokosc
        szerokosc = CLng(size)
        Ramka("Nazwa", _tabelkaFont, bodyR.Left + +pozycjaX, currentY, szerokosc, rozmiar, 0, -1)

        pozycjaX = pozycjaX + szerokosc
        szerokosc = mDanePodstawowe.szWartosc + mDanePodstawowe.szWartosc
        Ramka("Nr seryjny", _tabelkaFont, bodyR.Left + pozycjaX, currentY, szerokosc, rozmiar, 0, -1)

        pozycjaX = pozycjaX + szerokosc
        szerokosc = mDanePodstawowe.szIlosc
        Ramka("Ilość", _tabelkaFont, bodyR.Left + pozycjaX, currentY, szerokosc, rozmiar, 0, -1)

        pozycjaX = pozycjaX + szerokosc
        szerokosc = mDanePodstawowe.szWartosc
        Ramka("Gwarancja", _tabelkaFont, bodyR.Left + pozycjaX, currentY, szerokosc, rozmiar, 0, -1)

        pozycjaX = pozycjaX + szerokosc

    End Sub

    ''' <summary>
    ''' Draws one item row in the table columns, taking its values from Poz's current record and
    ''' using i as the LP number. The caller adds the row's first line to currentLine; this method
    ''' adds any extra wrapped lines.
    ''' </summary>
    Private Sub Pozycje(ByVal i As Long)
        Dim pozycjaX As Decimal = 0
        Dim pp
        Dim size As Decimal = pageWidth - mDanePodstawowe.szLp - mDanePodstawowe.szWartosc * 3 - mDanePodstawowe.szIlosc
        Dim czyOjinakN As Long = 0
        Dim wysokoscLini As Decimal = bodyFontHeight
        Dim wysokosOpisu As Decimal = 0
        Try
            ' Measuring with a width limit gives the wrapped height of the name in the Nazwa
            ' column.
            wysokosOpisu = ee.Graphics.MeasureString(Poz.Nazwa, _tabelkaFont, size).Height

            If ee.Graphics.MeasureString(Poz.Nazwa, _tabelkaFont).Width > size Then
                pp = ee.Graphics.MeasureString(Poz.Nazwa, _tabelkaFont).Width
                czyOjinakN = -1
            Else
                pp = 0
            End If
        Catch
        End Try

        If czyOjinakN = -1 Then
            If pp > 0 Then
                wysokoscLini = bodyFontHeight * CLng(pp / size + 0.51)
            Else
                wysokoscLini = bodyFontHeight * 2
            End If
        End If
        ' The row height is the wrapped name height rounded up to whole body lines. A name 2.3
        ' body lines tall gets a row 3 lines high.
        wysokoscLini = Math.Ceiling(wysokosOpisu / bodyFontHeight) * bodyFontHeight
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        Dim szerokosc As Decimal = mDanePodstawowe.szLp
        ' LP, name and serial number are left aligned; quantity and warranty are right aligned.
        ' Rows are not filled.
        Ramka(i, _tabelkaFont, bodyR.Left + pozycjaX, currentY, szerokosc, wysokoscLini, -1)

        pozycjaX = pozycjaX + szerokosc
        szerokosc = CLng(size)
        Ramka(Poz.Nazwa, _tabelkaFont, bodyR.Left + pozycjaX, currentY, szerokosc, wysokoscLini, -1)

        pozycjaX = pozycjaX + szerokosc
        szerokosc = mDanePodstawowe.szWartosc + mDanePodstawowe.szWartosc
        Ramka(Poz.nrSeryjny, _tabelkaFont, bodyR.Left + pozycjaX, currentY, szerokosc, wysokoscLini, -1)

        pozycjaX = pozycjaX + szerokosc
        szerokosc = mDanePodstawowe.szIlosc
        Ramka(Poz.Ilosc, _tabelkaFont, bodyR.Left + pozycjaX, currentY, szerokosc, wysokoscLini, 1)

        pozycjaX = pozycjaX + szerokosc
        szerokosc = mDanePodstawowe.szWartosc
        Ramka(Poz.Gw, _tabelkaFont, bodyR.Left + pozycjaX, currentY, szerokosc, wysokoscLini, 1)

        pozycjaX = pozycjaX + szerokosc
        ' Advances by the wrapped lines beyond the first. A name 2.5 times wider than the column
        ' gives CLng(3.01) = 3 lines, so 2 lines are added here and the caller adds the last one.
        If czyOjinakN = -1 Then
            If pp > 0 Then
                currentLine = currentLine + (CLng(pp / size + 0.51) - 1)
            Else
                currentLine = currentLine + 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws line i of the warranty terms in 7-point text without a border, indented 10 units, and
    ''' advances currentLine by the lines it used. An empty line draws nothing and does not advance.
    ''' </summary>
    Private Sub Opis(ByVal i)
        Dim pp
        Dim czyOjinak As Boolean
        Dim wysokosOpisu As Decimal = CLng(bodyFontHeight * 4)
        If daneOpisu(i) <> "" Then
            Dim fn As Font
            Try
                fn = New Font("Arial", 7)
            Catch

                fn = New Font("New Currier", 7)
            End Try
            pp = ee.Graphics.MeasureString(daneOpisu(i), fn).Width
            pp = ee.Graphics.MeasureString(daneOpisu(i), fn).Height
            ' A term that fits on one line takes one body line.
            wysokosOpisu = bodyFontHeight
            Try
                pp = ee.Graphics.MeasureString(daneOpisu(i), fn).Width
                If pp > pageWidth - 20 Then
                    pp = ee.Graphics.MeasureString(daneOpisu(i), fn).Width
                    czyOjinak = True
                Else
                    pp = 0
                End If
            Catch
            End Try
            If czyOjinak Then
                If pp > 0 Then
                    ' Example: text 1.7 times the box width gives CLng(2.21) = 2 lines.
                    wysokosOpisu = bodyFontHeight * CLng(pp / (pageWidth - 20) + 0.51)
                Else
                    wysokosOpisu = bodyFontHeight * 2
                End If
            End If
            currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

            Ramka2(daneOpisu(i), fn, bodyR.Left + 10, currentY, pageWidth - 20, wysokosOpisu, -1)
            ' The height is rounded back to whole lines, so the next term starts on the line after
            ' this one.
            currentLine = currentLine + CLng(wysokosOpisu / bodyFontHeight)
            fn.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Leaves two blank lines, then prints the receiver's name on the left and the issuer's name in
    ''' the right half, two lines lower the dotted signature lines, and on the next line their
    ''' captions. This adds 5 to currentLine, within the 6 lines that PrintPage checks for.
    ''' </summary>
    Private Sub Podpis()
        currentLine = currentLine + 1
        currentLine = currentLine + 1
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ee.Graphics.DrawString(Dok.Osoba, _bodyFont, _defaultBrush, bodyR.Left + 100, currentY)
        ee.Graphics.DrawString(Dok.Wystawil, _bodyFont, _defaultBrush, bodyR.Left + pageWidth / 2 + 100, currentY)
        currentLine = currentLine + 1
        currentLine = currentLine + 1
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("....................................", _bodyFont, _defaultBrush, bodyR.Left + 100, currentY)

        ee.Graphics.DrawString("....................................", _bodyFont, _defaultBrush, bodyR.Left + pageWidth / 2 + 100, currentY)
        currentLine = currentLine + 1
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("(Odebrał)", _SmallFont, _defaultBrush, bodyR.Left + 100, currentY)
        ee.Graphics.DrawString("(Wystawił(a))", _SmallFont, _defaultBrush, bodyR.Left + pageWidth / 2 + 90, currentY)
        ' With VatBezPodpisu = 1, two more lines are added after the signature block.
        If mDanePodstawowe.VatBezPodpisu = 1 Then
            currentLine = currentLine + 2
        End If


    End Sub
    ''' <summary>
    ''' Draws the rule under the header, "Strona" with the page number on the right, and the
    ''' document type name, number and date followed by "Gwarancja" on the left. The page number
    ''' counts every page in the pass, copies included.
    ''' </summary>
    Private Sub Naglowek()
        ee.Graphics.DrawLine(_defaultPen, ReportheaderR.Left, ReportheaderR.Bottom + 1, ReportheaderR.Right, ReportheaderR.Bottom + 1)
        RightText(ee.Graphics, "Strona " + _currentPage.ToString, _headerFont, _defaultBrush, ReportheaderR)
        Dim str = "Gwarancja"
        Dim ty As New cTypDok(mBaza)
        ty.CzyJest(Dok.Typ)
        LeftText(ee.Graphics, ty.Nazwa & " Nr " & Dok.Nazwa & " z dnia " & Dok.Sprz & "          " & str, _headerFont, _defaultBrush, ReportheaderR)
    End Sub

    ''' <summary>
    ''' "ostatnia" is added only when HasMorePages is already False. Each caller in PrintPage
    ''' therefore sets HasMorePages before calling this method.
    ''' </summary>
    Private Sub Stopka()
        Dim str As String = ""
        If ee.HasMorePages = False Then
            str = "ostatnia"
        End If

        ee.Graphics.DrawLine(_defaultPen, bodyR.Left, bodyR.Bottom, bodyR.Right, bodyR.Bottom)
        RightText(ee.Graphics, "Strona " + _currentPage.ToString + " " + str, _SmallFont, _defaultBrush, ReportFooterR)
        ' Licencja = 1 selects the short credit line; any other value selects the long one.
        If mDanePodstawowe.Licencja = 1 Then
            LeftText(ee.Graphics, "DRUK: Mega Fakturka ", _SmallFont, _defaultBrush, ReportFooterR)
        Else
            LeftText(ee.Graphics, "DRUK: Mega Fakturka - prosty program do fakturowania  www.program-druk.example", _SmallFont, _defaultBrush, ReportFooterR)

        End If
    End Sub

    ''' <summary>
    ''' Draws the buyer box in the right half of the page at currentLine, with height y2 - 3, and
    ''' writes the name, the street, the postal code and city, and the NIP inside it. Only currentY
    ''' changes; currentLine is left to the caller.
    ''' </summary>
    Private Sub Nabywca(ByVal x2 As Long, ByVal y2 As Long)

        Dim f As Font
        Try
            f = New Font("Arial", 10, FontStyle.Bold)
        Catch
            f = New Font("New Currier", 10, FontStyle.Bold)
        End Try
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        ' ilosc is the number of body lines kept for the buyer name: its measured width divided by
        ' the box width, plus a half. The address lines are placed below it.
        Dim ilosc As Long = Val(ee.Graphics.MeasureString("Nabywca: " + Dok.NazwaK, f).Width / x2 + 0.5)
        Dim rec As New RectangleF(bodyR.Left + x2 + 3 + 10, currentY, x2, bodyFontHeight * ilosc)

        LeftText(ee.Graphics, "Nabywca: " + Dok.NazwaK, f, _defaultBrush, rec)
        currentY = getCurrentY(currentLine + ilosc + 1, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("" + Dok.Ulica, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)
        currentY = getCurrentY(currentLine + ilosc + 2, topMargin, bodyFontHeight)

        ee.Graphics.DrawString(Dok.KodPoczt + " " + Dok.Miasto, _bodySmallFont, _defaultBrush, bodyR.Left + x2 + 3 + 10, currentY)
        currentY = getCurrentY(currentLine + ilosc + 3, topMargin, bodyFontHeight)
        Dim nip2 As String = ""
        ' A second NIP value, when present, is written in front of the main NIP with a space
        ' between them.
        If Dok.Nip2 <> "" Then
            nip2 = Dok.Nip2 & " "
        End If
        ee.Graphics.DrawString("NIP: " + nip2 + Dok.Nip, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)
        currentY = getCurrentY(currentLine + ilosc + 4, topMargin, bodyFontHeight)

    End Sub

    ''' <summary>
    ''' Draws the seller block in the left half, starting at currentLine, and returns the number of
    ''' body lines it takes. PrintPage uses that count to size the buyer box and to move currentLine
    ''' past both blocks.
    ''' </summary>
    Private Function Sprzedawca(ByVal x2 As Long, ByVal y2 As Long) As Long

        Dim f As Font
        Try
            f = New Font("Arial", 10, FontStyle.Bold)
        Catch
            f = New Font("New Currier", 10, FontStyle.Bold)
        End Try
        Dim startY As Decimal = getCurrentY(currentLine, topMargin, bodyFontHeight)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)

        ' Estimated number of lines for the wrapped seller name, computed as in Nabywca. The
        ' rectangle uses the bold font's own line height, plus 2.
        Dim ilosc As Long = Val(ee.Graphics.MeasureString("Sprzedawca: " + Firma.Nazwa, f).Width / x2 + 0.5)
        Dim rec As New RectangleF(bodyR.Left + 10, currentY, x2, Val(f.GetHeight(ee.Graphics) + 2) * ilosc)
        LeftText(ee.Graphics, "Sprzedawca: " + Firma.Nazwa, f, _defaultBrush, rec)
        currentY = getCurrentY(currentLine + ilosc + 1, topMargin, bodyFontHeight)
        ee.Graphics.DrawString(Firma.KodPoczt + " " + Firma.Miejscowosc + ", " + Firma.Ulica, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        currentY = getCurrentY(currentLine + ilosc + 2, topMargin, bodyFontHeight)
        Dim nip2 As String = ""
        Dim regon As String
        If Firma.Regon <> "" Then
            regon = "  Regon:" + Firma.Regon
        End If
        If Firma.Nip2 <> "" Then
            nip2 = Firma.Nip2 & " "
        End If
        ee.Graphics.DrawString("NIP: " + nip2 + Firma.Nip + regon, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        currentY = getCurrentY(currentLine + ilosc + 3, topMargin, bodyFontHeight)
        Dim tel As String = ""
        ' Builds a contact line such as "tel: A , B fax: C". Each part appears only when its field
        ' is not empty, and the label "tel:" or "fax:" comes from whichever part is first.
        If Firma.Tel1 <> "" Then
            tel = "tel: " & Firma.Tel1
        End If
        If Firma.Tel2 <> "" Then
            If tel = "" Then
                tel = "tel: " & Firma.Tel2
            Else
                tel = tel + " , " & Firma.Tel2
            End If
        End If
        If Firma.Fax <> "" Then
            If tel = "" Then
                tel = "fax: " & Firma.Fax
            Else
                tel = tel & " fax: " & Firma.Fax
            End If
        End If
        ee.Graphics.DrawString(tel, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        ' The email line is drawn only when an email is set, but its line is always counted. The
        ' count is ilosc + 5, so the box height is (ilosc + 5) body lines minus 3.
        Dim ii As Long = ilosc + 4
        If Firma.Email <> "" Then
            currentY = getCurrentY(currentLine + ii, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("Email: " + Firma.Email, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        End If
        ii = ii + 1
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, startY + 6, x2, getCurrentY(ii, 0, bodyFontHeight) - 3)
        Return ii
    End Function

    ''' <summary>
    ''' Draws the "ORYGINAŁ" box in the left half at the field currentLine.
    ''' </summary>
    Private Sub Oryginal(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim RecOriginal As New RectangleF(bodyR.Left, currentY, x2, bodyFontHeight)

        centerText(ee.Graphics, "ORYGINAŁ", _bodySmallFont, _defaultBrush, RecOriginal)

    End Sub

    ''' <summary>
    ''' Draws the sale date box in the right half, with the label centred in its left half and the
    ''' date in its right half.
    ''' </summary>
    Private Sub DataSp(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)

        Dim rec As New RectangleF(bodyR.Left + x2 + 3, currentY, x2 / 2, bodyFontHeight)
        centerText(ee.Graphics, "z dnia:", _bodySmallFont, _defaultBrush, rec)
        rec = New RectangleF(bodyR.Left + x2 / 2 + x2 + 3, currentY, x2 / 2, bodyFontHeight)
        centerText(ee.Graphics, Dok.Sprz, _bodyFont, _defaultBrush, rec)
    End Sub

    ''' <summary>
    ''' Draws the title box in the left half: the document type name and number in 14-point bold,
    ''' centred.
    ''' </summary>
    Private Sub Faktura(ByVal x2 As Long, ByVal y2 As Long)
        Dim f As Font
        Try
            f = New Font("Arial", 14, FontStyle.Bold)
        Catch
            f = New Font("New Currier", 14, FontStyle.Bold)
        End Try
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3)
        Dim rec As New RectangleF(bodyR.Left, currentY + 6, x2, y2 - 3)
        Dim ty As New cTypDok(mBaza)
        ty.CzyJest(Dok.Typ)
        centerText(ee.Graphics, ty.Nazwa & " Nr " & Dok.Nazwa, f, _defaultBrush, rec)

    End Sub

    ''' <summary>
    ''' Draws the "ORYGINAŁ" box in the right half. Its currentLine parameter hides the field, so
    ''' the field is not moved.
    ''' </summary>
    Private Sub Oryginal2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + 3 + x2, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rec As New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, "ORYGINAŁ", _bodySmallFont, _defaultBrush, rec)

    End Sub

    ''' <summary>
    ''' Draws the sale date box in the right half at the given line, with the label "Data sprzedaży"
    ''' beside the date. The field currentLine is left unchanged.
    ''' </summary>
    Private Sub DataSp2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rec As New RectangleF(bodyR.Left + x2 + 3, currentY, x2 / 2, bodyFontHeight)
        centerText(ee.Graphics, "Data sprzedaży", _bodySmallFont, _defaultBrush, rec)
        rec = New RectangleF(bodyR.Left + x2 / 2 + x2 + 3, currentY, x2 / 2, bodyFontHeight)
        centerText(ee.Graphics, Dok.Sprz, _bodyFont, _defaultBrush, rec)

    End Sub

    ''' <summary>
    ''' Draws the title box in the right half at the given line, with the document type and number
    ''' centred in 14-point bold.
    ''' </summary>
    Private Sub Faktura2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        Dim f As Font
        Try
            f = New Font("Arial", 14, FontStyle.Bold)
        Catch
            f = New Font("New Currier", 14, FontStyle.Bold)
        End Try
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        Dim rec As New RectangleF(bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        Dim ty As New cTypDok(mBaza)
        ty.CzyJest(Dok.Typ)

        centerText(ee.Graphics, ty.Nazwa & " Nr " & Dok.Nazwa, f, _defaultBrush, rec)

    End Sub

    ''' <summary>
    ''' Draws a box in the left half with y2 - 3 height and tries to centre the company logo file
    ''' inside it. Any failure to load or draw the image is swallowed, which leaves an empty box.
    ''' </summary>
    Private Sub logo(ByVal x2 As Long, ByVal y2 As Long)
        Dim f As Font
        Try
            f = New Font("Arial", 14, FontStyle.Bold)
        Catch
            f = New Font("New Currier", 14, FontStyle.Bold)
        End Try
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3)
        Try
            Using img As Image = Image.FromFile(Firma.Logo)
            ' The offsets are half the space left in the box after the image size is scaled
            ' through its resolution, so the image lands in the middle.
            Dim l As Double = (x2 - img.Size.Width * 72 / img.HorizontalResolution * 1.357) / 2
            Dim t As Double = (y2 - img.Size.Height * 72 / img.HorizontalResolution * 1.375) / 2
            drawLogo(ee.Graphics, bodyR.Left + l, currentY + t, img)
            End Using
        Catch
        End Try


    End Sub

    ''' <summary>
    ''' Draws the image at its own size with its top-left corner at the given point.
    ''' </summary>
    Private Sub drawLogo(ByVal g As Graphics, ByVal left As Decimal, ByVal top As Decimal, ByVal im As Image)
        Dim pp As New System.Drawing.PointF
        pp.X = left
        pp.Y = top
        g.DrawImage(im, pp)
    End Sub

    ''' <summary>
    ''' Attached by AddHandler in Drukuj and Podglad. Page 1 carries the logo, title, sale date,
    ''' seller and buyer; every page carries the header, the table heading, as many items and lines
    ''' of the warranty terms as fit, and the footer. When printing (not previewing), the whole
    ''' card is repeated iloscKopii times as copies.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' Every helper draws on this page's Graphics through ee.
        ee = e
        ' _currentPage runs over the whole pass, while _currentPageK restarts for each card.
        _currentPage = _currentPage + 1
        ' Each print or preview pass starts again with a new card.
        If _currentPage = 1 Then _currentPageK = 0
        _currentPageK = _currentPageK + 1

        ' The bounds are taken again on every page from MarginBounds, which reflects the margins
        ' chosen in page setup.
        leftMargin = e.MarginBounds.Left
        rightMargin = e.MarginBounds.Right
        topMargin = e.MarginBounds.Top
        bottomMargin = e.MarginBounds.Bottom
        pageWidth = e.MarginBounds.Width
        pageHeight = e.MarginBounds.Height
        bodyFontHeight = _bodyFont.GetHeight(e.Graphics)
        headerHeight = _headerFont.GetHeight(e.Graphics)
        footerHeight = _SmallFont.GetHeight(e.Graphics)
        ReportheaderR = New RectangleF(leftMargin, topMargin, pageWidth, headerHeight)
        ' The body lies between the header band and the footer band.
        bodyR = New RectangleF(leftMargin, topMargin + headerHeight, pageWidth, pageHeight - headerHeight - footerHeight)
        ReportFooterR = New RectangleF(leftMargin, bottomMargin - footerHeight, pageWidth, footerHeight)
        ' The last body line leaves room for the footer.
        linesPerPage = CLng(Math.Floor((bottomMargin - footerHeight - topMargin) / bodyFontHeight)) - 1

        ' The body starts two lines below topMargin, under the header. With top 100, bottom 1069,
        ' footer 12 and body height 15, linesPerPage is floor(957 / 15) - 1 = 62.
        currentLine = 2
        Naglowek()

        Dim x2 As Long = CLng((pageWidth - 3) / 2)
        Dim y2 As Long = CLng(bodyFontHeight * 3)

        If _currentPageK = 1 Then
            ' A new pass over the items, so preview and print each start from the first one.
            Poz.Poczatek()
            Lp = 0
            pozycjaOpisu = 0
            logo(x2, y2 * 3)
            Faktura2(x2, y2, currentLine)
            Oryginal2(x2, y2, currentLine + 3)
            DataSp2(x2, y2, currentLine + 6)
            currentLine = currentLine + 10
            Dim wys As Long = Sprzedawca(x2, y2)
            ' The buyer box gets the same height as the seller block, converted from lines with a
            ' zero top offset.
            Nabywca(x2, CLng(getCurrentY(wys, 0, bodyFontHeight)))
            currentLine = currentLine + wys + 1
        End If

        ' The table heading is repeated on every page before the items.
        Tabelka()
        ' The heading is 1.5 lines tall, so the first item starts two lines lower.
        currentLine = currentLine + 2

        ' Each item is checked for room before it is drawn. At a break, the item cursor and Lp
        ' stay where they are, so the next page resumes with the same item.
        Do While Not Poz.CzyKoniec
            If currentLine >= linesPerPage Then
                e.HasMorePages = True
                Stopka()
                Exit Sub
            End If
            Lp = Lp + 1
            Pozycje(Lp)
            currentLine = currentLine + 1
            Poz.Nastepny()
        Loop

        ' Leaves a blank line between the table and the warranty terms. Those terms continue from
        ' pozycjaOpisu across page breaks.
        currentLine = currentLine + 1
        Do While pozycjaOpisu <= UBound(daneOpisu)
            If currentLine >= linesPerPage Then
                e.HasMorePages = True
                Stopka()
                Exit Sub
            End If
            Opis(pozycjaOpisu)
            pozycjaOpisu = pozycjaOpisu + 1
        Loop

        ' The signature block needs six lines.
        If currentLine + 6 >= linesPerPage Then
            e.HasMorePages = True
            Stopka()
            Exit Sub
        End If
        Podpis()

        ' The copies follow the original only on paper; the preview shows the original.
        If _podglad = 0 And _iloscKopii < iloscKopii Then
            ' Starts a copy on the next page. Resetting _currentPageK makes that page the first of
            ' a new card, which rewinds the items and terms.
            _iloscKopii = _iloscKopii + 1
            _Oryginal = 2
            _currentPageK = 0
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        Stopka()
    End Sub

    ''' <summary>
    ''' Runs at the start of every print or preview pass. It resets the page count and creates the
    ''' fonts in World units, so they scale with the page's units.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
        _currentPage = 0
        Try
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
        ' An empty warranty text still splits into one empty line. The terms loop then runs once
        ' and Opis draws nothing.
        daneOpisu = Split(Firma.Gw, vbCrLf)
        pozycjaOpisu = 0
    End Sub

    ''' <summary>
    ''' Rounds the rectangle to whole units. When _Wypelnij is -1 it fills with _tabelkaBrush first,
    ''' then always draws the border with _defaultPen.
    ''' </summary>
    Private Sub drawRect(ByVal g As Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Long = 0)
        If _Wypelnij = -1 Then
            g.FillRectangle(CType(_tabelkaBrush, Brush), CLng(left), CLng(top), CLng(width), CLng(height))

        End If
        g.DrawRectangle(_defaultPen, CLng(left), CLng(top), CLng(width), CLng(height))
    End Sub

    ''' <summary>
    ''' Disposes the fonts made in BeginPrint, so the two events pair up for each pass.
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

    ''' <summary>
    ''' The text wraps inside rect and is centred both horizontally and vertically.
    ''' </summary>
    Private Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As StringFormat = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, sf)
    End Sub

    Private Sub RightText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As StringFormat = New StringFormat
        sf.Alignment = StringAlignment.Far
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub

    Private Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As StringFormat = New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub

    ''' <summary>
    ''' Draws a bordered cell, optionally filled, with its text inset 1 unit on each side. polozenie
    ''' -1, 0 and 1 align the text left, centre and right; any other value draws only the border.
    ''' </summary>
    Private Sub Ramka(ByVal tekst As String, ByVal _Font As Font, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, ByVal polozenie As Long, Optional ByVal wypelnienie As Long = 0)
        drawRect(ee.Graphics, _defaultPen, left, top, width, height, wypelnienie)
        Dim rec As New RectangleF(left + 1, top, width - 2, height)
        Select Case polozenie
            Case -1
                LeftText(ee.Graphics, tekst, _Font, _defaultBrush, rec)
            Case 0
                centerText(ee.Graphics, tekst, _Font, _defaultBrush, rec)
            Case 1
                RightText(ee.Graphics, tekst, _Font, _defaultBrush, rec)
        End Select

    End Sub

    ''' <summary>
    ''' Draws only the text with the same inset and alignment as Ramka. It draws no border and no
    ''' fill.
    ''' </summary>
    Private Sub Ramka2(ByVal tekst As String, ByVal _Font As Font, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, ByVal polozenie As Long, Optional ByVal wypelnienie As Long = 0)

        Dim rec As New RectangleF(left + 1, top, width - 2, height)
        Select Case polozenie
            Case -1
                LeftText(ee.Graphics, tekst, _Font, _defaultBrush, rec)
            Case 0
                centerText(ee.Graphics, tekst, _Font, _defaultBrush, rec)
            Case 1
                RightText(ee.Graphics, tekst, _Font, _defaultBrush, rec)
        End Select

    End Sub

    ''' <summary>
    ''' Size and position are saved only in the Normal window state, so a maximized or minimized
    ''' preview does not overwrite the stored layout that Podglad reads.
    ''' </summary>
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, 0)
                mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, 0)
                mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, 0)
                mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, 0)
            End With

        End If

    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview.
        If e.KeyChar = Chr(27) Then
            previewDialog.Close()
        End If
        ' Enter sends the document to the printer. _podglad is still -1 here, so this pass prints
        ' the original without copies.
        If e.KeyChar = Chr(13) Then
            _PDoc.Print()
        End If
    End Sub

End Class
