' Lets the user fill in or pick the addressee of a registered letter and prints one
' proof-of-posting slip for it, either straight to a printer (Drukuj) or through a non-modal
' preview window (Podglad). Both paths rebuild the PrintDocument and its dialogs. They load
' printer name, orientation, paper size and margins from per-user parameters in
' mDanePodstawowe.mParametry, let the user confirm them in a page setup dialog, and write the
' confirmed values back. The PrintDocument then raises BeginPrint to create the fonts, PrintPage
' to lay out the slip from the text boxes and the company record, and EndPrint to dispose the
' fonts. The radio button copies either the contractor or the alternate recipient into the text
' boxes.
Imports System.Drawing.Printing

Public Class frmPotwierdzenieNadania

#Region "Opis pol"

    ''' <summary>
    ''' Alternate recipient's name lines and address, set through the Odbiorca, Odbiorca2 and ...Od
    ''' properties; they are copied into the text boxes when rbkontrahent is unchecked.
    ''' </summary>
    Protected mKodPocztowyOd As String
    Protected mMiejscowoscOd As String
    Protected mOdbiorca As String
    Protected mOdbiorca2 As String
    Protected mUlicaOd As String


    ''' <summary>
    ''' Contractor's name and address, copied into the text boxes when rbkontrahent is checked.
    ''' </summary>
    Protected mKodPocztowy As String
    Protected mMiejscowosc As String
    Protected mKontrahent As String
    Protected mUlica As String

#End Region

    ''' <summary>
    ''' Database handle kept from the constructor and handed to cFirma in PrintPage to load the
    ''' sender's data.
    ''' </summary>
    Dim mBaza As cBaza
    Private Glo As Object

    ''' <summary>
    ''' Like _PDoc and previewDialog, these are disposed and recreated at the start of every Drukuj
    ''' or Podglad run.
    ''' </summary>
    Private pd As PrintDialog
    Private pageSetup As PageSetupDialog
    Dim ee As PrintPageEventArgs

    ' Fonty
    Private _headerFont As Font
    Private _bodyFont As Font
    Private _bodySmallFont As Font
    Private _tabelkaFont As Font
    Private _SmallFont As Font

    '' Color and pen
    Dim _defaultBrush As Brush = Brushes.Black
    Dim _tabelkaBrush As Brush = Brushes.LightGray
    ''' <summary>
    ''' Half-unit pen that drawRect uses for every frame on the slip.
    ''' </summary>
    Dim _defaultPen As New Pen(Brushes.Black, 0.5)

    ' margins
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
    ''' <summary>
    ''' Height of one layout row; every box on the slip is a whole number of these rows tall.
    ''' </summary>
    Private bodyFontHeight As Decimal
    Private linesPerPage As Long

    '' print rectangles
    Private ReportheaderR As RectangleF
    Private bodyR As RectangleF
    Private ReportFooterR As RectangleF

    Private Firma As cFirma


    ''' <summary>
    ''' WithEvents keeps the BeginPrint, PrintPage and EndPrint handlers attached each time a new
    ''' PrintDocument is assigned to this field.
    ''' </summary>
    Private WithEvents _PDoc As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' WithEvents so the Esc and Enter handling in previewDialog_KeyPress follows each newly
    ''' created preview window.
    ''' </summary>
    Private WithEvents previewDialog As PrintPreviewDialog

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        Glo = gl
        mBaza = baza


        ' Set before InitializeComponent so the form sees key presses before its controls, which
        ' lets Esc close it from any field.
        Me.KeyPreview = True
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Setting these properties only stores the value; the text boxes take it up when
    ''' rbkontrahent's CheckedChanged handler runs.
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
    ''' Printing goes through the same setup and saving steps as the preview, only without the
    ''' preview window.
    ''' </summary>
    Private Sub btWydruk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWydruk.Click
        Drukuj()
    End Sub
    ''' <summary>
    ''' Builds a fresh PrintDocument from the saved settings, shows the optional printer dialog and
    ''' the page setup dialog, saves what the user confirmed and prints; cancelling either dialog
    ''' ends the run with nothing saved or printed.
    ''' </summary>
    Public Sub Drukuj()
        Try
            'Kasuj Data
            Try
                ' On the first call these fields are still Nothing, so Dispose throws and the
                ' empty Catch swallows it; later calls release the previous run's objects.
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

            ' An empty stored name leaves the PrintDocument on the system default printer.
            If mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik)
            End If
            ' The stored text is converted implicitly to Boolean for the orientation.
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukpnadlandscape", idUzytkownik)

            ' A stored paper kind of 0 keeps the printer's default paper; otherwise the first
            ' installed size whose Kind matches is used, and if none matches the default stays.
            If mDanePodstawowe.mParametry.CzyJest("drukpnadPaperSize", idUzytkownik) <> 0 Then

                For Each PS As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If PS.Kind = mDanePodstawowe.mParametry.CzyJest("drukpnadPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = PS
                        Exit For
                    End If
                Next
            End If

            ' The page setup dialog edits _PDoc's DefaultPageSettings directly, so its changes are
            ' read back from there afterwards.
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc

            'Ponieważ mam dane w cm x 0,1 mm  a to wymaga 1/100'' to przeliczam
            Dim b As New Margins
            Dim wartosc As String

            ' Each stored margin is assigned to Margins as is, in hundredths of an inch; empty
            ' text gives 100 (one inch), and text that does not convert to an integer throws into
            ' the Catch, which also gives 100.
            wartosc = mDanePodstawowe.mParametry.CzyJest("lewymarpnad", idUzytkownik)
            Try
                If wartosc <> "" Then
                    b.Left = wartosc
                Else
                    b.Left = 100
                End If
            Catch
                b.Left = 100
            End Try


            wartosc = mDanePodstawowe.mParametry.CzyJest("prawymarpnad", idUzytkownik)
            Try
                If wartosc <> "" Then
                    b.Right = wartosc
                Else
                    b.Right = 100
                End If
            Catch
                b.Right = 100
            End Try

            wartosc = mDanePodstawowe.mParametry.CzyJest("goramarpnad", idUzytkownik)
            Try
                If wartosc <> "" Then
                    b.Top = wartosc
                Else
                    b.Top = 100
                End If
            Catch
                b.Top = 100
            End Try



            wartosc = mDanePodstawowe.mParametry.CzyJest("dolmarpnad", idUzytkownik)
            Try
                If wartosc <> "" Then
                    b.Bottom = wartosc
                Else
                    b.Bottom = 100
                End If
            Catch
                b.Bottom = 100
            End Try


            ' Loaded margins become the starting values shown in the page setup dialog.
            _PDoc.DefaultPageSettings.Margins = b
            ' Cancelling the printer choice leaves before anything is saved; after a choice the
            ' page setup dialog hides its own Printer button, since the printer is already picked.
            If mDanePodstawowe.WyborDrukarki = True Then
                'Wybor drukarki
                Dim f1 As New PrintDialog
                f1.Document = _PDoc
                f1.AllowPrintToFile = False
                Dim output As DialogResult = f1.ShowDialog()
                'Powrót jesli wybral drukarka
                If output = DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            'Ustawienia marginesow
            Dim result As DialogResult = pageSetup.ShowDialog()
            ' Cancel leaves without saving settings and without printing.
            If result = DialogResult.Cancel Then
                Exit Sub
            End If
            ' Margins as left by the page setup dialog, in hundredths of an inch.
            b = Me._PDoc.DefaultPageSettings.Margins

            ' Saved value is the margin divided by 3.94, rounded to a whole number by CLng, then
            ' times ten; for example 100 gives 25.38, rounded 25, saved as 250.
            mDanePodstawowe.mParametry.Zapisz("lewymarpnad", CLng(b.Left / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymarpnad", CLng(b.Right / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramarpnad", CLng(b.Top / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmarpnad", CLng(b.Bottom / 3.94) * 10, idUzytkownik)
            ' Printer, orientation and paper kind go under the same keys that Podglad reads, so
            ' whichever runs next starts from them.
            mDanePodstawowe.mParametry.Zapisz("drukkop", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukpnadlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukpnadPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            If result = DialogResult.OK Then
                ' Print raises BeginPrint, PrintPage once, and EndPrint on the chosen printer.
                _PDoc.Print()
            End If

        Catch ex As Exception
            ' Any error in setup or printing is shown to the user, and the "drukpnad" parameter is
            ' written back as empty text.
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukpnad", "", idUzytkownik)
        End Try
    End Sub

#Region "Procedury do drukowania"
    ''' <summary>
    ''' Same setup, dialogs and saving as Drukuj, but it ends by opening a non-modal preview instead
    ''' of printing; the preview window is created before the dialogs, so it exists even when the
    ''' user cancels.
    ''' </summary>
    Public Sub Podglad()
        Try
            'Kasuj Data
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

            If mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukkop", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukpnadlandscape", idUzytkownik)
            If mDanePodstawowe.mParametry.CzyJest("drukpnadPaperSize", idUzytkownik) <> 0 Then

                For Each PS As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If PS.Kind = mDanePodstawowe.mParametry.CzyJest("drukpnadPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = PS
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc

            'Ponieważ mam dane w cm x 0,1 mm  a to wymaga 1/100'' to przeliczam
            Dim b As New Margins
            Dim wartosc As String

            wartosc = mDanePodstawowe.mParametry.CzyJest("lewymarpnad", idUzytkownik)
            Try
                If wartosc <> "" Then
                    b.Left = wartosc
                Else
                    b.Left = 100
                End If
            Catch
                b.Left = 100
            End Try


            wartosc = mDanePodstawowe.mParametry.CzyJest("prawymarpnad", idUzytkownik)
            Try
                If wartosc <> "" Then
                    b.Right = wartosc
                Else
                    b.Right = 100
                End If
            Catch
                b.Right = 100
            End Try

            wartosc = mDanePodstawowe.mParametry.CzyJest("goramarpnad", idUzytkownik)
            Try
                If wartosc <> "" Then
                    b.Top = wartosc
                Else
                    b.Top = 100
                End If
            Catch
                b.Top = 100
            End Try


            wartosc = mDanePodstawowe.mParametry.CzyJest("dolmarpnad", idUzytkownik)
            Try
                If wartosc <> "" Then
                    b.Bottom = wartosc
                Else
                    b.Bottom = 100
                End If
            Catch
                b.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = b
            If mDanePodstawowe.WyborDrukarki = True Then
                'Wybor drukarki
                Dim f1 As New PrintDialog
                f1.Document = _PDoc
                f1.AllowPrintToFile = False
                Dim output As DialogResult = f1.ShowDialog()
                'Powrót jesli wybral drukarka
                If output = DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            'Ustawienia marginesow
            Dim result As DialogResult = pageSetup.ShowDialog()
            If result = DialogResult.Cancel Then
                Exit Sub
            End If
            b = Me._PDoc.DefaultPageSettings.Margins

            ' Same conversion as in Drukuj, for example 100 saved as 250.
            mDanePodstawowe.mParametry.Zapisz("lewymarpnad", CLng(b.Left / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymarpnad", CLng(b.Right / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramarpnad", CLng(b.Top / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmarpnad", CLng(b.Bottom / 3.94) * 10, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukkop", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukpnadlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukpnadPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' The preview renders the slip by raising BeginPrint, PrintPage and EndPrint through a
            ' preview print controller, which is what the IsPreview check in PrintPage tests.
            previewDialog.Document = _PDoc
            ' Zoom 1 shows the page at 100 percent.
            previewDialog.PrintPreviewControl.Zoom = 1
            previewDialog.Text = "Podgląd wydruku"
            previewDialog.ShowInTaskbar = True
            ' The preview opens as a child window of the application's MDI form.
            previewDialog.MdiParent = mDanePodstawowe._MDI
            'Wymiary podgladu
            With previewDialog
                ' Window geometry comes from stored parameters; a value that CInt cannot convert
                ' throws into the outer Catch, so the preview is not shown.
                .Height = CInt(mDanePodstawowe.mParametry.CzyJest("heightpnad", idUzytkownik))
                .Width = CInt(mDanePodstawowe.mParametry.CzyJest("widthpnad", idUzytkownik))
                .Left = CInt(mDanePodstawowe.mParametry.CzyJest("leftpnad", idUzytkownik))
                .Top = CInt(mDanePodstawowe.mParametry.CzyJest("topdpnad", 0))

                ' Too small a stored size falls back to 686 wide or 456 high, so a first run with
                ' no saved geometry still gives a usable window.
                If .Width <= 200 Then
                    .Width = 686
                End If
                If .Height <= 50 Then
                    .Height = 456
                End If
            End With
            ' KeyPreview lets previewDialog_KeyPress see Esc and Enter before the preview's own
            ' controls; Show returns at once, leaving the window open beside the form.
            previewDialog.KeyPreview = True
            previewDialog.Show()

        Catch ex As Exception
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukpnad", "", idUzytkownik)
        End Try
    End Sub

    ''' <summary>
    ''' One proof-of-posting slip for a registered letter: the title, the addressee from the text
    ''' boxes, the sender (the company), and empty framed boxes for the post office entries (weight,
    ''' fee, posting number, stamp), all in lines of bodyFontHeight below the top margin.
    ''' </summary>
    Private Sub _PDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _PDoc.PrintPage
        ee = e
        ' Margin bounds come in the Graphics' page units (hundredths of an inch) and are refreshed
        ' on every page, so page setup changes take effect on the next run.
        leftMargin = e.MarginBounds.Left
        rightMargin = e.MarginBounds.Right
        topMargin = e.MarginBounds.Top
        bottomMargin = e.MarginBounds.Bottom
        pageWidth = e.MarginBounds.Width
        pageHeight = e.MarginBounds.Height
        ' Needs _bodyFont from BeginPrint, which the PrintDocument raises before the first page.
        bodyFontHeight = _bodyFont.GetHeight(e.Graphics)
        ' Mono's printer Graphics places text and sizes World fonts in points whatever its PageUnit
        ' says, while lines and DrawString's clipping box follow PageUnit (hundredths of an inch), so
        ' the text fell outside its box and was cut away. There the page is drawn in points scaled to
        ' hundredths of an inch, once the font heights above are read.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso Not _PDoc.PrintController.IsPreview Then e.Graphics.PageUnit = GraphicsUnit.Point : e.Graphics.ScaleTransform(0.72F, 0.72F)

        ' Company data is reloaded for each page, so the sender block shows the record as it is at
        ' print time.
        Firma = New cFirma(mBaza)
        Firma.Odswierz()

        ' The slip uses only the left half of the printable width.
        Dim szer As Decimal = pageWidth / 2
        ' Row counter; with topMargin 100 and a row height of 15, the title starts at 100,
        ' addressee at 130, sender at 220, post office boxes at 295, and the stamp box spans 325
        ' to 385.
        Dim wiersz As Long = 0
        Dim rect As RectangleF

        ' Title.
        rect = New RectangleF(leftMargin, getCurrentY(wiersz, topMargin, bodyFontHeight), szer, bodyFontHeight * 2)
        drawRect(e.Graphics, _defaultPen, rect.Left, rect.Top, rect.Width, rect.Height)
        centerText(e.Graphics, "POTWIERDZENIE NADANIA" & vbLf & "przesyłki poleconej", _bodyFont, _defaultBrush, rect)
        wiersz += 2

        ' Addressee.
        rect = New RectangleF(leftMargin, getCurrentY(wiersz, topMargin, bodyFontHeight), szer, bodyFontHeight * 6)
        drawRect(e.Graphics, _defaultPen, rect.Left, rect.Top, rect.Width, rect.Height)
        LeftText(e.Graphics, "Adresat:", _SmallFont, _defaultBrush, rect)
        ' The text area starts one row down to clear the small label and is inset 5 units on each
        ' side inside the frame.
        rect = New RectangleF(leftMargin + 5, getCurrentY(wiersz + 1, topMargin, bodyFontHeight), szer - 10, bodyFontHeight * 5)
        LeftText(e.Graphics, txtOdbiorca.Text & vbLf & txtOdbiorca2.Text & vbLf & _
            txtUlO.Text & vbLf & _
            txtKodPocztowyO.Text & " " & txtMiastoO.Text, _bodyFont, _defaultBrush, rect)
        wiersz += 6

        ' Sender.
        rect = New RectangleF(leftMargin, getCurrentY(wiersz, topMargin, bodyFontHeight), szer, bodyFontHeight * 5)
        drawRect(e.Graphics, _defaultPen, rect.Left, rect.Top, rect.Width, rect.Height)
        LeftText(e.Graphics, "Nadawca:", _SmallFont, _defaultBrush, rect)
        ' Same inset as the addressee, with one row less since the sender block has three text
        ' lines.
        rect = New RectangleF(leftMargin + 5, getCurrentY(wiersz + 1, topMargin, bodyFontHeight), szer - 10, bodyFontHeight * 4)
        LeftText(e.Graphics, Firma.Nazwa & vbLf & _
            Firma.Ulica & vbLf & _
            Firma.KodPoczt & " " & Firma.Miejscowosc, _bodySmallFont, _defaultBrush, rect)
        wiersz += 5

        ' Boxes the post office fills in.
        Dim pola() As String = {"Masa", "Opłata", "Nr nadawczy"}
        Dim x As Decimal = leftMargin
        For Each pole As String In pola
            rect = New RectangleF(x, getCurrentY(wiersz, topMargin, bodyFontHeight), szer / 3, bodyFontHeight * 2)
            drawRect(e.Graphics, _defaultPen, rect.Left, rect.Top, rect.Width, rect.Height)
            LeftText(e.Graphics, pole, _SmallFont, _defaultBrush, rect)
            x += szer / 3
        Next
        ' The stamp box starts below the row of fee boxes and is four rows tall.
        wiersz += 2
        rect = New RectangleF(leftMargin, getCurrentY(wiersz, topMargin, bodyFontHeight), szer, bodyFontHeight * 4)
        drawRect(e.Graphics, _defaultPen, rect.Left, rect.Top, rect.Width, rect.Height)
        LeftText(e.Graphics, "Stempel i podpis przyjmującego", _SmallFont, _defaultBrush, rect)

        ' The slip always fits on one page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Fonts are created for each print or preview run because EndPrint disposes them;
    ''' GraphicsUnit.World makes their sizes page units instead of points.
    ''' </summary>
    Private Sub _PDoc_BeginPrint(ByVal sender As Object, _
                                    ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.BeginPrint

        ' setup the fonts - meed to handle errors to ensure - they are valid as printer fonts
        Try
            ' If creating Arial throws, the Catch builds the font under the other family name
            ' instead.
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

        ' Unlike the other fonts, this one is created without a fallback.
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

    ''' <summary>
    ''' Releases the fonts made in BeginPrint; Enter in the preview prints again, and BeginPrint
    ''' then rebuilds them.
    ''' </summary>
    Private Sub _PDoc_EndPrint(ByVal sender As Object, _
                                    ByVal e As System.Drawing.Printing.PrintEventArgs) Handles _PDoc.EndPrint

        _headerFont.Dispose()
        _bodyFont.Dispose()
        _bodySmallFont.Dispose()
        _tabelkaFont.Dispose()
        _SmallFont.Dispose()
        _bigFont.Dispose()
        _Font.Dispose()
    End Sub

    ' return the y coordinate for current line on page
    Private Function getCurrentY(ByVal currentLine As Long, ByVal topMargin As Decimal, ByVal fontHeight As Decimal) As Decimal
        Return topMargin + (CDec(currentLine) * fontHeight)
    End Function
    ''' <summary>
    ''' Frames a box, optionally filled with the light gray table brush; the outline is always drawn
    ''' with _defaultPen.
    ''' </summary>
    Private Sub drawRect(ByVal g As Graphics, ByVal p As Pen, ByVal left As Decimal, ByVal top As Decimal, ByVal width As Decimal, ByVal height As Decimal, Optional ByVal _Wypelnij As Boolean = False)
        If _Wypelnij = True Then
            ' Filling comes before the outline so the border stays visible on top of the fill.
            g.FillRectangle(_tabelkaBrush, Convert.ToInt64(left), Convert.ToInt64(top), Convert.ToInt64(width), Convert.ToInt64(height))
        End If
        ' Coordinates are rounded to whole page units by Convert.ToInt64 before drawing.
        g.DrawRectangle(_defaultPen, Convert.ToInt64(left), Convert.ToInt64(top), Convert.ToInt64(width), Convert.ToInt64(height))
    End Sub

    ' draw center text in given rectangle
    Private Sub centerText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        ' Centres text on both axes, so the two-line title sits as a block in the middle of its
        ' box.
        Dim drawFormat As New StringFormat()
        drawFormat.Alignment = StringAlignment.Center
        drawFormat.LineAlignment = StringAlignment.Center
        g.DrawString(t, f, b, rect, drawFormat)
    End Sub
#End Region
    ''' <summary>
    ''' Rozmieszcza tekst po lewej u gory obramowania
    ''' </summary>
    Friend Sub LeftText(ByVal g As Graphics, ByVal t As String, ByVal f As Font, ByVal b As Brush, ByVal rect As RectangleF)
        ' DrawString with a layout rectangle wraps long text to the box width and clips what falls
        ' below it.
        Dim drawFormat As New StringFormat()
        drawFormat.Alignment = StringAlignment.Near
        drawFormat.LineAlignment = StringAlignment.Near
        g.DrawString(t, f, b, rect, drawFormat)
    End Sub
    ''' <summary>
    ''' Closing the form leaves any open preview window in place.
    ''' </summary>
    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Esc closes the preview; Enter prints the same document directly to the printer chosen
    ''' earlier, without showing any dialog again.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = Chr(27) Then
            previewDialog.Close()
        End If
        If e.KeyChar = Chr(13) Then
            _PDoc.Print()
        End If
    End Sub

    ''' <summary>
    ''' Needs KeyPreview, set in the constructor, so Esc works while a text box has focus.
    ''' </summary>
    Private Sub frmPotwierdzenieNadania_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(27) Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus along the address fields, from name to second name line, street, postcode
    ''' and city, and then to the print button; Handled stops the text box from processing the Enter
    ''' itself.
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

    Private Sub txtMiastoO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiastoO.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btWydruk.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Fills the address boxes from the contractor fields or the alternate recipient fields; the
    ''' user can still edit them afterwards, and PrintPage prints what the boxes hold.
    ''' </summary>
    Private Sub rbkontrahent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbkontrahent.CheckedChanged
        If rbkontrahent.Checked = True Then
            ' The contractor has no second name line, so txtOdbiorca2 is cleared.
            txtOdbiorca.Text = mKontrahent
            ' The contractor has no second name line, so the box is emptied to keep the previous
            ' recipient's line from being printed.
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
    ''' Focus brings the preview window to the front after Podglad shows it.
    ''' </summary>
    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Podglad()
        previewDialog.Focus()
    End Sub
End Class
