<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAktualizacja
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

    Public WithEvents Imag As System.Windows.Forms.ImageList
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAktualizacja))
        Me.Imag = New System.Windows.Forms.ImageList(Me.components)
        Me.btZatrzymaj = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.pic3 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.pic2 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pic1 = New System.Windows.Forms.PictureBox
        Me.btWyscie = New System.Windows.Forms.Button
        Me.btStart = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.txtKod = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Imag
        '
        Me.Imag.ImageStream = CType(resources.GetObject("Imag.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Imag.TransparentColor = System.Drawing.Color.Transparent
        Me.Imag.Images.SetKeyName(0, "")
        Me.Imag.Images.SetKeyName(1, "")
        Me.Imag.Images.SetKeyName(2, "")
        '
        'btZatrzymaj
        '
        Me.btZatrzymaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZatrzymaj.Location = New System.Drawing.Point(104, 184)
        Me.btZatrzymaj.Name = "btZatrzymaj"
        Me.btZatrzymaj.Size = New System.Drawing.Size(78, 28)
        Me.btZatrzymaj.TabIndex = 21
        Me.btZatrzymaj.Text = "Zatrzymaj"
        Me.btZatrzymaj.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Fakturka.My.Resources.Resources.icon_aktualizuj
        Me.PictureBox1.Location = New System.Drawing.Point(50, 88)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(42, 44)
        Me.PictureBox1.TabIndex = 20
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(164, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(210, 20)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Zmiana na nową wersję"
        '
        'pic3
        '
        Me.pic3.Location = New System.Drawing.Point(126, 136)
        Me.pic3.Name = "pic3"
        Me.pic3.Size = New System.Drawing.Size(22, 20)
        Me.pic3.TabIndex = 18
        Me.pic3.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(164, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(210, 20)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Zachowanie aktualnej wersji"
        '
        'pic2
        '
        Me.pic2.Location = New System.Drawing.Point(126, 113)
        Me.pic2.Name = "pic2"
        Me.pic2.Size = New System.Drawing.Size(22, 20)
        Me.pic2.TabIndex = 16
        Me.pic2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(164, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(210, 20)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Pobranie nowej wersji"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(350, 24)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Aktualizacja programu przez internet"
        '
        'pic1
        '
        Me.pic1.Location = New System.Drawing.Point(126, 91)
        Me.pic1.Name = "pic1"
        Me.pic1.Size = New System.Drawing.Size(22, 20)
        Me.pic1.TabIndex = 13
        Me.pic1.TabStop = False
        '
        'btWyscie
        '
        Me.btWyscie.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btWyscie.Location = New System.Drawing.Point(296, 184)
        Me.btWyscie.Name = "btWyscie"
        Me.btWyscie.Size = New System.Drawing.Size(78, 28)
        Me.btWyscie.TabIndex = 12
        Me.btWyscie.Text = "Wyjście"
        '
        'btStart
        '
        Me.btStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btStart.Location = New System.Drawing.Point(200, 184)
        Me.btStart.Name = "btStart"
        Me.btStart.Size = New System.Drawing.Size(78, 28)
        Me.btStart.TabIndex = 11
        Me.btStart.Text = "Start"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(24, 30)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(244, 22)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Wersja zainstalowana na twoim komputerze to:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label6.Location = New System.Drawing.Point(274, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 23)
        Me.Label6.TabIndex = 23
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(30, 58)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(238, 23)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Aktualnie dostępna wersja programu to:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.Location = New System.Drawing.Point(274, 58)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 23)
        Me.Label8.TabIndex = 25
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(18, 144)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 23)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "0"
        Me.Label9.Visible = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(22, 332)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(330, 32)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Wszystkie reklamacje związane z Mikropłatnościami SMS proszę kierować pod adres: r" & _
            "eklamacje@wapacz.pl"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label10.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(130, 372)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(124, 36)
        Me.PictureBox2.TabIndex = 28
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'txtKod
        '
        Me.txtKod.Location = New System.Drawing.Point(220, 392)
        Me.txtKod.MaxLength = 16
        Me.txtKod.Name = "txtKod"
        Me.txtKod.Size = New System.Drawing.Size(146, 20)
        Me.txtKod.TabIndex = 29
        Me.txtKod.Visible = False
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label11.Location = New System.Drawing.Point(20, 336)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(352, 56)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Aby pobrać aktualizacje programu Mega Fakturka wyślij sms o treści MP 2788 na nume" & _
            "r 7116 (koszt 1,22 PLN z VAT), otrzymasz* sms'em zwrotnym kod, który należy wpis" & _
            "ać poniżej."
        Me.Label11.Visible = False
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(20, 396)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(194, 18)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "kod sms (16 znaków):"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.Visible = False
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(12, 448)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(380, 23)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "*Uwaga - należy zachować otrzymany kod, gdyż jest on ważny przez 3 dni."
        Me.Label13.Visible = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(20, 416)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(350, 28)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Opłata została wprowadzona ze względu na duże koszty utrzymania serwera ftp i nie " & _
            "stanowi opłaty za program."
        Me.Label14.Visible = False
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(64, 157)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(176, 20)
        Me.Label15.TabIndex = 35
        Me.Label15.Text = "Pobierz nową wersję ze strony:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(248, 160)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(128, 23)
        Me.LinkLabel1.TabIndex = 34
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.update-host.example"
        '
        'frmAktualizacja
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(390, 220)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtKod)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btZatrzymaj)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.pic3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pic2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pic1)
        Me.Controls.Add(Me.btWyscie)
        Me.Controls.Add(Me.btStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAktualizacja"
        Me.Text = "Aktualizacja internetowa"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btZatrzymaj As System.Windows.Forms.Button
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents pic3 As System.Windows.Forms.PictureBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents pic2 As System.Windows.Forms.PictureBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents pic1 As System.Windows.Forms.PictureBox
    Public WithEvents btWyscie As System.Windows.Forms.Button
    Public WithEvents btStart As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Public WithEvents txtKod As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
