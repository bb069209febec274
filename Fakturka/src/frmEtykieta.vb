' Lets the user edit a four-line recipient address, filled from one of two preloaded address sets,
' and print it as a one-page label or preview it first. Drukuj and Podglad each build a new
' PrintDocument from per-user stored parameters (printer, orientation, paper kind, margins), run
' the printer and page-setup dialogs, and write the chosen settings back before printing or
' showing the preview. Printing then raises BeginPrint, which creates fonts, PrintPage, which
' draws the address from the text boxes, and EndPrint, which disposes the fonts. The address
' properties must be set before the radio button changes state, because only CheckedChanged copies
' them into the text boxes.
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Public Class frmEtykieta
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Stores the two constructor arguments in fields. KeyPreview is turned on so the form's own
    ''' KeyPress handler sees Esc even while a text box has focus.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)

        Glo = gl
        mBaza = baza
        Me.KeyPreview = True

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' These fields hold two address sets. The Od fields with mOdbiorca and mOdbiorca2 form one
    ''' set, and mKontrahent, mUlica, mKodPocztowy and mMiejscowosc form the other;
    ''' rbkontrahent_CheckedChanged copies one set into the text boxes.
    ''' </summary>
    Protected mKodPocztowyOd As String
    Protected mMiejscowoscOd As String
    Protected mOdbiorca, mOdbiorca2, mUlicaOd As String
    Protected mKodPocztowy As String
    Protected mMiejscowosc As String
    Private mBaza As cBaza
    Protected mKontrahent As String
    Protected mUlica As String
    Private Glo As Object
    Private pageSetup As PageSetupDialog
    Private ee As PrintPageEventArgs
    ''' <summary>
    ''' Declared WithEvents, so the BeginPrint, PrintPage and EndPrint handlers below follow
    ''' whichever PrintDocument Drukuj or Podglad last assigned here.
    ''' </summary>
    Private WithEvents _PDoc As Drawing.Printing.PrintDocument
    ''' <summary>
    ''' WithEvents lets previewDialog_KeyPress attach to each new preview dialog that Podglad
    ''' creates.
    ''' </summary>
    Private WithEvents previewDialog As PrintPreviewDialog
    Private pd As PrintDialog

    Private _headerFont As Font
    Private _bodyFont As Font
    Private _defaultBrush As Brush = Brushes.Black
    Private _tabelkaBrush As Brush = Brushes.LightGray
    Private _defaultPen As New Pen(Brushes.Black, 0.5)
    Private _bodySmallFont As Font
    Private _tabelkaFont As Font
    Private _SmallFont As Font

    ''' <summary>
    ''' All start at zero. PrintPage reads pageHeight as the height of its drawing rectangle and
    ''' writes pageWidth.
    ''' </summary>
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
    Private ReportheaderR As RectangleF
    Private bodyR As RectangleF
    Private ReportFooterR As RectangleF
    Private Firma As cFirma

    ''' <summary>
    ''' These properties only read and write their fields. Setting one does not update the text
    ''' boxes; that happens only in rbkontrahent_CheckedChanged.
    ''' </summary>
    Public Property Odbiorca() As String
        Get
            Return mOdbiorca
        End Get
        Set(ByVal Value As String)
            mOdbiorca = Value
        End Set
    End Property
    Public Property Odbiorca2() As String
        Get
            Return mOdbiorca2
        End Get
        Set(ByVal Value As String)
            mOdbiorca2 = Value
        End Set
    End Property
    Public Property UlicaOd() As String
        Get
            Return mUlicaOd
        End Get
        Set(ByVal Value As String)
            mUlicaOd = Value
        End Set
    End Property
    Public Property KodPocztowyOd() As String
        Get
            Return mKodPocztowyOd
        End Get
        Set(ByVal Value As String)
            mKodPocztowyOd = Value
        End Set
    End Property
    Public Property MiejscowoscOd() As String
        Get
            Return mMiejscowoscOd
        End Get
        Set(ByVal Value As String)
            mMiejscowoscOd = Value
        End Set
    End Property
    Public Property Kontrahent() As String
        Get
            Return mKontrahent
        End Get
        Set(ByVal Value As String)
            mKontrahent = Value
        End Set
    End Property
    Public Property Ulica() As String
        Get
            Return mUlica
        End Get
        Set(ByVal Value As String)
            mUlica = Value
        End Set
    End Property
    Public Property KodPocztowy() As String
        Get
            Return mKodPocztowy
        End Get
        Set(ByVal Value As String)
            mKodPocztowy = Value
        End Set
    End Property
    Public Property Miejscowosc() As String
        Get
            Return mMiejscowosc
        End Get
        Set(ByVal Value As String)
            mMiejscowosc = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the full print flow of Drukuj, including its dialogs.
    ''' </summary>
    Private Sub btWydruk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWydruk.Click

        Call Drukuj()
    End Sub
    ''' <summary>
    ''' Rebuilds the print objects, restores the saved settings, asks the user through dialogs,
    ''' saves what was chosen, and prints only if page setup returns OK.
    ''' </summary>
    Sub Drukuj()
        ' Each disposal has its own Try with an empty Catch. When a field is still Nothing, as on
        ' the first call, the exception is absorbed and the remaining disposals still run.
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
            _PDoc = New Drawing.Printing.PrintDocument
            ' The saved printer name is applied only when it is non-empty; otherwise the new
            ' document keeps the default printer.
            If mParametry.CzyJest("druket", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("druket", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("druketlandscape", idUzytkownik)
            ' A stored paper kind of zero means nothing was saved. Otherwise the loop takes the
            ' first size of the chosen printer whose Kind matches; if the printer has none, the
            ' default paper stays.
            If mParametry.CzyJest("druketPaperSize", idUzytkownik) <> 0 Then
                For Each p As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If p.Kind = mParametry.CzyJest("druketPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = p
                        Exit For
                    End If
                Next
            End If
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            ' The margins are read back with CInt. A non-numeric stored value throws here and
            ' lands in the Catch at the end.
            Dim ma As New Drawing.Printing.Margins
            Dim mt As String
            mt = mParametry.CzyJest("lewymaret", idUzytkownik)
            ma.Left = CInt(mt)
            mt = mParametry.CzyJest("prawymaret", idUzytkownik)
            ma.Right = CInt(mt)
            mt = mParametry.CzyJest("goramaret", idUzytkownik)
            ma.Top = CInt(mt)
            mt = mParametry.CzyJest("dolmaret", idUzytkownik)
            ma.Bottom = CInt(mt)
            _PDoc.DefaultPageSettings.Margins = ma
            ' When WyborDrukarki is set, the printer dialog comes first, and cancelling it leaves
            ' before anything is saved. AllowPrinter is then switched off so page setup does not
            ' offer a second printer choice.
            If WyborDrukarki Then
                Dim d As New PrintDialog
                d.Document = _PDoc
                d.AllowPrintToFile = False
                Dim r As DialogResult = d.ShowDialog()
                If r = Windows.Forms.DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If
            ' Page setup is always shown. Cancelling leaves without saving or printing.
            Dim xx As DialogResult = pageSetup.ShowDialog()
            If xx = Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' The margins are re-read because the page setup dialog edits the document's
            ' DefaultPageSettings in place.
            ma = _PDoc.DefaultPageSettings.Margins

            ' Each margin is stored as about 2.54 times its value, in steps of ten. For example,
            ' Left 100 gives 100/3.94 = 25.38, CLng makes 25, and 250 is saved; the next call
            ' loads 250 into Margins.Left through CInt.
            mParametry.Zapisz("lewymaret", CLng(ma.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymaret", CLng(ma.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramaret", CLng(ma.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmaret", CLng(ma.Bottom / 3.94) * 10, idUzytkownik)
            ' Printer, orientation and paper kind are saved so the next Drukuj or Podglad starts
            ' from them.
            mParametry.Zapisz("druket", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("druketlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("druketPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' Print raises BeginPrint, PrintPage and EndPrint on _PDoc.
            If xx = Windows.Forms.DialogResult.OK Then
                _PDoc.Print()
            End If

        Catch ex As Exception
            ' After any failure the saved printer name is cleared, so the next attempt skips the
            ' PrinterName assignment and uses the default printer.
            MsgBox(ex.Message)
            mParametry.Zapisz("druket", "", idUzytkownik)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same setup and saving steps as Drukuj, then shows a preview instead of printing.
    ''' It also saves the paper height and width and restores the preview window geometry.
    ''' </summary>
    Sub Podglad()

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
            _PDoc = New Drawing.Printing.PrintDocument
            If mParametry.CzyJest("druket", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("druket", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("druketlandscape", idUzytkownik)
            If mParametry.CzyJest("druketPaperSize", idUzytkownik) <> 0 Then
                For Each p As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If p.Kind = mParametry.CzyJest("druketPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = p
                        Exit For
                    End If
                Next
            End If
            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            Dim ma As New Drawing.Printing.Margins
            Dim mt As String
            mt = mParametry.CzyJest("lewymaret", idUzytkownik)
            ma.Left = CInt(mt)
            mt = mParametry.CzyJest("prawymaret", idUzytkownik)
            ma.Right = CInt(mt)
            mt = mParametry.CzyJest("goramaret", idUzytkownik)
            ma.Top = CInt(mt)
            mt = mParametry.CzyJest("dolmaret", idUzytkownik)
            ma.Bottom = CInt(mt)
            _PDoc.DefaultPageSettings.Margins = ma
            If WyborDrukarki Then
                Dim d As New PrintDialog
                d.Document = _PDoc
                d.AllowPrintToFile = False
                Dim r As DialogResult = d.ShowDialog()
                If r = Windows.Forms.DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If
            Dim xx As DialogResult = pageSetup.ShowDialog()
            If xx = Windows.Forms.DialogResult.Cancel Then Exit Sub

            ma = _PDoc.DefaultPageSettings.Margins

            mParametry.Zapisz("lewymaret", CLng(ma.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymaret", CLng(ma.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramaret", CLng(ma.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmaret", CLng(ma.Bottom / 3.94) * 10, idUzytkownik)

            mParametry.Zapisz("druket", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("druketlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("druketPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            ' The paper height and width keys are written only by the preview path.
            mParametry.Zapisz("druketPaperSizeh", _PDoc.DefaultPageSettings.PaperSize.Height, idUzytkownik)
            mParametry.Zapisz("druketPaperSizew", _PDoc.DefaultPageSettings.PaperSize.Width, idUzytkownik)

            ' The preview renders _PDoc through the same PrintPage handler; a Zoom of 1 shows it
            ' at full size.
            previewDialog.Document = _PDoc
            previewDialog.PrintPreviewControl.Zoom = 1
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            ' The preview opens as an MDI child of _MDI through Show, which returns at once. The
            ' open preview's keys are then handled by previewDialog_KeyPress.
            previewDialog.MdiParent = _MDI

            With previewDialog
                ' Restores the saved window geometry. A stored width of 200 or less becomes 686 (0
                ' gives 686), and a stored height of 50 or less becomes 456.
                .Height = mParametry.CzyJest("heightet", idUzytkownik)
                .Width = mParametry.CzyJest("widthet", idUzytkownik)
                .Left = mParametry.CzyJest("leftet", idUzytkownik)
                .Top = mParametry.CzyJest("topdket", idUzytkownik)
                If .Width <= 200 Then .Width = 686
                If .Height <= 50 Then .Height = 456
            End With
            previewDialog.KeyPreview = True
            previewDialog.Show()
        Catch ex As Exception
            MsgBox(ex.Message())
            mParametry.Zapisz("druket", "", idUzytkownik)
        End Try

    End Sub

    ''' <summary>
    ''' Runs once per print job, before the first page. Each font tries Arial and, if the
    ''' constructor throws, falls back to "New Currier", sized in World units.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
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
            _bodySmallFont = New Font("New Currier", 1, GraphicsUnit.World)
        End Try
        _tabelkaFont = New Font("New Currier", 11, GraphicsUnit.World)
        Try
            _SmallFont = New Font("Arial", 8, GraphicsUnit.World)
        Catch
            _SmallFont = New Font("New Currier", 8, GraphicsUnit.World)
        End Try
        'Ustalanie allokacji dla duzego fontu nagłówka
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

    ''' <summary>
    ''' Runs after the last page. The fonts are disposed here, so each later job depends on
    ''' BeginPrint creating them again.
    ''' </summary>
    Private Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        _headerFont.Dispose()
        _bodyFont.Dispose()
        _bodySmallFont.Dispose()
        _tabelkaFont.Dispose()
        _SmallFont.Dispose()
        _bigFont.Dispose()
        _Font.Dispose()
    End Sub

    Private Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal
        Return topMargin + (currentLine * fontHeight)
    End Function


    ''' <summary>
    ''' Draws one page holding the address block at the top-left corner of the margin bounds.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal ev As Drawing.Printing.PrintPageEventArgs) Handles _PDoc.PrintPage
        Dim xx As Decimal
        Dim txt As String
        Dim MaxLines As Decimal = 0
        Dim ReportheaderR As RectangleF
        Dim topMargin As Decimal
        Dim maxi As Decimal = 0


        Dim currentLine As Long = 0

        'Rozpoczcie drukowania 
        xx = ev.MarginBounds.Left
        topMargin = ev.MarginBounds.Top
        'Pierwszy wiersz pocztek strony 


        Dim ff As Font
        ' A 12-point font is made for this page, with the same Arial-then-"New Currier" fallback,
        ' and is disposed before the handler returns.
        Try
            ff = New System.Drawing.Font("Arial", 12)
        Catch
            ff = New System.Drawing.Font("New Currier", 12)
        End Try
        ' The paper height divided by the line height of ff on this page's Graphics gives the
        ' number of lines that fit.
        MaxLines = ev.PageSettings.PaperSize.Height / ff.GetHeight(ev.Graphics)
        pageWidth = ev.PageSettings.PaperSize.Width

        txt = txtOdbiorca.Text & vbLf & txtOdbiorca2.Text & vbLf & _
           txtUlO.Text & vbLf & _
           txtKodPocztowyO.Text & " " & txtMiastoO.Text

        ' currentLine is still 0, so maxi equals the top margin. The increment only advances the
        ' line counter.
        maxi = topMargin + currentLine * ff.GetHeight(ev.Graphics)
        currentLine = currentLine + 1
        ' The rectangle starts at the left and top margins and is 308 units wide in the page's
        ' drawing units, so longer address lines wrap. Its height comes from the pageHeight field.
        ReportheaderR = New RectangleF(xx, maxi, 308, pageHeight)
        ' The text is read from the text boxes each time the page is rendered: recipient, second
        ' recipient line, street, then postal code and city joined by a space, separated by vbLf.
        Call LeftText(ev.Graphics, txtOdbiorca.Text & vbLf & txtOdbiorca2.Text & vbLf & _
           txtUlO.Text & vbLf & _
           txtKodPocztowyO.Text & " " & txtMiastoO.Text, ff, Brushes.Black, ReportheaderR)

        ff.Dispose()
        ' The label is always a single page.
        ev.HasMorePages = False


    End Sub

    ''' <summary>
    ''' Centers the text both horizontally and vertically inside rect.
    ''' </summary>
    Private Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        'Centering the text in the table
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, sf)
    End Sub

    ''' <summary>
    ''' Draws the text anchored at the top-left of rect, wrapping within its width. It is Friend, so
    ''' other code in the assembly can call it.
    ''' </summary>
    Friend Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub


    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Esc closes the preview. Enter prints the _PDoc currently assigned, with the settings chosen
    ''' in page setup.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = Chr(27) Then previewDialog.Close()

        If e.KeyChar = Chr(13) Then _PDoc.Print()

    End Sub

    ''' <summary>
    ''' Because KeyPreview is on, Esc closes the form from any control.
    ''' </summary>
    Private Sub frmEtykieta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(27) Then Me.Close()
    End Sub

    ''' <summary>
    ''' Enter moves focus down the address fields in order: recipient, second line, street, postal
    ''' code, city, print button. Setting Handled stops the Enter key from reaching the text box.
    ''' </summary>
    Private Sub txtOdbiorca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOdbiorca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtOdbiorca2.Focus()
        End If
    End Sub

    Private Sub txtOdbiorca2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOdbiorca2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtUlO.Focus()
        End If
    End Sub

    Private Sub txtUlO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUlO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtKodPocztowyO.Focus()
        End If
    End Sub

    Private Sub txtKodPocztowyO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKodPocztowyO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtMiastoO.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The last field hands focus to the print button, so a further Enter presses it.
    ''' </summary>
    Private Sub txtMiastoO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiastoO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btWydruk.Focus()
        End If
    End Sub

    ''' <summary>
    ''' When checked, the contractor set fills the boxes and the second recipient line is blanked.
    ''' When unchecked, the recipient set from the Od fields is used.
    ''' </summary>
    Private Sub rbkontrahent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbkontrahent.CheckedChanged
        If rbkontrahent.Checked Then
            txtOdbiorca.Text = mKontrahent
            txtOdbiorca2.Text = ""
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
    ''' After Podglad shows the preview, focus moves to it so Esc and Enter reach
    ''' previewDialog_KeyPress.
    ''' </summary>
    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Call Podglad()
        previewDialog.Focus()
    End Sub
End Class
