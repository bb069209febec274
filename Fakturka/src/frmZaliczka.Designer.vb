<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZaliczka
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZaliczka))
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.btWystaw = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDataSprzed = New System.Windows.Forms.DateTimePicker()
        Me.label6 = New System.Windows.Forms.Label()
        Me.txtNrDok = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.rbFaktura = New System.Windows.Forms.RadioButton()
        Me.label4 = New System.Windows.Forms.Label()
        Me.rbKasa = New System.Windows.Forms.RadioButton()
        Me.txtDataWy = New System.Windows.Forms.DateTimePicker()
        Me.lblData = New System.Windows.Forms.Label()
        Me.lZaliczki = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lPozostalo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtZaliczka = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.AccessibleDescription = ""
        Me.btAnuluj.AccessibleName = ""
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(178, 219)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(78, 23)
        Me.btAnuluj.TabIndex = 3
        Me.btAnuluj.Tag = ""
        Me.btAnuluj.Text = "Anuluj"
        '
        'btWystaw
        '
        Me.btWystaw.AccessibleDescription = ""
        Me.btWystaw.AccessibleName = ""
        Me.btWystaw.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btWystaw.Location = New System.Drawing.Point(262, 219)
        Me.btWystaw.Name = "btWystaw"
        Me.btWystaw.Size = New System.Drawing.Size(78, 23)
        Me.btWystaw.TabIndex = 2
        Me.btWystaw.Tag = ""
        Me.btWystaw.Text = "Wystaw"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtZaliczka)
        Me.GroupBox1.Controls.Add(Me.txtDataSprzed)
        Me.GroupBox1.Controls.Add(Me.label6)
        Me.GroupBox1.Controls.Add(Me.txtNrDok)
        Me.GroupBox1.Controls.Add(Me.label5)
        Me.GroupBox1.Controls.Add(Me.panel1)
        Me.GroupBox1.Controls.Add(Me.txtDataWy)
        Me.GroupBox1.Controls.Add(Me.lblData)
        Me.GroupBox1.Controls.Add(Me.lZaliczki)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lPozostalo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(334, 204)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'txtDataSprzed
        '
        Me.txtDataSprzed.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataSprzed.Location = New System.Drawing.Point(174, 89)
        Me.txtDataSprzed.Name = "txtDataSprzed"
        Me.txtDataSprzed.Size = New System.Drawing.Size(94, 20)
        Me.txtDataSprzed.TabIndex = 5
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(6, 91)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(164, 16)
        Me.label6.TabIndex = 17
        Me.label6.Text = "Data otrzymania zaliczki"
        Me.label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtNrDok
        '
        Me.txtNrDok.Enabled = False
        Me.txtNrDok.Location = New System.Drawing.Point(174, 115)
        Me.txtNrDok.Name = "txtNrDok"
        Me.txtNrDok.Size = New System.Drawing.Size(154, 20)
        Me.txtNrDok.TabIndex = 7
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(143, 116)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(26, 21)
        Me.label5.TabIndex = 15
        Me.label5.Text = "Nr."
        Me.label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.rbFaktura)
        Me.panel1.Controls.Add(Me.label4)
        Me.panel1.Controls.Add(Me.rbKasa)
        Me.panel1.Location = New System.Drawing.Point(53, 166)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(275, 29)
        Me.panel1.TabIndex = 1
        '
        'rbFaktura
        '
        Me.rbFaktura.AutoSize = True
        Me.rbFaktura.Checked = True
        Me.rbFaktura.Location = New System.Drawing.Point(177, 3)
        Me.rbFaktura.Name = "rbFaktura"
        Me.rbFaktura.Size = New System.Drawing.Size(50, 17)
        Me.rbFaktura.TabIndex = 11
        Me.rbFaktura.TabStop = True
        Me.rbFaktura.Text = "Bank"
        Me.rbFaktura.UseVisualStyleBackColor = True
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(21, 5)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(95, 20)
        Me.label4.TabIndex = 10
        Me.label4.Text = "Wpłata przez"
        Me.label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rbKasa
        '
        Me.rbKasa.AutoSize = True
        Me.rbKasa.Location = New System.Drawing.Point(122, 3)
        Me.rbKasa.Name = "rbKasa"
        Me.rbKasa.Size = New System.Drawing.Size(49, 17)
        Me.rbKasa.TabIndex = 0
        Me.rbKasa.Text = "Kasa"
        Me.rbKasa.UseVisualStyleBackColor = True
        '
        'txtDataWy
        '
        Me.txtDataWy.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataWy.Location = New System.Drawing.Point(174, 63)
        Me.txtDataWy.Name = "txtDataWy"
        Me.txtDataWy.Size = New System.Drawing.Size(94, 20)
        Me.txtDataWy.TabIndex = 4
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(53, 65)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(117, 16)
        Me.lblData.TabIndex = 12
        Me.lblData.Text = "Data wystawienia"
        Me.lblData.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lZaliczki
        '
        Me.lZaliczki.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lZaliczki.Location = New System.Drawing.Point(176, 38)
        Me.lZaliczki.Name = "lZaliczki"
        Me.lZaliczki.Size = New System.Drawing.Size(152, 22)
        Me.lZaliczki.TabIndex = 11
        Me.lZaliczki.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(54, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Poprzednie zaliczki"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(76, 143)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 20)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Kwota zaliczki"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lPozostalo
        '
        Me.lPozostalo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lPozostalo.Location = New System.Drawing.Point(174, 16)
        Me.lPozostalo.Name = "lPozostalo"
        Me.lPozostalo.Size = New System.Drawing.Size(154, 22)
        Me.lPozostalo.TabIndex = 7
        Me.lPozostalo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(100, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Pozostało"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtZaliczka
        '
        Me.txtZaliczka.Location = New System.Drawing.Point(174, 140)
        Me.txtZaliczka.Name = "txtZaliczka"
        Me.txtZaliczka.Size = New System.Drawing.Size(154, 20)
        Me.txtZaliczka.TabIndex = 0
        Me.txtZaliczka.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmZaliczka
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(346, 251)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btWystaw)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmZaliczka"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Faktura zaliczkowa"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents btAnuluj As System.Windows.Forms.Button
    Protected WithEvents btWystaw As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtDataSprzed As System.Windows.Forms.DateTimePicker
    Friend WithEvents label6 As System.Windows.Forms.Label
    Protected WithEvents txtNrDok As System.Windows.Forms.TextBox
    Protected WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents panel1 As System.Windows.Forms.Panel
    Private WithEvents rbFaktura As System.Windows.Forms.RadioButton
    Friend WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents rbKasa As System.Windows.Forms.RadioButton
    Friend WithEvents txtDataWy As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents lZaliczki As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lPozostalo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents txtZaliczka As System.Windows.Forms.TextBox
End Class
