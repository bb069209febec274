<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDodajTowar_marza
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtIlosc As System.Windows.Forms.TextBox
    Friend WithEvents txtWartosc As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtSprzedaz As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtBrutto As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtRabat As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCena As System.Windows.Forms.ComboBox
    Friend WithEvents lblcenaz As System.Windows.Forms.Label
    Friend WithEvents lblCZ As System.Windows.Forms.Label
    Friend WithEvents lblStan As System.Windows.Forms.Label
    Friend WithEvents lil As System.Windows.Forms.Label
    Friend WithEvents lblMarza As System.Windows.Forms.Label
    Friend WithEvents lbl_marza As System.Windows.Forms.Label
    Friend WithEvents cbVat As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents txtKod As PoleTekstowe.PoleTekstowe
    Public WithEvents btLista As System.Windows.Forms.Button
    Friend WithEvents txtCenaZakupu As PoleTekstowe.PoleTekstowe
    Friend WithEvents lblNarzut As System.Windows.Forms.Label
    Friend WithEvents lbl_narzut As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDodajTowar_marza))
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.btDodaj = New System.Windows.Forms.Button()
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKod = New PoleTekstowe.PoleTekstowe()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtIlosc = New System.Windows.Forms.TextBox()
        Me.btLista = New System.Windows.Forms.Button()
        Me.txtWartosc = New PoleTekstowe.PoleTekstowe()
        Me.txtSprzedaz = New PoleTekstowe.PoleTekstowe()
        Me.txtBrutto = New PoleTekstowe.PoleTekstowe()
        Me.txtRabat = New PoleTekstowe.PoleTekstowe()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCena = New System.Windows.Forms.ComboBox()
        Me.lblcenaz = New System.Windows.Forms.Label()
        Me.lblCZ = New System.Windows.Forms.Label()
        Me.lblStan = New System.Windows.Forms.Label()
        Me.lil = New System.Windows.Forms.Label()
        Me.lblMarza = New System.Windows.Forms.Label()
        Me.lbl_marza = New System.Windows.Forms.Label()
        Me.cbVat = New System.Windows.Forms.ComboBox()
        Me.txtCenaZakupu = New PoleTekstowe.PoleTekstowe()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblNarzut = New System.Windows.Forms.Label()
        Me.lbl_narzut = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(325, 205)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 20
        Me.btAnuluj.Text = "&Anuluj"
        '
        'btDodaj
        '
        Me.btDodaj.AccessibleDescription = ""
        Me.btDodaj.AccessibleName = ""
        Me.btDodaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDodaj.Enabled = False
        Me.btDodaj.Location = New System.Drawing.Point(244, 205)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(75, 23)
        Me.btDodaj.TabIndex = 19
        Me.btDodaj.Tag = ""
        Me.btDodaj.Text = "&Dodaj"
        '
        'txtNazwa
        '
        Me.txtNazwa.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNazwa.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNazwa.Location = New System.Drawing.Point(60, 38)
        Me.txtNazwa.Maska = ""
        Me.txtNazwa.MaxLength = 2000
        Me.txtNazwa.Mulitiline = False
        Me.txtNazwa.Name = "txtNazwa"
        Me.txtNazwa.SelectionLength = 0
        Me.txtNazwa.SelectionStart = 0
        Me.txtNazwa.Size = New System.Drawing.Size(342, 20)
        Me.txtNazwa.SzerokoscLini = 1
        Me.txtNazwa.TabIndex = 3
        Me.txtNazwa.Text2 = "Nazwa Towaru"
        Me.txtNazwa.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(2, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 23)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Nazwa"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKod
        '
        Me.txtKod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKod.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKod.Enabled = False
        Me.txtKod.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKod.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKod.Location = New System.Drawing.Point(60, 12)
        Me.txtKod.Maska = ""
        Me.txtKod.MaxLength = 15
        Me.txtKod.Mulitiline = False
        Me.txtKod.Name = "txtKod"
        Me.txtKod.SelectionLength = 0
        Me.txtKod.SelectionStart = 0
        Me.txtKod.Size = New System.Drawing.Size(136, 20)
        Me.txtKod.SzerokoscLini = 1
        Me.txtKod.TabIndex = 1
        Me.txtKod.Text2 = "Kod Towaru"
        Me.txtKod.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(2, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 18)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Kod"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(226, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Stawka VAT"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Ilość"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 118)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 18)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Cena sprzedaży"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(242, 143)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 18)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Rabat"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 143)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 18)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Wartość Netto"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(208, 169)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 18)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Wartość Brutto"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIlosc
        '
        Me.txtIlosc.Enabled = False
        Me.txtIlosc.Location = New System.Drawing.Point(98, 91)
        Me.txtIlosc.Name = "txtIlosc"
        Me.txtIlosc.Size = New System.Drawing.Size(100, 20)
        Me.txtIlosc.TabIndex = 10
        Me.txtIlosc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btLista
        '
        Me.btLista.Location = New System.Drawing.Point(332, 10)
        Me.btLista.Name = "btLista"
        Me.btLista.Size = New System.Drawing.Size(70, 22)
        Me.btLista.TabIndex = 4
        Me.btLista.Text = "Lista"
        '
        'txtWartosc
        '
        Me.txtWartosc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtWartosc.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtWartosc.Enabled = False
        Me.txtWartosc.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWartosc.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtWartosc.Location = New System.Drawing.Point(98, 143)
        Me.txtWartosc.Maska = Nothing
        Me.txtWartosc.MaxLength = 32767
        Me.txtWartosc.Mulitiline = False
        Me.txtWartosc.Name = "txtWartosc"
        Me.txtWartosc.SelectionLength = 0
        Me.txtWartosc.SelectionStart = 0
        Me.txtWartosc.Size = New System.Drawing.Size(100, 20)
        Me.txtWartosc.SzerokoscLini = 1
        Me.txtWartosc.TabIndex = 16
        Me.txtWartosc.Text2 = "Wartość"
        Me.txtWartosc.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSprzedaz
        '
        Me.txtSprzedaz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtSprzedaz.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtSprzedaz.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtSprzedaz.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtSprzedaz.Location = New System.Drawing.Point(98, 117)
        Me.txtSprzedaz.Maska = Nothing
        Me.txtSprzedaz.MaxLength = 32767
        Me.txtSprzedaz.Mulitiline = False
        Me.txtSprzedaz.Name = "txtSprzedaz"
        Me.txtSprzedaz.SelectionLength = 0
        Me.txtSprzedaz.SelectionStart = 0
        Me.txtSprzedaz.Size = New System.Drawing.Size(100, 20)
        Me.txtSprzedaz.SzerokoscLini = 1
        Me.txtSprzedaz.TabIndex = 12
        Me.txtSprzedaz.Text2 = "Cena sprzedaży"
        Me.txtSprzedaz.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBrutto
        '
        Me.txtBrutto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtBrutto.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtBrutto.Enabled = False
        Me.txtBrutto.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtBrutto.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtBrutto.Location = New System.Drawing.Point(300, 169)
        Me.txtBrutto.Maska = Nothing
        Me.txtBrutto.MaxLength = 32767
        Me.txtBrutto.Mulitiline = False
        Me.txtBrutto.Name = "txtBrutto"
        Me.txtBrutto.SelectionLength = 0
        Me.txtBrutto.SelectionStart = 0
        Me.txtBrutto.Size = New System.Drawing.Size(100, 20)
        Me.txtBrutto.SzerokoscLini = 1
        Me.txtBrutto.TabIndex = 18
        Me.txtBrutto.Text2 = "Wartość brutto"
        Me.txtBrutto.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRabat
        '
        Me.txtRabat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRabat.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtRabat.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtRabat.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtRabat.Location = New System.Drawing.Point(300, 143)
        Me.txtRabat.Maska = Nothing
        Me.txtRabat.MaxLength = 32767
        Me.txtRabat.Mulitiline = False
        Me.txtRabat.Name = "txtRabat"
        Me.txtRabat.SelectionLength = 0
        Me.txtRabat.SelectionStart = 0
        Me.txtRabat.Size = New System.Drawing.Size(100, 20)
        Me.txtRabat.SzerokoscLini = 1
        Me.txtRabat.TabIndex = 14
        Me.txtRabat.Text2 = "Rabat"
        Me.txtRabat.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 18)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Cena"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCena
        '
        Me.txtCena.Location = New System.Drawing.Point(98, 64)
        Me.txtCena.Name = "txtCena"
        Me.txtCena.Size = New System.Drawing.Size(100, 21)
        Me.txtCena.TabIndex = 6
        '
        'lblcenaz
        '
        Me.lblcenaz.Location = New System.Drawing.Point(4, 170)
        Me.lblcenaz.Name = "lblcenaz"
        Me.lblcenaz.Size = New System.Drawing.Size(92, 16)
        Me.lblcenaz.TabIndex = 21
        Me.lblcenaz.Text = "Ost. cena zakupu"
        Me.lblcenaz.Visible = False
        '
        'lblCZ
        '
        Me.lblCZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblCZ.Location = New System.Drawing.Point(103, 170)
        Me.lblCZ.Name = "lblCZ"
        Me.lblCZ.Size = New System.Drawing.Size(96, 16)
        Me.lblCZ.TabIndex = 22
        Me.lblCZ.Text = "0"
        Me.lblCZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblCZ.Visible = False
        '
        'lblStan
        '
        Me.lblStan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblStan.Location = New System.Drawing.Point(301, 65)
        Me.lblStan.Name = "lblStan"
        Me.lblStan.Size = New System.Drawing.Size(96, 16)
        Me.lblStan.TabIndex = 23
        Me.lblStan.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblStan.Visible = False
        '
        'lil
        '
        Me.lil.Location = New System.Drawing.Point(226, 67)
        Me.lil.Name = "lil"
        Me.lil.Size = New System.Drawing.Size(68, 16)
        Me.lil.TabIndex = 24
        Me.lil.Text = "Stan"
        Me.lil.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lil.Visible = False
        '
        'lblMarza
        '
        Me.lblMarza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblMarza.Location = New System.Drawing.Point(102, 186)
        Me.lblMarza.Name = "lblMarza"
        Me.lblMarza.Size = New System.Drawing.Size(96, 16)
        Me.lblMarza.TabIndex = 26
        Me.lblMarza.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMarza.Visible = False
        '
        'lbl_marza
        '
        Me.lbl_marza.Location = New System.Drawing.Point(4, 186)
        Me.lbl_marza.Name = "lbl_marza"
        Me.lbl_marza.Size = New System.Drawing.Size(92, 16)
        Me.lbl_marza.TabIndex = 25
        Me.lbl_marza.Text = "Marża %"
        Me.lbl_marza.Visible = False
        '
        'cbVat
        '
        Me.cbVat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbVat.Location = New System.Drawing.Point(300, 90)
        Me.cbVat.Name = "cbVat"
        Me.cbVat.Size = New System.Drawing.Size(100, 21)
        Me.cbVat.TabIndex = 8
        '
        'txtCenaZakupu
        '
        Me.txtCenaZakupu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCenaZakupu.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtCenaZakupu.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCenaZakupu.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtCenaZakupu.Location = New System.Drawing.Point(300, 117)
        Me.txtCenaZakupu.Maska = Nothing
        Me.txtCenaZakupu.MaxLength = 32767
        Me.txtCenaZakupu.Mulitiline = False
        Me.txtCenaZakupu.Name = "txtCenaZakupu"
        Me.txtCenaZakupu.SelectionLength = 0
        Me.txtCenaZakupu.SelectionStart = 0
        Me.txtCenaZakupu.Size = New System.Drawing.Size(100, 20)
        Me.txtCenaZakupu.SzerokoscLini = 1
        Me.txtCenaZakupu.TabIndex = 13
        Me.txtCenaZakupu.Text2 = "Cena zakupu brutto"
        Me.txtCenaZakupu.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(208, 117)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 18)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Zakup brutto"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNarzut
        '
        Me.lblNarzut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblNarzut.Location = New System.Drawing.Point(102, 202)
        Me.lblNarzut.Name = "lblNarzut"
        Me.lblNarzut.Size = New System.Drawing.Size(96, 16)
        Me.lblNarzut.TabIndex = 30
        Me.lblNarzut.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNarzut.Visible = False
        '
        'lbl_narzut
        '
        Me.lbl_narzut.Location = New System.Drawing.Point(4, 202)
        Me.lbl_narzut.Name = "lbl_narzut"
        Me.lbl_narzut.Size = New System.Drawing.Size(92, 16)
        Me.lbl_narzut.TabIndex = 29
        Me.lbl_narzut.Text = "Narzut %"
        Me.lbl_narzut.Visible = False
        '
        'frmDodajTowar_marza
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(412, 240)
        Me.Controls.Add(Me.lblNarzut)
        Me.Controls.Add(Me.lbl_narzut)
        Me.Controls.Add(Me.txtCenaZakupu)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cbVat)
        Me.Controls.Add(Me.lblMarza)
        Me.Controls.Add(Me.lbl_marza)
        Me.Controls.Add(Me.lil)
        Me.Controls.Add(Me.lblStan)
        Me.Controls.Add(Me.lblCZ)
        Me.Controls.Add(Me.lblcenaz)
        Me.Controls.Add(Me.txtCena)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtRabat)
        Me.Controls.Add(Me.txtBrutto)
        Me.Controls.Add(Me.txtSprzedaz)
        Me.Controls.Add(Me.txtWartosc)
        Me.Controls.Add(Me.btLista)
        Me.Controls.Add(Me.txtIlosc)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNazwa)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtKod)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btDodaj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDodajTowar_marza"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dodaj Towar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
