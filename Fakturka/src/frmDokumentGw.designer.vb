Partial Class frmDokumentGw
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDokumentGw))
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
        Me.txtOsoba = New PoleTekstowe.PoleTekstowe
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btZapisz = New System.Windows.Forms.Button
        Me.grid = New DataGridLista
        Me.btDodaj = New System.Windows.Forms.Button
        Me.btZmien = New System.Windows.Forms.Button
        Me.btUsun = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbWystawiajacy = New System.Windows.Forms.ComboBox
        Me.txtDataSp = New System.Windows.Forms.DateTimePicker
        Me.GroupBox1.SuspendLayout()
        CType(Me.grid, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.txtNazwa.SzerokoscLini = CType(1, Short)
        Me.txtNazwa.TabIndex = 8
        Me.txtNazwa.Text2 = "Nazwa Kontrahenta"
        Me.txtNazwa.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(6, 48)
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
        Me.txtKod.SzerokoscLini = CType(1, Short)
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
        Me.txtNip.SzerokoscLini = CType(1, Short)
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
        Me.lSprzedazy.Location = New System.Drawing.Point(201, 5)
        Me.lSprzedazy.Name = "lSprzedazy"
        Me.lSprzedazy.Size = New System.Drawing.Size(88, 23)
        Me.lSprzedazy.TabIndex = 9
        Me.lSprzedazy.Text = "Data sprzedaży:"
        Me.lSprzedazy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOsoba
        '
        Me.txtOsoba.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOsoba.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOsoba.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOsoba.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOsoba.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOsoba.Location = New System.Drawing.Point(48, 340)
        Me.txtOsoba.Maska = ""
        Me.txtOsoba.MaxLength = 50
        Me.txtOsoba.Mulitiline = False
        Me.txtOsoba.Name = "txtOsoba"
        Me.txtOsoba.SelectionLength = 0
        Me.txtOsoba.SelectionStart = 0
        Me.txtOsoba.Size = New System.Drawing.Size(396, 20)
        Me.txtOsoba.SzerokoscLini = CType(1, Short)
        Me.txtOsoba.TabIndex = 22
        Me.txtOsoba.Text2 = "Osoba odbierająca dokument:"
        Me.txtOsoba.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(645, 363)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 32
        Me.btAnuluj.Text = "Anuluj "
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(561, 363)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(78, 23)
        Me.btZapisz.TabIndex = 31
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz(F12)"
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
        Me.grid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grid.Location = New System.Drawing.Point(12, 116)
        Me.grid.Name = "grid"
        Me.grid.ReadOnly = True
        Me.grid.RowHeaderWidth = 0
        Me.grid.Size = New System.Drawing.Size(708, 184)
        Me.grid.TabIndex = 17
        Me.grid.TabStop = False
        '
        'btDodaj
        '
        Me.btDodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btDodaj.Enabled = False
        Me.btDodaj.Location = New System.Drawing.Point(12, 308)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(75, 23)
        Me.btDodaj.TabIndex = 18
        Me.btDodaj.Text = "Dodaj (F2)"
        '
        'btZmien
        '
        Me.btZmien.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btZmien.Enabled = False
        Me.btZmien.Location = New System.Drawing.Point(93, 308)
        Me.btZmien.Name = "btZmien"
        Me.btZmien.Size = New System.Drawing.Size(75, 23)
        Me.btZmien.TabIndex = 19
        Me.btZmien.Text = "Zmień (F4)"
        '
        'btUsun
        '
        Me.btUsun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btUsun.Enabled = False
        Me.btUsun.Location = New System.Drawing.Point(174, 308)
        Me.btUsun.Name = "btUsun"
        Me.btUsun.Size = New System.Drawing.Size(75, 23)
        Me.btUsun.TabIndex = 20
        Me.btUsun.Text = "Usuń (F8)"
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
        Me.cbWystawiajacy.Size = New System.Drawing.Size(276, 21)
        Me.cbWystawiajacy.TabIndex = 26
        '
        'txtDataSp
        '
        Me.txtDataSp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataSp.Location = New System.Drawing.Point(294, 7)
        Me.txtDataSp.Name = "txtDataSp"
        Me.txtDataSp.Size = New System.Drawing.Size(78, 20)
        Me.txtDataSp.TabIndex = 10
        '
        'frmDokumentGw
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(732, 398)
        Me.Controls.Add(Me.txtDataSp)
        Me.Controls.Add(Me.cbWystawiajacy)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btUsun)
        Me.Controls.Add(Me.btZmien)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.grid)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Controls.Add(Me.txtOsoba)
        Me.Controls.Add(Me.lSprzedazy)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtNrDok)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDokumentGw"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Dokument"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
    Private components As System.ComponentModel.IContainer
    Protected WithEvents Label1 As System.Windows.Forms.Label
    Protected WithEvents txtNrDok As System.Windows.Forms.TextBox
    Protected WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Protected WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label4 As System.Windows.Forms.Label
    Protected WithEvents txtKod As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label3 As System.Windows.Forms.Label
    Protected WithEvents txtNip As PoleTekstowe.PoleTekstowe
    Protected WithEvents Label2 As System.Windows.Forms.Label
    Protected WithEvents txtOsoba As PoleTekstowe.PoleTekstowe
    Protected WithEvents btAnuluj As System.Windows.Forms.Button
    Protected WithEvents btZapisz As System.Windows.Forms.Button
    Protected WithEvents btDodaj As System.Windows.Forms.Button
    Protected WithEvents btZmien As System.Windows.Forms.Button
    Protected WithEvents btUsun As System.Windows.Forms.Button
    Protected WithEvents grid As DataGridLista
    Protected WithEvents btLista As System.Windows.Forms.Button
    Protected WithEvents Label13 As System.Windows.Forms.Label
    Protected WithEvents cbWystawiajacy As System.Windows.Forms.ComboBox
    Protected WithEvents lSprzedazy As System.Windows.Forms.Label
    Friend WithEvents txtDataSp As System.Windows.Forms.DateTimePicker
#End Region
End Class
