<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wydrukFinanse
    Inherits Fakturka.wydrukPodglad

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wydrukFinanse))
        Me.Report1 = New FastReport.Report()
        Me.Report2 = New FastReport.Report()
        Me.PreviewControl2 = New FastReport.Preview.PreviewControl()
        CType(Me.Report1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Report2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Report1
        '
        Me.Report1.ReportResourceString = resources.GetString("Report1.ReportResourceString")
        '
        'Report2
        '
        Me.Report2.ReportResourceString = resources.GetString("Report2.ReportResourceString")
        '
        'PreviewControl2
        '
        Me.PreviewControl2.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.PreviewControl2.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.PreviewControl2.Location = New System.Drawing.Point(171, 178)
        Me.PreviewControl2.Name = "PreviewControl2"
        Me.PreviewControl2.PageOffset = New System.Drawing.Point(10, 10)
        Me.PreviewControl2.Size = New System.Drawing.Size(643, 283)
        Me.PreviewControl2.StatusbarVisible = False
        Me.PreviewControl2.TabIndex = 13
        Me.PreviewControl2.ToolbarVisible = False
        Me.PreviewControl2.UIStyle = FastReport.Utils.UIStyle.VisualStudio2005
        Me.PreviewControl2.Visible = False
        '
        'wydrukFinanse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(889, 600)
        Me.Controls.Add(Me.PreviewControl2)
        Me.KeyPreview = True
        Me.Name = "wydrukFinanse"
        Me.Controls.SetChildIndex(Me.btnHtml, 0)
        Me.Controls.SetChildIndex(Me.btnPdf, 0)
        Me.Controls.SetChildIndex(Me.btnExcel, 0)
        Me.Controls.SetChildIndex(Me.btnWord, 0)
        Me.Controls.SetChildIndex(Me.btnPrint, 0)
        Me.Controls.SetChildIndex(Me.PreviewControl2, 0)
        CType(Me.Report1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Report2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Report1 As FastReport.Report
    Friend WithEvents Report2 As FastReport.Report
    Friend WithEvents PreviewControl2 As FastReport.Preview.PreviewControl
End Class
