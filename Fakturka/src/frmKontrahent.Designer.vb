<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKontrahent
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKontrahent))
        Me.lblOpis = New System.Windows.Forms.Label
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btZapisz = New System.Windows.Forms.Button
        Me.txtEmail = New PoleTekstowe.PoleTekstowe
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTel = New PoleTekstowe.PoleTekstowe
        Me.txtOsoba = New PoleTekstowe.PoleTekstowe
        Me.txtRegon = New PoleTekstowe.PoleTekstowe
        Me.txtNip = New PoleTekstowe.PoleTekstowe
        Me.txtMiejscowosc = New PoleTekstowe.PoleTekstowe
        Me.txtKodPoczt = New PoleTekstowe.PoleTekstowe
        Me.txtUlica = New PoleTekstowe.PoleTekstowe
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe
        Me.txtKod = New PoleTekstowe.PoleTekstowe
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtNip2 = New PoleTekstowe.PoleTekstowe
        Me.sendE = New System.Windows.Forms.LinkLabel
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtKontakt = New PoleTekstowe.PoleTekstowe
        Me.txtHandlowiec = New System.Windows.Forms.ComboBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtKrs = New PoleTekstowe.PoleTekstowe
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtPesel = New PoleTekstowe.PoleTekstowe
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtOpis = New PoleTekstowe.PoleTekstowe
        Me.lblOpis2 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.btPrzepisz = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtOdbiorca2 = New PoleTekstowe.PoleTekstowe
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtOdbiorca = New PoleTekstowe.PoleTekstowe
        Me.txtUlicaod = New PoleTekstowe.PoleTekstowe
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtKodPocztowyOd = New PoleTekstowe.PoleTekstowe
        Me.txtMiejscowoscOd = New PoleTekstowe.PoleTekstowe
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtRabat = New PoleTekstowe.PoleTekstowe
        Me.Label18 = New System.Windows.Forms.Label
        Me.cbTermin = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtNrKonta = New PoleTekstowe.PoleTekstowe
        Me.txtBank = New PoleTekstowe.PoleTekstowe
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblHandlowiec = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblOpis
        '
        Me.lblOpis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblOpis.Location = New System.Drawing.Point(8, 337)
        Me.lblOpis.Name = "lblOpis"
        Me.lblOpis.Size = New System.Drawing.Size(380, 44)
        Me.lblOpis.TabIndex = 24
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(488, 361)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 27
        Me.btAnuluj.Text = "Anuluj "
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(402, 361)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(75, 23)
        Me.btZapisz.TabIndex = 26
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtEmail.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtEmail.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtEmail.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtEmail.Location = New System.Drawing.Point(116, 228)
        Me.txtEmail.Maska = Nothing
        Me.txtEmail.MaxLength = 50
        Me.txtEmail.Mulitiline = False
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.SelectionLength = 0
        Me.txtEmail.SelectionStart = 0
        Me.txtEmail.Size = New System.Drawing.Size(404, 20)
        Me.txtEmail.SzerokoscLini = 1
        Me.txtEmail.TabIndex = 17
        Me.txtEmail.Text2 = "Emal:"
        Me.txtEmail.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(28, 204)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 18)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Telefony"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(291, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Regon"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(28, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "NIP"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(28, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 18)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "ul."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(28, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Nazwa"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTel
        '
        Me.txtTel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtTel.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtTel.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtTel.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtTel.Location = New System.Drawing.Point(116, 204)
        Me.txtTel.Maska = Nothing
        Me.txtTel.MaxLength = 100
        Me.txtTel.Mulitiline = False
        Me.txtTel.Name = "txtTel"
        Me.txtTel.SelectionLength = 0
        Me.txtTel.SelectionStart = 0
        Me.txtTel.Size = New System.Drawing.Size(439, 20)
        Me.txtTel.SzerokoscLini = 1
        Me.txtTel.TabIndex = 16
        Me.txtTel.Text2 = "Telefony:"
        Me.txtTel.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtOsoba
        '
        Me.txtOsoba.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOsoba.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOsoba.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOsoba.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOsoba.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOsoba.Location = New System.Drawing.Point(116, 156)
        Me.txtOsoba.Maska = Nothing
        Me.txtOsoba.MaxLength = 70
        Me.txtOsoba.Mulitiline = False
        Me.txtOsoba.Name = "txtOsoba"
        Me.txtOsoba.SelectionLength = 0
        Me.txtOsoba.SelectionStart = 0
        Me.txtOsoba.Size = New System.Drawing.Size(439, 20)
        Me.txtOsoba.SzerokoscLini = 1
        Me.txtOsoba.TabIndex = 14
        Me.txtOsoba.Text2 = "Odbiorca:"
        Me.txtOsoba.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtRegon
        '
        Me.txtRegon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRegon.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtRegon.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRegon.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtRegon.Location = New System.Drawing.Point(351, 106)
        Me.txtRegon.Maska = Nothing
        Me.txtRegon.MaxLength = 10
        Me.txtRegon.Mulitiline = False
        Me.txtRegon.Name = "txtRegon"
        Me.txtRegon.SelectionLength = 0
        Me.txtRegon.SelectionStart = 0
        Me.txtRegon.Size = New System.Drawing.Size(118, 20)
        Me.txtRegon.SzerokoscLini = 1
        Me.txtRegon.TabIndex = 11
        Me.txtRegon.Text2 = "Regon:"
        Me.txtRegon.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtNip
        '
        Me.txtNip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNip.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNip.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNip.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNip.Location = New System.Drawing.Point(140, 104)
        Me.txtNip.Maska = Nothing
        Me.txtNip.MaxLength = 20
        Me.txtNip.Mulitiline = False
        Me.txtNip.Name = "txtNip"
        Me.txtNip.SelectionLength = 0
        Me.txtNip.SelectionStart = 0
        Me.txtNip.Size = New System.Drawing.Size(104, 20)
        Me.txtNip.SzerokoscLini = 1
        Me.txtNip.TabIndex = 10
        Me.txtNip.Text2 = "NIP:"
        Me.txtNip.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtMiejscowosc
        '
        Me.txtMiejscowosc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMiejscowosc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMiejscowosc.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtMiejscowosc.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtMiejscowosc.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtMiejscowosc.Location = New System.Drawing.Point(228, 80)
        Me.txtMiejscowosc.Maska = Nothing
        Me.txtMiejscowosc.MaxLength = 50
        Me.txtMiejscowosc.Mulitiline = False
        Me.txtMiejscowosc.Name = "txtMiejscowosc"
        Me.txtMiejscowosc.SelectionLength = 0
        Me.txtMiejscowosc.SelectionStart = 0
        Me.txtMiejscowosc.Size = New System.Drawing.Size(327, 20)
        Me.txtMiejscowosc.SzerokoscLini = 1
        Me.txtMiejscowosc.TabIndex = 7
        Me.txtMiejscowosc.Text2 = "Miejscowość:"
        Me.txtMiejscowosc.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtKodPoczt
        '
        Me.txtKodPoczt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKodPoczt.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKodPoczt.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKodPoczt.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKodPoczt.Location = New System.Drawing.Point(116, 80)
        Me.txtKodPoczt.Maska = Nothing
        Me.txtKodPoczt.MaxLength = 10
        Me.txtKodPoczt.Mulitiline = False
        Me.txtKodPoczt.Name = "txtKodPoczt"
        Me.txtKodPoczt.SelectionLength = 0
        Me.txtKodPoczt.SelectionStart = 0
        Me.txtKodPoczt.Size = New System.Drawing.Size(80, 20)
        Me.txtKodPoczt.SzerokoscLini = 1
        Me.txtKodPoczt.TabIndex = 6
        Me.txtKodPoczt.Text2 = "Kod pocztowy:"
        Me.txtKodPoczt.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtUlica
        '
        Me.txtUlica.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUlica.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUlica.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtUlica.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtUlica.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtUlica.Location = New System.Drawing.Point(116, 56)
        Me.txtUlica.Maska = Nothing
        Me.txtUlica.MaxLength = 70
        Me.txtUlica.Mulitiline = False
        Me.txtUlica.Name = "txtUlica"
        Me.txtUlica.SelectionLength = 0
        Me.txtUlica.SelectionStart = 0
        Me.txtUlica.Size = New System.Drawing.Size(439, 20)
        Me.txtUlica.SzerokoscLini = 1
        Me.txtUlica.TabIndex = 5
        Me.txtUlica.Tag = ""
        Me.txtUlica.Text2 = "Ulica:"
        Me.txtUlica.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtNazwa
        '
        Me.txtNazwa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNazwa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNazwa.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNazwa.Location = New System.Drawing.Point(116, 32)
        Me.txtNazwa.Maska = Nothing
        Me.txtNazwa.MaxLength = 255
        Me.txtNazwa.Mulitiline = False
        Me.txtNazwa.Name = "txtNazwa"
        Me.txtNazwa.SelectionLength = 0
        Me.txtNazwa.SelectionStart = 0
        Me.txtNazwa.Size = New System.Drawing.Size(439, 20)
        Me.txtNazwa.SzerokoscLini = 1
        Me.txtNazwa.TabIndex = 0
        Me.txtNazwa.Tag = ""
        Me.txtNazwa.Text2 = "Nazwa Kontrahenta:"
        Me.txtNazwa.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtKod
        '
        Me.txtKod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKod.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKod.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKod.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKod.Location = New System.Drawing.Point(116, 8)
        Me.txtKod.Maska = Nothing
        Me.txtKod.MaxLength = 30
        Me.txtKod.Mulitiline = False
        Me.txtKod.Name = "txtKod"
        Me.txtKod.SelectionLength = 0
        Me.txtKod.SelectionStart = 0
        Me.txtKod.Size = New System.Drawing.Size(229, 20)
        Me.txtKod.SzerokoscLini = 1
        Me.txtKod.TabIndex = 28
        Me.txtKod.Text2 = "Kod kontrahenta:"
        Me.txtKod.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(28, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 18)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Kod"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(36, 229)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 18)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Email"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(2, 153)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 26)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Osoba upoważniona do odbioru faktur"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNip2
        '
        Me.txtNip2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNip2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNip2.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNip2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNip2.Location = New System.Drawing.Point(116, 104)
        Me.txtNip2.Maska = Nothing
        Me.txtNip2.MaxLength = 2
        Me.txtNip2.Mulitiline = False
        Me.txtNip2.Name = "txtNip2"
        Me.txtNip2.SelectionLength = 0
        Me.txtNip2.SelectionStart = 0
        Me.txtNip2.Size = New System.Drawing.Size(20, 20)
        Me.txtNip2.SzerokoscLini = 1
        Me.txtNip2.TabIndex = 9
        Me.txtNip2.Text2 = ""
        Me.txtNip2.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'sendE
        '
        Me.sendE.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sendE.Location = New System.Drawing.Point(520, 232)
        Me.sendE.Name = "sendE"
        Me.sendE.Size = New System.Drawing.Size(36, 20)
        Me.sendE.TabIndex = 18
        Me.sendE.TabStop = True
        Me.sendE.Text = "Wyślij"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(2, 176)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(108, 26)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "Osoba do kontaktu"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKontakt
        '
        Me.txtKontakt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKontakt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKontakt.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKontakt.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKontakt.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKontakt.Location = New System.Drawing.Point(116, 180)
        Me.txtKontakt.Maska = Nothing
        Me.txtKontakt.MaxLength = 150
        Me.txtKontakt.Mulitiline = False
        Me.txtKontakt.Name = "txtKontakt"
        Me.txtKontakt.SelectionLength = 0
        Me.txtKontakt.SelectionStart = 0
        Me.txtKontakt.Size = New System.Drawing.Size(439, 20)
        Me.txtKontakt.SzerokoscLini = 1
        Me.txtKontakt.TabIndex = 15
        Me.txtKontakt.Text2 = "Kontakt:"
        Me.txtKontakt.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtHandlowiec
        '
        Me.txtHandlowiec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHandlowiec.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.txtHandlowiec.Location = New System.Drawing.Point(402, 333)
        Me.txtHandlowiec.Name = "txtHandlowiec"
        Me.txtHandlowiec.Size = New System.Drawing.Size(161, 21)
        Me.txtHandlowiec.TabIndex = 25
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(4, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(570, 325)
        Me.TabControl1.TabIndex = 2
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtKrs)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.txtNip)
        Me.TabPage1.Controls.Add(Me.txtPesel)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.txtOpis)
        Me.TabPage1.Controls.Add(Me.lblOpis2)
        Me.TabPage1.Controls.Add(Me.txtKod)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtNazwa)
        Me.TabPage1.Controls.Add(Me.txtUlica)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtKodPoczt)
        Me.TabPage1.Controls.Add(Me.txtMiejscowosc)
        Me.TabPage1.Controls.Add(Me.txtRegon)
        Me.TabPage1.Controls.Add(Me.txtEmail)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.txtNip2)
        Me.TabPage1.Controls.Add(Me.txtOsoba)
        Me.TabPage1.Controls.Add(Me.sendE)
        Me.TabPage1.Controls.Add(Me.txtTel)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.txtKontakt)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(562, 299)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Kontrahent"
        '
        'txtKrs
        '
        Me.txtKrs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKrs.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKrs.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKrs.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKrs.Location = New System.Drawing.Point(116, 130)
        Me.txtKrs.Maska = Nothing
        Me.txtKrs.MaxLength = 15
        Me.txtKrs.Mulitiline = False
        Me.txtKrs.Name = "txtKrs"
        Me.txtKrs.SelectionLength = 0
        Me.txtKrs.SelectionStart = 0
        Me.txtKrs.Size = New System.Drawing.Size(128, 20)
        Me.txtKrs.SzerokoscLini = 1
        Me.txtKrs.TabIndex = 12
        Me.txtKrs.Text2 = "Krs:"
        Me.txtKrs.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(56, 130)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(54, 18)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Krs"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPesel
        '
        Me.txtPesel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPesel.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtPesel.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtPesel.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtPesel.Location = New System.Drawing.Point(351, 132)
        Me.txtPesel.Maska = Nothing
        Me.txtPesel.MaxLength = 11
        Me.txtPesel.Mulitiline = False
        Me.txtPesel.Name = "txtPesel"
        Me.txtPesel.SelectionLength = 0
        Me.txtPesel.SelectionStart = 0
        Me.txtPesel.Size = New System.Drawing.Size(118, 20)
        Me.txtPesel.SzerokoscLini = 1
        Me.txtPesel.TabIndex = 13
        Me.txtPesel.Text2 = "Pesel:"
        Me.txtPesel.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(307, 130)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(38, 18)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Pesel"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOpis
        '
        Me.txtOpis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOpis.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOpis.Enabled = False
        Me.txtOpis.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOpis.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOpis.Location = New System.Drawing.Point(116, 252)
        Me.txtOpis.Maska = Nothing
        Me.txtOpis.MaxLength = 255
        Me.txtOpis.Mulitiline = True
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.SelectionLength = 0
        Me.txtOpis.SelectionStart = 0
        Me.txtOpis.Size = New System.Drawing.Size(439, 34)
        Me.txtOpis.SzerokoscLini = 1
        Me.txtOpis.TabIndex = 19
        Me.txtOpis.Text2 = "Dodatkowy opis na dokumencie "
        Me.txtOpis.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblOpis2
        '
        Me.lblOpis2.Location = New System.Drawing.Point(28, 252)
        Me.lblOpis2.Name = "lblOpis2"
        Me.lblOpis2.Size = New System.Drawing.Size(82, 18)
        Me.lblOpis2.TabIndex = 18
        Me.lblOpis2.Text = "Opis na dok."
        Me.lblOpis2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btPrzepisz)
        Me.TabPage2.Controls.Add(Me.Label14)
        Me.TabPage2.Controls.Add(Me.txtOdbiorca2)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.txtOdbiorca)
        Me.TabPage2.Controls.Add(Me.txtUlicaod)
        Me.TabPage2.Controls.Add(Me.Label13)
        Me.TabPage2.Controls.Add(Me.txtKodPocztowyOd)
        Me.TabPage2.Controls.Add(Me.txtMiejscowoscOd)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(562, 299)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Adres odbiorcy"
        '
        'btPrzepisz
        '
        Me.btPrzepisz.Location = New System.Drawing.Point(116, 106)
        Me.btPrzepisz.Name = "btPrzepisz"
        Me.btPrzepisz.Size = New System.Drawing.Size(92, 28)
        Me.btPrzepisz.TabIndex = 22
        Me.btPrzepisz.Text = "Przepisz"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(28, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 18)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Odbiorca cd."
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOdbiorca2
        '
        Me.txtOdbiorca2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOdbiorca2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOdbiorca2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOdbiorca2.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOdbiorca2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOdbiorca2.Location = New System.Drawing.Point(116, 32)
        Me.txtOdbiorca2.Maska = Nothing
        Me.txtOdbiorca2.MaxLength = 255
        Me.txtOdbiorca2.Mulitiline = False
        Me.txtOdbiorca2.Name = "txtOdbiorca2"
        Me.txtOdbiorca2.SelectionLength = 0
        Me.txtOdbiorca2.SelectionStart = 0
        Me.txtOdbiorca2.Size = New System.Drawing.Size(438, 20)
        Me.txtOdbiorca2.SzerokoscLini = 1
        Me.txtOdbiorca2.TabIndex = 18
        Me.txtOdbiorca2.Tag = ""
        Me.txtOdbiorca2.Text2 = ""
        Me.txtOdbiorca2.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(28, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 18)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Odbiorca"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOdbiorca
        '
        Me.txtOdbiorca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOdbiorca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOdbiorca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOdbiorca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOdbiorca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOdbiorca.Location = New System.Drawing.Point(116, 8)
        Me.txtOdbiorca.Maska = Nothing
        Me.txtOdbiorca.MaxLength = 255
        Me.txtOdbiorca.Mulitiline = False
        Me.txtOdbiorca.Name = "txtOdbiorca"
        Me.txtOdbiorca.SelectionLength = 0
        Me.txtOdbiorca.SelectionStart = 0
        Me.txtOdbiorca.Size = New System.Drawing.Size(438, 20)
        Me.txtOdbiorca.SzerokoscLini = 1
        Me.txtOdbiorca.TabIndex = 17
        Me.txtOdbiorca.Tag = ""
        Me.txtOdbiorca.Text2 = "Nazwa Odbiorcy:"
        Me.txtOdbiorca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtUlicaod
        '
        Me.txtUlicaod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUlicaod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUlicaod.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtUlicaod.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtUlicaod.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtUlicaod.Location = New System.Drawing.Point(116, 56)
        Me.txtUlicaod.Maska = Nothing
        Me.txtUlicaod.MaxLength = 70
        Me.txtUlicaod.Mulitiline = False
        Me.txtUlicaod.Name = "txtUlicaod"
        Me.txtUlicaod.SelectionLength = 0
        Me.txtUlicaod.SelectionStart = 0
        Me.txtUlicaod.Size = New System.Drawing.Size(438, 20)
        Me.txtUlicaod.SzerokoscLini = 1
        Me.txtUlicaod.TabIndex = 19
        Me.txtUlicaod.Text2 = "Ulica:"
        Me.txtUlicaod.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(28, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 18)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "ul."
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKodPocztowyOd
        '
        Me.txtKodPocztowyOd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKodPocztowyOd.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKodPocztowyOd.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKodPocztowyOd.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKodPocztowyOd.Location = New System.Drawing.Point(116, 80)
        Me.txtKodPocztowyOd.Maska = Nothing
        Me.txtKodPocztowyOd.MaxLength = 10
        Me.txtKodPocztowyOd.Mulitiline = False
        Me.txtKodPocztowyOd.Name = "txtKodPocztowyOd"
        Me.txtKodPocztowyOd.SelectionLength = 0
        Me.txtKodPocztowyOd.SelectionStart = 0
        Me.txtKodPocztowyOd.Size = New System.Drawing.Size(80, 20)
        Me.txtKodPocztowyOd.SzerokoscLini = 1
        Me.txtKodPocztowyOd.TabIndex = 20
        Me.txtKodPocztowyOd.Text2 = "Kod pocztowy:"
        Me.txtKodPocztowyOd.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtMiejscowoscOd
        '
        Me.txtMiejscowoscOd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMiejscowoscOd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMiejscowoscOd.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtMiejscowoscOd.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtMiejscowoscOd.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtMiejscowoscOd.Location = New System.Drawing.Point(228, 80)
        Me.txtMiejscowoscOd.Maska = Nothing
        Me.txtMiejscowoscOd.MaxLength = 50
        Me.txtMiejscowoscOd.Mulitiline = False
        Me.txtMiejscowoscOd.Name = "txtMiejscowoscOd"
        Me.txtMiejscowoscOd.SelectionLength = 0
        Me.txtMiejscowoscOd.SelectionStart = 0
        Me.txtMiejscowoscOd.Size = New System.Drawing.Size(326, 20)
        Me.txtMiejscowoscOd.SzerokoscLini = 1
        Me.txtMiejscowoscOd.TabIndex = 21
        Me.txtMiejscowoscOd.Text2 = "Miejscowość:"
        Me.txtMiejscowoscOd.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtRabat)
        Me.TabPage3.Controls.Add(Me.Label18)
        Me.TabPage3.Controls.Add(Me.cbTermin)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(562, 299)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Inne"
        '
        'txtRabat
        '
        Me.txtRabat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRabat.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtRabat.Enabled = False
        Me.txtRabat.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRabat.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtRabat.Location = New System.Drawing.Point(201, 35)
        Me.txtRabat.Maska = Nothing
        Me.txtRabat.MaxLength = 15
        Me.txtRabat.Mulitiline = False
        Me.txtRabat.Name = "txtRabat"
        Me.txtRabat.SelectionLength = 0
        Me.txtRabat.SelectionStart = 0
        Me.txtRabat.Size = New System.Drawing.Size(81, 20)
        Me.txtRabat.SzerokoscLini = 1
        Me.txtRabat.TabIndex = 24
        Me.txtRabat.Text2 = "Rabat"
        Me.txtRabat.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 32)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(187, 23)
        Me.Label18.TabIndex = 26
        Me.Label18.Text = "Domyślny rabat:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbTermin
        '
        Me.cbTermin.Enabled = False
        Me.cbTermin.Location = New System.Drawing.Point(201, 8)
        Me.cbTermin.Name = "cbTermin"
        Me.cbTermin.Size = New System.Drawing.Size(179, 21)
        Me.cbTermin.TabIndex = 23
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(187, 23)
        Me.Label17.TabIndex = 24
        Me.Label17.Text = "Domyślna forma płatności:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtNrKonta)
        Me.GroupBox1.Controls.Add(Me.txtBank)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(552, 77)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bank"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(30, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(70, 18)
        Me.Label9.TabIndex = 23
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(30, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 18)
        Me.Label7.TabIndex = 19
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNrKonta
        '
        Me.txtNrKonta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNrKonta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrKonta.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrKonta.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrKonta.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrKonta.Location = New System.Drawing.Point(100, 44)
        Me.txtNrKonta.Maska = Nothing
        Me.txtNrKonta.MaxLength = 50
        Me.txtNrKonta.Mulitiline = False
        Me.txtNrKonta.Name = "txtNrKonta"
        Me.txtNrKonta.SelectionLength = 0
        Me.txtNrKonta.SelectionStart = 0
        Me.txtNrKonta.Size = New System.Drawing.Size(434, 20)
        Me.txtNrKonta.SzerokoscLini = 1
        Me.txtNrKonta.TabIndex = 26
        Me.txtNrKonta.Text2 = ""
        Me.txtNrKonta.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtBank
        '
        Me.txtBank.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBank.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBank.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBank.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBank.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBank.Location = New System.Drawing.Point(100, 18)
        Me.txtBank.Maska = Nothing
        Me.txtBank.MaxLength = 50
        Me.txtBank.Mulitiline = False
        Me.txtBank.Name = "txtBank"
        Me.txtBank.SelectionLength = 0
        Me.txtBank.SelectionStart = 0
        Me.txtBank.Size = New System.Drawing.Size(434, 20)
        Me.txtBank.SzerokoscLini = 1
        Me.txtBank.TabIndex = 25
        Me.txtBank.Text2 = ""
        Me.txtBank.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 50
        Me.ToolTip1.AutoPopDelay = 500
        Me.ToolTip1.InitialDelay = 5
        Me.ToolTip1.ReshowDelay = 10
        Me.ToolTip1.ShowAlways = True
        '
        'lblHandlowiec
        '
        Me.lblHandlowiec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHandlowiec.AutoSize = True
        Me.lblHandlowiec.Location = New System.Drawing.Point(315, 337)
        Me.lblHandlowiec.Name = "lblHandlowiec"
        Me.lblHandlowiec.Size = New System.Drawing.Size(81, 13)
        Me.lblHandlowiec.TabIndex = 28
        Me.lblHandlowiec.Text = "Opiekun klienta"
        Me.lblHandlowiec.Visible = False
        '
        'frmKontrahent
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(574, 391)
        Me.Controls.Add(Me.lblHandlowiec)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtHandlowiec)
        Me.Controls.Add(Me.lblOpis)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(590, 430)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(0, 360)
        Me.Name = "frmKontrahent"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kontrahent"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtKrs As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtRabat As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label18 As System.Windows.Forms.Label
    Protected WithEvents cbTermin As System.Windows.Forms.ComboBox
    Protected WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblHandlowiec As System.Windows.Forms.Label
    Friend WithEvents lblOpis As System.Windows.Forms.Label
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btZapisz As System.Windows.Forms.Button
    Friend WithEvents txtEmail As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOsoba As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtRegon As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNip As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtMiejscowosc As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtKodPoczt As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtUlica As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtKod As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTel As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNip2 As PoleTekstowe.PoleTekstowe
    Friend WithEvents sendE As System.Windows.Forms.LinkLabel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtKontakt As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtHandlowiec As System.Windows.Forms.ComboBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNrKonta As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtBank As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtOdbiorca As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtUlicaod As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtKodPocztowyOd As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtMiejscowoscOd As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtOdbiorca2 As PoleTekstowe.PoleTekstowe
    Friend WithEvents btPrzepisz As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtOpis As PoleTekstowe.PoleTekstowe
    Friend WithEvents lblOpis2 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtPesel As PoleTekstowe.PoleTekstowe
End Class
