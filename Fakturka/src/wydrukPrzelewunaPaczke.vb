' Collects a sender, a recipient, an account, a title and an amount plus fee, and prints them as a
' parcel address card or as a two-copy transfer slip, or passes them on to wydrukMultiPaczka. The
' recipient can be filled from the contractor list, which caches both the contractor's main
' address and an alternative one so the radio buttons can switch between them. Each print button
' sets typdruku and rebuilds _PDoc from printer, paper, orientation and margin settings kept
' through mParametry. The user confirms these in the dialogs, the button saves them back and opens
' a non-modal preview. The preview drives _PDoc's BeginPrint, PrintPage and EndPrint handlers,
' which create the fonts, choose the drawing routine by typdruku and dispose the fonts again.
' Drawing coordinates are millimetre values scaled by 3.9 in Prostokat, Linia and Pole.
Imports ADODB
Imports System.ComponentModel
Imports System.Drawing.Printing


Public Class wydrukPrzelewunaPaczke

    Public zmiana As Boolean
    ''' <summary>
    ''' Database handle passed on to the contractor list, to cKontrahent and to wydrukMultiPaczka.
    ''' </summary>
    Private mBaza As cBaza
    Private Tabelka
    ''' <summary>
    ''' Passed on to the contractor list and to wydrukMultiPaczka, which also takes it as its MDI
    ''' parent.
    ''' </summary>
    Private Glo
    ''' <summary>
    ''' Declared WithEvents so the BeginPrint, PrintPage and EndPrint handlers below attach to
    ''' whatever instance is assigned; every print button disposes the old document and assigns a
    ''' fresh one.
    ''' </summary>
    Friend WithEvents _PDoc As PrintDocument
    Private pageSetup As PageSetupDialog
    ''' <summary>
    ''' WithEvents so previewDialog_Closed can store the window geometry and previewDialog_KeyPress
    ''' can react to Esc and Enter; a new instance is created on every print button click.
    ''' </summary>
    Friend WithEvents previewDialog As PrintPreviewDialog
    Private pd As PrintDialog
    Friend _podglad As Boolean

#Region " Code for setting page and headers margin values. "

    Friend leftMargin, rightMargin As Decimal
    Friend topMargin, bottomMargin As Decimal
    Friend pageHeight, pageWidth As Decimal
    ''' <summary>
    ''' Event arguments of the page being drawn, stored by DrukujPaczke and DrukujPrzelew so Linia
    ''' and Pole can reach its Graphics; it only holds a usable Graphics during a PrintPage call.
    ''' </summary>
    Friend ee As System.Drawing.Printing.PrintPageEventArgs
#End Region

#Region " Standard variable to be used in most reports. "

    Friend _defaultBrush As Brush = Brushes.Black
    Friend _tabelkaBrush As Brush = Brushes.LightGray
    Friend _defaultPen As New Pen(Brushes.Black, 0.5)

    ''' <summary>
    ''' Created in _PDoc_BeginPrint and disposed in _PDoc_EndPrint, so these fonts exist only for
    ''' the length of one print or preview run.
    ''' </summary>
    Friend _bigFont As Font
    Friend _Font As Font
    Friend _smallFont As Font

    Friend bodyFontHeight As Decimal
    Friend linesPerPage As Long
    Friend headerHeight As Decimal
    Friend footerHeight As Decimal

    Friend ReportheaderR, bodyR, ReportFooterR As System.Drawing.RectangleF

    Friend currentY As Decimal

    ''' <summary>
    ''' Reset to 0 in _PDoc_BeginPrint and raised by one per drawn page; both layouts end after a
    ''' single page.
    ''' </summary>
    Friend _currentPage As Long = 0

    Friend currentLine As Long
#End Region


    ''' <summary>
    ''' Selects the layout in _PDoc_PrintPage: 1 is the parcel card (set by btPaczka and btMulti), 2
    ''' the transfer slip (set by btPrzelew). Each button assigns it before creating the preview, so
    ''' PrintPage sees the matching value.
    ''' </summary>
    Dim typdruku As Long
    ''' <summary>
    ''' Cache of the chosen contractor's data: the plain fields hold the main address, the fields
    ''' ending in Od the alternative recipient. btOdbiorca_Click fills it and
    ''' rbkontrahent_CheckedChanged copies one of the two sets into the text boxes.
    ''' </summary>
    Dim mKodPocztowyOd, mMiejscowoscOd, mUlicaOd, mAdresatOd, mAdresat2Od As String
    Dim mAdresat As String
    Dim mAdresat2 As String
    Dim mTel_Adresat As String
    Dim mKodPocztowy, mMiejscowosc As String

    Dim mUlica As String

    ''' <summary>
    ''' Stores the database handle and the two objects before InitializeComponent; KeyPreview lets
    ''' wydrukPrzelewunaPaczke_KeyPress see Esc even while a text box has focus.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal t As Object, ByVal g As Object)
        mBaza = baza
        Tabelka = t
        Glo = g
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        KeyPreview = True

    End Sub

    ''' <summary>
    ''' Like the other address properties, this only reads or writes the cache; setting it does not
    ''' touch the text boxes, which change only when rbkontrahent_CheckedChanged runs.
    ''' </summary>
    Public Property Adresat() As String
        Get
            Return mAdresat
        End Get
        Set(ByVal Value As String)
            mAdresat = Value
        End Set
    End Property

    Public Property Tel_Adresat() As String
        Get
            Return mTel_Adresat
        End Get
        Set(ByVal Value As String)
            mTel_Adresat = Value
        End Set
    End Property

    Public Property AdresatOd() As String
        Get
            Return mAdresatOd
        End Get
        Set(ByVal Value As String)
            mAdresatOd = Value
        End Set
    End Property

    Public Property Adresat2Od() As String
        Get
            Return mAdresat2Od
        End Get
        Set(ByVal Value As String)
            mAdresat2Od = Value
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


    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub

    Private Sub btOdbiorca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOdbiorca.Click
        ' The list is shown modally; a non-zero mId_ afterwards is taken as a chosen contractor,
        ' while zero leaves the form unchanged.
        Dim f As New frmListKontrahentow(mBaza, Glo)
        Dim k As cKontrahent
        f.Uzyj = True
        f.ShowDialog(Me)
        If f.mId_ <> 0 Then
            k = New cKontrahent(mBaza)
            k.Id = f.mId_
            ' After CzyJest the contractor's fields are read: the main address goes straight into
            ' the text boxes, and both address sets go into the cache.
            k.CzyJest()
            txtAdresat.Text = k.Nazwa
            txtAdresat_ul.Text = k.Ulica
            txtAdresat_kod.Text = k.KodPoczt
            txtAdresat_miasto.Text = k.Miejscowosc
            mTel_Adresat = k.Tel
            mAdresat = k.Nazwa
            mAdresatOd = k.Odbiorca
            mAdresat2Od = k.Odbiorca2
            mKodPocztowy = k.KodPoczt
            mKodPocztowyOd = k.KodPocztowyOd
            mMiejscowosc = k.Miejscowosc
            mMiejscowoscOd = k.MiejscowoscOd
            mUlica = k.Ulica
            mUlicaOd = k.UlicaOd
            ' Checking rbOdbiorca raises rbkontrahent_CheckedChanged, which refills the boxes from
            ' the cached fields, so the cache must be filled first. When rbOdbiorca is already
            ' checked no event comes, so the handler is called here. Without an alternative
            ' recipient name the radio buttons keep their current state.
            If mAdresatOd = "" Then
            Else
                If rbOdbiorca.Checked Then rbkontrahent_CheckedChanged(rbkontrahent, EventArgs.Empty)
                rbOdbiorca.Checked = True
                rbkontrahent.Checked = False
            End If
            k = Nothing
        End If
        f = Nothing
    End Sub

    Private Sub btPrzelew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrzelew.Click
        ' Set first so that _PDoc_PrintPage draws the transfer slip when the preview renders.
        typdruku = 2
        ' Disposes what the previous click created; each Try swallows the exception raised when a
        ' field is still Nothing, as on the first click.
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
            ' An empty saved name leaves the system's default printer in place.
            If mParametry.CzyJest("drukpaczka", 0) <> "" Then _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukpaczka", 0)
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukpaczkalandscape", 0)
            ' A stored kind of 0 means no paper was saved. Otherwise the printer's paper list is
            ' searched for the same kind, and if the printer does not offer it the default paper
            ' stays.
            If mParametry.CzyJest("drukpaczkaPaperSize", 0) <> 0 Then
                For Each paper As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If paper.Kind = mParametry.CzyJest("drukpaczkaPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = paper
                        Exit For
                    End If
                Next
            End If


            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog


            pageSetup.Document = _PDoc
            Dim margin As New Margins
            margin.Left = mParametry.CzyJest("lewymargin", 0)
            margin.Right = mParametry.CzyJest("prawymargin", 0)
            margin.Top = mParametry.CzyJest("goramargin", 0)
            margin.Bottom = mParametry.CzyJest("dolmargin", 0)
            _PDoc.DefaultPageSettings.Margins = margin
            ' With printer choice enabled the print dialog comes first, and cancelling it ends
            ' here without a preview; the printer button is then hidden in page setup so the
            ' printer is not chosen twice.
            If mDanePodstawowe.WyborDrukarki = True Then
                Dim pd As New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim dr As DialogResult
                dr = pd.ShowDialog
                If dr = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If
            Dim result As DialogResult
            ' Settings are written back only after page setup is confirmed, so cancelling keeps
            ' the previously saved values.
            result = pageSetup.ShowDialog
            If result = DialogResult.Cancel Then Exit Sub
            mParametry.Zapisz("lewymargin", CStr(_PDoc.DefaultPageSettings.Margins.Left / 0.39), 0)
            mParametry.Zapisz("prawymargin", CStr(_PDoc.DefaultPageSettings.Margins.Right / 0.39), 0)
            mParametry.Zapisz("goramargin", CStr(_PDoc.DefaultPageSettings.Margins.Top / 0.39), 0)
            mParametry.Zapisz("dolmargin", CStr(_PDoc.DefaultPageSettings.Margins.Bottom / 0.39), 0)
            mParametry.Zapisz("drukpaczka", _PDoc.PrinterSettings.PrinterName, 0)
            mParametry.Zapisz("drukpaczkalandscape", _PDoc.DefaultPageSettings.Landscape.ToString, 0)
            mParametry.Zapisz("drukpaczkaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            _podglad = True
            previewDialog.Document = _PDoc
            previewDialog.PrintPreviewControl.Zoom = 1.0
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            ' The preview opens non-modally as a child of _MDI, so this method returns at once and
            ' the pages are drawn by the preview through the _PDoc event handlers.
            previewDialog.MdiParent = _MDI
            With previewDialog
                ' Restores the geometry saved by previewDialog_Closed; a stored width of 200 or
                ' less or a height of 50 or less, such as a 0, gives way to 686 by 456.
                .Height = mParametry.CzyJest("heightdruk", 0)
                .Width = mParametry.CzyJest("widthdruk", 0)
                .Left = mParametry.CzyJest("leftdruk", 0)
                .Top = mParametry.CzyJest("topdruk", 0)
                If .Width <= 200 Then .Width = 686
                If .Height <= 50 Then .Height = 456

            End With
            ' Needed for previewDialog_KeyPress to receive Esc and Enter ahead of the preview's
            ' own controls.
            previewDialog.KeyPreview = True
            previewDialog.Show()
            previewDialog.Focus()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
            mParametry.Zapisz("drukpaczka", "", 0)
        End Try

    End Sub
    Private Sub btPaczka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPaczka.Click
        ' Parcel card: the same sequence as btPrzelew_Click, but with its own settings keys
        ' (drukppaczka and the margins ending in ppa), which btMulti_Click shares.
        typdruku = 1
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
            ' The printer name is read from drukppaczka, separate from the slip's drukpaczka, so
            ' each layout keeps its own printer.
            If mParametry.CzyJest("drukppaczka", 0) <> "" Then _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukppaczka", 0)
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukppaczkalandscape", 0)
            If mParametry.CzyJest("drukppaczkaPaperSize", 0) <> 0 Then
                For Each paper As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If paper.Kind = mParametry.CzyJest("drukppaczkaPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = paper
                        Exit For
                    End If
                Next
            End If


            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog


            pageSetup.Document = _PDoc
            Dim margin As New Margins
            margin.Left = mParametry.CzyJest("lewymarginppa", 0)
            margin.Right = mParametry.CzyJest("prawymarginppa", 0)
            margin.Top = mParametry.CzyJest("goramarginppa", 0)
            margin.Bottom = mParametry.CzyJest("dolmarginppa", 0)
            _PDoc.DefaultPageSettings.Margins = margin
            If mDanePodstawowe.WyborDrukarki = True Then
                Dim pd As New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim dr As DialogResult
                dr = pd.ShowDialog
                If dr = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If
            Dim result As DialogResult
            result = pageSetup.ShowDialog
            If result = DialogResult.Cancel Then Exit Sub
            ' Margins come back in hundredths of an inch; dividing by 3.94 turns them into about
            ' millimetres, which CLng rounds to whole numbers before the factor of 10 is applied.
            margin = _PDoc.DefaultPageSettings.Margins
            ' In landscape the four sides are stored rotated: Left under the bottom key, Right
            ' under top, Top under left and Bottom under right.
            If Not _PDoc.DefaultPageSettings.Landscape Then
                mParametry.Zapisz("lewymarginppa", CLng(margin.Left / 3.94) * 10, 0)
                mParametry.Zapisz("prawymarginppa", CLng(margin.Right / 3.94) * 10, 0)
                mParametry.Zapisz("goramarginppa", CLng(margin.Top / 3.94) * 10, 0)
                mParametry.Zapisz("dolmarginppa", CLng(margin.Bottom / 3.94) * 10, 0)
            Else
                mParametry.Zapisz("dolmarginppa", CLng(margin.Left / 3.94) * 10, 0)
                mParametry.Zapisz("goramarginppa", CLng(margin.Right / 3.94) * 10, 0)
                mParametry.Zapisz("lewymarginppa", CLng(margin.Top / 3.94) * 10, 0)
                mParametry.Zapisz("prawymarginppa", CLng(margin.Bottom / 3.94) * 10, 0)
            End If
            mParametry.Zapisz("drukppaczka", _PDoc.PrinterSettings.PrinterName, 0)
            mParametry.Zapisz("drukppaczkalandscape", _PDoc.DefaultPageSettings.Landscape.ToString, 0)
            mParametry.Zapisz("drukppaczkaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            _podglad = True
            previewDialog.Document = _PDoc
            previewDialog.PrintPreviewControl.Zoom = 1.0
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            previewDialog.MdiParent = _MDI
            With previewDialog
                .Height = mParametry.CzyJest("heightdruk", 0)
                .Width = mParametry.CzyJest("widthdruk", 0)
                .Left = mParametry.CzyJest("leftdruk", 0)
                .Top = mParametry.CzyJest("topdruk", 0)
                If .Width <= 200 Then .Width = 686
                If .Height <= 50 Then .Height = 456

            End With
            previewDialog.KeyPreview = True
            previewDialog.Show()
            previewDialog.Focus()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
            mParametry.Zapisz("drukppaczka", "", 0)
        End Try

    End Sub
    Friend Sub Prostokat(ByVal g As Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False, Optional ByVal _Brush As Brush = Nothing)
        ' Coordinates and sizes are multiplied by 3.9, about the hundredths of an inch in a
        ' millimetre, and rounded by CLng, so width 180 becomes 702. The fill is drawn before the
        ' outline so the border stays visible; filling needs a non-null _Brush.
        If _Wypelnij Then g.FillRectangle(_Brush, CLng(left * 3.9), CLng(top * 3.9), CLng(width * 3.9), CLng(height * 3.9))
        g.DrawRectangle(p, CLng(left * 3.9), CLng(top * 3.9), CLng(width * 3.9), CLng(height * 3.9))
    End Sub

    ''' <summary>
    ''' Top-left aligned text inside rect; text wider than the rectangle wraps, and whatever falls
    ''' outside it is clipped by DrawString.
    ''' </summary>
    Friend Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim s As New StringFormat
        s.Alignment = StringAlignment.Near
        s.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, s)
    End Sub

    ''' <summary>
    ''' Centres the text both horizontally and vertically in rect; used for the parcel card heading.
    ''' </summary>
    Friend Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim s As New StringFormat
        s.Alignment = StringAlignment.Center
        s.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, s)
    End Sub
    ''' <summary>
    ''' Draws from (x, y) to (x + szer, y + wys) on the same 3.9 scale through ee, so it only works
    ''' inside a PrintPage call; a 0 for one offset gives a horizontal or vertical line.
    ''' </summary>
    Private Sub Linia(ByVal _pen As Pen, ByVal x As Decimal, ByVal y As Decimal, Optional ByVal szer As Decimal = 0, Optional ByVal wys As Decimal = 0)
        ee.Graphics.DrawLine(_pen, CLng(x * 3.9), CLng(y * 3.9), CLng((x + szer) * 3.9), CLng((y + wys) * 3.9))
    End Sub
    Private Sub _PDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _PDoc.PrintPage
        ' Case 3 and any other value draw nothing, so the page stays empty and no further page
        ' follows.
        Select Case typdruku
            Case 1
                DrukujPaczke(e)
            Case 2
                DrukujPrzelew(e)
            Case 3
            Case Else
                e.HasMorePages = False
        End Select
    End Sub

    ''' <summary>
    ''' Parcel address card (typdruku 1): sender and recipient blocks, the cash-on-delivery amount
    ''' (the total of amount and fee) in figures and words with the sender's account and title, and
    ''' the priority mark. Coordinates are in the millimetre scale of Prostokat.
    ''' </summary>
    Private Sub DrukujPaczke(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' ee must be set before Pole runs, because Pole draws through it.
        ee = e
        _currentPage = _currentPage + 1
        Dim razem As Decimal
        ' A total that cannot be parsed prints as 0.00, and Slownie then yields just 00/100.
        Try
            razem = CDec(lblRazem.Text)
        Catch
            razem = 0
        End Try
        ' Layout on the 3.9 scale: heading at y 10, the two 88-wide address boxes side by side
        ' from y 20 with a 4-unit gap, then amount and words at 54, account at 66, title at 78 and
        ' the optional priority box at 90, all between x 10 and 190.
        Dim x As Decimal = 10
        Dim y As Decimal = 10

        centerText(ee.Graphics, "Adres dla paczki", _bigFont, _defaultBrush, New RectangleF(CSng(x * 3.9), CSng(y * 3.9), CSng(180 * 3.9), CSng(8 * 3.9)))
        y = y + 10
        Pole("Nadawca", txtNadawca.Text & vbLf & txtNadawca_ulica.Text & vbLf & txtNadawca_Kod.Text & " " & txtNadawca_Miasto.Text & vbLf & "tel. " & txtTelefon.Text, x, y, 88, 30)
        Pole("Adresat", txtAdresat.Text & vbLf & txtAdresat2.Text & vbLf & txtAdresat_ul.Text & vbLf & txtAdresat_kod.Text & " " & txtAdresat_miasto.Text & vbLf & "tel. " & txtAdresat_telefon.Text, x + 92, y, 88, 30)
        y = y + 34
        Pole("Kwota pobrania zł", Format(razem, "0.00"), x, y, 40, 10)
        Pole("słownie", Slownie(razem), x + 42, y, 138, 10)
        y = y + 12
        Pole("Nr rachunku", txtRachunek.Text, x, y, 180, 10)
        y = y + 12
        Pole("Tytułem", txtTytulem.Text, x, y, 180, 10)
        y = y + 12
        If cbPriorytet.Checked Then
            Pole("", "PRIORYTET", x, y, 40, 10)
        End If

        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Transfer slip (typdruku 2) for the parcel's amount: two copies on the sheet, the second 148
    ''' units (half an A4 page) lower. The sender receives the total of amount and fee on the
    ''' account given; the recipient is the payer.
    ''' </summary>
    Private Sub DrukujPrzelew(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ee = e
        _currentPage = _currentPage + 1
        Dim razem As Decimal
        Try
            razem = CDec(lblRazem.Text)
        Catch
            razem = 0
        End Try
        For Each przes As Decimal In New Decimal() {0, 148}
            Dim x As Decimal = 37
            Dim y As Decimal = 44 + przes
            ' Four 8-unit strokes form corner marks at the top left and top right of each copy, at
            ' x 35 and 176, just outside the field column from 37 to 173.
            Linia(_defaultPen, 35, 42 + przes, 8, 0)
            Linia(_defaultPen, 35, 42 + przes, 0, 8)
            Linia(_defaultPen, 176, 42 + przes, -8, 0)
            Linia(_defaultPen, 176, 42 + przes, 0, 8)
            ' The heading sits in the 2 units above the first field, level with the corner marks.
            LeftText(ee.Graphics, "Polecenie przelewu / wpłata gotówkowa", _smallFont, _defaultBrush, New RectangleF(CSng(x * 3.9), CSng((y - 2) * 3.9), CSng(136 * 3.9), CSng(2 * 3.9)))
            ' Fields are 7 units high on a 9-unit pitch, so a copy runs from y 44 to 105, or from
            ' 192 to 253 for the lower one.
            Pole("nazwa odbiorcy", txtNadawca.Text, x, y, 136, 7)
            y = y + 9
            Pole("adres odbiorcy", txtNadawca_ulica.Text & " " & txtNadawca_Kod.Text & " " & txtNadawca_Miasto.Text, x, y, 136, 7)
            y = y + 9
            Pole("nr rachunku odbiorcy", txtRachunek.Text, x, y, 136, 7)
            y = y + 9
            ' Currency and amount share one row: 20 units for PLN, a 2-unit gap, and 114 units for
            ' the amount, ending at the same x 173 as the other fields.
            Pole("waluta", "PLN", x, y, 20, 7)
            Pole("kwota", Format(razem, "0.00"), x + 22, y, 114, 7)
            y = y + 9
            Pole("kwota słownie", Slownie(razem), x, y, 136, 7)
            y = y + 9
            ' The recipient's name and address are printed on one line, separated by spaces, as
            ' the payer.
            Pole("nazwa zleceniodawcy", txtAdresat.Text & " " & txtAdresat_ul.Text & " " & txtAdresat_kod.Text & " " & txtAdresat_miasto.Text, x, y, 136, 7)
            y = y + 9
            Pole("tytułem", txtTytulem.Text, x, y, 136, 7)
        Next
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' One framed field: caption in small type at the top left, value below it.
    ''' </summary>
    Private Sub Pole(ByVal opis As String, ByVal wartosc As String, ByVal x As Decimal, ByVal y As Decimal, ByVal szer As Decimal, ByVal wys As Decimal)
        ' The box is filled white before its text is drawn. The caption takes the top 2.5 units
        ' and the value the rest, inset by 1 unit; for a 7-high box that leaves 4.5 units, or
        ' 17.55 page units, for the value.
        Prostokat(ee.Graphics, _defaultPen, x, y, szer, wys, True, Brushes.White)
        LeftText(ee.Graphics, opis, _smallFont, _defaultBrush, New RectangleF(CSng((x + 0.5) * 3.9), CSng((y + 0.2) * 3.9), CSng((szer - 1) * 3.9), CSng(2.5 * 3.9)))
        LeftText(ee.Graphics, wartosc, _Font, _defaultBrush, New RectangleF(CSng((x + 1) * 3.9), CSng((y + 2.5) * 3.9), CSng((szer - 2) * 3.9), CSng((wys - 2.5) * 3.9)))
    End Sub

    ''' <summary>
    ''' Spells the whole-złoty part in Polish words and appends the grosze as digits over 100; the
    ''' sign is dropped. Each digit's words go into their own wynik slot, every word ends in a
    ''' space, and the slots are joined from 10 down to 1. Integer parts below 100000000 are
    ''' covered. Example: 1234.56 gives "jeden tysiąc dwieście trzydzieści cztery złote 56/100".
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal) As String
        Dim negative As Boolean = False
        If r < 0 Then
            negative = True
            r = -r
        End If


        Dim a As Long
        Dim wynik(10), grosze(10), groszenastki(10), dziesiatki(10) As String
        Dim jednosci(10), nastki(10), setki(10), tysiace(10), miliony(10) As String
        For a = 1 To 10
            wynik(a) = ""
        Next a

        grosze(0) = "" : grosze(1) = "jeden grosz" : grosze(2) = "dwa grosze" : grosze(3) = "trzy grosze" : grosze(4) = "cztery grosze" : grosze(5) = "pięć groszy"
        grosze(6) = "sześć groszy" : grosze(7) = "siedem groszy" : grosze(8) = "osiem groszy" : grosze(9) = "dziewięć groszy"
        groszenastki(0) = "dziesięć groszy" : groszenastki(1) = "jedenaście groszy" : groszenastki(2) = "dwanaście groszy" : groszenastki(3) = "trzynaście groszy"
        groszenastki(4) = "czternaście groszy" : groszenastki(5) = "piętnaście groszy" : groszenastki(6) = "szesnaście groszy" : groszenastki(7) = "siedemnaście groszy"
        groszenastki(8) = "osiemnaście groszy" : groszenastki(9) = "dziewiętnaście groszy"
        dziesiatki(0) = "" : dziesiatki(1) = "" : dziesiatki(2) = "dwadzieścia " : dziesiatki(3) = "trzydzieści " : dziesiatki(4) = "czterdzieści " : dziesiatki(5) = "pięćdziesiąt "
        dziesiatki(6) = "sześćdziesiąt " : dziesiatki(7) = "siedemdziesiąt " : dziesiatki(8) = "osiemdziesiąt " : dziesiatki(9) = "dziewięćdziesiąt "
        jednosci(0) = "" : jednosci(1) = "jeden złoty " : jednosci(2) = "dwa złote " : jednosci(3) = "trzy złote "
        jednosci(4) = "cztery złote " : jednosci(5) = "pięć złotych " : jednosci(6) = "sześć złotych "
        jednosci(7) = "siedem złotych " : jednosci(8) = "osiem złotych " : jednosci(9) = "dziewięć złotych "
        nastki(0) = "dziesięć " : nastki(1) = "jedenaście " : nastki(2) = "dwanaście " : nastki(3) = "trzynaście "
        nastki(4) = "czternaście " : nastki(5) = "piętnaście " : nastki(6) = "szesnaście "
        nastki(7) = "siedemnaście " : nastki(8) = "osiemnaście " : nastki(9) = "dziewiętnaście "
        setki(0) = "" : setki(1) = "sto " : setki(2) = "dwieście " : setki(3) = "trzysta " : setki(4) = "czterysta " : setki(5) = "pięćset "
        setki(6) = "sześćset " : setki(7) = "siedemset " : setki(8) = "osiemset " : setki(9) = "dziewięćset "
        tysiace(0) = "" : tysiace(1) = "jeden tysiąc " : tysiace(2) = "dwa tysiące " : tysiace(3) = "trzy tysiące "
        tysiace(4) = "cztery tysiące " : tysiace(5) = "pięć tysięcy " : tysiace(6) = "sześć tysięcy "
        tysiace(7) = "siedem tysięcy " : tysiace(8) = "osiem tysięcy " : tysiace(9) = "dziewięć tysięcy "
        miliony(0) = "" : miliony(1) = "jeden milion " : miliony(2) = "dwa miliony " : miliony(3) = "trzy miliony " : miliony(4) = "cztery miliony "
        miliony(5) = "pięć milionów " : miliony(6) = "sześć milionów " : miliony(7) = "siedem milionów "
        miliony(8) = "osiem milionów " : miliony(9) = "dziewięć milionów "

        Dim mult, e, f, g, h, s, u, v, U1, u2, dziesiatkiMilionow As Long
        Dim tmp As Object, tmp13 As Decimal
        ' Adding 100000000 fixes the integer part at nine digits, so every digit sits at a fixed
        ' position. The extra 0.0001 keeps two decimal digits in the text even for whole amounts,
        ' and Str puts a space in front; for 1234.56 the first 13 characters are " 100001234.56".
        tmp = Str(r + 100000000.0001)


        tmp = Mid(tmp, 1, 13)

        ' The integer division first rounds the value to a whole number, here 100001235, and the
        ' offset is then removed. mult is the length of that number's text, leading space
        ' included, plus 3, which is the count of integer digits plus 4; for 1234.56 it is 8.
        tmp13 = Val(tmp) \ 1 - (100000000)
        mult = (Len(Str(tmp13))) + 3


        ' Digit positions in tmp: 13 and 12 are the grosze, 10 the units, 9 tens, 8 hundreds, 7
        ' thousands, 6 tens of thousands, 5 hundreds of thousands, 4 millions and 3 tens of
        ' millions; position 11 is the decimal point and 2 the leading 1 of the offset.
        s = (CLng(Mid(tmp, 13, 1)))
        e = (CLng(Mid(tmp, 12, 1)))

        f = (CLng(Mid(tmp, 10, 1)))

        g = (CLng(Mid(tmp, 9, 1)))

        h = (CLng(Mid(tmp, 8, 1)))
        u = (CLng(Mid(tmp, 7, 1)))
        v = (CLng(Mid(tmp, 6, 1)))
        U1 = (CLng(Mid(tmp, 5, 1)))
        u2 = (CLng(Mid(tmp, 4, 1)))
        dziesiatkiMilionow = (CLng(Mid(tmp, 3, 1)))

        s = Val(s) : wynik(1) = grosze(s)

        e = Val(e)
        If e = 1 Then
            wynik(1) = groszenastki(s)
        Else
            wynik(2) = dziesiatki(e)
        End If

        If s = 0 AndAlso e > 1 Then wynik(2) = dziesiatki(e) & "groszy"
        ' Whatever grosze words were built above are replaced here, so the result always ends in
        ' the two grosze digits over 100, such as 56/100, or 00/100 for a whole amount.
        wynik(1) = "" : wynik(2) = e & s & "/100"
        ' Units of złoty; this slot carries the złoty, złote or złotych ending, or wynik(4) does
        ' when the units digit is 0.
        f = Val(f) : wynik(3) = jednosci(f)

        ' Drops the six characters "złoty " of a whole amount above 1, so that 21 reads
        ' "dwadzieścia jeden złotych".
        If f = 1 And Int(r) > 1 Then wynik(3) = Mid(wynik(3), 1, (Len(wynik(3)) - 6)) & "złotych "
        ' The mult checks stop once all integer digits are used: 5 means one digit, 6 two, 7 three
        ' and so on up to 11 for seven digits; eight digits run to the end.
        If mult = 5 Then GoTo NoHundereds
        g = Val(g)
        ' A tens digit of 1 forms a teen that replaces the units words, so 15 gives "piętnaście
        ' złotych "; otherwise the tens word goes into wynik(4).
        If g = 1 Then
            wynik(3) = nastki(f) & "złotych "
        Else
            wynik(4) = dziesiatki(g)
        End If
        ' With a units digit of 0 the ending moves to the tens slot: 40 gives "czterdzieści
        ' złotych ".
        If f = 0 AndAlso g > 1 Then wynik(4) = dziesiatki(g) & "złotych "
        If mult = 6 Then GoTo EndThingy
        h = Val(h)
        ' Units and tens both 0 leave only "złotych " in wynik(4), so 300 reads "trzysta złotych "
        ' and 5000 "pięć tysięcy złotych ".
        If f = 0 And g = 0 Then wynik(4) = "złotych "
        wynik(5) = setki(h)
        If mult = 7 Then GoTo EndThingy
        u = Val(u)
        wynik(6) = tysiace(u)
        ' Drops the seven characters "tysiąc " after a tens or hundreds of thousands digit, so that
        ' 21000 reads "dwadzieścia jeden tysięcy".
        If u = 1 And Val(U1 & v) > 0 Then wynik(6) = Mid(wynik(6), 1, (Len(wynik(6)) - 7)) & "tysięcy "
        If mult = 8 Then GoTo EndThingy
        v = Val(v)
        ' Thousands follow the złoty pattern: a tens-of-thousands digit of 1 forms one teen word
        ' with "tysięcy ", so 13000 gives "trzynaście tysięcy ", and with no thousands digit the
        ' tens word takes the ending itself.
        If v = 1 Then
            wynik(6) = nastki(u) & "tysięcy "
        Else
            wynik(7) = dziesiatki(v)
        End If

        If u = 0 AndAlso v > 1 Then wynik(7) = dziesiatki(v) & "tysięcy "
        If mult = 9 Then GoTo EndThingy
        U1 = Val(U1)
        ' Hundreds of thousands with zero thousands and zero tens of thousands need "tysięcy " on
        ' its own, so 300000 reads "trzysta tysięcy ".
        If v = 0 And u = 0 And U1 <> 0 Then wynik(7) = "tysięcy "
        wynik(8) = setki(U1)
        If mult = 10 Then GoTo EndThingy
        u2 = Val(u2)
        ' Millions use the same scheme: a tens-of-millions digit of 1 forms a teen with "milionów
        ' ", and when the millions digit is 0 the tens word carries "milionów ".
        wynik(9) = miliony(u2)
        If mult = 11 Then GoTo EndThingy
        dziesiatkiMilionow = Val(dziesiatkiMilionow)
        If dziesiatkiMilionow = 1 Then
            wynik(9) = nastki(u2) & "milionów "
        Else
            wynik(10) = dziesiatki(dziesiatkiMilionow)
        End If
        If u2 = 0 Then wynik(10) = dziesiatki(dziesiatkiMilionow) & "milionów "
' Both labels mark the same point, so every early exit goes straight to joining the slots.
EndThingy:
NoHundereds:
        Return wynik(10) & wynik(9) & wynik(8) & wynik(7) & wynik(6) & wynik(5) & wynik(4) & wynik(3) & wynik(2) & wynik(1)
    End Function

    Friend Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        ' Releases the fonts created in _PDoc_BeginPrint; each preview render and each print
        ' starts with BeginPrint and ends with EndPrint, so every run gets new fonts.
        _bigFont.Dispose()
        _Font.Dispose()
        _smallFont.Dispose()
    End Sub

    Private Sub _PDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint
        _currentPage = 0
        Try
            ' GraphicsUnit.World sizes the fonts in the Graphics' own units, so they follow the
            ' page scale rather than points; if creating the Arial font throws, the fallback name
            ' is tried instead.
            _bigFont = New Font("Arial", 16, GraphicsUnit.World)
        Catch
            _bigFont = New Font("New Currier", 16, GraphicsUnit.World)
        End Try
        Try
            _Font = New Font("Arial", 14, GraphicsUnit.World)
        Catch
            _Font = New Font("New Currier", 16, GraphicsUnit.World)
        End Try
        Try
            _smallFont = New Font("Arial", 6, GraphicsUnit.World)
        Catch
            _smallFont = New Font("New Currier", 6, GraphicsUnit.World)
        End Try
    End Sub
    Private Sub txtKwota_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKwota.KeyPress

        ' And binds tighter than Or, so digits, the Przecinek separator and Backspace (8) pass; a
        ' second separator is blocked while the text already holds one.
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then
            If InStr(txtKwota.Text, Przecinek) And e.KeyChar = Przecinek Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtOplata.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Recomputes lblRazem, the total that every layout prints, after each key; if either field
    ''' does not parse, for instance when it is empty, the total shows 0.00 even when the other
    ''' field holds a number.
    ''' </summary>
    Private Sub txtKwota_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKwota.KeyUp
        Dim k As Decimal, O As Decimal
        Try
            k = CDec(txtKwota.Text)
            O = CDec(txtOplata.Text)
            lblRazem.Text = Format(k + O, "0.00")
        Catch
            lblRazem.Text = Format(0, "0.00")
        End Try

    End Sub

    Private Sub txtOplata_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOplata.KeyUp
        Dim k, os As Decimal
        Try
            k = CDec(txtKwota.Text)
            os = CDec(txtOplata.Text)
            lblRazem.Text = Format(k + os, "0.00")
        Catch
            lblRazem.Text = Format(0, "0.00")
        End Try

    End Sub

    ''' <summary>
    ''' Same filter as txtKwota_KeyPress; here Enter moves on to the transfer slip button.
    ''' </summary>
    Private Sub txtOplata_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOplata.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then
            If InStr(txtOplata.Text, Przecinek) And e.KeyChar = Przecinek Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btPrzelew.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter walks the fields in order: sender name, street, postcode, town, account, phone,
    ''' amount, fee, then the transfer button; the recipient side runs name, street, postcode, town,
    ''' phone, title and the same button.
    ''' </summary>
    Private Sub txtOdbiorca_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNadawca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNadawca_ulica.Focus()
        End If
    End Sub

    Private Sub txtUlO_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNadawca_ulica.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNadawca_Kod.Focus()
        End If
    End Sub

    Private Sub txtKodPocztowyO_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNadawca_Kod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNadawca_Miasto.Focus()
        End If
    End Sub

    Private Sub txtMiastoO_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNadawca_Miasto.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtRachunek.Focus()
        End If
    End Sub

    Private Sub txtNrOdbiorca_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRachunek.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtTelefon.Focus()
        End If
    End Sub

    Private Sub txtZleceniodawca_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdresat.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtAdresat_ul.Focus()
        End If
    End Sub

    Private Sub txtUlZ_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdresat_ul.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtAdresat_kod.Focus()
        End If
    End Sub

    Private Sub txtKodPocztowyZ_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdresat_kod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtAdresat_miasto.Focus()
        End If
    End Sub

    Private Sub txtMiastoZ_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdresat_miasto.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtAdresat_telefon.Focus()
        End If
    End Sub

    Private Sub txtTytulem_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTytulem.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btPrzelew.Focus()
        End If
    End Sub
    ''' <summary>
    ''' On leaving, the fee is rewritten with two decimals, an entry that does not parse becoming
    ''' 0.00, and the total is recomputed from both fields.
    ''' </summary>
    Private Sub txtOplata_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOplata.Leave
        Dim k As Decimal, O As Decimal
        Try
            O = CDec(txtOplata.Text)
        Catch
            O = 0
        End Try
        txtOplata.Text = Format(O, "0.00")
        Try
            k = CDec(txtKwota.Text)
            O = CDec(txtOplata.Text)
            lblRazem.Text = Format(k + O, "0.00")
        Catch
            lblRazem.Text = Format(0, "0.00")
        End Try
    End Sub

    ''' <summary>
    ''' Same as txtOplata_Leave for the amount: 5 is rewritten with two decimals, and text that is
    ''' not a number becomes 0.00.
    ''' </summary>
    Private Sub txtKwota_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKwota.Leave
        Dim k As Decimal, O As Decimal
        Try
            k = CDec(txtKwota.Text)
        Catch
            k = 0
        End Try
        txtKwota.Text = Format(k, "0.00")
        Try
            k = CDec(txtKwota.Text)
            O = CDec(txtOplata.Text)
            lblRazem.Text = Format(k + O, "0.00")
        Catch
            lblRazem.Text = Format(0, "0.00")
        End Try
    End Sub

    ''' <summary>
    ''' Geometry is stored only in the normal window state, so a maximised or minimised preview does
    ''' not overwrite the size the print buttons restore.
    ''' </summary>
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mParametry.Zapisz("heightdruk", .Height, 0)
                mParametry.Zapisz("widthdruk", .Width, 0)
                mParametry.Zapisz("leftdruk", .Left, 0)
                mParametry.Zapisz("topdruk", .Top, 0)
            End With
        End If
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview; Enter sends the same document to the printer, which runs
        ' BeginPrint, PrintPage and EndPrint again with the current typdruku.
        If e.KeyChar = Chr(27) Then previewDialog.Close()
        If e.KeyChar = Chr(13) Then _PDoc.Print()
    End Sub

    ''' <summary>
    ''' Esc closes the form from any control, because the constructor sets KeyPreview.
    ''' </summary>
    Private Sub wydrukPrzelewunaPaczke_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Runs both when rbkontrahent becomes checked and when it becomes unchecked. The phone always
    ''' comes from the cache; the address comes from the main set when rbkontrahent is checked and
    ''' from the alternative set otherwise, which is the only place in this code that fills
    ''' txtAdresat2.
    ''' </summary>
    Private Sub rbkontrahent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbkontrahent.CheckedChanged
        txtAdresat_telefon.Text = mTel_Adresat
        If rbkontrahent.Checked Then
            txtAdresat.Text = mAdresat
            txtAdresat_ul.Text = mUlica
            txtAdresat_kod.Text = mKodPocztowy
            txtAdresat_miasto.Text = mMiejscowosc

        Else
            txtAdresat.Text = mAdresatOd
            txtAdresat2.Text = mAdresat2Od
            txtAdresat_ul.Text = mUlicaOd
            txtAdresat_kod.Text = mKodPocztowyOd
            txtAdresat_miasto.Text = mMiejscowoscOd

        End If
    End Sub

    Private Sub txtTel_adresat_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdresat_telefon.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtTytulem.Focus()
        End If
    End Sub

    Private Sub txtTel_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTelefon.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtKwota.Focus()
        End If
    End Sub

    Private Sub wydrukPrzelewunaPaczke_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Uses the parcel settings keys and dialogs as btPaczka_Click does, but no preview is shown:
    ''' _PDoc only carries the dialogs' choices of margins, printer, orientation and paper to
    ''' wydrukMultiPaczka.Podglad.
    ''' </summary>
    Private Sub btMulti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMulti.Click
        typdruku = 1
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
            If mParametry.CzyJest("drukppaczka", 0) <> "" Then _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukppaczka", 0)
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukppaczkalandscape", 0)
            If mParametry.CzyJest("drukppaczkaPaperSize", 0) <> 0 Then
                For Each paper As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If paper.Kind = mParametry.CzyJest("drukppaczkaPaperSize", 0) Then
                        _PDoc.DefaultPageSettings.PaperSize = paper
                        Exit For
                    End If
                Next
            End If


            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog


            pageSetup.Document = _PDoc
            Dim margin As New Margins
            margin.Left = mParametry.CzyJest("lewymarginppa", 0)
            margin.Right = mParametry.CzyJest("prawymarginppa", 0)
            margin.Top = mParametry.CzyJest("goramarginppa", 0)
            margin.Bottom = mParametry.CzyJest("dolmarginppa", 0)
            _PDoc.DefaultPageSettings.Margins = margin
            If mDanePodstawowe.WyborDrukarki = True Then
                Dim pd As New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim dr As DialogResult
                dr = pd.ShowDialog
                If dr = DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If
            Dim result As DialogResult
            result = pageSetup.ShowDialog
            If result = DialogResult.Cancel Then Exit Sub
            margin = _PDoc.DefaultPageSettings.Margins
            If Not _PDoc.DefaultPageSettings.Landscape Then
                mParametry.Zapisz("lewymarginppa", CLng(margin.Left / 3.94) * 10, 0)
                mParametry.Zapisz("prawymarginppa", CLng(margin.Right / 3.94) * 10, 0)
                mParametry.Zapisz("goramarginppa", CLng(margin.Top / 3.94) * 10, 0)
                mParametry.Zapisz("dolmarginppa", CLng(margin.Bottom / 3.94) * 10, 0)
            Else
                mParametry.Zapisz("dolmarginppa", CLng(margin.Left / 3.94) * 10, 0)
                mParametry.Zapisz("goramarginppa", CLng(margin.Right / 3.94) * 10, 0)
                mParametry.Zapisz("lewymarginppa", CLng(margin.Top / 3.94) * 10, 0)
                mParametry.Zapisz("prawymarginppa", CLng(margin.Bottom / 3.94) * 10, 0)
            End If
            mParametry.Zapisz("drukppaczka", _PDoc.PrinterSettings.PrinterName, 0)
            mParametry.Zapisz("drukppaczkalandscape", _PDoc.DefaultPageSettings.Landscape.ToString, 0)
            mParametry.Zapisz("drukppaczkaPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, 0)
            _podglad = True
            Dim daneMulti As New DaneMultiPaczka
            ' lblRazem.Text is converted to a number for this comparison; only a positive total
            ' passes the amount and the account on, so a parcel without payment carries neither.
            If lblRazem.Text > 0 Then
                daneMulti.Razem = lblRazem.Text
                daneMulti.Konto = txtRachunek.Text
            Else
                daneMulti.Razem = ""
                daneMulti.Konto = ""
            End If
            daneMulti.Nadawca = txtNadawca.Text
            daneMulti.Nadawca_Miasto = txtNadawca_Miasto.Text
            daneMulti.Nadawca_ulica = txtNadawca_ulica.Text
            daneMulti.Nadawca_kod = txtNadawca_Kod.Text
            daneMulti.Adresat = txtAdresat.Text
            daneMulti.Adresat2 = txtAdresat2.Text
            daneMulti.Adres = txtAdresat_ul.Text
            daneMulti.Kod = txtAdresat_kod.Text
            daneMulti.Miasto = txtAdresat_miasto.Text
            daneMulti.Tytulem = txtTytulem.Text
            ' The sender's phone from txtTelefon goes into Tel, and the recipient's phone into
            ' Tel_Adresat.
            daneMulti.Tel = txtTelefon.Text
            daneMulti.Tel_Adresat = txtAdresat_telefon.Text
            ' X_Piorytet gets "x" only when priority is checked; otherwise it is not assigned
            ' here.
            If cbPriorytet.Checked Then
                daneMulti.X_Piorytet = "x"
            End If
            ' The new window gets Glo as its MDI parent and receives the page settings confirmed
            ' above.
            Dim wydruk As New wydrukMultiPaczka(mBaza, Glo, daneMulti)
            wydruk.MdiParent = Glo
            wydruk.Podglad(margin, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            wydruk.Show()
        Catch ex As Exception
            MsgBox(ex.Message.ToString)
            mParametry.Zapisz("drukppaczka", "", 0)
        End Try

    End Sub


End Class
