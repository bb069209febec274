Partial Class frmDokument
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDokument))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNrDok = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btLista = New System.Windows.Forms.Button
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtKod = New PoleTekstowe.PoleTekstowe
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtNip = New PoleTekstowe.PoleTekstowe
        Me.Label2 = New System.Windows.Forms.Label
        Me.lSprzedazy = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbPlatnosc = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtOsoba = New PoleTekstowe.PoleTekstowe
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btZapisz = New System.Windows.Forms.Button
        Me.txtOpis = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbZaplacone = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtNetto = New PoleTekstowe.PoleTekstowe
        Me.txtVat = New PoleTekstowe.PoleTekstowe
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtBrutto = New PoleTekstowe.PoleTekstowe
        Me.Label12 = New System.Windows.Forms.Label
        Me.grid = New DataGridLista
        Me.btDodaj = New System.Windows.Forms.Button
        Me.btZmien = New System.Windows.Forms.Button
        Me.btUsun = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbWystawiajacy = New System.Windows.Forms.ComboBox
        Me.Zapłacono = New System.Windows.Forms.Label
        Me.txtPozostalo = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtZaplacono = New PoleTekstowe.PoleTekstowe
        Me.ldataWplywu = New System.Windows.Forms.Label
        Me.txtDokDostawcy = New System.Windows.Forms.TextBox
        Me.lDokDostawcy = New System.Windows.Forms.Label
        Me.lblHandlowiec = New System.Windows.Forms.Label
        Me.lblWaluta = New System.Windows.Forms.Label
        Me.txtWaluta = New System.Windows.Forms.TextBox
        Me.txtKurs = New System.Windows.Forms.TextBox
        Me.lblkurs = New System.Windows.Forms.Label
        Me.lblZDnia = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbBank = New System.Windows.Forms.ComboBox
        Me.chbBezTerminu = New System.Windows.Forms.CheckBox
        Me.cbBezKursu = New System.Windows.Forms.CheckBox
        Me.cbxMc = New System.Windows.Forms.CheckBox
        Me.txtZdnia = New System.Windows.Forms.DateTimePicker
        Me.txtDataSp = New System.Windows.Forms.DateTimePicker
        Me.txtDataWy = New System.Windows.Forms.DateTimePicker
        Me.txtWplyw = New System.Windows.Forms.DateTimePicker
        Me.txtTermin = New System.Windows.Forms.DateTimePicker
        Me.cbMarza = New System.Windows.Forms.ComboBox
        Me.lblMarza = New System.Windows.Forms.Label
        Me.cbCzyBrutto = New System.Windows.Forms.ComboBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PoprawZapłaconoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nr. dok."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNrDok
        '
        Me.txtNrDok.Enabled = False
        Me.txtNrDok.Location = New System.Drawing.Point(66, 4)
        Me.txtNrDok.Name = "txtNrDok"
        Me.txtNrDok.Size = New System.Drawing.Size(100, 20)
        Me.txtNrDok.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btLista)
        Me.GroupBox1.Controls.Add(Me.txtNazwa)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtKod)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtNip)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 30)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(366, 80)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'btLista
        '
        Me.btLista.Location = New System.Drawing.Point(304, 22)
        Me.btLista.Name = "btLista"
        Me.btLista.Size = New System.Drawing.Size(52, 20)
        Me.btLista.TabIndex = 9
        Me.btLista.Text = "Lista"
        '
        'txtNazwa
        '
        Me.txtNazwa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNazwa.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNazwa.Location = New System.Drawing.Point(60, 50)
        Me.txtNazwa.Maska = ""
        Me.txtNazwa.MaxLength = 15
        Me.txtNazwa.Mulitiline = False
        Me.txtNazwa.Name = "txtNazwa"
        Me.txtNazwa.SelectionLength = 0
        Me.txtNazwa.SelectionStart = 0
        Me.txtNazwa.Size = New System.Drawing.Size(298, 20)
        Me.txtNazwa.SzerokoscLini = 1
        Me.txtNazwa.TabIndex = 8
        Me.txtNazwa.Text2 = "Nazwa Kontrahenta"
        Me.txtNazwa.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 23)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Nazwa"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKod
        '
        Me.txtKod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKod.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKod.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKod.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKod.Location = New System.Drawing.Point(198, 22)
        Me.txtKod.Maska = ""
        Me.txtKod.MaxLength = 15
        Me.txtKod.Mulitiline = False
        Me.txtKod.Name = "txtKod"
        Me.txtKod.SelectionLength = 0
        Me.txtKod.SelectionStart = 0
        Me.txtKod.Size = New System.Drawing.Size(100, 20)
        Me.txtKod.SzerokoscLini = 1
        Me.txtKod.TabIndex = 6
        Me.txtKod.Text2 = "Kod Kontrahenta"
        Me.txtKod.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(160, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 23)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Kod"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNip
        '
        Me.txtNip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNip.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNip.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNip.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNip.Location = New System.Drawing.Point(60, 22)
        Me.txtNip.Maska = ""
        Me.txtNip.MaxLength = 15
        Me.txtNip.Mulitiline = False
        Me.txtNip.Name = "txtNip"
        Me.txtNip.SelectionLength = 0
        Me.txtNip.SelectionStart = 0
        Me.txtNip.Size = New System.Drawing.Size(98, 20)
        Me.txtNip.SzerokoscLini = 1
        Me.txtNip.TabIndex = 4
        Me.txtNip.Text2 = "NIP:"
        Me.txtNip.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 23)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "NIP"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lSprzedazy
        '
        Me.lSprzedazy.Location = New System.Drawing.Point(176, 2)
        Me.lSprzedazy.Name = "lSprzedazy"
        Me.lSprzedazy.Size = New System.Drawing.Size(112, 28)
        Me.lSprzedazy.TabIndex = 9
        Me.lSprzedazy.Text = "Data dostawy / wykonania usługi:"
        Me.lSprzedazy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(388, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 23)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Data wystawienia:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(380, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 23)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Płatność:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbPlatnosc
        '
        Me.cbPlatnosc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbPlatnosc.Location = New System.Drawing.Point(490, 60)
        Me.cbPlatnosc.Name = "cbPlatnosc"
        Me.cbPlatnosc.Size = New System.Drawing.Size(331, 21)
        Me.cbPlatnosc.TabIndex = 23
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(380, 85)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 23)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Termin płatności:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOsoba
        '
        Me.txtOsoba.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOsoba.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOsoba.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOsoba.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOsoba.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOsoba.Location = New System.Drawing.Point(64, 337)
        Me.txtOsoba.Maska = ""
        Me.txtOsoba.MaxLength = 50
        Me.txtOsoba.Mulitiline = False
        Me.txtOsoba.Name = "txtOsoba"
        Me.txtOsoba.SelectionLength = 0
        Me.txtOsoba.SelectionStart = 0
        Me.txtOsoba.Size = New System.Drawing.Size(481, 20)
        Me.txtOsoba.SzerokoscLini = 1
        Me.txtOsoba.TabIndex = 28
        Me.txtOsoba.Text2 = "Osoba odbierająca dokument:"
        Me.txtOsoba.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(747, 389)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 34
        Me.btAnuluj.Text = "Anuluj"
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(657, 389)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(78, 23)
        Me.btZapisz.TabIndex = 33
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz(F12)"
        '
        'txtOpis
        '
        Me.txtOpis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpis.Location = New System.Drawing.Point(64, 360)
        Me.txtOpis.Multiline = True
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.Size = New System.Drawing.Size(481, 33)
        Me.txtOpis.TabIndex = 29
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.Location = New System.Drawing.Point(6, 358)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 23)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Opis:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbZaplacone
        '
        Me.cbZaplacone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbZaplacone.Enabled = False
        Me.cbZaplacone.Location = New System.Drawing.Point(555, 394)
        Me.cbZaplacone.Name = "cbZaplacone"
        Me.cbZaplacone.Size = New System.Drawing.Size(96, 24)
        Me.cbZaplacone.TabIndex = 21
        Me.cbZaplacone.Text = "Zapłacone"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.Location = New System.Drawing.Point(421, 307)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 23)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Netto"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNetto
        '
        Me.txtNetto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNetto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNetto.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNetto.Enabled = False
        Me.txtNetto.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNetto.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNetto.Location = New System.Drawing.Point(467, 309)
        Me.txtNetto.Maska = "0.00 zł"
        Me.txtNetto.MaxLength = 15
        Me.txtNetto.Mulitiline = False
        Me.txtNetto.Name = "txtNetto"
        Me.txtNetto.SelectionLength = 0
        Me.txtNetto.SelectionStart = 0
        Me.txtNetto.Size = New System.Drawing.Size(98, 20)
        Me.txtNetto.SzerokoscLini = 1
        Me.txtNetto.TabIndex = 36
        Me.txtNetto.Text2 = ""
        Me.txtNetto.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtVat
        '
        Me.txtVat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtVat.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtVat.Enabled = False
        Me.txtVat.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtVat.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtVat.Location = New System.Drawing.Point(603, 309)
        Me.txtVat.Maska = "0.00 zł"
        Me.txtVat.MaxLength = 15
        Me.txtVat.Mulitiline = False
        Me.txtVat.Name = "txtVat"
        Me.txtVat.SelectionLength = 0
        Me.txtVat.SelectionStart = 0
        Me.txtVat.Size = New System.Drawing.Size(70, 20)
        Me.txtVat.SzerokoscLini = 1
        Me.txtVat.TabIndex = 37
        Me.txtVat.Text2 = ""
        Me.txtVat.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.Location = New System.Drawing.Point(567, 307)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 23)
        Me.Label11.TabIndex = 29
        Me.Label11.Text = "VAT"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBrutto
        '
        Me.txtBrutto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBrutto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBrutto.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBrutto.Enabled = False
        Me.txtBrutto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBrutto.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBrutto.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBrutto.Location = New System.Drawing.Point(731, 309)
        Me.txtBrutto.Maska = "0.00 zł"
        Me.txtBrutto.MaxLength = 15
        Me.txtBrutto.Mulitiline = False
        Me.txtBrutto.Name = "txtBrutto"
        Me.txtBrutto.SelectionLength = 0
        Me.txtBrutto.SelectionStart = 0
        Me.txtBrutto.Size = New System.Drawing.Size(96, 20)
        Me.txtBrutto.SzerokoscLini = 1
        Me.txtBrutto.TabIndex = 38
        Me.txtBrutto.Text2 = ""
        Me.txtBrutto.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(677, 307)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 23)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Brutto"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grid
        '
        Me.grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.grid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grid.CaptionVisible = False
        Me.grid.DataMember = ""
        Me.grid.FlatMode = True
        Me.grid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grid.Location = New System.Drawing.Point(12, 116)
        Me.grid.Name = "grid"
        Me.grid.ReadOnly = True
        Me.grid.RowHeaderWidth = 0
        Me.grid.Size = New System.Drawing.Size(811, 187)
        Me.grid.TabIndex = 35
        Me.grid.TabStop = False
        '
        'btDodaj
        '
        Me.btDodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btDodaj.Enabled = False
        Me.btDodaj.Location = New System.Drawing.Point(12, 309)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(75, 23)
        Me.btDodaj.TabIndex = 26
        Me.btDodaj.Text = "Dodaj (F2)"
        '
        'btZmien
        '
        Me.btZmien.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btZmien.Enabled = False
        Me.btZmien.Location = New System.Drawing.Point(94, 309)
        Me.btZmien.Name = "btZmien"
        Me.btZmien.Size = New System.Drawing.Size(75, 23)
        Me.btZmien.TabIndex = 27
        Me.btZmien.Text = "Zmień (F4)"
        '
        'btUsun
        '
        Me.btUsun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btUsun.Enabled = False
        Me.btUsun.Location = New System.Drawing.Point(176, 309)
        Me.btUsun.Name = "btUsun"
        Me.btUsun.Size = New System.Drawing.Size(75, 23)
        Me.btUsun.TabIndex = 28
        Me.btUsun.Text = "Usuń (F8)"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.Location = New System.Drawing.Point(-6, 400)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(128, 23)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Wystawiający dokument"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbWystawiajacy
        '
        Me.cbWystawiajacy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbWystawiajacy.Location = New System.Drawing.Point(128, 397)
        Me.cbWystawiajacy.Name = "cbWystawiajacy"
        Me.cbWystawiajacy.Size = New System.Drawing.Size(132, 21)
        Me.cbWystawiajacy.TabIndex = 30
        '
        'Zapłacono
        '
        Me.Zapłacono.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Zapłacono.Location = New System.Drawing.Point(625, 337)
        Me.Zapłacono.Name = "Zapłacono"
        Me.Zapłacono.Size = New System.Drawing.Size(100, 23)
        Me.Zapłacono.TabIndex = 27
        Me.Zapłacono.Text = "Zapłacono"
        Me.Zapłacono.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPozostalo
        '
        Me.txtPozostalo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPozostalo.Enabled = False
        Me.txtPozostalo.Location = New System.Drawing.Point(731, 363)
        Me.txtPozostalo.Name = "txtPozostalo"
        Me.txtPozostalo.Size = New System.Drawing.Size(96, 20)
        Me.txtPozostalo.TabIndex = 39
        Me.txtPozostalo.Text = "0"
        Me.txtPozostalo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.Location = New System.Drawing.Point(587, 360)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(138, 23)
        Me.Label14.TabIndex = 29
        Me.Label14.Text = "Pozostało do zapłaty"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZaplacono
        '
        Me.txtZaplacono.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZaplacono.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtZaplacono.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtZaplacono.Enabled = False
        Me.txtZaplacono.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtZaplacono.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtZaplacono.Location = New System.Drawing.Point(731, 337)
        Me.txtZaplacono.Maska = "0.00"
        Me.txtZaplacono.MaxLength = 15
        Me.txtZaplacono.Mulitiline = False
        Me.txtZaplacono.Name = "txtZaplacono"
        Me.txtZaplacono.SelectionLength = 0
        Me.txtZaplacono.SelectionStart = 0
        Me.txtZaplacono.Size = New System.Drawing.Size(96, 20)
        Me.txtZaplacono.SzerokoscLini = 1
        Me.txtZaplacono.TabIndex = 32
        Me.txtZaplacono.Text2 = ""
        Me.txtZaplacono.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ldataWplywu
        '
        Me.ldataWplywu.Location = New System.Drawing.Point(568, 4)
        Me.ldataWplywu.Name = "ldataWplywu"
        Me.ldataWplywu.Size = New System.Drawing.Size(80, 23)
        Me.ldataWplywu.TabIndex = 33
        Me.ldataWplywu.Text = "Data wpływu:"
        Me.ldataWplywu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ldataWplywu.Visible = False
        '
        'txtDokDostawcy
        '
        Me.txtDokDostawcy.Location = New System.Drawing.Point(490, 32)
        Me.txtDokDostawcy.Name = "txtDokDostawcy"
        Me.txtDokDostawcy.Size = New System.Drawing.Size(124, 20)
        Me.txtDokDostawcy.TabIndex = 17
        Me.txtDokDostawcy.Visible = False
        '
        'lDokDostawcy
        '
        Me.lDokDostawcy.Location = New System.Drawing.Point(391, 31)
        Me.lDokDostawcy.Name = "lDokDostawcy"
        Me.lDokDostawcy.Size = New System.Drawing.Size(94, 23)
        Me.lDokDostawcy.TabIndex = 35
        Me.lDokDostawcy.Text = "Nr dok dostawcy:"
        Me.lDokDostawcy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lDokDostawcy.Visible = False
        '
        'lblHandlowiec
        '
        Me.lblHandlowiec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHandlowiec.Location = New System.Drawing.Point(551, 341)
        Me.lblHandlowiec.Name = "lblHandlowiec"
        Me.lblHandlowiec.Size = New System.Drawing.Size(36, 16)
        Me.lblHandlowiec.TabIndex = 36
        Me.lblHandlowiec.Visible = False
        '
        'lblWaluta
        '
        Me.lblWaluta.Location = New System.Drawing.Point(384, 32)
        Me.lblWaluta.Name = "lblWaluta"
        Me.lblWaluta.Size = New System.Drawing.Size(44, 23)
        Me.lblWaluta.TabIndex = 45
        Me.lblWaluta.Text = "Waluta:"
        Me.lblWaluta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblWaluta.Visible = False
        '
        'txtWaluta
        '
        Me.txtWaluta.Location = New System.Drawing.Point(428, 32)
        Me.txtWaluta.Name = "txtWaluta"
        Me.txtWaluta.Size = New System.Drawing.Size(52, 20)
        Me.txtWaluta.TabIndex = 18
        Me.txtWaluta.Visible = False
        '
        'txtKurs
        '
        Me.txtKurs.Location = New System.Drawing.Point(536, 32)
        Me.txtKurs.Name = "txtKurs"
        Me.txtKurs.Size = New System.Drawing.Size(48, 20)
        Me.txtKurs.TabIndex = 19
        Me.txtKurs.Text = "1"
        Me.txtKurs.Visible = False
        '
        'lblkurs
        '
        Me.lblkurs.Location = New System.Drawing.Point(484, 32)
        Me.lblkurs.Name = "lblkurs"
        Me.lblkurs.Size = New System.Drawing.Size(52, 23)
        Me.lblkurs.TabIndex = 47
        Me.lblkurs.Text = "Kurs:"
        Me.lblkurs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblkurs.Visible = False
        '
        'lblZDnia
        '
        Me.lblZDnia.Location = New System.Drawing.Point(596, 32)
        Me.lblZDnia.Name = "lblZDnia"
        Me.lblZDnia.Size = New System.Drawing.Size(52, 23)
        Me.lblZDnia.TabIndex = 50
        Me.lblZDnia.Text = "Z dnia:"
        Me.lblZDnia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblZDnia.Visible = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.Location = New System.Drawing.Point(264, 401)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 23)
        Me.Label5.TabIndex = 53
        Me.Label5.Text = "Bank:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbBank
        '
        Me.cbBank.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbBank.Location = New System.Drawing.Point(312, 397)
        Me.cbBank.Name = "cbBank"
        Me.cbBank.Size = New System.Drawing.Size(233, 21)
        Me.cbBank.TabIndex = 31
        '
        'chbBezTerminu
        '
        Me.chbBezTerminu.Location = New System.Drawing.Point(584, 92)
        Me.chbBezTerminu.Name = "chbBezTerminu"
        Me.chbBezTerminu.Size = New System.Drawing.Size(132, 16)
        Me.chbBezTerminu.TabIndex = 25
        Me.chbBezTerminu.Text = "bez terminu płatności"
        Me.chbBezTerminu.Visible = False
        '
        'cbBezKursu
        '
        Me.cbBezKursu.Location = New System.Drawing.Point(744, 35)
        Me.cbBezKursu.Name = "cbBezKursu"
        Me.cbBezKursu.Size = New System.Drawing.Size(132, 16)
        Me.cbBezKursu.TabIndex = 22
        Me.cbBezKursu.Text = "bez kursu wal."
        '
        'cbxMc
        '
        Me.cbxMc.Enabled = False
        Me.cbxMc.Location = New System.Drawing.Point(584, 7)
        Me.cbxMc.Name = "cbxMc"
        Me.cbxMc.Size = New System.Drawing.Size(80, 16)
        Me.cbxMc.TabIndex = 14
        Me.cbxMc.Text = "miesiąc sp"
        '
        'txtZdnia
        '
        Me.txtZdnia.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        Me.txtZdnia.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtZdnia.Location = New System.Drawing.Point(656, 32)
        Me.txtZdnia.Name = "txtZdnia"
        Me.txtZdnia.Size = New System.Drawing.Size(80, 20)
        Me.txtZdnia.TabIndex = 20
        '
        'txtDataSp
        '
        Me.txtDataSp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataSp.Location = New System.Drawing.Point(292, 4)
        Me.txtDataSp.Name = "txtDataSp"
        Me.txtDataSp.Size = New System.Drawing.Size(80, 20)
        Me.txtDataSp.TabIndex = 10
        '
        'txtDataWy
        '
        Me.txtDataWy.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataWy.Location = New System.Drawing.Point(490, 4)
        Me.txtDataWy.Name = "txtDataWy"
        Me.txtDataWy.Size = New System.Drawing.Size(80, 20)
        Me.txtDataWy.TabIndex = 12
        '
        'txtWplyw
        '
        Me.txtWplyw.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtWplyw.Location = New System.Drawing.Point(656, 4)
        Me.txtWplyw.Name = "txtWplyw"
        Me.txtWplyw.Size = New System.Drawing.Size(80, 20)
        Me.txtWplyw.TabIndex = 15
        Me.txtWplyw.Visible = False
        '
        'txtTermin
        '
        Me.txtTermin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtTermin.Location = New System.Drawing.Point(490, 88)
        Me.txtTermin.Name = "txtTermin"
        Me.txtTermin.Size = New System.Drawing.Size(80, 20)
        Me.txtTermin.TabIndex = 24
        '
        'cbMarza
        '
        Me.cbMarza.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMarza.Location = New System.Drawing.Point(490, 32)
        Me.cbMarza.Name = "cbMarza"
        Me.cbMarza.Size = New System.Drawing.Size(331, 21)
        Me.cbMarza.TabIndex = 22
        '
        'lblMarza
        '
        Me.lblMarza.Location = New System.Drawing.Point(380, 32)
        Me.lblMarza.Name = "lblMarza"
        Me.lblMarza.Size = New System.Drawing.Size(104, 23)
        Me.lblMarza.TabIndex = 55
        Me.lblMarza.Text = "Opis marży"
        Me.lblMarza.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMarza.Visible = False
        '
        'cbCzyBrutto
        '
        Me.cbCzyBrutto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbCzyBrutto.FormattingEnabled = True
        Me.cbCzyBrutto.Items.AddRange(New Object() {"netto", "brutto"})
        Me.cbCzyBrutto.Location = New System.Drawing.Point(749, 3)
        Me.cbCzyBrutto.Name = "cbCzyBrutto"
        Me.cbCzyBrutto.Size = New System.Drawing.Size(74, 21)
        Me.cbCzyBrutto.TabIndex = 56
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PoprawZapłaconoToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(207, 26)
        '
        'PoprawZapłaconoToolStripMenuItem
        '
        Me.PoprawZapłaconoToolStripMenuItem.Name = "PoprawZapłaconoToolStripMenuItem"
        Me.PoprawZapłaconoToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.PoprawZapłaconoToolStripMenuItem.Text = "Popraw kwotę zapłacono"
        '
        'frmDokument
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(835, 421)
        Me.Controls.Add(Me.lDokDostawcy)
        Me.Controls.Add(Me.cbCzyBrutto)
        Me.Controls.Add(Me.txtVat)
        Me.Controls.Add(Me.txtNrDok)
        Me.Controls.Add(Me.cbMarza)
        Me.Controls.Add(Me.txtTermin)
        Me.Controls.Add(Me.txtWplyw)
        Me.Controls.Add(Me.txtDataWy)
        Me.Controls.Add(Me.txtDataSp)
        Me.Controls.Add(Me.txtZdnia)
        Me.Controls.Add(Me.cbxMc)
        Me.Controls.Add(Me.cbBezKursu)
        Me.Controls.Add(Me.cbBank)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblHandlowiec)
        Me.Controls.Add(Me.txtDokDostawcy)
        Me.Controls.Add(Me.txtZaplacono)
        Me.Controls.Add(Me.txtPozostalo)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Zapłacono)
        Me.Controls.Add(Me.cbWystawiajacy)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btUsun)
        Me.Controls.Add(Me.btZmien)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.txtBrutto)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtNetto)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cbZaplacone)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtOpis)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Controls.Add(Me.txtOsoba)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbPlatnosc)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lSprzedazy)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ldataWplywu)
        Me.Controls.Add(Me.lblWaluta)
        Me.Controls.Add(Me.txtWaluta)
        Me.Controls.Add(Me.lblkurs)
        Me.Controls.Add(Me.txtKurs)
        Me.Controls.Add(Me.lblZDnia)
        Me.Controls.Add(Me.chbBezTerminu)
        Me.Controls.Add(Me.lblMarza)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(850, 460)
        Me.Name = "frmDokument"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dokument"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
