''' <summary>
''' Lets the user pick a date range and whether it applies to payment due date or issue date, then
''' passes these, with the search text given at construction, to a wydrukWNieRozliczonaKontrahentom
''' report that is previewed or printed. Both buttons go through Drukuj. It rebuilds the print
''' document from the user's stored printer, orientation, paper size and margins, and shows the
''' optional printer dialog and then page setup. It saves the confirmed settings back before
''' creating the report. The form's own position is restored from per-user parameters on load and
''' saved on close.
''' </summary>
Public Class frmWNieRozliczonaKontrahentom
    Inherits cWydruk

    Dim Firma As cFirma
    Dim pageSetup As System.Windows.Forms.PageSetupDialog
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Dim _Przesuniecie As Long
    ''' <summary>
    ''' Search text from the constructor, handed unchanged to the report.
    ''' </summary>
    Dim mSzukana As String

#Region "zdarzenia kontrolek"
    ''' <summary>
    ''' The fields are assigned before InitializeComponent, so they are already set when
    ''' designer-created controls exist.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal Szukana As String)
        mSzukana = Szukana
        mBaza = baza
        Glo = gl
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Private Sub frmWSprzedazTowarow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        With Me
            ' Keys leftWRK and topWRK are written by the Closed handler, so the form reopens where
            ' it was last left in normal state.
            .Left = mParametry.CzyJest("leftWRK", idUzytkownik)
            .Top = mParametry.CzyJest("topWRK", idUzytkownik)
        End With
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
    End Sub
    Private Sub btOkres_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOkres.Click
        ' The menu appears 40 pixels left of and 20 pixels below the button's origin.
        Dim p As New Drawing.Point(-40, 20)
        ' Which preset menu opens depends on the exact date-basis label text, so these strings
        ' must match those set in lblW_Click and LinkW_Click.
        If LinkW.Text = "termin płatności" Then
            ContextMenu2.Show(sender, p)
        Else
            ContextMenu1.Show(sender, p)
        End If
    End Sub
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        ' Argument 1 prints directly and 0 opens a preview; Drukuj branches on exactly 0.
        Drukuj(1)
    End Sub
    Private Sub btPodglad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPodglad.Click
        Drukuj(0)
    End Sub
    Private Sub Drukuj(ByVal typ As Integer)
        Try
            Try
                ' On the first call these objects are still Nothing, so Dispose throws and the
                ' empty Catch swallows it.
                _PDoc.Dispose()
            Catch
            End Try
            Try
                previewDialog.Dispose()
            Catch
            End Try
            Try
                Me.pageSetup.Dispose()
            Catch
            End Try
            _PDoc = New System.Drawing.Printing.PrintDocument

            ' An empty stored printer name leaves the system default printer in place.
            If mParametry.CzyJest("drukrozkon", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukrozkon", idUzytkownik)
            End If
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukrozkonlandscape", idUzytkownik)
            ' Paper size is stored as its Kind number, and 0 means nothing saved. If no size on
            ' the current printer has that Kind, the default size stays.
            If mParametry.CzyJest("drukrozkonPaperSize", idUzytkownik) <> 0 Then
                For Each ps As System.Drawing.Printing.PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If ps.Kind = mParametry.CzyJest("drukrozkonPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = ps
                        Exit For
                    End If
                Next
            End If
            Me.previewDialog = New PrintPreviewDialog
            Me.pageSetup = New System.Windows.Forms.PageSetupDialog

            Lp = 0

            Me.pageSetup.Document = _PDoc

            Dim m As New System.Drawing.Printing.Margins
            ' A margin that is empty or fails to convert falls back to 100 (hundredths of an inch
            ' in Margins). The conversion error is caught per margin.
            Dim zm As String = mParametry.CzyJest("lewymargin", idUzytkownik)
            Try
                If zm <> "" Then
                    m.Left = zm
                Else
                    m.Left = 100
                End If
            Catch
                m.Left = 100
            End Try
            zm = mParametry.CzyJest("prawymargin", idUzytkownik)
            Try
                If zm <> "" Then
                    m.Right = zm
                Else
                    m.Right = 100
                End If
            Catch
                m.Right = 100
            End Try
            zm = mParametry.CzyJest("goramargin", idUzytkownik)
            Try
                If zm <> "" Then
                    m.Top = zm
                Else
                    m.Top = 100
                End If
            Catch
                m.Top = 100
            End Try
            zm = mParametry.CzyJest("dolmargin", idUzytkownik)
            Try
                If zm <> "" Then
                    m.Bottom = zm
                Else
                    m.Bottom = 100
                End If
            Catch
                m.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = m
            ' When WyborDrukarki is set, the printer is chosen first and Cancel aborts. Page setup
            ' then cannot change the printer.
            If WyborDrukarki Then
                Dim pd As New PrintDialog
                pd.Document = _PDoc
                pd.AllowPrintToFile = False
                Dim r As DialogResult = pd.ShowDialog
                If r = Windows.Forms.DialogResult.Cancel Then Exit Sub
                pageSetup.AllowPrinter = False
            End If

            Dim result As DialogResult = pageSetup.ShowDialog()

            ' Cancelling page setup exits before any setting is saved or any report is created.
            If result = Windows.Forms.DialogResult.Cancel Then Exit Sub
            m = _PDoc.DefaultPageSettings.Margins
            ' Each margin is divided by 3.94, rounded and multiplied by 10. For example, 100 gives
            ' 25.38, which rounds to 25 and is stored as 250.
            mParametry.Zapisz("lewymargin", CLng(m.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymargin", CLng(m.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramargin", CLng(m.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmargin", CLng(m.Bottom / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("drukrozkon", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukrozkonlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukrozkonPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' Date fields are passed as raw text, so empty means an open end. The date-basis label
            ' text goes along as well.
            Dim wydruk As New wydrukWNieRozliczonaKontrahentom(mBaza, Glo, txtOd.Text, txtDo.Text, mSzukana, LinkW.Text)
            wydruk.MdiParent = Glo
            ' A preview opens as an MDI child of Glo. Otherwise the report prints without being
            ' shown.
            If typ = 0 Then
                wydruk.Podglad(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                wydruk.Show()
            Else
                wydruk.Drukuj(m, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
            End If

        Catch ex As Exception
            ' After any failure the stored printer name is cleared, so the next attempt starts
            ' from the default printer.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukrozkon", "", idUzytkownik)
        End Try
    End Sub
    Private Sub MenuItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Dim Today As Date = Now.Date
        ' The range has no start and ends yesterday.
        Today = Today.AddDays(-1)
        txtOd.Text = ""
        txtDo.Text = Today
    End Sub
    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim Today As Date = Now.Date
        ' The range starts today with no end.
        txtOd.Text = Today
        txtDo.Text = ""
    End Sub
    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        txtDo.Text = ""
        txtOd.Text = ""
    End Sub
    Private Sub lblW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblW.Click
        ' Clicking either the label or the link toggles the same two values.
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
    Private Sub frmWNieRozliczonaKontrahentom_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Position is saved only in normal state, so coordinates of a minimized or maximized
        ' window are not kept.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftWRK", .Left, idUzytkownik)
            mParametry.Zapisz("topWRK", .Top, idUzytkownik)
        End With
    End Sub
    Private Sub previewDialog_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles previewDialog.Closed
        ' As with the form, size and position are saved only when the dialog is in normal state.
        If Me.previewDialog.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me.previewDialog
            mParametry.Zapisz("heightdruk", .Height, idUzytkownik)
            mParametry.Zapisz("widthdruk", .Width, idUzytkownik)
            mParametry.Zapisz("leftdruk", .Left, idUzytkownik)
            mParametry.Zapisz("topdruk", .Top, idUzytkownik)
        End With
    End Sub
    Private Sub previewDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles previewDialog.KeyPress
        ' Esc closes the preview. Enter calls Drukuj(1), which runs the full dialog sequence again
        ' before printing.
        If e.KeyChar = Chr(27) Then Me.previewDialog.Close()
        If e.KeyChar = Chr(13) Then
            Drukuj(1)
        End If
    End Sub
#End Region

End Class
