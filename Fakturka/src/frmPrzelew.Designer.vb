<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrzelew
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrzelew))
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.btDrukuj = New System.Windows.Forms.Button()
        Me.btPodglad = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtData = New PoleTekstowe.PoleTekstowe()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOdbiorca = New PoleTekstowe.PoleTekstowe()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtNrOdbiorca = New PoleTekstowe.PoleTekstowe()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbRodzaj = New System.Windows.Forms.ComboBox()
        Me.txtKwota = New PoleTekstowe.PoleTekstowe()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNrZleceniodawca = New PoleTekstowe.PoleTekstowe()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtZleceniodawca = New PoleTekstowe.PoleTekstowe()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTytulem = New PoleTekstowe.PoleTekstowe()
        Me.btOdbiorca = New System.Windows.Forms.Button()
        Me.btFirma = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(375, 223)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 21
        Me.btAnuluj.Text = "&Anuluj"
        '
        'btDrukuj
        '
        Me.btDrukuj.AccessibleDescription = ""
        Me.btDrukuj.AccessibleName = ""
        Me.btDrukuj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDrukuj.Location = New System.Drawing.Point(294, 223)
        Me.btDrukuj.Name = "btDrukuj"
        Me.btDrukuj.Size = New System.Drawing.Size(75, 23)
        Me.btDrukuj.TabIndex = 19
        Me.btDrukuj.Tag = ""
        Me.btDrukuj.Text = "&Zapisz"
        '
        'btPodglad
        '
        Me.btPodglad.AccessibleDescription = ""
        Me.btPodglad.AccessibleName = ""
        Me.btPodglad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btPodglad.Location = New System.Drawing.Point(213, 223)
        Me.btPodglad.Name = "btPodglad"
        Me.btPodglad.Size = New System.Drawing.Size(75, 23)
        Me.btPodglad.TabIndex = 20
        Me.btPodglad.Tag = ""
        Me.btPodglad.Text = "&Podgląd"
        Me.btPodglad.Visible = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(31, 10)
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
        Me.txtData.Location = New System.Drawing.Point(119, 10)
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
        Me.Label1.Location = New System.Drawing.Point(31, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "&Odbiorca"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOdbiorca
        '
        Me.txtOdbiorca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOdbiorca.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOdbiorca.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOdbiorca.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOdbiorca.Location = New System.Drawing.Point(119, 36)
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
        Me.txtOdbiorca.Text2 = "Nazwa Odbiorcy:"
        Me.txtOdbiorca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(3, 62)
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
        Me.txtNrOdbiorca.Location = New System.Drawing.Point(119, 62)
        Me.txtNrOdbiorca.Maska = Nothing
        Me.txtNrOdbiorca.MaxLength = 50
        Me.txtNrOdbiorca.Mulitiline = False
        Me.txtNrOdbiorca.Name = "txtNrOdbiorca"
        Me.txtNrOdbiorca.SelectionLength = 0
        Me.txtNrOdbiorca.SelectionStart = 0
        Me.txtNrOdbiorca.Size = New System.Drawing.Size(204, 20)
        Me.txtNrOdbiorca.SzerokoscLini = 1
        Me.txtNrOdbiorca.TabIndex = 6
        Me.txtNrOdbiorca.Text2 = "Numer konta bankowego Odbiorcy"
        Me.txtNrOdbiorca.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(31, 88)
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
        Me.cbRodzaj.Location = New System.Drawing.Point(119, 88)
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
        Me.txtKwota.Location = New System.Drawing.Point(119, 114)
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
        Me.Label3.Location = New System.Drawing.Point(43, 114)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 18)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "&Kwota"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(247, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "zł"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(7, 166)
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
        Me.txtNrZleceniodawca.Location = New System.Drawing.Point(119, 166)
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
        Me.Label6.Location = New System.Drawing.Point(31, 139)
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
        Me.txtZleceniodawca.Location = New System.Drawing.Point(119, 140)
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
        Me.Label7.Location = New System.Drawing.Point(13, 192)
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
        Me.txtTytulem.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtTytulem.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtTytulem.Location = New System.Drawing.Point(119, 192)
        Me.txtTytulem.Maska = Nothing
        Me.txtTytulem.MaxLength = 54
        Me.txtTytulem.Mulitiline = False
        Me.txtTytulem.Name = "txtTytulem"
        Me.txtTytulem.SelectionLength = 0
        Me.txtTytulem.SelectionStart = 0
        Me.txtTytulem.Size = New System.Drawing.Size(204, 20)
        Me.txtTytulem.SzerokoscLini = 1
        Me.txtTytulem.TabIndex = 18
        Me.txtTytulem.Text2 = "Tytułem:"
        Me.txtTytulem.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btOdbiorca
        '
        Me.btOdbiorca.Location = New System.Drawing.Point(333, 35)
        Me.btOdbiorca.Name = "btOdbiorca"
        Me.btOdbiorca.Size = New System.Drawing.Size(114, 23)
        Me.btOdbiorca.TabIndex = 2
        Me.btOdbiorca.Text = "Wstaw odbiorce"
        '
        'btFirma
        '
        Me.btFirma.Location = New System.Drawing.Point(333, 139)
        Me.btFirma.Name = "btFirma"
        Me.btFirma.Size = New System.Drawing.Size(114, 23)
        Me.btFirma.TabIndex = 12
        Me.btFirma.Text = "Wstaw dane Firmy"
        '
        'frmPrzelew
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(462, 258)
        Me.Controls.Add(Me.btFirma)
        Me.Controls.Add(Me.btOdbiorca)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTytulem)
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
        Me.Controls.Add(Me.txtOdbiorca)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtData)
        Me.Controls.Add(Me.btPodglad)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btDrukuj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrzelew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Nowy przelew"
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
    Friend WithEvents txtTytulem As PoleTekstowe.PoleTekstowe
    Friend WithEvents btOdbiorca As System.Windows.Forms.Button
    Friend WithEvents btFirma As System.Windows.Forms.Button
End Class
