Partial Class frmListaHandlowcow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaHandlowcow))
        Me.btEdycja = New System.Windows.Forms.Button
        Me.btDodaj = New System.Windows.Forms.Button
        Me.Tabelka = New DataGridLista
        Me.btUsun = New System.Windows.Forms.Button
        Me.btUzyj = New System.Windows.Forms.Button
        Me.btWydruki = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btSzukaj = New System.Windows.Forms.Button
        Me.btProwizja = New System.Windows.Forms.Button
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuSprzedazK = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuNiePlatnosc = New System.Windows.Forms.MenuItem
        Me.czas = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbSzukaj = New System.Windows.Forms.TextBox
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btEdycja
        '
        Me.btEdycja.Image = My.Resources.Resources.icon_edytuj
        Me.btEdycja.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btEdycja.Location = New System.Drawing.Point(94, 6)
        Me.btEdycja.Name = "btEdycja"
        Me.btEdycja.Size = New System.Drawing.Size(80, 58)
        Me.btEdycja.TabIndex = 8
        Me.btEdycja.Text = "Edytuj (F4)"
        Me.btEdycja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btEdycja, "Edytuj kontrahenta")
        '
        'btDodaj
        '
        Me.btDodaj.Image = My.Resources.Resources.icon_dodaj
        Me.btDodaj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDodaj.Location = New System.Drawing.Point(8, 6)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(80, 58)
        Me.btDodaj.TabIndex = 6
        Me.btDodaj.Text = "Dodaj (F2)"
        Me.btDodaj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDodaj, "Dodaj kontrahenta")
        '
        'Tabelka
        '
        Me.Tabelka.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Tabelka.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabelka.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tabelka.CaptionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.CaptionVisible = False
        Me.Tabelka.DataMember = ""
        Me.Tabelka.FlatMode = True
        Me.Tabelka.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Tabelka.Location = New System.Drawing.Point(6, 96)
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 15
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(722, 357)
        Me.Tabelka.TabIndex = 5
        '
        'btUsun
        '
        Me.btUsun.Image = My.Resources.Resources.icon_usun
        Me.btUsun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUsun.Location = New System.Drawing.Point(180, 6)
        Me.btUsun.Name = "btUsun"
        Me.btUsun.Size = New System.Drawing.Size(80, 58)
        Me.btUsun.TabIndex = 7
        Me.btUsun.Text = "Usuń (F8)"
        Me.btUsun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btUsun, "Usuń kontrahenta")
        '
        'btUzyj
        '
        Me.btUzyj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btUzyj.Image = My.Resources.Resources.icon_uzyj
        Me.btUzyj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUzyj.Location = New System.Drawing.Point(642, 6)
        Me.btUzyj.Name = "btUzyj"
        Me.btUzyj.Size = New System.Drawing.Size(80, 58)
        Me.btUzyj.TabIndex = 10
        Me.btUzyj.Text = "Użyj (F3)"
        Me.btUzyj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btUzyj, "Użyj kontahenta")
        Me.btUzyj.Visible = False
        '
        'btWydruki
        '
        Me.btWydruki.Image = My.Resources.Resources.icon_drukuj
        Me.btWydruki.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btWydruki.Location = New System.Drawing.Point(266, 6)
        Me.btWydruki.Name = "btWydruki"
        Me.btWydruki.Size = New System.Drawing.Size(80, 58)
        Me.btWydruki.TabIndex = 11
        Me.btWydruki.Text = "Wydruk (F12)"
        Me.btWydruki.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btWydruki, "Wydruki zestawień")
        '
        'btSzukaj
        '
        Me.btSzukaj.Image = My.Resources.Resources.icon_szukaj
        Me.btSzukaj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btSzukaj.Location = New System.Drawing.Point(352, 6)
        Me.btSzukaj.Name = "btSzukaj"
        Me.btSzukaj.Size = New System.Drawing.Size(80, 58)
        Me.btSzukaj.TabIndex = 14
        Me.btSzukaj.Text = "Szukaj (F10)"
        Me.btSzukaj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btSzukaj, "Szukaj kontrahenta ")
        Me.btSzukaj.Visible = False
        '
        'btProwizja
        '
        Me.btProwizja.Image = CType(resources.GetObject("btProwizja.Image"), System.Drawing.Image)
        Me.btProwizja.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btProwizja.Location = New System.Drawing.Point(438, 6)
        Me.btProwizja.Name = "btProwizja"
        Me.btProwizja.Size = New System.Drawing.Size(80, 58)
        Me.btProwizja.TabIndex = 16
        Me.btProwizja.Text = "Prowizje"
        Me.btProwizja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btProwizja, "Prowizje kontrahenta")
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSprzedazK, Me.MenuItem1, Me.mnuNiePlatnosc})
        '
        'mnuSprzedazK
        '
        Me.mnuSprzedazK.Index = 0
        Me.mnuSprzedazK.Text = "Sprzedaż handlowcow za okres"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "-"
        '
        'mnuNiePlatnosc
        '
        Me.mnuNiePlatnosc.Index = 2
        Me.mnuNiePlatnosc.Text = "Nierozliczona płatności dla handlowców"
        '
        'czas
        '
        Me.czas.Interval = 10000
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Szukaj"
        '
        'lbSzukaj
        '
        Me.lbSzukaj.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSzukaj.Location = New System.Drawing.Point(58, 70)
        Me.lbSzukaj.Name = "lbSzukaj"
        Me.lbSzukaj.Size = New System.Drawing.Size(664, 20)
        Me.lbSzukaj.TabIndex = 23
        '
        'frmListaHandlowcow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(734, 461)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbSzukaj)
        Me.Controls.Add(Me.btProwizja)
        Me.Controls.Add(Me.btSzukaj)
        Me.Controls.Add(Me.btUzyj)
        Me.Controls.Add(Me.btEdycja)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.Tabelka)
        Me.Controls.Add(Me.btUsun)
        Me.Controls.Add(Me.btWydruki)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListaHandlowcow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Lista Handlowców"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btEdycja As System.Windows.Forms.Button
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents Tabelka As DataGridLista
    Friend WithEvents btUsun As System.Windows.Forms.Button
    Friend WithEvents btUzyj As System.Windows.Forms.Button
    Friend WithEvents btWydruki As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSprzedazK As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNiePlatnosc As System.Windows.Forms.MenuItem
    Friend WithEvents czas As System.Windows.Forms.Timer
    Friend WithEvents btSzukaj As System.Windows.Forms.Button
    Friend WithEvents btProwizja As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbSzukaj As System.Windows.Forms.TextBox
End Class
