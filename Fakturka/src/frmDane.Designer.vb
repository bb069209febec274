<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDane
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDane))
        Me.btZapisz = New System.Windows.Forms.Button()
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.txtFax = New PoleTekstowe.PoleTekstowe()
        Me.txtTel2 = New PoleTekstowe.PoleTekstowe()
        Me.txtTel1 = New PoleTekstowe.PoleTekstowe()
        Me.txtOsoba = New PoleTekstowe.PoleTekstowe()
        Me.txtRegon = New PoleTekstowe.PoleTekstowe()
        Me.txtNip = New PoleTekstowe.PoleTekstowe()
        Me.txtMiejscowosc = New PoleTekstowe.PoleTekstowe()
        Me.txtKodPoczt = New PoleTekstowe.PoleTekstowe()
        Me.txtUlica = New PoleTekstowe.PoleTekstowe()
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtOpis = New PoleTekstowe.PoleTekstowe()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtEmail = New PoleTekstowe.PoleTekstowe()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.txtNip2 = New PoleTekstowe.PoleTekstowe()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtWWW = New PoleTekstowe.PoleTekstowe()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtWystawienie = New PoleTekstowe.PoleTekstowe()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabPodstawowe = New System.Windows.Forms.TabPage()
        Me.txtKrs = New PoleTekstowe.PoleTekstowe()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tabBanki = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtNrKonta5 = New PoleTekstowe.PoleTekstowe()
        Me.txtAdres5 = New PoleTekstowe.PoleTekstowe()
        Me.txtBank5 = New PoleTekstowe.PoleTekstowe()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtNrKonta4 = New PoleTekstowe.PoleTekstowe()
        Me.txtAdres4 = New PoleTekstowe.PoleTekstowe()
        Me.txtBank4 = New PoleTekstowe.PoleTekstowe()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtNrKonta3 = New PoleTekstowe.PoleTekstowe()
        Me.txtAdres3 = New PoleTekstowe.PoleTekstowe()
        Me.txtBank3 = New PoleTekstowe.PoleTekstowe()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtNrKonta2 = New PoleTekstowe.PoleTekstowe()
        Me.txtAdres2 = New PoleTekstowe.PoleTekstowe()
        Me.txtBank2 = New PoleTekstowe.PoleTekstowe()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtNrKonta1 = New PoleTekstowe.PoleTekstowe()
        Me.txtAdres1 = New PoleTekstowe.PoleTekstowe()
        Me.txtBank1 = New PoleTekstowe.PoleTekstowe()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtNrKonta = New PoleTekstowe.PoleTekstowe()
        Me.txtAdres = New PoleTekstowe.PoleTekstowe()
        Me.txtBank = New PoleTekstowe.PoleTekstowe()
        Me.tabSmtp = New System.Windows.Forms.TabPage()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtEmailBody = New PoleTekstowe.PoleTekstowe()
        Me.cbEmailSMTPSSL = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtEmailSubject = New PoleTekstowe.PoleTekstowe()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtEmailSmtpPort = New PoleTekstowe.PoleTekstowe()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtEmailSmtpPass = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtEmailSmtpUser = New PoleTekstowe.PoleTekstowe()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtEmailSmtpServer = New PoleTekstowe.PoleTekstowe()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtEmailFrom = New PoleTekstowe.PoleTekstowe()
        Me.tabInne = New System.Windows.Forms.TabPage()
        Me.btLogo = New System.Windows.Forms.Button()
        Me.txtLogo = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtGwarancja = New PoleTekstowe.PoleTekstowe()
        Me.openLogo = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tabPodstawowe.SuspendLayout()
        Me.tabBanki.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabSmtp.SuspendLayout()
        Me.tabInne.SuspendLayout()
        Me.SuspendLayout()
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btZapisz.Location = New System.Drawing.Point(570, 363)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(75, 23)
        Me.btZapisz.TabIndex = 30
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz"
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btAnuluj.Location = New System.Drawing.Point(651, 363)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 31
        Me.btAnuluj.Text = "Anuluj"
        Me.btAnuluj.Visible = False
        '
        'txtFax
        '
        Me.txtFax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtFax.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtFax.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtFax.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtFax.Location = New System.Drawing.Point(112, 195)
        Me.txtFax.Maska = Nothing
        Me.txtFax.MaxLength = 20
        Me.txtFax.Mulitiline = False
        Me.txtFax.Name = "txtFax"
        Me.txtFax.SelectionLength = 0
        Me.txtFax.SelectionStart = 0
        Me.txtFax.Size = New System.Drawing.Size(168, 20)
        Me.txtFax.SzerokoscLini = 1
        Me.txtFax.TabIndex = 16
        Me.txtFax.Text2 = "Fax:"
        Me.txtFax.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtTel2
        '
        Me.txtTel2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtTel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtTel2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtTel2.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtTel2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtTel2.Location = New System.Drawing.Point(292, 169)
        Me.txtTel2.Maska = Nothing
        Me.txtTel2.MaxLength = 20
        Me.txtTel2.Mulitiline = False
        Me.txtTel2.Name = "txtTel2"
        Me.txtTel2.SelectionLength = 0
        Me.txtTel2.SelectionStart = 0
        Me.txtTel2.Size = New System.Drawing.Size(404, 20)
        Me.txtTel2.SzerokoscLini = 1
        Me.txtTel2.TabIndex = 15
        Me.txtTel2.Text2 = "Telefon 2:"
        Me.txtTel2.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtTel1
        '
        Me.txtTel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtTel1.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtTel1.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtTel1.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtTel1.Location = New System.Drawing.Point(112, 169)
        Me.txtTel1.Maska = Nothing
        Me.txtTel1.MaxLength = 20
        Me.txtTel1.Mulitiline = False
        Me.txtTel1.Name = "txtTel1"
        Me.txtTel1.SelectionLength = 0
        Me.txtTel1.SelectionStart = 0
        Me.txtTel1.Size = New System.Drawing.Size(168, 20)
        Me.txtTel1.SzerokoscLini = 1
        Me.txtTel1.TabIndex = 14
        Me.txtTel1.Text2 = "Telefon:"
        Me.txtTel1.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOsoba
        '
        Me.txtOsoba.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtOsoba.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOsoba.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOsoba.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOsoba.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOsoba.Location = New System.Drawing.Point(112, 143)
        Me.txtOsoba.Maska = Nothing
        Me.txtOsoba.MaxLength = 255
        Me.txtOsoba.Mulitiline = False
        Me.txtOsoba.Name = "txtOsoba"
        Me.txtOsoba.SelectionLength = 0
        Me.txtOsoba.SelectionStart = 0
        Me.txtOsoba.Size = New System.Drawing.Size(584, 20)
        Me.txtOsoba.SzerokoscLini = 1
        Me.txtOsoba.TabIndex = 13
        Me.txtOsoba.Text2 = "Użytkownik:"
        Me.txtOsoba.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtRegon
        '
        Me.txtRegon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRegon.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtRegon.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRegon.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtRegon.Location = New System.Drawing.Point(373, 91)
        Me.txtRegon.Maska = Nothing
        Me.txtRegon.MaxLength = 10
        Me.txtRegon.Mulitiline = False
        Me.txtRegon.Name = "txtRegon"
        Me.txtRegon.SelectionLength = 0
        Me.txtRegon.SelectionStart = 0
        Me.txtRegon.Size = New System.Drawing.Size(118, 20)
        Me.txtRegon.SzerokoscLini = 1
        Me.txtRegon.TabIndex = 10
        Me.txtRegon.Text2 = "Regon:"
        Me.txtRegon.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtNip
        '
        Me.txtNip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNip.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNip.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNip.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNip.Location = New System.Drawing.Point(138, 91)
        Me.txtNip.Maska = Nothing
        Me.txtNip.MaxLength = 20
        Me.txtNip.Mulitiline = False
        Me.txtNip.Name = "txtNip"
        Me.txtNip.SelectionLength = 0
        Me.txtNip.SelectionStart = 0
        Me.txtNip.Size = New System.Drawing.Size(116, 20)
        Me.txtNip.SzerokoscLini = 1
        Me.txtNip.TabIndex = 9
        Me.txtNip.Text2 = "NIP:"
        Me.txtNip.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtMiejscowosc
        '
        Me.txtMiejscowosc.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtMiejscowosc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMiejscowosc.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtMiejscowosc.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtMiejscowosc.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtMiejscowosc.Location = New System.Drawing.Point(248, 65)
        Me.txtMiejscowosc.Maska = Nothing
        Me.txtMiejscowosc.MaxLength = 50
        Me.txtMiejscowosc.Mulitiline = False
        Me.txtMiejscowosc.Name = "txtMiejscowosc"
        Me.txtMiejscowosc.SelectionLength = 0
        Me.txtMiejscowosc.SelectionStart = 0
        Me.txtMiejscowosc.Size = New System.Drawing.Size(448, 20)
        Me.txtMiejscowosc.SzerokoscLini = 1
        Me.txtMiejscowosc.TabIndex = 6
        Me.txtMiejscowosc.Text2 = "Miejscowość:"
        Me.txtMiejscowosc.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtKodPoczt
        '
        Me.txtKodPoczt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKodPoczt.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKodPoczt.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKodPoczt.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKodPoczt.Location = New System.Drawing.Point(112, 65)
        Me.txtKodPoczt.Maska = Nothing
        Me.txtKodPoczt.MaxLength = 10
        Me.txtKodPoczt.Mulitiline = False
        Me.txtKodPoczt.Name = "txtKodPoczt"
        Me.txtKodPoczt.SelectionLength = 0
        Me.txtKodPoczt.SelectionStart = 0
        Me.txtKodPoczt.Size = New System.Drawing.Size(80, 20)
        Me.txtKodPoczt.SzerokoscLini = 1
        Me.txtKodPoczt.TabIndex = 4
        Me.txtKodPoczt.Text2 = "Kod pocztowy:"
        Me.txtKodPoczt.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtUlica
        '
        Me.txtUlica.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtUlica.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUlica.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtUlica.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtUlica.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtUlica.Location = New System.Drawing.Point(112, 39)
        Me.txtUlica.Maska = Nothing
        Me.txtUlica.MaxLength = 70
        Me.txtUlica.Mulitiline = False
        Me.txtUlica.Name = "txtUlica"
        Me.txtUlica.SelectionLength = 0
        Me.txtUlica.SelectionStart = 0
        Me.txtUlica.Size = New System.Drawing.Size(584, 20)
        Me.txtUlica.SzerokoscLini = 1
        Me.txtUlica.TabIndex = 3
        Me.txtUlica.Text2 = "Ulica:"
        Me.txtUlica.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtNazwa
        '
        Me.txtNazwa.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtNazwa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNazwa.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.ErrorProvider1.SetError(Me.txtNazwa, "Podaj nazwę firmy")
        Me.txtNazwa.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNazwa.Location = New System.Drawing.Point(112, 13)
        Me.txtNazwa.Maska = Nothing
        Me.txtNazwa.MaxLength = 255
        Me.txtNazwa.Mulitiline = False
        Me.txtNazwa.Name = "txtNazwa"
        Me.txtNazwa.SelectionLength = 0
        Me.txtNazwa.SelectionStart = 0
        Me.txtNazwa.Size = New System.Drawing.Size(584, 20)
        Me.txtNazwa.SzerokoscLini = 1
        Me.txtNazwa.TabIndex = 1
        Me.txtNazwa.Tag = ""
        Me.txtNazwa.Text2 = "Nazwa Firmy:"
        Me.txtNazwa.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Firma"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(28, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "ul."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(28, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 18)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "NIP"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(319, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 18)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Regon"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(24, 169)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 18)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Telefony"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(24, 195)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 18)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Fax"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(24, 273)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 18)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Opis"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOpis
        '
        Me.txtOpis.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtOpis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOpis.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOpis.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOpis.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOpis.Location = New System.Drawing.Point(112, 273)
        Me.txtOpis.Maska = Nothing
        Me.txtOpis.MaxLength = 3000
        Me.txtOpis.Mulitiline = False
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.SelectionLength = 0
        Me.txtOpis.SelectionStart = 0
        Me.txtOpis.Size = New System.Drawing.Size(584, 20)
        Me.txtOpis.SzerokoscLini = 1
        Me.txtOpis.TabIndex = 29
        Me.txtOpis.Tag = ""
        Me.txtOpis.Text2 = "Opis widoczny na wydrukach dokumentów"
        Me.txtOpis.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(32, 221)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(74, 18)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Email"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEmail.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtEmail.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtEmail.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtEmail.Location = New System.Drawing.Point(112, 221)
        Me.txtEmail.Maska = Nothing
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Mulitiline = False
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.SelectionLength = 0
        Me.txtEmail.SelectionStart = 0
        Me.txtEmail.Size = New System.Drawing.Size(584, 20)
        Me.txtEmail.SzerokoscLini = 1
        Me.txtEmail.TabIndex = 18
        Me.txtEmail.Text2 = "Emal:"
        Me.txtEmail.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'txtNip2
        '
        Me.txtNip2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNip2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNip2.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNip2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNip2.Location = New System.Drawing.Point(112, 91)
        Me.txtNip2.Maska = Nothing
        Me.txtNip2.MaxLength = 2
        Me.txtNip2.Mulitiline = False
        Me.txtNip2.Name = "txtNip2"
        Me.txtNip2.SelectionLength = 0
        Me.txtNip2.SelectionStart = 0
        Me.txtNip2.Size = New System.Drawing.Size(20, 20)
        Me.txtNip2.SzerokoscLini = 1
        Me.txtNip2.TabIndex = 8
        Me.txtNip2.Text2 = ""
        Me.txtNip2.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(32, 247)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(74, 18)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "WWW"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWWW
        '
        Me.txtWWW.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtWWW.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtWWW.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtWWW.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWWW.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtWWW.Location = New System.Drawing.Point(112, 247)
        Me.txtWWW.Maska = Nothing
        Me.txtWWW.MaxLength = 50
        Me.txtWWW.Mulitiline = False
        Me.txtWWW.Name = "txtWWW"
        Me.txtWWW.SelectionLength = 0
        Me.txtWWW.SelectionStart = 0
        Me.txtWWW.Size = New System.Drawing.Size(584, 20)
        Me.txtWWW.SzerokoscLini = 1
        Me.txtWWW.TabIndex = 20
        Me.txtWWW.Text2 = "WWW:"
        Me.txtWWW.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(28, 124)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 18)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "miejsce:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWystawienie
        '
        Me.txtWystawienie.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtWystawienie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtWystawienie.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtWystawienie.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWystawienie.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtWystawienie.Location = New System.Drawing.Point(112, 117)
        Me.txtWystawienie.Maska = Nothing
        Me.txtWystawienie.MaxLength = 70
        Me.txtWystawienie.Mulitiline = False
        Me.txtWystawienie.Name = "txtWystawienie"
        Me.txtWystawienie.SelectionLength = 0
        Me.txtWystawienie.SelectionStart = 0
        Me.txtWystawienie.Size = New System.Drawing.Size(584, 20)
        Me.txtWystawienie.SzerokoscLini = 1
        Me.txtWystawienie.TabIndex = 12
        Me.txtWystawienie.Text2 = "Miejsce wystawienia dokumentu:"
        Me.txtWystawienie.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.TabControl1.Controls.Add(Me.tabPodstawowe)
        Me.TabControl1.Controls.Add(Me.tabBanki)
        Me.TabControl1.Controls.Add(Me.tabSmtp)
        Me.TabControl1.Controls.Add(Me.tabInne)
        Me.TabControl1.Location = New System.Drawing.Point(4, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(728, 355)
        Me.TabControl1.TabIndex = 32
        '
        'tabPodstawowe
        '
        Me.tabPodstawowe.Controls.Add(Me.txtKrs)
        Me.tabPodstawowe.Controls.Add(Me.Label7)
        Me.tabPodstawowe.Controls.Add(Me.txtWystawienie)
        Me.tabPodstawowe.Controls.Add(Me.txtNip2)
        Me.tabPodstawowe.Controls.Add(Me.Label2)
        Me.tabPodstawowe.Controls.Add(Me.txtKodPoczt)
        Me.tabPodstawowe.Controls.Add(Me.txtTel1)
        Me.tabPodstawowe.Controls.Add(Me.Label3)
        Me.tabPodstawowe.Controls.Add(Me.txtFax)
        Me.tabPodstawowe.Controls.Add(Me.Label6)
        Me.tabPodstawowe.Controls.Add(Me.txtOsoba)
        Me.tabPodstawowe.Controls.Add(Me.Label11)
        Me.tabPodstawowe.Controls.Add(Me.txtRegon)
        Me.tabPodstawowe.Controls.Add(Me.txtEmail)
        Me.tabPodstawowe.Controls.Add(Me.Label4)
        Me.tabPodstawowe.Controls.Add(Me.txtTel2)
        Me.tabPodstawowe.Controls.Add(Me.Label13)
        Me.tabPodstawowe.Controls.Add(Me.Label1)
        Me.tabPodstawowe.Controls.Add(Me.txtNazwa)
        Me.tabPodstawowe.Controls.Add(Me.Label5)
        Me.tabPodstawowe.Controls.Add(Me.Label12)
        Me.tabPodstawowe.Controls.Add(Me.txtWWW)
        Me.tabPodstawowe.Controls.Add(Me.Label10)
        Me.tabPodstawowe.Controls.Add(Me.txtUlica)
        Me.tabPodstawowe.Controls.Add(Me.txtOpis)
        Me.tabPodstawowe.Controls.Add(Me.txtNip)
        Me.tabPodstawowe.Controls.Add(Me.txtMiejscowosc)
        Me.tabPodstawowe.Location = New System.Drawing.Point(4, 22)
        Me.tabPodstawowe.Name = "tabPodstawowe"
        Me.tabPodstawowe.Size = New System.Drawing.Size(720, 329)
        Me.tabPodstawowe.TabIndex = 1
        Me.tabPodstawowe.Text = "Podstawowe"
        '
        'txtKrs
        '
        Me.txtKrs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKrs.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKrs.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKrs.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKrs.Location = New System.Drawing.Point(578, 91)
        Me.txtKrs.Maska = Nothing
        Me.txtKrs.MaxLength = 15
        Me.txtKrs.Mulitiline = False
        Me.txtKrs.Name = "txtKrs"
        Me.txtKrs.SelectionLength = 0
        Me.txtKrs.SelectionStart = 0
        Me.txtKrs.Size = New System.Drawing.Size(118, 20)
        Me.txtKrs.SzerokoscLini = 1
        Me.txtKrs.TabIndex = 11
        Me.txtKrs.Text2 = "Krs:"
        Me.txtKrs.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(524, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 18)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Krs"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tabBanki
        '
        Me.tabBanki.Controls.Add(Me.GroupBox6)
        Me.tabBanki.Controls.Add(Me.GroupBox5)
        Me.tabBanki.Controls.Add(Me.GroupBox4)
        Me.tabBanki.Controls.Add(Me.GroupBox3)
        Me.tabBanki.Controls.Add(Me.GroupBox2)
        Me.tabBanki.Controls.Add(Me.GroupBox1)
        Me.tabBanki.Location = New System.Drawing.Point(4, 22)
        Me.tabBanki.Name = "tabBanki"
        Me.tabBanki.Size = New System.Drawing.Size(720, 329)
        Me.tabBanki.TabIndex = 3
        Me.tabBanki.Text = "Banki"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBox6.Controls.Add(Me.txtNrKonta5)
        Me.GroupBox6.Controls.Add(Me.txtAdres5)
        Me.GroupBox6.Controls.Add(Me.txtBank5)
        Me.GroupBox6.Location = New System.Drawing.Point(20, 240)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(680, 48)
        Me.GroupBox6.TabIndex = 27
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Bank 6"
        '
        'txtNrKonta5
        '
        Me.txtNrKonta5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtNrKonta5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrKonta5.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrKonta5.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrKonta5.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrKonta5.Location = New System.Drawing.Point(376, 16)
        Me.txtNrKonta5.Maska = Nothing
        Me.txtNrKonta5.MaxLength = 150
        Me.txtNrKonta5.Mulitiline = False
        Me.txtNrKonta5.Name = "txtNrKonta5"
        Me.txtNrKonta5.SelectionLength = 0
        Me.txtNrKonta5.SelectionStart = 0
        Me.txtNrKonta5.Size = New System.Drawing.Size(296, 20)
        Me.txtNrKonta5.SzerokoscLini = 1
        Me.txtNrKonta5.TabIndex = 27
        Me.txtNrKonta5.Text2 = "Numer konta bankowego:"
        Me.txtNrKonta5.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdres5
        '
        Me.txtAdres5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtAdres5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdres5.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdres5.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtAdres5.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdres5.Location = New System.Drawing.Point(184, 16)
        Me.txtAdres5.Maska = Nothing
        Me.txtAdres5.MaxLength = 70
        Me.txtAdres5.Mulitiline = False
        Me.txtAdres5.Name = "txtAdres5"
        Me.txtAdres5.SelectionLength = 0
        Me.txtAdres5.SelectionStart = 0
        Me.txtAdres5.Size = New System.Drawing.Size(184, 20)
        Me.txtAdres5.SzerokoscLini = 1
        Me.txtAdres5.TabIndex = 25
        Me.txtAdres5.Text2 = "Adres banku:"
        Me.txtAdres5.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtBank5
        '
        Me.txtBank5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBank5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBank5.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBank5.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBank5.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBank5.Location = New System.Drawing.Point(8, 16)
        Me.txtBank5.Maska = Nothing
        Me.txtBank5.MaxLength = 70
        Me.txtBank5.Mulitiline = False
        Me.txtBank5.Name = "txtBank5"
        Me.txtBank5.SelectionLength = 0
        Me.txtBank5.SelectionStart = 0
        Me.txtBank5.Size = New System.Drawing.Size(168, 20)
        Me.txtBank5.SzerokoscLini = 1
        Me.txtBank5.TabIndex = 23
        Me.txtBank5.Text2 = "Nazwa banku:"
        Me.txtBank5.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBox5.Controls.Add(Me.txtNrKonta4)
        Me.GroupBox5.Controls.Add(Me.txtAdres4)
        Me.GroupBox5.Controls.Add(Me.txtBank4)
        Me.GroupBox5.Location = New System.Drawing.Point(20, 192)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(680, 48)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Bank 5"
        '
        'txtNrKonta4
        '
        Me.txtNrKonta4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtNrKonta4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrKonta4.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrKonta4.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrKonta4.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrKonta4.Location = New System.Drawing.Point(376, 16)
        Me.txtNrKonta4.Maska = Nothing
        Me.txtNrKonta4.MaxLength = 150
        Me.txtNrKonta4.Mulitiline = False
        Me.txtNrKonta4.Name = "txtNrKonta4"
        Me.txtNrKonta4.SelectionLength = 0
        Me.txtNrKonta4.SelectionStart = 0
        Me.txtNrKonta4.Size = New System.Drawing.Size(296, 20)
        Me.txtNrKonta4.SzerokoscLini = 1
        Me.txtNrKonta4.TabIndex = 27
        Me.txtNrKonta4.Text2 = "Numer konta bankowego:"
        Me.txtNrKonta4.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdres4
        '
        Me.txtAdres4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtAdres4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdres4.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdres4.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtAdres4.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdres4.Location = New System.Drawing.Point(184, 16)
        Me.txtAdres4.Maska = Nothing
        Me.txtAdres4.MaxLength = 70
        Me.txtAdres4.Mulitiline = False
        Me.txtAdres4.Name = "txtAdres4"
        Me.txtAdres4.SelectionLength = 0
        Me.txtAdres4.SelectionStart = 0
        Me.txtAdres4.Size = New System.Drawing.Size(184, 20)
        Me.txtAdres4.SzerokoscLini = 1
        Me.txtAdres4.TabIndex = 25
        Me.txtAdres4.Text2 = "Adres banku:"
        Me.txtAdres4.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtBank4
        '
        Me.txtBank4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBank4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBank4.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBank4.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBank4.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBank4.Location = New System.Drawing.Point(8, 16)
        Me.txtBank4.Maska = Nothing
        Me.txtBank4.MaxLength = 70
        Me.txtBank4.Mulitiline = False
        Me.txtBank4.Name = "txtBank4"
        Me.txtBank4.SelectionLength = 0
        Me.txtBank4.SelectionStart = 0
        Me.txtBank4.Size = New System.Drawing.Size(168, 20)
        Me.txtBank4.SzerokoscLini = 1
        Me.txtBank4.TabIndex = 23
        Me.txtBank4.Text2 = "Nazwa banku:"
        Me.txtBank4.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBox4.Controls.Add(Me.txtNrKonta3)
        Me.GroupBox4.Controls.Add(Me.txtAdres3)
        Me.GroupBox4.Controls.Add(Me.txtBank3)
        Me.GroupBox4.Location = New System.Drawing.Point(20, 144)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(680, 48)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Bank 4"
        '
        'txtNrKonta3
        '
        Me.txtNrKonta3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtNrKonta3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrKonta3.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrKonta3.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrKonta3.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrKonta3.Location = New System.Drawing.Point(376, 16)
        Me.txtNrKonta3.Maska = Nothing
        Me.txtNrKonta3.MaxLength = 150
        Me.txtNrKonta3.Mulitiline = False
        Me.txtNrKonta3.Name = "txtNrKonta3"
        Me.txtNrKonta3.SelectionLength = 0
        Me.txtNrKonta3.SelectionStart = 0
        Me.txtNrKonta3.Size = New System.Drawing.Size(296, 20)
        Me.txtNrKonta3.SzerokoscLini = 1
        Me.txtNrKonta3.TabIndex = 27
        Me.txtNrKonta3.Text2 = "Numer konta bankowego:"
        Me.txtNrKonta3.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdres3
        '
        Me.txtAdres3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtAdres3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdres3.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdres3.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtAdres3.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdres3.Location = New System.Drawing.Point(184, 16)
        Me.txtAdres3.Maska = Nothing
        Me.txtAdres3.MaxLength = 70
        Me.txtAdres3.Mulitiline = False
        Me.txtAdres3.Name = "txtAdres3"
        Me.txtAdres3.SelectionLength = 0
        Me.txtAdres3.SelectionStart = 0
        Me.txtAdres3.Size = New System.Drawing.Size(184, 20)
        Me.txtAdres3.SzerokoscLini = 1
        Me.txtAdres3.TabIndex = 25
        Me.txtAdres3.Text2 = "Adres banku:"
        Me.txtAdres3.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtBank3
        '
        Me.txtBank3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBank3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBank3.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBank3.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBank3.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBank3.Location = New System.Drawing.Point(8, 16)
        Me.txtBank3.Maska = Nothing
        Me.txtBank3.MaxLength = 70
        Me.txtBank3.Mulitiline = False
        Me.txtBank3.Name = "txtBank3"
        Me.txtBank3.SelectionLength = 0
        Me.txtBank3.SelectionStart = 0
        Me.txtBank3.Size = New System.Drawing.Size(168, 20)
        Me.txtBank3.SzerokoscLini = 1
        Me.txtBank3.TabIndex = 23
        Me.txtBank3.Text2 = "Nazwa banku:"
        Me.txtBank3.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBox3.Controls.Add(Me.txtNrKonta2)
        Me.GroupBox3.Controls.Add(Me.txtAdres2)
        Me.GroupBox3.Controls.Add(Me.txtBank2)
        Me.GroupBox3.Location = New System.Drawing.Point(20, 96)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(680, 48)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Bank 3"
        '
        'txtNrKonta2
        '
        Me.txtNrKonta2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtNrKonta2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrKonta2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrKonta2.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrKonta2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrKonta2.Location = New System.Drawing.Point(376, 16)
        Me.txtNrKonta2.Maska = Nothing
        Me.txtNrKonta2.MaxLength = 150
        Me.txtNrKonta2.Mulitiline = False
        Me.txtNrKonta2.Name = "txtNrKonta2"
        Me.txtNrKonta2.SelectionLength = 0
        Me.txtNrKonta2.SelectionStart = 0
        Me.txtNrKonta2.Size = New System.Drawing.Size(296, 20)
        Me.txtNrKonta2.SzerokoscLini = 1
        Me.txtNrKonta2.TabIndex = 27
        Me.txtNrKonta2.Text2 = "Numer konta bankowego:"
        Me.txtNrKonta2.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdres2
        '
        Me.txtAdres2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtAdres2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdres2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdres2.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtAdres2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdres2.Location = New System.Drawing.Point(184, 16)
        Me.txtAdres2.Maska = Nothing
        Me.txtAdres2.MaxLength = 70
        Me.txtAdres2.Mulitiline = False
        Me.txtAdres2.Name = "txtAdres2"
        Me.txtAdres2.SelectionLength = 0
        Me.txtAdres2.SelectionStart = 0
        Me.txtAdres2.Size = New System.Drawing.Size(184, 20)
        Me.txtAdres2.SzerokoscLini = 1
        Me.txtAdres2.TabIndex = 25
        Me.txtAdres2.Text2 = "Adres banku:"
        Me.txtAdres2.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtBank2
        '
        Me.txtBank2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBank2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBank2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBank2.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBank2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBank2.Location = New System.Drawing.Point(8, 16)
        Me.txtBank2.Maska = Nothing
        Me.txtBank2.MaxLength = 70
        Me.txtBank2.Mulitiline = False
        Me.txtBank2.Name = "txtBank2"
        Me.txtBank2.SelectionLength = 0
        Me.txtBank2.SelectionStart = 0
        Me.txtBank2.Size = New System.Drawing.Size(168, 20)
        Me.txtBank2.SzerokoscLini = 1
        Me.txtBank2.TabIndex = 23
        Me.txtBank2.Text2 = "Nazwa banku:"
        Me.txtBank2.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBox2.Controls.Add(Me.txtNrKonta1)
        Me.GroupBox2.Controls.Add(Me.txtAdres1)
        Me.GroupBox2.Controls.Add(Me.txtBank1)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 48)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(680, 48)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Bank 2"
        '
        'txtNrKonta1
        '
        Me.txtNrKonta1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtNrKonta1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrKonta1.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrKonta1.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrKonta1.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrKonta1.Location = New System.Drawing.Point(376, 16)
        Me.txtNrKonta1.Maska = Nothing
        Me.txtNrKonta1.MaxLength = 150
        Me.txtNrKonta1.Mulitiline = False
        Me.txtNrKonta1.Name = "txtNrKonta1"
        Me.txtNrKonta1.SelectionLength = 0
        Me.txtNrKonta1.SelectionStart = 0
        Me.txtNrKonta1.Size = New System.Drawing.Size(296, 20)
        Me.txtNrKonta1.SzerokoscLini = 1
        Me.txtNrKonta1.TabIndex = 27
        Me.txtNrKonta1.Text2 = "Numer konta bankowego:"
        Me.txtNrKonta1.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdres1
        '
        Me.txtAdres1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtAdres1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdres1.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdres1.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtAdres1.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdres1.Location = New System.Drawing.Point(184, 16)
        Me.txtAdres1.Maska = Nothing
        Me.txtAdres1.MaxLength = 70
        Me.txtAdres1.Mulitiline = False
        Me.txtAdres1.Name = "txtAdres1"
        Me.txtAdres1.SelectionLength = 0
        Me.txtAdres1.SelectionStart = 0
        Me.txtAdres1.Size = New System.Drawing.Size(184, 20)
        Me.txtAdres1.SzerokoscLini = 1
        Me.txtAdres1.TabIndex = 25
        Me.txtAdres1.Text2 = "Adres banku:"
        Me.txtAdres1.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtBank1
        '
        Me.txtBank1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBank1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBank1.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBank1.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBank1.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBank1.Location = New System.Drawing.Point(8, 16)
        Me.txtBank1.Maska = Nothing
        Me.txtBank1.MaxLength = 70
        Me.txtBank1.Mulitiline = False
        Me.txtBank1.Name = "txtBank1"
        Me.txtBank1.SelectionLength = 0
        Me.txtBank1.SelectionStart = 0
        Me.txtBank1.Size = New System.Drawing.Size(168, 20)
        Me.txtBank1.SzerokoscLini = 1
        Me.txtBank1.TabIndex = 23
        Me.txtBank1.Text2 = "Nazwa banku:"
        Me.txtBank1.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.GroupBox1.Controls.Add(Me.txtNrKonta)
        Me.GroupBox1.Controls.Add(Me.txtAdres)
        Me.GroupBox1.Controls.Add(Me.txtBank)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(680, 44)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bank główny"
        '
        'txtNrKonta
        '
        Me.txtNrKonta.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtNrKonta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrKonta.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrKonta.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrKonta.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrKonta.Location = New System.Drawing.Point(376, 16)
        Me.txtNrKonta.Maska = Nothing
        Me.txtNrKonta.MaxLength = 150
        Me.txtNrKonta.Mulitiline = False
        Me.txtNrKonta.Name = "txtNrKonta"
        Me.txtNrKonta.SelectionLength = 0
        Me.txtNrKonta.SelectionStart = 0
        Me.txtNrKonta.Size = New System.Drawing.Size(296, 20)
        Me.txtNrKonta.SzerokoscLini = 1
        Me.txtNrKonta.TabIndex = 27
        Me.txtNrKonta.Text2 = "Numer konta bankowego:"
        Me.txtNrKonta.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdres
        '
        Me.txtAdres.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtAdres.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdres.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdres.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtAdres.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdres.Location = New System.Drawing.Point(184, 16)
        Me.txtAdres.Maska = Nothing
        Me.txtAdres.MaxLength = 70
        Me.txtAdres.Mulitiline = False
        Me.txtAdres.Name = "txtAdres"
        Me.txtAdres.SelectionLength = 0
        Me.txtAdres.SelectionStart = 0
        Me.txtAdres.Size = New System.Drawing.Size(184, 20)
        Me.txtAdres.SzerokoscLini = 1
        Me.txtAdres.TabIndex = 25
        Me.txtAdres.Text2 = "Adres banku:"
        Me.txtAdres.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtBank
        '
        Me.txtBank.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtBank.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBank.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBank.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBank.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBank.Location = New System.Drawing.Point(8, 16)
        Me.txtBank.Maska = Nothing
        Me.txtBank.MaxLength = 70
        Me.txtBank.Mulitiline = False
        Me.txtBank.Name = "txtBank"
        Me.txtBank.SelectionLength = 0
        Me.txtBank.SelectionStart = 0
        Me.txtBank.Size = New System.Drawing.Size(168, 20)
        Me.txtBank.SzerokoscLini = 1
        Me.txtBank.TabIndex = 23
        Me.txtBank.Text2 = "Nazwa banku:"
        Me.txtBank.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'tabSmtp
        '
        Me.tabSmtp.BackColor = System.Drawing.SystemColors.Control
        Me.tabSmtp.Controls.Add(Me.Label23)
        Me.tabSmtp.Controls.Add(Me.txtEmailBody)
        Me.tabSmtp.Controls.Add(Me.cbEmailSMTPSSL)
        Me.tabSmtp.Controls.Add(Me.Label22)
        Me.tabSmtp.Controls.Add(Me.Label21)
        Me.tabSmtp.Controls.Add(Me.txtEmailSubject)
        Me.tabSmtp.Controls.Add(Me.Label20)
        Me.tabSmtp.Controls.Add(Me.Label19)
        Me.tabSmtp.Controls.Add(Me.txtEmailSmtpPort)
        Me.tabSmtp.Controls.Add(Me.Label18)
        Me.tabSmtp.Controls.Add(Me.txtEmailSmtpPass)
        Me.tabSmtp.Controls.Add(Me.Label17)
        Me.tabSmtp.Controls.Add(Me.txtEmailSmtpUser)
        Me.tabSmtp.Controls.Add(Me.Label16)
        Me.tabSmtp.Controls.Add(Me.txtEmailSmtpServer)
        Me.tabSmtp.Controls.Add(Me.Label9)
        Me.tabSmtp.Controls.Add(Me.Label8)
        Me.tabSmtp.Controls.Add(Me.txtEmailFrom)
        Me.tabSmtp.Location = New System.Drawing.Point(4, 22)
        Me.tabSmtp.Name = "tabSmtp"
        Me.tabSmtp.Size = New System.Drawing.Size(720, 329)
        Me.tabSmtp.TabIndex = 4
        Me.tabSmtp.Text = "SMTP"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(664, 10)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(39, 13)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "pomoc"
        Me.ToolTip1.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
        '
        'txtEmailBody
        '
        Me.txtEmailBody.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtEmailBody.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEmailBody.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtEmailBody.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtEmailBody.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtEmailBody.Location = New System.Drawing.Point(133, 215)
        Me.txtEmailBody.Maska = Nothing
        Me.txtEmailBody.MaxLength = 10000
        Me.txtEmailBody.Mulitiline = True
        Me.txtEmailBody.Name = "txtEmailBody"
        Me.txtEmailBody.SelectionLength = 0
        Me.txtEmailBody.SelectionStart = 0
        Me.txtEmailBody.Size = New System.Drawing.Size(570, 111)
        Me.txtEmailBody.SzerokoscLini = 1
        Me.txtEmailBody.TabIndex = 23
        Me.txtEmailBody.Text2 = ""
        Me.txtEmailBody.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cbEmailSMTPSSL
        '
        Me.cbEmailSMTPSSL.AutoSize = True
        Me.cbEmailSMTPSSL.Location = New System.Drawing.Point(133, 164)
        Me.cbEmailSMTPSSL.Name = "cbEmailSMTPSSL"
        Me.cbEmailSMTPSSL.Size = New System.Drawing.Size(41, 17)
        Me.cbEmailSMTPSSL.TabIndex = 20
        Me.cbEmailSMTPSSL.Text = "tak"
        Me.cbEmailSMTPSSL.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(10, 215)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(117, 18)
        Me.Label22.TabIndex = 19
        Me.Label22.Text = "Treść wiadomości:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(10, 189)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(117, 18)
        Me.Label21.TabIndex = 17
        Me.Label21.Text = "Tytuł wiadomości:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailSubject
        '
        Me.txtEmailSubject.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtEmailSubject.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEmailSubject.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtEmailSubject.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtEmailSubject.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtEmailSubject.Location = New System.Drawing.Point(133, 187)
        Me.txtEmailSubject.Maska = Nothing
        Me.txtEmailSubject.MaxLength = 70
        Me.txtEmailSubject.Mulitiline = False
        Me.txtEmailSubject.Name = "txtEmailSubject"
        Me.txtEmailSubject.SelectionLength = 0
        Me.txtEmailSubject.SelectionStart = 0
        Me.txtEmailSubject.Size = New System.Drawing.Size(570, 20)
        Me.txtEmailSubject.SzerokoscLini = 1
        Me.txtEmailSubject.TabIndex = 22
        Me.txtEmailSubject.Text2 = "Tytuł wiadomości:"
        Me.txtEmailSubject.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(10, 163)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(117, 18)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "SSL:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 137)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(117, 18)
        Me.Label19.TabIndex = 13
        Me.Label19.Text = "Port:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailSmtpPort
        '
        Me.txtEmailSmtpPort.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEmailSmtpPort.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtEmailSmtpPort.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtEmailSmtpPort.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtEmailSmtpPort.Location = New System.Drawing.Point(133, 135)
        Me.txtEmailSmtpPort.Maska = Nothing
        Me.txtEmailSmtpPort.MaxLength = 70
        Me.txtEmailSmtpPort.Mulitiline = False
        Me.txtEmailSmtpPort.Name = "txtEmailSmtpPort"
        Me.txtEmailSmtpPort.SelectionLength = 0
        Me.txtEmailSmtpPort.SelectionStart = 0
        Me.txtEmailSmtpPort.Size = New System.Drawing.Size(138, 20)
        Me.txtEmailSmtpPort.SzerokoscLini = 1
        Me.txtEmailSmtpPort.TabIndex = 14
        Me.txtEmailSmtpPort.Text2 = "Port SMTP:"
        Me.txtEmailSmtpPort.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 111)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(117, 18)
        Me.Label18.TabIndex = 11
        Me.Label18.Text = "Hasło:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailSmtpPass
        '
        Me.txtEmailSmtpPass.Location = New System.Drawing.Point(133, 109)
        Me.txtEmailSmtpPass.MaxLength = 70
        Me.txtEmailSmtpPass.Name = "txtEmailSmtpPass"
        Me.txtEmailSmtpPass.PasswordChar = "*"c
        Me.txtEmailSmtpPass.Size = New System.Drawing.Size(138, 20)
        Me.txtEmailSmtpPass.TabIndex = 12
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(7, 85)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 18)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "Użytkownik:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailSmtpUser
        '
        Me.txtEmailSmtpUser.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtEmailSmtpUser.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEmailSmtpUser.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtEmailSmtpUser.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtEmailSmtpUser.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtEmailSmtpUser.Location = New System.Drawing.Point(133, 83)
        Me.txtEmailSmtpUser.Maska = Nothing
        Me.txtEmailSmtpUser.MaxLength = 70
        Me.txtEmailSmtpUser.Mulitiline = False
        Me.txtEmailSmtpUser.Name = "txtEmailSmtpUser"
        Me.txtEmailSmtpUser.SelectionLength = 0
        Me.txtEmailSmtpUser.SelectionStart = 0
        Me.txtEmailSmtpUser.Size = New System.Drawing.Size(570, 20)
        Me.txtEmailSmtpUser.SzerokoscLini = 1
        Me.txtEmailSmtpUser.TabIndex = 10
        Me.txtEmailSmtpUser.Text2 = "Nazwa użytkownika SMTP:"
        Me.txtEmailSmtpUser.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(45, 59)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(82, 18)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "Serwer SMTP:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailSmtpServer
        '
        Me.txtEmailSmtpServer.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtEmailSmtpServer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEmailSmtpServer.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtEmailSmtpServer.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtEmailSmtpServer.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtEmailSmtpServer.Location = New System.Drawing.Point(133, 57)
        Me.txtEmailSmtpServer.Maska = Nothing
        Me.txtEmailSmtpServer.MaxLength = 70
        Me.txtEmailSmtpServer.Mulitiline = False
        Me.txtEmailSmtpServer.Name = "txtEmailSmtpServer"
        Me.txtEmailSmtpServer.SelectionLength = 0
        Me.txtEmailSmtpServer.SelectionStart = 0
        Me.txtEmailSmtpServer.Size = New System.Drawing.Size(570, 20)
        Me.txtEmailSmtpServer.SzerokoscLini = 1
        Me.txtEmailSmtpServer.TabIndex = 8
        Me.txtEmailSmtpServer.Text2 = "Adres serwera SMTP:"
        Me.txtEmailSmtpServer.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(280, 18)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Parametry do wysyłania dokumentów przez email:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(-4, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(131, 18)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "Nadawca<adres e-mail>:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEmailFrom
        '
        Me.txtEmailFrom.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtEmailFrom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEmailFrom.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtEmailFrom.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtEmailFrom.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtEmailFrom.Location = New System.Drawing.Point(133, 31)
        Me.txtEmailFrom.Maska = Nothing
        Me.txtEmailFrom.MaxLength = 70
        Me.txtEmailFrom.Mulitiline = False
        Me.txtEmailFrom.Name = "txtEmailFrom"
        Me.txtEmailFrom.SelectionLength = 0
        Me.txtEmailFrom.SelectionStart = 0
        Me.txtEmailFrom.Size = New System.Drawing.Size(570, 20)
        Me.txtEmailFrom.SzerokoscLini = 1
        Me.txtEmailFrom.TabIndex = 5
        Me.txtEmailFrom.Text2 = "Adres email nadawcy:"
        Me.txtEmailFrom.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'tabInne
        '
        Me.tabInne.Controls.Add(Me.btLogo)
        Me.tabInne.Controls.Add(Me.txtLogo)
        Me.tabInne.Controls.Add(Me.Label15)
        Me.tabInne.Controls.Add(Me.Label14)
        Me.tabInne.Controls.Add(Me.txtGwarancja)
        Me.tabInne.Location = New System.Drawing.Point(4, 22)
        Me.tabInne.Name = "tabInne"
        Me.tabInne.Size = New System.Drawing.Size(720, 329)
        Me.tabInne.TabIndex = 2
        Me.tabInne.Text = "Inne"
        '
        'btLogo
        '
        Me.btLogo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btLogo.Location = New System.Drawing.Point(637, 22)
        Me.btLogo.Name = "btLogo"
        Me.btLogo.Size = New System.Drawing.Size(75, 23)
        Me.btLogo.TabIndex = 10
        Me.btLogo.Text = "Szukaj"
        '
        'txtLogo
        '
        Me.txtLogo.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtLogo.Location = New System.Drawing.Point(148, 24)
        Me.txtLogo.Name = "txtLogo"
        Me.txtLogo.Size = New System.Drawing.Size(480, 20)
        Me.txtLogo.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(64, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(516, 16)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Logo firmowe (ścieżka) optymalny rozmiar 240 x 82 px (72 dpi) lub 1000 x 343 (300 dpi)"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(22, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 18)
        Me.Label14.TabIndex = 8
        Me.Label14.Text = "Treść gwarancji"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGwarancja
        '
        Me.txtGwarancja.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.txtGwarancja.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtGwarancja.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtGwarancja.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtGwarancja.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtGwarancja.Location = New System.Drawing.Point(148, 48)
        Me.txtGwarancja.Maska = Nothing
        Me.txtGwarancja.MaxLength = 10000
        Me.txtGwarancja.Mulitiline = True
        Me.txtGwarancja.Name = "txtGwarancja"
        Me.txtGwarancja.SelectionLength = 0
        Me.txtGwarancja.SelectionStart = 0
        Me.txtGwarancja.Size = New System.Drawing.Size(564, 275)
        Me.txtGwarancja.SzerokoscLini = 1
        Me.txtGwarancja.TabIndex = 9
        Me.txtGwarancja.Text2 = ""
        Me.txtGwarancja.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'openLogo
        '
        Me.openLogo.Filter = "grafika (*.jpg) | *.jpg"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 50000
        Me.ToolTip1.InitialDelay = 200
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'frmDane
        '
        Me.ClientSize = New System.Drawing.Size(738, 395)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDane"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dane firmy"
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tabPodstawowe.ResumeLayout(False)
        Me.tabBanki.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tabSmtp.ResumeLayout(False)
        Me.tabSmtp.PerformLayout()
        Me.tabInne.ResumeLayout(False)
        Me.tabInne.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btZapisz As System.Windows.Forms.Button
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents txtFax As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtTel2 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtTel1 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtOsoba As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtRegon As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNip As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtMiejscowosc As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtKodPoczt As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtUlica As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtOpis As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As PoleTekstowe.PoleTekstowe
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtNip2 As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtWWW As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtWystawienie As PoleTekstowe.PoleTekstowe
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabPodstawowe As System.Windows.Forms.TabPage
    Friend WithEvents tabInne As System.Windows.Forms.TabPage
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtGwarancja As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtLogo As System.Windows.Forms.TextBox
    Friend WithEvents btLogo As System.Windows.Forms.Button
    Friend WithEvents openLogo As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tabBanki As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNrKonta As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtAdres As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtBank As PoleTekstowe.PoleTekstowe
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNrKonta1 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtAdres1 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtBank1 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNrKonta2 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtAdres2 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtBank2 As PoleTekstowe.PoleTekstowe
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBank3 As PoleTekstowe.PoleTekstowe
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBank4 As PoleTekstowe.PoleTekstowe
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txtNrKonta5 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtAdres5 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtBank5 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNrKonta4 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtAdres4 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNrKonta3 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtAdres3 As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtKrs As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tabSmtp As System.Windows.Forms.TabPage
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSmtpServer As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEmailFrom As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSmtpPass As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSmtpUser As PoleTekstowe.PoleTekstowe
    Friend WithEvents cbEmailSMTPSSL As System.Windows.Forms.CheckBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSubject As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSmtpPort As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtEmailBody As PoleTekstowe.PoleTekstowe
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label23 As System.Windows.Forms.Label
End Class
