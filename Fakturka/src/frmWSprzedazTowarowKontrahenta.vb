' Collects a date range and print settings, then opens a report of goods sold to a contractor, or
' bought from a supplier, depending on the kind passed in. The constructor stores the database,
' the main window, the contractor id and the kind. Load restores the form position from per-user
' parameters. The print and preview buttons both run Drukuj. Drukuj rebuilds the print document
' and dialogs, applies the stored printer, orientation, paper and margins, and shows the dialogs.
' It then saves the choices back and passes them to a wydrukWSprzedazTowarowKontrahenta form.
Imports System.Drawing.Printing

Public Class frmWSprzedazTowarowKontrahenta
    Inherits Fakturka.cWydruk

    Private Firma As cFirma

    ''' <summary>
    ''' Fields are set before InitializeComponent. A rodz of 0 gives the sales title, and any other
    ''' value gives the purchases title.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal id As Long, ByVal rodz As Integer)
        mBaza = baza
        rodzaj = rodz
        Glo = gl
        idK = id
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        If rodzaj = 0 Then Me.Text = "Sprzedaż towarów dla kontrahenta" Else Me.Text = "Zakupy towarów od dostawcy"
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Contractor id, passed unchanged to the report built in Drukuj.
    ''' </summary>
    Friend idK As Long
    Private rodzaj As Integer




    Private Sub frmWSprzedazTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Reads the keys leftWSK and topWSK, which are the same keys the Closed handler
            ' writes.
            .Left = mDanePodstawowe.mParametry.CzyJest("leftWSK", idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topWSK", idUzytkownik)
        End With
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub
    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        ' Opens the period menu at an offset of 20 left and 20 down from the button's corner.
        Dim pozycja As New Point(-20, 20)
        ContextMenu1.Show(CType(sender, Control), pozycja)
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub
    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    ''' <summary>
    ''' A typ of 0 gives a preview, and any other value prints directly.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' Each Dispose has an empty Catch, so a failure on an earlier instance, or on one
            ' never created, does not stop a new run.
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
            _PDoc = New Printing.PrintDocument 'ükryta właściwoć, ustawia się z modułu cWydruki
            'pobierz nazwę drukarki
            If mDanePodstawowe.mParametry.CzyJest("drukspk", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukspk", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukspklandscape", idUzytkownik)
            ' A stored Kind of 0 skips the search. Otherwise the first installed PaperSize with a
            ' matching Kind is used, and if none matches the default paper stays.
            If mDanePodstawowe.mParametry.CzyJest("drukspkPaperSize", idUzytkownik) <> 0 Then
                For Each ps As Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mDanePodstawowe.mParametry.CzyJest("drukspkPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog


            Lp = 0
            pageSetup.Document = _PDoc
            ' Each side takes the stored text when it is not empty. Empty or unconvertible text
            ' falls back to 100, which is 100 hundredths of an inch in Margins units.
            Dim marg As New System.Drawing.Printing.Margins
            Dim tmo As String
            tmo = mDanePodstawowe.mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                If tmo <> "" Then
                    marg.Left = tmo
                Else
                    marg.Left = 100
                End If
            Catch
                marg.Left = 100
            End Try
            tmo = mDanePodstawowe.mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If tmo <> "" Then
                    marg.Right = tmo
                Else
                    marg.Right = 100
                End If
            Catch
                marg.Right = 100
            End Try
            tmo = mDanePodstawowe.mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If tmo <> "" Then
                    marg.Top = tmo
                Else
                    marg.Top = 100
                End If
            Catch
                marg.Top = 100
            End Try
            tmo = mDanePodstawowe.mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If tmo <> "" Then
                    marg.Bottom = tmo
                Else
                    marg.Bottom = 100
                End If
            Catch
                marg.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = marg

            ' When printer choice is on, the print dialog comes first and Cancel ends the run. The
            ' page setup then hides its printer button, since the printer is already chosen.
            If WyborDrukarki Then
                Dim printDlg As New Windows.Forms.PrintDialog
                printDlg.Document = _PDoc
                printDlg.AllowPrintToFile = False

                Dim res As DialogResult = printDlg.ShowDialog()
                If res = DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim res2 As DialogResult = pageSetup.ShowDialog()

            ' Cancelling page setup ends the run before any setting is saved or a report is built.
            If res2 = DialogResult.Cancel Then
                Exit Sub
            End If

            'ustawienia pageSetup
            marg = _PDoc.DefaultPageSettings.Margins
            ' Divides each margin by 3.94, rounds it with CLng and multiplies by 10. For example,
            ' a Left of 100 gives 25.38, then 25, and "250" is stored. The next run reads that
            ' value straight into marg.Left.
            mDanePodstawowe.mParametry.Zapisz("lewymargin", CStr(CLng(marg.Left / 3.94) * 10), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargin", CStr(CLng(marg.Right / 3.94) * 10), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargin", CStr(CLng(marg.Top / 3.94) * 10), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargin", CStr(CLng(marg.Bottom / 3.94) * 10), idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukspk", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukspklandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukspkPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)
            ' The date range goes to the report as the raw text of txtOd and txtDo.
            Dim tmpRap As wydrukWSprzedazTowarowKontrahenta = New wydrukWSprzedazTowarowKontrahenta(mBaza, Glo, idK, rodzaj, txtOd.Text, txtDo.Text)
            tmpRap.MdiParent = Glo
            ' A preview calls Podglad and shows the report as an MDI child of Glo. Printing calls
            ' Drukuj and never shows the form.
            If typ = 0 Then
                tmpRap.Podglad(marg, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                tmpRap.Show()
            Else
                tmpRap.Drukuj(marg, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukspk", "", idUzytkownik)
        End Try
    End Sub
    Private Sub frmWSprzedazKontrahentom_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Coordinates are saved only in the Normal state, so minimized or maximized positions are
        ' never stored.
        If Not Me.WindowState = FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("leftWSK", .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topWSK", .Top, idUzytkownik)
        End With
    End Sub
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' Size and position of the preview are saved under the heightdruk, widthdruk, leftdruk and
        ' topdruk keys, but only in the Normal state.
        If previewDialog.WindowState = FormWindowState.Normal Then
            With previewDialog
                mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, idUzytkownik)
            End With
        End If
    End Sub
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview. Enter starts a new print run through Drukuj(1), which shows the
        ' dialogs again.
        If e.KeyChar = Chr(27) Then 'Esc
            previewDialog.Close()
        End If
        If e.KeyChar = ControlChars.Cr Then
            Drukuj(1)
        End If


    End Sub

    ''' <summary>
    ''' WithEvents re-attaches the Closed and KeyPress handlers to each new dialog that Drukuj
    ''' assigns.
    ''' </summary>
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Private pageSetup As System.Windows.Forms.PageSetupDialog
End Class
