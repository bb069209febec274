Partial Class frmWPaliwa
    Inherits Fakturka.cWydruk

    'Form overrides dispose to clean up the component list.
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
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbSam = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(15, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 16)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Samochód"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'frmWPaliwa
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(284, 176)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cbSam)
        Me.Name = "frmWPaliwa"
        Me.Text = "Koszty pojazdów"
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
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbSam As System.Windows.Forms.ComboBox
End Class
