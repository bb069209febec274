' Edits, saves and prints a contribution payment slip, drawing the form by hand with GDI+ as two
' identical slips on one page. Values move from the controls into the shared cPrzelew object on
' save, and back from it when ID is set or when Load runs with a nonzero m_Id. Printing follows
' the _PDoc event order: BeginPrint creates the three fonts, PrintPage stores its event args in ee
' and calls WydrukKarty twice, and EndPrint disposes the fonts. Printer name, orientation, paper
' size, margins and window geometry are stored per user through mDanePodstawowe.mParametry and
' read back before each dialog is shown.
Imports System.Data.Odbc
Imports System.Resources
Imports System.Drawing.Printing
Imports System.Drawing.Text
Public Class frmPrzelewZus
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Database handle passed on to cPrzelew here and to cFirma in btFirma_Click.
    ''' </summary>
    Private mBaza As cBaza
    ''' <summary>
    ''' Id of the record being edited, with 0 meaning a new record; btDrukuj uses it to choose
    ''' between Popraw and Nowy, and Load uses it to decide whether to reload the record.
    ''' </summary>
    Private m_Id As Long
    ''' <summary>
    ''' Set True by the print button and False by cancel, so the caller can tell after the form
    ''' closes whether the record was stored.
    ''' </summary>
    Private mZapisane As Boolean
    ''' <summary>
    ''' Shared record object that the ID setter and Load read from and that btDrukuj fills before
    ''' saving.
    ''' </summary>
    Private mPrzelew As cPrzelew
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()

        mBaza = baza
        ' Glo later becomes the MDI parent of the print window, and its cursor is reset when
        ' printing fails.
        Glo = gl
        mPrzelew = New cPrzelew(mBaza, 2)
        InitializeComponent()
        ' Assigning SelectedIndex raises each combo's SelectedIndexChanged handler when the index
        ' changes, so cbKonto fills the recipient account and cbTypWplaty adjusts the period
        ' fields; Load later overwrites most of these defaults.
        cbRodzaj.SelectedIndex = 0
        cbKonto.SelectedIndex = 0
        cbIdentyfikator.SelectedIndex = 0
        ' For March, (3 - 2) Mod 12 = 1 selects the previous month's entry; in January the result
        ' is -1, which clears the selection.
        cbMiesiac.SelectedIndex = (Now.Month - 2) Mod 12
        ' If this changes the index, cbTypWplaty_SelectedIndexChanged runs and selects the current
        ' month, replacing the value set just above.
        cbTypWplaty.SelectedIndex = 0
        txtData.Text = Now.Date
        txtData.Focus()
        txtRok.Text = Now.Year
        txtOkres.Text = 1
    End Sub

    ''' <summary>
    ''' Id that mPrzelew reports after a new record is inserted in btDrukuj; it stays 0 when an
    ''' existing record was edited or nothing was saved.
    ''' </summary>
    Public ReadOnly Property Id_insert()
        Get
            Return mId_insert
        End Get
    End Property
    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal Value As Boolean)
            mZapisane = Value
        End Set
    End Property
    Public ReadOnly Property Data() As String
        Get
            Return txtData.Text
        End Get
    End Property
    ''' <summary>
    ''' The text is converted implicitly to Decimal using the current culture, so text that is not
    ''' numeric throws instead of giving 0.
    ''' </summary>
    Public ReadOnly Property Kwota() As Decimal
        Get
            Return txtKwota.Text
        End Get
    End Property
    Public ReadOnly Property Rachunek() As String
        Get
            Return txtNrOdbiorca.Text
        End Get
    End Property
    Public ReadOnly Property Rodzaj() As String
        Get
            Return cbRodzaj.Text
        End Get
    End Property
    ''' <summary>
    ''' Year text followed by the month number without padding: month index 2 appends "3" and index
    ''' 11 appends "12", so the length varies. The printed slip pads the month with Format "00"
    ''' instead.
    ''' </summary>
    Public ReadOnly Property Deklaracja() As String
        Get
            Return txtRok.Text & Val(cbMiesiac.SelectedIndex + 1)
        End Get
    End Property
    ''' <summary>
    ''' Empty or non-numeric period text makes CLng throw, and the catch turns that into 0.
    ''' </summary>
    Public ReadOnly Property Nr() As Long
        Get
            Try
                Return CLng(txtOkres.Text)
            Catch
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Takes the code before " - " in the selected text. For "S - ..." InStr returns 3, so Mid
    ''' returns 1 character, "S". When there is no hyphen, InStr gives 0, the length becomes -2, Mid
    ''' throws, and the catch returns "S".
    ''' </summary>
    Public ReadOnly Property TypWplaty() As String
        Get
            Try
                Return Mid(cbTypWplaty.Text, 1, InStr(cbTypWplaty.Text, "-") - 2)
            Catch
                Return "S"
            End Try
        End Get
    End Property
    ''' <summary>
    ''' A nonzero value loads that record through CzyJest and copies every field into the controls;
    ''' 0 resets the controls to blank or first-item defaults.
    ''' </summary>
    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
            If Value <> 0 Then
                mPrzelew.CzyJest(Value)
                cbKonto.Text = mPrzelew.Nazwa
                txtData.Text = mPrzelew.Data
                txtNrOdbiorca.Text = mPrzelew.Rachunek
                cbRodzaj.SelectedIndex = mPrzelew.Przelew
                txtKwota.Text = mPrzelew.Kwota
                txtZleceniodawca.Text = mPrzelew.Zleceniodawca
                txtNrZleceniodawca.Text = mPrzelew.RachunekZleceniodawcy
                txtNIP.Text = mPrzelew.Nip
                cbIdentyfikator.Text = mPrzelew.Identyfikator
                txtIdentyfikator.Text = mPrzelew.Tytulem
                ' If this changes the selected payment type, its handler overwrites year, month
                ' and period, so those three are assigned after it and the record's values are the
                ' ones kept.
                cbTypWplaty.Text = mPrzelew.Symbol
                txtRok.Text = mPrzelew.Rok
                txtOkres.Text = mPrzelew.Nr
                ' Okres holds the month combo index, because btDrukuj stores SelectedIndex, so it
                ' is used as an index without adjustment.
                cbMiesiac.SelectedIndex = Val(mPrzelew.Okres)
                txtZobowiazanie.Text = mPrzelew.Uzupelnienie
            Else
                cbKonto.Text = ""
                txtData.Text = ""
                txtNrOdbiorca.Text = ""
                cbRodzaj.SelectedIndex = 0
                txtKwota.Text = 0
                txtZleceniodawca.Text = ""
                txtNrZleceniodawca.Text = ""
                txtNIP.Text = ""
                cbIdentyfikator.SelectedIndex = 0
                txtIdentyfikator.Text = ""
                cbTypWplaty.SelectedIndex = 0
                txtRok.Text = ""
                txtOkres.Text = ""
                cbMiesiac.SelectedIndex = 0
                txtZobowiazanie.Text = ""
            End If
        End Set
    End Property
    ''' <summary>
    ''' Coordinates are layout units multiplied by 3.9 and rounded by CLng; for example, left 37
    ''' gives 144.3 and then 144. The fill is drawn before the outline so the border stays visible
    ''' on top of it.
    ''' </summary>
    Friend Sub Prostokat(ByVal g As Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False, Optional ByVal _Brush As Brush = Nothing)
        If _Wypelnij Then
            g.FillRectangle(_Brush, CLng(Convert.ToDouble(left) * 3.9), CLng(Convert.ToDouble(top) * 3.9), CLng(Convert.ToDouble(width) * 3.9), CLng(Convert.ToDouble(height) * 3.9))
        End If
        g.DrawRectangle(p, CLng(Convert.ToDouble(left) * 3.9), CLng(Convert.ToDouble(top) * 3.9), CLng(Convert.ToDouble(width) * 3.9), CLng(Convert.ToDouble(height) * 3.9))
    End Sub

    ''' <summary>
    ''' Page geometry and paging fields shared by the printing helpers.
    ''' </summary>
    Friend leftMargin As Decimal = 0, rightMargin As Decimal = 0, topMargin As Decimal = 0, bottomMargin As Decimal = 0, pageHeight As Decimal = 0, pageWidth As Decimal = 0
    ''' <summary>
    ''' Event args of the page currently being printed; it is only meaningful during PrintPage, and
    ''' Linia and WydrukKarty draw through its Graphics.
    ''' </summary>
    Friend ee As PrintPageEventArgs
    ''' <summary>
    ''' Recreated on every print or preview click; being WithEvents, the Begin, Page and End
    ''' handlers attach to each new instance.
    ''' </summary>
    Friend WithEvents _PDoc As PrintDocument
    Private pageSetup As PageSetupDialog
    Private Glo
    Friend WithEvents previewDialog As PrintPreviewDialog
    Private pd As PrintDialog
    Friend _defaultBrush As Brush = Brushes.Black
    Friend _tabelkaBrush As Brush = Brushes.LightGray
    Friend _defaultPen As New Pen(Brushes.Black, 0.5)
    ''' <summary>
    ''' Created in BeginPrint and disposed in EndPrint, so they are only usable while a print or
    ''' preview job runs.
    ''' </summary>
    Friend _bigFont, _Font, _smallFont As Font
    Friend bodyFontHeight As Decimal

    Friend linesPerPage As Long
    ''' <summary>
    ''' Set when the preview path is used.
    ''' </summary>
    Friend _podglad As Boolean
    Friend headerHeight As Decimal, footerHeight As Decimal
    Friend ReportheaderR As RectangleF, bodyR As RectangleF, ReportFooterR As RectangleF
    Friend currentY As Decimal, _currentPage As Long = 0, currentLine As Long
    Private mId_insert As Long
    ''' <summary>
    ''' Disposes the fonts made in BeginPrint; each new print or preview run creates them again.
    ''' </summary>
    Friend Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        _bigFont.Dispose()
        _Font.Dispose()
        _smallFont.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the page counter and builds the fonts in GraphicsUnit.World, so their sizes are in
    ''' the same page units as the 3.9-scaled coordinates; a size of 16 is about 4 layout units
    ''' tall. If a font cannot be constructed, the fallback family is tried.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
        _currentPage = 0
        Try
            _bigFont = New Font("Arial", 16, GraphicsUnit.World)
        Catch ex As Exception
            _bigFont = New Font("New Currier", 16, GraphicsUnit.World)
        End Try
        Try
            _Font = New Font("Arial", 14, GraphicsUnit.World)
        Catch ex As Exception
            _Font = New Font("New Currier", 14, GraphicsUnit.World)
        End Try
        Try
            _smallFont = New Font("Arial", 6, GraphicsUnit.World)
        Catch ex As Exception
            _smallFont = New Font("New Currier", 6, GraphicsUnit.World)
        End Try
    End Sub

    ''' <summary>
    ''' Top margin plus line times line height, rounded to a whole number by Convert.ToInt64 using
    ''' round-half-to-even; for example, 10 + 3 × 4.5 = 23.5 becomes 24.
    ''' </summary>
    Friend Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal
        Return Convert.ToInt64(topMargin + currentLine * fontHeight)
    End Function
    ''' <summary>
    ''' Centers the text both horizontally and vertically in rect.
    ''' </summary>
    Friend Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, sf)
    End Sub
    ''' <summary>
    ''' Right-aligns the text against the top edge of rect.
    ''' </summary>
    Friend Sub RightText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Far
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub
    ''' <summary>
    ''' Left-aligns the text against the top edge of rect.
    ''' </summary>
    Friend Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub

    ''' <summary>
    ''' Draws one complete slip. Every y coordinate adds przes, so 0 draws the upper slip and 148
    ''' the lower one. The fixed form is drawn first (frame, grey panel, grid rows and labels), then
    ''' the grid is filled from the controls one character per cell. Coordinates are layout units
    ''' and are multiplied by 3.9 before drawing.
    ''' </summary>
    Private Sub WydrukKarty(ByVal przes As Long)
        Dim p2 As New Pen(Brushes.White, 0.1)
        Dim pp As New Pen(Brushes.Black, 1)
        Dim poz As New Pen(Brushes.LightGray, 0.5)
        p2.Dispose()
        pp.Dispose()
        poz.Dispose()
        p2 = New Pen(Brushes.White, 0.1)
        pp = New Pen(Brushes.Black, 1)
        poz = New Pen(Brushes.LightGray, 0.5)
        ' Resets the shared brushes and pen so each slip starts with the same drawing state.
        _defaultBrush = Brushes.Black
        _tabelkaBrush = Brushes.LightGray
        _defaultPen.Dispose()
        _defaultPen = New Pen(Brushes.Black, 0.5)

        Dim cellwhite As Brush = Brushes.White
        Dim _bodyFont As Font, i As Long, t As String
        Dim rect As RectangleF
        Dim t2 As String
        ' r and Rr track the current x and y in layout units; W3 and H3 first serve as line and
        ' box sizes and later as the size of one grid cell.
        Dim r As New Decimal(20), Rr As New Decimal(41)
        Dim W3, H3 As Decimal
        W3 = New Decimal(171)


        ' Horizontal lines at y 41 and 147 and vertical lines at x 30 and 181 (from y 33, 122
        ' long) frame the slip.
        Linia(_defaultPen, r, Rr + przes, W3, 0)

        Rr = New Decimal(147)
        Linia(_defaultPen, r, Rr + przes, W3, 0)

        r = New Decimal(30)
        Rr = New Decimal(33)
        H3 = New Decimal(122)
        Linia(_defaultPen, r, Rr + przes, , H3)


        r = 181
        Linia(_defaultPen, r, Rr + przes, , H3)

        r = 37
        Rr = 43

        W3 = 136
        H3 = 85
        ' Grey panel covering x 37 to 173 and y 43 to 128, behind the white entry boxes.
        Prostokat(ee.Graphics, poz, r, Rr + przes, W3, H3, True, _tabelkaBrush)

        r = 129
        Rr = New Decimal(121)

        ' New Decimal(235, 0, 0, False, 1) is 23.5, so this draws a 23.5-unit white square at
        ' (129, 121); the ellipse below is a 15-unit circle inside it (518.7 / 3.9 = 133, 58.5 /
        ' 3.9 = 15).
        W3 = New Decimal(235, 0, 0, False, 1)
        H3 = New Decimal(235, 0, 0, False, 1)
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3, H3, True, cellwhite)

        rect = New RectangleF(518.7, (125 + przes) * 3.9, 58.5, 58.5)
        ee.Graphics.DrawEllipse(_defaultPen, rect)

        r = 37
        Rr = New Decimal(121)

        W3 = 69
        H3 = New Decimal(235, 0, 0, False, 1)
        ' White box 69 by 23.5 units at (37, 121).
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3, H3, True, cellwhite)


        r = 30
        Rr = New Decimal(119)

        ' A scale of 1 gives 142.8, a horizontal rule at y 119 starting at x 30.
        W3 = New Decimal(1428, 0, 0, False, 1)
        Linia(_defaultPen, r, Rr + przes, W3, 0)

        r = New Decimal(1728, 0, 0, False, 1)
        Rr = New Decimal(1282, 0, 0, False, 1)

        W3 = 8

        Linia(_defaultPen, r, Rr + przes, W3, 0)

        r = 37
        Rr = 44

        ' Grid cell size: 503 with scale 2 is 5.03 wide, and 52 with scale 1 is 5.2 high. Cell n
        ' starts at x = 37 + n × 5.03, so cell 26 ends at about 172.8.
        W3 = New Decimal(503, 0, 0, False, 2)
        H3 = New Decimal(52, 0, 0, False, 1)

        ' A thicker pen (width 3) for the short tick marks that separate cells.
        pp.Dispose()
        pp = New Pen(Brushes.Black, 3)
        _bodyFont = New Font("Arial", 16)
        rect = New RectangleF(179.4, (47 + przes) * 3.9, 390, 27.3)
        LeftText(ee.Graphics, "Zakład Ubezpieczeń Społecznych", _bigFont, Brushes.Black, rect)
        r = 37
        Rr = New Decimal(525, 0, 0, False, 1)
        rect = New RectangleF(179.4, (55 + przes) * 3.9, 273, 23.4)
        LeftText(ee.Graphics, "Należność z tytułu składek", _Font, _defaultBrush, rect)
        r = 37
        Rr = 61
        ' Recipient account row at y 61: a 26-cell white box, a full-height divider after the
        ' first cell, and 25 ticks running from 4.2 to 5.2 below the row top, so cell boundaries
        ' are marked only at the bottom.
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3 * 26, H3, True, cellwhite)
        Linia(_defaultPen, r + W3, Rr + przes, , H3)

        For i = 1 To 25
            r = r + W3
            Linia(pp, r, Rr + przes + 4.2, , 1)
        Next

        ' Full-height separators at 47.2 and 87.2, close to the ends of cells 1 and 9 (37 + 2 ×
        ' 5.03 = 47.06, 37 + 10 × 5.03 = 87.3).
        Linia(pp, New Decimal(472, 0, 0, False, 1), 61 + przes, , H3)
        Linia(pp, New Decimal(872, 0, 0, False, 1), 61 + przes, , H3)

        rect = New RectangleF(148.2, (59.2 + przes) * 3.9, 128.7, 6.24)
        LeftText(ee.Graphics, "01. Nr rachunku bankowego ZUS", _smallFont, _defaultBrush, rect)

        ' These loops only advance r by 11 cells to 92.33, where the 3-cell box starts; the later
        ' "PLN" text fills cells 11 to 13.
        r = 37
        Rr = 70
        For i = 1 To 7
            r = r + W3
        Next

        For i = 1 To 4
            r = r + W3
        Next
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3 * 3, H3, True, cellwhite)

        For i = 1 To 2
            r = r + W3
            Linia(_defaultPen, r, Rr + przes, , H3)
            Linia(pp, r, Rr + przes + 4.2, , 1)
        Next

        ' r is now at cell 14, and the box starts one cell further, at cell 15 (112.45), and is 12
        ' cells wide; the amount is later written into cells 15 to 26.
        r = r + W3
        Prostokat(ee.Graphics, _defaultPen, r + W3, Rr + przes, W3 * 12, H3, True, cellwhite)

        For i = 1 To 12
            r = r + W3
            Linia(pp, r, Rr + przes + 4.2, , 1)
        Next
        rect = New RectangleF(442.65, (68.2 + przes) * 3.9, 39, 6.24)
        LeftText(ee.Graphics, "03. Kwota", _smallFont, _defaultBrush, rect)

        ' Two 4.5 by 5 check boxes at x 77 and 82.5, labelled W and P; later a cross is drawn into
        ' one of them according to cbRodzaj.
        Prostokat(ee.Graphics, _defaultPen, 77, 70 + przes, New Decimal(45, 0, 0, False, 1), 5, True, cellwhite)
        rect = New RectangleF(300.3, (70 + przes) * 3.9, 19.5, 21.45)
        centerText(ee.Graphics, "W", _bigFont, _defaultBrush, rect)

        Prostokat(ee.Graphics, _defaultPen, New Decimal(825, 0, 0, False, 1), 70 + przes, New Decimal(45, 0, 0, False, 1), 5, True, cellwhite)
        rect = New RectangleF(321.75, (70 + przes) * 3.9, 19.5, 21.45)
        centerText(ee.Graphics, "P", _bigFont, _defaultBrush, rect)


        ' Row 78 is a 136-unit box (the full panel width) with 26 ticks, holding either the payer
        ' account or the amount in words.
        r = 37
        Rr = 78
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, 136, H3, True, cellwhite)
        Linia(_defaultPen, r + W3, Rr + przes, , H3)

        For i = 1 To 26
            r = r + W3
            Linia(pp, r, Rr + przes + 4.2, , 1)
        Next
        Linia(pp, New Decimal(472, 0, 0, False, 1), 78 + przes, , H3)
        Linia(pp, New Decimal(872, 0, 0, False, 1), 78 + przes, , H3)


        rect = New RectangleF(148.2, (76.2 + przes) * 3.9, 253.5, 6.24)
        LeftText(ee.Graphics, "04. Nr rakunku bankowego płatnika / kwota słownie", _smallFont, _defaultBrush, rect)

        ' Rows 87 and 95 hold the payer name split into two parts of 27 characters.
        r = 37
        Rr = 87

        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, 136, H3, True, cellwhite)
        For i = 1 To 26
            r = r + W3
            Linia(pp, r, Rr + przes + 4.2, , 1)
        Next


        rect = New RectangleF(148.2, (85 + przes) * 3.9, 183.3, 6.24)
        LeftText(ee.Graphics, "05. Nazwa skrócona płatnika lub nazwisko i imię płatnika", _smallFont, _defaultBrush, rect)


        r = 37
        Rr = 95

        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, 136, H3, True, cellwhite)
        For i = 1 To 26
            r = r + W3
            Linia(pp, r, Rr + przes + 4.2, , 1)
        Next


        rect = New RectangleF(148.2, (93 + przes) * 3.9, 183.3, 6.24)
        LeftText(ee.Graphics, "Nazwa skrócona płatnika lub nazwisko i imię płatnika c.d.", _smallFont, _defaultBrush, rect)
        ' Row 104 layout: a 10-cell box at cells 0 to 9, a single box at cell 11 labelled "07.",
        ' and a 14-cell box at cells 13 to 26.
        r = 37
        Rr = 104
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3 * 10, H3, True, cellwhite)
        For i = 1 To 9
            r = r + W3
            Linia(pp, r, Rr + przes + 4.2, , 1)
        Next


        rect = New RectangleF(148.2, (102 + przes) * 3.9, 175.5, 6.24)
        LeftText(ee.Graphics, "06. NIP Płatnika", _smallFont, _defaultBrush, rect)
        r = r + W3
        rect = New RectangleF(358.8, (102 + przes) * 3.9, 70.2, 6.24)
        LeftText(ee.Graphics, "07.", _smallFont, _defaultBrush, rect)

        r = r + W3
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3, H3, True, cellwhite)
        r = r + W3
        rect = New RectangleF(401.7, (102 + przes) * 3.9, 124.8, 6.24)
        LeftText(ee.Graphics, "08. Drugi identyfikator płatnika", _smallFont, _defaultBrush, rect)
        r = r + W3

        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3 * 14, H3, True, cellwhite)
        For i = 1 To 13
            r = r + W3
            Linia(pp, r, Rr + przes + 4.7, , New Decimal(5, 0, 0, False, 1))
        Next


        ' Row 113 layout, traced from the r steps: cell 0 for the type, cells 2 to 3 for the
        ' number, cells 5 to 10 for the declaration, and cells 12 to 26 for the 15-character
        ' reference.
        r = 37
        Rr = 113

        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3, H3, True, cellwhite)
        For i = 1 To 1
            r = r + W3
            Linia(pp, r, Rr + przes + 4.7, , New Decimal(5, 0, 0, False, 1))
        Next


        rect = New RectangleF(148.2, (111.6 + przes) * 3.9, 117, 6.24)
        LeftText(ee.Graphics, "09.", _smallFont, _defaultBrush, rect)

        r = r + W3

        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3 * 2, H3, True, cellwhite)
        For i = 1 To 1
            r = r + W3
            Linia(pp, r, Rr + przes + 4.2, , 1)
        Next

        rect = New RectangleF(179.4, (111.6 + przes) * 3.9, 312, 6.24)
        LeftText(ee.Graphics, "10. Nr dekl.", _smallFont, _defaultBrush, rect)

        r = r + W3
        r = r + W3
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3 * 6, H3, True, cellwhite)
        For i = 1 To 5
            r = r + W3
            Linia(pp, r, Rr + przes + 4.7, , New Decimal(5, 0, 0, False, 1))
        Next
        Linia(pp, 37 + W3 * 7, Rr + przes, , H3)
        rect = New RectangleF(245.7, (111.6 + przes) * 3.9, 312, 6.24)
        LeftText(ee.Graphics, "11. Deklaracja", _smallFont, _defaultBrush, rect)

        r = r + W3
        r = r + W3
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3 * 15, H3, True, cellwhite)
        For i = 1 To 14
            r = r + W3
            Linia(pp, r, Rr + przes + 4.7, , New Decimal(5, 0, 0, False, 1))
        Next
        Linia(pp, 37 + W3 * 7, Rr + przes, , H3)
        rect = New RectangleF(378.3, (111.6 + przes) * 3.9, 312, 6.24)
        LeftText(ee.Graphics, "12. Nr decyzji/ umowy/ tytułu wykonawczego", _smallFont, _defaultBrush, rect)

        ' Box 10 by 6.5 units at (163, 119); the fixed "00" text drawn later at x 635.7 (163 ×
        ' 3.9) falls inside it.
        Prostokat(ee.Graphics, _defaultPen, 163, 119 + przes, 10, New Decimal(65, 0, 0, False, 1), True, cellwhite)
        ' A 4-cell box at (108, 133.5) with thin dividers and a thick separator before its last
        ' cell, labelled "Opłata".
        r = New Decimal(108)
        Rr = New Decimal(1335, 0, 0, False, 1)
        Prostokat(ee.Graphics, _defaultPen, r, Rr + przes, W3 * 4, H3, True, cellwhite)
        For i = 1 To 3
            r = r + W3
            Linia(_defaultPen, r, Rr + przes, , H3)
        Next

        Linia(pp, r - W3, Rr + przes, , H3)

        rect = New RectangleF(421.2, (131 + przes) * 3.9, 31.2, 6.24)
        LeftText(ee.Graphics, "Opłata", _smallFont, _defaultBrush, rect)

        rect = New RectangleF(144.3, (140 + przes) * 3.9, 269.1, 15.6)
        centerText(ee.Graphics, "Nazwsko imie i adres wpłacającego lub" & vbLf & "pieczęc i podpis(y) zleceniodawcy", _smallFont, _defaultBrush, rect)

        'linie

        pp.Dispose()
        pp = New Pen(Brushes.Black, 2)
        pp.Dispose()
        pp = New Pen(Brushes.Black, 2)
        ' Pairs of 8-unit strokes form L-shaped corner marks at (35, 42), (176, 42) and (35, 120);
        ' negative lengths make the strokes run left or up.
        Linia(pp, 35, 42 + przes, 8, 0)
        Linia(pp, 35, 42 + przes, 0, 8)
        Linia(pp, 176, 42 + przes, -8, 0)
        Linia(pp, 176, 42 + przes, 0, 8)
        Linia(pp, 35, 120 + przes, 8, 0)
        Linia(pp, 35, 120 + przes, 0, -8)
        ' After a -90 degree rotation, a world point (x, y) lands at device (y, -x). So a rect at
        ' x = (-108 - przes) × 3.9 and y = 120.9 puts vertical text near device x 120.9 (about 31
        ' units), starting at height (108 + przes) × 3.9 and reading upward.
        ee.Graphics.RotateTransform(-90)
        rect = New RectangleF((-108 - przes) * 3.9, 120.9, 234, 15.6)


        ee.Graphics.DrawString("Polecenie przelewu\wpłata gotówka", _Font, _defaultBrush, rect)
        ' przes is used as a Boolean here: a nonzero value gets the bank label and 0 gets the
        ' payer label; the bank label starts 14 units higher (94 instead of 108).
        If przes Then
            rect = New RectangleF((-94 - przes) * 3.9, 686.4, 234, 15.6)
            ee.Graphics.DrawString("odcinek dla banku", _Font, _defaultBrush, rect)
        Else
            rect = New RectangleF((-108 - przes) * 3.9, 686.4, 234, 15.6)
            ee.Graphics.DrawString("odcinek dla płatnika", _Font, _defaultBrush, rect)
        End If
        ' Restores the transform; without this, every later coordinate on the slip would be drawn
        ' rotated.
        ee.Graphics.RotateTransform(90)
        ' Restores the grid geometry for the data rows, with the same cell size as the form grid.
        r = New Decimal(37)
        Rr = New Decimal(44)
        W3 = New Decimal(503, 0, 0, False, 2)
        H3 = New Decimal(52, 0, 0, False, 1)
        Rr = 61
        ' The recipient account with spaces removed: characters 1 to 27 go on row 61 from cell 0,
        ' and characters 28 to 34 go on row 70, cells 0 to 6.
        t = Mid(Replace(txtNrOdbiorca.Text, " ", ""), 1, 27)
        t2 = Mid(Replace(txtNrOdbiorca.Text, " ", ""), 28, 7)
        For i = 1 To Len(t)
            rect = New RectangleF((r + W3 * (i - 1)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            centerText(ee.Graphics, Mid(t, i, 1), _bigFont, Brushes.Black, rect)
        Next
        Rr = 70
        For i = 1 To Len(t2)
            rect = New RectangleF((r + W3 * (i - 1)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            centerText(ee.Graphics, Mid(t2, i, 1), _bigFont, Brushes.Black, rect)
        Next
        ' The currency letters go into cells 11 to 13, matching the 3-cell box.
        t = "PLN"
        For i = 1 To Len(t)
            rect = New RectangleF((r + W3 * (i + 10)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            centerText(ee.Graphics, Mid(t, i, 1), _bigFont, Brushes.Black, rect)
        Next
        ' Up to 12 characters of the amount, left-aligned into cells 15 to 26, with "-" in every
        ' cell past the text. For example, "150,00" fills cells 15 to 20 and puts dashes in 21 to
        ' 26; characters past the twelfth are not drawn.
        t = txtKwota.Text
        For i = 1 To 12
            rect = New RectangleF((r + W3 * (i + 14)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            If Mid(t, i, 1) <> "" Then
                centerText(ee.Graphics, Mid(t, i, 1), _bigFont, Brushes.Black, rect)
            Else
                centerText(ee.Graphics, "-", _bigFont, Brushes.Black, rect)

            End If
        Next
        ' Draws a cross as two diagonals. Index 0 goes from (77, 70) to (81.5, 75) and from (81.5,
        ' 70) to (77, 75), inside the W box; any other index crosses the P box between x 82.5 and
        ' 87.
        If cbRodzaj.SelectedIndex = 0 Then
            Linia(_defaultPen, 77, 70 + przes, New Decimal(45, 0, 0, False, 1), 5)
            Linia(_defaultPen, New Decimal(815, 0, 0, False, 1), 70 + przes, New Decimal(45, 0, 0, True, 1), 5)
        Else
            Linia(_defaultPen, New Decimal(825, 0, 0, False, 1), 70 + przes, New Decimal(45, 0, 0, False, 1), 5)
            Linia(_defaultPen, 87, 70 + przes, New Decimal(45, 0, 0, True, 1), 5)

        End If
        Rr = 78

        ' Row 78 shows the payer account only for index 0, the same case in which
        ' cbRodzaj_SelectedIndexChanged enables that field; otherwise it shows the amount in
        ' words.
        If cbRodzaj.SelectedIndex = 0 Then
            t = Mid(Replace(txtNrZleceniodawca.Text, " ", ""), 1, 27)
            For i = 1 To Len(t)
                rect = New RectangleF((r + W3 * (i - 1)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
                centerText(ee.Graphics, Mid(t, i, 1), _bigFont, Brushes.Black, rect)
            Next
        Else
            ' Each digit becomes a three-letter word, the decimal separator becomes "ZŁ", and
            ' every character is followed by "*". With "," as the separator, "12,5" becomes
            ' "JED*DWA*ZŁ*PIĘ*GR". Any other character adds only "*".
            t = Mid(txtKwota.Text, 1, 27)
            Dim tt As String
            tt = ""
            For i = 1 To Len(t)
                Select Case Mid(t, i, 1)
                    Case "1"
                        tt = tt & "JED"
                    Case "2"
                        tt = tt & "DWA"
                    Case "3"
                        tt = tt & "TRZ"
                    Case "4"
                        tt = tt & "CZT"
                    Case "5"
                        tt = tt & "PIĘ"
                    Case "6"
                        tt = tt & "SZE"
                    Case "7"
                        tt = tt & "SIE"
                    Case "8"
                        tt = tt & "OSI"
                    Case "9"
                        tt = tt & "DZI"
                    Case "0"
                        tt = tt & "ZER"
                    Case mDanePodstawowe.Przecinek
                        tt = tt & "ZŁ"
                End Select
                tt = tt & "*"
            Next
            tt = tt & "GR"
            ' Only the first 27 characters fit the row, so the tail of longer amounts is dropped.
            t = Mid(tt, 1, 27)
            For i = 1 To Len(t)
                rect = New RectangleF((r + W3 * (i - 1)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
                centerText(ee.Graphics, Mid(tt, i, 1), _bigFont, Brushes.Black, rect)
            Next
        End If
        Rr = 87

        ' The payer name is split into characters 1 to 27 for row 87 and characters 28 to 54 for
        ' row 95.
        t = Mid(txtZleceniodawca.Text, 1, 27) : t2 = Mid(txtZleceniodawca.Text, 28, 27)
        For i = 1 To Len(t)
            rect = New RectangleF((r + W3 * (i - 1)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            centerText(ee.Graphics, Mid(t, i, 1), _bigFont, Brushes.Black, rect)
        Next

        Rr = 95

        For i = 1 To Len(t2)
            rect = New RectangleF((r + W3 * (i - 1)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            centerText(ee.Graphics, Mid(t2, i, 1), _bigFont, Brushes.Black, rect)
        Next
        Rr = 104
        t = ""
        For i = 1 To Len(txtNIP.Text)
            If Mid(txtNIP.Text, i, 1) <> "-" Then
                t = t & Mid(txtNIP.Text, i, 1)
            End If
        Next

        ' Moves r to cell 11, the single box where the first character of the identifier type is
        ' drawn.
        r = 37
        Rr = 104
        For i = 1 To 10
            r = r + W3
        Next
        r = r + W3
        rect = New RectangleF(r * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
        centerText(ee.Graphics, Mid(cbIdentyfikator.Text, 1, 1), _bigFont, Brushes.Black, rect)
        r = r + W3
        r = r + W3
        ' Up to 14 characters of the identifier, written into cells 13 to 26.
        t = Mid(txtIdentyfikator.Text, 1, 14)
        For i = 1 To Len(t)
            rect = New RectangleF((r + W3 * (i - 1)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            centerText(ee.Graphics, Mid(txtIdentyfikator.Text, i, 1), _bigFont, Brushes.Black, rect)
        Next
        Rr = 113
        r = 37
        Dim td As String
        rect = New RectangleF(r * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
        ' The first character of the payment type text goes into cell 0.
        centerText(ee.Graphics, Mid(cbTypWplaty.Text, 1, 1), _bigFont, Brushes.Black, rect)
        t = "" : td = ""
        ' Types 0 and 1 print a two-digit month followed by the year in cells 5 onward, plus a
        ' two-digit period in cells 2 to 3. For example, month index 2 with period "1" gives "03"
        ' plus the year, and "01". Types 2 and 3 print only the month and year, and the rest print
        ' neither.
        Select Case cbTypWplaty.SelectedIndex
            Case 0
                t = Format(cbMiesiac.SelectedIndex + 1, "00") & txtRok.Text
                td = Format(Val(txtOkres.Text), "00")
            Case 1
                t = Format(cbMiesiac.SelectedIndex + 1, "00") & txtRok.Text
                td = Format(Val(txtOkres.Text), "00")
            Case 2
                t = Format(cbMiesiac.SelectedIndex + 1, "00") & txtRok.Text
                td = ""
            Case 3
                t = Format(cbMiesiac.SelectedIndex + 1, "00") & txtRok.Text
                td = ""
            Case 4
                t = "" : td = ""
            Case Else
                t = "" : td = ""
        End Select
        For i = 1 To Len(t)
            rect = New RectangleF((r + W3 * (i + 4)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            centerText(ee.Graphics, Mid(t, i, 1), _bigFont, Brushes.Black, rect)
        Next
        For i = 1 To Len(td)
            rect = New RectangleF((r + W3 * (i + 1)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            centerText(ee.Graphics, Mid(td, i, 1), _bigFont, Brushes.Black, rect)
        Next

        ' Up to 15 reference characters, written into cells 12 to 26.
        t = Mid(txtZobowiazanie.Text, 1, 15)
        For i = 1 To Len(t)
            rect = New RectangleF((r + W3 * (i + 11)) * 3.9, (Rr + przes) * 3.9, W3 * 3.9, H3 * 3.9)
            centerText(ee.Graphics, Mid(t, i, 1), _bigFont, Brushes.Black, rect)
        Next

        ' Fixed "00" centered in the small box at (163, 119).
        rect = New RectangleF(635.7, (119 + przes) * 3.9, 39, 31.2)
        centerText(ee.Graphics, "00", _bigFont, Brushes.Black, rect)

        rect = New RectangleF(156, (123 + przes) * 3.9, 234, 39)
        LeftText(ee.Graphics, "Data:" & txtData.Text, _bigFont, Brushes.Black, rect)

        rect = New RectangleF(604.5, (129 + przes) * 3.9, 89.7, 66.3)

        ' Legend of payment type codes next to the lower right box.
        LeftText(ee.Graphics, "10. Typ wpłaty" & vbLf & "S - składka za 1 m-c" & vbLf & "M - składka dłuższa niż m-c" & vbLf & "U - układ ratalny" & vbLf & "T - odroczenie terminu" & vbLf & "D - opłata dodatkowa" & vbLf & "E - koszty egzekucyjne" & vbLf & "A - dodtakowa opłata" & vbLf & "    za błędy płatnika", _smallFont, _defaultBrush, rect)


        rect = New RectangleF(483.6, (46 + przes) * 3.9, 97.5, 39)
        rect = New RectangleF(436.8, (46 + przes) * 3.9, 97.5, 58.5)
        ' Legend of second-identifier codes at (112, 46).
        LeftText(ee.Graphics, "Typ drugiego" & vbLf & "identyfikatora" & vbLf & "N - NUSP" & vbLf & "R - REGON" & vbLf & "P - PESEL" & vbLf & "1 - Dowód osobisty" & vbLf & "2 - Paszport", _smallFont, _defaultBrush, rect)
        ' Disposes only the pens and font made in this method; the shared fonts stay alive until
        ' EndPrint.
        p2.Dispose()
        pp.Dispose()
        poz.Dispose()
        _bodyFont.Dispose()


    End Sub
    ''' <summary>
    ''' One sheet with two slips: the payer's part on top and the bank's part 148 layout units (half
    ''' an A4 page) below it.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _PDoc.PrintPage
        ' WydrukKarty and Linia draw through ee.Graphics instead of taking Graphics as a
        ' parameter, so ee must be set before the first call.
        ee = e
        _currentPage = _currentPage + 1
        WydrukKarty(0)
        WydrukKarty(148)
        ' The job is exactly one page holding both slips.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Draws from (x, y) to (x + szer, y + wys), both scaled by 3.9; negative lengths are allowed,
    ''' for example (176, 42, -8, 0) draws from 176 back to 168.
    ''' </summary>
    Private Sub Linia(ByVal _pen As Pen, ByVal x As Decimal, ByVal y As Decimal, Optional ByVal szer As Decimal = 0, Optional ByVal wys As Decimal = 0)
        ee.Graphics.DrawLine(_pen, CLng(Convert.ToDouble(x) * 3.9), CLng(Convert.ToDouble(y) * 3.9), CLng(Convert.ToDouble(x + szer) * 3.9), CLng(Convert.ToDouble(y + wys) * 3.9))
    End Sub

    ''' <summary>
    ''' Copies the controls into mPrzelew and saves. An existing record is only updated, with no
    ''' printing. A new record is inserted, and its id is then sent to the separate print window
    ''' after the printer and page setup dialogs. Every path inside the handler ends at the ee
    ''' label, which closes the form.
    ''' </summary>
    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Zapisane = True
        mPrzelew.Typ = 3
        mPrzelew.Id = ID
        mPrzelew.Nazwa = cbKonto.Text
        mPrzelew.Data = CDate(txtData.Text)
        mPrzelew.Rachunek = txtNrOdbiorca.Text
        mPrzelew.Przelew = cbRodzaj.SelectedIndex
        mPrzelew.Kwota = txtKwota.Text
        mPrzelew.Zleceniodawca = txtZleceniodawca.Text
        mPrzelew.RachunekZleceniodawcy = txtNrZleceniodawca.Text
        mPrzelew.Nip = txtNIP.Text
        ' Stores only the code before " - " in the identifier text, the same way TypWplaty
        ' extracts the payment type.
        mPrzelew.Identyfikator = Mid(cbIdentyfikator.Text, 1, InStr(cbIdentyfikator.Text, "-") - 2)
        mPrzelew.Tytulem = txtIdentyfikator.Text
        mPrzelew.Symbol = Me.TypWplaty
        mPrzelew.Rok = txtRok.Text
        mPrzelew.Nr = txtOkres.Text
        mPrzelew.Okres = cbMiesiac.SelectedIndex
        mPrzelew.Uzupelnienie = txtZobowiazanie.Text
        ' Editing an existing record skips the whole print setup and goes straight to closing.
        If ID <> 0 Then
            mPrzelew.Popraw(ID)

        Else
            ' The inserted id is read before printing because the print window is opened with it.
            mPrzelew.Nowy()
            mId_insert = mPrzelew.Id_insert
            Try
                ' Disposes the objects from any earlier run; the empty catches ignore fields that
                ' are still Nothing on first use.
                Try
                    _PDoc.Dispose()
                Catch
                End Try
                Try
                    Me.previewDialog.Dispose()
                Catch
                End Try
                Try
                    pd.Dispose()
                Catch
                End Try

                Try
                    Me.pageSetup.Dispose()
                Catch
                End Try

                _PDoc = New PrintDocument

                ' A stored printer name is applied only when it is not empty; otherwise the system
                ' default printer is used.
                If mDanePodstawowe.mParametry.CzyJest("drukprzelew", mDanePodstawowe.idUzytkownik) <> "" Then
                    _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukprzelew", mDanePodstawowe.idUzytkownik)
                End If
                ' The stored value is converted implicitly to Boolean.
                _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukprzelewlandscape", mDanePodstawowe.idUzytkownik)


                ' Selects the printer's paper size whose Kind matches the stored value; if none
                ' matches, the printer's default paper stays in place.
                If mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                    For Each ps As PaperSize In _PDoc.PrinterSettings.PaperSizes
                        If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", mDanePodstawowe.idUzytkownik) Then
                            _PDoc.DefaultPageSettings.PaperSize = ps
                            Exit For
                        End If
                    Next
                End If
                Me.previewDialog = New PrintPreviewDialog
                Me.pageSetup = New PageSetupDialog()

                Me.pageSetup.Document = _PDoc
                Dim margines As New Margins
                Dim i As String
                ' Each margin uses the stored value, or 100 when nothing is stored or CInt cannot
                ' parse it.
                i = mDanePodstawowe.mParametry.CzyJest("lewymarginp", mDanePodstawowe.idUzytkownik)
                Try
                    If i <> "" Then
                        margines.Left = CInt(i)
                    Else
                        margines.Left = 100
                    End If
                Catch
                    margines.Left = 100
                End Try

                i = mDanePodstawowe.mParametry.CzyJest("prawymarginp", mDanePodstawowe.idUzytkownik)
                Try
                    If i <> "" Then
                        margines.Right = CInt(i)
                    Else
                        margines.Right = 100
                    End If
                Catch
                    margines.Right = 100
                End Try

                i = mDanePodstawowe.mParametry.CzyJest("goramarginp", mDanePodstawowe.idUzytkownik)
                Try
                    If i <> "" Then
                        margines.Top = CInt(i)
                    Else
                        margines.Top = 100
                    End If
                Catch
                    margines.Top = 100
                End Try

                i = mDanePodstawowe.mParametry.CzyJest("dolmarginp", mDanePodstawowe.idUzytkownik)
                Try
                    If i <> "" Then
                        margines.Bottom = CInt(i)
                    Else
                        margines.Bottom = 100
                    End If
                Catch
                    margines.Bottom = 100
                End Try
                _PDoc.DefaultPageSettings.Margins = margines
                ' When printer choice is enabled, cancelling the printer dialog closes the form
                ' with the record already saved; AllowPrinter is then turned off so page setup
                ' does not offer the printer a second time.
                If mDanePodstawowe.WyborDrukarki Then
                    Dim pd As New PrintDialog
                    pd.Document = _PDoc
                    pd.AllowPrintToFile = False
                    Dim result2 As DialogResult = pd.ShowDialog()
                    If (result2 = DialogResult.Cancel) Then
                        GoTo ee
                    End If
                    Me.pageSetup.AllowPrinter = False
                End If

                Dim result As DialogResult = Me.pageSetup.ShowDialog()
                If (result = DialogResult.Cancel) Then
                    GoTo ee
                End If

                ' Margins are stored as CLng(value / 3.94) × 10. For example, a margin of 100
                ' becomes 25 × 10 = 250, which is the value the next run loads back.
                margines = _PDoc.DefaultPageSettings.Margins
                mDanePodstawowe.mParametry.Zapisz("lewymarginp", (CLng(margines.Left / 3.94) * 10), mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("prawymarginp", (CLng(margines.Right / 3.94) * 10), mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("goramarginp", (CLng(margines.Top / 3.94) * 10), mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("dolmarginp", (CLng(margines.Bottom / 3.94) * 10), mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("drukprzelew", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)


                mDanePodstawowe.mParametry.Zapisz("drukprzelewlandscape", _PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)

                mDanePodstawowe.mParametry.Zapisz("drukprzelewPaperSize", CInt(_PDoc.DefaultPageSettings.PaperSize.Kind), mDanePodstawowe.idUzytkownik)

                ' The actual printing is done by wydrukWPrzelewZUS, which receives the new id plus
                ' the chosen margins, printer, orientation and paper size; here _PDoc only
                ' collects those settings.
                Dim frm As New wydrukWPrzelewZUS(mBaza, Glo, mId_insert)
                frm.MdiParent = Glo
                frm.Podglad(margines, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                frm.Show()

            Catch
                ' Clears the stored printer name so the next attempt falls back to the default
                ' printer.
                MsgBox("Nie można wydrukować. Kłopoty z drukarką")
                mDanePodstawowe.mParametry.Zapisz("drukprzelew", "", mDanePodstawowe.idUzytkownik)
                Glo.Cursor = Cursors.Default
            End Try

        End If
' Reached after an update, after either dialog is cancelled, after the print window is opened, and
' after a caught print failure.
ee:
        Me.Close()
    End Sub

    ''' <summary>
    ''' Previews the current control values through this form's _PDoc without saving anything;
    ''' cancelling a dialog only leaves the handler, and the form stays open.
    ''' </summary>
    Private Sub btPodglad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPodglad.Click

        Try

            Try
                _PDoc.Dispose()
            Catch
            End Try
            Try
                Me.previewDialog.Dispose()
            Catch
            End Try
            Try
                pd.Dispose()
            Catch
            End Try

            Try
                Me.pageSetup.Dispose()
            Catch
            End Try

            _PDoc = New PrintDocument

            If mDanePodstawowe.mParametry.CzyJest("drukprzelew", mDanePodstawowe.idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukprzelew", mDanePodstawowe.idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukprzelewlandscape", mDanePodstawowe.idUzytkownik)


            If mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                For Each ps As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", mDanePodstawowe.idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            Me.previewDialog = New PrintPreviewDialog
            Me.pageSetup = New PageSetupDialog()

            Me.pageSetup.Document = _PDoc
            Dim margines As New Margins
            Dim i As String
            i = mDanePodstawowe.mParametry.CzyJest("lewymarginp", mDanePodstawowe.idUzytkownik)
            Try
                If i <> "" Then
                    margines.Left = CInt(i)
                Else
                    margines.Left = 100
                End If
            Catch
                margines.Left = 100
            End Try

            i = mDanePodstawowe.mParametry.CzyJest("prawymarginp", mDanePodstawowe.idUzytkownik)
            Try
                If i <> "" Then
                    margines.Right = CInt(i)
                Else
                    margines.Right = 100
                End If
            Catch
                margines.Right = 100
            End Try

            i = mDanePodstawowe.mParametry.CzyJest("goramarginp", mDanePodstawowe.idUzytkownik)
            Try
                If i <> "" Then
                    margines.Top = CInt(i)
                Else
                    margines.Top = 100
                End If
            Catch
                margines.Top = 100
            End Try

            i = mDanePodstawowe.mParametry.CzyJest("dolmarginp", mDanePodstawowe.idUzytkownik)
            Try
                If i <> "" Then
                    margines.Bottom = CInt(i)
                Else
                    margines.Bottom = 100
                End If
            Catch
                margines.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = margines
            If mDanePodstawowe.WyborDrukarki Then
                Dim pd As New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim result2 As DialogResult = pd.ShowDialog()
                If (result2 = DialogResult.Cancel) Then
                    Exit Sub
                End If
                Me.pageSetup.AllowPrinter = False
            End If

            Dim result As DialogResult = Me.pageSetup.ShowDialog()
            If (result = DialogResult.Cancel) Then
                Exit Sub
            End If
            margines = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymarginp", (CLng(margines.Left / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymarginp", (CLng(margines.Right / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramarginp", (CLng(margines.Top / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmarginp", (CLng(margines.Bottom / 3.94) * 10), mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukprzelew", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)

            mDanePodstawowe.mParametry.Zapisz("drukprzelewlandscape", _PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)

            mDanePodstawowe.mParametry.Zapisz("drukprzelewPaperSize", CInt(_PDoc.DefaultPageSettings.PaperSize.Kind), mDanePodstawowe.idUzytkownik)


            ' Marks that the preview path is in use.
            _podglad = True


            ' Attaching the document makes the preview run BeginPrint, PrintPage and EndPrint, so
            ' the slips shown are drawn by WydrukKarty from the live controls.
            previewDialog.Document = _PDoc
            previewDialog.PrintPreviewControl.Zoom = 1
            previewDialog.Text = "Podgląd wydruku"

            previewDialog.ShowInTaskbar = True
            previewDialog.MdiParent = mDanePodstawowe._MDI


            ' Restores the preview window's saved geometry; a width of 200 or less is replaced by
            ' 686, and a height of 50 or less by 456, so a missing or tiny saved size still gives
            ' a usable window.
            With previewDialog
                .Height = mDanePodstawowe.mParametry.CzyJest("heightdruk", mDanePodstawowe.idUzytkownik)
                .Width = mDanePodstawowe.mParametry.CzyJest("widthdruk", mDanePodstawowe.idUzytkownik)
                .Left = mDanePodstawowe.mParametry.CzyJest("leftdruk", mDanePodstawowe.idUzytkownik)
                .Top = mDanePodstawowe.mParametry.CzyJest("topdruk", mDanePodstawowe.idUzytkownik)
                If .Width <= 200 Then
                    .Width = 686
                End If
                If .Height <= 50 Then
                    .Height = 456
                End If
            End With
            ' Lets previewDialog_KeyPress see Escape and Enter before the preview's child controls
            ' do.
            previewDialog.KeyPreview = True
            previewDialog.Show()
        Catch ex As Exception
            ' Shows the error and clears the stored printer name, as the print path does.
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukprzelew", "", mDanePodstawowe.idUzytkownik)
        End Try


    End Sub

    ''' <summary>
    ''' Marks the form as not saved before closing, so the caller skips any follow-up.
    ''' </summary>
    Private Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the form position, resets the controls to defaults, and, when an id was set
    ''' beforehand, reloads that record over those defaults.
    ''' </summary>
    Private Sub frmPrzelew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mDanePodstawowe.mParametry.CzyJest("leftPrzZ", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topPrzZ", mDanePodstawowe.idUzytkownik)

        End With

        cbRodzaj.SelectedIndex = 0
        cbKonto.SelectedIndex = 0
        ' Set directly because assigning SelectedIndex 0 raises no change event when the
        ' constructor already selected 0.
        txtNrOdbiorca.Text = "83101010230000261395100000"
        cbIdentyfikator.SelectedIndex = 0
        ' For March, (3 + 10) Mod 12 = 1; for January it is 11. This selects the previous month
        ' and, unlike the constructor's formula, is never negative.
        cbMiesiac.SelectedIndex = (Now.Month + 10) Mod 12
        cbTypWplaty.SelectedIndex = 0
        txtData.Text = Now.Date
        txtData.Focus()
        txtRok.Text = Now.Year
        txtOkres.Text = 1
        txtKwota.Text = 0

        If m_Id <> 0 Then
            mPrzelew.Id = m_Id
            mPrzelew.CzyJest(m_Id)
            cbKonto.Text = mPrzelew.Nazwa
            txtData.Text = mPrzelew.Data
            txtKwota.Text = mPrzelew.Kwota
            txtNrOdbiorca.Text = mPrzelew.Rachunek
            cbRodzaj.SelectedIndex = mPrzelew.Przelew
            txtZleceniodawca.Text = mPrzelew.Zleceniodawca
            txtNrZleceniodawca.Text = mPrzelew.RachunekZleceniodawcy
            txtNIP.Text = mPrzelew.Nip
            ' Maps the stored identifier code to a combo index; any other code leaves index 0 from
            ' the defaults above.
            Select Case mPrzelew.Identyfikator
                Case "R"
                    cbIdentyfikator.SelectedIndex = 0
                Case "P"
                    cbIdentyfikator.SelectedIndex = 1
                Case "1"
                    cbIdentyfikator.SelectedIndex = 2
                Case "2"
                    cbIdentyfikator.SelectedIndex = 3
            End Select

            txtIdentyfikator.Text = mPrzelew.Tytulem
            ' Maps the stored type code to a combo index, with an empty code treated like "A".
            ' Changing the index runs the type handler, which resets year, month and period, so
            ' those are assigned after this block.
            Select Case mPrzelew.Symbol
                Case "S"
                    cbTypWplaty.SelectedIndex = 0
                Case "M"
                    cbTypWplaty.SelectedIndex = 1
                Case "U"
                    cbTypWplaty.SelectedIndex = 2
                Case "T"
                    cbTypWplaty.SelectedIndex = 3
                Case "D"
                    cbTypWplaty.SelectedIndex = 4
                Case "E"
                    cbTypWplaty.SelectedIndex = 5
                Case "A", ""
                    cbTypWplaty.SelectedIndex = 6
            End Select

            txtRok.Text = mPrzelew.Rok
            txtOkres.Text = mPrzelew.Nr
            cbMiesiac.SelectedIndex = mPrzelew.Okres
            txtZobowiazanie.Text = mPrzelew.Uzupelnienie
        End If
    End Sub

    ''' <summary>
    ''' Accepts digits, '-' and Backspace; Enter moves focus to cbKonto, and any other key is
    ''' swallowed.
    ''' </summary>
    Private Sub txtData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtData.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                cbKonto.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reformats any date text that CDate accepts into the standard form for the current culture;
    ''' text it cannot parse becomes today's date.
    ''' </summary>
    Private Sub txtData_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtData.Leave
        Try
            Dim d As DateTime
            d = CDate(txtData.Text)
            txtData.Text = d
        Catch
            txtData.Text = Now.Date
        End Try

    End Sub

    ''' <summary>
    ''' Accepts digits, Backspace and one decimal separator. When the text already holds a
    ''' separator, InStr returns its position, which And True leaves nonzero, so a second separator
    ''' is swallowed. Enter moves on to the payer name.
    ''' </summary>
    Private Sub txtKwota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKwota.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = mDanePodstawowe.Przecinek Or Asc(e.KeyChar) = 8 Then
            If InStr(txtKwota.Text, mDanePodstawowe.Przecinek) And e.KeyChar = mDanePodstawowe.Przecinek Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtZleceniodawca.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the transfer type combo and is not passed on.
    ''' </summary>
    Private Sub txtNrOdbiorca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrOdbiorca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            cbRodzaj.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Enter moves focus to the payer account field.
    ''' </summary>
    Private Sub txtZleceniodawca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZleceniodawca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNrZleceniodawca.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the tax number field.
    ''' </summary>
    Private Sub txtNrZleceniodawca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrZleceniodawca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNIP.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Handles txtNIP: accepts digits, '-' and Backspace, and Enter moves on to the identifier
    ''' type.
    ''' </summary>
    Private Sub txtTytulem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNIP.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                cbIdentyfikator.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The payer account can only be edited for index 0, the case in which WydrukKarty prints it on
    ''' row 78.
    ''' </summary>
    Private Sub cbRodzaj_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRodzaj.SelectedIndexChanged
        If cbRodzaj.SelectedIndex = 0 Then
            txtNrZleceniodawca.Enabled = True
        Else
            txtNrZleceniodawca.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the payer name, account and tax number from the company record loaded by Odswierz,
    ''' then jumps to the year field.
    ''' </summary>
    Private Sub btFirma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFirma.Click
        Dim m As New cFirma(mBaza)
        m.Odswierz()
        txtZleceniodawca.Text = m.Nazwa & " " & m.Ulica & " " & m.KodPoczt & " " & m.Miejscowosc
        txtNrZleceniodawca.Text = m.Nr
        txtNIP.Text = m.Nip
        txtRok.Focus()
    End Sub

    Private Sub txtZobowiazanie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZobowiazanie.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btDrukuj.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each of the first three entries fills in its own fixed recipient account string; any other
    ''' index leaves the current text.
    ''' </summary>
    Private Sub cbKonto_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbKonto.SelectedIndexChanged

        Select Case cbKonto.SelectedIndex
            Case 0
                txtNrOdbiorca.Text = "83101010230000261395100000"
            Case 1
                txtNrOdbiorca.Text = "78101010230000261395200000"
            Case 2
                txtNrOdbiorca.Text = "73101010230000261395300000"
        End Select

    End Sub

    ''' <summary>
    ''' Configures the period fields for each payment type. Types 0 to 3 keep year and month
    ''' editable and select the current month; types 2 and 3 also lock the period at 0. Types 4 to 6
    ''' set the year to "0000", the month index and period to 0, and lock all three.
    ''' </summary>
    Private Sub cbTypWplaty_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTypWplaty.SelectedIndexChanged

        Select Case cbTypWplaty.SelectedIndex
            Case 0
                txtRok.Enabled = True
                cbMiesiac.Enabled = True
                ' Since Month is at most 12, Mod 13 never changes the value, so March gives 2, the
                ' current month's index.
                cbMiesiac.SelectedIndex = (Now.Month - 1) Mod 13
                txtOkres.Enabled = True
                txtZobowiazanie.Text = ""

            Case 1
                txtRok.Enabled = True
                cbMiesiac.Enabled = True
                cbMiesiac.SelectedIndex = (Now.Month - 1) Mod 13
                txtOkres.Enabled = True
                txtZobowiazanie.Text = ""
            Case 2
                txtRok.Enabled = True
                cbMiesiac.Enabled = True
                cbMiesiac.SelectedIndex = (Now.Month - 1) Mod 13
                txtOkres.Text = 0
                txtOkres.Enabled = False
                txtZobowiazanie.Text = ""
            Case 3
                txtRok.Enabled = True
                cbMiesiac.SelectedIndex = (Now.Month - 1) Mod 13
                cbMiesiac.Enabled = True
                txtOkres.Text = 0
                txtOkres.Enabled = False
                txtZobowiazanie.Text = ""
            Case 4
                txtRok.Text = "0000"
                txtRok.Enabled = False
                cbMiesiac.SelectedIndex = 0
                cbMiesiac.Enabled = False
                txtOkres.Text = 0
                txtOkres.Enabled = False
                txtZobowiazanie.Text = ""
            ' Unlike types 0 to 4, types 5 and 6 leave the reference text as it is.
            Case 5
                txtRok.Text = "0000"
                txtRok.Enabled = False
                cbMiesiac.SelectedIndex = 0
                cbMiesiac.Enabled = False
                txtOkres.Text = 0
                txtOkres.Enabled = False
            Case 6
                txtRok.Text = "0000"
                txtRok.Enabled = False
                cbMiesiac.SelectedIndex = 0
                cbMiesiac.Enabled = False
                txtOkres.Text = 0
                txtOkres.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Accepts only digits and Backspace; Enter moves focus to the reference field.
    ''' </summary>
    Private Sub txtOkres_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOkres.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                txtZobowiazanie.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits and Backspace; Enter moves focus to the month combo.
    ''' </summary>
    Private Sub txtRok_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRok.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                cbMiesiac.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the position only in the Normal state, so minimized or maximized coordinates are never
    ''' stored.
    ''' </summary>
    Private Sub frmPrzelewZus_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        If Me.WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If
        With Me
            mDanePodstawowe.mParametry.Zapisz("leftPrzZ", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topPrzZ", .Top, mDanePodstawowe.idUzytkownik)
        End With
    End Sub


    ''' <summary>
    ''' Saves the preview geometry only in the Normal state; btPodglad reads it back the next time.
    ''' </summary>
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        If previewDialog.WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If

        With Me.previewDialog
            mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, mDanePodstawowe.idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Escape closes the preview.
        If e.KeyChar = ChrW(Keys.Escape) Then
            previewDialog.Close()
        End If

        ' Enter sends the previewed document straight to the printer, running the same print
        ' events again.
        If e.KeyChar = ChrW(Keys.Enter) Then
            _PDoc.Print()
        End If
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub
End Class
