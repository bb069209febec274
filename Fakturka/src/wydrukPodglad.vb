' Shows a FastReport report in a preview control on a form, with page navigation, zoom, and export
' of the same report to HTML, PDF, Excel 2007 and Word 2007 files. A caller calls NazwaPliku
' first, which stores a cleaned default file name that every export handler puts into its save
' dialog. Each export follows the same path: show the dialog, switch the cursor on the late-bound
' Glo object to a wait cursor, run the FastReport exporter, then restore the cursor. Exports work
' only when the licence level is above Demo; on Load the export buttons are enabled or disabled to
' match.
Imports System.IO
Imports FastReport
Imports FastReport.Export


Public Class wydrukPodglad
    Friend Firma As cFirma
    Friend mBaza As cBaza
    ''' <summary>
    ''' Typed as Object, so its Cursor property is found at run time through late binding. The
    ''' export methods use it to show a wait cursor during the export.
    ''' </summary>
    Friend Glo As Object
    ''' <summary>
    ''' Default file name for all four save dialogs. Only NazwaPliku sets it.
    ''' </summary>
    Friend m_nazwaPliku As String

    ''' <summary>
    ''' Stores a file-system-friendly version of the name for the save dialogs, but gives the report
    ''' its FileName unchanged.
    ''' </summary>
    Sub NazwaPliku(ByVal nazwa As String)
        ' VB does not treat a backslash as an escape character, so "\\\\" matches four backslashes
        ' in a row and turns them into one underscore before single backslashes are replaced. For
        ' example, "FV 12/3 'A'" becomes "FV_12_3_A".
        m_nazwaPliku = nazwa.ToString() _
                            .Replace(" ", "_") _
                            .Replace("\\\\", "_") _
                            .Replace("/", "_") _
                            .Replace(":", "_") _
                            .Replace("|", "_") _
                            .Replace("\", "_") _
                            .Replace("'", "") _
                            .Replace("""", "")

        ' Any error while setting the report's FileName is ignored, so the cleaned name above is
        ' still kept.
        Try
            PreviewControl1.Report.FileName = nazwa
        Catch : End Try
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    End Sub

    Private Sub btnZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomOut.Click
        PreviewControl1.ZoomOut()
    End Sub
    Private Sub btnZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZoomIn.Click
        PreviewControl1.ZoomIn()
    End Sub

    Private Sub btnFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst.Click
        PreviewControl1.First()
    End Sub

    Private Sub btnPrior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrior.Click
        PreviewControl1.Prior()
    End Sub

    Private Sub tbPageNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbPageNo.KeyDown
        ' Fires only for Enter with no modifier keys. Empty or non-numeric text is ignored.
        Dim nr As Integer
        If e.KeyData = Keys.Enter AndAlso Integer.TryParse(tbPageNo.Text, nr) Then PreviewControl1.PageNo = nr
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        PreviewControl1.Next()
    End Sub

    Private Sub btnLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast.Click
        PreviewControl1.Last()
    End Sub

    Private Sub PreviewControl1_PageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PreviewControl1.PageChanged
        ' Runs after every page change, whether it comes from the buttons or from the Enter jump
        ' in tbPageNo, so the box always shows the page the control actually displays.
        tbPageNo.Text = PreviewControl1.PageNo.ToString
    End Sub


    ''' <summary>
    ''' Any exception during export is shown to the user in a message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHtml.Click
        Try
            ' Starts the dialog with the name cleaned by NazwaPliku. When the user cancels,
            ' nothing is written and the cursor stays as it was.
            SaveFileDialog1.FileName = m_nazwaPliku

            If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Glo.Cursor = Cursors.WaitCursor

                Dim export_html As New Export.Html.HTMLExport()
                ' HTMLExport writes the rendered report to the path chosen in the dialog.
                PreviewControl1.Report.Export(export_html, SaveFileDialog1.FileName)

                Glo.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            ' Restores the cursor here as well, so a failed export does not leave the wait cursor
            ' on.
            Glo.Cursor = Cursors.Default
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Public, so code outside the form can start a PDF export. It checks the licence itself and
    ''' does nothing, without any message, when the level is Demo or lower.
    ''' </summary>
    Public Sub zapiszPDF()
        If mDanePodstawowe.Licencja > TypeLicencji.Demo Then
            Try
                SaveFileDialog2.FileName = m_nazwaPliku

                If SaveFileDialog2.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Glo.Cursor = Cursors.WaitCursor
                    Dim export_pdf As New Export.Pdf.PDFExport()
                    PreviewControl1.Report.Export(export_pdf, SaveFileDialog2.FileName)

                    Glo.Cursor = Cursors.Default
                End If
            Catch ex As Exception
                Glo.Cursor = Cursors.Default
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPdf.Click
        zapiszPDF()
    End Sub

    Public Sub New()

        ' Ta metoda wywoªania jest wymagana przez projektanta.
        InitializeComponent()

        ' Dodaj wszelkie inicjowanie po wywoªaniu elementu InitializeComponent().

    End Sub

    ''' <summary>
    ''' Exports through Excel2007Export to an Office Open XML workbook. There is no licence check
    ''' here, so this relies on Load having disabled btnExcel.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        Try
            SaveFileDialog3.FileName = m_nazwaPliku

            If SaveFileDialog3.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Glo.Cursor = Cursors.WaitCursor

                Dim export_excel As New Export.OoXML.Excel2007Export()
                PreviewControl1.Report.Export(export_excel, SaveFileDialog3.FileName)

                Glo.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Glo.Cursor = Cursors.Default
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as the Excel export but uses Word2007Export, and also relies on Load for the
    ''' licence gating of btnWord.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWord.Click
        Try
            SaveFileDialog4.FileName = m_nazwaPliku

            If SaveFileDialog4.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Glo.Cursor = Cursors.WaitCursor

                Dim export_word As New Export.OoXML.Word2007Export()
                PreviewControl1.Report.Export(export_word, SaveFileDialog4.FileName)

                Glo.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Glo.Cursor = Cursors.Default
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub wydrukPodglad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnPrint.Focus()

        ' A licence level above Demo enables all four export buttons. Demo or lower disables them,
        ' which is the only gate in front of the HTML, Excel and Word exports.
        If mDanePodstawowe.Licencja > TypeLicencji.Demo Then
            btnWord.Enabled = True
            btnExcel.Enabled = True
            btnPdf.Enabled = True
            btnHtml.Enabled = True
        Else
            btnWord.Enabled = False
            btnExcel.Enabled = False
            btnPdf.Enabled = False
            btnHtml.Enabled = False
        End If
        ' Lets the form's KeyDown handler receive keys before the focused child control does, so
        ' Escape closes the form even while tbPageNo or the preview has focus.
        Me.KeyPreview = True
    End Sub

#Region "Obrazki przyciσskania"
    ''' <summary>
    ''' Each button in this region shows its pressed image, the resource with the "2" suffix, on
    ''' MouseDown and switches back to its normal image on MouseUp.
    ''' </summary>
    Private Sub btnPrint_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrint.MouseDown
        btnPrint.Image = My.Resources.icon_drukuj2
    End Sub
    Private Sub btnPrint_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrint.MouseUp
        btnPrint.Image = My.Resources.icon_drukuj
    End Sub
    Private Sub btnPdf_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPdf.MouseDown
        btnPdf.Image = My.Resources.icon_pdf2
    End Sub
    Private Sub btnPdf_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPdf.MouseUp
        btnPdf.Image = My.Resources.icon_pdf
    End Sub
    Private Sub btnHtml_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnHtml.MouseDown
        btnHtml.Image = My.Resources.icon_html2
    End Sub
    Private Sub btnHtml_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnHtml.MouseUp
        btnHtml.Image = My.Resources.icon_html
    End Sub
    Private Sub btnExcel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnExcel.MouseDown
        btnExcel.Image = My.Resources.icon_xlsx22
    End Sub
    Private Sub btnExcel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnExcel.MouseUp
        btnExcel.Image = My.Resources.icon_xlsx
    End Sub
    Private Sub btnWord_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnWord.MouseDown
        btnWord.Image = My.Resources.icon_docx2
    End Sub
    Private Sub btnWord_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnWord.MouseUp
        btnWord.Image = My.Resources.icon_docx
    End Sub
    Private Sub btnZoomOut_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnZoomOut.MouseDown
        btnZoomOut.Image = My.Resources.icon_minus2
    End Sub
    Private Sub btnZoomOut_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnZoomOut.MouseUp
        btnZoomOut.Image = My.Resources.icon_minus
    End Sub
    Private Sub btnZoomIn_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnZoomIn.MouseDown
        btnZoomIn.Image = My.Resources.icon_plus2
    End Sub
    Private Sub btnZoomIn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnZoomIn.MouseUp
        btnZoomIn.Image = My.Resources.icon_plus
    End Sub

    Private Sub btnFirst_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFirst.MouseDown
        btnFirst.Image = My.Resources.icon_przewin_lewo_lewo2
    End Sub
    Private Sub btnFirst_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFirst.MouseUp
        btnFirst.Image = My.Resources.icon_przewin_lewo_lewo
    End Sub
    Private Sub btnPrior_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrior.MouseDown
        btnPrior.Image = My.Resources.icon_przewin_lewo2
    End Sub
    Private Sub btnPrior_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrior.MouseUp
        btnPrior.Image = My.Resources.icon_przewin_lew
    End Sub
    Private Sub btnNext_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnNext.MouseDown
        btnNext.Image = My.Resources.icon_przewin_prawo2
    End Sub
    Private Sub btnNext_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnNext.MouseUp
        btnNext.Image = My.Resources.icon_przewin_prawo
    End Sub
    Private Sub btnLast_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnLast.MouseDown
        btnLast.Image = My.Resources.icon_przewin_prawo_prawo2
    End Sub
    Private Sub btnLast_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnLast.MouseUp
        btnLast.Image = My.Resources.icon_przewin_prawo_prawo
    End Sub
#End Region

    ''' <summary>
    ''' Closes the preview when Escape is pressed. KeyPreview, set in Load, makes this work from any
    ''' control.
    ''' </summary>
    Private Sub wydrukPodglad_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Reads the whole stream as text from the start, then returns the stream to the position it
    ''' had before. For example, with a 50-byte stream at position 10, it reads all 50 bytes and
    ''' leaves the position at 10.
    ''' </summary>
    Friend Function ReadAll(ByVal memStream As MemoryStream) As String
        Dim pos As Long = memStream.Position

        memStream.Position = 0
        ' The StreamReader is not disposed, because disposing it would also close memStream, which
        ' the caller still uses. With no encoding given, it reads UTF-8 and follows a byte-order
        ' mark if there is one.
        Dim sr As New StreamReader(memStream)
        Dim data As String = sr.ReadToEnd()

        ' ReadToEnd moves the position to the end of the stream, so restoring it lets the caller
        ' continue where it left off.
        memStream.Position = pos
        Return data
    End Function

End Class
