<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrzelewZus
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
    Friend WithEvents btDrukuj As System.Windows.Forms.Button
    Friend WithEvents btPodglad As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtData As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtNrOdbiorca As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbRodzaj As System.Windows.Forms.ComboBox
    Friend WithEvents txtKwota As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNrZleceniodawca As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtZleceniodawca As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btFirma As System.Windows.Forms.Button
    Friend WithEvents txtNIP As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtZobowiazanie As PoleTekstowe.PoleTekstowe
    Friend WithEvents cbIdentyfikator As System.Windows.Forms.ComboBox
    Friend WithEvents cbKonto As System.Windows.Forms.ComboBox
    Friend WithEvents txtOkres As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbMiesiac As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtRok As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtIdentyfikator As PoleTekstowe.PoleTekstowe
    Friend WithEvents cbTypWplaty As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrzelewZus))
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btDrukuj = New System.Windows.Forms.Button
        Me.btPodglad = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtData = New PoleTekstowe.PoleTekstowe
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtNrOdbiorca = New PoleTekstowe.PoleTekstowe
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbRodzaj = New System.Windows.Forms.ComboBox
        Me.txtKwota = New PoleTekstowe.PoleTekstowe
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtNrZleceniodawca = New PoleTekstowe.PoleTekstowe
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtZleceniodawca = New PoleTekstowe.PoleTekstowe
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtNIP = New PoleTekstowe.PoleTekstowe
        Me.btFirma = New System.Windows.Forms.Button
        Me.cbIdentyfikator = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtZobowiazanie = New PoleTekstowe.PoleTekstowe
        Me.cbKonto = New System.Windows.Forms.ComboBox
        Me.txtOkres = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbMiesiac = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtRok = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtIdentyfikator = New PoleTekstowe.PoleTekstowe
        Me.cbTypWplaty = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(425, 409)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 33
        Me.btAnuluj.Text = "&Anuluj"
        '
        'btDrukuj
        '
        Me.btDrukuj.AccessibleDescription = ""
        Me.btDrukuj.AccessibleName = ""
        Me.btDrukuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDrukuj.Location = New System.Drawing.Point(344, 409)
        Me.btDrukuj.Name = "btDrukuj"
        Me.btDrukuj.Size = New System.Drawing.Size(75, 23)
        Me.btDrukuj.TabIndex = 32
        Me.btDrukuj.Tag = ""
        Me.btDrukuj.Text = "&Zapisz"
        '
        'btPodglad
        '
        Me.btPodglad.AccessibleDescription = ""
        Me.btPodglad.AccessibleName = ""
        Me.btPodglad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPodglad.Location = New System.Drawing.Point(263, 409)
        Me.btPodglad.Name = "btPodglad"
        Me.btPodglad.Size = New System.Drawing.Size(75, 23)
        Me.btPodglad.TabIndex = 20
        Me.btPodglad.Tag = ""
        Me.btPodglad.Text = "&Podgląd"
        Me.btPodglad.Visible = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(93, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 18)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "&Data przelewu"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtData
        '
        Me.txtData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtData.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtData.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtData.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtData.Location = New System.Drawing.Point(181, 10)
        Me.txtData.Maska = Nothing
        Me.txtData.MaxLength = 10
        Me.txtData.Mulitiline = False
        Me.txtData.Name = "txtData"
        Me.txtData.SelectionLength = 0
        Me.txtData.SelectionStart = 0
        Me.txtData.Size = New System.Drawing.Size(106, 20)
        Me.txtData.SzerokoscLini = CType(1, Byte)
        Me.txtData.TabIndex = 1
        Me.txtData.Text2 = ""
        Me.txtData.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(47, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 22)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "&Typ należności"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(65, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 18)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Nr rachunku Zus"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNrOdbiorca
        '
        Me.txtNrOdbiorca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrOdbiorca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrOdbiorca.Enabled = False
        Me.txtNrOdbiorca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrOdbiorca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrOdbiorca.Location = New System.Drawing.Point(181, 62)
        Me.txtNrOdbiorca.Maska = Nothing
        Me.txtNrOdbiorca.MaxLength = 50
        Me.txtNrOdbiorca.Mulitiline = False
        Me.txtNrOdbiorca.Name = "txtNrOdbiorca"
        Me.txtNrOdbiorca.SelectionLength = 0
        Me.txtNrOdbiorca.SelectionStart = 0
        Me.txtNrOdbiorca.Size = New System.Drawing.Size(204, 20)
        Me.txtNrOdbiorca.SzerokoscLini = CType(1, Byte)
        Me.txtNrOdbiorca.TabIndex = 5
        Me.txtNrOdbiorca.Text2 = "Numer konta bankowego organu podatkowego"
        Me.txtNrOdbiorca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(93, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 18)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "&Rodzaj"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbRodzaj
        '
        Me.cbRodzaj.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbRodzaj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRodzaj.Items.AddRange(New Object() {"Przelew", "Wpłata"})
        Me.cbRodzaj.Location = New System.Drawing.Point(181, 88)
        Me.cbRodzaj.Name = "cbRodzaj"
        Me.cbRodzaj.Size = New System.Drawing.Size(121, 21)
        Me.cbRodzaj.TabIndex = 7
        '
        'txtKwota
        '
        Me.txtKwota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKwota.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKwota.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKwota.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKwota.Location = New System.Drawing.Point(179, 114)
        Me.txtKwota.Maska = "0.00"
        Me.txtKwota.MaxLength = 12
        Me.txtKwota.Mulitiline = False
        Me.txtKwota.Name = "txtKwota"
        Me.txtKwota.SelectionLength = 0
        Me.txtKwota.SelectionStart = 0
        Me.txtKwota.Size = New System.Drawing.Size(123, 20)
        Me.txtKwota.SzerokoscLini = CType(1, Byte)
        Me.txtKwota.TabIndex = 9
        Me.txtKwota.Text2 = ""
        Me.txtKwota.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(103, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "&Kwota"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(307, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 18)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "zł"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(67, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 18)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "&nr konta bankowego"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNrZleceniodawca
        '
        Me.txtNrZleceniodawca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrZleceniodawca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrZleceniodawca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrZleceniodawca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrZleceniodawca.Location = New System.Drawing.Point(179, 166)
        Me.txtNrZleceniodawca.Maska = Nothing
        Me.txtNrZleceniodawca.MaxLength = 50
        Me.txtNrZleceniodawca.Mulitiline = False
        Me.txtNrZleceniodawca.Name = "txtNrZleceniodawca"
        Me.txtNrZleceniodawca.SelectionLength = 0
        Me.txtNrZleceniodawca.SelectionStart = 0
        Me.txtNrZleceniodawca.Size = New System.Drawing.Size(206, 20)
        Me.txtNrZleceniodawca.SzerokoscLini = CType(1, Byte)
        Me.txtNrZleceniodawca.TabIndex = 15
        Me.txtNrZleceniodawca.Text2 = "Numer konta bankowego Zleceniodawcy"
        Me.txtNrZleceniodawca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(91, 139)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 18)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "&Zleceniodawca"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZleceniodawca
        '
        Me.txtZleceniodawca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtZleceniodawca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtZleceniodawca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtZleceniodawca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtZleceniodawca.Location = New System.Drawing.Point(179, 140)
        Me.txtZleceniodawca.Maska = Nothing
        Me.txtZleceniodawca.MaxLength = 255
        Me.txtZleceniodawca.Mulitiline = False
        Me.txtZleceniodawca.Name = "txtZleceniodawca"
        Me.txtZleceniodawca.SelectionLength = 0
        Me.txtZleceniodawca.SelectionStart = 0
        Me.txtZleceniodawca.Size = New System.Drawing.Size(206, 20)
        Me.txtZleceniodawca.SzerokoscLini = CType(1, Byte)
        Me.txtZleceniodawca.TabIndex = 13
        Me.txtZleceniodawca.Tag = ""
        Me.txtZleceniodawca.Text2 = "Nazwa skrócona lub imie i nazwisko zpłatnika"
        Me.txtZleceniodawca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(129, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 18)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "&Nip"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNIP
        '
        Me.txtNIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNIP.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNIP.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNIP.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNIP.Location = New System.Drawing.Point(179, 192)
        Me.txtNIP.Maska = Nothing
        Me.txtNIP.MaxLength = 13
        Me.txtNIP.Mulitiline = False
        Me.txtNIP.Name = "txtNIP"
        Me.txtNIP.SelectionLength = 0
        Me.txtNIP.SelectionStart = 0
        Me.txtNIP.Size = New System.Drawing.Size(206, 20)
        Me.txtNIP.SzerokoscLini = CType(1, Byte)
        Me.txtNIP.TabIndex = 17
        Me.txtNIP.Text2 = "Nip lub identyfikator uzupełniający:"
        Me.txtNIP.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btFirma
        '
        Me.btFirma.Location = New System.Drawing.Point(395, 139)
        Me.btFirma.Name = "btFirma"
        Me.btFirma.Size = New System.Drawing.Size(110, 23)
        Me.btFirma.TabIndex = 11
        Me.btFirma.Text = "Wstaw dane Firmy"
        '
        'cbIdentyfikator
        '
        Me.cbIdentyfikator.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbIdentyfikator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIdentyfikator.Items.AddRange(New Object() {"R - Regon", "P - Pesel", "1 - Dowód osobisty", "2 - Paszport", "N - NUSP"})
        Me.cbIdentyfikator.Location = New System.Drawing.Point(179, 218)
        Me.cbIdentyfikator.Name = "cbIdentyfikator"
        Me.cbIdentyfikator.Size = New System.Drawing.Size(123, 21)
        Me.cbIdentyfikator.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(-7, 214)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(180, 26)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "&Typ identyfikatora uzupelniającego"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(-3, 374)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(174, 18)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "&Numer:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZobowiazanie
        '
        Me.txtZobowiazanie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtZobowiazanie.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtZobowiazanie.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtZobowiazanie.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtZobowiazanie.Location = New System.Drawing.Point(177, 374)
        Me.txtZobowiazanie.Maska = Nothing
        Me.txtZobowiazanie.MaxLength = 50
        Me.txtZobowiazanie.Mulitiline = False
        Me.txtZobowiazanie.Name = "txtZobowiazanie"
        Me.txtZobowiazanie.SelectionLength = 0
        Me.txtZobowiazanie.SelectionStart = 0
        Me.txtZobowiazanie.Size = New System.Drawing.Size(208, 20)
        Me.txtZobowiazanie.SzerokoscLini = CType(1, Byte)
        Me.txtZobowiazanie.TabIndex = 31
        Me.txtZobowiazanie.Text2 = "Numer decyzji/ umowy/ tytułu wykonawczego:"
        Me.txtZobowiazanie.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cbKonto
        '
        Me.cbKonto.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbKonto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbKonto.Items.AddRange(New Object() {"Ubezpieczenie społeczne", "Ubezpieczenie zdrowotne", "FP i FGŚP"})
        Me.cbKonto.Location = New System.Drawing.Point(181, 36)
        Me.cbKonto.Name = "cbKonto"
        Me.cbKonto.Size = New System.Drawing.Size(204, 21)
        Me.cbKonto.TabIndex = 3
        '
        'txtOkres
        '
        Me.txtOkres.Location = New System.Drawing.Point(179, 348)
        Me.txtOkres.MaxLength = 2
        Me.txtOkres.Name = "txtOkres"
        Me.txtOkres.Size = New System.Drawing.Size(26, 20)
        Me.txtOkres.TabIndex = 29
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(109, 348)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 18)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "&nr deklaracji"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbMiesiac
        '
        Me.cbMiesiac.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbMiesiac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMiesiac.Items.AddRange(New Object() {"Styczeń", "Luty", "Marzec", "Kwiecień", "Maj", "Czerwiec", "Lipiec", "Sierpień", "Wrzesień", "Październik", "Listoprad", "Grudzień"})
        Me.cbMiesiac.Location = New System.Drawing.Point(179, 322)
        Me.cbMiesiac.Name = "cbMiesiac"
        Me.cbMiesiac.Size = New System.Drawing.Size(123, 21)
        Me.cbMiesiac.TabIndex = 27
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(67, 322)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(106, 18)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "&Miesiąc deklaracji"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRok
        '
        Me.txtRok.Location = New System.Drawing.Point(179, 296)
        Me.txtRok.MaxLength = 4
        Me.txtRok.Name = "txtRok"
        Me.txtRok.Size = New System.Drawing.Size(42, 20)
        Me.txtRok.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(129, 296)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 18)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "&Rok"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(5, 240)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(168, 26)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "&Identyfikator uzupełniający"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIdentyfikator
        '
        Me.txtIdentyfikator.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtIdentyfikator.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtIdentyfikator.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtIdentyfikator.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtIdentyfikator.Location = New System.Drawing.Point(179, 244)
        Me.txtIdentyfikator.Maska = Nothing
        Me.txtIdentyfikator.MaxLength = 20
        Me.txtIdentyfikator.Mulitiline = False
        Me.txtIdentyfikator.Name = "txtIdentyfikator"
        Me.txtIdentyfikator.SelectionLength = 0
        Me.txtIdentyfikator.SelectionStart = 0
        Me.txtIdentyfikator.Size = New System.Drawing.Size(206, 20)
        Me.txtIdentyfikator.SzerokoscLini = CType(1, Byte)
        Me.txtIdentyfikator.TabIndex = 21
        Me.txtIdentyfikator.Text2 = "Identyfikator zobowiązania:"
        Me.txtIdentyfikator.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cbTypWplaty
        '
        Me.cbTypWplaty.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbTypWplaty.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTypWplaty.Items.AddRange(New Object() {"S - wpłata dotyczy składki za 1 m-c", "M - wpłata dotyczy składki za okres dłuższy niż 1 m-c", "U - Wpłata w ramach układu ratalnego", "T - zgoda ZUS na odroczeniu terminu płatności", "D - opłata dodatkowa wymierzona przez ZUS", "E - wpłata dotyczy kosztów egzekuzyjcnych", "A- dodatkowa opłata za błędy płatnika"})
        Me.cbTypWplaty.Location = New System.Drawing.Point(179, 270)
        Me.cbTypWplaty.Name = "cbTypWplaty"
        Me.cbTypWplaty.Size = New System.Drawing.Size(206, 21)
        Me.cbTypWplaty.TabIndex = 23
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(-7, 265)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(180, 26)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "&Typ wpłaty"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmPrzelewZus
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(512, 444)
        Me.Controls.Add(Me.cbTypWplaty)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtZobowiazanie)
        Me.Controls.Add(Me.txtIdentyfikator)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtOkres)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cbMiesiac)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtRok)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cbKonto)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cbIdentyfikator)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btFirma)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtNIP)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNrZleceniodawca)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtZleceniodawca)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtKwota)
        Me.Controls.Add(Me.cbRodzaj)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtNrOdbiorca)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.btPodglad)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btDrukuj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrzelewZus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nowy przelew"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
