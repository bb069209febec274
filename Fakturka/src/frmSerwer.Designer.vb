<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSerwer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSerwer))
        Me.Label1 = New System.Windows.Forms.Label
        Me.btKlient = New System.Windows.Forms.Button
        Me.btSerwer = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(270, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Wybierz wersje programu sieciowego."
        '
        'btKlient
        '
        Me.btKlient.Location = New System.Drawing.Point(77, 81)
        Me.btKlient.Name = "btKlient"
        Me.btKlient.Size = New System.Drawing.Size(75, 23)
        Me.btKlient.TabIndex = 1
        Me.btKlient.Text = "Klient"
        Me.btKlient.UseVisualStyleBackColor = True
        '
        'btSerwer
        '
        Me.btSerwer.Location = New System.Drawing.Point(210, 81)
        Me.btSerwer.Name = "btSerwer"
        Me.btSerwer.Size = New System.Drawing.Size(75, 23)
        Me.btSerwer.TabIndex = 2
        Me.btSerwer.Text = "Serwer"
        Me.btSerwer.UseVisualStyleBackColor = True
        '
        'frmSerwer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(377, 116)
        Me.Controls.Add(Me.btSerwer)
        Me.Controls.Add(Me.btKlient)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSerwer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Wersja programu"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btKlient As System.Windows.Forms.Button
    Friend WithEvents btSerwer As System.Windows.Forms.Button
End Class
