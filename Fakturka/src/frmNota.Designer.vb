Partial Class frmNota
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

    Friend WithEvents btOdbiorca As System.Windows.Forms.Button
    Friend WithEvents btFirma2 As System.Windows.Forms.Button
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btDrukuj As System.Windows.Forms.Button
    Friend WithEvents btPodglad As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btWystawca As System.Windows.Forms.Button
    Friend WithEvents btFirma As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMiescowosc As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtData As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUlica As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNabywca As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtKod As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtMiasto As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtSprzedawca As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtUlicaS As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtKods As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtMiastoS As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNip As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNipS As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtSprzedaz As System.Windows.Forms.TextBox
    Friend WithEvents txtWystanienie As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtNumer As System.Windows.Forms.TextBox
    Friend WithEvents txtTresc_p As System.Windows.Forms.TextBox
    Friend WithEvents txtTresc_k As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNota))
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btDrukuj = New System.Windows.Forms.Button
        Me.btPodglad = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe
        Me.btWystawca = New System.Windows.Forms.Button
        Me.btFirma = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtMiescowosc = New PoleTekstowe.PoleTekstowe
        Me.txtData = New PoleTekstowe.PoleTekstowe
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btOdbiorca = New System.Windows.Forms.Button
        Me.txtNip = New PoleTekstowe.PoleTekstowe
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNabywca = New PoleTekstowe.PoleTekstowe
        Me.txtUlica = New PoleTekstowe.PoleTekstowe
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtKod = New PoleTekstowe.PoleTekstowe
        Me.txtMiasto = New PoleTekstowe.PoleTekstowe
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtNipS = New PoleTekstowe.PoleTekstowe
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSprzedawca = New PoleTekstowe.PoleTekstowe
        Me.txtUlicaS = New PoleTekstowe.PoleTekstowe
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtKods = New PoleTekstowe.PoleTekstowe
        Me.txtMiastoS = New PoleTekstowe.PoleTekstowe
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtTresc_p = New System.Windows.Forms.TextBox
        Me.txtTresc_k = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtWystanienie = New System.Windows.Forms.TextBox
        Me.txtSprzedaz = New System.Windows.Forms.TextBox
        Me.txtNumer = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btFirma2 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(516, 519)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 25
        Me.btAnuluj.Text = "&Anuluj"
        '
        'btDrukuj
        '
        Me.btDrukuj.AccessibleDescription = ""
        Me.btDrukuj.AccessibleName = ""
        Me.btDrukuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDrukuj.Location = New System.Drawing.Point(435, 519)
        Me.btDrukuj.Name = "btDrukuj"
        Me.btDrukuj.Size = New System.Drawing.Size(75, 23)
        Me.btDrukuj.TabIndex = 23
        Me.btDrukuj.Tag = ""
        Me.btDrukuj.Text = "&Zapisz"
        '
        'btPodglad
        '
        Me.btPodglad.AccessibleDescription = ""
        Me.btPodglad.AccessibleName = ""
        Me.btPodglad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPodglad.Location = New System.Drawing.Point(354, 519)
        Me.btPodglad.Name = "btPodglad"
        Me.btPodglad.Size = New System.Drawing.Size(75, 23)
        Me.btPodglad.TabIndex = 24
        Me.btPodglad.Tag = ""
        Me.btPodglad.Text = "&Podgląd"
        Me.btPodglad.Visible = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(9, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 18)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Numer"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNazwa
        '
        Me.txtNazwa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNazwa.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa.Enabled = False
        Me.txtNazwa.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNazwa.Location = New System.Drawing.Point(65, 12)
        Me.txtNazwa.Maska = Nothing
        Me.txtNazwa.MaxLength = 10
        Me.txtNazwa.Mulitiline = False
        Me.txtNazwa.Name = "txtNazwa"
        Me.txtNazwa.SelectionLength = 0
        Me.txtNazwa.SelectionStart = 0
        Me.txtNazwa.Size = New System.Drawing.Size(87, 20)
        Me.txtNazwa.SzerokoscLini = 1
        Me.txtNazwa.TabIndex = 1
        Me.txtNazwa.Text2 = ""
        Me.txtNazwa.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btWystawca
        '
        Me.btWystawca.Location = New System.Drawing.Point(456, 19)
        Me.btWystawca.Name = "btWystawca"
        Me.btWystawca.Size = New System.Drawing.Size(116, 23)
        Me.btWystawca.TabIndex = 11
        Me.btWystawca.Text = "Wstaw wystawce"
        '
        'btFirma
        '
        Me.btFirma.Location = New System.Drawing.Point(456, 48)
        Me.btFirma.Name = "btFirma"
        Me.btFirma.Size = New System.Drawing.Size(116, 23)
        Me.btFirma.TabIndex = 5
        Me.btFirma.Text = "Nasze dane"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(158, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 18)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Miejsce wystawienia"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMiescowosc
        '
        Me.txtMiescowosc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMiescowosc.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtMiescowosc.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtMiescowosc.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtMiescowosc.Location = New System.Drawing.Point(276, 12)
        Me.txtMiescowosc.Maska = Nothing
        Me.txtMiescowosc.MaxLength = 255
        Me.txtMiescowosc.Mulitiline = False
        Me.txtMiescowosc.Name = "txtMiescowosc"
        Me.txtMiescowosc.SelectionLength = 0
        Me.txtMiescowosc.SelectionStart = 0
        Me.txtMiescowosc.Size = New System.Drawing.Size(128, 20)
        Me.txtMiescowosc.SzerokoscLini = 1
        Me.txtMiescowosc.TabIndex = 2
        Me.txtMiescowosc.Tag = ""
        Me.txtMiescowosc.Text2 = "Miejsce wystawienia:"
        Me.txtMiescowosc.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtData
        '
        Me.txtData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtData.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtData.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtData.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtData.Location = New System.Drawing.Point(508, 12)
        Me.txtData.Maska = Nothing
        Me.txtData.MaxLength = 255
        Me.txtData.Mulitiline = False
        Me.txtData.Name = "txtData"
        Me.txtData.SelectionLength = 0
        Me.txtData.SelectionStart = 0
        Me.txtData.Size = New System.Drawing.Size(78, 20)
        Me.txtData.SzerokoscLini = 1
        Me.txtData.TabIndex = 3
        Me.txtData.Tag = ""
        Me.txtData.Text2 = ""
        Me.txtData.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(410, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(95, 18)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Data wystawienia:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btOdbiorca)
        Me.GroupBox1.Controls.Add(Me.txtNip)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtNabywca)
        Me.GroupBox1.Controls.Add(Me.txtUlica)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtKod)
        Me.GroupBox1.Controls.Add(Me.txtMiasto)
        Me.GroupBox1.Controls.Add(Me.btFirma)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 38)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(578, 127)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Odbiorca noty"
        '
        'btOdbiorca
        '
        Me.btOdbiorca.Location = New System.Drawing.Point(456, 19)
        Me.btOdbiorca.Name = "btOdbiorca"
        Me.btOdbiorca.Size = New System.Drawing.Size(116, 23)
        Me.btOdbiorca.TabIndex = 4
        Me.btOdbiorca.Text = "Wstaw odbiorce"
        Me.btOdbiorca.UseVisualStyleBackColor = True
        '
        'txtNip
        '
        Me.txtNip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNip.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNip.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNip.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNip.Location = New System.Drawing.Point(138, 97)
        Me.txtNip.Maska = Nothing
        Me.txtNip.MaxLength = 20
        Me.txtNip.Mulitiline = False
        Me.txtNip.Name = "txtNip"
        Me.txtNip.SelectionLength = 0
        Me.txtNip.SelectionStart = 0
        Me.txtNip.Size = New System.Drawing.Size(132, 20)
        Me.txtNip.SzerokoscLini = 1
        Me.txtNip.TabIndex = 10
        Me.txtNip.Text2 = "NIP:"
        Me.txtNip.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(50, 97)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 18)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "NIP"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(50, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Nazwa"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNabywca
        '
        Me.txtNabywca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNabywca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNabywca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNabywca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNabywca.Location = New System.Drawing.Point(138, 19)
        Me.txtNabywca.Maska = Nothing
        Me.txtNabywca.MaxLength = 255
        Me.txtNabywca.Mulitiline = False
        Me.txtNabywca.Name = "txtNabywca"
        Me.txtNabywca.SelectionLength = 0
        Me.txtNabywca.SelectionStart = 0
        Me.txtNabywca.Size = New System.Drawing.Size(312, 20)
        Me.txtNabywca.SzerokoscLini = 1
        Me.txtNabywca.TabIndex = 6
        Me.txtNabywca.Tag = ""
        Me.txtNabywca.Text2 = "Nazwa Nabywcy:"
        Me.txtNabywca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtUlica
        '
        Me.txtUlica.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUlica.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtUlica.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtUlica.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtUlica.Location = New System.Drawing.Point(138, 45)
        Me.txtUlica.Maska = Nothing
        Me.txtUlica.MaxLength = 70
        Me.txtUlica.Mulitiline = False
        Me.txtUlica.Name = "txtUlica"
        Me.txtUlica.SelectionLength = 0
        Me.txtUlica.SelectionStart = 0
        Me.txtUlica.Size = New System.Drawing.Size(312, 20)
        Me.txtUlica.SzerokoscLini = 1
        Me.txtUlica.TabIndex = 7
        Me.txtUlica.Text2 = "Ulica:"
        Me.txtUlica.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(50, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 18)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "ul."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKod
        '
        Me.txtKod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKod.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKod.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKod.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKod.Location = New System.Drawing.Point(138, 71)
        Me.txtKod.Maska = Nothing
        Me.txtKod.MaxLength = 6
        Me.txtKod.Mulitiline = False
        Me.txtKod.Name = "txtKod"
        Me.txtKod.SelectionLength = 0
        Me.txtKod.SelectionStart = 0
        Me.txtKod.Size = New System.Drawing.Size(80, 20)
        Me.txtKod.SzerokoscLini = 1
        Me.txtKod.TabIndex = 8
        Me.txtKod.Text2 = "Kod pocztowy:"
        Me.txtKod.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtMiasto
        '
        Me.txtMiasto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMiasto.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtMiasto.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtMiasto.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtMiasto.Location = New System.Drawing.Point(249, 71)
        Me.txtMiasto.Maska = Nothing
        Me.txtMiasto.MaxLength = 50
        Me.txtMiasto.Mulitiline = False
        Me.txtMiasto.Name = "txtMiasto"
        Me.txtMiasto.SelectionLength = 0
        Me.txtMiasto.SelectionStart = 0
        Me.txtMiasto.Size = New System.Drawing.Size(200, 20)
        Me.txtMiasto.SzerokoscLini = 1
        Me.txtMiasto.TabIndex = 9
        Me.txtMiasto.Text2 = "Miejscowość:"
        Me.txtMiasto.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btFirma2)
        Me.GroupBox2.Controls.Add(Me.txtNipS)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtSprzedawca)
        Me.GroupBox2.Controls.Add(Me.txtUlicaS)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtKods)
        Me.GroupBox2.Controls.Add(Me.txtMiastoS)
        Me.GroupBox2.Controls.Add(Me.btWystawca)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 171)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(578, 129)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Faktura wystawiona przez"
        '
        'txtNipS
        '
        Me.txtNipS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNipS.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNipS.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNipS.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNipS.Location = New System.Drawing.Point(138, 100)
        Me.txtNipS.Maska = Nothing
        Me.txtNipS.MaxLength = 20
        Me.txtNipS.Mulitiline = False
        Me.txtNipS.Name = "txtNipS"
        Me.txtNipS.SelectionLength = 0
        Me.txtNipS.SelectionStart = 0
        Me.txtNipS.Size = New System.Drawing.Size(132, 20)
        Me.txtNipS.SzerokoscLini = 1
        Me.txtNipS.TabIndex = 17
        Me.txtNipS.Text2 = "NIP:"
        Me.txtNipS.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(50, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 18)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "NIP"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(50, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 18)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Nazwa"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSprzedawca
        '
        Me.txtSprzedawca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtSprzedawca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtSprzedawca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtSprzedawca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtSprzedawca.Location = New System.Drawing.Point(138, 19)
        Me.txtSprzedawca.Maska = Nothing
        Me.txtSprzedawca.MaxLength = 255
        Me.txtSprzedawca.Mulitiline = False
        Me.txtSprzedawca.Name = "txtSprzedawca"
        Me.txtSprzedawca.SelectionLength = 0
        Me.txtSprzedawca.SelectionStart = 0
        Me.txtSprzedawca.Size = New System.Drawing.Size(312, 20)
        Me.txtSprzedawca.SzerokoscLini = 1
        Me.txtSprzedawca.TabIndex = 13
        Me.txtSprzedawca.Tag = ""
        Me.txtSprzedawca.Text2 = "Nazwa Sprzedawcy:"
        Me.txtSprzedawca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtUlicaS
        '
        Me.txtUlicaS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUlicaS.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtUlicaS.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtUlicaS.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtUlicaS.Location = New System.Drawing.Point(138, 48)
        Me.txtUlicaS.Maska = Nothing
        Me.txtUlicaS.MaxLength = 70
        Me.txtUlicaS.Mulitiline = False
        Me.txtUlicaS.Name = "txtUlicaS"
        Me.txtUlicaS.SelectionLength = 0
        Me.txtUlicaS.SelectionStart = 0
        Me.txtUlicaS.Size = New System.Drawing.Size(312, 20)
        Me.txtUlicaS.SzerokoscLini = 1
        Me.txtUlicaS.TabIndex = 14
        Me.txtUlicaS.Text2 = "Ulica:"
        Me.txtUlicaS.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(50, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 18)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "ul."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKods
        '
        Me.txtKods.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKods.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKods.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKods.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKods.Location = New System.Drawing.Point(138, 74)
        Me.txtKods.Maska = Nothing
        Me.txtKods.MaxLength = 6
        Me.txtKods.Mulitiline = False
        Me.txtKods.Name = "txtKods"
        Me.txtKods.SelectionLength = 0
        Me.txtKods.SelectionStart = 0
        Me.txtKods.Size = New System.Drawing.Size(80, 20)
        Me.txtKods.SzerokoscLini = 1
        Me.txtKods.TabIndex = 15
        Me.txtKods.Text2 = "Kod pocztowy:"
        Me.txtKods.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtMiastoS
        '
        Me.txtMiastoS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMiastoS.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtMiastoS.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtMiastoS.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtMiastoS.Location = New System.Drawing.Point(249, 74)
        Me.txtMiastoS.Maska = Nothing
        Me.txtMiastoS.MaxLength = 50
        Me.txtMiastoS.Mulitiline = False
        Me.txtMiastoS.Name = "txtMiastoS"
        Me.txtMiastoS.SelectionLength = 0
        Me.txtMiastoS.SelectionStart = 0
        Me.txtMiastoS.Size = New System.Drawing.Size(200, 20)
        Me.txtMiastoS.SzerokoscLini = 1
        Me.txtMiastoS.TabIndex = 16
        Me.txtMiastoS.Text2 = "Miejscowość:"
        Me.txtMiastoS.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtTresc_p)
        Me.GroupBox3.Controls.Add(Me.txtTresc_k)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.txtWystanienie)
        Me.GroupBox3.Controls.Add(Me.txtSprzedaz)
        Me.GroupBox3.Controls.Add(Me.txtNumer)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 306)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(578, 201)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Dane z faktury VAT"
        '
        'txtTresc_p
        '
        Me.txtTresc_p.Location = New System.Drawing.Point(138, 136)
        Me.txtTresc_p.Multiline = True
        Me.txtTresc_p.Name = "txtTresc_p"
        Me.txtTresc_p.Size = New System.Drawing.Size(434, 52)
        Me.txtTresc_p.TabIndex = 22
        '
        'txtTresc_k
        '
        Me.txtTresc_k.Location = New System.Drawing.Point(138, 78)
        Me.txtTresc_k.Multiline = True
        Me.txtTresc_k.Name = "txtTresc_k"
        Me.txtTresc_k.Size = New System.Drawing.Size(434, 52)
        Me.txtTresc_k.TabIndex = 21
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(28, 78)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 18)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Treść korygowana"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(32, 136)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 18)
        Me.Label14.TabIndex = 18
        Me.Label14.Text = "Treść prawidłowa"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWystanienie
        '
        Me.txtWystanienie.Location = New System.Drawing.Point(297, 52)
        Me.txtWystanienie.Name = "txtWystanienie"
        Me.txtWystanienie.Size = New System.Drawing.Size(116, 20)
        Me.txtWystanienie.TabIndex = 19
        '
        'txtSprzedaz
        '
        Me.txtSprzedaz.Location = New System.Drawing.Point(456, 52)
        Me.txtSprzedaz.Name = "txtSprzedaz"
        Me.txtSprzedaz.Size = New System.Drawing.Size(116, 20)
        Me.txtSprzedaz.TabIndex = 20
        '
        'txtNumer
        '
        Me.txtNumer.Location = New System.Drawing.Point(138, 52)
        Me.txtNumer.Name = "txtNumer"
        Me.txtNumer.Size = New System.Drawing.Size(116, 20)
        Me.txtNumer.TabIndex = 18
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(293, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(125, 16)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Data wystawienia faktury"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(453, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(103, 33)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Data dostawy / zakończenia usługi"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(135, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 16)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Numer faktury VAT"
        '
        'btFirma2
        '
        Me.btFirma2.Location = New System.Drawing.Point(456, 48)
        Me.btFirma2.Name = "btFirma2"
        Me.btFirma2.Size = New System.Drawing.Size(116, 23)
        Me.btFirma2.TabIndex = 12
        Me.btFirma2.Text = "Nasze dane"
        '
        'frmNota
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(603, 554)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtNazwa)
        Me.Controls.Add(Me.txtMiescowosc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.btPodglad)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btDrukuj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNota"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nota korygująca"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
