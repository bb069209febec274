''' <summary>
''' Edits one correction note and lays it out for printing. Setting ID either loads a stored note
''' through the shared cNota into the text boxes or, when zero, clears them and proposes a number
''' and dates; frmNota_Load applies the same new-note defaults again when ID is below 1. The save
''' button either updates an existing note or numbers and inserts a new one. For a new note it then
''' runs printer and page-setup dialogs, keeps the choices per user in mParametry, and hands the
''' saved note to wydrukWNota. The page itself is drawn by _PDoc_PrintPage, which sets the margins,
''' ee and bodyFontHeight and then calls box helpers in a fixed order; each helper reads the shared
''' currentLine and rewrites currentY. Closing sets Zapisane so a caller can tell a save from a
''' cancel.
''' </summary>
Public Class frmNota

    ''' <summary>
    ''' Database handle passed to each cNota, cFirma, cTypDok, cNumeracja and cKontrahent this form
    ''' creates, and to the child forms it opens.
    ''' </summary>
    Private mBaza As cBaza

    ''' <summary>
    ''' Id of the note being edited; 0 means a new note. It is written only through the ID setter,
    ''' which also fills the fields.
    ''' </summary>
    Private m_Id As Long

    ''' <summary>
    ''' Id returned by cNota after the save button inserts a new note; it stays 0 when an existing
    ''' note is updated.
    ''' </summary>
    Public ReadOnly Property Id_insert()
        Get
            Return mId_insert
        End Get
    End Property
    ''' <summary>
    ''' Read-only views of field texts, read live from the text boxes, so they reflect any edits
    ''' made after loading.
    ''' </summary>
    Public ReadOnly Property mNazwa()
        Get
            Return Me.txtNazwa.Text
        End Get
    End Property
    Public ReadOnly Property mData()
        Get
            Return Me.txtData.Text
        End Get
    End Property
    Public ReadOnly Property mNabywca()
        Get
            Return Me.txtNabywca.Text
        End Get
    End Property
    Public ReadOnly Property mSprzedawca()
        Get
            Return Me.txtSprzedawca.Text
        End Get
    End Property
    Public ReadOnly Property mNumer()
        Get
            Return Me.txtNumer.Text
        End Get
    End Property
    Public ReadOnly Property mSprzedaz()
        Get
            Return Me.txtSprzedaz.Text
        End Get
    End Property
    Public ReadOnly Property mWystawienie()
        Get
            Return Me.txtWystanienie.Text
        End Get
    End Property
    ''' <summary>
    ''' Set True by the save button and False by the cancel button, each just before the form
    ''' closes, so a caller can read whether the note was stored.
    ''' </summary>
    Private mZapisane As Boolean
    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal Value As Boolean)
            mZapisane = Value
        End Set
    End Property

    ''' <summary>
    ''' Shared by the ID setter, which loads into it, and the save button, which updates or inserts
    ''' through it; loaded values stay on it until saving overwrites them.
    ''' </summary>
    Private mNota As cNota
    Private mTyp As Long
    ''' <summary>
    ''' Document type id of the note. The ID setter's zero branch and frmNota_Load both take it from
    ''' the cTypDok with Skrot "NOT"; it is passed to cNumeracja and saved with the note.
    ''' </summary>
    Public Property Typ() As Long
        Get
            Return mTyp
        End Get
        Set(ByVal Value As Long)
            mTyp = Value
        End Set
    End Property

    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
            ' A non-zero id loads that note: mNota.CzyJest(Value) fills mNota, whose fields are
            ' then copied into the text boxes one by one.
            If Value <> 0 Then
                mNota.Id = Value
                mNota.CzyJest(Value)
                Me.txtNazwa.Text = mNota.Nazwa
                ' Typ comes from the stored note here, but frmNota_Load sets it again to the NOT
                ' type id whenever it runs.
                Me.Typ = mNota.Typ
                Me.txtData.Text = mNota.Data
                Me.txtNabywca.Text = mNota.Nabywca
                Me.txtUlica.Text = mNota.Ulica
                Me.txtKod.Text = mNota.Kod
                Me.txtMiasto.Text = mNota.Miasto
                Me.txtNip.Text = mNota.Nip
                Me.txtSprzedawca.Text = mNota.Sprzedawca
                Me.txtUlicaS.Text = mNota.UlicaS
                Me.txtKods.Text = mNota.KodS
                Me.txtMiastoS.Text = mNota.MiastoS
                Me.txtNipS.Text = mNota.NipS
                Me.txtMiescowosc.Text = mNota.Miejsce
                Me.txtNumer.Text = mNota.Numer
                Me.txtSprzedaz.Text = mNota.Sprzedaz
                Me.txtWystanienie.Text = mNota.Wystawienie
                Me.txtTresc_p.Text = mNota.Tresc_p
                Me.txtTresc_k.Text = mNota.Tresc_k
            Else
                ' Zero resets the form to a new note. The NOT document type is looked up so the
                ' proposed number is taken for that type and today's date.
                Dim typNoty As New cTypDok(mBaza)
                typNoty.Skrot = "NOT"
                typNoty.CzyJest()
                Me.Typ = typNoty.Id

                Dim mn As New cNumeracja(mBaza)
                ' Only a proposal: the save button numbers a new note again with ZapiszNumer and
                ' overwrites txtNazwa, so the shown number can change on save.
                mn.NumerDokumentu(Me.Typ, Now.Date)

                Dim mf As New cFirma(mBaza)
                mf.Odswierz()
                Me.txtNazwa.Text = mn.Nazwa
                Me.txtData.Text = Now.Date
                Me.txtNabywca.Text = ""
                Me.txtUlica.Text = ""
                Me.txtKod.Text = ""
                Me.txtMiasto.Text = ""
                Me.txtNip.Text = ""
                Me.txtSprzedawca.Text = ""
                Me.txtUlicaS.Text = ""
                Me.txtKods.Text = ""
                Me.txtMiastoS.Text = ""
                Me.txtNipS.Text = ""
                ' The place of issue defaults to the company's Wystawienie value; both parties and
                ' both texts start empty.
                Me.txtMiescowosc.Text = mf.Wystawienie
                Me.txtNumer.Text = ""
                Me.txtSprzedaz.Text = Now.Date
                Me.txtWystanienie.Text = Now.Date
                Me.txtTresc_p.Text = ""
                Me.txtTresc_k.Text = ""
            End If
        End Set
    End Property

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()

        mBaza = baza
        Glo = gl
        ' mNota must exist before ID is set, because the setter writes to it. Glo is kept to open
        ' child forms and as MdiParent of the printout form.
        mNota = New cNota(mBaza)
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Multiplies each coordinate by 3.9 and rounds it with CLng before drawing, so left 10 becomes
    ''' 39. The fill is drawn before the outline, so the border stays visible on top of it.
    ''' </summary>
    Friend Sub Prostokat(ByVal g As Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False, Optional ByVal _Brush As Brush = Nothing)
        If _Wypelnij Then g.FillRectangle(_Brush, CLng(left * 3.9), CLng(top * 3.9), CLng(width * 3.9), CLng(height * 3.9))
        g.DrawRectangle(p, CLng(left * 3.9), CLng(top * 3.9), CLng(width * 3.9), CLng(height * 3.9))
    End Sub

    ''' <summary>
    ''' Created in _PDoc_BeginPrint and disposed in _PDoc_EndPrint.
    ''' </summary>
    Private _headerFont As Font
    ''' <summary>
    ''' Page geometry in graphics units, copied from MarginBounds at the start of each page.
    ''' </summary>
    Friend leftMargin As Decimal = 0, rightMargin As Decimal = 0, topMargin As Decimal = 0, bottomMargin As Decimal = 0
    Friend pageHeight As Decimal = 0, pageWidth As Decimal = 0

    ''' <summary>
    ''' Args of the page being drawn. The box helpers (logo, Sprzedawca, podpis1 and the rest) draw
    ''' through ee.Graphics, so they can only run inside _PDoc_PrintPage after ee is set.
    ''' </summary>
    Friend ee As Printing.PrintPageEventArgs
    Friend _defaultBrush As Brush = Brushes.Black
    Friend _tabelkaBrush As Brush = Brushes.LightGray
    Friend _defaultPen As New Pen(Brushes.Black, 0.5)
    Friend _bigFont, _Font, _smallFont As Font
    ''' <summary>
    ''' Line height of _bodyFont for the current Graphics. All vertical positions are built from it
    ''' through getCurrentY.
    ''' </summary>
    Friend bodyFontHeight As Decimal
    Friend linesPerPage As Long
    Friend _podglad As Boolean
    Friend headerHeight As Decimal, footerHeight As Decimal

    Friend ReportheaderR As RectangleF, bodyR As RectangleF, ReportFooterR As RectangleF
    ''' <summary>
    ''' currentY is rewritten by each helper to the row it is drawing. currentLine is the first line
    ''' of the current row and is advanced only by _PDoc_PrintPage.
    ''' </summary>
    Friend currentY As Decimal
    Friend _currentPage As Long = 0, currentLine As Long
    Private _bodyFont As Font
    ''' <summary>
    ''' Declared WithEvents, so the BeginPrint and EndPrint Handles clauses follow each new document
    ''' assigned here. PrintPage is attached separately with AddHandler.
    ''' </summary>
    Friend WithEvents _PDoc As System.Drawing.Printing.PrintDocument
    Private pageSetup As System.Windows.Forms.PageSetupDialog
    Private _bodySmallFont As Font
    Private Glo As Object
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Private pd As System.Windows.Forms.PrintDialog


    ''' <summary>
    ''' Disposes the four fonts _PDoc_BeginPrint created, so each print job builds fresh fonts and
    ''' releases them when it ends.
    ''' </summary>
    Friend Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        _headerFont.Dispose()
        _bodyFont.Dispose()
        _bodySmallFont.Dispose()
        _smallFont.Dispose()
    End Sub

    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
        ' Resets the page counter and builds the fonts for this job.
        _currentPage = 0
        Try
            ' Header and body fonts use GraphicsUnit.World, so their size follows the page's
            ' graphics units rather than points. If constructing the Arial font throws, the other
            ' family is used.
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
            ' Unlike the other three fonts, this one keeps the default unit (points).
            _bodySmallFont = New Font("Arial", 10)
        Catch
            _bodySmallFont = New Font("New Currier", 10)
        End Try


        Try
            _smallFont = New Font("Arial", 8, GraphicsUnit.World)
        Catch
            _smallFont = New Font("New Currier", 8, GraphicsUnit.World)
        End Try

    End Sub
    Friend Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal
        Return Convert.ToInt64(topMargin + (currentLine * fontHeight))
    End Function
    ''' <summary>
    ''' Centres t horizontally and vertically in rect; DrawString wraps at word breaks within the
    ''' rectangle's width.
    ''' </summary>
    Friend Sub centerText(ByVal g As System.Drawing.Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat

        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, sf)
    End Sub
    ''' <summary>
    ''' Aligns t to the right edge and the top of rect.
    ''' </summary>
    Friend Sub RightText(ByVal g As System.Drawing.Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat

        sf.Alignment = StringAlignment.Far
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub
    ''' <summary>
    ''' Top-left aligned and wrapping inside rect. Callers give rect several lines of height
    ''' wherever the text may wrap.
    ''' </summary>
    Friend Sub LeftText(ByVal g As System.Drawing.Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Near
        sf.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, sf)
    End Sub

    Private Sub podpis1(ByVal x2 As Long, ByVal y2 As Long)
        ' Left-column signature box, starting 6 units below the row top and y2 - 3 tall. The
        ' agreement sentence sits on the box's first line, and the caption four lines lower in a
        ' rectangle 1.5 lines tall so it can wrap.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3)
        Dim l As New RectangleF(bodyR.Left, currentY + 6, x2, bodyFontHeight)
        LeftText(ee.Graphics, "Zgadzam się z treścią noty korygującej", _bodySmallFont, _defaultBrush, l)
        currentY = getCurrentY(currentLine + 4, topMargin, bodyFontHeight)
        l = New RectangleF(bodyR.Left, currentY, x2, bodyFontHeight * 1.5)
        centerText(ee.Graphics, "Czytelny podpis lub imię, nazwisko i podpis osoby upoważnionej do potwierdzenia noty korygującej", _smallFont, _defaultBrush, l)
    End Sub
    Private Sub podpis2(ByVal x2 As Long, ByVal y2 As Long)
        ' Right-column counterpart of podpis1, offset by x2 + 3, with only the caption.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 4, topMargin, bodyFontHeight)
        Dim l As New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight * 1.5)
        centerText(ee.Graphics, "Czytelny podpis lub imię, nazwisko i podpis osoby upoważnionej do wystawienia noty korygującej", _smallFont, _defaultBrush, l)
    End Sub

    Private Sub Tresc_k(ByVal x2 As Long, ByVal y2 As Long)
        ' Left box for the corrected text. The box starts at the row and the text one line lower,
        ' in a rectangle four body lines tall.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left, currentY, x2, bodyFontHeight * 4)
        LeftText(ee.Graphics, txtTresc_k.Text, _bodySmallFont, _defaultBrush, rect)
    End Sub
    Private Sub Tresc_p(ByVal x2 As Long, ByVal y2 As Long)
        ' Same layout in the right column for the correct text.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight * 4)
        LeftText(ee.Graphics, txtTresc_p.Text, _bodySmallFont, _defaultBrush, rect)
    End Sub

    Private Sub Tresc1(ByVal x2 As Long, ByVal y2 As Long)
        ' Heading box over the left text column, with the label centred one line below the box
        ' top.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, "Treść korygowana", _bodySmallFont, _defaultBrush, rect)
    End Sub
    Private Sub Tresc2(ByVal x2 As Long, ByVal y2 As Long)
        ' Heading box over the right text column.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, "Treść prawidłowa", _bodySmallFont, _defaultBrush, rect)
    End Sub
    Private Sub Wystawienie(ByVal x2 As Long, ByVal y2 As Long)
        ' Right-column box with the issue date from txtWystanienie.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, "Data wystawienia: " & Me.txtWystanienie.Text, _bodySmallFont, _defaultBrush, rect)
    End Sub

    Private Sub Sprzedaz(ByVal x2 As Long, ByVal y2 As Long)
        ' Left-column box with the sale date from txtSprzedaz.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, "Data sprzedaży: " & Me.txtSprzedaz.Text, _bodySmallFont, _defaultBrush, rect)
    End Sub

    Private Sub Dane(ByVal x2 As Long, ByVal y2 As Long)
        ' Left-column box naming the invoice being corrected, from txtNumer.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, "Dane z faktury VAT nr: " & Me.txtNumer.Text, _bodySmallFont, _defaultBrush, rect)
    End Sub
    ''' <summary>
    ''' Left-column company block: name, address, tax ids, phones, and optional email and web lines,
    ''' read fresh from cFirma and framed by a single border.
    ''' </summary>
    Private Sub logo(ByVal x2 As Long, ByVal y2 As Long)
        Dim h As Decimal
        Dim f As System.Drawing.Font
        Try
            f = New Font("Arial", 10, FontStyle.Bold)
        Catch
            f = New Font("New Currier", 10, FontStyle.Bold)
        End Try

        ' h keeps the block's top row position, because currentY moves as each line is drawn.
        h = getCurrentY(currentLine, topMargin, bodyFontHeight)
        Dim mFirma As New cFirma(mBaza)
        mFirma.Odswierz()
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim th As New System.Drawing.SizeF
        th = ee.Graphics.MeasureString(mFirma.Nazwa, f)
        Dim hl1 As Long
        ' Estimated wrapped line count for the name: measured width divided by the column width,
        ' plus 0.5, stored as a whole number. A name 400 units wide in a 312 column gives 1.28 +
        ' 0.5 = 1.78, stored as 2.
        hl1 = Val(th.Width / x2 + 0.5)
        ' The name rectangle is hl1 font lines tall, each line being the font height + 2, and
        ' every later line is pushed down by hl1.
        Dim rect As New RectangleF(bodyR.Left + 10, currentY, x2, Val(f.GetHeight(ee.Graphics) + 2) * hl1)
        LeftText(ee.Graphics, mFirma.Nazwa, f, _defaultBrush, rect)
        currentY = getCurrentY(currentLine + hl1 + 1, topMargin, bodyFontHeight)
        ee.Graphics.DrawString(mFirma.KodPoczt & " " & mFirma.Miejscowosc & ", " & mFirma.Ulica, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        currentY = getCurrentY(currentLine + hl1 + 2, topMargin, bodyFontHeight)
        Dim mDok As New cTypDok(mBaza)
        mDok.Skrot = "WDT"
        mDok.CzyJest()
        Dim mIdDok As Long
        mIdDok = mDok.Id
        Dim regon As String
        ' Regon is appended after the NIP only when it is set.
        If mFirma.Regon <> "" Then
            regon = "  Regon:" & mFirma.Regon
        End If
        ee.Graphics.DrawString("NIP: " & mFirma.Nip & regon, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        currentY = getCurrentY(currentLine + hl1 + 3, topMargin, bodyFontHeight)
        ' Builds one contact line. "tel: " goes before the first phone and " , " between phones; a
        ' fax gets its own label, or starts the line with "fax: " when there is no phone. The line
        ' stays empty when none is set.
        Dim tel As String
        tel = ""
        If mFirma.Tel1 <> "" Then
            tel = "tel: " & mFirma.Tel1
        End If
        If mFirma.Tel2 <> "" Then
            If tel = "" Then
                tel = "tel: " & mFirma.Tel2
            Else
                tel = tel & " , " & mFirma.Tel2
            End If
        End If
        If mFirma.Fax <> "" Then
            If tel = "" Then
                tel = "fax: " & mFirma.Fax
            Else
                tel = tel & " fax: " & mFirma.Fax
            End If
        End If
        ee.Graphics.DrawString(tel, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        Dim yy As Long
        ' Email goes on line hl1 + 4. The web line is always drawn at hl1 + 5 when present,
        ' because yy is incremented before it whether or not an email was drawn.
        yy = hl1 + 4
        If mFirma.Email <> "" Then
            currentY = getCurrentY(currentLine + yy, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("Email: " & mFirma.Email, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        End If
        If mFirma.WWW <> "" Then
            yy = yy + 1
            currentY = getCurrentY(currentLine + yy, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("WWW: " & mFirma.WWW, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        End If
        yy = yy + 1
        ' The border is a fixed 8 body lines tall, whatever hl1 and the optional lines are;
        ' _PDoc_PrintPage moves 9 lines on after this row.
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, h + 6, x2, getCurrentY(8, 0, bodyFontHeight) - 3)
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Right-column party block with the heading "Wystawca faktury VAT (sprzedawca):" and the
    ''' txtSprzedawca, txtUlicaS, txtKods, txtMiastoS and txtNipS fields. y2 is the full box height,
    ''' passed in by _PDoc_PrintPage to match the left block.
    ''' </summary>
    Private Sub Nabywca(ByVal x2 As Long, ByVal y2 As Long)
        Dim f As System.Drawing.Font
        Try
            f = New Font("Arial", 10, FontStyle.Bold)
        Catch
            f = New Font("New Currier", 10, FontStyle.Bold)
        End Try

        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim ij As Integer = 1
        Dim hl2 As Long
        ' Line counts here add 0.6 rather than 0.5 before being stored as whole numbers. The
        ' heading count sizes only its own rectangle, since hl2 is then reassigned for the name.
        hl2 = Val(ee.Graphics.MeasureString("Wystawca faktury VAT (sprzedawca):", _bodySmallFont).Width / x2 + 0.6)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3 + 10, currentY, x2, bodyFontHeight * hl2)
        LeftText(ee.Graphics, "Wystawca faktury VAT (sprzedawca):", _bodySmallFont, _defaultBrush, rect)

        hl2 = Val(ee.Graphics.MeasureString(Me.txtSprzedawca.Text, f).Width / x2 + 0.6)
        currentY = getCurrentY(currentLine + 2, topMargin, bodyFontHeight)
        rect = New RectangleF(bodyR.Left + x2 + 3 + 10, currentY, x2, bodyFontHeight * hl2)
        LeftText(ee.Graphics, Me.txtSprzedawca.Text, f, _defaultBrush, rect)
        ij = 2
        ' The address lines follow the name: street at hl2 + 2, postcode and city at hl2 + 3, and
        ' NIP at hl2 + 4 lines below the row.
        currentY = getCurrentY(currentLine + hl2 + ij, topMargin, bodyFontHeight)
        ee.Graphics.DrawString(txtUlicaS.Text, _bodySmallFont, _defaultBrush, bodyR.Left + x2 + 3 + 10, currentY)
        ij = ij + 1
        currentY = getCurrentY(currentLine + hl2 + ij, topMargin, bodyFontHeight)
        ee.Graphics.DrawString(Me.txtKods.Text & " " & Me.txtMiastoS.Text, _bodySmallFont, _defaultBrush, bodyR.Left + x2 + 3 + 10, currentY)
        ij = ij + 1
        currentY = getCurrentY(currentLine + hl2 + ij, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("NIP:  " & txtNipS.Text, _bodySmallFont, _defaultBrush, bodyR.Left + x2 + 3 + 10, currentY)
        f.Dispose()
    End Sub

    ''' <summary>
    ''' Left-column block for the note issuer, printing txtNabywca and its address fields. It
    ''' returns how many body lines its border spans, so the caller can size the right block and
    ''' advance currentLine.
    ''' </summary>
    Private Function Sprzedawca(ByVal x2 As Long, ByVal y2 As Long) As Long
        Dim h As Decimal
        Dim f As System.Drawing.Font
        Try
            f = New Font("Arial", 10, FontStyle.Bold)
        Catch
            f = New Font("New Currier", 10, FontStyle.Bold)
        End Try

        h = getCurrentY(currentLine, topMargin, bodyFontHeight)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim hk1 As Long
        ' The first count sizes only the heading rectangle and places the name.
        hk1 = Val(ee.Graphics.MeasureString("Wystawca noty(nabywca): ", _bodySmallFont).Width / x2 + 0.5)
        Dim rect As New RectangleF(bodyR.Left + 10, currentY, x2, Val(f.GetHeight(ee.Graphics) + 2) * hk1)
        LeftText(ee.Graphics, "Wystawca noty(nabywca):  ", _bodySmallFont, _defaultBrush, rect)
        currentY = getCurrentY(currentLine + hk1 + 1, topMargin, bodyFontHeight)
        ' hk1 is recomputed for the name. Only this second count shifts the address lines and the
        ' border height.
        hk1 = Val(ee.Graphics.MeasureString(Me.txtNabywca.Text, f).Width / x2 + 0.5)
        rect = New RectangleF(bodyR.Left + 10, currentY, x2, Val(f.GetHeight(ee.Graphics) + 2) * hk1)
        LeftText(ee.Graphics, Me.txtNabywca.Text, f, _defaultBrush, rect)
        currentY = getCurrentY(currentLine + hk1 + 2, topMargin, bodyFontHeight)
        ee.Graphics.DrawString(Me.txtUlica.Text, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        currentY = getCurrentY(currentLine + hk1 + 3, topMargin, bodyFontHeight)
        ee.Graphics.DrawString(Me.txtKod.Text & " " & Me.txtMiasto.Text, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        currentY = getCurrentY(currentLine + hk1 + 4, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("NIP:  " & Me.txtNip.Text, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        Dim ij As Long
        ' Height in lines is hk1 + 6. A name on one line (hk1 = 1) gives 7, so the border is
        ' getCurrentY(7, 0, h) - 3 tall.
        ij = hk1 + 6
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, h + 6, x2, getCurrentY(ij, 0, bodyFontHeight) - 3)
        f.Dispose()
        Return ij
    End Function

    Private Sub Oryginal2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        ' Right-column box with the original/copy label. The currentLine parameter hides the
        ' field, so the caller chooses the row.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + 3 + x2, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, "ORYGINAŁ/KOPIA", _bodySmallFont, _defaultBrush, rect)
    End Sub
    Private Sub DataWy(ByVal x2 As Long, ByVal y2 As Long)
        ' Issue date and place, centred in the body font, with the caption one line below; this
        ' version uses the currentLine field.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, Me.txtData.Text & " " & Me.txtMiescowosc.Text, _bodyFont, _defaultBrush, rect)
        currentY = getCurrentY(currentLine + 2, topMargin, bodyFontHeight)
        rect = New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, "Data i miejsce wystawienia dokumentu", _bodySmallFont, _defaultBrush, rect)
    End Sub
    Private Sub DataWy2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        ' Same drawing as DataWy, with the row given by the parameter.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, Me.txtData.Text & " " & Me.txtMiescowosc.Text, _bodyFont, _defaultBrush, rect)
        currentY = getCurrentY(currentLine + 2, topMargin, bodyFontHeight)
        rect = New RectangleF(bodyR.Left + x2 + 3, currentY, x2, bodyFontHeight)
        centerText(ee.Graphics, "Data i miejsce wystawienia dokumentu", _bodySmallFont, _defaultBrush, rect)
    End Sub

    Private Sub Linia(ByVal _pen As Pen, ByVal x As Decimal, ByVal y As Decimal, Optional ByVal szer As Decimal = 0, Optional ByVal wys As Decimal = 0)
        ' Line from (x, y) to (x + szer, y + wys), each end scaled by 3.9 and rounded like
        ' Prostokat.
        ee.Graphics.DrawLine(_pen, CLng(x * 3.9), CLng(y * 3.9), CLng((x + szer) * 3.9), CLng((y + wys) * 3.9))
    End Sub

    Private Sub Faktura2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        ' Title box: "Nota korygująca Nr" plus txtNazwa, centred in the whole box in a bold 14
        ' font that is disposed after drawing.
        Dim f As New Font("New Currier", 14, FontStyle.Bold)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3)
        centerText(ee.Graphics, "Nota korygująca Nr " & txtNazwa.Text, f, _defaultBrush, rect)
        f.Dispose()
    End Sub

    Private Sub drawRect(ByVal g As Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False)
        ' Coordinates are rounded with Convert.ToInt64. The fill uses _tabelkaBrush and the
        ' outline _defaultPen, drawn after the fill so the border lies on top.
        If _Wypelnij Then g.FillRectangle(_tabelkaBrush, Convert.ToInt64(left), Convert.ToInt64(top), Convert.ToInt64(width), Convert.ToInt64(height))
        g.DrawRectangle(_defaultPen, Convert.ToInt64(left), Convert.ToInt64(top), Convert.ToInt64(width), Convert.ToInt64(height))
    End Sub

    ''' <summary>
    ''' Attached by AddHandler to each new document. The note fits one page, laid out in two
    ''' columns of width x2 with a 3-unit gap: company and title, issuer and seller, the invoice
    ''' data and dates, the corrected and the correct text, and the two signature boxes.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Stores e for the helpers and takes this page's margin bounds; this must come before any
        ' helper call.
        ee = e
        _currentPage = _currentPage + 1
        leftMargin = e.MarginBounds.Left
        rightMargin = e.MarginBounds.Right
        topMargin = e.MarginBounds.Top
        bottomMargin = e.MarginBounds.Bottom
        pageWidth = e.MarginBounds.Width
        pageHeight = e.MarginBounds.Height
        ' bodyFontHeight depends on e.Graphics, so it is recomputed on each page.
        bodyFontHeight = _bodyFont.GetHeight(e.Graphics)
        bodyR = New RectangleF(leftMargin, topMargin, pageWidth, pageHeight)

        ' Two columns with a 3-unit gap: a page 627 wide gives CLng(624 / 2) = 312 per column.
        ' Standard boxes are 3 body lines tall.
        Dim x2 As Long = CLng((pageWidth - 3) / 2)
        Dim y2 As Long = CLng(bodyFontHeight * 3)

        currentLine = 0
        ' Company (8 lines) beside the title, the original/copy box and the issue date.
        logo(x2, y2)
        Faktura2(x2, y2, currentLine)
        Oryginal2(x2, y2, currentLine + 3)
        DataWy2(x2, y2, currentLine + 6)
        currentLine = currentLine + 9

        ' Issuer beside the seller; the issuer box sets the height of the row.
        Dim wys As Long = Sprzedawca(x2, y2)
        ' The right block gets the left block's height, converted from wys lines to units by
        ' getCurrentY with a zero margin.
        Nabywca(x2, getCurrentY(wys, 0, bodyFontHeight))
        ' Rows continue on the line after both blocks. For example, wys = 7 moves currentLine from
        ' 9 to 17; the date rows then start at 17, the headings at 23, the text boxes at 26 and
        ' the signatures at 33.
        currentLine = currentLine + wys + 1

        ' Dane and Wystawienie share a row; Sprzedaz takes the left half of the next row alone.
        Dane(x2, y2)
        Wystawienie(x2, y2)
        currentLine = currentLine + 3
        Sprzedaz(x2, y2)
        currentLine = currentLine + 3

        Tresc1(x2, y2)
        Tresc2(x2, y2)
        currentLine = currentLine + 3
        ' The text boxes are 6 lines tall, and currentLine moves 7, so one line separates them
        ' from the signatures.
        Tresc_k(x2, getCurrentY(6, 0, bodyFontHeight))
        Tresc_p(x2, getCurrentY(6, 0, bodyFontHeight))
        currentLine = currentLine + 7

        podpis1(x2, getCurrentY(6, 0, bodyFontHeight))
        podpis2(x2, getCurrentY(6, 0, bodyFontHeight))

        ' Everything fits a single page.
        e.HasMorePages = False
    End Sub

    Private mId_insert As Long
    ''' <summary>
    ''' Save button. An existing note is updated in place, and the form closes without printing. A
    ''' new note is numbered and inserted, and then the print-settings flow runs.
    ''' </summary>
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        mNota.Typ = 1
        mNota.Id = ID
        ' The Typ of 1 set above is replaced with the form's Typ in both branches.
        If ID <> 0 Then
            mNota.Typ = Me.Typ
            mNota.Nazwa = Me.txtNazwa.Text
            mNota.Data = Me.txtData.Text
            mNota.Nabywca = Me.txtNabywca.Text
            mNota.Ulica = txtUlica.Text
            mNota.Kod = Me.txtKod.Text
            mNota.Miasto = Me.txtMiasto.Text
            mNota.Nip = Me.txtNip.Text
            mNota.Sprzedawca = Me.txtSprzedawca.Text
            mNota.UlicaS = Me.txtUlicaS.Text
            mNota.KodS = Me.txtKods.Text
            mNota.MiastoS = Me.txtMiastoS.Text
            mNota.NipS = Me.txtNipS.Text
            mNota.Miejsce = Me.txtMiescowosc.Text
            mNota.Numer = Me.txtNumer.Text
            mNota.Sprzedaz = Me.txtSprzedaz.Text
            mNota.Wystawienie = Me.txtWystanienie.Text
            mNota.Tresc_p = Me.txtTresc_p.Text
            mNota.Tresc_k = Me.txtTresc_k.Text
            ' Popraw writes the copied fields back under ID.
            mNota.Popraw(ID)
        Else
            Dim mNumer As New cNumeracja(mBaza)
            ' Draws numbers until one is free. Each pass takes the next number for Typ and the
            ' note's date, records it with ZapiszNumer, and repeats while CzyJest finds a note
            ' with that name; if the first number is free, the loop runs once.
            Do
                mNumer.NumerDokumentu(Typ, Me.txtData.Text)
                mNumer.ZapiszNumer()
                mNota.Nazwa = mNumer.Nazwa
            Loop While mNota.CzyJest() <> 0
            ' The saved number replaces the one proposed on load.
            Me.txtNazwa.Text = mNumer.Nazwa
            mNota.Nr = mNumer.Nr
            mNota.Typ = Typ
            mNota.Data = Me.txtData.Text
            mNota.Nabywca = Me.txtNabywca.Text
            mNota.Ulica = txtUlica.Text
            mNota.Kod = Me.txtKod.Text
            mNota.Miasto = Me.txtMiasto.Text
            mNota.Nip = Me.txtNip.Text
            mNota.Sprzedawca = Me.txtSprzedawca.Text
            mNota.UlicaS = Me.txtUlicaS.Text
            mNota.KodS = Me.txtKods.Text
            mNota.MiastoS = Me.txtMiastoS.Text
            mNota.NipS = Me.txtNipS.Text
            mNota.Miejsce = Me.txtMiescowosc.Text
            mNota.Numer = Me.txtNumer.Text
            mNota.Sprzedaz = Me.txtSprzedaz.Text
            mNota.Wystawienie = Me.txtWystanienie.Text
            mNota.Tresc_p = Me.txtTresc_p.Text
            mNota.Tresc_k = Me.txtTresc_k.Text
            mNota.Nr = mNumer.Nr
            ' Nowy inserts the note; its new id is kept for the printout.
            mNota.Nowy()
            mId_insert = mNota.Id_insert
            ' Any exception in the printing part shows a message and clears the saved printer
            ' name, so the next attempt uses the default printer. The note stays saved either way.
            Try
                ' The previous document and dialogs are disposed before new ones are built. Errors
                ' here, such as calling Dispose on a field that is still Nothing, are ignored.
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

                _PDoc = New System.Drawing.Printing.PrintDocument
                AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage
                ' A saved printer name is applied only when it is non-empty.
                If mParametry.CzyJest("drukNota", idUzytkownik) <> "" Then
                    _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukNota", idUzytkownik)
                End If
                _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukNotalandscape", idUzytkownik)
                ' The paper size is matched by Kind against the printer's sizes. The first match
                ' wins, and with no match the printer's default size stays.
                If mParametry.CzyJest("drukNotaPaperSize", idUzytkownik) <> 0 Then


                    For Each ps As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                        If ps.Kind = mParametry.CzyJest("drukNotaPaperSize", idUzytkownik) Then
                            _PDoc.DefaultPageSettings.PaperSize = ps
                            Exit For
                        End If
                    Next
                End If
                previewDialog = New System.Windows.Forms.PrintPreviewDialog
                pageSetup = New System.Windows.Forms.PageSetupDialog
                pageSetup.Document = _PDoc
                Dim m As New System.Drawing.Printing.Margins
                Dim p1 As String
                ' Each margin takes the saved text when present. Empty text, or text that fails to
                ' convert to a margin, gives 100.
                p1 = mParametry.CzyJest("lewymarginp", idUzytkownik)
                Try
                    If p1 <> "" Then
                        m.Left = p1
                    Else
                        m.Left = 100
                    End If
                Catch
                    m.Left = 100
                End Try
                p1 = mParametry.CzyJest("prawymarginp", idUzytkownik)
                Try
                    If p1 <> "" Then
                        m.Right = p1
                    Else
                        m.Right = 100
                    End If
                Catch
                    m.Right = 100
                End Try
                p1 = mParametry.CzyJest("goramarginp", idUzytkownik)
                Try
                    If p1 <> "" Then
                        m.Top = p1
                    Else
                        m.Top = 100
                    End If
                Catch
                    m.Top = 100
                End Try
                p1 = mParametry.CzyJest("dolmarginp", idUzytkownik)
                Try
                    If p1 <> "" Then
                        m.Bottom = p1
                    Else
                        m.Bottom = 100
                    End If
                Catch
                    m.Bottom = 100
                End Try
                _PDoc.DefaultPageSettings.Margins = m
                ' WyborDrukarki adds a printer dialog before page setup. Once the printer has been
                ' chosen there, page setup hides its own printer button.
                If WyborDrukarki Then
                    Dim po2 As New System.Windows.Forms.PrintDialog
                    po2.Document = _PDoc
                    po2.AllowPrintToFile = False
                    Dim wynik2 As System.Windows.Forms.DialogResult
                    wynik2 = po2.ShowDialog
                    ' Cancelling skips the printing only; Nowy has already run for this note, so
                    ' Zapisane is still set and the form closes.
                    If wynik2 = DialogResult.Cancel Then Exit Try
                    pageSetup.AllowPrinter = False
                End If
                Dim wynik As System.Windows.Forms.DialogResult
                wynik = pageSetup.ShowDialog
                ' Same early exit from printing as above, after Nowy has run.
                If wynik = DialogResult.Cancel Then Exit Try
                m = pageSetup.MinMargins
                ' The margins used are those left on the document after page setup.
                m = _PDoc.DefaultPageSettings.Margins
                ' Each margin is stored as CLng(margin / 3.94) * 10, so 100 becomes CLng(25.38) *
                ' 10 = 250. Printer, orientation and paper kind are stored alongside for the next
                ' run.
                mParametry.Zapisz("lewymarginp", CLng(m.Left / 3.94) * 10, idUzytkownik)
                mParametry.Zapisz("prawymarginp", CLng(m.Right / 3.94) * 10, idUzytkownik)
                mParametry.Zapisz("goramarginp", CLng(m.Top / 3.94) * 10, idUzytkownik)
                mParametry.Zapisz("dolmarginp", CLng(m.Bottom / 3.94) * 10, idUzytkownik)
                mParametry.Zapisz("drukNota", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
                mParametry.Zapisz("drukNotalandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
                mParametry.Zapisz("drukNotaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
                ' The saved note's id, the chosen margins, printer, orientation and paper go to
                ' wydrukWNota, shown as an MDI child of Glo.
                Dim wydr As New wydrukWNota(mBaza, Glo, mId_insert)
                wydr.MdiParent = Glo
                wydr.Podglad(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                wydr.Show()
            Catch
                MsgBox("Nie można wydrukować. Kłopoty z drukarką")
                mParametry.Zapisz("drukNota", "", idUzytkownik)
            End Try
        End If

        ' Reached on every path of both branches, including a cancelled dialog or a print error.
        Zapisane = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the same printer and page-setup flow as the save button, without saving the note, and
    ''' stores the choices as the user's print defaults. Cancelling either dialog leaves before
    ''' anything is stored.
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

            _PDoc = New System.Drawing.Printing.PrintDocument
            AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage
            If mParametry.CzyJest("drukNota", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukNota", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukNotalandscape", idUzytkownik)
            If mParametry.CzyJest("drukNotaPaperSize", idUzytkownik) <> 0 Then


                For Each ps As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mParametry.CzyJest("drukNotaPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            previewDialog = New System.Windows.Forms.PrintPreviewDialog
            pageSetup = New System.Windows.Forms.PageSetupDialog
            pageSetup.Document = _PDoc
            Dim m As New System.Drawing.Printing.Margins
            Dim p1 As String
            p1 = mParametry.CzyJest("lewymarginp", idUzytkownik)
            Try
                If p1 <> "" Then
                    m.Left = p1
                Else
                    m.Left = 100
                End If
            Catch
                m.Left = 100
            End Try
            p1 = mParametry.CzyJest("prawymarginp", idUzytkownik)
            Try
                If p1 <> "" Then
                    m.Right = p1
                Else
                    m.Right = 100
                End If
            Catch
                m.Right = 100
            End Try
            p1 = mParametry.CzyJest("goramarginp", idUzytkownik)
            Try
                If p1 <> "" Then
                    m.Top = p1
                Else
                    m.Top = 100
                End If
            Catch
                m.Top = 100
            End Try


            p1 = mParametry.CzyJest("dolmarginp", idUzytkownik)
            Try
                If p1 <> "" Then
                    m.Bottom = p1
                Else
                    m.Bottom = 100
                End If
            Catch
                m.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = m

            If WyborDrukarki Then
                Dim po2 As New System.Windows.Forms.PrintDialog
                po2.Document = _PDoc
                po2.AllowPrintToFile = False
                Dim wynik2 As System.Windows.Forms.DialogResult
                wynik2 = po2.ShowDialog
                If wynik2 = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If
            Dim wynik As System.Windows.Forms.DialogResult
            wynik = pageSetup.ShowDialog
            If wynik = DialogResult.Cancel Then Exit Sub

            m = _PDoc.DefaultPageSettings.Margins
            mParametry.Zapisz("lewymarginp", CLng(m.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymarginp", CLng(m.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramarginp", CLng(m.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmarginp", CLng(m.Bottom / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("drukNota", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukNotalandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukNotaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
        Catch ex As Exception
            MsgBox(ex.Message)
            mParametry.Zapisz("drukNota", "", idUzytkownik)
        End Try


    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        ' Zapisane False tells a caller that this close stored nothing.
        Me.Zapisane = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Restores the saved window position, then sets Typ to the NOT type id whatever ID loaded.
    ''' </summary>
    Private Sub frmNota_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            .Left = mParametry.CzyJest("leftPrz", idUzytkownik)
            .Top = mParametry.CzyJest("topPrz", idUzytkownik)
        End With

        Dim mTyp As New cTypDok(mBaza)
        mTyp.Skrot = "NOT"
        mTyp.CzyJest()
        Me.Typ = mTyp.Id

        Dim mf As New cFirma(mBaza)
        mf.Odswierz()
        'Nowy dokument
        If ID < 1 Then
            ' For a new note (ID below 1), the defaults of the ID setter's zero branch are applied
            ' again: proposed number for today, today's dates, the company's place of issue, and
            ' empty parties and texts.
            Dim mn As New cNumeracja(mBaza)
            mn.NumerDokumentu(Typ, Now.Date)
            Me.txtNazwa.Text = mn.Nazwa
            Me.txtData.Text = Now.Date
            Me.txtNabywca.Text = ""
            Me.txtUlica.Text = ""
            Me.txtKod.Text = ""
            Me.txtMiasto.Text = ""
            Me.txtNip.Text = ""
            Me.txtSprzedawca.Text = ""
            Me.txtUlicaS.Text = ""
            Me.txtKods.Text = ""
            Me.txtMiastoS.Text = ""
            Me.txtNipS.Text = ""
            Me.txtMiescowosc.Text = mf.Wystawienie
            Me.txtNumer.Text = ""
            Me.txtSprzedaz.Text = Now.Date
            Me.txtWystanienie.Text = Now.Date
            Me.txtTresc_p.Text = ""
            Me.txtTresc_k.Text = ""

        End If
        ' Input starts on the date field.
        Me.txtData.Focus()
    End Sub

    Private Sub txtData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtData.KeyPress
        ' Date keys only: digits, "-" and Backspace (8) pass through. Enter (13) is swallowed and
        ' moves focus to btOdbiorca; every other key is discarded.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btOdbiorca.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The note number must be unique: a number already used by another note is reported and the
    ''' field keeps the focus so it can be corrected before saving.
    ''' </summary>
    Private Sub txtNazwa_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNazwa.Leave
        Dim mSprawdz As New cNota(mBaza)
        mSprawdz.Nazwa = Me.txtNazwa.Text
        Dim idNoty As Long = mSprawdz.CzyJest()
        ' The note being edited matches its own id and passes the check.
        If idNoty <> 0 And idNoty <> ID Then
            MsgBox("Nota o numerze " & Me.txtNazwa.Text & " już istnieje.", MsgBoxStyle.Information)
            Me.txtNazwa.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Normalises the date by converting the text to Date and back in the current culture's format;
    ''' text that does not convert becomes today's date.
    ''' </summary>
    Private Sub txtData_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtData.Leave
        Try
            Dim d1 As Date
            d1 = Me.txtData.Text
            Me.txtData.Text = d1
        Catch
            Me.txtData.Text = Now.Date
        End Try
    End Sub

    ''' <summary>
    ''' Fills the txtNabywca group of fields from the company record.
    ''' </summary>
    Private Sub btFirma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFirma.Click
        Dim mFirma As New cFirma(mBaza)
        mFirma.Odswierz()
        Me.txtNabywca.Text = mFirma.Nazwa
        Me.txtUlica.Text = mFirma.Ulica
        Me.txtKod.Text = mFirma.KodPoczt
        Me.txtMiasto.Text = mFirma.Miejscowosc
        Me.txtNip.Text = mFirma.Nip
    End Sub

    ''' <summary>
    ''' Handles btWystawca. It picks a contractor from frmListKontrahentow and copies it into the
    ''' txtSprzedawca group; an mId_ of 0 means nothing was picked, and the fields stay as they are.
    ''' </summary>
    Private Sub btOdbiorca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWystawca.Click

        Dim mfr As New frmListKontrahentow(mBaza, Glo)
        mfr.Uzyj = True
        mfr.ShowDialog(Me)
        If mfr.mId_ <> 0 Then
            Dim mK As New cKontrahent(mBaza)
            mK.Id = mfr.mId_
            mK.CzyJest()
            Me.txtSprzedawca.Text = mK.Nazwa
            Me.txtUlicaS.Text = mK.Ulica
            Me.txtKods.Text = mK.KodPoczt
            Me.txtMiastoS.Text = mK.Miejscowosc
            Me.txtNipS.Text = mK.Nip
            mK = Nothing
        End If
        mfr = Nothing
    End Sub

    Private Sub frmNota_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' The position is stored only in Normal state, so the coordinates of a minimised or
        ' maximised window are never saved.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftPrz", .Left, idUzytkownik)
            mParametry.Zapisz("topPrz", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' Same rule for the preview window's size and position.
        If previewDialog.WindowState <> Windows.Forms.FormWindowState.Normal Then Exit Sub
        With previewDialog
            mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
            mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
            mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
            mParametry.Zapisz("topdruk", .Top, idUzytkownik)

        End With
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview; Enter prints _PDoc straight to its current printer.
        If e.KeyChar = ChrW(Keys.Escape) Then
            previewDialog.Close()
        End If
        If e.KeyChar = ChrW(Keys.Enter) Then
            _PDoc.Print()
        End If
    End Sub

    ''' <summary>
    ''' Same normalisation as txtData_Leave, for the sale date.
    ''' </summary>
    Private Sub txtSprzedaz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSprzedaz.Leave
        Try
            Dim d1 As Date
            d1 = Me.txtSprzedaz.Text
            Me.txtSprzedaz.Text = d1
        Catch
            Me.txtSprzedaz.Text = Now.Date
        End Try
    End Sub

    ''' <summary>
    ''' Same normalisation as txtData_Leave, for the issue date.
    ''' </summary>
    Private Sub txtWystanienie_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWystanienie.Leave
        Try
            Dim d1 As Date
            d1 = Me.txtWystanienie.Text
            Me.txtWystanienie.Text = d1
        Catch
            Me.txtWystanienie.Text = Now.Date
        End Try
    End Sub
    Private Sub txtSprzedaz_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSprzedaz.KeyPress
        ' Same key filter as txtData, but Enter moves to the next control by sending Tab.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtWystanienie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWystanienie.KeyPress
        ' Same date-key filter, with Enter sent on as Tab.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtNabywca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNabywca.KeyPress
        ' Enter is turned into Tab so the form can be filled from the keyboard; all other keys
        ' pass unchanged, as in the similar handlers below.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtUlica_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUlica.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMiasto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiasto.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNip_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNip.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSprzedawca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSprzedawca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtUlicaS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUlicaS.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtKods_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKods.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtMiastoS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiastoS.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNipS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNipS.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPesel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNumer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumer.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Same contractor pick as the btWystawca handler, copied into the txtNabywca group instead.
    ''' </summary>
    Private Sub btOdbiorca_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOdbiorca.Click
        Dim mfr As New frmListKontrahentow(mBaza, Glo)
        mfr.Uzyj = True
        mfr.ShowDialog(Me)
        If mfr.mId_ <> 0 Then
            Dim mK As New cKontrahent(mBaza)
            mK.Id = mfr.mId_
            mK.CzyJest()
            Me.txtNabywca.Text = mK.Nazwa
            Me.txtUlica.Text = mK.Ulica
            Me.txtKod.Text = mK.KodPoczt
            Me.txtMiasto.Text = mK.Miejscowosc
            Me.txtNip.Text = mK.Nip
            mK = Nothing
        End If
        mfr = Nothing
    End Sub

    ''' <summary>
    ''' Fills the txtSprzedawca group from the company record.
    ''' </summary>
    Private Sub btFirma2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFirma2.Click
        Dim mFirma As New cFirma(mBaza)
        mFirma.Odswierz()
        Me.txtSprzedawca.Text = mFirma.Nazwa
        Me.txtUlicaS.Text = mFirma.Ulica
        Me.txtKods.Text = mFirma.KodPoczt
        Me.txtMiastoS.Text = mFirma.Miejscowosc
        Me.txtNipS.Text = mFirma.Nip
    End Sub

    Private Sub txtMiescowosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiescowosc.KeyPress
        ' Enter becomes Tab here as well.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
