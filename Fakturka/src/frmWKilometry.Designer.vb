Partial Class frmWKilometry
    Inherits cWydruk

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents cbSam As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cbSam = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cbSam
        '
        Me.cbSam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSam.Items.AddRange(New Object() {"samochód do 900 cmm", "samochód powyżej 900 cmm", "motocykl", "motorower"})
        Me.cbSam.Location = New System.Drawing.Point(105, 106)
        Me.cbSam.Name = "cbSam"
        Me.cbSam.Size = New System.Drawing.Size(152, 21)
        Me.cbSam.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 16)
        Me.Label4.TabIndex = 46
        Me.Label4.Text = "Samochód"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmWKilometry
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(284, 176)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbSam)
        Me.Name = "frmWKilometry"
        Me.Text = "Ewidencja przebiegu samochodu"
        Me.Controls.SetChildIndex(Me.btAnuluj, 0)
        Me.Controls.SetChildIndex(Me.btPodglad, 0)
        Me.Controls.SetChildIndex(Me.btDrukuj, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtOd, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtDo, 0)
        Me.Controls.SetChildIndex(Me.btOkres, 0)
        Me.Controls.SetChildIndex(Me.cbSam, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
