Partial Class frmZaplaconoFinanse
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Protected WithEvents btZapisz As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents txtZaplacono As PoleTekstowe.PoleTekstowe
    Friend WithEvents lPo As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lDo As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmZaplacono))
        Me.btZapisz = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtZaplacono = New PoleTekstowe.PoleTekstowe
        Me.lPo = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lDo = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(109, 107)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(78, 23)
        Me.btZapisz.TabIndex = 32
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtZaplacono)
        Me.GroupBox1.Controls.Add(Me.lPo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lDo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(282, 96)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtZaplacono
        '
        Me.txtZaplacono.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        Me.Label2.Text = "Zapłacono"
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
        'frmZaplacono
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(294, 142)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btZapisz)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmZaplacono"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Zapłacono"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
