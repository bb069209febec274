' Edits and prints a tax-office transfer slip. The form collects recipient, payer, amount, tax
' identifier, period and form symbol, keeps them in a cPrzelew record of type 2, and draws the
' slip with GDI+. Printing and preview both rebuild a PrintDocument, apply printer, paper and
' margin settings stored per user in mParametry, let the user confirm them in dialogs, and write
' the chosen values back. Each printed sheet holds two copies drawn by WydrukKarty, one at offset
' 0 and one at offset 148. The shared field ee must hold the current page's event arguments before
' any drawing helper runs, and the fonts exist only between BeginPrint and EndPrint.
Imports mDanePodstawowe
Imports System.Web

Public Class frmPrzelewUrzad
    Dim mBaza As cBaza
    Private m_Id As Long
    Private mZapisane As Boolean
    ''' <summary>
    ''' Created with type 2 in the constructor. The ID setter and Load read field values from it,
    ''' and btDrukuj fills it from the controls and then saves it.
    ''' </summary>
    Private mPrzelew As cPrzelew
    Friend leftMargin As Decimal = 0
    Friend rightMargin As Decimal = 0
    Friend topMargin As Decimal = 0
    Friend bottomMargin As Decimal = 0
    Friend pageHeight As Decimal = 0
    Friend pageWidth As Decimal = 0
    ''' <summary>
    ''' Set at the start of each PrintPage call. Linia, WydrukKarty and the rotation code draw on
    ''' ee.Graphics, so they only work while a page is being printed or previewed.
    ''' </summary>
    Friend ee As Printing.PrintPageEventArgs
    Friend _defaultBrush As Brush = Brushes.Black
    Friend _tabelkaBrush As Brush = Brushes.LightGray
    ''' <summary>
    ''' Thin black pen shared by every cell outline and divider; it is never disposed, unlike the
    ''' pens WydrukKarty creates locally.
    ''' </summary>
    Friend _defaultPen As New Pen(Brushes.Black, 0.5)
    ''' <summary>
    ''' The three fonts are created in _PDoc_BeginPrint and disposed in _PDoc_EndPrint; WydrukKarty
    ''' uses them in between.
    ''' </summary>
    Friend _bigFont As Font
    Friend _Font As Font
    Friend _smallFont As Font
    Friend bodyFontHeight As Decimal
    Friend linesPerPage As Long
    Friend _podglad  As Boolean
    Friend headerHeight As Decimal
    Friend footerHeight As Decimal
    Friend ReportheaderR As RectangleF
    Friend bodyR As RectangleF
    Friend ReportFooterR As RectangleF
    Friend currentY As Decimal
    ''' <summary>
    ''' Page counter for the current print run. BeginPrint resets it to 0 and PrintPage increments
    ''' it, so page 1 and page 2 get different side labels.
    ''' </summary>
    Friend _currentPage As Long = 0
    Friend currentLine As Long

    ''' <summary>
    ''' Declared WithEvents, so assigning a new PrintDocument also moves the BeginPrint and EndPrint
    ''' handlers to it. PrintPage has no Handles clause and is attached with AddHandler each time a
    ''' document is created.
    ''' </summary>
    Friend WithEvents _PDoc As System.Drawing.Printing.PrintDocument
    Dim pageSetup As PageSetupDialog
    Dim Glo As Object
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Dim pd As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Id of the record created by mPrzelew.Nowy in btDrukuj_Click; it stays 0 when an existing
    ''' record is updated instead.
    ''' </summary>
    Dim mId_insert As Long

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)

        ' This call is required by the designer.

        mBaza = baza
        Glo = gl
        mPrzelew = New cPrzelew(mBaza, 2)
        InitializeComponent()
        ' The controls exist only after InitializeComponent, so the defaults are set afterwards.
        ' Setting the indexes already fires the SelectedIndexChanged handlers: cbRodzaj enables
        ' the payer-account box and cbOkres normalises txtOkres.
        cbRodzaj.SelectedIndex = 0
        cbOkres.SelectedIndex = 0
        cbNip.SelectedIndex = 0
        txtData.Text = Now.Date
        txtData.Focus()
        ' Mid from position 3 keeps the last two digits of a four-digit year.
        txtRok.Text = Mid(Now.Year, 3)

        txtOkres.Text = 0
        ' Defaults to the previous month: month 5 gives (5 - 1) Mod 12 = 4, and month 1 gives 0.
        txtOkres.Text = (Now.Month - 1) Mod 12
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Declared without a type, so it returns Object holding the Long id.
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
    Public ReadOnly Property Kwota() As Decimal
        Get
            ' The text is converted to Decimal implicitly. Text that is not a number makes the
            ' conversion throw to the caller.
            Return txtKwota.Text
        End Get
    End Property
    Public ReadOnly Property Odbiorca() As String
        Get
            Return txtOdbiorca.Text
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
    ''' Takes the cbSymbol text up to two characters before the first dash; for text shaped like
    ''' "VAT - ...", InStr gives 5 and Mid takes 3 characters, "VAT". With no dash, InStr returns 0,
    ''' the length becomes -2, Mid throws and the catch returns "".
    ''' </summary>
    Public ReadOnly Property Symbol() As String

        Get
            Try
                Return Mid(cbSymbol.Text, 1, InStr(cbSymbol.Text, "-") - 2)
            Catch
                Return ""
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Builds the period code from the year box, the period-type code, and up to two two-digit
    ''' numbers. Example: txtRok "12", a type text shaped like "K - ...", txtOkres "3" gives
    ''' "12K03". Index 2 adds no number, and index 4 adds a second one, for at most 7 characters.
    ''' That matches the 7 cells WydrukKarty prints and the positions Load reads back (1-2, 3, 4-5,
    ''' 6-7).
    ''' </summary>
    Public ReadOnly Property Okres() As String

        Get
            Try
                ' The property name is also its return variable. If this first step throws, the
                ' catch leaves it Nothing; if a later step throws, the text built so far is
                ' returned.
                Okres = txtRok.Text & Mid(cbOkres.Text, 1, InStr(cbOkres.Text, "-") - 2)
                ' Format "00" pads single digits, so "3" becomes "03"; Val turns non-numeric text
                ' into 0, giving "00".
                If cbOkres.SelectedIndex <> 2 Then Okres = Okres & Format(Val(txtOkres.Text), "00")
                If cbOkres.SelectedIndex = 4 Then Okres = Okres & Format(Val(txtOkres2.Text), "00")
            Catch
            End Try
        End Get

    End Property
    Public ReadOnly Property Ident() As String
        Get
            Return txtZobowiazanie.Text
        End Get
    End Property
    ''' <summary>
    ''' Assigning a nonzero id loads that record through mPrzelew.CzyJest and copies its values into
    ''' the controls. Assigning 0 resets the controls to blank and to the first combo entries.
    ''' btDrukuj reads this value to choose between updating and inserting.
    ''' </summary>
    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
            If Value <> 0 Then
                mPrzelew.CzyJest(Value)
                txtOdbiorca.Text = mPrzelew.Nazwa
                txtData.Text = mPrzelew.Data
                txtNrOdbiorca.Text = mPrzelew.Rachunek
                cbRodzaj.SelectedIndex = mPrzelew.Przelew
                txtKwota.Text = mPrzelew.Kwota
                txtZleceniodawca.Text = mPrzelew.Zleceniodawca
                txtNrZleceniodawca.Text = mPrzelew.RachunekZleceniodawcy
                txtNIP.Text = mPrzelew.Nip
                ' Here the stored codes go straight into the combo Text, whereas Load maps the
                ' same codes to SelectedIndex values.
                cbSymbol.Text = mPrzelew.Symbol
                txtZobowiazanie.Text = mPrzelew.Tytulem
                cbNip.Text = mPrzelew.Identyfikator
                cbOkres.Text = mPrzelew.Okres
            Else
                txtOdbiorca.Text = ""
                txtData.Text = ""
                txtNrOdbiorca.Text = ""
                cbRodzaj.SelectedIndex = 0
                txtKwota.Text = 0
                txtZleceniodawca.Text = ""
                txtNrZleceniodawca.Text = ""
                txtNIP.Text = ""
                cbSymbol.SelectedIndex = 0
                txtZobowiazanie.Text = ""
                cbNip.SelectedIndex = 0
                cbOkres.SelectedIndex = 0

            End If
        End Set
    End Property

    ''' <summary>
    ''' All layout values are multiplied by 3.9 and rounded to whole numbers with CLng before
    ''' drawing. The fill is drawn first so the outline ends up on top; with _Wypelnij False, _Brush
    ''' is not used.
    ''' </summary>
    Friend Sub Prostokat(ByVal g As Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False, Optional ByVal _Brush As Brush = Nothing)
        If _Wypelnij Then
            g.FillRectangle(_Brush, CLng(left * 3.9), CLng(top * 3.9), CLng(width * 3.9), CLng(height * 3.9))
        End If
        g.DrawRectangle(p, CLng(left * 3.9), CLng(top * 3.9), CLng(width * 3.9), CLng(height * 3.9))

    End Sub
    ''' <summary>
    ''' Releases the fonts made in BeginPrint. A later print or preview run creates new ones,
    ''' because BeginPrint runs again for it.
    ''' </summary>
    Friend Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        _bigFont.Dispose()
        _Font.Dispose()
        _smallFont.Dispose()
    End Sub
    ''' <summary>
    ''' Resets the page counter so each print or preview starts on page 1, then creates the fonts
    ''' the drawing code needs.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
        _currentPage = 0

        ' GraphicsUnit.World makes the font size follow the page's world units rather than points.
        ' If creating an Arial font throws, the catch uses the fallback family name.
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
        Try
            _smallFont = New Font("Arial", 6, GraphicsUnit.World)
        Catch
            _smallFont = New Font("New Currier", 6, GraphicsUnit.World)
        End Try

    End Sub
    ''' <summary>
    ''' Adds currentLine lines of fontHeight to the top margin and rounds with CLng. Example: 10 + 3
    ''' * 4.5 = 23.5, which CLng rounds to the even value 24.
    ''' </summary>
    Friend Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal

        Return CLng(topMargin + currentLine * fontHeight)

    End Function
    ''' <summary>
    ''' Centres the text both ways inside rect. WydrukKarty uses it to put a single character in
    ''' each cell.
    ''' </summary>
    Friend Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim _stringFormat As New System.Drawing.StringFormat
        _stringFormat.Alignment = StringAlignment.Center
        _stringFormat.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, _stringFormat)

    End Sub
    ''' <summary>
    ''' Right-aligns the text horizontally and anchors it to the top of rect.
    ''' </summary>
    Friend Sub RightText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim _stringFormat As New System.Drawing.StringFormat
        _stringFormat.Alignment = StringAlignment.Far
        _stringFormat.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, _stringFormat)

    End Sub
    ''' <summary>
    ''' Left- and top-aligned; used for the small field captions and for the legend texts.
    ''' </summary>
    Friend Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim _stringFormat As New System.Drawing.StringFormat
        _stringFormat.Alignment = StringAlignment.Near
        _stringFormat.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, _stringFormat)

    End Sub
    ''' <summary>
    ''' Draws one complete slip, shifted down by przes layout units: frame lines, grey background,
    ''' rows of character cells with captions, rotated side labels, and then the form's values, one
    ''' character per cell. Every row uses cells 5.03 wide from x = 37, so character i sits at 37 +
    ''' 5.03 * (i - 1). The 27-character slices of the text fields match the 26 dividers that give
    ''' 27 cells in a 136-wide row.
    ''' </summary>
    Private Sub WydrukKarty(ByVal przes As Int64)
        Dim _bpen As New Pen(Brushes.White, 0.1)
        Dim _brush As Brush
        Dim _tabelkaPen As New Pen(Brushes.Black, 1)
        Dim _tabPen As New Pen(Brushes.LightGray, 0.5)
        _brush = Brushes.White
        Dim i As Long

        Dim _r As RectangleF
        Dim temp As String
        Dim temp1 As String
        Dim tx As Decimal
        Dim ty As Decimal




        tx = 20
        ty = 41
        Dim _tabelkaX, _tabelkaY As Decimal
        'tabelka
        _tabelkaX = 171
        _tabelkaY = 0
        Linia(_defaultPen, tx, ty + przes, _tabelkaX, _tabelkaY)
        ty = 147
        Linia(_defaultPen, tx, ty + przes, _tabelkaX, _tabelkaY)
        tx = 30
        ty = 33
        'tabelka
        _tabelkaX = 0
        _tabelkaY = 122
        Linia(_defaultPen, tx, ty + przes, _tabelkaX, _tabelkaY)
        tx = 30 + 151
        Linia(_defaultPen, tx, ty + przes, _tabelkaX, _tabelkaY)


        tx = 37
        ty = 43
        'tabelka
        _tabelkaX = 34 * 4
        _tabelkaY = 17 * 5
        ' Light-grey background, 136 by 85, behind all field rows; the cell boxes drawn later are
        ' filled white on top of it.
        Prostokat(ee.Graphics, _tabPen, tx, ty + przes, _tabelkaX, _tabelkaY, True, _tabelkaBrush)

        '***
        tx = 129
        ty = 121
        'tabelka
        _tabelkaX = 23.5
        _tabelkaY = 23.5
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, _tabelkaX, _tabelkaY, True, _brush)
        ' This rectangle is given in drawing units directly: 518.7 = 133 * 3.9, so the 15-unit
        ' circle sits inside the 23.5 box drawn at x 129.
        _r = New RectangleF(518.7, (125 + przes) * 3.9, 15 * 3.9, 15 * 3.9)
        ee.Graphics.DrawEllipse(_defaultPen, _r)
        tx = 37
        ty = 121
        'tabelka
        _tabelkaX = 69
        _tabelkaY = 23.5
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, _tabelkaX, _tabelkaY, True, _brush)
        '***
        tx = 30
        ty = 119
        'tabelka
        _tabelkaX = 142.8
        _tabelkaY = 0
        Linia(_defaultPen, tx, ty + przes, _tabelkaX, _tabelkaY)
        tx = 172.8
        ty = 128.2
        'tabelka
        _tabelkaX = 8
        _tabelkaY = 0
        Linia(_defaultPen, tx, ty + przes, _tabelkaX, _tabelkaY)

        tx = 37
        ty = 44
        'tabelka
        _tabelkaX = 5.03
        _tabelkaY = 5.2

        _tabelkaPen.Dispose()
        ' The thick pen draws the short marks at the foot of each divider, from 4.7 to 5.2 below
        ' the row top, so they line up with the bottom of the 5.2-high box.
        _tabelkaPen = New Pen(Brushes.Black, 3)
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, 136, _tabelkaY, True, _brush)
        For i = 1 To 26
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        ' Captions are pre-scaled: 148.2 = 38 * 3.9 and (42.6 + przes) * 3.9 is the caption top.
        ' The white box drawn with the white pen at the same spot hides the row's top border
        ' behind the caption text.
        _r = New RectangleF(148.2, (42.6 + przes) * 3.9, 117, 6.24)
        Prostokat(ee.Graphics, _bpen, 38, 42.6 + przes, 30, 1.6, True, _brush)
        LeftText(ee.Graphics, "01.nazwa i adres organu podatkowego", _smallFont, _defaultBrush, _r)
        tx = 37
        ty = 52.5
        'tabelka

        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, 136, _tabelkaY, True, _brush)
        For i = 1 To 26
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        _r = New RectangleF(148.2, (51.1 + przes) * 3.9, 124.8, 6.24)
        Prostokat(ee.Graphics, _bpen, 38, 51.1 + przes, 32, 1.6, True, _brush)
        LeftText(ee.Graphics, "02.nazwa i adres organu podatkowego cd", _smallFont, _defaultBrush, _r)
        tx = 37
        ty = 61
        'tabelka
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, 136, _tabelkaY, True, _brush)
        For i = 1 To 26
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        ' Thicker dividers at x 47.2 and 87.2, near the 2nd and 10th cell boundaries (37 + 2 *
        ' 5.03 = 47.06, 37 + 10 * 5.03 = 87.3).
        Linia(_tabelkaPen, 47.2, ty + przes, wys:=_tabelkaY)
        Linia(_tabelkaPen, 87.2, ty + przes, wys:=_tabelkaY)
        _r = New RectangleF(148.2, (59.6 + przes) * 3.9, 128.7, 6.24)
        Prostokat(ee.Graphics, _bpen, 38, 59.6 + przes, 33, 1.6, True, _brush)
        LeftText(ee.Graphics, "03.nr rachunku organu podatkowego", _smallFont, _defaultBrush, _r)
        tx = 37
        ty = 70
        'tabelka
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, _tabelkaX * 7, _tabelkaY, True, _brush)
        For i = 1 To 7
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        ' Skips 4 cells, so tx reaches 37 + 11 * 5.03 where the currency box begins.
        For i = 1 To 4
            tx = tx + _tabelkaX
        Next
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, _tabelkaX * 3, _tabelkaY, True, _brush)
        For i = 1 To 2
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        tx = tx + _tabelkaX

        ' tx is at cell 14 here, and the box starts one cell further, at 37 + 15 * 5.03; the loop
        ' then draws its 12 dividers.
        Prostokat(ee.Graphics, _defaultPen, tx + _tabelkaX, ty + przes, _tabelkaX * 12, _tabelkaY, True, _brush)
        For i = 1 To 12
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        _r = New RectangleF(364.65, (68.6 + przes) * 3.9, 31.2, 6.24)
        Prostokat(ee.Graphics, _bpen, 93.5, 68.6 + przes, 8, 1.6, True, _brush)
        LeftText(ee.Graphics, "04.waluta", _smallFont, _defaultBrush, _r)

        _r = New RectangleF(442.65, (68.6 + przes) * 3.9, 27.3, 6.24)
        Prostokat(ee.Graphics, _bpen, 113.5, 68.6 + przes, 7, 1.6, True, _brush)
        LeftText(ee.Graphics, "05.kwota", _smallFont, _defaultBrush, _r)

        ' Two small boxes captioned W and P. Later an X is drawn in one of them depending on
        ' cbRodzaj.
        Prostokat(ee.Graphics, _defaultPen, 77, 70 + przes, 4.5, 5, True, _brush)
        _r = New RectangleF(300.3, (70 + przes) * 3.9, 19.5, 21.45)
        centerText(ee.Graphics, "W", _bigFont, _defaultBrush, _r)
        Prostokat(ee.Graphics, _defaultPen, 82.5, 70 + przes, 4.5, 5, True, _brush)
        _r = New RectangleF(321.75, (70 + przes) * 3.9, 19.5, 21.45)
        centerText(ee.Graphics, "P", _bigFont, _defaultBrush, _r)
        tx = 37
        ty = 78
        'tabelka
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, 136, _tabelkaY, True, _brush)
        For i = 1 To 26
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        Linia(_tabelkaPen, 47.2, ty + przes, wys:=_tabelkaY)
        Linia(_tabelkaPen, 87.2, ty + przes, wys:=_tabelkaY)
        _r = New RectangleF(148.2, (76.6 + przes) * 3.9, 253.5, 6.24)
        Prostokat(ee.Graphics, _bpen, 38, 76.6 + przes, 65, 1.6, True, _brush)
        LeftText(ee.Graphics, "06.nr rakunku zobowiązanego (polecenie przelewu) / kwota słownie (wpłata gotówkowa)", _smallFont, _defaultBrush, _r)
        tx = 37
        ty = 87
        'tabelka
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, 136, _tabelkaY, True, _brush)
        For i = 1 To 26
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        _r = New RectangleF(148.2, (85.6 + przes) * 3.9, 97.5, 6.24)
        Prostokat(ee.Graphics, _bpen, 38, 85.6 + przes, 25, 1.6, True, _brush)
        LeftText(ee.Graphics, "07.nazwa i adres zobowiązanego", _smallFont, _defaultBrush, _r)
        tx = 37
        ty = 95
        'tabelka
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, 136, _tabelkaY, True, _brush)
        For i = 1 To 26
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        _r = New RectangleF(148.2, (93.6 + przes) * 3.9, 105.3, 6.24)
        Prostokat(ee.Graphics, _bpen, 38, 93.6 + przes, 27, 1.6, True, _brush)
        LeftText(ee.Graphics, "08.nazwa i adres zobowiązanego cd", _smallFont, _defaultBrush, _r)

        tx = 37
        ty = 104
        'tabelka
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, _tabelkaX * 14, _tabelkaY, True, _brush)
        ' 13 dividers inside a 14-cell box, matching the 14 NIP characters printed later.
        For i = 1 To 13
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        _r = New RectangleF(148.2, (102.6 + przes) * 3.9, 175.5, 6.24)
        Prostokat(ee.Graphics, _bpen, 38, 102.6 + przes, 45, 1.6, True, _brush)
        LeftText(ee.Graphics, "09.NIP lub identyfikator uzupełniajacy zobowiązanego", _smallFont, _defaultBrush, _r)
        tx = tx + _tabelkaX

        ' A thick separator at the end of the NIP box, reaching 4 units above the row so it cuts
        ' through the caption strip.
        Linia(_tabelkaPen, tx, ty + przes - 4, wys:=_tabelkaY + 4)
        _r = New RectangleF(425.1, (102.6 + przes) * 3.9, 70.2, 6.24)
        Prostokat(ee.Graphics, _bpen, 109, 102.6 + przes, 18, 1.6, True, _brush)
        LeftText(ee.Graphics, "10.typ identyfikatora", _smallFont, _defaultBrush, _r)
        tx = tx + _tabelkaX
        ' A single cell at 37 + 15 * 5.03 for the identifier type letter; the printing code
        ' computes the same position.
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, _tabelkaX, _tabelkaY, True, _brush)
        tx = tx + _tabelkaX
        tx = tx + _tabelkaX
        _r = New RectangleF(503.1, (102.6 + przes) * 3.9, 124.8, 6.24)
        Prostokat(ee.Graphics, _bpen, 129, 102.6 + przes, 32, 1.6, True, _brush)
        LeftText(ee.Graphics, "11.okres(rok,typ okresu, nr okresu)", _smallFont, _defaultBrush, _r)
        Linia(_tabelkaPen, tx, ty + przes - 4, wys:=_tabelkaY + 4)
        tx = tx + _tabelkaX

        ' The period box starts at cell 18 and holds 7 cells, matching the 7 characters taken from
        ' Okres.
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, _tabelkaX * 7, _tabelkaY, True, _brush)
        For i = 1 To 6
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next

        tx = 37
        ty = 113
        'tabelka
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, 136, _tabelkaY, True, _brush)
        For i = 1 To 26
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
            Linia(_tabelkaPen, tx, ty + przes + 4.7, wys:=0.5)
        Next
        ' Thick separator after 6 cells, splitting the row into the 6-character symbol and the
        ' 21-character obligation text (6 + 21 = 27).
        Linia(_tabelkaPen, 37 + _tabelkaX * 6, ty + przes - 4, wys:=_tabelkaY + 4)

        _r = New RectangleF(148.2, (111.6 + przes) * 3.9, 117, 6.24)
        Prostokat(ee.Graphics, _bpen, 38, 111.6 + przes, 30, 1.6, True, _brush)
        LeftText(ee.Graphics, "12.symbol formularza lub płatności", _smallFont, _defaultBrush, _r)
        _r = New RectangleF(269.1, (111.6 + przes) * 3.9, 312, 6.24)
        Prostokat(ee.Graphics, _bpen, 69, 111.6 + przes, 80, 1.6, True, _brush)
        LeftText(ee.Graphics, "13.Identyfikacja zobowiązania(rodzaj dokumentu np, decyzja, tytuł wykonawczy, postanowienie)", _smallFont, _defaultBrush, _r)
        ' Box at x 163, y 119; the fixed text "07" is centred in it further down (635.7 = 163 *
        ' 3.9).
        Prostokat(ee.Graphics, _defaultPen, 163, 119 + przes, 10, 6.5, True, _brush)



        ' Four-cell box for caption 15, with a thick divider one cell before the last loop
        ' position.
        tx = 108
        ty = 133.5
        'tabelka
        Prostokat(ee.Graphics, _defaultPen, tx, ty + przes, _tabelkaX * 4, _tabelkaY, True, _brush)
        For i = 1 To 3
            tx = tx + _tabelkaX
            Linia(_defaultPen, tx, ty + przes, wys:=_tabelkaY)
        Next
        Linia(_tabelkaPen, tx - _tabelkaX, ty + przes, wys:=_tabelkaY)
        _r = New RectangleF(421.2, (131 + przes) * 3.9, 31.2, 6.24)
        LeftText(ee.Graphics, "15.Opłata", _smallFont, _defaultBrush, _r)
        _r = New RectangleF(144.3, (140 + przes) * 3.9, 269.1, 6.24)
        centerText(ee.Graphics, "14.data,pieczęć, podpis zobowiązanego", _smallFont, _defaultBrush, _r)
        '************
        _tabelkaPen.Dispose()
        _tabelkaPen = New Pen(Brushes.Black, 2)

        ' Passing 0 for _Wypelnij converts to False, so only thick 2-unit outlines are drawn
        ' around the account and currency/amount rows.
        Prostokat(ee.Graphics, _tabelkaPen, 37, 58.5 + przes, 136, 8, 0, Nothing)
        Prostokat(ee.Graphics, _tabelkaPen, 37, 67 + przes, 35.3, 8, 0, Nothing)
        Prostokat(ee.Graphics, _tabelkaPen, 112.8, 67 + przes, 60, 8, 0, Nothing)

        '**********************************************************************************
        '************** tekst **************
        'tabelka
        _tabelkaPen.Dispose()
        _tabelkaPen = New Pen(Brushes.Black, 2)
        ' L-shaped corner marks, 8 units long, at the top-left, top-right and bottom-left of the
        ' field area.
        Linia(_tabelkaPen, 35, 42 + przes, 8, 0)
        Linia(_tabelkaPen, 35, 42 + przes, 0, 8)
        Linia(_tabelkaPen, 176, 42 + przes, -8, 0)
        Linia(_tabelkaPen, 176, 42 + przes, 0, 8)
        Linia(_tabelkaPen, 35, 120 + przes, 8, 0)
        Linia(_tabelkaPen, 35, 120 + przes, 0, -8)
        ' After rotating by -90 degrees, text runs bottom-to-top, and rectangles are given in the
        ' rotated frame. That is why the x values are negative and depend on przes.
        ee.Graphics.RotateTransform(-90)
        _r = New RectangleF((-108 - przes) * 3.9, 120.9, 234, 15.6)
        ee.Graphics.DrawString("Polecenie przelewu\wpłata gotówka", _Font, _defaultBrush, _r)
        ' The side label depends on the page and on the half: page 1 gets the bank and payer
        ' copies, and any later page gets the recipient-bank and payer-bank copies.
        If _currentPage = 1 Then
            If przes = 0 Then
                ' 17.6 * 39 = 686.4 = 176 * 3.9, which puts the label column at x 176, the
                ' right-hand corner-mark position.
                _r = New RectangleF(-366.6, 17.6 * 39, 234, 15.6)
                ee.Graphics.DrawString("odcinek dla banku", _Font, _defaultBrush, _r)
            Else
                _r = New RectangleF((-94 - przes) * 3.9, 17.6 * 39, 234, 15.6)
                ee.Graphics.DrawString("odcinek dla zleceniodawcy", _Font, _defaultBrush, _r)
            End If
        Else
            If przes = 0 Then
                _r = New RectangleF(-421.2, 17.6 * 39, 234, 15.6)
                ee.Graphics.DrawString("odcinek dla banku odbiorcy", _Font, _defaultBrush, _r)
            Else
                _r = New RectangleF((-108 - przes) * 3.9, 17.6 * 39, 234, 15.6)
                ee.Graphics.DrawString("odcinek dla banku zleceniodawcy", _Font, _defaultBrush, _r)
            End If
        End If

        ' Restores the transform so the value drawing below uses unrotated coordinates.
        ee.Graphics.RotateTransform(+90)


        ' Resets the grid origin and cell size for the value pass, because the drawing pass left
        ' tx at other positions.
        tx = 37
        ty = 44
        _tabelkaX = 5.03
        _tabelkaY = 5.2

        ' The recipient name is split into two 27-character parts for the two name rows;
        ' characters past 54 are not printed.
        temp = Mid(txtOdbiorca.Text, 1, 27)
        temp1 = Mid(txtOdbiorca.Text, 28, 27)
        For i = 1 To Len(temp)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp, i, 1), _bigFont, Brushes.Black, _r)
        Next
        ty = 52.5
        For i = 1 To Len(temp1)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp1, i, 1), _bigFont, Brushes.Black, _r)
        Next
        ty = 61
        '***
        temp = Mid(Replace(txtNrOdbiorca.Text, " ", ""), 1, 27)
        temp1 = Mid(Replace(txtNrOdbiorca.Text, " ", ""), 28, 7)
        For i = 1 To Len(temp)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp, i, 1), _bigFont, Brushes.Black, _r)
        Next
        ty = 70
        For i = 1 To Len(temp1)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp1, i, 1), _bigFont, Brushes.Black, _r)
        Next

        temp1 = "PLN"
        For i = 1 To Len(temp1)
            ' Offsets i + 10 for i = 1..3 give cells 11 to 13, inside the currency box drawn at 37
            ' + 11 * 5.03.
            _r = New RectangleF(((tx + _tabelkaX * (i + 10))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp1, i, 1), _bigFont, Brushes.Black, _r)
        Next

        temp1 = txtKwota.Text

        ' The amount fills 12 cells from cell 15, left-aligned, and a dash fills each cell past
        ' the end of the text. Example: "123,45" prints six characters followed by six dashes.
        ' Characters beyond the 12th are not printed.
        For i = 1 To 12
            _r = New RectangleF(((tx + _tabelkaX * (i + 14))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            If Mid(temp1, i, 1) <> "" Then
                centerText(ee.Graphics, Mid(temp1, i, 1), _bigFont, Brushes.Black, _r)
            Else
                centerText(ee.Graphics, "-", _bigFont, Brushes.Black, _r)
            End If
        Next

        ' Index 0 of cbRodzaj draws an X in the W box; any other index draws it in the P box.
        If cbRodzaj.SelectedIndex = 0 Then
            Linia(_defaultPen, 77, 70 + przes, 4.5, 5)
            Linia(_defaultPen, 81.5, 70 + przes, -4.5, 5)

        Else
            Linia(_defaultPen, 82.5, 70 + przes, 4.5, 5)
            Linia(_defaultPen, 87, 70 + przes, -4.5, 5)

        End If
        ty = 78
        ' Row 78 carries either the payer's account (index 0) or a spelled-out amount. That is why
        ' cbRodzaj_SelectedIndexChanged disables the payer-account box for other indexes.
        If cbRodzaj.SelectedIndex = 0 Then

            temp = Mid(Replace(txtNrZleceniodawca.Text, " ", ""), 1, 27)
            For i = 1 To Len(temp)
                _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
                centerText(ee.Graphics, Mid(temp, i, 1), _bigFont, Brushes.Black, _r)
            Next
        Else
            temp = Mid(txtKwota.Text, 1, 27)
            temp1 = ""
            For i = 1 To Len(temp)
                ' Each digit becomes a three-letter code and the Przecinek character becomes "ZŁ".
                ' Every character, including ones no case matches, is followed by "*", and "GR"
                ' ends the text. Example: 1, 2, Przecinek, 5 gives "JED*DWA*ZŁ*PIĘ*GR", 17
                ' characters; only the first 27 are printed.
                Select Case Mid(temp, i, 1)
                    Case "1"
                        temp1 += "JED"
                    Case "2"
                        temp1 += "DWA"
                    Case "3"
                        temp1 += "TRZ"
                    Case "4"
                        temp1 += "CZT"
                    Case "5"
                        temp1 += "PIĘ"
                    Case "6"
                        temp1 += "SZE"
                    Case "7"
                        temp1 += "SIE"
                    Case "8"
                        temp1 += "OSI"
                    Case "9"
                        temp1 += "DZI"
                    Case "0"
                        temp1 += "ZER"
                    Case Przecinek
                        temp1 += "ZŁ"
                End Select
                temp1 += "*"
            Next
            temp1 += "GR"
            temp = Mid(temp1, 1, 27)
            For i = 1 To Len(temp)
                _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
                centerText(ee.Graphics, Mid(temp, i, 1), _bigFont, Brushes.Black, _r)
            Next
        End If
        ty = 87
        ' The payer's name uses the same two-row, 27-character split as the recipient's name.
        temp = Mid(txtZleceniodawca.Text, 1, 27)
        temp1 = Mid(txtZleceniodawca.Text, 28, 27)
        For i = 1 To Len(temp)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp, i, 1), _bigFont, Brushes.Black, _r)
        Next
        ty = 95
        For i = 1 To Len(temp1)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp1, i, 1), _bigFont, Brushes.Black, _r)
        Next

        ty = 104
        temp = Mid(txtNIP.Text, 1, 14)
        For i = 1 To Len(temp)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp, i, 1), _bigFont, Brushes.Black, _r)
        Next

        tx = 37
        ty = 104
        ' Advances 14 cells plus one, to 37 + 15 * 5.03, the single identifier-type cell drawn
        ' earlier.
        For i = 1 To 14
            tx = tx + _tabelkaX
        Next
        tx = tx + _tabelkaX
        _r = New RectangleF(tx * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
        ' Only the first character of the cbNip text is printed as the identifier type.
        centerText(ee.Graphics, Mid(cbNip.Text, 1, 1), _bigFont, Brushes.Black, _r)
        ' Three more steps reach cell 18, where the period box starts.
        tx = tx + _tabelkaX
        tx = tx + _tabelkaX
        tx = tx + _tabelkaX


        ' Okres is rebuilt from the controls at print time, not taken from the saved record.
        temp = Mid(Okres, 1, 7)
        For i = 1 To Len(temp)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp, i, 1), _bigFont, Brushes.Black, _r)
        Next
        '******
        ty = 113
        tx = 37
        ' Symbol is empty when the cbSymbol text has no dash, so the symbol cells then stay blank.
        temp = Mid(Symbol, 1, 6)
        For i = 1 To Len(temp)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp, i, 1), _bigFont, Brushes.Black, _r)
        Next
        tx = tx + _tabelkaX * 6

        temp = Mid(txtZobowiazanie.Text, 1, 21)
        For i = 1 To Len(temp)
            _r = New RectangleF(((tx + _tabelkaX * (i - 1))) * 3.9, (ty + przes) * 3.9, _tabelkaX * 3.9, _tabelkaY * 3.9)
            centerText(ee.Graphics, Mid(temp, i, 1), _bigFont, Brushes.Black, _r)
        Next

        _r = New RectangleF(635.7, (119 + przes) * 3.9, 39, 31.2)
        centerText(ee.Graphics, "07", _bigFont, Brushes.Black, _r)


        _r = New RectangleF(156, (123 + przes) * 3.9, 234, 39)
        ' The date is printed as the txtData text after a "Data:" prefix, without reformatting.
        LeftText(ee.Graphics, "Data:" & txtData.Text, _bigFont, Brushes.Black, _r)
        _r = New RectangleF(604.5, (130 + przes) * 3.9, 89.7, 39)
        ' Fixed legend texts for the identifier and period type codes, drawn in the small font in
        ' the lower right.
        LeftText(ee.Graphics, "typ identyfikatora: N-NIP," & vbLf & "R-Regon, P-Pesel," & vbLf & "1-dowód osobisty, 2-paszport", _smallFont, Brushes.Black, _r)
        _r = New RectangleF(604.5, (139 + przes) * 3.9, 89.7, 39)
        LeftText(ee.Graphics, "typ okresu: np. M-miesiąc," & vbLf & "p-półrocze,R-rok," & vbLf & "K-kwartał, D-dekada", _smallFont, Brushes.Black, _r)
        ' Only the pens created in this call are disposed; the shared _defaultPen and the stock
        ' brushes are kept.
        _bpen.Dispose()
        _tabelkaPen.Dispose()
        _tabPen.Dispose()

    End Sub

    ''' <summary>
    ''' Attached by AddHandler to each new document. A sheet holds two slips, the second 148 layout
    ''' units (half an A4 page) below the first. The four-part form takes two sheets: page 1 the bank
    ''' and payer parts, page 2 the parts for the two banks.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Stores the page arguments before WydrukKarty runs, because every drawing helper reads
        ' ee.Graphics.
        ee = e
        _currentPage = _currentPage + 1
        WydrukKarty(0)
        WydrukKarty(148)
        ' True after page 1 and False after page 2, so every run prints exactly two pages.
        e.HasMorePages = (_currentPage < 2)
    End Sub

    ''' <summary>
    ''' Draws from (x, y) to (x + szer, y + wys), all scaled by 3.9 and rounded. Leaving out both
    ''' optional arguments gives a zero-length line.
    ''' </summary>
    Private Sub Linia(ByVal _pen As Pen, ByVal x As Decimal, ByVal y As Decimal, Optional ByVal szer As Decimal = 0, Optional ByVal wys As Decimal = 0)
        ee.Graphics.DrawLine(_pen, CLng(x * 3.9), CLng(y * 3.9), CLng((x + szer) * 3.9), CLng((y + wys) * 3.9))
    End Sub

    ''' <summary>
    ''' Saves the form into mPrzelew first. An existing record is updated and the form closes
    ''' without printing. A new record is inserted and then passed by its new id to
    ''' wydrukWPrzelewUrzad, after the printer and page dialogs.
    ''' </summary>
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click

        Zapisane = True
        mPrzelew.Typ = 2
        mPrzelew.Id = ID
        mPrzelew.Nazwa = txtOdbiorca.Text
        mPrzelew.Data = txtData.Text
        mPrzelew.Rachunek = txtNrOdbiorca.Text
        mPrzelew.Przelew = cbRodzaj.SelectedIndex
        mPrzelew.Kwota = txtKwota.Text
        mPrzelew.Zleceniodawca = txtZleceniodawca.Text
        mPrzelew.RachunekZleceniodawcy = txtNrZleceniodawca.Text
        mPrzelew.Nip = txtNIP.Text
        mPrzelew.Symbol = Symbol
        mPrzelew.Tytulem = txtZobowiazanie.Text
        ' Stores the cbNip text up to two characters before its first dash; for text shaped like
        ' "R - ...", that is "R". This line is outside the Try block, so text without a dash makes
        ' Mid throw to the caller.
        mPrzelew.Identyfikator = Mid(cbNip.Text, 1, InStr(cbNip.Text, "-") - 2)
        mPrzelew.Okres = Okres
        If ID <> 0 Then
            mPrzelew.Popraw(ID)
            Close()
            Exit Sub
        End If
        ' Inserting sets Id_insert on mPrzelew, and it is copied before printing so the report
        ' form can load the new record.
        mPrzelew.Nowy()
        mId_insert = mPrzelew.Id_insert
        Try
            ' On the first call these objects are still Nothing, so the empty catches swallow the
            ' resulting exceptions; on later calls the previous objects are disposed.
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

            _PDoc = New Printing.PrintDocument
            ' PrintPage is attached explicitly because its handler has no Handles clause;
            ' BeginPrint and EndPrint follow through WithEvents.
            AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage

            ' The stored printer name is used only when it is not empty, so otherwise the system
            ' default printer stays selected.
            If mParametry.CzyJest("drukprzelew", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukprzelew", idUzytkownik)
            End If
            ' The stored value is converted to Boolean implicitly.
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukprzelewlandscape", idUzytkownik)
            ' The stored paper kind is matched against the printer's PaperSizes by Kind, and the
            ' first match is used. Without a match, or when the stored value is 0, the printer's
            ' default size stays.
            If mParametry.CzyJest("drukprzelewPaperSize", idUzytkownik) <> 0 Then
                Dim _ps As Printing.PaperSize
                For Each _ps In _PDoc.PrinterSettings.PaperSizes
                    If _ps.Kind = mParametry.CzyJest("drukprzelewPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize() = _ps
                        Exit For
                    End If
                Next
            End If
            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc

            Dim _margine As System.Drawing.Printing.Margins
            Dim _m As String
            Dim _drukWPrzelew As wydrukWPrzelewUrzad
            _margine = New System.Drawing.Printing.Margins
            ' Each margin comes from its stored value. When the value is empty or cannot be
            ' converted, the margin falls back to 100.
            _m = mParametry.CzyJest("lewymarginp", idUzytkownik)
            Try
                If _m <> "" Then
                    _margine.Left = _m
                Else
                    _margine.Left = 100
                End If
            Catch
                _margine.Left = 100
            End Try
            _m = mParametry.CzyJest("prawymarginp", idUzytkownik)
            Try
                If _m <> "" Then
                    _margine.Right = _m
                Else
                    _margine.Right = 100
                End If
            Catch
                _margine.Right = 100
            End Try
            _m = mParametry.CzyJest("goramarginp", idUzytkownik)
            Try
                If _m <> "" Then
                    _margine.Top = _m
                Else
                    _margine.Top = 100
                End If
            Catch
                _margine.Top = 100
            End Try
            _m = mParametry.CzyJest("dolmarginp", idUzytkownik)
            Try
                If _m <> "" Then
                    _margine.Bottom = _m
                Else
                    _margine.Bottom = 100
                End If
            Catch
                _margine.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = _margine
            ' When printer choice is enabled, the printer is picked first, and the page setup
            ' dialog then hides its own Printer button. Cancelling either dialog skips printing,
            ' but the record has already been saved.
            If WyborDrukarki Then
                pd = New PrintDialog()
                pd.Document = _PDoc

                pd.AllowPrintToFile = False
                Dim _buttonDruk As DialogResult = pd.ShowDialog()
                ' The dialog is disposed right away, so the next click's pd.Dispose() acts on an
                ' already disposed object.
                pd.Dispose()
                If _buttonDruk = Windows.Forms.DialogResult.Cancel Then
                    GoTo _drukWplat
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim _button As DialogResult = (pageSetup.ShowDialog())
            If _button = Windows.Forms.DialogResult.Cancel Then
                GoTo _drukWplat
            End If
            _margine = _PDoc.DefaultPageSettings.Margins()
            ' The margins are stored through a conversion. Example: 100 / 3.94 = 25.38; \ 1 rounds
            ' that to 25, and * 10 stores 250. The next run reads 250 back as the margin.
            mParametry.Zapisz("lewymarginp", (_margine.Left / 3.94 \ 1) * 10, idUzytkownik)
            mParametry.Zapisz("prawymarginp", (_margine.Right / 3.94 \ 1) * 10, idUzytkownik)
            mParametry.Zapisz("goramarginp", (_margine.Top / 3.94 \ 1) * 10, idUzytkownik)
            mParametry.Zapisz("dolmarginp", (_margine.Bottom / 3.94 \ 1) * 10, idUzytkownik)
            mParametry.Zapisz("drukprzelew", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukprzelewlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukprzelewPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            ' The report form receives the new record's id and the confirmed margins, printer,
            ' orientation and paper, and shows as an MDI child of Glo.
            _drukWPrzelew = New wydrukWPrzelewUrzad(mBaza, Glo, mId_insert)
            _drukWPrzelew.MdiParent = Glo
            _drukWPrzelew.Podglad(_margine, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize())
            _drukWPrzelew.Show()

        Catch
            ' Any failure in this block clears the stored printer name, so the next attempt starts
            ' with the default printer.
            MsgBox("Nie można wydrukować. Kłopoty z drukarką")
            mParametry.Zapisz("drukprzelew", "", idUzytkownik)

        End Try
' Both cancel paths and normal completion end here and close the form.
_drukWplat:
        Close()

    End Sub

    ''' <summary>
    ''' Builds the document the same way as btDrukuj_Click, but saves nothing. It shows the two-page
    ''' layout in a non-modal PrintPreviewDialog, and cancelling a dialog returns with the form
    ''' still open.
    ''' </summary>
    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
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
            Try
                pageSetup.Dispose()
            Catch
            End Try

            _PDoc = New Printing.PrintDocument
            AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage

            If mParametry.CzyJest("drukprzelew", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukprzelew", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukprzelewlandscape", idUzytkownik)
            If mParametry.CzyJest("drukprzelewPaperSize", idUzytkownik) <> 0 Then
                Dim _ps As Printing.PaperSize
                For Each _ps In _PDoc.PrinterSettings.PaperSizes
                    If _ps.Kind = mParametry.CzyJest("drukprzelewPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize() = _ps
                        Exit For
                    End If
                Next
            End If
            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc

            Dim _margine As System.Drawing.Printing.Margins
            Dim _m As String
            _margine = New System.Drawing.Printing.Margins
            _m = mParametry.CzyJest("lewymarginp", idUzytkownik)
            Try
                If _m <> "" Then
                    _margine.Left = _m
                Else
                    _margine.Left = 100
                End If
            Catch
                _margine.Left = 100
            End Try
            _m = mParametry.CzyJest("prawymarginp", idUzytkownik)
            Try

                If _m <> "" Then
                    _margine.Right = _m
                Else
                    _margine.Right = 100
                End If
            Catch
                _margine.Right = 100
            End Try
            _m = mParametry.CzyJest("goramarginp", idUzytkownik)
            Try
                If _m <> "" Then
                    _margine.Top = _m
                Else
                    _margine.Top = 100
                End If
            Catch
                _margine.Top = 100
            End Try
            _m = mParametry.CzyJest("dolmarginp", idUzytkownik)
            Try
                If _m <> "" Then
                    _margine.Bottom = _m
                Else
                    _margine.Bottom = 100
                End If
            Catch
                _margine.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = _margine
            If WyborDrukarki Then
                ' This local pd exists only in this method and is not disposed here.
                Dim pd As PrintDialog = New PrintDialog()
                pd.Document = _PDoc

                pd.AllowPrintToFile = False
                Dim _buttonDruk As DialogResult = pd.ShowDialog()
                If _buttonDruk = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim _button As DialogResult = (pageSetup.ShowDialog())
            If _button = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            _margine = _PDoc.DefaultPageSettings.Margins()
            mParametry.Zapisz("lewymarginp", (_margine.Left / 3.94 \ 1) * 10, idUzytkownik)
            mParametry.Zapisz("prawymarginp", (_margine.Right / 3.94 \ 1) * 10, idUzytkownik)
            mParametry.Zapisz("goramarginp", (_margine.Top / 3.94 \ 1) * 10, idUzytkownik)
            mParametry.Zapisz("dolmarginp", (_margine.Bottom / 3.94 \ 1) * 10, idUzytkownik)
            mParametry.Zapisz("drukprzelew", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukprzelewlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukprzelewPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            ' Marks that a preview has been set up.
            _podglad = True
            previewDialog.Document = _PDoc
            ' Zoom 1.0 shows the page at full size.
            previewDialog.PrintPreviewControl.Zoom = 1.0#
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            ' The preview becomes a child of the main MDI window that mDanePodstawowe._MDI holds.
            previewDialog.MdiParent = mDanePodstawowe._MDI
            With previewDialog
                ' Size and position come from values saved in previewDialog_Closing. A width of
                ' 200 or less, or a height of 50 or less, is replaced by 686 or 456, so a missing
                ' setting still gives a usable window.
                .Height = mParametry.CzyJest("heightdruk", idUzytkownik)
                .Width = mParametry.CzyJest("widthdruk", idUzytkownik)
                .Left = mParametry.CzyJest("leftdruk", idUzytkownik)
                .Top = mParametry.CzyJest("topdruk", idUzytkownik)
                If .Width <= 200 Then .Width = 686
                If .Height <= 50 Then .Height = 456
            End With

            ' KeyPreview sends keys to previewDialog_KeyPress before the child controls get them.
            previewDialog.KeyPreview = True
            previewDialog.Show()
            previewDialog.Focus()

        Catch ex As Exception

            ' The message is shown and the stored printer name is cleared, as in btDrukuj_Click.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukprzelew", "", idUzytkownik)

        End Try

    End Sub


    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        ' Marks the form as not saved before closing, so a caller can tell cancel from print.
        Zapisane = False
        Close()
    End Sub

    ''' <summary>
    ''' Restores the saved window position, then repeats the constructor defaults. If an id was set
    ''' before the form loaded, it reloads that record and maps the stored codes back to combo
    ''' indexes.
    ''' </summary>
    Private Sub frmPrzelew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mParametry.CzyJest("leftPrzU", idUzytkownik)
            .Top = mParametry.CzyJest("topPrzU", idUzytkownik)
        End With

        cbRodzaj.SelectedIndex = 0
        cbOkres.SelectedIndex = 0
        cbNip.SelectedIndex = 0
        txtData.Text = Now.Date
        txtData.Focus()
        txtRok.Text = Mid(Now.Year, 3)

        txtOkres.Text = 0
        txtOkres.Text = (Now.Month - 1) Mod 12
        txtKwota.Text = 0
        If m_Id <> 0 Then
            mPrzelew.Id = m_Id
            mPrzelew.CzyJest(m_Id)
            txtOdbiorca.Text = mPrzelew.Nazwa
            txtData.Text = mPrzelew.Data
            txtKwota.Text = mPrzelew.Kwota
            txtNrOdbiorca.Text = mPrzelew.Rachunek
            cbRodzaj.SelectedIndex = mPrzelew.Przelew
            txtZleceniodawca.Text = mPrzelew.Zleceniodawca
            txtNrZleceniodawca.Text = mPrzelew.RachunekZleceniodawcy
            ' The symbol is matched exactly, with "AKC " also accepted with its trailing space. An
            ' unknown symbol leaves cbSymbol at its designer default.
            Select Case mPrzelew.Symbol
                Case "AKC ", "AKC"
                    cbSymbol.SelectedIndex = 0 'AKC - podatek akcyzowy
                Case "AKC2A"
                    cbSymbol.SelectedIndex = 1 'AKC2A - podatek akcyzowy dla wyrobów spirytusowych
                Case "CIT"
                    cbSymbol.SelectedIndex = 2 'CIT - podatek dochodowy dla osób prawnych
                Case "CIT2"
                    cbSymbol.SelectedIndex = 3 'CIT2 - należność wynika z deklaracji o wysokości osiągniętego dochodu bądź poniesionej straty przez podatnika
                Case "GL"
                    cbSymbol.SelectedIndex = 4 'GL - podatek od gier losowych
                Case "KP"
                    cbSymbol.SelectedIndex = 5 'KP - zryczałtowany podatku dochodowego w formie karty podatkowej
                Case "PIT"
                    cbSymbol.SelectedIndex = 6 'PIT - podatku dochodowego dla osób fizycznych
                Case "PIT4"
                    cbSymbol.SelectedIndex = 7 'PIT4 - podatku dochodowego dla osób fizycznych
                Case "PIT5"
                    cbSymbol.SelectedIndex = 8 'PIT5 - podatku dochodowego dla osób prowadzących działalność gospodarczą
                Case "PIT5L"
                    cbSymbol.SelectedIndex = 9 'PIT5L - podatku dochodowego liniowego dla osób prowadzących działalność gospodarczą
                Case "PIT37"
                    cbSymbol.SelectedIndex = 10 'PIT37 - należność wynika z zeznania o wysokości osiągniętego dochodu w roku podatkowym
                Case "PPE"
                    cbSymbol.SelectedIndex = 11 'PPE - ryczałt od przychodów ewidencjonowanych lub wpłata ryczałtu za dany miesiąc
                Case "VAT"
                    cbSymbol.SelectedIndex = 12 'VAT - podatek od towarów i usług
                Case "VAT7"
                    cbSymbol.SelectedIndex = 13 'VAT7 - należność wynika z zeznania o wysokości osiągniętego dochodu w roku podatkowym
            End Select
            txtNIP.Text = mPrzelew.Nip
            ' The identifier codes R, P, 1, 2 and 3 map to indexes 1 to 5; any other value,
            ' including an empty one, selects index 0.
            Select Case mPrzelew.Identyfikator
                Case "R"
                    cbNip.SelectedIndex = 1
                Case "P"
                    cbNip.SelectedIndex = 2
                Case "1"
                    cbNip.SelectedIndex = 3
                Case "2"
                    cbNip.SelectedIndex = 4
                Case "3"
                    cbNip.SelectedIndex = 5

                Case Else
                    cbNip.SelectedIndex = 0
            End Select
            txtZobowiazanie.Text = mPrzelew.Tytulem
            ' Okres is parsed by position: characters 1-2 are the year, 3 the type letter, 4-5 the
            ' first number and 6-7 the second. This mirrors how the Okres property builds it.
            txtRok.Text = Mid(mPrzelew.Okres, 1, 2)
            ' Letters P, R, K, D and J select indexes 1 to 5, and anything else selects 0. Index 2
            ' ("R") is the type the Okres property writes without a number, and index 4 ("D") the
            ' type with two.
            Select Case Mid(mPrzelew.Okres, 3, 1)
                Case "P"
                    cbOkres.SelectedIndex = 1
                Case "R"
                    cbOkres.SelectedIndex = 2
                Case "K"
                    cbOkres.SelectedIndex = 3
                Case "D"
                    cbOkres.SelectedIndex = 4
                Case "J"
                    cbOkres.SelectedIndex = 5
                Case Else
                    cbOkres.SelectedIndex = 0

            End Select
            ' Set after cbOkres changes, because its SelectedIndexChanged handler rewrites
            ' txtOkres; setting the text afterwards keeps the stored number.
            txtOkres.Text = Mid(mPrzelew.Okres, 4, 2)
            txtOkres2.Text = Mid(mPrzelew.Okres, 6, 2)
        End If
    End Sub

    Private Sub txtData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtData.KeyPress
        ' Allows digits, "-" and backspace (code 8); Enter (code 13) moves to the recipient, and
        ' every other key is blocked.
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtOdbiorca.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtData_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtData.Leave
        Try
            Dim _data As Date
            ' Converting to Date and back normalises the text to the current culture's short date.
            ' Text that cannot be parsed becomes today's date.
            _data = txtData.Text
            txtData.Text = _data
        Catch

            txtData.Text = Now.Date
        End Try
    End Sub

    Private Sub txtKwota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKwota.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then
            ' InStr returns the comma's position, and And with True (-1) keeps it nonzero, so a
            ' second Przecinek is blocked while the first one is accepted.
            If InStr(txtKwota.Text, Przecinek) And e.KeyChar = Przecinek Then e.Handled = True
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtZleceniodawca.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The Enter handlers form a keyboard path through the form: recipient, account, type; amount,
    ''' payer, payer account, NIP, year, period type; period numbers, symbol; obligation text, print
    ''' button.
    ''' </summary>
    Private Sub txtOdbiorca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOdbiorca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNrOdbiorca.Focus()
        End If
    End Sub

    Private Sub txtNrOdbiorca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrOdbiorca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            cbRodzaj.Focus()
        End If
    End Sub

    Private Sub txtZleceniodawca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZleceniodawca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNrZleceniodawca.Focus()
        End If

    End Sub

    Private Sub txtNrZleceniodawca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrZleceniodawca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNIP.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is attached to txtNIP and moves to the year box.
    ''' </summary>
    Private Sub txtTytulem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNIP.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtRok.Focus()
        End If
    End Sub

    Private Sub cbRodzaj_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRodzaj.SelectedIndexChanged
        ' Only index 0 prints the payer's account on the slip; other types print the spelled-out
        ' amount in that row instead.
        If cbRodzaj.SelectedIndex = 0 Then
            txtNrZleceniodawca.Enabled = True
        Else
            txtNrZleceniodawca.Enabled = False
        End If

    End Sub

    Private Sub btFirma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFirma.Click
        ' Fills the payer fields from the cFirma data after Odswierz, joining name and address
        ' with single spaces, and then jumps to the year box.
        Dim f As New cFirma(mBaza)
        f.Odswierz()
        txtZleceniodawca.Text = f.Nazwa & " " & f.Ulica & " " & f.KodPoczt & " " & f.Miejscowosc
        txtNrZleceniodawca.Text = f.Nr
        txtNIP.Text = f.Nip
        txtRok.Focus()
    End Sub

    Private Sub btOdbiorca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOdbiorca.Click
        Dim l As New frmListKontrahentow(mBaza, Glo)
        l.Uzyj = True

        ' Shown modally with Uzyj set. A nonzero mId_ counts as True and means a contractor was
        ' picked; that contractor's name, address and account number then fill the recipient
        ' fields.
        l.ShowDialog(Me)
        If l.mId_ Then
            Dim k As New cKontrahent(mBaza)
            k.Id = l.mId_
            k.CzyJest()
            txtOdbiorca.Text = k.Nazwa & " " & k.Ulica & " " & k.KodPoczt & " " & k.Miejscowosc
            txtNrOdbiorca.Text = k.Nr
            k = Nothing
        End If
        l.Dispose()
        l = Nothing
    End Sub
    ''' <summary>
    ''' Digits and backspace only; Enter moves on to the period type.
    ''' </summary>
    Private Sub txtRok_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRok.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            cbOkres.Focus()
        Else
            e.Handled = True
        End If

    End Sub
    Private Sub txtOkres_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOkres.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtOkres2.Focus()
        Else
            e.Handled = True
        End If

    End Sub
    Private Sub txtOkres2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOkres2.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            cbSymbol.Focus()
        Else
            e.Handled = True
        End If

    End Sub
    Private Sub txtZobowiazanie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZobowiazanie.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btDrukuj.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Shows the number boxes the chosen type needs and wraps the current number with Mod. Example
    ''' for index 0: 14 Mod 13 = 1. Index 1 allows 0 to 2, index 3 0 to 4, and index 4 0 to 100 in
    ''' both boxes. Non-numeric text makes CDbl throw, and the empty catch leaves the text as it
    ''' was.
    ''' </summary>
    Private Sub cbOkres_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOkres.SelectedIndexChanged
        Try
            Select Case cbOkres.SelectedIndex
                Case 0 'od 1 do 12
                    txtOkres2.Visible = False
                    txtOkres.Visible = True
                    txtOkres.Text = CDbl(txtOkres.Text) Mod 13
                Case 1
                    txtOkres2.Visible = False
                    txtOkres.Visible = True
                    txtOkres.Text = CDbl(txtOkres.Text) Mod 3
                Case 2
                    txtOkres2.Visible = False
                    txtOkres.Visible = False
                Case 3
                    txtOkres2.Visible = False
                    txtOkres.Visible = True
                    txtOkres.Text = CDbl(txtOkres.Text) Mod 5
                Case 4
                    txtOkres.Visible = True
                    txtOkres.Text = CDbl(txtOkres.Text) Mod 101
                    txtOkres2.Text = CDbl(txtOkres2.Text) Mod 101
                    txtOkres2.Visible = True
                Case Else

            End Select
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same wrap as the type change when the box loses focus. Here, text that cannot be
    ''' converted is replaced by 1.
    ''' </summary>
    Private Sub txtOkres_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOkres.Leave
        Try
            Select Case cbOkres.SelectedIndex
                Case 0 'od 1 do 12
                    txtOkres.Text = CDbl(txtOkres.Text) Mod 13
                Case 1
                    txtOkres.Text = CDbl(txtOkres.Text) Mod 3
                Case 2
                Case 3
                    txtOkres.Text = CDbl(txtOkres.Text) Mod 5
                Case 4
                    txtOkres.Text = CDbl(txtOkres.Text) Mod 101
                Case Else

            End Select
        Catch ex As Exception
            txtOkres.Text = 1
        End Try
    End Sub

    Private Sub frmPrzelewUrzad_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' The position is saved only in the normal window state, so minimized or maximized
        ' coordinates are never stored as leftPrzU and topPrzU.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftPrzU", .Left, idUzytkownik)
            mParametry.Zapisz("topPrzU", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles previewDialog.Closing
        ' Saves the preview window's bounds for the next btPodglad_Click, again only in the normal
        ' window state.
        If previewDialog.WindowState <> FormWindowState.Normal Then Exit Sub
        With previewDialog
            mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
            mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
            mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
            mParametry.Zapisz("topdruk", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Escape closes the preview; Enter prints the same document, which runs BeginPrint again
        ' and so recreates the fonts.
        If e.KeyChar = Chr(27) Then previewDialog.Close()
        If e.KeyChar = Chr(13) Then
            _PDoc.Print()
        End If
    End Sub
End Class
