''' <summary>
''' Collects a date range and sends a report built by wydrukWObrotyTowarow either to preview or to
''' the printer, using page settings stored per user. The constructor stores the database handle,
''' the search text and the parent object before InitializeComponent runs. Load restores the saved
''' window position and loads company data. Drukuj rebuilds the print document from the stored
''' printer, orientation, paper size and margins, shows the printer and page setup dialogs, saves
''' the chosen values back, and passes them to a new report form. Closing this form or the preview
''' dialog saves its geometry only in the normal window state.
''' </summary>
Public Class frmWZyskiTowarow
    Inherits cWydruk
    Dim Firma As cFirma

    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Private pageSetup As System.Windows.Forms.PageSetupDialog

    ''' <summary>
    ''' Search text taken from the constructor and passed unchanged to the report form.
    ''' </summary>
    Dim mSzukana As String

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Szukana As String)
        MyBase.New()

        mBaza = baza
        mSzukana = Szukana
        ' Glo is later used as MdiParent of the report form, so gl must be an MDI container.
        Glo = gl
        '
        ' Windows Form Designer support
        '
        InitializeComponent()
    End Sub

    Private Sub frmWZyskiTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Position comes from per-user keys leftWST and topWST, which are written back in
            ' frmWZyskiTowarow_Closed.
            .Left = mDanePodstawowe.mParametry.CzyJest("leftWST", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topWST", mDanePodstawowe.idUzytkownik)
        End With
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub

    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        ' The context menu opens at an offset of (-20, 20) from the clicked button's top-left
        ' corner.
        Dim pozycja As New System.Drawing.Point(-20, 20)
        Me.ContextMenu1.Show(sender, pozycja)
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub

    ''' <summary>
    ''' A typ of 0 previews and any other value prints. Any exception thrown in the outer Try is
    ''' shown in a message box and clears the stored printer name "drukzysk", so the next call uses
    ''' the default printer.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' These objects are released from a previous call. On the first call they are Nothing,
            ' and the empty Catch blocks absorb the resulting exception.
            Try
                Me._PDoc.Dispose()
            Catch
            End Try
            Try
                Me.previewDialog.Dispose()
            Catch
            End Try
            Try
                Me.pageSetup.Dispose()
            Catch
            End Try
            _podglad = True

            Me._PDoc = New System.Drawing.Printing.PrintDocument
            ' An empty stored name leaves the system default printer selected.
            If mDanePodstawowe.mParametry.CzyJest("drukzysk", mDanePodstawowe.idUzytkownik) <> "" Then
                Me._PDoc.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukzysk", mDanePodstawowe.idUzytkownik)
            End If
            Me._PDoc.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukzysklandscape", mDanePodstawowe.idUzytkownik)
            ' A stored Kind of 0 means no saved paper size. Otherwise the first printer paper size
            ' with a matching Kind is used, and the printer default is kept if none matches.
            If mDanePodstawowe.mParametry.CzyJest("drukzyskPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                For Each aPaper As System.Drawing.Printing.PaperSize In Me._PDoc.PrinterSettings.PaperSizes
                    If aPaper.Kind = mDanePodstawowe.mParametry.CzyJest("drukzyskPaperSize", mDanePodstawowe.idUzytkownik) Then
                        Me._PDoc.DefaultPageSettings.PaperSize = aPaper
                        Exit For
                    End If
                Next
            End If
            Me.previewDialog = New System.Windows.Forms.PrintPreviewDialog
            Me.pageSetup = New System.Windows.Forms.PageSetupDialog

            Lp = 0
            Me.pageSetup.Document = Me._PDoc
            Dim aMargins As New System.Drawing.Printing.Margins
            Dim aMargin As String

            ' Each margin is in hundredths of an inch. An empty or non-numeric stored value falls
            ' back to 100, which is one inch.
            aMargin = mDanePodstawowe.mParametry.CzyJest("lewymargin", mDanePodstawowe.idUzytkownik)
            Try
                If aMargin <> "" Then
                    aMargins.Left = CInt(aMargin)
                Else
                    aMargins.Left = 100
                End If
            Catch
                aMargins.Left = 100
            End Try

            aMargin = mDanePodstawowe.mParametry.CzyJest("prawymargin", mDanePodstawowe.idUzytkownik)
            Try
                If aMargin <> "" Then
                    aMargins.Right = CInt(aMargin)
                Else
                    aMargins.Right = 100
                End If
            Catch
                aMargins.Right = 100
            End Try

            aMargin = mDanePodstawowe.mParametry.CzyJest("goramargin", mDanePodstawowe.idUzytkownik)
            Try
                If aMargin <> "" Then
                    aMargins.Top = CInt(aMargin)
                Else
                    aMargins.Top = 100
                End If
            Catch
                aMargins.Top = 100
            End Try

            aMargin = mDanePodstawowe.mParametry.CzyJest("dolmargin", mDanePodstawowe.idUzytkownik)
            Try
                If aMargin <> "" Then
                    aMargins.Bottom = CInt(aMargin)
                Else
                    aMargins.Bottom = 100
                End If
            Catch
                aMargins.Bottom = 100
            End Try
            Me._PDoc.DefaultPageSettings.Margins = aMargins
            ' If printer choice is enabled, the print dialog comes first and Cancel ends the whole
            ' operation. The page setup's printer button is then hidden because the printer has
            ' already been chosen.
            If mDanePodstawowe.WyborDrukarki Then
                Dim aD As New System.Windows.Forms.PrintDialog
                aD.Document = Me._PDoc
                aD.AllowPrintToFile = False
                Dim aR As System.Windows.Forms.DialogResult
                aR = aD.ShowDialog
                If aR = Windows.Forms.DialogResult.Cancel Then
                    Return
                End If
                pageSetup.AllowPrinter = False
            End If

            Dim result As DialogResult = pageSetup.ShowDialog()
            If result = DialogResult.Cancel Then
                Return
            End If
            ' Margins are read again because the page setup dialog may have changed them.
            aMargins = Me._PDoc.DefaultPageSettings.Margins

            ' For example, a Left of 100 gives 100 / 3.94 = 25.38, CLng rounds that to 25, and 250
            ' is stored.
            mDanePodstawowe.mParametry.Zapisz("lewymargin", CLng(aMargins.Left / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("prawymargin", CLng(aMargins.Right / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargin", CLng(aMargins.Top / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargin", CLng(aMargins.Bottom / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukzysk", Me._PDoc.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukzysklandscape", Me._PDoc.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukzyskPaperSize", Me._PDoc.DefaultPageSettings.PaperSize.Kind, mDanePodstawowe.idUzytkownik)

            ' The dates are passed as raw text from txtOd and txtDo and are not checked here.
            Dim frmW As New wydrukWObrotyTowarow(mBaza, Glo, Me.txtOd.Text, Me.txtDo.Text, Me.mSzukana)
            frmW.MdiParent = Glo
            ' Only the preview path shows the report form. The print path prints without showing
            ' it.
            If typ = 0 Then
                frmW.Podglad(aMargins, Me._PDoc.PrinterSettings.PrinterName, Me._PDoc.DefaultPageSettings.Landscape, Me._PDoc.DefaultPageSettings.PaperSize)
                frmW.Show()
            Else
                frmW.Drukuj(aMargins, Me._PDoc.PrinterSettings.PrinterName, Me._PDoc.DefaultPageSettings.Landscape, Me._PDoc.DefaultPageSettings.PaperSize)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukzysk", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub

    Private Sub frmWZyskiTowarow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Minimized or maximized coordinates are not stored, so the next Load gets the last normal
        ' position.
        If Me.WindowState <> FormWindowState.Normal Then Return
        With Me
            mDanePodstawowe.mParametry.Zapisz("leftWST", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topWST", .Top, mDanePodstawowe.idUzytkownik)
        End With
    End Sub

    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' The preview dialog's size and position are stored under the per-user keys heightdruk,
        ' widthdruk, leftdruk and topdruk.
        If Me.previewDialog.WindowState <> FormWindowState.Normal Then Return
        With Me.previewDialog
            mDanePodstawowe.mParametry.Zapisz("heightdruk", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthdruk", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftdruk", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topdruk", .Top, mDanePodstawowe.idUzytkownik)
        End With
    End Sub
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Escape closes the preview. Enter calls Drukuj(1), which runs the printer and page setup
        ' dialogs again before printing.
        If e.KeyChar = ChrW(27) Then
            Me.previewDialog.Close()
        End If
        If e.KeyChar = ChrW(13) Then
            Drukuj(1)
        End If
    End Sub

End Class
