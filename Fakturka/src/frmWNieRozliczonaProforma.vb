''' <summary>
''' Sets up a report of unsettled sales or purchases, chosen by the Rodzaj passed to the
''' constructor, and sends it to preview or to print. The user picks a date range with context-menu
''' presets or the text boxes, and toggles whether that range applies to the payment due date or to
''' the issue date. Drukuj builds a PrintDocument from per-user saved parameters and shows the
''' printer and page setup dialogs. It then saves the chosen settings back and passes them with the
''' filter to wydrukWNieRozliczonaProforma. The form's position is restored on Load and saved on
''' Closed under the same per-user keys.
''' </summary>
Public Class frmWNieRozliczonaProforma
    Inherits cWydruk
    Private Firma As cFirma
    Private pageSetup As PageSetupDialog

    ''' <summary>
    ''' A value of 0 selects the sales title and any other value the purchases title. The value is
    ''' also passed unchanged to the report.
    ''' </summary>
    Dim Rodz As Long

    ''' <summary>
    ''' The title is set after InitializeComponent, so it replaces whatever text the designer
    ''' assigns.
    ''' </summary>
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
    ''' With this constructor Rodz stays 0 and no database or parent is stored.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmWSprzedazTowarow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' These keys are the ones written by the Closed handler, so the form reopens where it
            ' was last closed.
            .Left = mParametry.CzyJest("leftWRS", idUzytkownik)
            .Top = mParametry.CzyJest("topWRS", idUzytkownik)
        End With
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub

    Private Sub btOkres_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btOkres.Click
        Dim mP As New Point(-40, 20)
        ' The preset menu depends on the current date mode: ContextMenu2 for payment due date,
        ' ContextMenu1 otherwise.
        If LinkW.Text = "termin płatności" Then
            ContextMenu2.Show(sender, mP)
        Else
            ContextMenu1.Show(sender, mP)
        End If
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub

    ''' <summary>
    ''' A typ of 0 previews the report; any other value prints it directly.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' The empty catches cover the first call, when these objects are still Nothing and
            ' Dispose throws.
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

            _PDoc = New Printing.PrintDocument
            ' An empty saved name leaves the system default printer in place.
            If mParametry.CzyJest("drukrozsp", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukrozsp", idUzytkownik)
            End If

            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukrozsplandscape", idUzytkownik)
            ' A saved size of 0 is skipped. Otherwise the printer's paper sizes are searched for a
            ' matching Kind, and if none matches the default size stays.
            If mParametry.CzyJest("drukrozspPaperSize", idUzytkownik) <> 0 Then
                For Each ips As Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ips.Kind = mParametry.CzyJest("drukrozspPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ips
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog()
            pageSetup = New PageSetupDialog()

            Lp = 0
            pageSetup.Document = _PDoc
            Dim St As New Printing.Margins
            ' Each margin falls back to 100 (one inch, since Margins uses hundredths of an inch)
            ' when the saved text is empty or cannot be converted.
            Dim X As String = mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                If X <> "" Then
                    St.Left = X
                Else
                    St.Left = 100
                End If
            Catch
                St.Left = 100
            End Try

            X = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If X <> "" Then
                    St.Right = X
                Else
                    St.Right = 100
                End If
            Catch
                St.Right = 100
            End Try

            X = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If X <> "" Then
                    St.Top = X
                Else
                    St.Top = 100
                End If
            Catch
                St.Top = 100
            End Try

            X = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If X <> "" Then
                    St.Bottom = X
                Else
                    St.Bottom = 100
                End If
            Catch
                St.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = St
            ' When the printer dialog is shown, cancelling it leaves the method before anything is
            ' saved. The page setup dialog then hides its printer button because the printer is
            ' already chosen.
            If WyborDrukarki Then
                Dim printDiag As New System.Windows.Forms.PrintDialog()
                Dim rDialog As DialogResult
                printDiag.Document = _PDoc
                printDiag.AllowPrintToFile = False
                rDialog = printDiag.ShowDialog()
                If rDialog = DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If

            Dim result As DialogResult = pageSetup.ShowDialog()
            If result = DialogResult.Cancel Then
                Exit Sub
            End If
            ' The margins are read back because the page setup dialog may have changed them.
            St = _PDoc.DefaultPageSettings.Margins
            ' Each margin is divided by 3.94, rounded by CLng and multiplied by 10. For example, a
            ' margin of 100 gives 25.38, rounds to 25 and is saved as "250".
            mParametry.Zapisz("lewymargin", CStr(CLng((St.Left / 3.94)) * 10), idUzytkownik)
            mParametry.Zapisz("prawymargin", CStr(CLng((St.Right / 3.94)) * 10), idUzytkownik)
            mParametry.Zapisz("goramargin", CStr(CLng((St.Top / 3.94)) * 10), idUzytkownik)
            mParametry.Zapisz("dolmargin", CStr(CLng((St.Bottom / 3.94)) * 10), idUzytkownik)
            mParametry.Zapisz("drukrozsp", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukrozsplandscape", CStr(_PDoc.DefaultPageSettings.Landscape), idUzytkownik)
            ' Kind is stored as an integer so the loop above can match it on the next call.
            mParametry.Zapisz("drukrozspPaperSize", CStr(CInt(_PDoc.DefaultPageSettings.PaperSize.Kind)), idUzytkownik)

            _podglad = True
            ' The date texts go through as typed, and an empty box means that end of the range is
            ' open.
            Dim Wyd As wydrukWNieRozliczonaProforma = New wydrukWNieRozliczonaProforma(mBaza, Glo, Rodz, LinkW.Text, txtOd.Text, txtDo.Text)
            Wyd.MdiParent = Glo
            If typ = 0 Then
                ' In preview mode the report form is shown as an MDI child of Glo after Podglad
                ' prepares it.
                Wyd.Podglad(St, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                Wyd.Show()
            Else
                Wyd.Drukuj(St, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            ' Any failure clears the saved printer name, so the next attempt falls back to the
            ' default printer.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukrozsp", "", idUzytkownik)
        End Try
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        ' "Terminowe" starts the range at today and leaves the end open. CStr formats the date in
        ' the current culture.
        Dim dz As Date = Now.Date
        txtOd.Text = CStr(dz)
        txtDo.Text = ""
    End Sub

    ''' <summary>
    ''' Sets an open start with the range ending yesterday; if today is the 10th, txtDo gets the
    ''' 9th.
    ''' </summary>
    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim dz As Date = Now.Date
        dz = dz.AddDays(-1)
        txtOd.Text = ""
        txtDo.Text = CStr(dz)
    End Sub


    ''' <summary>
    ''' Clearing both boxes removes every date limit.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        txtDo.Text = ""
        txtOd.Text = ""
    End Sub

    Private Sub lblW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblW.Click
        ' The label text itself holds the date mode, and btOkres compares against these exact
        ' strings. Any wording change must match in all of these places.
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
        ' Only a normal window's position is saved, because a minimized or maximized window
        ' reports coordinates that would misplace the form on Load.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftWRS", CStr(.Left), idUzytkownik)
            mParametry.Zapisz("topWRS", CStr(.Top), idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' The size and position of the preview window are saved under per-user keys only when it
        ' closes in normal state.
        If Me.previewDialog.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me.previewDialog
            mParametry.Zapisz("heightdruk", CStr(.Height), idUzytkownik)
            mParametry.Zapisz("widthdruk", CStr(.Width), idUzytkownik)
            mParametry.Zapisz("leftdruk", CStr(.Left), idUzytkownik)
            mParametry.Zapisz("topdruk", CStr(.Top), idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview. Enter calls Drukuj(1), which runs the whole printer and page
        ' setup sequence again before printing.
        If e.KeyChar = Chr(27) Then previewDialog.Close()
        If e.KeyChar = ControlChars.Cr Then Drukuj(1)
    End Sub
End Class
