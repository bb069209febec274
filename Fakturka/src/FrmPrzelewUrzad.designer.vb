Partial Class frmPrzelewUrzad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrzelewUrzad))
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btDrukuj = New System.Windows.Forms.Button
        Me.btPodglad = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtData = New PoleTekstowe.PoleTekstowe
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtOdbiorca = New PoleTekstowe.PoleTekstowe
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
        Me.btOdbiorca = New System.Windows.Forms.Button
        Me.btFirma = New System.Windows.Forms.Button
        Me.cbNip = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtOkres2 = New System.Windows.Forms.TextBox
        Me.txtOkres = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbOkres = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtRok = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbSymbol = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtZobowiazanie = New PoleTekstowe.PoleTekstowe
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(379, 403)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 31
        Me.btAnuluj.Text = "&Anuluj"
        '
        'btDrukuj
        '
        Me.btDrukuj.AccessibleDescription = ""
        Me.btDrukuj.AccessibleName = ""
        Me.btDrukuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDrukuj.Location = New System.Drawing.Point(298, 403)
        Me.btDrukuj.Name = "btDrukuj"
        Me.btDrukuj.Size = New System.Drawing.Size(75, 23)
        Me.btDrukuj.TabIndex = 30
        Me.btDrukuj.Tag = ""
        Me.btDrukuj.Text = "&Zapisz"
        '
        'btPodglad
        '
        Me.btPodglad.AccessibleDescription = ""
        Me.btPodglad.AccessibleName = ""
        Me.btPodglad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPodglad.Location = New System.Drawing.Point(217, 403)
        Me.btPodglad.Name = "btPodglad"
        Me.btPodglad.Size = New System.Drawing.Size(75, 23)
        Me.btPodglad.TabIndex = 29
        Me.btPodglad.Tag = ""
        Me.btPodglad.Text = "&Podgląd"
        Me.btPodglad.Visible = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(36, 11)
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
        Me.txtData.Location = New System.Drawing.Point(124, 10)
        Me.txtData.Maska = Nothing
        Me.txtData.MaxLength = 10
        Me.txtData.Mulitiline = False
        Me.txtData.Name = "txtData"
        Me.txtData.SelectionLength = 0
        Me.txtData.SelectionStart = 0
        Me.txtData.Size = New System.Drawing.Size(106, 20)
        Me.txtData.SzerokoscLini = 1
        Me.txtData.TabIndex = 1
        Me.txtData.Text2 = ""
        Me.txtData.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(-10, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 22)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "&Organ podatkowy"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOdbiorca
        '
        Me.txtOdbiorca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOdbiorca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOdbiorca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOdbiorca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOdbiorca.Location = New System.Drawing.Point(124, 36)
        Me.txtOdbiorca.Maska = Nothing
        Me.txtOdbiorca.MaxLength = 255
        Me.txtOdbiorca.Mulitiline = False
        Me.txtOdbiorca.Name = "txtOdbiorca"
        Me.txtOdbiorca.SelectionLength = 0
        Me.txtOdbiorca.SelectionStart = 0
        Me.txtOdbiorca.Size = New System.Drawing.Size(204, 20)
        Me.txtOdbiorca.SzerokoscLini = 1
        Me.txtOdbiorca.TabIndex = 4
        Me.txtOdbiorca.Tag = ""
        Me.txtOdbiorca.Text2 = "Nazwa i adres organu podatkowego"
        Me.txtOdbiorca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 18)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "&nr konta bankowego"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNrOdbiorca
        '
        Me.txtNrOdbiorca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrOdbiorca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrOdbiorca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrOdbiorca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrOdbiorca.Location = New System.Drawing.Point(124, 62)
        Me.txtNrOdbiorca.Maska = Nothing
        Me.txtNrOdbiorca.MaxLength = 50
        Me.txtNrOdbiorca.Mulitiline = False
        Me.txtNrOdbiorca.Name = "txtNrOdbiorca"
        Me.txtNrOdbiorca.SelectionLength = 0
        Me.txtNrOdbiorca.SelectionStart = 0
        Me.txtNrOdbiorca.Size = New System.Drawing.Size(204, 20)
        Me.txtNrOdbiorca.SzerokoscLini = 1
        Me.txtNrOdbiorca.TabIndex = 6
        Me.txtNrOdbiorca.Text2 = "Numer konta bankowego organu podatkowego"
        Me.txtNrOdbiorca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(36, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "&Rodzaj"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbRodzaj
        '
        Me.cbRodzaj.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbRodzaj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRodzaj.Items.AddRange(New Object() {"Przelew", "Wpłata"})
        Me.cbRodzaj.Location = New System.Drawing.Point(124, 88)
        Me.cbRodzaj.Name = "cbRodzaj"
        Me.cbRodzaj.Size = New System.Drawing.Size(121, 21)
        Me.cbRodzaj.TabIndex = 8
        '
        'txtKwota
        '
        Me.txtKwota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKwota.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKwota.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKwota.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKwota.Location = New System.Drawing.Point(124, 114)
        Me.txtKwota.Maska = "0.00"
        Me.txtKwota.MaxLength = 12
        Me.txtKwota.Mulitiline = False
        Me.txtKwota.Name = "txtKwota"
        Me.txtKwota.SelectionLength = 0
        Me.txtKwota.SelectionStart = 0
        Me.txtKwota.Size = New System.Drawing.Size(122, 20)
        Me.txtKwota.SzerokoscLini = 1
        Me.txtKwota.TabIndex = 10
        Me.txtKwota.Text2 = ""
        Me.txtKwota.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(48, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 18)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "&Kwota"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(252, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "zł"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 167)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 18)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "&nr konta bankowego"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNrZleceniodawca
        '
        Me.txtNrZleceniodawca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrZleceniodawca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrZleceniodawca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrZleceniodawca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrZleceniodawca.Location = New System.Drawing.Point(124, 166)
        Me.txtNrZleceniodawca.Maska = Nothing
        Me.txtNrZleceniodawca.MaxLength = 50
        Me.txtNrZleceniodawca.Mulitiline = False
        Me.txtNrZleceniodawca.Name = "txtNrZleceniodawca"
        Me.txtNrZleceniodawca.SelectionLength = 0
        Me.txtNrZleceniodawca.SelectionStart = 0
        Me.txtNrZleceniodawca.Size = New System.Drawing.Size(204, 20)
        Me.txtNrZleceniodawca.SzerokoscLini = 1
        Me.txtNrZleceniodawca.TabIndex = 16
        Me.txtNrZleceniodawca.Text2 = "Numer konta bankowego Zleceniodawcy"
        Me.txtNrZleceniodawca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(36, 141)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 18)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "&Zleceniodawca"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZleceniodawca
        '
        Me.txtZleceniodawca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtZleceniodawca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtZleceniodawca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtZleceniodawca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtZleceniodawca.Location = New System.Drawing.Point(124, 140)
        Me.txtZleceniodawca.Maska = Nothing
        Me.txtZleceniodawca.MaxLength = 255
        Me.txtZleceniodawca.Mulitiline = False
        Me.txtZleceniodawca.Name = "txtZleceniodawca"
        Me.txtZleceniodawca.SelectionLength = 0
        Me.txtZleceniodawca.SelectionStart = 0
        Me.txtZleceniodawca.Size = New System.Drawing.Size(204, 20)
        Me.txtZleceniodawca.SzerokoscLini = 1
        Me.txtZleceniodawca.TabIndex = 14
        Me.txtZleceniodawca.Tag = ""
        Me.txtZleceniodawca.Text2 = "Nazwa Zleceniodawcy"
        Me.txtZleceniodawca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(74, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 18)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "&Nip"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNIP
        '
        Me.txtNIP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNIP.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNIP.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNIP.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNIP.Location = New System.Drawing.Point(124, 192)
        Me.txtNIP.Maska = Nothing
        Me.txtNIP.MaxLength = 54
        Me.txtNIP.Mulitiline = False
        Me.txtNIP.Name = "txtNIP"
        Me.txtNIP.SelectionLength = 0
        Me.txtNIP.SelectionStart = 0
        Me.txtNIP.Size = New System.Drawing.Size(204, 20)
        Me.txtNIP.SzerokoscLini = 1
        Me.txtNIP.TabIndex = 18
        Me.txtNIP.Text2 = "Nip lub identyfikator uzupełniający:"
        Me.txtNIP.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btOdbiorca
        '
        Me.btOdbiorca.Location = New System.Drawing.Point(338, 35)
        Me.btOdbiorca.Name = "btOdbiorca"
        Me.btOdbiorca.Size = New System.Drawing.Size(116, 23)
        Me.btOdbiorca.TabIndex = 2
        Me.btOdbiorca.Text = "Wstaw odbiorce"
        '
        'btFirma
        '
        Me.btFirma.Location = New System.Drawing.Point(338, 139)
        Me.btFirma.Name = "btFirma"
        Me.btFirma.Size = New System.Drawing.Size(116, 23)
        Me.btFirma.TabIndex = 12
        Me.btFirma.Text = "Wstaw dane Firmy"
        '
        'cbNip
        '
        Me.cbNip.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbNip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNip.Items.AddRange(New Object() {"N - NIP", "R - Regon", "P - Pesel", "1 - Dowód osobisty", "2 - Paszport", "3 - Inny dokument"})
        Me.cbNip.Location = New System.Drawing.Point(124, 218)
        Me.cbNip.Name = "cbNip"
        Me.cbNip.Size = New System.Drawing.Size(121, 21)
        Me.cbNip.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 218)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 18)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "&Typ identyfikatora"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtOkres2)
        Me.GroupBox1.Controls.Add(Me.txtOkres)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.cbOkres)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.txtRok)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 244)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(304, 98)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Okres"
        '
        'txtOkres2
        '
        Me.txtOkres2.Location = New System.Drawing.Point(142, 72)
        Me.txtOkres2.MaxLength = 2
        Me.txtOkres2.Name = "txtOkres2"
        Me.txtOkres2.Size = New System.Drawing.Size(26, 20)
        Me.txtOkres2.TabIndex = 28
        Me.txtOkres2.Visible = False
        '
        'txtOkres
        '
        Me.txtOkres.Location = New System.Drawing.Point(100, 72)
        Me.txtOkres.MaxLength = 3
        Me.txtOkres.Name = "txtOkres"
        Me.txtOkres.Size = New System.Drawing.Size(26, 20)
        Me.txtOkres.TabIndex = 26
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(30, 72)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(64, 18)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "&nr okresu"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbOkres
        '
        Me.cbOkres.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbOkres.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOkres.Items.AddRange(New Object() {"M - Miesiąc", "P - Półtocze", "R - Rok", "K - Kwartał", "D - Dekada", "J - Dzień"})
        Me.cbOkres.Location = New System.Drawing.Point(100, 44)
        Me.cbOkres.Name = "cbOkres"
        Me.cbOkres.Size = New System.Drawing.Size(121, 21)
        Me.cbOkres.TabIndex = 24
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(22, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 18)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "&Typ okresu"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRok
        '
        Me.txtRok.Location = New System.Drawing.Point(100, 18)
        Me.txtRok.MaxLength = 2
        Me.txtRok.Name = "txtRok"
        Me.txtRok.Size = New System.Drawing.Size(26, 20)
        Me.txtRok.TabIndex = 19
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(50, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 18)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "&Rok"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbSymbol
        '
        Me.cbSymbol.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbSymbol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSymbol.Items.AddRange(New Object() {"AKC - podatek akcyzowy", "AKC2A - podatek akcyzowy dla wyrobów spirytusowych", "CIT - podatek dochodowy dla osób prawnych", "CIT2 - należność wynika z deklaracji o wysokości osiągniętego dochodu bądź poniesio" & _
                    "nej straty przez podatnika", "GL - podatek od gier losowych", "KP - zryczałtowany podatku dochodowego w formie karty podatkowej", "PIT - podatku dochodowego dla osób fizycznych", "PIT4 - podatku dochodowego dla osób fizycznych", "PIT5 - podatku dochodowego dla osób prowadzących działalność gospodarczą", "PIT5L - podatku dochodowego liniowego dla osób prowadzących działalność gospodarczą", "PIT37 - należność wynika z zeznania o wysokości osiągniętego dochodu w roku podatk" & _
                    "owym", "PPE - ryczałt od przychodów ewidencjonowanych lub wpłata ryczałtu za dany miesiąc", "VAT - podatek od towarów i usług", "VAT7 - należność wynika z zeznania o wysokości osiągniętego dochodu w roku podatko" & _
                    "wym"})
        Me.cbSymbol.Location = New System.Drawing.Point(124, 348)
        Me.cbSymbol.Name = "cbSymbol"
        Me.cbSymbol.Size = New System.Drawing.Size(204, 21)
        Me.cbSymbol.TabIndex = 26
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(16, 350)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(102, 18)
        Me.Label14.TabIndex = 25
        Me.Label14.Text = "&Symbol formularza"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(2, 374)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(116, 18)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "&Identyfikator"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZobowiazanie
        '
        Me.txtZobowiazanie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtZobowiazanie.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtZobowiazanie.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtZobowiazanie.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtZobowiazanie.Location = New System.Drawing.Point(124, 374)
        Me.txtZobowiazanie.Maska = Nothing
        Me.txtZobowiazanie.MaxLength = 50
        Me.txtZobowiazanie.Mulitiline = False
        Me.txtZobowiazanie.Name = "txtZobowiazanie"
        Me.txtZobowiazanie.SelectionLength = 0
        Me.txtZobowiazanie.SelectionStart = 0
        Me.txtZobowiazanie.Size = New System.Drawing.Size(204, 20)
        Me.txtZobowiazanie.SzerokoscLini = 1
        Me.txtZobowiazanie.TabIndex = 28
        Me.txtZobowiazanie.Text2 = "Identyfikator zobowiązania:"
        Me.txtZobowiazanie.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'frmPrzelewUrzad
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(466, 438)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtZobowiazanie)
        Me.Controls.Add(Me.cbSymbol)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cbNip)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtOdbiorca)
        Me.Controls.Add(Me.btFirma)
        Me.Controls.Add(Me.btOdbiorca)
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrzelewUrzad"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nowy przelew"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btDrukuj As System.Windows.Forms.Button
    Friend WithEvents btPodglad As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtData As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOdbiorca As PoleTekstowe.PoleTekstowe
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
    Friend WithEvents btOdbiorca As System.Windows.Forms.Button
    Friend WithEvents btFirma As System.Windows.Forms.Button
    Friend WithEvents txtNIP As PoleTekstowe.PoleTekstowe
    Friend WithEvents cbNip As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtRok As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbOkres As System.Windows.Forms.ComboBox
    Friend WithEvents txtOkres As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtOkres2 As System.Windows.Forms.TextBox
    Friend WithEvents cbSymbol As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtZobowiazanie As PoleTekstowe.PoleTekstowe
End Class
