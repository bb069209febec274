<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKilometry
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
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btZapisz As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblOpis As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbSam As System.Windows.Forms.ComboBox
    Friend WithEvents Numer As System.Windows.Forms.Label
    Friend WithEvents txtWartosc As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtDzien As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCel As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtKm As PoleTekstowe.PoleTekstowe
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKilometry))
        Me.btAnuluj = New System.Windows.Forms.Button()
        Me.btZapisz = New System.Windows.Forms.Button()
        Me.txtKm = New PoleTekstowe.PoleTekstowe()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblOpis = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbSam = New System.Windows.Forms.ComboBox()
        Me.txtWartosc = New PoleTekstowe.PoleTekstowe()
        Me.Numer = New System.Windows.Forms.Label()
        Me.txtDzien = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCel = New PoleTekstowe.PoleTekstowe()
        Me.cbTrasa = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(413, 169)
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
        Me.btZapisz.Location = New System.Drawing.Point(332, 169)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(75, 23)
        Me.btZapisz.TabIndex = 13
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "Zapisz"
        '
        'txtKm
        '
        Me.txtKm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtKm.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtKm.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtKm.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtKm.Location = New System.Drawing.Point(76, 118)
        Me.txtKm.Maska = "0"
        Me.txtKm.MaxLength = 32767
        Me.txtKm.Mulitiline = False
        Me.txtKm.Name = "txtKm"
        Me.txtKm.SelectionLength = 0
        Me.txtKm.SelectionStart = 0
        Me.txtKm.Size = New System.Drawing.Size(98, 20)
        Me.txtKm.SzerokoscLini = 1
        Me.txtKm.TabIndex = 4
        Me.txtKm.Text2 = "Ilość km"
        Me.txtKm.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(-44, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 23)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Odległość"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(-14, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Data:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-14, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Trasa"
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
        Me.lblOpis.Size = New System.Drawing.Size(248, 74)
        Me.lblOpis.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(-14, 92)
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
        Me.cbSam.Location = New System.Drawing.Point(76, 91)
        Me.cbSam.Name = "cbSam"
        Me.cbSam.Size = New System.Drawing.Size(152, 21)
        Me.cbSam.TabIndex = 3
        '
        'txtWartosc
        '
        Me.txtWartosc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtWartosc.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtWartosc.Enabled = False
        Me.txtWartosc.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWartosc.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtWartosc.Location = New System.Drawing.Point(76, 144)
        Me.txtWartosc.Maska = ""
        Me.txtWartosc.MaxLength = 150
        Me.txtWartosc.Mulitiline = False
        Me.txtWartosc.Name = "txtWartosc"
        Me.txtWartosc.SelectionLength = 0
        Me.txtWartosc.SelectionStart = 0
        Me.txtWartosc.Size = New System.Drawing.Size(152, 20)
        Me.txtWartosc.SzerokoscLini = 1
        Me.txtWartosc.TabIndex = 5
        Me.txtWartosc.Text2 = ""
        Me.txtWartosc.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Numer
        '
        Me.Numer.Location = New System.Drawing.Point(-14, 144)
        Me.Numer.Name = "Numer"
        Me.Numer.Size = New System.Drawing.Size(84, 16)
        Me.Numer.TabIndex = 4
        Me.Numer.Text = "Wartość"
        Me.Numer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDzien
        '
        Me.txtDzien.CustomFormat = ""
        Me.txtDzien.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDzien.Location = New System.Drawing.Point(76, 65)
        Me.txtDzien.Name = "txtDzien"
        Me.txtDzien.Size = New System.Drawing.Size(152, 20)
        Me.txtDzien.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(-14, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Cel"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCel
        '
        Me.txtCel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtCel.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtCel.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtCel.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtCel.Location = New System.Drawing.Point(76, 39)
        Me.txtCel.Maska = ""
        Me.txtCel.MaxLength = 150
        Me.txtCel.Mulitiline = False
        Me.txtCel.Name = "txtCel"
        Me.txtCel.SelectionLength = 0
        Me.txtCel.SelectionStart = 0
        Me.txtCel.Size = New System.Drawing.Size(412, 20)
        Me.txtCel.SzerokoscLini = 1
        Me.txtCel.TabIndex = 1
        Me.txtCel.Text2 = "Cel wyjazdu"
        Me.txtCel.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cbTrasa
        '
        Me.cbTrasa.Items.AddRange(New Object() {"samochód do 900 cmm", "samochód powyżej 900 cmm", "motocykl", "motorower"})
        Me.cbTrasa.Location = New System.Drawing.Point(76, 12)
        Me.cbTrasa.Name = "cbTrasa"
        Me.cbTrasa.Size = New System.Drawing.Size(412, 21)
        Me.cbTrasa.TabIndex = 0
        '
        'frmKilometry
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(500, 204)
        Me.Controls.Add(Me.cbTrasa)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtCel)
        Me.Controls.Add(Me.txtDzien)
        Me.Controls.Add(Me.Numer)
        Me.Controls.Add(Me.txtWartosc)
        Me.Controls.Add(Me.lblOpis)
        Me.Controls.Add(Me.cbSam)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtKm)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKilometry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Koszt przejazdu samochodu"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbTrasa As System.Windows.Forms.ComboBox
End Class
