<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPaliwo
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblOpis As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtCena As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtOpis As PoleTekstowe.PoleTekstowe
    Friend WithEvents cbSam As System.Windows.Forms.ComboBox
    Friend WithEvents txtNrfak As PoleTekstowe.PoleTekstowe
    Friend WithEvents Numer As System.Windows.Forms.Label
    Friend WithEvents txtDataZak As System.Windows.Forms.DateTimePicker
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPaliwo))
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.btZapisz = New System.Windows.Forms.Button()
        Me.txtCena = New PoleTekstowe.PoleTekstowe()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtOpis = New PoleTekstowe.PoleTekstowe()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblOpis = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbSam = New System.Windows.Forms.ComboBox()
        Me.txtNrfak = New PoleTekstowe.PoleTekstowe()
        Me.Numer = New System.Windows.Forms.Label()
        Me.txtDataZak = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(413, 151)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 14
        Me.btAnuluj.Text = "Anuluj"
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(332, 151)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(75, 23)
        Me.btZapisz.TabIndex = 13
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz"
        '
        'txtCena
        '
        Me.txtCena.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCena.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtCena.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCena.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtCena.Location = New System.Drawing.Point(76, 115)
        Me.txtCena.Maska = "0.00"
        Me.txtCena.MaxLength = 32767
        Me.txtCena.Mulitiline = False
        Me.txtCena.Name = "txtCena"
        Me.txtCena.SelectionLength = 0
        Me.txtCena.SelectionStart = 0
        Me.txtCena.Size = New System.Drawing.Size(98, 20)
        Me.txtCena.SzerokoscLini = 1
        Me.txtCena.TabIndex = 11
        Me.txtCena.Text2 = "Wartość"
        Me.txtCena.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(-44, 118)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 12)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Cena"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOpis
        '
        Me.txtOpis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOpis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtOpis.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtOpis.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtOpis.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtOpis.Location = New System.Drawing.Point(76, 10)
        Me.txtOpis.Maska = ""
        Me.txtOpis.MaxLength = 150
        Me.txtOpis.Mulitiline = False
        Me.txtOpis.Name = "txtOpis"
        Me.txtOpis.SelectionLength = 0
        Me.txtOpis.SelectionStart = 0
        Me.txtOpis.Size = New System.Drawing.Size(408, 20)
        Me.txtOpis.SzerokoscLini = 1
        Me.txtOpis.TabIndex = 1
        Me.txtOpis.Text2 = "Opis koszt"
        Me.txtOpis.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(-14, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Data:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-14, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Koszt"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblOpis
        '
        Me.lblOpis.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOpis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblOpis.Location = New System.Drawing.Point(236, 88)
        Me.lblOpis.Name = "lblOpis"
        Me.lblOpis.Size = New System.Drawing.Size(248, 56)
        Me.lblOpis.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(-14, 89)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Samochód"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbSam
        '
        Me.cbSam.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSam.Items.AddRange(New Object() {"samochód do 900 cmm", "samochód powyżej 900 cmm", "motocykl", "motorower"})
        Me.cbSam.Location = New System.Drawing.Point(76, 88)
        Me.cbSam.Name = "cbSam"
        Me.cbSam.Size = New System.Drawing.Size(152, 21)
        Me.cbSam.TabIndex = 9
        '
        'txtNrfak
        '
        Me.txtNrfak.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrfak.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrfak.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrfak.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrfak.Location = New System.Drawing.Point(76, 62)
        Me.txtNrfak.Maska = ""
        Me.txtNrfak.MaxLength = 150
        Me.txtNrfak.Mulitiline = False
        Me.txtNrfak.Name = "txtNrfak"
        Me.txtNrfak.SelectionLength = 0
        Me.txtNrfak.SelectionStart = 0
        Me.txtNrfak.Size = New System.Drawing.Size(152, 20)
        Me.txtNrfak.SzerokoscLini = 1
        Me.txtNrfak.TabIndex = 5
        Me.txtNrfak.Text2 = "Nr dokumentu"
        Me.txtNrfak.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Numer
        '
        Me.Numer.Location = New System.Drawing.Point(-14, 62)
        Me.Numer.Name = "Numer"
        Me.Numer.Size = New System.Drawing.Size(84, 16)
        Me.Numer.TabIndex = 4
        Me.Numer.Text = "Nr dok."
        Me.Numer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDataZak
        '
        Me.txtDataZak.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        Me.txtDataZak.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDataZak.Location = New System.Drawing.Point(76, 36)
        Me.txtDataZak.Name = "txtDataZak"
        Me.txtDataZak.Size = New System.Drawing.Size(152, 20)
        Me.txtDataZak.TabIndex = 17
        '
        'frmPaliwo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(500, 186)
        Me.Controls.Add(Me.txtDataZak)
        Me.Controls.Add(Me.Numer)
        Me.Controls.Add(Me.txtNrfak)
        Me.Controls.Add(Me.lblOpis)
        Me.Controls.Add(Me.cbSam)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCena)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtOpis)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPaliwo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Koszty samochodu"
        Me.ResumeLayout(False)

    End Sub
End Class
