<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSamochod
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
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblOpis As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtWartosc As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtPojemnosc As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtNrRej As PoleTekstowe.PoleTekstowe
    Friend WithEvents txtMarka As PoleTekstowe.PoleTekstowe
    Friend WithEvents cbTyp As System.Windows.Forms.ComboBox
    Friend WithEvents txtWlasciciel As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label5 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSamochod))
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btZapisz = New System.Windows.Forms.Button
        Me.txtWartosc = New PoleTekstowe.PoleTekstowe
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtPojemnosc = New PoleTekstowe.PoleTekstowe
        Me.txtNrRej = New PoleTekstowe.PoleTekstowe
        Me.txtMarka = New PoleTekstowe.PoleTekstowe
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblOpis = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbTyp = New System.Windows.Forms.ComboBox
        Me.txtWlasciciel = New PoleTekstowe.PoleTekstowe
        Me.Label5 = New System.Windows.Forms.Label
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
        'txtWartosc
        '
        Me.txtWartosc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtWartosc.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtWartosc.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWartosc.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtWartosc.Location = New System.Drawing.Point(76, 141)
        Me.txtWartosc.Maska = "0.0000"
        Me.txtWartosc.MaxLength = 32767
        Me.txtWartosc.Mulitiline = False
        Me.txtWartosc.Name = "txtWartosc"
        Me.txtWartosc.SelectionLength = 0
        Me.txtWartosc.SelectionStart = 0
        Me.txtWartosc.Size = New System.Drawing.Size(98, 20)
        Me.txtWartosc.SzerokoscLini = 1
        Me.txtWartosc.TabIndex = 11
        Me.txtWartosc.Text2 = "Wartość"
        Me.txtWartosc.textAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(-44, 143)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 12)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Wartość km:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPojemnosc
        '
        Me.txtPojemnosc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtPojemnosc.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtPojemnosc.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtPojemnosc.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtPojemnosc.Location = New System.Drawing.Point(76, 88)
        Me.txtPojemnosc.Maska = "0"
        Me.txtPojemnosc.MaxLength = 15
        Me.txtPojemnosc.Mulitiline = False
        Me.txtPojemnosc.Name = "txtPojemnosc"
        Me.txtPojemnosc.SelectionLength = 0
        Me.txtPojemnosc.SelectionStart = 0
        Me.txtPojemnosc.Size = New System.Drawing.Size(152, 20)
        Me.txtPojemnosc.SzerokoscLini = 1
        Me.txtPojemnosc.TabIndex = 7
        Me.txtPojemnosc.Text2 = "Pojemność:"
        Me.txtPojemnosc.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtNrRej
        '
        Me.txtNrRej.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNrRej.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrRej.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrRej.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrRej.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrRej.Location = New System.Drawing.Point(76, 36)
        Me.txtNrRej.Maska = ""
        Me.txtNrRej.MaxLength = 150
        Me.txtNrRej.Mulitiline = False
        Me.txtNrRej.Name = "txtNrRej"
        Me.txtNrRej.SelectionLength = 0
        Me.txtNrRej.SelectionStart = 0
        Me.txtNrRej.Size = New System.Drawing.Size(412, 20)
        Me.txtNrRej.SzerokoscLini = 1
        Me.txtNrRej.TabIndex = 3
        Me.txtNrRej.Text2 = "Numer rejestracyjny:"
        Me.txtNrRej.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtMarka
        '
        Me.txtMarka.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMarka.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtMarka.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtMarka.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtMarka.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtMarka.Location = New System.Drawing.Point(76, 10)
        Me.txtMarka.Maska = ""
        Me.txtMarka.MaxLength = 150
        Me.txtMarka.Mulitiline = False
        Me.txtMarka.Name = "txtMarka"
        Me.txtMarka.SelectionLength = 0
        Me.txtMarka.SelectionStart = 0
        Me.txtMarka.Size = New System.Drawing.Size(412, 20)
        Me.txtMarka.SzerokoscLini = 1
        Me.txtMarka.TabIndex = 1
        Me.txtMarka.Text2 = "Marka:"
        Me.txtMarka.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(-14, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Nr rej."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-14, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Marka"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(-14, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Pojemność"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.Label4.Location = New System.Drawing.Point(-14, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Typ:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbTyp
        '
        Me.cbTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTyp.Items.AddRange(New Object() {"samochód do 900 cmm", "samochód powyżej 900 cmm", "motocykl", "motorower"})
        Me.cbTyp.Location = New System.Drawing.Point(76, 114)
        Me.cbTyp.Name = "cbTyp"
        Me.cbTyp.Size = New System.Drawing.Size(152, 21)
        Me.cbTyp.TabIndex = 9
        '
        'txtWlasciciel
        '
        Me.txtWlasciciel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtWlasciciel.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtWlasciciel.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtWlasciciel.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtWlasciciel.Location = New System.Drawing.Point(76, 62)
        Me.txtWlasciciel.Maska = ""
        Me.txtWlasciciel.MaxLength = 150
        Me.txtWlasciciel.Mulitiline = False
        Me.txtWlasciciel.Name = "txtWlasciciel"
        Me.txtWlasciciel.SelectionLength = 0
        Me.txtWlasciciel.SelectionStart = 0
        Me.txtWlasciciel.Size = New System.Drawing.Size(412, 20)
        Me.txtWlasciciel.SzerokoscLini = 1
        Me.txtWlasciciel.TabIndex = 5
        Me.txtWlasciciel.Text2 = "Właściciel:"
        Me.txtWlasciciel.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(-14, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Właściciel"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmSamochod
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(500, 186)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtWlasciciel)
        Me.Controls.Add(Me.lblOpis)
        Me.Controls.Add(Me.cbTyp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtWartosc)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPojemnosc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNrRej)
        Me.Controls.Add(Me.txtMarka)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSamochod"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Samochód"
        Me.ResumeLayout(False)

    End Sub
End Class
