''' <summary>
''' A form that collects the column choices for a goods price list and opens a wydrukWCennik window
''' with them. Drukuj rebuilds the PrintDocument on every call. It loads the printer, orientation,
''' paper size and margins from per-user parameters, lets the user confirm them in the print and
''' page-setup dialogs, saves what was chosen, and passes the final settings to the report window.
''' The form's own position is loaded on Load and saved on Closed. The preview dialog's size and
''' position are saved whenever it closes in the normal window state.
''' </summary>
Public Class frmWCennik
    Inherits cWydruk

    Dim pageSetup As System.Windows.Forms.PageSetupDialog
    Dim obj As frmListaTowarow

    Private _Przesuniecie As Long
    ''' <summary>
    ''' Stores the database and main window in fields that Drukuj later passes on, and hides the
    ''' date-range controls so only the column checkboxes and buttons stay visible.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal lista As Object, ByVal gl As Object)
        mBaza = baza
        ' The customer's sales list also opens this window; it holds no goods ids, so obj stays
        ' Nothing there and the price list comes out empty.
        obj = TryCast(lista, frmListaTowarow)
        Glo = gl
        InitializeComponent()
        btOkres.Visible = False
        Label2.Visible = False
        txtOd.Visible = False
        txtDo.Visible = False
        Label3.Visible = False
    End Sub

    Friend WithEvents previewDialog As PrintPreviewDialog

    Private Sub btPodglad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    Private Sub Drukuj(ByVal typ As Integer)


        ' Each run disposes the objects from the previous run. The empty Catch blocks absorb the
        ' NullReferenceException thrown on the first run, when these fields are still Nothing.
        Try
            Try
                _PDoc.Dispose()
            Catch : End Try
            Try
                previewDialog.Dispose()
            Catch : End Try
            Try
                pageSetup.Dispose()
            Catch : End Try
            _PDoc = New System.Drawing.Printing.PrintDocument()
            ' An empty saved name leaves the document on the system default printer.
            If mParametry.CzyJest("drukcennik", idUzytkownik) <> "" Then _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukcennik", idUzytkownik)
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukcenniklandscape", idUzytkownik)

            ' The paper size is stored as a PaperKind number, and 0 means nothing was saved. The
            ' loop takes the first paper size of the printer whose Kind matches. If none matches,
            ' the printer's default paper stays.
            If mParametry.CzyJest("drukcennikPaperSize", idUzytkownik) <> 0 Then
                For Each ps As Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mParametry.CzyJest("drukcennikPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            previewDialog = New PrintPreviewDialog()
            pageSetup = New PageSetupDialog

            Lp = 0

            pageSetup.Document = _PDoc
            'ustawianie marginesow w drukowaniu
            Dim poMargines As System.Drawing.Printing.Margins = New System.Drawing.Printing.Margins()
            ' Margins are in hundredths of an inch. A missing value gives 100. A value that cannot
            ' convert throws, and the Catch also sets 100.
            Dim pomg As String = mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                If (pomg <> "") Then
                    poMargines.Left = pomg
                Else
                    poMargines.Left = 100
                End If
            Catch
                poMargines.Left = 100
            End Try
            pomg = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If (pomg <> "") Then
                    poMargines.Right = pomg
                Else
                    poMargines.Right = 100
                End If
            Catch
                poMargines.Right = 100
            End Try

            pomg = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If (pomg <> "") Then
                    poMargines.Top = pomg
                Else
                    poMargines.Top = 100
                End If
            Catch
                poMargines.Top = 100
            End Try

            pomg = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If (pomg <> "") Then
                    poMargines.Bottom = pomg
                Else
                    poMargines.Bottom = 100
                End If
            Catch
                poMargines.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = poMargines

            ' When printer choice is on, the print dialog comes first, and Cancel leaves before
            ' anything is saved. AllowPrinter is then turned off so the page-setup dialog does not
            ' offer the printer choice a second time.
            If WyborDrukarki Then 'gdy wybieramy drukarke
                ' Open a PrintDialog
                Dim tmpPDialog As PrintDialog
                tmpPDialog = New PrintDialog
                tmpPDialog.Document = _PDoc
                tmpPDialog.AllowPrintToFile = False
                Dim tmpPDialogResult As DialogResult = tmpPDialog.ShowDialog()
                tmpPDialog.Dispose()
                If tmpPDialogResult = DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If

            ' Open a PageSetupDialog
            Dim tmpDialogResult As DialogResult = pageSetup.ShowDialog()
            ' Cancel here also leaves before any setting is saved.
            If tmpDialogResult = DialogResult.Cancel Then
                Exit Sub
            End If
            ' Reads the margins back because the page-setup dialog writes the user's edits into
            ' DefaultPageSettings.
            poMargines = _PDoc.DefaultPageSettings.Margins
            'zapisywanie ustawien
            mParametry.Zapisz("lewymargin", CLng(poMargines.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymargin", CLng(poMargines.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramargin", CLng(poMargines.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmargin", CLng(poMargines.Bottom / 3.94) * 10, idUzytkownik)
            ' Saving the printer, orientation and paper kind lets the start of the next run
            ' restore them.
            mParametry.Zapisz("drukcennik", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukcenniklandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukcennikPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            'zsilanie danych do wydruku
            Dim frm As wydrukWCennik = New wydrukWCennik(mBaza, Glo, obj, cbNazwa.Checked, cbKod.Checked, cbA.Checked, cbB.Checked, cbC.Checked, cbD.Checked, cbNetto.Checked, cbBrutto.Checked)
            frm.MdiParent = Glo
            ' The report window receives the margins, printer, orientation and paper size as they
            ' stand after both dialogs.
            frm.Podglad(poMargines, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            frm.Show()

        Catch ex As Exception
            ' After any error, the saved printer name is cleared, so the next run falls back to
            ' the default printer.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukcennik", "", idUzytkownik)
        End Try
    End Sub
    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    Private Sub frmWCennik_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Loads the position that frmWCennik_Closed saved.
            .Left = mParametry.CzyJest("leftWC", idUzytkownik)
            .Top = mParametry.CzyJest("topWC", idUzytkownik)
        End With
    End Sub

    Private Sub frmWCennik_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' A minimized or maximized window reports bounds that are not its normal placement, so
        ' nothing is saved in those states.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftWC", .Left, idUzytkownik)
            mParametry.Zapisz("topWC", .Top, idUzytkownik)
        End With
    End Sub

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
    ''' Escape closes the preview. Enter calls Drukuj(1), which repeats the whole sequence,
    ''' including both dialogs.
    ''' </summary>
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        If e.KeyChar = Chr(Keys.Escape) Then previewDialog.Close()
        If e.KeyChar = Chr(Keys.Enter) Then Drukuj(1)
    End Sub
End Class
