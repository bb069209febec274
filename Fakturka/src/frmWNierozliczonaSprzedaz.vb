''' <summary>
''' Collects options for a report of unsettled documents and hands them to
''' wydrukWNieRozliczonaSprzedaz for printing or preview. The options are a date range, a choice
''' between payment due date and issue date, and a sales or purchases mode fixed at construction.
''' Drukuj builds a PrintDocument from per-user values stored through mParametry, shows the printer
''' and page setup dialogs, saves the chosen settings back, and then creates the report form. The
''' date fields are filled from context menus picked by the LinkW text. The form position is
''' restored on load and saved on close under the same keys.
''' </summary>
Public Class frmWNieRozliczonaSprzedaz
    Inherits cWydruk
    Dim Firma As Fakturka.cFirma
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Dim pageSetup As PageSetupDialog
    ''' <summary>
    ''' A value of 0 titles the form as unsettled sales and any other value as unsettled purchases;
    ''' the value is also passed on to the report.
    ''' </summary>
    Dim Rodz As Long
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Rodzaj As Long)
        MyBase.New()
        mBaza = baza
        Glo = gl
        Rodz = Rodzaj
        InitializeComponent()
        If Rodz = 0 Then
            Me.Text = "Sprzedaż nierozliczona"
        Else
            Me.Text = "Zakupy nierozliczone"
        End If
    End Sub
    ''' <summary>
    ''' The parameterless constructor leaves mBaza and Glo unset, and Rodz keeps its default of 0.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

    Private Sub frmWSprzedazTowarow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' These keys are written by the Closed handler, so the form reopens where it was last
            ' closed in normal state.
            .Left = mParametry.CzyJest("leftWRS", idUzytkownik)
            .Top = mParametry.CzyJest("topWRS", idUzytkownik)
        End With
        Firma = New Fakturka.cFirma(mBaza)
        Firma.Odswierz()
    End Sub
    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        Dim Pozycja As Point
        Pozycja.X = -40
        Pozycja.Y = 20
        ' The menu is chosen by the LinkW text: ContextMenu2 when filtering by payment due date,
        ' ContextMenu1 otherwise; the offset of -40,20 is relative to the button.
        If LinkW.Text = "termin płatności" Then
            Me.ContextMenu2.Show(sender, Pozycja)
        Else
            Me.ContextMenu1.Show(sender, Pozycja)
        End If

    End Sub

    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub
    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    ''' <summary>
    ''' A typ of 1 prints directly, and any other value opens a preview.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' Each earlier document and dialog is disposed first; the empty catches absorb the
            ' error on the first call, while these are still Nothing.
            Try
                _PDoc.Dispose()
            Catch
            End Try
            Try
                previewDialog.Dispose()
            Catch
            End Try
            Try
                pageSetup.Dispose()
            Catch
            End Try
            _PDoc = New System.Drawing.Printing.PrintDocument
            ' An empty stored printer name keeps the system default printer.
            If mParametry.CzyJest("drukrozsp", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukrozsp", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukrozsplandscape", idUzytkownik)
            ' A stored paper kind of 0 means no preference; otherwise the first paper size with a
            ' matching Kind is used, and if none matches the default size stays.
            If mParametry.CzyJest("drukrozspPaperSize", idUzytkownik) <> 0 Then
                For Each s As Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If s.Kind = mParametry.CzyJest("drukrozspPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = s
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            Lp = 0
            pageSetup.Document = _PDoc
            Dim m As New Printing.Margins
            Dim txt As String = mParametry.CzyJest("lewymargin", idUzytkownik)
            ' Margins are in hundredths of an inch; an empty or non-numeric stored value falls
            ' back to 100, which is one inch.
            Try
                If txt <> "" Then m.Left = txt Else m.Left = 100
            Catch
                m.Left = 100
            End Try
            txt = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If txt <> "" Then m.Right = txt Else m.Right = 100
            Catch
                m.Right = 100
            End Try
            txt = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If txt <> "" Then m.Top = txt Else m.Top = 100
            Catch
                m.Top = 100
            End Try
            txt = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If txt <> "" Then m.Bottom = txt Else m.Bottom = 100
            Catch
                m.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = m
            ' When printer choice is enabled, cancelling the print dialog aborts; the printer
            ' button in page setup is then turned off because the printer is already chosen.
            If Fakturka.mDanePodstawowe.WyborDrukarki = True Then
                Dim pd As New System.Windows.Forms.PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim zd As DialogResult = pd.ShowDialog
                If zd = Windows.Forms.DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If
            Dim res As DialogResult = pageSetup.ShowDialog
            If res = Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' The margins are read again because page setup may have changed them on the shared
            ' document.
            m = _PDoc.DefaultPageSettings.Margins
            ' For example, a left margin of 100 gives 100 / 3.94 ≈ 25.38, CLng rounds that to 25,
            ' and 250 is stored.
            mParametry.Zapisz("lewymargin", CLng(m.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymargin", CLng(m.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramargin", CLng(m.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmargin", CLng(m.Bottom / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("drukrozsp", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukrozsplandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukrozspPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            _podglad = True
            ' The report gets the mode, the LinkW text as the date field choice, and the date
            ' texts exactly as typed.
            Dim Wydruk As New wydrukWNieRozliczonaSprzedaz(mBaza, Glo, Rodz, LinkW.Text, txtOd.Text, txtDo.Text)
            Wydruk.MdiParent = Glo
            If typ = 1 Then
                Wydruk.Drukuj(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            Else
                Wydruk.Podglad(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                Wydruk.Show()
            End If
        Catch ex As Exception
            ' Any failure shows its message and clears the saved printer, so the next attempt
            ' starts from the default printer.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukrozsp", "", idUzytkownik)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the start date to yesterday and leaves the end date open; the Date is turned into text
    ''' in the current culture's format.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Dim d As Date = Now.Date
        d = d.AddDays(-1)
        txtOd.Text = d
        txtDo.Text = ""
    End Sub

    ''' <summary>
    ''' Leaves the start date open and sets the end date to today.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim d As Date = Now.Date
        txtOd.Text = ""
        txtDo.Text = d
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        txtDo.Text = ""
        txtOd.Text = ""
    End Sub

    ''' <summary>
    ''' lblW and LinkW toggle the same text between the two date fields; this text then drives both
    ''' the menu choice and the report's date field.
    ''' </summary>
    Private Sub lblW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblW.Click
        If LinkW.Text = "termin płatności" Then
            LinkW.Text = "data wystawienia"
        Else
            LinkW.Text = "termin płatności"
        End If
    End Sub

    Private Sub LinkW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkW.Click
        If LinkW.Text = "termin płatności" Then
            LinkW.Text = "data wystawienia"
        Else
            LinkW.Text = "termin płatności"
        End If

    End Sub

    Private Sub frmWNieRozliczonaSprzedaz_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' The comparison reads as (WindowState = Normal) = False, so the position is saved only
        ' when the window is in normal state.
        If WindowState = FormWindowState.Normal = False Then Exit Sub
        With Me
            mParametry.Zapisz("leftWRS", .Left, idUzytkownik)
            mParametry.Zapisz("topWRS", .Top, idUzytkownik)
        End With
    End Sub

    ''' <summary>
    ''' The preview size and position are saved only in normal state, so a maximized or minimized
    ''' window does not overwrite them.
    ''' </summary>
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
                mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
                mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
                mParametry.Zapisz("topdruk", .Top, idUzytkownik)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Esc closes the preview, and Enter starts a direct print through Drukuj, which rebuilds the
    ''' document and its dialogs.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = Chr(27) Then
            previewDialog.Close()
        End If
        If e.KeyChar = Chr(13) Then
            Drukuj(1)
        End If
    End Sub
End Class
