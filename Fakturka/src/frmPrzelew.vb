' Edits a single bank transfer or cash-deposit slip and prints it. The fields are filled either
' from a stored record through the ID setter or by typing and by the recipient and company
' pickers, and Enter moves through them in a fixed order. Print and preview share one setup flow:
' dispose the previous print objects, build a new PrintDocument from per-user settings for
' printer, orientation, paper and margins, let the user confirm these in dialogs, then store the
' chosen values back. The preview draws the current form contents through PrintPage, Karta and
' Pole, which all reach the page through the shared ee field. The print button instead saves the
' record first and hands the settings to a separate print form.
Imports System.Drawing.Printing

Public Class frmPrzelew
    Private mBaza As cBaza
    Private m_Id As Long
    Private mZapisane As Boolean
    ''' <summary>
    ''' Record object that carries the slip between this form and the database: the ID setter loads
    ''' it, and btDrukuj fills it from the controls before updating or inserting.
    ''' </summary>
    Private mPrzelew As cPrzelew
#Region "Drukowanie"
    Friend leftMargin As Decimal = Nothing
    Friend rightMargin As Decimal = Nothing
    Friend topMargin As Decimal = Nothing
    Friend bottomMargin As Decimal = Nothing
    Friend pageHeight As Decimal = Nothing
    Friend pageWidth As Decimal = Nothing
    ''' <summary>
    ''' Arguments of the page being drawn, stored by _PDoc_PrintPage so that Linia, Pole and Karta
    ''' can draw without a Graphics parameter; they are valid only during a PrintPage call.
    ''' </summary>
    Friend ee As PrintPageEventArgs
    Friend _defaultBrush As Brush = Brushes.Black
    Friend _tabelkaBrush As Brush = Brushes.LightGray
    ''' <summary>
    ''' Width 0.5 in page units; Pole uses it to outline every field box.
    ''' </summary>
    Friend _defaultPen As New Pen(Brushes.Black, 0.5)

    ''' <summary>
    ''' The three fonts are Nothing until BeginPrint creates them and are disposed again in
    ''' EndPrint, so drawing code may use them only inside one print or preview pass.
    ''' </summary>
    Friend _bigFont As Font
    Friend _Font As Font
    Friend _smallFont As Font

    Friend bodyFontHeight As Decimal
    Friend linesPerPage As Long
    ''' <summary>
    ''' Declared WithEvents, so the Handles clauses for BeginPrint and EndPrint follow every new
    ''' PrintDocument assigned here, while PrintPage has to be attached with AddHandler each time.
    ''' </summary>
    Friend WithEvents _PDoc As PrintDocument
    Private pageSetup As PageSetupDialog
    ''' <summary>
    ''' Set to True only when a preview is opened.
    ''' </summary>
    Friend _podglad As Boolean
    Friend headerHeight As Decimal
    Friend footerHeight As Decimal
    Friend ReportheaderR As RectangleF
    Friend bodyR As RectangleF
    Friend ReportFooterR As RectangleF
    Friend currentY As Decimal
    Friend _currentPage As Long = 0
    Friend currentLine As Long
    Private Glo As Object
    ''' <summary>
    ''' WithEvents, so its Closed and KeyPress handlers stay attached to each new dialog that
    ''' btPodglad creates.
    ''' </summary>
    Friend WithEvents previewDialog As PrintPreviewDialog
    Private pd As PrintDialog
#End Region
    ''' <summary>
    ''' gl is kept in Glo and later passed on as the database-free second argument of child forms
    ''' and as the MDI parent of the print form.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)

        mBaza = baza
        Glo = gl
        mPrzelew = New cPrzelew(mBaza, 1)
        InitializeComponent()

        ' The amount starts as "0", so reading Kwota before any input still parses.
        txtKwota.Text = 0
        cbRodzaj.SelectedIndex = 0
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Filled only when btDrukuj inserts a new record; for an edited record it keeps its default of
    ''' 0.
    ''' </summary>
    ReadOnly Property Id_insert As Object
        Get
            Return mId_insert
        End Get
    End Property
    Private mId_insert As Long
    ''' <summary>
    ''' btDrukuj sets this to True and btAnuluj sets it to False, so the caller can tell after
    ''' closing whether the slip was saved.
    ''' </summary>
    Property Zapisane As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal value As Boolean)
            mZapisane = value
        End Set
    End Property
    ReadOnly Property Data As String
        Get
            Return txtData.Text
        End Get
    End Property
    ''' <summary>
    ''' CDec throws on text that is not a number in the current culture, including an empty box.
    ''' </summary>
    ReadOnly Property Kwota As Decimal
        Get
            Return CDec(txtKwota.Text)
        End Get
    End Property

    ReadOnly Property Odbiorca As String
        Get
            Return txtOdbiorca.Text
        End Get
    End Property
    ReadOnly Property Rachunek As String
        Get
            Return txtNrOdbiorca.Text
        End Get
    End Property
    ReadOnly Property Rodzaj As String
        Get
            Return cbRodzaj.Text
        End Get

    End Property
    ReadOnly Property Tytulem As String
        Get
            Return txtTytulem.Text
        End Get

    End Property
    ''' <summary>
    ''' For a Long, Nothing compares as 0, so assigning 0 clears the form and any other value loads
    ''' that record. If this is set before the form loads, frmPrzelew_Load keeps the loaded date
    ''' instead of putting in today's.
    ''' </summary>
    Property ID() As Long
        Get
            Return (m_Id)
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
            If Value <> Nothing Then
                mPrzelew.Id = Value

                ' The record is read first so that every following control assignment sees the
                ' loaded values; assigning cbRodzaj.SelectedIndex also fires
                ' cbRodzaj_SelectedIndexChanged and updates the payer account box.
                mPrzelew.CzyJest(Value)
                txtOdbiorca.Text = mPrzelew.Nazwa
                txtData.Text = mPrzelew.Data
                txtKwota.Text = mPrzelew.Kwota
                txtNrOdbiorca.Text = mPrzelew.Rachunek
                cbRodzaj.SelectedIndex = mPrzelew.Przelew
                txtZleceniodawca.Text = mPrzelew.Zleceniodawca
                txtNrZleceniodawca.Text = mPrzelew.RachunekZleceniodawcy
                txtTytulem.Text = mPrzelew.Tytulem
            Else
                txtOdbiorca.Text = ""
                txtData.Text = ""
                txtKwota.Text = 0
                txtNrOdbiorca.Text = ""
                cbRodzaj.SelectedIndex = 0
                txtZleceniodawca.Text = ""
                txtNrZleceniodawca.Text = ""
                txtTytulem.Text = ""
            End If
        End Set
    End Property

#Region "Drukowanie"
    ''' <summary>
    ''' Takes layout units and scales them by 3.9 into page units, rounding each to a whole number;
    ''' for example left 37 gives 144.3, which becomes 144. The fill is drawn before the outline so
    ''' the border stays on top.
    ''' </summary>
    Friend Sub Prostokat(ByVal g As Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False, Optional ByVal _Brush As Brush = Nothing)
        If _Wypelnij Then
            g.FillRectangle(_Brush, CSng(CLng(left * 3.9)), CSng(CLng(top * 3.9)), CSng(CLng(width * 3.9)), CSng(CLng(height * 3.9)))
        End If
        g.DrawRectangle(p, CSng(CLng(left * 3.9)), CSng(CLng(top * 3.9)), CSng(CLng(width * 3.9)), CSng(CLng(height * 3.9)))
    End Sub
    ''' <summary>
    ''' Runs after every print or preview pass and releases the fonts that BeginPrint created for
    ''' that pass.
    ''' </summary>
    Friend Sub _PDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint
        _bigFont.Dispose()
        _Font.Dispose()
        _smallFont.Dispose()
    End Sub
    ''' <summary>
    ''' Resets the page counter and creates the fonts anew for each pass; if constructing an Arial
    ''' font throws, the second family name is tried without a further guard. Sizes are in world
    ''' units, which match the page units used by the drawing helpers.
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
    Friend Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal
        getCurrentY = CLng(topMargin + currentLine * fontHeight)
    End Function
    ''' <summary>
    ''' Centres t both ways inside rect; DrawString wraps and clips the text to the rectangle.
    ''' </summary>
    Friend Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim format As New StringFormat()
        format.Alignment = StringAlignment.Center
        format.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, format)
    End Sub
    ''' <summary>
    ''' Right-aligns t at the top of rect; Karta puts it in the same rectangle as a left-aligned
    ''' heading so both share one line.
    ''' </summary>
    Friend Sub RightText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)

        Dim format As New StringFormat()
        format.Alignment = StringAlignment.Far
        format.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, format)
    End Sub
    Friend Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        Dim format As New StringFormat()
        format.Alignment = StringAlignment.Near
        format.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, format)
    End Sub
    ''' <summary>
    ''' Draws from (x, y) to (x + szer, y + wys) in layout units, scaled like Prostokat. For example
    ''' (35, 42, 8, 0) becomes a horizontal line from 136 to 168 at height 164, since CLng rounds
    ''' 136.5 to the even 136. It uses ee, so it works only inside PrintPage.
    ''' </summary>
    Private Sub Linia(ByVal _pen As Pen, ByVal x As Decimal, ByVal y As Decimal, Optional ByVal szer As Decimal = 0, Optional ByVal wys As Decimal = 0)
        ee.Graphics.DrawLine(_pen, CSng(CLng(x * 3.9)), CSng(CLng(y * 3.9)), CSng(CLng((x + szer) * 3.9)), CSng(CLng((y + wys) * 3.9)))
    End Sub
#End Region
    ''' <summary>
    ''' Attached by AddHandler to each new document. One sheet with two copies of the slip, the
    ''' second 148 layout units (half an A4 page) below the first: the bank's part on top and the
    ''' payer's part below.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' Must come first, because Karta and the helpers it calls draw through ee.
        ee = e
        _currentPage = _currentPage + 1
        Karta(0, "odcinek dla banku")
        Karta(148, "odcinek dla zleceniodawcy")
        ' The whole output is one page, so the document never asks for a second.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Draws one slip shifted down by przes layout units, in the 3.9 scale of Prostokat and Linia:
    ''' one framed, captioned row per field of the form, then the date and signature boxes.
    ''' </summary>
    Private Sub Karta(ByVal przes As Decimal, ByVal odcinek As String)
        Dim _tabelkaPen As New Pen(Brushes.Black, 1)
        ' Layout of a slip: left edge 37, width 136 and row height 7, with a gap of 2, so each row
        ' starts 9 units below the previous one. On the upper slip the rows start at 44, 53, 62,
        ' 71, 80 and 89, and the date and signature boxes at 98 reach down to 112, above the
        ' bottom corner marks at 120.
        Dim tx As Decimal = 37
        Dim ty As Decimal = 44 + przes
        Dim szer As Decimal = 136
        Dim wys As Decimal = 7
        Dim _r As RectangleF

        ' Corner marks of the slip.
        Linia(_tabelkaPen, 35, 42 + przes, 8, 0)
        Linia(_tabelkaPen, 35, 42 + przes, 0, 8)
        Linia(_tabelkaPen, 176, 42 + przes, -8, 0)
        Linia(_tabelkaPen, 176, 42 + przes, 0, 8)
        Linia(_tabelkaPen, 35, 120 + przes, 8, 0)
        Linia(_tabelkaPen, 35, 120 + przes, 0, -8)

        ' Form name and part, on the right edge.
        _r = New RectangleF(CSng(tx * 3.9), CSng((ty - 2) * 3.9), CSng(szer * 3.9), CSng(2 * 3.9))
        ' Index 1 prints the cash-deposit heading; any other index prints the transfer heading.
        If cbRodzaj.SelectedIndex = 1 Then
            LeftText(ee.Graphics, "Wpłata gotówkowa", _smallFont, _defaultBrush, _r)
        Else
            LeftText(ee.Graphics, "Polecenie przelewu", _smallFont, _defaultBrush, _r)
        End If
        RightText(ee.Graphics, odcinek, _smallFont, _defaultBrush, _r)

        Pole("nazwa odbiorcy", txtOdbiorca.Text, tx, ty, szer, wys)
        ty = ty + wys + 2
        Pole("nr rachunku odbiorcy", txtNrOdbiorca.Text, tx, ty, szer, wys)
        ty = ty + wys + 2
        ' The currency box spans 37 to 57 and the amount box starts at 59 with width 114, so both
        ' end at 173, the same right edge as the full-width rows.
        Pole("waluta", "PLN", tx, ty, 20, wys)
        Pole("kwota", txtKwota.Text, tx + 22, ty, szer - 22, wys)
        ty = ty + wys + 2
        Pole("nr rachunku zleceniodawcy", txtNrZleceniodawca.Text, tx, ty, szer, wys)
        ty = ty + wys + 2
        Pole("nazwa zleceniodawcy", txtZleceniodawca.Text, tx, ty, szer, wys)
        ty = ty + wys + 2
        Pole("tytułem", txtTytulem.Text, tx, ty, szer, wys)
        ty = ty + wys + 2
        ' The last row is twice as tall. Date 37 to 77, signature 79 to 129 and stamp 131 to 173
        ' keep the 2-unit gaps and end on the common right edge.
        Pole("data", txtData.Text, tx, ty, 40, wys * 2)
        Pole("podpis zleceniodawcy", "", tx + 42, ty, 50, wys * 2)
        Pole("stempel banku", "", tx + 94, ty, szer - 94, wys * 2)
    End Sub

    ''' <summary>
    ''' One field of the slip: a white box with its caption in small type at the top left and the
    ''' value below it.
    ''' </summary>
    Private Sub Pole(ByVal opis As String, ByVal wartosc As String, ByVal x As Decimal, ByVal y As Decimal, ByVal szer As Decimal, ByVal wys As Decimal)
        ' The white fill hides anything drawn underneath before the frame and text go on top.
        Prostokat(ee.Graphics, _defaultPen, x, y, szer, wys, True, Brushes.White)
        ' Caption strip: inset 0.5 from the left, 0.2 from the top and 2.5 units tall, in the
        ' small font.
        Dim _r As New RectangleF(CSng((x + 0.5) * 3.9), CSng((y + 0.2) * 3.9), CSng((szer - 1) * 3.9), CSng(2.5 * 3.9))
        LeftText(ee.Graphics, opis, _smallFont, _defaultBrush, _r)
        ' The value takes the rest of the box below the caption; for a 7-unit row that is 4.5
        ' units, or about 17.5 page units, for the 14-unit font.
        _r = New RectangleF(CSng((x + 1) * 3.9), CSng((y + 2.5) * 3.9), CSng((szer - 2) * 3.9), CSng((wys - 2.5) * 3.9))
        LeftText(ee.Graphics, wartosc, _Font, _defaultBrush, _r)
    End Sub

    ''' <summary>
    ''' Copies every control into mPrzelew, then updates the existing record or inserts a new one.
    ''' Only a new record goes on to print setup, and the form closes in every case. CDate and CDec
    ''' throw here on unparsable date or amount text.
    ''' </summary>
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click

        Zapisane = True
        mPrzelew.Typ = 1
        mPrzelew.Id = ID
        mPrzelew.Nazwa = txtOdbiorca.Text

        mPrzelew.Data = CDate(txtData.Text)
        mPrzelew.Rachunek = txtNrOdbiorca.Text()
        mPrzelew.Przelew = cbRodzaj.SelectedIndex()
        mPrzelew.Kwota = CDec(txtKwota.Text)
        mPrzelew.Zleceniodawca = txtZleceniodawca.Text
        mPrzelew.RachunekZleceniodawcy = txtNrZleceniodawca.Text
        mPrzelew.Tytulem = txtTytulem.Text

        ' A non-zero ID means the form was opened on a stored record, which Popraw updates in
        ' place.
        If ID <> Nothing Then
            mPrzelew.Popraw(ID)
        Else
            mPrzelew.Nowy()
            mId_insert = mPrzelew.Id_insert
            Try
                ' Each old print object may still be Nothing on first use, so every Dispose sits
                ' in its own empty Catch and a failure on one does not skip the others.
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
                ' A fresh PrintDocument per run; BeginPrint and EndPrint follow it through
                ' WithEvents, but PrintPage must be attached again.
                _PDoc = New PrintDocument
                AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage
                ' An empty saved printer name leaves the document on the system default printer.
                If mDanePodstawowe.mParametry.CzyJest("drukprzelew", mDanePodstawowe.idUzytkownik) <> "" Then
                    _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukprzelew", mDanePodstawowe.idUzytkownik)
                End If
                ' The stored setting is converted implicitly to Boolean.
                _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukprzelewlandscape", mDanePodstawowe.idUzytkownik)

                ' A stored paper kind of 0 means none was saved. Otherwise the first paper size of
                ' the printer whose Kind matches is chosen, and if none matches the printer's
                ' default stays.
                If mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                    For Each _D As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                        If _D.Kind = mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", mDanePodstawowe.idUzytkownik) Then
                            _PDoc.DefaultPageSettings.PaperSize = _D
                            Exit For
                        End If
                    Next
                End If

                previewDialog = New PrintPreviewDialog()
                pageSetup = New PageSetupDialog
                pageSetup.Document = _PDoc
                ' Each margin falls back to 100 hundredths of an inch when its setting is empty or
                ' cannot be converted, because the failed conversion lands in the Catch.
                Dim marginesy As Printing.Margins = New Printing.Margins
                Dim szer As String = mDanePodstawowe.mParametry.CzyJest("lewymarginp", mDanePodstawowe.idUzytkownik)
                Try
                    If szer <> "" Then
                        marginesy.Left = szer
                    Else
                        marginesy.Left = 100
                    End If
                Catch
                    marginesy.Left = 100
                End Try
                szer = mDanePodstawowe.mParametry.CzyJest("prawymarginp", mDanePodstawowe.idUzytkownik)
                Try
                    If szer <> "" Then
                        marginesy.Right = szer
                    Else
                        marginesy.Right = 100
                    End If
                Catch
                    marginesy.Right = 100
                End Try
                szer = mDanePodstawowe.mParametry.CzyJest("goramarginp", mDanePodstawowe.idUzytkownik)
                Try
                    If szer <> "" Then
                        marginesy.Top = szer
                    Else
                        marginesy.Top = 100
                    End If
                Catch
                    marginesy.Top = 100
                End Try
                szer = mDanePodstawowe.mParametry.CzyJest("dolmarginp", mDanePodstawowe.idUzytkownik)
                Try
                    If szer <> "" Then
                        marginesy.Bottom = szer
                    Else
                        marginesy.Bottom = 100
                    End If
                Catch
                    marginesy.Bottom = 100
                End Try
                _PDoc.DefaultPageSettings.Margins = marginesy
                ' With printer choice enabled, the print dialog comes first, and cancelling it
                ' skips the rest of printing. The page setup then hides its own printer button so
                ' the printer is not chosen twice.
                If mDanePodstawowe.WyborDrukarki Then
                    Dim _pd As New PrintDialog
                    _pd.Document = _PDoc
                    _pd.AllowPrintToFile = False
                    Dim _dialog As DialogResult = _pd.ShowDialog()

                    If _dialog = DialogResult.Cancel Then
                        Exit Try
                    End If
                    pageSetup.AllowPrinter = False
                End If
                ' The page setup dialog edits the document's DefaultPageSettings directly, so
                ' after OK the chosen values are read back from _PDoc.
                Dim _dialog1 As DialogResult = pageSetup.ShowDialog
                If _dialog1 = DialogResult.Cancel Then
                    Exit Try
                End If
                marginesy = pageSetup.MinMargins
                marginesy = _PDoc.DefaultPageSettings.Margins
                ' Margins in hundredths of an inch are divided by 3.94 and then multiplied by 10.
                ' For example, 100 gives 25.38, which is rounded to 25 and stored as 250.
                mDanePodstawowe.mParametry.Zapisz("lewymarginp", (CLng(marginesy.Left / 3.94)) * 10, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("prawymarginp", (CLng(marginesy.Right / 3.94)) * 10, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("goramarginp", (CLng(marginesy.Top / 3.94)) * 10, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("dolmarginp", (CLng(marginesy.Bottom / 3.94)) * 10, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("drukprzelew", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("drukprzelewlandscape", _PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("drukprzelewPaperSize", CType(_PDoc.DefaultPageSettings.PaperSize.Kind, Integer), mDanePodstawowe.idUzytkownik)

                ' The print form gets the new record's id and the confirmed printer, orientation,
                ' paper and margins, and opens as an MDI child of Glo.
                Dim _wydruk As New wydrukWPrzelew(mBaza, Glo, mId_insert)
                _wydruk.MdiParent = Glo
                _wydruk.Podglad(marginesy, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                _wydruk.Show()
            Catch
                ' Any failure during setup clears the saved printer name, so the next attempt
                ' starts from the default printer.
                MsgBox("Nie można wydrukować. Kłopoty z drukarką", 0)
                mDanePodstawowe.mParametry.Zapisz("drukprzelew", "", mDanePodstawowe.idUzytkownik)
            End Try
        End If

        ' Reached after a save, a cancelled dialog or a failed print alike.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the same setup as btDrukuj without saving the record. A cancelled dialog returns before
    ''' anything else, and the preview then draws the current control values through
    ''' _PDoc_PrintPage.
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

            _PDoc = New PrintDocument
            AddHandler _PDoc.PrintPage, AddressOf _PDoc_PrintPage
            If mDanePodstawowe.mParametry.CzyJest("drukprzelew", mDanePodstawowe.idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukprzelew", mDanePodstawowe.idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukprzelewlandscape", mDanePodstawowe.idUzytkownik)

            If mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                For Each _D As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If _D.Kind = mDanePodstawowe.mParametry.CzyJest("drukprzelewPaperSize", mDanePodstawowe.idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = _D
                        Exit For
                    End If
                Next
            End If
            previewDialog = New PrintPreviewDialog()
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc
            Dim marginesy As Printing.Margins = New Printing.Margins
            Dim szer As String = mDanePodstawowe.mParametry.CzyJest("lewymarginp", mDanePodstawowe.idUzytkownik)
            Try
                If szer <> "" Then
                    marginesy.Left = szer
                Else
                    marginesy.Left = 100
                End If
            Catch
                marginesy.Left = 100
            End Try
            szer = mDanePodstawowe.mParametry.CzyJest("prawymarginp", mDanePodstawowe.idUzytkownik)
            Try
                If szer <> "" Then
                    marginesy.Right = szer
                Else
                    marginesy.Right = 100
                End If
            Catch
                marginesy.Right = 100
            End Try
            szer = mDanePodstawowe.mParametry.CzyJest("goramarginp", mDanePodstawowe.idUzytkownik)
            Try
                If szer <> "" Then
                    marginesy.Top = szer
                Else
                    marginesy.Top = 100
                End If
            Catch
                marginesy.Top = 100
            End Try
            szer = mDanePodstawowe.mParametry.CzyJest("dolmarginp", mDanePodstawowe.idUzytkownik)
            Try
                If szer <> "" Then
                    marginesy.Bottom = szer
                Else
                    marginesy.Bottom = 100
                End If
            Catch
                marginesy.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = marginesy
            If mDanePodstawowe.WyborDrukarki Then
                Dim _pd As New PrintDialog
                _pd.Document = _PDoc
                _pd.AllowPrintToFile = False
                Dim _dialog As DialogResult = _pd.ShowDialog()

                If _dialog = DialogResult.Cancel Then
                    ' Exit Sub here, unlike Exit Try in btDrukuj, also leaves the form open.
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim _dialog1 As DialogResult = pageSetup.ShowDialog
            If _dialog1 = DialogResult.Cancel Then
                Exit Sub
            End If
            marginesy = _PDoc.DefaultPageSettings.Margins
            mDanePodstawowe.mParametry.Zapisz("lewymarginp", (CLng(marginesy.Left / 3.94)) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymarginp", (CLng(marginesy.Right / 3.94)) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramarginp", (CLng(marginesy.Top / 3.94)) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmarginp", (CLng(marginesy.Bottom / 3.94)) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukprzelew", _PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukprzelewlandscape", _PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukprzelewPaperSize", CType(_PDoc.DefaultPageSettings.PaperSize.Kind, Integer), mDanePodstawowe.idUzytkownik)

            _podglad = True

            ' The preview renders _PDoc, which triggers BeginPrint, PrintPage and EndPrint for one
            ' pass.
            previewDialog.Document = _PDoc
            previewDialog.PrintPreviewControl.Zoom = 1
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            previewDialog.MdiParent = mDanePodstawowe._MDI

            ' Restores the last size and position saved by previewDialog_Closed. A width of 200 or
            ' less or a height of 50 or less, as with never-saved settings read as 0, falls back
            ' to 686 by 456.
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


            ' KeyPreview lets previewDialog_KeyPress see keys before the preview control does.
            previewDialog.KeyPreview = True
            previewDialog.Show()
            previewDialog.Focus()
        Catch ex As Exception
            MsgBox(ex.Message, 0)
            mDanePodstawowe.mParametry.Zapisz("drukprzelew", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub


    ''' <summary>
    ''' Marks the slip as not saved and closes without touching the record.
    ''' </summary>
    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Restores the position saved by frmPrzelew_Closed. Without a loaded record, the date defaults
    ''' to today, and focus starts on the date box.
    ''' </summary>
    Private Sub frmPrzelew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            Me.Left = mDanePodstawowe.mParametry.CzyJest("leftPrz", mDanePodstawowe.idUzytkownik)
            Me.Top = mDanePodstawowe.mParametry.CzyJest("topPrz", mDanePodstawowe.idUzytkownik)
        End With
        If m_Id = Nothing Then txtData.Text = Now.Date
        txtData.Focus()
    End Sub

    Private Sub txtData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtData.KeyPress
        ' Digits, minus and backspace (code 8) pass through unchanged. Enter (13) is swallowed and
        ' moves focus to the recipient, and every other key is swallowed.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then GoTo konczy
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtOdbiorca.Focus()
        Else
            e.Handled = True
        End If
konczy:
    End Sub
    ''' <summary>
    ''' Normalises the date by parsing it and writing it back in the default date format; text that
    ''' does not parse is replaced with today's date.
    ''' </summary>
    Private Sub txtData_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtData.Leave
        Try
            Dim data As Date = CDate(txtData.Text)
            txtData.Text = data
        Catch
            txtData.Text = Now.Date
        End Try
    End Sub

    ''' <summary>
    ''' Accepts digits, backspace and the decimal separator from mDanePodstawowe.Przecinek, and a
    ''' second separator is rejected once the text already has one. Enter moves to the payer name,
    ''' and anything else is swallowed.
    ''' </summary>
    Private Sub txtKwota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKwota.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = mDanePodstawowe.Przecinek Or Asc(e.KeyChar) = 8 Then
            If InStr(txtKwota.Text, mDanePodstawowe.Przecinek) And (e.KeyChar = mDanePodstawowe.Przecinek) Then e.Handled = True
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtZleceniodawca.Focus()
        Else
            e.Handled = True

        End If
    End Sub


    ''' <summary>
    ''' Enter in each text box moves on in a fixed order: recipient, recipient account, slip type,
    ''' then payer, payer account, title and finally the print button.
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
            txtTytulem.Focus()
        End If
    End Sub

    Private Sub txtTytulem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTytulem.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btDrukuj.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only index 0 allows a payer account; for any other slip type the box is disabled but keeps
    ''' its text.
    ''' </summary>
    Private Sub cbRodzaj_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRodzaj.SelectedIndexChanged
        If cbRodzaj.SelectedIndex = 0 Then
            txtNrZleceniodawca.Enabled = True
        Else
            txtNrZleceniodawca.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the payer with the company data read by Odswierz: name, street, postal code and town
    ''' joined by single spaces, with the company's account number.
    ''' </summary>
    Private Sub btFirma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFirma.Click
        Dim Firma As cFirma = New cFirma(mBaza)
        Firma.Odswierz()
        txtZleceniodawca.Text = Firma.Nazwa & " " & Firma.Ulica & " " & Firma.KodPoczt & " " & Firma.Miejscowosc
        txtNrZleceniodawca.Text = Firma.Nr
        txtTytulem.Focus()
    End Sub


    ''' <summary>
    ''' Opens the contractor list modally in selection mode. An mId_ of 0 or Nothing means nothing
    ''' was chosen, and the recipient fields stay as they were.
    ''' </summary>
    Private Sub btOdbiorca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOdbiorca.Click
        Dim ko As New frmListKontrahentow(mBaza, Glo)
        ko.Uzyj = True
        ko.ShowDialog(Me)
        If ko.mId_ = Nothing Then Exit Sub

        Dim odb As New cKontrahent(mBaza)
        odb.Id = ko.mId_
        odb.CzyJest()
        txtOdbiorca.Text = odb.Nazwa & " " & odb.Ulica & " " & odb.KodPoczt & " " & odb.Miejscowosc
        txtNrOdbiorca.Text = odb.Nr

        odb = Nothing
        ko = Nothing
    End Sub
    ''' <summary>
    ''' The position is stored only in the normal window state, so minimised or maximised
    ''' coordinates are never saved.
    ''' </summary>
    Private Sub frmPrzelew_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState = FormWindowState.Normal Then
            With Me
                mDanePodstawowe.mParametry.Zapisz("leftPrz", .Left, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("topPrz", .Top, mDanePodstawowe.idUzytkownik)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Stores the preview window's size and position for the next btPodglad, but only from the
    ''' normal window state.
    ''' </summary>
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, mDanePodstawowe.idUzytkownik)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Esc closes the preview, and Enter prints _PDoc straight away with the settings confirmed in
    ''' btPodglad.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = Chr(27) Then previewDialog.Close()
        If e.KeyChar = Chr(13) Then _PDoc.Print()
    End Sub

End Class
