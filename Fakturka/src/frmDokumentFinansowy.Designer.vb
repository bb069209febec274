Partial Class frmDokumentFinansowy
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDokumentFinansowy))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNrDok = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btLista = New System.Windows.Forms.Button()
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKod = New PoleTekstowe.PoleTekstowe()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtNip = New PoleTekstowe.PoleTekstowe()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lSprzedazy = New System.Windows.Forms.Label()
        Me.txtOpis = New PoleTekstowe.PoleTekstowe()
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.btZapisz = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbWystawiajacy = New System.Windows.Forms.ComboBox()
        Me.txtRozliczone = New PoleTekstowe.PoleTekstowe()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDataSp = New System.Windows.Forms.DateTimePicker()
        Me.txtDoRoliczenia = New PoleTekstowe.PoleTekstowe()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtKwota = New PoleTekstowe.PoleTekstowe()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbRozliczona = New System.Windows.Forms.CheckBox()
        Me.Tabelka = New System.Windows.Forms.DataGridView()
        Me.D_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.poz_termin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.poz_data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.poz_kwota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.rozliczono = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dok_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.koszt_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Nr. dok."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNrDok
        '
        Me.txtNrDok.Enabled = False
        Me.txtNrDok.Location = New System.Drawing.Point(66, 7)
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
        Me.btLista.Location = New System.Drawing.Point(306, 21)
        Me.btLista.Name = "btLista"
        Me.btLista.Size = New System.Drawing.Size(52, 22)
        Me.btLista.TabIndex = 9
        Me.btLista.Text = "Lista"
        Me.btLista.Visible = False
        '
        'txtNazwa
        '
        Me.txtNazwa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNazwa.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNazwa.Location = New System.Drawing.Point(60, 50)
        Me.txtNazwa.Maska = Nothing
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
        Me.Label4.Location = New System.Drawing.Point(6, 47)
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
        Me.txtKod.Maska = Nothing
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
        Me.txtNip.Maska = Nothing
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
        Me.lSprzedazy.Location = New System.Drawing.Point(200, 5)
        Me.lSprzedazy.Name = "lSprzedazy"
        Me.lSprzedazy.Size = New System.Drawing.Size(88, 23)
        Me.lSprzedazy.TabIndex = 9
        Me.lSprzedazy.Text = "Data płatności:"
        Me.lSprzedazy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOpis
        '
        Me.txtOpis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOpis.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOpis.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOpis.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOpis.Location = New System.Drawing.Point(418, 67)
        Me.txtOpis.Maska = Nothing
        Me.txtOpis.MaxLength = 255
        Me.txtOpis.Mulitiline = True
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.SelectionLength = 0
        Me.txtOpis.SelectionStart = 0
        Me.txtOpis.Size = New System.Drawing.Size(299, 43)
        Me.txtOpis.SzerokoscLini = 1
        Me.txtOpis.TabIndex = 12
        Me.txtOpis.Text2 = "Opis:"
        Me.txtOpis.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(642, 363)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 17
        Me.btAnuluj.Text = "Anuluj "
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(558, 364)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(78, 23)
        Me.btZapisz.TabIndex = 16
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz(F12)"
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.Location = New System.Drawing.Point(20, 368)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(148, 23)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "Wystawiający dokument"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cbWystawiajacy
        '
        Me.cbWystawiajacy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbWystawiajacy.Location = New System.Drawing.Point(168, 364)
        Me.cbWystawiajacy.Name = "cbWystawiajacy"
        Me.cbWystawiajacy.Size = New System.Drawing.Size(273, 21)
        Me.cbWystawiajacy.TabIndex = 15
        '
        'txtRozliczone
        '
        Me.txtRozliczone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRozliczone.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRozliczone.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtRozliczone.Enabled = False
        Me.txtRozliczone.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRozliczone.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRozliczone.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtRozliczone.Location = New System.Drawing.Point(354, 306)
        Me.txtRozliczone.Maska = Nothing
        Me.txtRozliczone.MaxLength = 15
        Me.txtRozliczone.Mulitiline = False
        Me.txtRozliczone.Name = "txtRozliczone"
        Me.txtRozliczone.SelectionLength = 0
        Me.txtRozliczone.SelectionStart = 0
        Me.txtRozliczone.Size = New System.Drawing.Size(98, 20)
        Me.txtRozliczone.SzerokoscLini = 1
        Me.txtRozliczone.TabIndex = 36
        Me.txtRozliczone.Text2 = ""
        Me.txtRozliczone.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label12.Location = New System.Drawing.Point(262, 303)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 23)
        Me.Label12.TabIndex = 35
        Me.Label12.Text = "Rozliczone"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDataSp
        '
        Me.txtDataSp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataSp.Location = New System.Drawing.Point(294, 8)
        Me.txtDataSp.Name = "txtDataSp"
        Me.txtDataSp.Size = New System.Drawing.Size(78, 20)
        Me.txtDataSp.TabIndex = 10
        '
        'txtDoRoliczenia
        '
        Me.txtDoRoliczenia.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDoRoliczenia.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtDoRoliczenia.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtDoRoliczenia.Enabled = False
        Me.txtDoRoliczenia.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDoRoliczenia.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtDoRoliczenia.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtDoRoliczenia.Location = New System.Drawing.Point(619, 306)
        Me.txtDoRoliczenia.Maska = Nothing
        Me.txtDoRoliczenia.MaxLength = 15
        Me.txtDoRoliczenia.Mulitiline = False
        Me.txtDoRoliczenia.Name = "txtDoRoliczenia"
        Me.txtDoRoliczenia.SelectionLength = 0
        Me.txtDoRoliczenia.SelectionStart = 0
        Me.txtDoRoliczenia.Size = New System.Drawing.Size(98, 20)
        Me.txtDoRoliczenia.SzerokoscLini = 1
        Me.txtDoRoliczenia.TabIndex = 38
        Me.txtDoRoliczenia.Text2 = ""
        Me.txtDoRoliczenia.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(458, 303)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(155, 23)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Do rozlicznie pozostało"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(378, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(34, 23)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "Opis:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKwota
        '
        Me.txtKwota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKwota.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKwota.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKwota.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKwota.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKwota.Location = New System.Drawing.Point(471, 8)
        Me.txtKwota.Maska = Nothing
        Me.txtKwota.MaxLength = 15
        Me.txtKwota.Mulitiline = False
        Me.txtKwota.Name = "txtKwota"
        Me.txtKwota.SelectionLength = 0
        Me.txtKwota.SelectionStart = 0
        Me.txtKwota.Size = New System.Drawing.Size(122, 20)
        Me.txtKwota.SzerokoscLini = 1
        Me.txtKwota.TabIndex = 11
        Me.txtKwota.Text2 = ""
        Me.txtKwota.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.Location = New System.Drawing.Point(391, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 23)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Kwota"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbRozliczona
        '
        Me.cbRozliczona.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbRozliczona.AutoSize = True
        Me.cbRozliczona.Location = New System.Drawing.Point(138, 306)
        Me.cbRozliczona.Name = "cbRozliczona"
        Me.cbRozliczona.Size = New System.Drawing.Size(118, 17)
        Me.cbRozliczona.TabIndex = 14
        Me.cbRozliczona.Text = "płatność rozliczona"
        Me.cbRozliczona.UseVisualStyleBackColor = True
        '
        'Tabelka
        '
        Me.Tabelka.AllowUserToAddRows = False
        Me.Tabelka.AllowUserToDeleteRows = False
        Me.Tabelka.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tabelka.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabelka.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tabelka.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.Tabelka.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.D_id, Me.id2, Me.poz_termin, Me.poz_data, Me.nazwa, Me.poz_kwota, Me.rozliczono, Me.dok_id, Me.koszt_id})
        Me.Tabelka.Location = New System.Drawing.Point(6, 116)
        Me.Tabelka.MultiSelect = False
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.Tabelka.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.Tabelka.ShowCellErrors = False
        Me.Tabelka.ShowCellToolTips = False
        Me.Tabelka.ShowEditingIcon = False
        Me.Tabelka.ShowRowErrors = False
        Me.Tabelka.Size = New System.Drawing.Size(711, 184)
        Me.Tabelka.StandardTab = True
        Me.Tabelka.TabIndex = 13
        Me.Tabelka.TabStop = False
        '
        'D_id
        '
        Me.D_id.DataPropertyName = "id"
        Me.D_id.HeaderText = "id"
        Me.D_id.Name = "D_id"
        Me.D_id.Visible = False
        '
        'id2
        '
        Me.id2.DataPropertyName = "id2"
        Me.id2.HeaderText = ""
        Me.id2.Name = "id2"
        Me.id2.ReadOnly = True
        Me.id2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.id2.Width = 30
        '
        'poz_termin
        '
        Me.poz_termin.DataPropertyName = "poz_termin"
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.poz_termin.DefaultCellStyle = DataGridViewCellStyle5
        Me.poz_termin.HeaderText = "Termin"
        Me.poz_termin.Name = "poz_termin"
        Me.poz_termin.ReadOnly = True
        Me.poz_termin.Width = 80
        '
        'poz_data
        '
        Me.poz_data.DataPropertyName = "poz_data"
        Me.poz_data.HeaderText = "Data wystawienia"
        Me.poz_data.Name = "poz_data"
        Me.poz_data.ReadOnly = True
        '
        'nazwa
        '
        Me.nazwa.DataPropertyName = "nazwa"
        Me.nazwa.HeaderText = "Dokument"
        Me.nazwa.Name = "nazwa"
        Me.nazwa.ReadOnly = True
        Me.nazwa.Width = 200
        '
        'poz_kwota
        '
        Me.poz_kwota.DataPropertyName = "poz_kwota"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.poz_kwota.DefaultCellStyle = DataGridViewCellStyle6
        Me.poz_kwota.HeaderText = "Do rozliczenia"
        Me.poz_kwota.Name = "poz_kwota"
        Me.poz_kwota.ReadOnly = True
        Me.poz_kwota.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'rozliczono
        '
        Me.rozliczono.DataPropertyName = "rozliczono"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.rozliczono.DefaultCellStyle = DataGridViewCellStyle7
        Me.rozliczono.HeaderText = "Rozlicznie"
        Me.rozliczono.Name = "rozliczono"
        '
        'dok_id
        '
        Me.dok_id.DataPropertyName = "dok_id"
        Me.dok_id.HeaderText = "dok_id"
        Me.dok_id.Name = "dok_id"
        Me.dok_id.Visible = False
        '
        'koszt_id
        '
        Me.koszt_id.DataPropertyName = "koszt_id"
        Me.koszt_id.HeaderText = "koszt_id"
        Me.koszt_id.Name = "koszt_id"
        Me.koszt_id.Visible = False
        '
        'frmDokumentFinansowy
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(729, 398)
        Me.Controls.Add(Me.Tabelka)
        Me.Controls.Add(Me.cbRozliczona)
        Me.Controls.Add(Me.txtKwota)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtDoRoliczenia)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDataSp)
        Me.Controls.Add(Me.txtRozliczone)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cbWystawiajacy)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Controls.Add(Me.txtOpis)
        Me.Controls.Add(Me.lSprzedazy)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtNrDok)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDokumentFinansowy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dokument "
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDataSp As System.Windows.Forms.DateTimePicker
    Public WithEvents txtDoRoliczenia As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label5 As System.Windows.Forms.Label
    Protected WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents txtKwota As PoleTekstowe.PoleTekstowe
    Friend WithEvents cbRozliczona As System.Windows.Forms.CheckBox
    Friend WithEvents Tabelka As System.Windows.Forms.DataGridView
    Friend WithEvents D_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents id2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents poz_termin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents poz_data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents poz_kwota As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rozliczono As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dok_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents koszt_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Protected WithEvents Label7 As System.Windows.Forms.Label
    Protected WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents txtNrDok As System.Windows.Forms.TextBox
    Protected WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Protected WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label4 As System.Windows.Forms.Label
    Protected WithEvents txtKod As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label3 As System.Windows.Forms.Label
    Protected WithEvents txtNip As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label2 As System.Windows.Forms.Label
    Protected WithEvents txtOpis As PoleTekstowe.PoleTekstowe
    Protected WithEvents btAnuluj As System.Windows.Forms.Button
    Protected WithEvents btZapisz As System.Windows.Forms.Button
    Protected WithEvents btLista As System.Windows.Forms.Button
    Protected WithEvents Label13 As System.Windows.Forms.Label
    Protected WithEvents cbWystawiajacy As System.Windows.Forms.ComboBox
    Protected WithEvents lSprzedazy As System.Windows.Forms.Label
    Public WithEvents txtRozliczone As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label12 As System.Windows.Forms.Label
End Class
