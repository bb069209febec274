<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgresBar
    Inherits System.Windows.Forms.Form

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
        Me.lbOpis = New System.Windows.Forms.Label
        Me.pbPostep = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'lbOpis
        '
        Me.lbOpis.Location = New System.Drawing.Point(12, 9)
        Me.lbOpis.Name = "lbOpis"
        Me.lbOpis.Size = New System.Drawing.Size(376, 20)
        Me.lbOpis.TabIndex = 0
        Me.lbOpis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbPostep
        '
        Me.pbPostep.Location = New System.Drawing.Point(12, 35)
        Me.pbPostep.Name = "pbPostep"
        Me.pbPostep.Size = New System.Drawing.Size(376, 23)
        Me.pbPostep.Step = 1
        Me.pbPostep.TabIndex = 1
        '
        'frmProgresBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 70)
        Me.ControlBox = False
        Me.Controls.Add(Me.pbPostep)
        Me.Controls.Add(Me.lbOpis)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgresBar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Proszę czekać..."
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbOpis As System.Windows.Forms.Label
    Friend WithEvents pbPostep As System.Windows.Forms.ProgressBar
End Class
