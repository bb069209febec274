<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTowar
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

    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btZapisz As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtJm As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtKod As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtCena As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtPkwiu As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbVat As System.Windows.Forms.ComboBox
    Friend WithEvents lblOpis As System.Windows.Forms.Label
    Friend WithEvents txtCena2 As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCena4 As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCena3 As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBruttoC As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtbruttoB As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtbruttoA As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtBruttoD As PoleTekstowe.PoleTekstowe
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbTowar As System.Windows.Forms.RadioButton
    Friend WithEvents rbUsluga As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtGw As System.Windows.Forms.TextBox
    Friend WithEvents lblMarza As System.Windows.Forms.Label
    Friend WithEvents lbl_marza As System.Windows.Forms.Label
    Friend WithEvents lblCZ As System.Windows.Forms.Label
    Friend WithEvents lblcenaz As System.Windows.Forms.Label
    Friend WithEvents lil As System.Windows.Forms.Label
    Friend WithEvents txtStan As PoleTekstowe.PoleTekstowe
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents lblDataZak As System.Windows.Forms.Label
    Friend WithEvents lblNarzut As System.Windows.Forms.Label
    Friend WithEvents lbl_narzut As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTowar))
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.btZapisz = New System.Windows.Forms.Button()
        Me.txtCena = New PoleTekstowe.PoleTekstowe()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtJm = New PoleTekstowe.PoleTekstowe()
        Me.txtPkwiu = New PoleTekstowe.PoleTekstowe()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe()
        Me.txtKod = New PoleTekstowe.PoleTekstowe()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbVat = New System.Windows.Forms.ComboBox()
        Me.lblOpis = New System.Windows.Forms.Label()
        Me.txtCena2 = New PoleTekstowe.PoleTekstowe()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCena4 = New PoleTekstowe.PoleTekstowe()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCena3 = New PoleTekstowe.PoleTekstowe()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBruttoD = New PoleTekstowe.PoleTekstowe()
        Me.txtBruttoC = New PoleTekstowe.PoleTekstowe()
        Me.txtbruttoB = New PoleTekstowe.PoleTekstowe()
        Me.txtbruttoA = New PoleTekstowe.PoleTekstowe()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.txtGw = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.rbUsluga = New System.Windows.Forms.RadioButton()
        Me.rbTowar = New System.Windows.Forms.RadioButton()
        Me.lblMarza = New System.Windows.Forms.Label()
        Me.lbl_marza = New System.Windows.Forms.Label()
        Me.lblCZ = New System.Windows.Forms.Label()
        Me.lblcenaz = New System.Windows.Forms.Label()
        Me.lil = New System.Windows.Forms.Label()
        Me.txtStan = New PoleTekstowe.PoleTekstowe()
        Me.lblData = New System.Windows.Forms.Label()
        Me.lblDataZak = New System.Windows.Forms.Label()
        Me.lblNarzut = New System.Windows.Forms.Label()
        Me.lbl_narzut = New System.Windows.Forms.Label()
        Me.panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(493, 246)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 28
        Me.btAnuluj.Text = "Anuluj"
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(412, 246)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(75, 23)
        Me.btZapisz.TabIndex = 27
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz"
        '
        'txtCena
        '
        Me.txtCena.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCena.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtCena.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCena.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtCena.Location = New System.Drawing.Point(78, 115)
        Me.txtCena.Maska = Nothing
        Me.txtCena.MaxLength = 32767
        Me.txtCena.Mulitiline = False
        Me.txtCena.Name = "txtCena"
        Me.txtCena.SelectionLength = 0
        Me.txtCena.SelectionStart = 0
        Me.txtCena.Size = New System.Drawing.Size(98, 20)
        Me.txtCena.SzerokoscLini = 1
        Me.txtCena.TabIndex = 8
        Me.txtCena.Text2 = "Cena sprzedaży A:"
        Me.txtCena.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(-42, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Cena A:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtJm
        '
        Me.txtJm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtJm.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtJm.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtJm.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtJm.Location = New System.Drawing.Point(78, 89)
        Me.txtJm.Maska = ""
        Me.txtJm.MaxLength = 15
        Me.txtJm.Mulitiline = False
        Me.txtJm.Name = "txtJm"
        Me.txtJm.SelectionLength = 0
        Me.txtJm.SelectionStart = 0
        Me.txtJm.Size = New System.Drawing.Size(98, 20)
        Me.txtJm.SzerokoscLini = 1
        Me.txtJm.TabIndex = 5
        Me.txtJm.Text2 = "Jednostka mary:"
        Me.txtJm.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPkwiu
        '
        Me.txtPkwiu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPkwiu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPkwiu.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtPkwiu.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtPkwiu.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtPkwiu.Location = New System.Drawing.Point(190, 89)
        Me.txtPkwiu.Maska = ""
        Me.txtPkwiu.MaxLength = 30
        Me.txtPkwiu.Mulitiline = False
        Me.txtPkwiu.Name = "txtPkwiu"
        Me.txtPkwiu.SelectionLength = 0
        Me.txtPkwiu.SelectionStart = 0
        Me.txtPkwiu.Size = New System.Drawing.Size(378, 20)
        Me.txtPkwiu.SzerokoscLini = 1
        Me.txtPkwiu.TabIndex = 6
        Me.txtPkwiu.Text2 = "Pkwiu"
        Me.txtPkwiu.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(-12, 65)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Stawka VAT"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNazwa
        '
        Me.txtNazwa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNazwa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNazwa.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNazwa.Location = New System.Drawing.Point(78, 36)
        Me.txtNazwa.Maska = ""
        Me.txtNazwa.MaxLength = 2000
        Me.txtNazwa.Mulitiline = False
        Me.txtNazwa.Name = "txtNazwa"
        Me.txtNazwa.SelectionLength = 0
        Me.txtNazwa.SelectionStart = 0
        Me.txtNazwa.Size = New System.Drawing.Size(489, 20)
        Me.txtNazwa.SzerokoscLini = 1
        Me.txtNazwa.TabIndex = 1
        Me.txtNazwa.Text2 = "Nazwa towaru:"
        Me.txtNazwa.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtKod
        '
        Me.txtKod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKod.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKod.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKod.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKod.Location = New System.Drawing.Point(78, 10)
        Me.txtKod.Maska = ""
        Me.txtKod.MaxLength = 30
        Me.txtKod.Mulitiline = False
        Me.txtKod.Name = "txtKod"
        Me.txtKod.SelectionLength = 0
        Me.txtKod.SelectionStart = 0
        Me.txtKod.Size = New System.Drawing.Size(166, 20)
        Me.txtKod.SzerokoscLini = 1
        Me.txtKod.TabIndex = 18
        Me.txtKod.Text2 = "Kod towaru:"
        Me.txtKod.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(-12, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nazwa"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-12, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Kod"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(-12, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Jm"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbVat
        '
        Me.cbVat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVat.Location = New System.Drawing.Point(78, 62)
        Me.cbVat.Name = "cbVat"
        Me.cbVat.Size = New System.Drawing.Size(98, 21)
        Me.cbVat.TabIndex = 3
        '
        'lblOpis
        '
        Me.lblOpis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblOpis.Location = New System.Drawing.Point(384, 126)
        Me.lblOpis.Name = "lblOpis"
        Me.lblOpis.Size = New System.Drawing.Size(188, 87)
        Me.lblOpis.TabIndex = 21
        '
        'txtCena2
        '
        Me.txtCena2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCena2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtCena2.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCena2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtCena2.Location = New System.Drawing.Point(78, 141)
        Me.txtCena2.Maska = Nothing
        Me.txtCena2.MaxLength = 32767
        Me.txtCena2.Mulitiline = False
        Me.txtCena2.Name = "txtCena2"
        Me.txtCena2.SelectionLength = 0
        Me.txtCena2.SelectionStart = 0
        Me.txtCena2.Size = New System.Drawing.Size(98, 20)
        Me.txtCena2.SzerokoscLini = 1
        Me.txtCena2.TabIndex = 10
        Me.txtCena2.Text2 = "Cena sprzedaży B:"
        Me.txtCena2.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(-42, 143)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Cena B:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCena4
        '
        Me.txtCena4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCena4.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtCena4.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCena4.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtCena4.Location = New System.Drawing.Point(78, 193)
        Me.txtCena4.Maska = Nothing
        Me.txtCena4.MaxLength = 32767
        Me.txtCena4.Mulitiline = False
        Me.txtCena4.Name = "txtCena4"
        Me.txtCena4.SelectionLength = 0
        Me.txtCena4.SelectionStart = 0
        Me.txtCena4.Size = New System.Drawing.Size(98, 20)
        Me.txtCena4.SzerokoscLini = 1
        Me.txtCena4.TabIndex = 14
        Me.txtCena4.Text2 = "Cena sprzedaży D:"
        Me.txtCena4.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(-42, 194)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 16)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Cena D:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCena3
        '
        Me.txtCena3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCena3.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtCena3.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCena3.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtCena3.Location = New System.Drawing.Point(78, 167)
        Me.txtCena3.Maska = Nothing
        Me.txtCena3.MaxLength = 32767
        Me.txtCena3.Mulitiline = False
        Me.txtCena3.Name = "txtCena3"
        Me.txtCena3.SelectionLength = 0
        Me.txtCena3.SelectionStart = 0
        Me.txtCena3.Size = New System.Drawing.Size(98, 20)
        Me.txtCena3.SzerokoscLini = 1
        Me.txtCena3.TabIndex = 12
        Me.txtCena3.Text2 = "Cena sprzedaży C:"
        Me.txtCena3.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(-42, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 16)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Cena C:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBruttoD
        '
        Me.txtBruttoD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBruttoD.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBruttoD.Enabled = False
        Me.txtBruttoD.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBruttoD.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBruttoD.Location = New System.Drawing.Point(262, 193)
        Me.txtBruttoD.Maska = Nothing
        Me.txtBruttoD.MaxLength = 32767
        Me.txtBruttoD.Mulitiline = False
        Me.txtBruttoD.Name = "txtBruttoD"
        Me.txtBruttoD.SelectionLength = 0
        Me.txtBruttoD.SelectionStart = 0
        Me.txtBruttoD.Size = New System.Drawing.Size(98, 20)
        Me.txtBruttoD.SzerokoscLini = 1
        Me.txtBruttoD.TabIndex = 25
        Me.txtBruttoD.Text2 = "Cena brutto D:"
        Me.txtBruttoD.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBruttoC
        '
        Me.txtBruttoC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBruttoC.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBruttoC.Enabled = False
        Me.txtBruttoC.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBruttoC.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBruttoC.Location = New System.Drawing.Point(262, 167)
        Me.txtBruttoC.Maska = Nothing
        Me.txtBruttoC.MaxLength = 32767
        Me.txtBruttoC.Mulitiline = False
        Me.txtBruttoC.Name = "txtBruttoC"
        Me.txtBruttoC.SelectionLength = 0
        Me.txtBruttoC.SelectionStart = 0
        Me.txtBruttoC.Size = New System.Drawing.Size(98, 20)
        Me.txtBruttoC.SzerokoscLini = 1
        Me.txtBruttoC.TabIndex = 24
        Me.txtBruttoC.Text2 = "Cena brutto C:"
        Me.txtBruttoC.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtbruttoB
        '
        Me.txtbruttoB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtbruttoB.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtbruttoB.Enabled = False
        Me.txtbruttoB.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtbruttoB.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtbruttoB.Location = New System.Drawing.Point(262, 141)
        Me.txtbruttoB.Maska = Nothing
        Me.txtbruttoB.MaxLength = 32767
        Me.txtbruttoB.Mulitiline = False
        Me.txtbruttoB.Name = "txtbruttoB"
        Me.txtbruttoB.SelectionLength = 0
        Me.txtbruttoB.SelectionStart = 0
        Me.txtbruttoB.Size = New System.Drawing.Size(98, 20)
        Me.txtbruttoB.SzerokoscLini = 1
        Me.txtbruttoB.TabIndex = 23
        Me.txtbruttoB.Text2 = "Cena brutto B:"
        Me.txtbruttoB.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtbruttoA
        '
        Me.txtbruttoA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtbruttoA.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtbruttoA.Enabled = False
        Me.txtbruttoA.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtbruttoA.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtbruttoA.Location = New System.Drawing.Point(262, 115)
        Me.txtbruttoA.Maska = Nothing
        Me.txtbruttoA.MaxLength = 32767
        Me.txtbruttoA.Mulitiline = False
        Me.txtbruttoA.Name = "txtbruttoA"
        Me.txtbruttoA.SelectionLength = 0
        Me.txtbruttoA.SelectionStart = 0
        Me.txtbruttoA.Size = New System.Drawing.Size(98, 20)
        Me.txtbruttoA.SzerokoscLini = 1
        Me.txtbruttoA.TabIndex = 22
        Me.txtbruttoA.Text2 = "Cena brutto A:"
        Me.txtbruttoA.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(208, 116)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 16)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Brutto A:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(204, 194)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 16)
        Me.Label10.TabIndex = 29
        Me.Label10.Text = "Brutto D:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(204, 168)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 16)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "Brutto C:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(204, 143)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 16)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Brutto B:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.txtGw)
        Me.panel1.Controls.Add(Me.Label13)
        Me.panel1.Controls.Add(Me.rbUsluga)
        Me.panel1.Controls.Add(Me.rbTowar)
        Me.panel1.Location = New System.Drawing.Point(186, 60)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(384, 24)
        Me.panel1.TabIndex = 30
        Me.panel1.Visible = False
        '
        'txtGw
        '
        Me.txtGw.Location = New System.Drawing.Point(286, 3)
        Me.txtGw.Name = "txtGw"
        Me.txtGw.Size = New System.Drawing.Size(95, 20)
        Me.txtGw.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(217, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 23)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Gwarancja"
        '
        'rbUsluga
        '
        Me.rbUsluga.Location = New System.Drawing.Point(76, 0)
        Me.rbUsluga.Name = "rbUsluga"
        Me.rbUsluga.Size = New System.Drawing.Size(64, 24)
        Me.rbUsluga.TabIndex = 1
        Me.rbUsluga.Text = "usługa"
        '
        'rbTowar
        '
        Me.rbTowar.Checked = True
        Me.rbTowar.Location = New System.Drawing.Point(12, 0)
        Me.rbTowar.Name = "rbTowar"
        Me.rbTowar.Size = New System.Drawing.Size(52, 24)
        Me.rbTowar.TabIndex = 0
        Me.rbTowar.TabStop = True
        Me.rbTowar.Text = "towar"
        '
        'lblMarza
        '
        Me.lblMarza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblMarza.Location = New System.Drawing.Point(262, 219)
        Me.lblMarza.Name = "lblMarza"
        Me.lblMarza.Size = New System.Drawing.Size(96, 16)
        Me.lblMarza.TabIndex = 34
        Me.lblMarza.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMarza.Visible = False
        '
        'lbl_marza
        '
        Me.lbl_marza.Location = New System.Drawing.Point(187, 219)
        Me.lbl_marza.Name = "lbl_marza"
        Me.lbl_marza.Size = New System.Drawing.Size(69, 13)
        Me.lbl_marza.TabIndex = 33
        Me.lbl_marza.Text = "Marża %"
        Me.lbl_marza.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbl_marza.Visible = False
        '
        'lblCZ
        '
        Me.lblCZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblCZ.Location = New System.Drawing.Point(80, 246)
        Me.lblCZ.Name = "lblCZ"
        Me.lblCZ.Size = New System.Drawing.Size(96, 16)
        Me.lblCZ.TabIndex = 32
        Me.lblCZ.Text = "0"
        Me.lblCZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCZ.Visible = False
        '
        'lblcenaz
        '
        Me.lblcenaz.Location = New System.Drawing.Point(-12, 248)
        Me.lblcenaz.Name = "lblcenaz"
        Me.lblcenaz.Size = New System.Drawing.Size(84, 16)
        Me.lblcenaz.TabIndex = 31
        Me.lblcenaz.Text = "Cena zakupu:"
        Me.lblcenaz.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblcenaz.Visible = False
        '
        'lil
        '
        Me.lil.Location = New System.Drawing.Point(4, 223)
        Me.lil.Name = "lil"
        Me.lil.Size = New System.Drawing.Size(68, 16)
        Me.lil.TabIndex = 36
        Me.lil.Text = "Stan:"
        Me.lil.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lil.Visible = False
        '
        'txtStan
        '
        Me.txtStan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtStan.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtStan.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtStan.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtStan.Location = New System.Drawing.Point(78, 219)
        Me.txtStan.Maska = Nothing
        Me.txtStan.MaxLength = 32767
        Me.txtStan.Mulitiline = False
        Me.txtStan.Name = "txtStan"
        Me.txtStan.SelectionLength = 0
        Me.txtStan.SelectionStart = 0
        Me.txtStan.Size = New System.Drawing.Size(98, 20)
        Me.txtStan.SzerokoscLini = 1
        Me.txtStan.TabIndex = 26
        Me.txtStan.Text2 = ""
        Me.txtStan.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStan.Visible = False
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(172, 248)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(84, 16)
        Me.lblData.TabIndex = 37
        Me.lblData.Text = "Data zakupu:"
        Me.lblData.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblData.Visible = False
        '
        'lblDataZak
        '
        Me.lblDataZak.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDataZak.Location = New System.Drawing.Point(262, 246)
        Me.lblDataZak.Name = "lblDataZak"
        Me.lblDataZak.Size = New System.Drawing.Size(96, 16)
        Me.lblDataZak.TabIndex = 38
        Me.lblDataZak.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDataZak.Visible = False
        '
        'lblNarzut
        '
        Me.lblNarzut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblNarzut.Location = New System.Drawing.Point(440, 219)
        Me.lblNarzut.Name = "lblNarzut"
        Me.lblNarzut.Size = New System.Drawing.Size(96, 16)
        Me.lblNarzut.TabIndex = 40
        Me.lblNarzut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNarzut.Visible = False
        '
        'lbl_narzut
        '
        Me.lbl_narzut.Location = New System.Drawing.Point(365, 219)
        Me.lbl_narzut.Name = "lbl_narzut"
        Me.lbl_narzut.Size = New System.Drawing.Size(69, 13)
        Me.lbl_narzut.TabIndex = 39
        Me.lbl_narzut.Text = "Narzut %"
        Me.lbl_narzut.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbl_narzut.Visible = False
        '
        'frmTowar
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(580, 281)
        Me.Controls.Add(Me.lblNarzut)
        Me.Controls.Add(Me.lbl_narzut)
        Me.Controls.Add(Me.lblDataZak)
        Me.Controls.Add(Me.lblData)
        Me.Controls.Add(Me.txtStan)
        Me.Controls.Add(Me.lil)
        Me.Controls.Add(Me.lblMarza)
        Me.Controls.Add(Me.lbl_marza)
        Me.Controls.Add(Me.lblCZ)
        Me.Controls.Add(Me.lblcenaz)
        Me.Controls.Add(Me.panel1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtBruttoD)
        Me.Controls.Add(Me.txtBruttoC)
        Me.Controls.Add(Me.txtbruttoB)
        Me.Controls.Add(Me.txtbruttoA)
        Me.Controls.Add(Me.txtCena4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtCena3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCena2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblOpis)
        Me.Controls.Add(Me.cbVat)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCena)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtJm)
        Me.Controls.Add(Me.txtPkwiu)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNazwa)
        Me.Controls.Add(Me.txtKod)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTowar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Towar"
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
