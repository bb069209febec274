<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWSprzedazTowarow
    Inherits cWydruk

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
        Me.cbUslugi = New System.Windows.Forms.CheckBox
        Me.cbTowary = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btDrukuj
        '
        Me.btDrukuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'btPodglad
        '
        Me.btPodglad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        '
        'cbUslugi
        '
        Me.cbUslugi.AutoSize = True
        Me.cbUslugi.Checked = True
        Me.cbUslugi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbUslugi.Location = New System.Drawing.Point(144, 106)
        Me.cbUslugi.Name = "cbUslugi"
        Me.cbUslugi.Size = New System.Drawing.Size(55, 17)
        Me.cbUslugi.TabIndex = 46
        Me.cbUslugi.Text = "usługi"
        Me.cbUslugi.UseVisualStyleBackColor = True
        '
        'cbTowary
        '
        Me.cbTowary.AutoSize = True
        Me.cbTowary.Checked = True
        Me.cbTowary.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbTowary.Location = New System.Drawing.Point(72, 106)
        Me.cbTowary.Name = "cbTowary"
        Me.cbTowary.Size = New System.Drawing.Size(57, 17)
        Me.cbTowary.TabIndex = 45
        Me.cbTowary.Text = "towary"
        Me.cbTowary.UseVisualStyleBackColor = True
        '
        'frmWSprzedazTowarow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(284, 176)
        Me.Controls.Add(Me.cbUslugi)
        Me.Controls.Add(Me.cbTowary)
        Me.Name = "frmWSprzedazTowarow"
        Me.Text = "Sprzedaż towarów za okres"
        Me.Controls.SetChildIndex(Me.btAnuluj, 0)
        Me.Controls.SetChildIndex(Me.btPodglad, 0)
        Me.Controls.SetChildIndex(Me.btDrukuj, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtOd, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtDo, 0)
        Me.Controls.SetChildIndex(Me.btOkres, 0)
        Me.Controls.SetChildIndex(Me.cbTowary, 0)
        Me.Controls.SetChildIndex(Me.cbUslugi, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cbTowary As System.Windows.Forms.CheckBox
    Private WithEvents cbUslugi As System.Windows.Forms.CheckBox
End Class
