Partial Class frmDodajKP
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtKwota As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDodajKP))
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btDodaj = New System.Windows.Forms.Button
        Me.txtNazwa = New PoleTekstowe.PoleTekstowe
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtKwota = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(323, 65)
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
        Me.btDodaj.Location = New System.Drawing.Point(242, 65)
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
        Me.txtNazwa.Location = New System.Drawing.Point(100, 12)
        Me.txtNazwa.Maska = ""
        Me.txtNazwa.MaxLength = 2000
        Me.txtNazwa.Mulitiline = False
        Me.txtNazwa.Name = "txtNazwa"
        Me.txtNazwa.SelectionLength = 0
        Me.txtNazwa.SelectionStart = 0
        Me.txtNazwa.Size = New System.Drawing.Size(302, 20)
        Me.txtNazwa.SzerokoscLini = 1
        Me.txtNazwa.TabIndex = 3
        Me.txtNazwa.Text2 = "Treść wpłaty"
        Me.txtNazwa.textAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(42, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 23)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Treść"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Kwota"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKwota
        '
        Me.txtKwota.Location = New System.Drawing.Point(100, 38)
        Me.txtKwota.Name = "txtKwota"
        Me.txtKwota.Size = New System.Drawing.Size(100, 20)
        Me.txtKwota.TabIndex = 10
        Me.txtKwota.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmDodajKP
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(410, 100)
        Me.Controls.Add(Me.txtKwota)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNazwa)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btDodaj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDodajKP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dodaj wpłate"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
