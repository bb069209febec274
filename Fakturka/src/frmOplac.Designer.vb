Partial Class frmOplac
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOplac))
        Me.btBank = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtData = New System.Windows.Forms.DateTimePicker
        Me.lblData = New System.Windows.Forms.Label
        Me.txtZaplacono = New PoleTekstowe.PoleTekstowe
        Me.lPo = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lDo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btKasa = New System.Windows.Forms.Button
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btBank
        '
        Me.btBank.AccessibleDescription = ""
        Me.btBank.AccessibleName = ""
        Me.btBank.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btBank.Location = New System.Drawing.Point(124, 138)
        Me.btBank.Name = "btBank"
        Me.btBank.Size = New System.Drawing.Size(78, 23)
        Me.btBank.TabIndex = 2
        Me.btBank.Tag = ""
        Me.btBank.Text = "Bank"
        Me.btBank.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtData)
        Me.GroupBox1.Controls.Add(Me.lblData)
        Me.GroupBox1.Controls.Add(Me.txtZaplacono)
        Me.GroupBox1.Controls.Add(Me.lPo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lDo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(282, 122)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtData
        '
        Me.txtData.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtData.Location = New System.Drawing.Point(122, 92)
        Me.txtData.Name = "txtData"
        Me.txtData.Size = New System.Drawing.Size(154, 20)
        Me.txtData.TabIndex = 1
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(48, 96)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(70, 16)
        Me.lblData.TabIndex = 12
        Me.lblData.Text = "Do zapłaty"
        Me.lblData.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblData.Visible = False
        '
        'txtZaplacono
        '
        Me.txtZaplacono.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtZaplacono.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtZaplacono.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtZaplacono.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtZaplacono.Location = New System.Drawing.Point(122, 44)
        Me.txtZaplacono.Maska = "0.00"
        Me.txtZaplacono.MaxLength = 15
        Me.txtZaplacono.Mulitiline = False
        Me.txtZaplacono.Name = "txtZaplacono"
        Me.txtZaplacono.SelectionLength = 0
        Me.txtZaplacono.SelectionStart = 0
        Me.txtZaplacono.Size = New System.Drawing.Size(154, 20)
        Me.txtZaplacono.SzerokoscLini = 1
        Me.txtZaplacono.TabIndex = 0
        Me.txtZaplacono.Text2 = ""
        Me.txtZaplacono.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lPo
        '
        Me.lPo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lPo.Location = New System.Drawing.Point(124, 70)
        Me.lPo.Name = "lPo"
        Me.lPo.Size = New System.Drawing.Size(152, 22)
        Me.lPo.TabIndex = 11
        Me.lPo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(2, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Pozostało do zapłaty"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(50, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 23)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Wpłata"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lDo
        '
        Me.lDo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lDo.Location = New System.Drawing.Point(122, 16)
        Me.lDo.Name = "lDo"
        Me.lDo.Size = New System.Drawing.Size(154, 22)
        Me.lDo.TabIndex = 7
        Me.lDo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(48, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Do zapłaty"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btKasa
        '
        Me.btKasa.AccessibleDescription = ""
        Me.btKasa.AccessibleName = ""
        Me.btKasa.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btKasa.Location = New System.Drawing.Point(208, 138)
        Me.btKasa.Name = "btKasa"
        Me.btKasa.Size = New System.Drawing.Size(78, 23)
        Me.btKasa.TabIndex = 3
        Me.btKasa.Tag = ""
        Me.btKasa.Text = "Opłać"
        '
        'btAnuluj
        '
        Me.btAnuluj.AccessibleDescription = ""
        Me.btAnuluj.AccessibleName = ""
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(4, 138)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(78, 23)
        Me.btAnuluj.TabIndex = 4
        Me.btAnuluj.Tag = ""
        Me.btAnuluj.Text = "Anuluj"
        '
        'frmOplac
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(294, 173)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btKasa)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btBank)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOplac"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Wpłata"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents btBank As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents txtZaplacono As PoleTekstowe.PoleTekstowe
    Friend WithEvents lPo As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lDo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents btKasa As System.Windows.Forms.Button
    Protected WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents txtData As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblData As System.Windows.Forms.Label
End Class
