Partial Class wydrukPrzelewunaPaczke
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Public WithEvents txtTelefon As PoleTekstowe.PoleTekstowe
    Public WithEvents txtAdresat_telefon As PoleTekstowe.PoleTekstowe
    Friend WithEvents btMulti As System.Windows.Forms.Button
    Friend WithEvents cbPriorytet As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btAnuluj As System.Windows.Forms.Button

    Public WithEvents txtTytulem As PoleTekstowe.PoleTekstowe
    Public WithEvents txtAdresat As PoleTekstowe.PoleTekstowe
    Public WithEvents txtKwota As PoleTekstowe.PoleTekstowe
    Public WithEvents txtRachunek As PoleTekstowe.PoleTekstowe
    Public WithEvents txtNadawca As PoleTekstowe.PoleTekstowe
    Friend WithEvents btOdbiorca As System.Windows.Forms.Button
    Public WithEvents txtNadawca_ulica As PoleTekstowe.PoleTekstowe
    Public WithEvents txtNadawca_Kod As PoleTekstowe.PoleTekstowe
    Public WithEvents txtNadawca_Miasto As PoleTekstowe.PoleTekstowe
    Public WithEvents txtAdresat_miasto As PoleTekstowe.PoleTekstowe
    Public WithEvents txtAdresat_kod As PoleTekstowe.PoleTekstowe
    Public WithEvents txtAdresat_ul As PoleTekstowe.PoleTekstowe
    Friend WithEvents btPrzelew As System.Windows.Forms.Button
    Friend WithEvents btPaczka As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents txtOplata As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblRazem As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents rbOdbiorca As System.Windows.Forms.RadioButton
    Public WithEvents rbkontrahent As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents txtAdresat2 As PoleTekstowe.PoleTekstowe
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(wydrukPrzelewunaPaczke))
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtTytulem = New PoleTekstowe.PoleTekstowe
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtAdresat = New PoleTekstowe.PoleTekstowe
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtKwota = New PoleTekstowe.PoleTekstowe
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtRachunek = New PoleTekstowe.PoleTekstowe
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNadawca = New PoleTekstowe.PoleTekstowe
        Me.btPrzelew = New System.Windows.Forms.Button
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btOdbiorca = New System.Windows.Forms.Button
        Me.txtNadawca_ulica = New PoleTekstowe.PoleTekstowe
        Me.txtNadawca_Kod = New PoleTekstowe.PoleTekstowe
        Me.txtNadawca_Miasto = New PoleTekstowe.PoleTekstowe
        Me.txtAdresat_miasto = New PoleTekstowe.PoleTekstowe
        Me.txtAdresat_kod = New PoleTekstowe.PoleTekstowe
        Me.txtAdresat_ul = New PoleTekstowe.PoleTekstowe
        Me.btPaczka = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtOplata = New PoleTekstowe.PoleTekstowe
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblRazem = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbOdbiorca = New System.Windows.Forms.RadioButton
        Me.rbkontrahent = New System.Windows.Forms.RadioButton
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtAdresat2 = New PoleTekstowe.PoleTekstowe
        Me.txtTelefon = New PoleTekstowe.PoleTekstowe
        Me.txtAdresat_telefon = New PoleTekstowe.PoleTekstowe
        Me.btMulti = New System.Windows.Forms.Button
        Me.cbPriorytet = New System.Windows.Forms.CheckBox
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 328)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 18)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "&Tytułem"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTytulem
        '
        Me.txtTytulem.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtTytulem.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtTytulem.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtTytulem.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtTytulem.Location = New System.Drawing.Point(120, 328)
        Me.txtTytulem.Maska = Nothing
        Me.txtTytulem.MaxLength = 54
        Me.txtTytulem.Mulitiline = False
        Me.txtTytulem.Name = "txtTytulem"
        Me.txtTytulem.SelectionLength = 0
        Me.txtTytulem.SelectionStart = 0
        Me.txtTytulem.Size = New System.Drawing.Size(318, 20)
        Me.txtTytulem.SzerokoscLini = 1
        Me.txtTytulem.TabIndex = 19
        Me.txtTytulem.Text2 = "Tytułem:"
        Me.txtTytulem.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(36, 203)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(82, 18)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "&Adresat"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAdresat
        '
        Me.txtAdresat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdresat.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdresat.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtAdresat.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdresat.Location = New System.Drawing.Point(120, 204)
        Me.txtAdresat.Maska = Nothing
        Me.txtAdresat.MaxLength = 255
        Me.txtAdresat.Mulitiline = False
        Me.txtAdresat.Name = "txtAdresat"
        Me.txtAdresat.SelectionLength = 0
        Me.txtAdresat.SelectionStart = 0
        Me.txtAdresat.Size = New System.Drawing.Size(318, 20)
        Me.txtAdresat.SzerokoscLini = 1
        Me.txtAdresat.TabIndex = 13
        Me.txtAdresat.Tag = ""
        Me.txtAdresat.Text2 = "Nazwa adresata:"
        Me.txtAdresat.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(246, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 18)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "zł"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(46, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 18)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "&Kwota"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKwota
        '
        Me.txtKwota.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKwota.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKwota.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtKwota.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKwota.Location = New System.Drawing.Point(120, 128)
        Me.txtKwota.Maska = "0.00"
        Me.txtKwota.MaxLength = 12
        Me.txtKwota.Mulitiline = False
        Me.txtKwota.Name = "txtKwota"
        Me.txtKwota.SelectionLength = 0
        Me.txtKwota.SelectionStart = 0
        Me.txtKwota.Size = New System.Drawing.Size(122, 20)
        Me.txtKwota.SzerokoscLini = 1
        Me.txtKwota.TabIndex = 7
        Me.txtKwota.Text2 = ""
        Me.txtKwota.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 76)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 18)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "&nr konta bankowego"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRachunek
        '
        Me.txtRachunek.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtRachunek.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtRachunek.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtRachunek.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtRachunek.Location = New System.Drawing.Point(120, 76)
        Me.txtRachunek.Maska = Nothing
        Me.txtRachunek.MaxLength = 50
        Me.txtRachunek.Mulitiline = False
        Me.txtRachunek.Name = "txtRachunek"
        Me.txtRachunek.SelectionLength = 0
        Me.txtRachunek.SelectionStart = 0
        Me.txtRachunek.Size = New System.Drawing.Size(318, 20)
        Me.txtRachunek.SzerokoscLini = 1
        Me.txtRachunek.TabIndex = 5
        Me.txtRachunek.Text2 = "Numer konta bankowego Nadawcy"
        Me.txtRachunek.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(36, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "&Nadawca"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNadawca
        '
        Me.txtNadawca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNadawca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNadawca.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtNadawca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNadawca.Location = New System.Drawing.Point(120, 4)
        Me.txtNadawca.Maska = Nothing
        Me.txtNadawca.MaxLength = 255
        Me.txtNadawca.Mulitiline = False
        Me.txtNadawca.Name = "txtNadawca"
        Me.txtNadawca.SelectionLength = 0
        Me.txtNadawca.SelectionStart = 0
        Me.txtNadawca.Size = New System.Drawing.Size(318, 20)
        Me.txtNadawca.SzerokoscLini = 1
        Me.txtNadawca.TabIndex = 1
        Me.txtNadawca.Tag = ""
        Me.txtNadawca.Text2 = "Nazwa Nadawcy:"
        Me.txtNadawca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btPrzelew
        '
        Me.btPrzelew.AccessibleDescription = ""
        Me.btPrzelew.AccessibleName = ""
        Me.btPrzelew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPrzelew.Location = New System.Drawing.Point(105, 375)
        Me.btPrzelew.Name = "btPrzelew"
        Me.btPrzelew.Size = New System.Drawing.Size(75, 23)
        Me.btPrzelew.TabIndex = 20
        Me.btPrzelew.Tag = ""
        Me.btPrzelew.Text = "&Przelew"
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(364, 375)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 23
        Me.btAnuluj.Text = "&Anuluj"
        '
        'btOdbiorca
        '
        Me.btOdbiorca.Location = New System.Drawing.Point(306, 152)
        Me.btOdbiorca.Name = "btOdbiorca"
        Me.btOdbiorca.Size = New System.Drawing.Size(132, 23)
        Me.btOdbiorca.TabIndex = 12
        Me.btOdbiorca.Text = "Wstaw Adresata"
        '
        'txtNadawca_ulica
        '
        Me.txtNadawca_ulica.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNadawca_ulica.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNadawca_ulica.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtNadawca_ulica.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNadawca_ulica.Location = New System.Drawing.Point(120, 28)
        Me.txtNadawca_ulica.Maska = Nothing
        Me.txtNadawca_ulica.MaxLength = 255
        Me.txtNadawca_ulica.Mulitiline = False
        Me.txtNadawca_ulica.Name = "txtNadawca_ulica"
        Me.txtNadawca_ulica.SelectionLength = 0
        Me.txtNadawca_ulica.SelectionStart = 0
        Me.txtNadawca_ulica.Size = New System.Drawing.Size(318, 20)
        Me.txtNadawca_ulica.SzerokoscLini = 1
        Me.txtNadawca_ulica.TabIndex = 2
        Me.txtNadawca_ulica.Tag = ""
        Me.txtNadawca_ulica.Text2 = "Ulica:"
        Me.txtNadawca_ulica.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtNadawca_Kod
        '
        Me.txtNadawca_Kod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNadawca_Kod.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNadawca_Kod.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtNadawca_Kod.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNadawca_Kod.Location = New System.Drawing.Point(120, 52)
        Me.txtNadawca_Kod.Maska = Nothing
        Me.txtNadawca_Kod.MaxLength = 255
        Me.txtNadawca_Kod.Mulitiline = False
        Me.txtNadawca_Kod.Name = "txtNadawca_Kod"
        Me.txtNadawca_Kod.SelectionLength = 0
        Me.txtNadawca_Kod.SelectionStart = 0
        Me.txtNadawca_Kod.Size = New System.Drawing.Size(96, 20)
        Me.txtNadawca_Kod.SzerokoscLini = 1
        Me.txtNadawca_Kod.TabIndex = 3
        Me.txtNadawca_Kod.Tag = ""
        Me.txtNadawca_Kod.Text2 = "Kod pocztowy:"
        Me.txtNadawca_Kod.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtNadawca_Miasto
        '
        Me.txtNadawca_Miasto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNadawca_Miasto.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNadawca_Miasto.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtNadawca_Miasto.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNadawca_Miasto.Location = New System.Drawing.Point(228, 52)
        Me.txtNadawca_Miasto.Maska = Nothing
        Me.txtNadawca_Miasto.MaxLength = 255
        Me.txtNadawca_Miasto.Mulitiline = False
        Me.txtNadawca_Miasto.Name = "txtNadawca_Miasto"
        Me.txtNadawca_Miasto.SelectionLength = 0
        Me.txtNadawca_Miasto.SelectionStart = 0
        Me.txtNadawca_Miasto.Size = New System.Drawing.Size(210, 20)
        Me.txtNadawca_Miasto.SzerokoscLini = 1
        Me.txtNadawca_Miasto.TabIndex = 4
        Me.txtNadawca_Miasto.Tag = ""
        Me.txtNadawca_Miasto.Text2 = "Miasto:"
        Me.txtNadawca_Miasto.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdresat_miasto
        '
        Me.txtAdresat_miasto.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdresat_miasto.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdresat_miasto.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtAdresat_miasto.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdresat_miasto.Location = New System.Drawing.Point(228, 276)
        Me.txtAdresat_miasto.Maska = Nothing
        Me.txtAdresat_miasto.MaxLength = 255
        Me.txtAdresat_miasto.Mulitiline = False
        Me.txtAdresat_miasto.Name = "txtAdresat_miasto"
        Me.txtAdresat_miasto.SelectionLength = 0
        Me.txtAdresat_miasto.SelectionStart = 0
        Me.txtAdresat_miasto.Size = New System.Drawing.Size(210, 20)
        Me.txtAdresat_miasto.SzerokoscLini = 1
        Me.txtAdresat_miasto.TabIndex = 17
        Me.txtAdresat_miasto.Tag = ""
        Me.txtAdresat_miasto.Text2 = "Miasto:"
        Me.txtAdresat_miasto.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdresat_kod
        '
        Me.txtAdresat_kod.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdresat_kod.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdresat_kod.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtAdresat_kod.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdresat_kod.Location = New System.Drawing.Point(120, 276)
        Me.txtAdresat_kod.Maska = Nothing
        Me.txtAdresat_kod.MaxLength = 255
        Me.txtAdresat_kod.Mulitiline = False
        Me.txtAdresat_kod.Name = "txtAdresat_kod"
        Me.txtAdresat_kod.SelectionLength = 0
        Me.txtAdresat_kod.SelectionStart = 0
        Me.txtAdresat_kod.Size = New System.Drawing.Size(96, 20)
        Me.txtAdresat_kod.SzerokoscLini = 1
        Me.txtAdresat_kod.TabIndex = 16
        Me.txtAdresat_kod.Tag = ""
        Me.txtAdresat_kod.Text2 = "Kod pocztowy:"
        Me.txtAdresat_kod.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdresat_ul
        '
        Me.txtAdresat_ul.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdresat_ul.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdresat_ul.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtAdresat_ul.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdresat_ul.Location = New System.Drawing.Point(120, 252)
        Me.txtAdresat_ul.Maska = Nothing
        Me.txtAdresat_ul.MaxLength = 255
        Me.txtAdresat_ul.Mulitiline = False
        Me.txtAdresat_ul.Name = "txtAdresat_ul"
        Me.txtAdresat_ul.SelectionLength = 0
        Me.txtAdresat_ul.SelectionStart = 0
        Me.txtAdresat_ul.Size = New System.Drawing.Size(318, 20)
        Me.txtAdresat_ul.SzerokoscLini = 1
        Me.txtAdresat_ul.TabIndex = 15
        Me.txtAdresat_ul.Tag = ""
        Me.txtAdresat_ul.Text2 = "Ulica:"
        Me.txtAdresat_ul.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btPaczka
        '
        Me.btPaczka.AccessibleDescription = ""
        Me.btPaczka.AccessibleName = ""
        Me.btPaczka.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPaczka.Location = New System.Drawing.Point(280, 375)
        Me.btPaczka.Name = "btPaczka"
        Me.btPaczka.Size = New System.Drawing.Size(75, 23)
        Me.btPaczka.TabIndex = 22
        Me.btPaczka.Tag = ""
        Me.btPaczka.Text = "&Paczka"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(246, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 18)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "zł"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "&Opłata za paczkę"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOplata
        '
        Me.txtOplata.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOplata.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOplata.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtOplata.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOplata.Location = New System.Drawing.Point(120, 152)
        Me.txtOplata.Maska = "0.00"
        Me.txtOplata.MaxLength = 12
        Me.txtOplata.Mulitiline = False
        Me.txtOplata.Name = "txtOplata"
        Me.txtOplata.SelectionLength = 0
        Me.txtOplata.SelectionStart = 0
        Me.txtOplata.Size = New System.Drawing.Size(122, 20)
        Me.txtOplata.SzerokoscLini = 1
        Me.txtOplata.TabIndex = 8
        Me.txtOplata.Text2 = ""
        Me.txtOplata.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(274, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 16)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Razem:"
        '
        'lblRazem
        '
        Me.lblRazem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblRazem.Location = New System.Drawing.Point(326, 132)
        Me.lblRazem.Name = "lblRazem"
        Me.lblRazem.Size = New System.Drawing.Size(112, 16)
        Me.lblRazem.TabIndex = 24
        Me.lblRazem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbOdbiorca)
        Me.Panel1.Controls.Add(Me.rbkontrahent)
        Me.Panel1.Location = New System.Drawing.Point(120, 176)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(308, 24)
        Me.Panel1.TabIndex = 32
        '
        'rbOdbiorca
        '
        Me.rbOdbiorca.Location = New System.Drawing.Point(108, 0)
        Me.rbOdbiorca.Name = "rbOdbiorca"
        Me.rbOdbiorca.Size = New System.Drawing.Size(104, 24)
        Me.rbOdbiorca.TabIndex = 11
        Me.rbOdbiorca.Text = "Odbiorca"
        '
        'rbkontrahent
        '
        Me.rbkontrahent.Checked = True
        Me.rbkontrahent.Location = New System.Drawing.Point(4, 0)
        Me.rbkontrahent.Name = "rbkontrahent"
        Me.rbkontrahent.Size = New System.Drawing.Size(104, 24)
        Me.rbkontrahent.TabIndex = 9
        Me.rbkontrahent.TabStop = True
        Me.rbkontrahent.Text = "Kontrahent"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(36, 228)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 18)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "cd."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAdresat2
        '
        Me.txtAdresat2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdresat2.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdresat2.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtAdresat2.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdresat2.Location = New System.Drawing.Point(120, 228)
        Me.txtAdresat2.Maska = Nothing
        Me.txtAdresat2.MaxLength = 255
        Me.txtAdresat2.Mulitiline = False
        Me.txtAdresat2.Name = "txtAdresat2"
        Me.txtAdresat2.SelectionLength = 0
        Me.txtAdresat2.SelectionStart = 0
        Me.txtAdresat2.Size = New System.Drawing.Size(318, 20)
        Me.txtAdresat2.SzerokoscLini = 1
        Me.txtAdresat2.TabIndex = 14
        Me.txtAdresat2.Tag = ""
        Me.txtAdresat2.Text2 = ""
        Me.txtAdresat2.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtTelefon
        '
        Me.txtTelefon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtTelefon.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtTelefon.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtTelefon.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtTelefon.Location = New System.Drawing.Point(120, 102)
        Me.txtTelefon.Maska = Nothing
        Me.txtTelefon.MaxLength = 255
        Me.txtTelefon.Mulitiline = False
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.SelectionLength = 0
        Me.txtTelefon.SelectionStart = 0
        Me.txtTelefon.Size = New System.Drawing.Size(318, 20)
        Me.txtTelefon.SzerokoscLini = 1
        Me.txtTelefon.TabIndex = 6
        Me.txtTelefon.Tag = ""
        Me.txtTelefon.Text2 = "Telefon Nadawcy:"
        Me.txtTelefon.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAdresat_telefon
        '
        Me.txtAdresat_telefon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtAdresat_telefon.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtAdresat_telefon.Font2 = CType(New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte)), System.Drawing.Font)
        Me.txtAdresat_telefon.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtAdresat_telefon.Location = New System.Drawing.Point(120, 302)
        Me.txtAdresat_telefon.Maska = Nothing
        Me.txtAdresat_telefon.MaxLength = 255
        Me.txtAdresat_telefon.Mulitiline = False
        Me.txtAdresat_telefon.Name = "txtAdresat_telefon"
        Me.txtAdresat_telefon.SelectionLength = 0
        Me.txtAdresat_telefon.SelectionStart = 0
        Me.txtAdresat_telefon.Size = New System.Drawing.Size(318, 20)
        Me.txtAdresat_telefon.SzerokoscLini = 1
        Me.txtAdresat_telefon.TabIndex = 18
        Me.txtAdresat_telefon.Tag = ""
        Me.txtAdresat_telefon.Text2 = "Telefon adresata:"
        Me.txtAdresat_telefon.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btMulti
        '
        Me.btMulti.AccessibleDescription = ""
        Me.btMulti.AccessibleName = ""
        Me.btMulti.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btMulti.Location = New System.Drawing.Point(186, 375)
        Me.btMulti.Name = "btMulti"
        Me.btMulti.Size = New System.Drawing.Size(88, 23)
        Me.btMulti.TabIndex = 21
        Me.btMulti.Tag = ""
        Me.btMulti.Text = "&Multi Paczka"
        '
        'cbPriorytet
        '
        Me.cbPriorytet.AutoSize = True
        Me.cbPriorytet.Location = New System.Drawing.Point(120, 355)
        Me.cbPriorytet.Name = "cbPriorytet"
        Me.cbPriorytet.Size = New System.Drawing.Size(63, 17)
        Me.cbPriorytet.TabIndex = 35
        Me.cbPriorytet.Text = "priorytet"
        Me.cbPriorytet.UseVisualStyleBackColor = True
        '
        'wydrukPrzelewunaPaczke
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(456, 409)
        Me.Controls.Add(Me.cbPriorytet)
        Me.Controls.Add(Me.btMulti)
        Me.Controls.Add(Me.txtAdresat_telefon)
        Me.Controls.Add(Me.txtTelefon)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtAdresat2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblRazem)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtOplata)
        Me.Controls.Add(Me.btPaczka)
        Me.Controls.Add(Me.txtAdresat_miasto)
        Me.Controls.Add(Me.txtAdresat_kod)
        Me.Controls.Add(Me.txtAdresat_ul)
        Me.Controls.Add(Me.txtNadawca_Miasto)
        Me.Controls.Add(Me.txtNadawca_Kod)
        Me.Controls.Add(Me.txtNadawca_ulica)
        Me.Controls.Add(Me.btOdbiorca)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTytulem)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtAdresat)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtKwota)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtRachunek)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNadawca)
        Me.Controls.Add(Me.btPrzelew)
        Me.Controls.Add(Me.btAnuluj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "wydrukPrzelewunaPaczke"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wydruk Przelewu na Paczke"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
