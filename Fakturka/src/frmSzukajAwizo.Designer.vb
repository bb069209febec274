<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSzukajAwizo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSzukajAwizo))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtKod = New System.Windows.Forms.TextBox
        Me.btSzukaj = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Podaj kod klienta lub firmy"
        '
        'txtKod
        '
        Me.txtKod.Location = New System.Drawing.Point(174, 6)
        Me.txtKod.Name = "txtKod"
        Me.txtKod.Size = New System.Drawing.Size(245, 20)
        Me.txtKod.TabIndex = 1
        '
        'btSzukaj
        '
        Me.btSzukaj.Location = New System.Drawing.Point(97, 32)
        Me.btSzukaj.Name = "btSzukaj"
        Me.btSzukaj.Size = New System.Drawing.Size(99, 24)
        Me.btSzukaj.TabIndex = 2
        Me.btSzukaj.Text = "OK"
        Me.btSzukaj.UseVisualStyleBackColor = True
        '
        'frmSzukajAwizo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(293, 67)
        Me.Controls.Add(Me.btSzukaj)
        Me.Controls.Add(Me.txtKod)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSzukajAwizo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Szukaj kodu"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKod As System.Windows.Forms.TextBox
    Friend WithEvents btSzukaj As System.Windows.Forms.Button
End Class
