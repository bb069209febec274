<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wydrukPodglad
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wydrukPodglad))
        Me.PreviewControl1 = New FastReport.Preview.PreviewControl
        Me.btnPrint = New System.Windows.Forms.Button
        Me.tbPageNo = New System.Windows.Forms.TextBox
        Me.btnZoomIn = New System.Windows.Forms.Button
        Me.btnLast = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrior = New System.Windows.Forms.Button
        Me.btnFirst = New System.Windows.Forms.Button
        Me.btnZoomOut = New System.Windows.Forms.Button
        Me.btnHtml = New System.Windows.Forms.Button
        Me.btnPdf = New System.Windows.Forms.Button
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog
        Me.btnExcel = New System.Windows.Forms.Button
        Me.SaveFileDialog3 = New System.Windows.Forms.SaveFileDialog
        Me.btnWord = New System.Windows.Forms.Button
        Me.SaveFileDialog4 = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'PreviewControl1
        '
        Me.PreviewControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreviewControl1.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.PreviewControl1.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PreviewControl1.Location = New System.Drawing.Point(12, 76)
        Me.PreviewControl1.Name = "PreviewControl1"
        Me.PreviewControl1.PageOffset = New System.Drawing.Point(10, 10)
        Me.PreviewControl1.Size = New System.Drawing.Size(865, 512)
        Me.PreviewControl1.StatusbarVisible = False
        Me.PreviewControl1.TabIndex = 12
        Me.PreviewControl1.ToolbarVisible = False
        Me.PreviewControl1.UIStyle = FastReport.Utils.UIStyle.VisualStudio2005
        '
        'btnPrint
        '
        Me.btnPrint.Image = My.Resources.Resources.icon_drukuj
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPrint.Location = New System.Drawing.Point(12, 12)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 58)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Text = "Drukuj (F12)"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'tbPageNo
        '
        Me.tbPageNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPageNo.Location = New System.Drawing.Point(735, 31)
        Me.tbPageNo.Name = "tbPageNo"
        Me.tbPageNo.Size = New System.Drawing.Size(40, 20)
        Me.tbPageNo.TabIndex = 11
        '
        'btnZoomIn
        '
        Me.btnZoomIn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZoomIn.FlatAppearance.BorderSize = 0
        Me.btnZoomIn.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnZoomIn.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnZoomIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZoomIn.Image = My.Resources.Resources.icon_plus
        Me.btnZoomIn.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnZoomIn.Location = New System.Drawing.Point(561, 17)
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.Size = New System.Drawing.Size(45, 45)
        Me.btnZoomIn.TabIndex = 6
        Me.btnZoomIn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnZoomIn.UseVisualStyleBackColor = True
        '
        'btnLast
        '
        Me.btnLast.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLast.FlatAppearance.BorderSize = 0
        Me.btnLast.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnLast.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnLast.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast.Image = My.Resources.Resources.icon_przewin_prawo_prawo
        Me.btnLast.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLast.Location = New System.Drawing.Point(832, 17)
        Me.btnLast.Name = "btnLast"
        Me.btnLast.Size = New System.Drawing.Size(45, 45)
        Me.btnLast.TabIndex = 10
        Me.btnLast.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLast.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.FlatAppearance.BorderSize = 0
        Me.btnNext.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnNext.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Image = My.Resources.Resources.icon_przewin_prawo
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnNext.Location = New System.Drawing.Point(781, 17)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(45, 45)
        Me.btnNext.TabIndex = 9
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrior
        '
        Me.btnPrior.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrior.FlatAppearance.BorderSize = 0
        Me.btnPrior.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnPrior.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnPrior.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrior.Image = My.Resources.Resources.icon_przewin_lew
        Me.btnPrior.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPrior.Location = New System.Drawing.Point(684, 17)
        Me.btnPrior.Name = "btnPrior"
        Me.btnPrior.Size = New System.Drawing.Size(45, 45)
        Me.btnPrior.TabIndex = 8
        Me.btnPrior.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPrior.UseVisualStyleBackColor = True
        '
        'btnFirst
        '
        Me.btnFirst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFirst.FlatAppearance.BorderSize = 0
        Me.btnFirst.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnFirst.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnFirst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst.Image = My.Resources.Resources.icon_przewin_lewo_lewo
        Me.btnFirst.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnFirst.Location = New System.Drawing.Point(633, 17)
        Me.btnFirst.Name = "btnFirst"
        Me.btnFirst.Size = New System.Drawing.Size(45, 45)
        Me.btnFirst.TabIndex = 7
        Me.btnFirst.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFirst.UseVisualStyleBackColor = True
        '
        'btnZoomOut
        '
        Me.btnZoomOut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZoomOut.FlatAppearance.BorderSize = 0
        Me.btnZoomOut.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btnZoomOut.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnZoomOut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZoomOut.Image = My.Resources.Resources.icon_minus
        Me.btnZoomOut.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnZoomOut.Location = New System.Drawing.Point(510, 17)
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.Size = New System.Drawing.Size(45, 45)
        Me.btnZoomOut.TabIndex = 5
        Me.btnZoomOut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnZoomOut.UseVisualStyleBackColor = True
        '
        'btnHtml
        '
        Me.btnHtml.Image = My.Resources.Resources.icon_html
        Me.btnHtml.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnHtml.Location = New System.Drawing.Point(184, 12)
        Me.btnHtml.Name = "btnHtml"
        Me.btnHtml.Size = New System.Drawing.Size(80, 58)
        Me.btnHtml.TabIndex = 2
        Me.btnHtml.Text = "Html"
        Me.btnHtml.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHtml.UseVisualStyleBackColor = True
        '
        'btnPdf
        '
        Me.btnPdf.Enabled = False
        Me.btnPdf.Image = My.Resources.Resources.icon_pdf
        Me.btnPdf.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPdf.Location = New System.Drawing.Point(98, 12)
        Me.btnPdf.Name = "btnPdf"
        Me.btnPdf.Size = New System.Drawing.Size(80, 58)
        Me.btnPdf.TabIndex = 1
        Me.btnPdf.Text = "PDF (F9)"
        Me.btnPdf.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPdf.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Plik html|*.html"
        '
        'SaveFileDialog2
        '
        Me.SaveFileDialog2.Filter = "Plik pdf|*.pdf"
        '
        'btnExcel
        '
        Me.btnExcel.Enabled = False
        Me.btnExcel.Image = My.Resources.Resources.icon_xlsx
        Me.btnExcel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnExcel.Location = New System.Drawing.Point(270, 12)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(80, 58)
        Me.btnExcel.TabIndex = 3
        Me.btnExcel.Text = "Excel"
        Me.btnExcel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'SaveFileDialog3
        '
        Me.SaveFileDialog3.Filter = "Plik Excel|*.xlsx"
        '
        'btnWord
        '
        Me.btnWord.Enabled = False
        Me.btnWord.Image = My.Resources.Resources.icon_docx
        Me.btnWord.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnWord.Location = New System.Drawing.Point(356, 12)
        Me.btnWord.Name = "btnWord"
        Me.btnWord.Size = New System.Drawing.Size(80, 58)
        Me.btnWord.TabIndex = 4
        Me.btnWord.Text = "Word"
        Me.btnWord.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnWord.UseVisualStyleBackColor = True
        '
        'SaveFileDialog4
        '
        Me.SaveFileDialog4.Filter = "Plik Word|*.docx"
        '
        'wydrukPodglad
        '
        'AutoScaleDimensions comes from each preview that inherits this form: set here as well, Mono scaled the controls twice
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(889, 600)
        Me.Controls.Add(Me.btnWord)
        Me.Controls.Add(Me.btnExcel)
        Me.Controls.Add(Me.btnPdf)
        Me.Controls.Add(Me.btnHtml)
        Me.Controls.Add(Me.tbPageNo)
        Me.Controls.Add(Me.btnZoomIn)
        Me.Controls.Add(Me.btnLast)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPrior)
        Me.Controls.Add(Me.btnFirst)
        Me.Controls.Add(Me.btnZoomOut)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.PreviewControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "wydrukPodglad"
        Me.Text = "Wydruk"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PreviewControl1 As FastReport.Preview.PreviewControl
    Friend WithEvents tbPageNo As System.Windows.Forms.TextBox
    Friend WithEvents btnZoomIn As System.Windows.Forms.Button
    Friend WithEvents btnLast As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrior As System.Windows.Forms.Button
    Friend WithEvents btnFirst As System.Windows.Forms.Button
    Friend WithEvents btnZoomOut As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFileDialog3 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFileDialog4 As System.Windows.Forms.SaveFileDialog
    Protected WithEvents btnPrint As System.Windows.Forms.Button
    Protected WithEvents btnHtml As System.Windows.Forms.Button
    Protected WithEvents btnPdf As System.Windows.Forms.Button
    Protected WithEvents btnExcel As System.Windows.Forms.Button
    Protected WithEvents btnWord As System.Windows.Forms.Button
End Class
