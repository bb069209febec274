' Prints an envelope with the company's address as sender and a recipient address taken from the
' form's text boxes. Drukuj and Podglad each build a new PrintDocument from stored per-user
' parameters (printer, orientation, paper size, margins), show an optional printer dialog and then
' the page setup dialog, and save the chosen settings back. Drukuj then prints, and Podglad opens
' a non-modal preview. Every print job runs BeginPrint to create the fonts, then _PDoc_PrintPage
' to draw the single page, then EndPrint to dispose them. The address properties must be set
' before the radio button changes, because rbkontrahent_CheckedChanged copies them into the text
' boxes the page is drawn from.
Imports System.Drawing.Printing

Public Class frmKoperta
    ''' <summary>
    ''' The fields ending in "Od", together with mOdbiorca and mOdbiorca2, form one recipient
    ''' address, and mKontrahent, mUlica, mKodPocztowy and mMiejscowosc form the other.
    ''' rbkontrahent_CheckedChanged chooses between the two sets.
    ''' </summary>
    Protected mKodPocztowyOd As String
    Protected mMiejscowoscOd As String

    Protected mOdbiorca As String
    Protected mOdbiorca2 As String
    Protected mUlicaOd As String
    Protected mKodPocztowy As String
    Protected mMiejscowosc As String
    Protected mKontrahent As String
    Protected mUlica As String


    ''' <summary>
    ''' Database handle passed to cFirma on every printed page, so the sender block reflects the
    ''' company record at print time.
    ''' </summary>
    Private mBaza As cBaza
    Private Glo As Object
    Dim pageSetup As PageSetupDialog
    ''' <summary>
    ''' Set to the latest PrintPage arguments on each page.
    ''' </summary>
    Dim ee As PrintPageEventArgs
    ' The document to be printed.
    Private WithEvents _PDoc As PrintDocument
    ''' <summary>
    ''' WithEvents re-binds previewDialog_KeyPress each time Podglad creates a new preview dialog.
    ''' </summary>
    Dim WithEvents previewDialog As PrintPreviewDialog
    Dim pd As PrintDialog
    ' Fonts.
    Private _headerFont As Font
    Private _bodyFont As Font
    ' Pens and Brushes.
    Private _defaultBrush As Brush = Brushes.Black
    Private _tabelkaBrush As Brush = Brushes.LightGray
    Private _defaultPen As New Pen(Brushes.Black, 0.5)

    Private _bodySmallFont As Font, _tabelkaFont As Font
    Private _SmallFont As Font

    ' Margins and line spacing information.
    Private leftMargin As Decimal = 0
    Private rightMargin As Decimal = 0
    Private topMargin As Decimal = 0
    Private bottomMargin As Decimal = 0
    Private pageHeight As Decimal = 0
    Private pageWidth As Decimal = 0
    Private headerHeight As Decimal
    Private footerHeight As Decimal
    Private _bigFont As Font
    Private _Font As Font
    Private bodyFontHeight As Decimal
    Private linesPerPage As Long
    Dim ReportheaderR, bodyR, ReportFooterR As RectangleF
    Dim Firma As cFirma

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        Glo = gl
        mBaza = baza
        ' KeyPreview sends keys to frmKoperta_KeyPress before the focused control sees them, so
        ' Esc closes the form from any field.
        Me.KeyPreview = True
        InitializeComponent()
    End Sub

    Public Property Odbiorca() As String
        Get
            Return mOdbiorca
        End Get
        Set(ByVal value As String)
            mOdbiorca = value
        End Set
    End Property

    Public Property Odbiorca2() As String
        Get
            Return mOdbiorca2
        End Get
        Set(ByVal value As String)
            mOdbiorca2 = value
        End Set
    End Property

    Public Property UlicaOd() As String
        Get
            Return mUlicaOd
        End Get
        Set(ByVal value As String)
            mUlicaOd = value
        End Set
    End Property

    Public Property KodPocztowyOd() As String
        Get
            Return mKodPocztowyOd
        End Get
        Set(ByVal value As String)
            mKodPocztowyOd = value
        End Set
    End Property

    Public Property MiejscowoscOd() As String
        Get
            Return mMiejscowoscOd
        End Get
        Set(ByVal value As String)
            mMiejscowoscOd = value
        End Set
    End Property

    Public Property Kontrahent() As String
        Get
            Return mKontrahent
        End Get
        Set(ByVal value As String)
            mKontrahent = value
        End Set
    End Property

    Public Property Ulica() As String
        Get
            Return mUlica
        End Get
        Set(ByVal value As String)
            mUlica = value
        End Set
    End Property

    Public Property KodPocztowy() As String
        Get
            Return mKodPocztowy
        End Get
        Set(ByVal value As String)
            mKodPocztowy = value
        End Set
    End Property

    Public Property Miejscowosc() As String
        Get
            Return mMiejscowosc
        End Get
        Set(ByVal value As String)
            mMiejscowosc = value
        End Set
    End Property
    
    Private Sub btWydruk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWydruk.Click
        Drukuj()
    End Sub

    ''' <summary>
    ''' Disposes the objects left from a previous run first. On the first call they are Nothing, so
    ''' the Dispose calls throw and the empty Catch blocks swallow the errors.
    ''' </summary>
    Public Sub Drukuj()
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
        Try
            _PDoc = New PrintDocument
            AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage
            ' An empty stored printer name leaves the PrintDocument on the system default printer.
            ' This is also what the Catch block at the end produces by clearing "drukkop".
            If mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukkopertalandscape", idUzytkownik)
            ' A stored paper kind of 0 keeps the printer's default paper. Otherwise the first size
            ' whose Kind matches is chosen, and if none matches the default is kept.
            If mDanePodstawowe.mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) <> 0 Then
                For Each pSize As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If pSize.Kind = mDanePodstawowe.mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = pSize
                        Exit For
                    End If
                Next
            End If

            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            Dim pMargins As New Margins
            ' Each stored margin string is assigned to an Integer margin. An empty string, or one
            ' that fails conversion and throws, falls back to 100 hundredths of an inch.
            Dim ll As String = CType(mDanePodstawowe.mParametry.CzyJest("lewymarkop", idUzytkownik), String)
            Try
                If ll <> "" Then
                    pMargins.Left = ll
                Else
                    pMargins.Left = 100
                End If
            Catch
                pMargins.Left = 100
            End Try
            ll = CType(mDanePodstawowe.mParametry.CzyJest("prawymarkop", idUzytkownik), String)
            Try
                If ll <> "" Then
                    pMargins.Right = ll
                Else
                    pMargins.Right = 100
                End If
            Catch
                pMargins.Right = 100
            End Try

            ll = CType(mDanePodstawowe.mParametry.CzyJest("goramarkop", idUzytkownik), String)
            Try
                If ll <> "" Then
                    pMargins.Top = ll
                Else
                    pMargins.Top = 100
                End If
            Catch
                pMargins.Top = 100
            End Try

            ll = CType(mDanePodstawowe.mParametry.CzyJest("dolmarkop", idUzytkownik), String)
            Try
                If ll <> "" Then
                    pMargins.Bottom = ll
                Else
                    pMargins.Bottom = 100
                End If
            Catch
                pMargins.Bottom = 100
            End Try


            _PDoc.DefaultPageSettings.Margins = pMargins

            Dim PrintDialog2 As PrintDialog
            ' When printer choice is enabled, the print dialog runs first and Cancel leaves before
            ' anything is saved. The page setup dialog then hides its printer button, because the
            ' printer has already been chosen.
            If WyborDrukarki Then
                PrintDialog2 = New PrintDialog
                pd = PrintDialog2
                PrintDialog2.Document = _PDoc
                PrintDialog2.AllowPrintToFile = False
                Select Case PrintDialog2.ShowDialog
                    Case Windows.Forms.DialogResult.Cancel
                        Exit Sub
                End Select
                pageSetup.AllowPrinter = False
            End If

            ' Cancel here also exits before any setting is saved, so only confirmed choices are
            ' stored.
            Dim wynik As DialogResult = pageSetup.ShowDialog()
            Select Case wynik
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select

            pMargins = _PDoc.DefaultPageSettings.Margins
            ' Each margin is divided by 3.94, rounded by CLng and multiplied by 10 before it is
            ' stored. For example, a left margin of 100 gives 100 / 3.94 = 25.38, which rounds to
            ' 25 and is saved as "250", and that value is read back as the margin on the next
            ' call.
            mDanePodstawowe.mParametry.Zapisz("lewymarkop", CType((CLng((pMargins.Left / 3.94)) * 10), String), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymarkop", CType((CLng((pMargins.Right / 3.94)) * 10), String), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramarkop", CType((CLng((pMargins.Top / 3.94)) * 10), String), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmarkop", CType((CLng((pMargins.Bottom / 3.94)) * 10), String), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkop", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkopertalandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkopertaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            ' At this point wynik can only be a result other than Cancel, so the job is sent to
            ' the printer only when the dialog returned OK.
            If wynik = Windows.Forms.DialogResult.OK Then
                ' Print the document.
                _PDoc.Print()
            End If
        Catch ex As Exception
            ' Any error clears the stored printer name, so the next call falls back to the default
            ' printer rather than repeating a failing name.
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukkop", "", idUzytkownik)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same setup, dialog and save sequence as Drukuj, but ends by opening a preview
    ''' instead of printing. The preview runs the same BeginPrint, PrintPage and EndPrint handlers.
    ''' </summary>
    Public Sub Podglad()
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

        Try
            _PDoc = New PrintDocument
            AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage
            If mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukkopertalandscape", idUzytkownik)
            If mDanePodstawowe.mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) <> 0 Then
                For Each pSize As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If pSize.Kind = mDanePodstawowe.mParametry.CzyJest("drukkopertaPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = pSize
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog

            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            Dim pMargins As New Margins
            Dim ll As String = CType(mDanePodstawowe.mParametry.CzyJest("lewymarkop", idUzytkownik), String)
            Try
                If ll <> "" Then
                    pMargins.Left = ll
                Else
                    pMargins.Left = 100
                End If
            Catch
                pMargins.Left = 100
            End Try
            ll = CType(mDanePodstawowe.mParametry.CzyJest("prawymarkop", idUzytkownik), String)
            Try
                If ll <> "" Then
                    pMargins.Right = ll
                Else
                    pMargins.Right = 100
                End If
            Catch
                pMargins.Right = 100
            End Try

            ll = CType(mDanePodstawowe.mParametry.CzyJest("goramarkop", idUzytkownik), String)
            Try
                If ll <> "" Then
                    pMargins.Top = ll
                Else
                    pMargins.Top = 100
                End If
            Catch
                pMargins.Top = 100
            End Try

            ll = CType(mDanePodstawowe.mParametry.CzyJest("dolmarkop", idUzytkownik), String)
            Try
                If ll <> "" Then
                    pMargins.Bottom = ll
                Else
                    pMargins.Bottom = 100
                End If
            Catch
                pMargins.Bottom = 100
            End Try


            ' These margins reach PrintPage as e.MarginBounds, which positions both address
            ' blocks.
            _PDoc.DefaultPageSettings.Margins = pMargins

            Dim PrintDialog2 As PrintDialog
            If WyborDrukarki Then
                PrintDialog2 = New PrintDialog
                pd = PrintDialog2
                PrintDialog2.Document = _PDoc
                PrintDialog2.AllowPrintToFile = False
                Select Case PrintDialog2.ShowDialog
                    Case Windows.Forms.DialogResult.Cancel
                        Exit Sub
                End Select
                pageSetup.AllowPrinter = False
            End If

            Select Case pageSetup.ShowDialog()
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select

            pMargins = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymarkop", CType((CLng((pMargins.Left / 3.94)) * 10), String), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymarkop", CType((CLng((pMargins.Right / 3.94)) * 10), String), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramarkop", CType((CLng((pMargins.Top / 3.94)) * 10), String), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmarkop", CType((CLng((pMargins.Bottom / 3.94)) * 10), String), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkop", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkopertalandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkopertaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            ' Set the document to be previewed.
            previewDialog.Document = _PDoc
            ' Zoom to 100%.
            previewDialog.PrintPreviewControl.Zoom = 1
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            ' As a child of the main MDI window, the preview opens inside the application window,
            ' and Show returns at once rather than waiting for it to close.
            previewDialog.MdiParent = mDanePodstawowe._MDI
            With previewDialog
                ' Restores the preview window's saved size and position. When the saved values are
                ' too small, for example 0 when nothing was stored, the width becomes 686 and the
                ' height 456.
                .Height = CType(mDanePodstawowe.mParametry.CzyJest("heightkop", idUzytkownik), Integer)
                .Width = CType(mDanePodstawowe.mParametry.CzyJest("widthkop", idUzytkownik), Integer)
                .Left = CType(mDanePodstawowe.mParametry.CzyJest("leftkop", idUzytkownik), Integer)
                .Top = CType(mDanePodstawowe.mParametry.CzyJest("topdkop", idUzytkownik), Integer)
                If .Width <= 200 Then .Width = 686
                If .Height <= 50 Then .Height = 456
            End With
            previewDialog.KeyPreview = True
            ' Display the preview.
            previewDialog.Show()

        Catch ex As Exception
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukkop", "", idUzytkownik)
        End Try
    End Sub
    ''' <summary>
    ''' Attached by AddHandler in Drukuj and Podglad. One envelope per page: the sender (the
    ''' company) in the top left corner inside the margins, the recipient from the text boxes in
    ''' the lower right quarter in the larger font.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' The margin fields are refreshed on every page, so margins changed in the page setup
        ' dialog take effect on the next job.
        ee = e
        leftMargin = e.MarginBounds.Left
        rightMargin = e.MarginBounds.Right
        topMargin = e.MarginBounds.Top
        bottomMargin = e.MarginBounds.Bottom
        pageWidth = e.MarginBounds.Width
        pageHeight = e.MarginBounds.Height
        ' _bodySmallFont exists here only because BeginPrint runs before the first page of each
        ' job. EndPrint disposes it afterwards.
        bodyFontHeight = _bodySmallFont.GetHeight(e.Graphics)

        ' A new cFirma is created and refreshed on each page, so the sender lines come from the
        ' database each time.
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' Sender block.
        ReportheaderR = New RectangleF(leftMargin, topMargin, pageWidth / 2, bodyFontHeight * 5)
        LeftText(e.Graphics, Firma.Nazwa & vbLf & _
            Firma.Ulica & vbLf & _
            Firma.KodPoczt & " " & Firma.Miejscowosc, _bodySmallFont, _defaultBrush, ReportheaderR)

        ' Recipient block, in the lower right quarter of the printable area.
        bodyR = New RectangleF(leftMargin + pageWidth / 2, topMargin + pageHeight / 2, pageWidth / 2, pageHeight / 2)
        ' The recipient lines come from the text boxes, not the properties, so manual edits made
        ' after the radio button filled them are printed. The lines are joined with vbLf so each
        ' field starts a new line.
        LeftText(e.Graphics, txtOdbiorca.Text & vbLf & txtOdbiorca2.Text & vbLf & _
            txtUlO.Text & vbLf & _
            txtKodPocztowyO.Text & " " & txtMiastoO.Text, _bigFont, _defaultBrush, bodyR)

        ' Every job has exactly one page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Creates all the fonts at the start of each print or preview job, because EndPrint disposes
    ''' them when the job finishes. Each size is in GraphicsUnit.World, so it is measured in the
    ''' target Graphics' world units rather than in points.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, _
                    ByVal e As System.Drawing.Printing.PrintEventArgs) _
                    Handles _PDoc.BeginPrint
        ' Set up the fonts to be used when printing.
        Try
            ' If constructing the Arial font throws, "New Currier" is used at the same size.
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
        ' Unlike the other fonts, this one has no fallback, so an exception here propagates out of
        ' BeginPrint.
        _tabelkaFont = New Font("New Currier", 11, GraphicsUnit.World)
        Try
            _SmallFont = New Font("Arial", 8, GraphicsUnit.World)
        Catch
            _SmallFont = New Font("New Currier", 8, GraphicsUnit.World)
        End Try

        Try
            _bigFont = New Font("Arial", 16, GraphicsUnit.World)
        Catch
            _bigFont = New Font("New Currier", 16, GraphicsUnit.World)
        End Try
        Try
            _Font = New Font("Arial", 14, GraphicsUnit.World)
        Catch
            _Font = New Font("New Currier", 14, GraphicsUnit.World)
        End Try

    End Sub

    Private Sub _PDoc_EndPrint(ByVal sender As Object, _
    ByVal e As System.Drawing.Printing.PrintEventArgs) _
    Handles _PDoc.EndPrint
        ' Clean up resources.
        _headerFont.Dispose()
        _bodyFont.Dispose()
        _bodySmallFont.Dispose()
        _tabelkaFont.Dispose()
        _SmallFont.Dispose()
        _bigFont.Dispose()
        _Font.Dispose()
    End Sub
  



    Private Function getCurrentY(ByVal currentLine As Long, _
    ByVal topMargin As Decimal, _
    ByVal fontHeight As Decimal) As Decimal

        Return topMargin + (currentLine * fontHeight)
    End Function

    ''' <summary>
    ''' Draws t centred both horizontally and vertically within rect, wrapping it to the rectangle's
    ''' width.
    ''' </summary>
    Private Sub centerText(ByVal g As Graphics, _
    ByVal t As String, ByVal f As Font, _
    ByVal b As Brush, ByVal rect As RectangleF)

        Dim sFormat As New StringFormat
        sFormat.Alignment = StringAlignment.Center
        sFormat.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, sFormat)
    End Sub

    ''' <summary>
    ''' Draws t from the top-left of rect, wrapping long lines to the rectangle's width and clipping
    ''' lines that do not fit its height. Both address blocks are drawn this way.
    ''' </summary>
    Friend Sub LeftText(ByVal g As Graphics, _
    ByVal t As String, ByVal f As Font, _
    ByVal b As Brush, ByVal rect As RectangleF)

        Dim sFormat As New StringFormat
        sFormat.Alignment = StringAlignment.Near
        sFormat.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sFormat)
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' In the preview, Esc closes the window, and Enter prints the current document at once with
    ''' the settings already chosen, without showing a dialog.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = Chr(27) Then previewDialog.Close()
        If e.KeyChar = Chr(13) Then
            _PDoc.Print()
        End If
    End Sub

    Private Sub frmKoperta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then Me.Close()
    End Sub

    ''' <summary>
    ''' Each Enter in the recipient fields moves focus to the next field, ending on the print
    ''' button. Setting e.Handled stops the Enter key from being processed further by the text box.
    ''' </summary>
    Private Sub txtOdbiorca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOdbiorca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtOdbiorca2.Focus()
        End If
    End Sub

    Private Sub txtOdbiorca2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOdbiorca2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtUlO.Focus()
        End If
    End Sub

    Private Sub txtUlO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUlO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtKodPocztowyO.Focus()
        End If
    End Sub

    Private Sub txtKodPocztowyO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKodPocztowyO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtMiastoO.Focus()
        End If
    End Sub

    Private Sub txtMiastoO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiastoO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.btWydruk.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When rbkontrahent is checked, the contractor's address is loaded and txtOdbiorca2 keeps
    ''' whatever text it already had. Otherwise all five boxes are loaded from the Odbiorca set.
    ''' </summary>
    Private Sub rbkontrahent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbkontrahent.CheckedChanged
        If rbkontrahent.Checked Then
            txtOdbiorca.Text = mKontrahent
            txtUlO.Text = mUlica
            txtKodPocztowyO.Text = mKodPocztowy
            txtMiastoO.Text = mMiejscowosc
        Else
            txtOdbiorca.Text = mOdbiorca
            txtOdbiorca2.Text = mOdbiorca2
            txtUlO.Text = mUlicaOd
            txtKodPocztowyO.Text = mKodPocztowyOd
            txtMiastoO.Text = mMiejscowoscOd
        End If
    End Sub

    ''' <summary>
    ''' Focusing the preview lets its KeyPreview and KeyPress handler receive Esc and Enter straight
    ''' away.
    ''' </summary>
    Private Sub btPodglad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Podglad()
        previewDialog.Focus()
    End Sub
End Class
