<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWRaportKasowy
    Inherits Fakturka.cWydruk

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
        Me.rbTyp = New System.Windows.Forms.RadioButton
        Me.rbTyp2 = New System.Windows.Forms.RadioButton
        Me.txtData = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'btOkres
        '
        Me.btOkres.Visible = False
        '
        'btDrukuj
        '
        Me.btDrukuj.Location = New System.Drawing.Point(105, 147)
        '
        'btPodglad
        '
        Me.btPodglad.Location = New System.Drawing.Point(12, 147)
        '
        'btAnuluj
        '
        Me.btAnuluj.Location = New System.Drawing.Point(199, 147)
        '
        'txtDo
        '
        Me.txtDo.Visible = False
        '
        'Label3
        '
        Me.Label3.Visible = False
        '
        'txtOd
        '
        Me.txtOd.Visible = False
        '
        'Label2
        '
        Me.Label2.Text = "Na dzień"
        '
        'rbTyp
        '
        Me.rbTyp.AutoSize = True
        Me.rbTyp.Checked = True
        Me.rbTyp.Location = New System.Drawing.Point(35, 12)
        Me.rbTyp.Name = "rbTyp"
        Me.rbTyp.Size = New System.Drawing.Size(97, 17)
        Me.rbTyp.TabIndex = 43
        Me.rbTyp.TabStop = True
        Me.rbTyp.Text = "Raport Kasowy"
        Me.rbTyp.UseVisualStyleBackColor = True
        '
        'rbTyp2
        '
        Me.rbTyp2.AutoSize = True
        Me.rbTyp2.Location = New System.Drawing.Point(138, 12)
        Me.rbTyp2.Name = "rbTyp2"
        Me.rbTyp2.Size = New System.Drawing.Size(104, 17)
        Me.rbTyp2.TabIndex = 44
        Me.rbTyp2.TabStop = True
        Me.rbTyp2.Text = "Raport Bankowy"
        Me.rbTyp2.UseVisualStyleBackColor = True
        '
        'txtData
        '
        Me.txtData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtData.Location = New System.Drawing.Point(105, 54)
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(75, 20)
        Me.txtData.TabIndex = 45
        '
        'frmWRaportKasowy
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(286, 182)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.rbTyp2)
        Me.Controls.Add(Me.rbTyp)
        Me.Name = "frmWRaportKasowy"
        Me.Text = "Raport Kasowy"
        Me.Controls.SetChildIndex(Me.btAnuluj, 0)
        Me.Controls.SetChildIndex(Me.btPodglad, 0)
        Me.Controls.SetChildIndex(Me.btDrukuj, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtOd, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtDo, 0)
        Me.Controls.SetChildIndex(Me.btOkres, 0)
        Me.Controls.SetChildIndex(Me.rbTyp, 0)
        Me.Controls.SetChildIndex(Me.rbTyp2, 0)
        Me.Controls.SetChildIndex(Me.txtData, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbTyp As System.Windows.Forms.RadioButton
    Friend WithEvents rbTyp2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtData As System.Windows.Forms.DateTimePicker
End Class
