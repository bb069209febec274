''' <summary>
''' A form for picking a date range and printing a report, with drawing helpers for the printed
''' pages. Menu items fill the from and to boxes with preset ranges. Key handlers accept only date
''' characters, and Enter moves focus from one box to the next. Leaving a box normalises its text to
''' a date. During a print job, BeginPrint creates the fonts and EndPrint disposes them. The helpers
''' draw through the page arguments held in ee, so ee must be set for the current page before Ramka
''' or Stopka is called.
''' </summary>
Public Class cWydruk
    Friend mBaza As cBaza
    Friend Glo As Object
    Friend leftMargin As Decimal = 0
    Friend rightMargin As Decimal = 0
    Friend topMargin As Decimal = 0
    Friend bottomMargin As Decimal = 0
    Friend pageHeight As Decimal = 0
    Friend pageWidth As Decimal = 0
    ''' <summary>
    ''' Holds the current page's print arguments so that Ramka and Stopka can draw without being
    ''' passed a Graphics; it must be assigned for each page before they run.
    ''' </summary>
    Friend ee As System.Drawing.Printing.PrintPageEventArgs
    Friend _headerFont As Font
    Friend _bodyFont As Font
    Friend _defaultBrush As Brush = Brushes.Black
    ''' <summary>
    ''' Set once in the constructor to the fill brush that drawRect uses for filled table cells.
    ''' </summary>
    Friend _tabelkaBrush As Object
    Friend _defaultPen As New Pen(Brushes.Black, 0.5)
    Friend _bodySmallFont As Font
    Friend _tabelkaFont As Font
    Friend _SmallFont As Font
    Friend bodyFontHeight As Decimal
    Friend linesPerPage As Long
    Friend _podglad As Boolean
    Friend headerHeight As Decimal
    Friend footerHeight As Decimal
    Friend ReportheaderR As RectangleF
    Friend bodyR As RectangleF
    Friend ReportFooterR As RectangleF
    Friend currentY As Decimal
    ''' <summary>
    ''' Reset to zero in BeginPrint, so page numbering restarts with every print job.
    ''' </summary>
    Friend _currentPage As Long = 0
    Friend currentLine As Long
    Friend WithEvents _PDoc As Printing.PrintDocument
    Friend Lp As Long = 0
    Public Sub New()
        MyBase.New()

        ' When Szary is True, filled table cells are painted white, which leaves them looking
        ' unfilled; otherwise they get a light gray background.
        If Szary = True Then
            _tabelkaBrush = Brushes.White
        Else
            _tabelkaBrush = Brushes.LightGray
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' With KeyPreview on, the form sees key presses before the focused control does, so Escape
        ' closes the form from any box.
        KeyPreview = True
        'Add any initialization after the InitializeComponent() call

    End Sub

    Friend Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub
    Friend Sub drawRect(ByVal g As Graphics, ByVal p As System.Drawing.Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False)
        ' The fill is painted before the border so that the outline stays visible on top of it;
        ' CLng rounds each coordinate to a whole number.
        If _Wypelnij = True Then g.FillRectangle(_tabelkaBrush, CLng(left), CLng(top), CLng(width), CLng(height))
        g.DrawRectangle(_defaultPen, CLng(left), CLng(top), CLng(width), CLng(height))
    End Sub
    ''' <summary>
    ''' Disposes the five fonts made in BeginPrint; they are created again at the start of the next
    ''' job, so they are never reused after this point.
    ''' </summary>
    Friend Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        _headerFont.Dispose()
        _bodyFont.Dispose()
        _bodySmallFont.Dispose()
        _tabelkaFont.Dispose()
        _SmallFont.Dispose()
    End Sub
    ''' <summary>
    ''' Fonts use GraphicsUnit.World, so their size follows the page's own units rather than fixed
    ''' points; each font except the table font tries Arial first and falls back to another face if
    ''' creation throws.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
        _currentPage = 0
        Try
            _headerFont = New Font("Arial", 14, GraphicsUnit.World)
        Catch
            _headerFont = New Font("New Currier", 14, GraphicsUnit.World)
        End Try
        Try
            _bodyFont = New Font("Arial", 12, GraphicsUnit.World)
        Catch
            _bodyFont = New Font("New Currier", 12, GraphicsUnit.World)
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
    ''' HasMorePages must already be set for this page before the call, because the word marking the
    ''' last page is chosen from it.
    ''' </summary>
    Friend Sub Stopka()
        Dim Ostatnia As String = ""
        If ee.HasMorePages = False Then Ostatnia = "ostatnia"
        ' Rules a line along the bottom edge of the body area, above the footer.
        ee.Graphics.DrawLine(_defaultPen, bodyR.Left, bodyR.Bottom, bodyR.Right, bodyR.Bottom)
        RightText(ee.Graphics, "Strona " & _currentPage.ToString & " " & Ostatnia, _SmallFont, _defaultBrush, ReportFooterR)
        LeftText(ee.Graphics, "DRUK: Mega Fakturka - prosty program do fakturowania  www.faktury.example", _SmallFont, _defaultBrush, ReportFooterR)

    End Sub
    Friend Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal

        Return CType(topMargin + currentLine * fontHeight, Long)
    End Function
    Friend Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim stringFormat As New StringFormat
        stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, stringFormat)
    End Sub
    Friend Sub RightText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim stringFormat As New StringFormat
        stringFormat.Alignment = StringAlignment.Far
        stringFormat.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, stringFormat)
    End Sub
    Friend Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim stringFormat As New StringFormat
        stringFormat.Alignment = StringAlignment.Near
        stringFormat.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, stringFormat)
    End Sub
    ''' <summary>
    ''' The text area is inset by 1 on each side so the text does not touch the border; polozenie
    ''' -1, 0 and 1 mean left, centre and right, and any other value draws only the box.
    ''' </summary>
    Friend Sub Ramka(ByVal tekst As String, ByVal _Font As Font, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, ByVal polozenie As Long, Optional ByVal wypelnienie As Boolean = False)
        drawRect(ee.Graphics, _defaultPen, left, top, width, height, wypelnienie)
        Dim RR As New RectangleF(left + 1, top, width - 2, height)
        Select Case polozenie
            Case -1
                LeftText(ee.Graphics, tekst, _Font, _defaultBrush, RR)
            Case 0
                centerText(ee.Graphics, tekst, _Font, _defaultBrush, RR)
            Case 1
                RightText(ee.Graphics, tekst, _Font, _defaultBrush, RR)
        End Select
    End Sub
    Friend Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        txtOd.Text = ""
        txtDo.Text = ""
    End Sub
    Friend Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        txtOd.Text = Now.Date
        txtDo.Text = Now.Date
    End Sub
    Friend Sub txtOd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOd.KeyPress
        ' Digits, '-' and Backspace (code 8) pass through, Enter (code 13) is swallowed and moves
        ' focus to the end date, and every other key is discarded.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then

        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtDo.Focus()
        Else
            e.Handled = True
        End If

    End Sub
    Friend Sub txtDo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDo.KeyPress
        ' Same filter as the start date, but Enter moves focus on to the preview button.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then

        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btPodglad.Focus()

        Else
            e.Handled = True
        End If
    End Sub
    Friend Sub txtOd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOd.Leave
        Try
            ' Text that converts to a Date is written back in the standard date format; text that
            ' fails to convert is replaced with today's date.
            Dim D1 As Date = CType(txtOd.Text, Date)
            txtOd.Text = D1
        Catch
            txtOd.Text = Now.Date
        End Try
    End Sub
    Friend Sub txtDo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDo.Leave
        Try
            Dim D1 As Date = CType(txtDo.Text, Date)
            txtDo.Text = D1
        Catch
            txtDo.Text = Now.Date
        End Try
    End Sub
    Friend Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Dim D As Date = Now.Date
        D = D.AddDays(-1)
        txtOd.Text = D
        txtDo.Text = D
    End Sub
    Friend Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim D As Date = Now.Date
        Dim D1 As Date, D2 As Date
        ' Subtracting the day number from a date lands on the last day of the previous month, so
        ' on the 15th going back 15 days gives that month's final day.
        D2 = D.AddDays(-D.Day)
        ' This is the first day of the current month, which AddMonths(-1) then turns into the
        ' first day of the previous month, so the range covers the whole previous month.
        D1 = D.AddDays(-D.Day + 1)
        D1 = D1.AddMonths(-1)
        txtOd.Text = D1
        txtDo.Text = D2
    End Sub
    Friend Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim D As Date = Now.Date, D1 As Date
        ' Gives the first day of the current month, so the range runs from then to today.
        D1 = D.AddDays(-D.Day + 1)
        txtOd.Text = D1
        txtDo.Text = D
    End Sub
    Friend Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim D As Date = Now.Date, D1 As Date
        D1 = D.AddDays(-D.Day + 1)
        ' In month 5 this steps back 4 months to the first of January, so the range runs from the
        ' start of the year to today.
        D1 = D1.AddMonths(-D1.Month + 1)
        txtOd.Text = D1
        txtDo.Text = D
    End Sub
    Friend Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim D As Date = Now.Date, D1 As Date
        ' The presets for 30, 60 and 90 days back use today as the end date.
        D1 = D.AddDays(-30)
        txtOd.Text = D1
        txtDo.Text = D
    End Sub
    Friend Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Dim D As Date = Now.Date, D1 As Date
        D1 = D.AddDays(-60)
        txtOd.Text = D1
        txtDo.Text = D
    End Sub
    Friend Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim D As Date = Now.Date, D1 As Date
        D1 = D.AddDays(-90)
        txtOd.Text = D1
        txtDo.Text = D
    End Sub

    Friend Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Dim D As Date = Now.Date, D1 As Date
        D1 = D.AddDays(-D.Day + 1)
        ' Unary minus binds tighter than Mod, and Mod keeps the dividend's sign, so in month 8, -7
        ' Mod 3 = -1 lands on the first of month 7, the start of that quarter; in month 7, -6 Mod
        ' 3 = 0 leaves the date unchanged.
        D1 = D1.AddMonths(-(D1.Month - 1) Mod 3)
        txtOd.Text = D1
        txtDo.Text = D
    End Sub

    Private Sub cWydruk_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = ChrW(Keys.Escape) Then
            Me.Close()
        End If
    End Sub

    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click

    End Sub

    Private Sub cWydruk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
