' Collects printer, paper, orientation and margin settings, then hands them, with the txtOd/txtDo
' range and the search text, to a wydrukWSprzedazKontahentom form for preview or printing.
' Settings are read with mParametry.CzyJest and written with mParametry.Zapisz under per-user keys
' for idUzytkownik, so values saved in one run become the next run's defaults. Both print buttons
' go through Drukuj, which runs its dialogs before saving anything or creating the report form.
' The form's own position is saved on close and restored on load.
Partial Public Class frmWSprzedazKontrahentom
    Dim Firma As cFirma
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Dim pageSetup As System.Windows.Forms.PageSetupDialog
    ''' <summary>
    ''' Search text from the constructor, passed unchanged to the report form.
    ''' </summary>
    Dim mSzukana As String

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Szukana As String)

        MyBase.New()

        ' These fields are set before InitializeComponent, so they are already available when Load
        ' runs.
        mBaza = baza
        mSzukana = Szukana
        Glo = gl

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmWSprzedazTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Restores the position that the Closed handler saved under the same keys.
            .Left = CInt(mParametry.CzyJest("leftWSK", idUzytkownik))
            .Top = CInt(mParametry.CzyJest("topWSK", idUzytkownik))
        End With
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub

    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        Dim pos As New System.Drawing.Point(-20, 20)
        ' Opens the menu just below the clicked button, 20 pixels to the left of its corner.
        Me.ContextMenu1.Show(CType(sender, Control), pos)
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Drukuj(1)
    End Sub

    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    ''' <summary>
    ''' A typ of 0 opens a preview; any other value prints directly.
    ''' </summary>
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            ' On the first call these objects are still Nothing, and the empty Catch swallows the
            ' resulting error; later calls release the previous run's objects.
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
            ' An empty stored name keeps the system default printer; the Catch at the end clears
            ' this key after a failure.
            If mParametry.CzyJest("drukspk", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = CStr(mParametry.CzyJest("drukspk", idUzytkownik))
            End If
            _PDoc.DefaultPageSettings.Landscape = CBool(mParametry.CzyJest("drukspklandscape", idUzytkownik))
            ' The stored value is the integer paper kind saved below. Zero skips the search, the
            ' first matching size in the printer's list is used, and if nothing matches the
            ' default size stays.
            If mParametry.CzyJest("drukspkPaperSize", idUzytkownik) <> 0 Then
                For Each p As Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If p.Kind = mParametry.CzyJest("drukspkPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = p
                        Exit For
                    End If
                Next
            End If
            previewDialog = New System.Windows.Forms.PrintPreviewDialog
            pageSetup = New System.Windows.Forms.PageSetupDialog
            Lp = 0
            pageSetup.Document = _PDoc
            Dim Margins As New Drawing.Printing.Margins
            Dim s As String
            ' Each margin falls back to 100 when its key is empty or its value cannot be converted
            ' to an integer.
            s = CStr(mParametry.CzyJest("lewymargin", idUzytkownik))
            Try
                If s <> "" Then
                    Margins.Left = CInt(s)
                Else
                    Margins.Left = 100
                End If
            Catch
                Margins.Left = 100
            End Try
            s = CStr(mParametry.CzyJest("prawymargin", idUzytkownik))
            Try
                If s <> "" Then
                    Margins.Right = CInt(s)
                Else
                    Margins.Right = 100
                End If
            Catch
                Margins.Right = 100
            End Try
            s = CStr(mParametry.CzyJest("goramargin", idUzytkownik))
            Try
                If s <> "" Then
                    Margins.Top = CInt(s)
                Else
                    Margins.Top = 100
                End If
            Catch
                Margins.Top = 100
            End Try
            s = CStr(mParametry.CzyJest("dolmargin", idUzytkownik))
            Try
                If s <> "" Then
                    Margins.Bottom = CInt(s)
                Else
                    Margins.Bottom = 100
                End If
            Catch
                Margins.Bottom = 100
            End Try
            _PDoc.DefaultPageSettings.Margins = Margins
            ' When WyborDrukarki is set, the printer dialog comes first and cancelling it abandons
            ' the print. Page setup then hides its printer button, so the chosen printer stays
            ' fixed.
            If WyborDrukarki = True Then
                Dim dia As New System.Windows.Forms.PrintDialog
                dia.Document = _PDoc
                dia.AllowPrintToFile = False
                Dim r As DialogResult = dia.ShowDialog()
                dia.Dispose()
                If r = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
                pageSetup.AllowPrinter = False
            End If
            Dim res As DialogResult = pageSetup.ShowDialog()
            ' Cancelling here exits before any setting is saved.
            If res = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            Margins = _PDoc.DefaultPageSettings.Margins
            ' Each margin is divided by 3.94, rounded to a whole number and multiplied by ten; for
            ' example, 100 gives 25.38, which rounds to 25 and is stored as "250".
            mParametry.Zapisz("lewymargin", CStr(CLng(Margins.Left / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("prawymargin", CStr(CLng(Margins.Right / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("goramargin", CStr(CLng(Margins.Top / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("dolmargin", CStr(CLng(Margins.Bottom / 3.94) * 10), idUzytkownik)
            mParametry.Zapisz("drukspk", _PDoc.PrinterSettings.PrinterName(), idUzytkownik)
            mParametry.Zapisz("drukspklandscape", CStr(_PDoc.DefaultPageSettings.Landscape), idUzytkownik)
            mParametry.Zapisz("drukspkPaperSize", CStr(CInt(_PDoc.DefaultPageSettings.PaperSize.Kind)), idUzytkownik)
            ' The report form receives the period text boxes as they stand. Glo must be a Form for
            ' the MdiParent cast to succeed.
            Dim w As New wydrukWSprzedazKontahentom(mBaza, Glo, txtOd.Text, txtDo.Text, mSzukana)
            w.MdiParent = CType(Glo, Form)
            If typ = 0 Then
                w.Podglad(Margins, _PDoc.PrinterSettings.PrinterName(), _PDoc.DefaultPageSettings.Landscape(), _PDoc.DefaultPageSettings.PaperSize())
                w.Show()
            Else
                w.Drukuj(Margins, _PDoc.PrinterSettings.PrinterName(), _PDoc.DefaultPageSettings.Landscape(), _PDoc.DefaultPageSettings.PaperSize())
            End If
        Catch ex As Exception
            ' On any failure, the stored printer name is cleared so the next attempt starts from
            ' the default printer.
            MsgBox(ex.Message())
            mParametry.Zapisz("drukspk", "", idUzytkownik)
        End Try
    End Sub
    Private Sub frmWSprzedazKontrahentom_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Saves the position only in the normal window state, because minimized or maximized
        ' coordinates would restore the form in the wrong place.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftWSK", CStr(.Left), idUzytkownik)
            mParametry.Zapisz("topWSK", CStr(.Top), idUzytkownik)
        End With
    End Sub
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' Like the form itself, the preview's size and position are saved only in the normal
        ' window state.
        If previewDialog.WindowState <> FormWindowState.Normal Then Exit Sub
        With previewDialog
            mParametry.Zapisz("heightdruk", CStr(.Height), idUzytkownik)
            mParametry.Zapisz("widthdruk", CStr(.Width), idUzytkownik)
            mParametry.Zapisz("leftdruk", CStr(.Left), idUzytkownik)
            mParametry.Zapisz("topdruk", CStr(.Top), idUzytkownik)
        End With
    End Sub
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview, and Enter starts a direct print through Drukuj, which replaces
        ' previewDialog with a new instance.
        If e.KeyChar = Chr(27) Then
            previewDialog.Close()
        End If
        If e.KeyChar = Chr(13) Then
            Drukuj(1)
        End If
    End Sub
End Class
