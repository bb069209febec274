<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSlownik
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Tabelka As DataGridLista
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNazwa As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtWartosc As System.Windows.Forms.TextBox
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents btEdycja As System.Windows.Forms.Button
    Friend WithEvents btUsun As System.Windows.Forms.Button
    Friend WithEvents txtKod As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbDomyslny As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSlownik))
    Me.Tabelka = New DataGridLista
    Me.Label1 = New System.Windows.Forms.Label
    Me.txtNazwa = New System.Windows.Forms.TextBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.txtWartosc = New System.Windows.Forms.TextBox
    Me.btDodaj = New System.Windows.Forms.Button
    Me.btEdycja = New System.Windows.Forms.Button
    Me.btUsun = New System.Windows.Forms.Button
    Me.txtKod = New System.Windows.Forms.TextBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.cbDomyslny = New System.Windows.Forms.CheckBox
    CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Tabelka
    '
    Me.Tabelka.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.Tabelka.BackgroundColor = System.Drawing.SystemColors.Control
    Me.Tabelka.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.Tabelka.CaptionBackColor = System.Drawing.SystemColors.ActiveBorder
    Me.Tabelka.CaptionVisible = False
    Me.Tabelka.DataMember = ""
    Me.Tabelka.FlatMode = True
    Me.Tabelka.ForeColor = System.Drawing.Color.Black
    Me.Tabelka.GridLineColor = System.Drawing.Color.LightGray
    Me.Tabelka.HeaderBackColor = System.Drawing.Color.LightGray
    Me.Tabelka.HeaderForeColor = System.Drawing.Color.Black
    Me.Tabelka.LinkColor = System.Drawing.Color.Blue
    Me.Tabelka.Location = New System.Drawing.Point(8, 8)
    Me.Tabelka.Name = "Tabelka"
    Me.Tabelka.ParentRowsBackColor = System.Drawing.Color.LightGray
    Me.Tabelka.ParentRowsForeColor = System.Drawing.Color.Black
    Me.Tabelka.PreferredColumnWidth = 30
    Me.Tabelka.ReadOnly = True
    Me.Tabelka.RowHeaderWidth = 30
    Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
    Me.Tabelka.SelectionForeColor = System.Drawing.Color.White
    Me.Tabelka.Size = New System.Drawing.Size(210, 161)
    Me.Tabelka.TabIndex = 9
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(226, 42)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(64, 18)
    Me.Label1.TabIndex = 10
    Me.Label1.Text = "Nazwa"
    '
    'txtNazwa
    '
    Me.txtNazwa.Enabled = False
    Me.txtNazwa.Location = New System.Drawing.Point(304, 40)
    Me.txtNazwa.Name = "txtNazwa"
    Me.txtNazwa.Size = New System.Drawing.Size(160, 20)
    Me.txtNazwa.TabIndex = 11
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(226, 74)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(64, 23)
    Me.Label2.TabIndex = 12
    Me.Label2.Text = "Wartość"
    '
    'txtWartosc
    '
    Me.txtWartosc.Enabled = False
    Me.txtWartosc.Location = New System.Drawing.Point(304, 72)
    Me.txtWartosc.Name = "txtWartosc"
    Me.txtWartosc.Size = New System.Drawing.Size(160, 20)
    Me.txtWartosc.TabIndex = 12
    '
    'btDodaj
    '
    Me.btDodaj.Location = New System.Drawing.Point(227, 146)
    Me.btDodaj.Name = "btDodaj"
    Me.btDodaj.Size = New System.Drawing.Size(75, 23)
    Me.btDodaj.TabIndex = 14
    Me.btDodaj.Text = "Dodaj"
    '
    'btEdycja
    '
    Me.btEdycja.Enabled = False
    Me.btEdycja.Location = New System.Drawing.Point(308, 146)
    Me.btEdycja.Name = "btEdycja"
    Me.btEdycja.Size = New System.Drawing.Size(75, 23)
    Me.btEdycja.TabIndex = 15
    Me.btEdycja.Text = "Edytuj"
    '
    'btUsun
    '
    Me.btUsun.Enabled = False
    Me.btUsun.Location = New System.Drawing.Point(389, 146)
    Me.btUsun.Name = "btUsun"
    Me.btUsun.Size = New System.Drawing.Size(75, 23)
    Me.btUsun.TabIndex = 16
    Me.btUsun.Text = "Usuń"
    '
    'txtKod
    '
    Me.txtKod.Enabled = False
    Me.txtKod.Location = New System.Drawing.Point(304, 8)
    Me.txtKod.Name = "txtKod"
    Me.txtKod.Size = New System.Drawing.Size(160, 20)
    Me.txtKod.TabIndex = 10
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(226, 10)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(64, 23)
    Me.Label3.TabIndex = 17
    Me.Label3.Text = "Kod"
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(224, 104)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(64, 23)
    Me.Label4.TabIndex = 18
    Me.Label4.Text = "Domyślny"
    '
    'cbDomyslny
    '
    Me.cbDomyslny.Location = New System.Drawing.Point(304, 100)
    Me.cbDomyslny.Name = "cbDomyslny"
    Me.cbDomyslny.Size = New System.Drawing.Size(104, 24)
    Me.cbDomyslny.TabIndex = 13
    Me.cbDomyslny.Text = "tak"
    '
    'frmSlownik
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(476, 181)
    Me.Controls.Add(Me.cbDomyslny)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.txtKod)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.btUsun)
    Me.Controls.Add(Me.btEdycja)
    Me.Controls.Add(Me.btDodaj)
    Me.Controls.Add(Me.txtWartosc)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtNazwa)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.Tabelka)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmSlownik"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Slownik"
    CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
