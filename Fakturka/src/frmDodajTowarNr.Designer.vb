<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDodajTowarNr
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents txtNazwa As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtKod As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtIlosc As System.Windows.Forms.TextBox
    Friend WithEvents btLista As System.Windows.Forms.Button
    Friend WithEvents txtNrSeryjny As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtGw As PoleTekstowe.PoleTekstowe
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDodajTowarNr))
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btDodaj = New System.Windows.Forms.Button
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtKod = New PoleTekstowe.PoleTekstowe
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtIlosc = New System.Windows.Forms.TextBox
        Me.btLista = New System.Windows.Forms.Button
        Me.txtNrSeryjny = New PoleTekstowe.PoleTekstowe
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtGw = New PoleTekstowe.PoleTekstowe
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(325, 152)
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
        Me.btDodaj.Location = New System.Drawing.Point(244, 152)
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
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Ilość"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIlosc
        '
        Me.txtIlosc.Enabled = False
        Me.txtIlosc.Location = New System.Drawing.Point(98, 64)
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
        'txtNrSeryjny
        '
        Me.txtNrSeryjny.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtNrSeryjny.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtNrSeryjny.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNrSeryjny.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtNrSeryjny.Location = New System.Drawing.Point(98, 91)
        Me.txtNrSeryjny.Maska = Nothing
        Me.txtNrSeryjny.MaxLength = 32767
        Me.txtNrSeryjny.Mulitiline = False
        Me.txtNrSeryjny.Name = "txtNrSeryjny"
        Me.txtNrSeryjny.SelectionLength = 0
        Me.txtNrSeryjny.SelectionStart = 0
        Me.txtNrSeryjny.Size = New System.Drawing.Size(304, 20)
        Me.txtNrSeryjny.SzerokoscLini = 1
        Me.txtNrSeryjny.TabIndex = 11
        Me.txtNrSeryjny.Text2 = "Numer seryjny"
        Me.txtNrSeryjny.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 91)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 18)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Numer seryjny"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGw
        '
        Me.txtGw.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtGw.CzyLinia = System.Windows.Forms.RightToLeft.No
        Me.txtGw.Font2 = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtGw.ForeColor2 = System.Drawing.SystemColors.ActiveCaption
        Me.txtGw.Location = New System.Drawing.Point(98, 117)
        Me.txtGw.Maska = Nothing
        Me.txtGw.MaxLength = 10
        Me.txtGw.Mulitiline = False
        Me.txtGw.Name = "txtGw"
        Me.txtGw.SelectionLength = 0
        Me.txtGw.SelectionStart = 0
        Me.txtGw.Size = New System.Drawing.Size(96, 20)
        Me.txtGw.SzerokoscLini = 1
        Me.txtGw.TabIndex = 12
        Me.txtGw.Text2 = "Gwarancja"
        Me.txtGw.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 18)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Gwarancja"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmDodajTowarNr
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(412, 187)
        Me.Controls.Add(Me.txtGw)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNrSeryjny)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.btLista)
        Me.Controls.Add(Me.txtIlosc)
        Me.Controls.Add(Me.Label5)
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
        Me.Name = "frmDodajTowarNr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dodaj Towar"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
