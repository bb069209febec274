<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaTowarow_sklep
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
    Friend WithEvents Tabelka As DataGridLista
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents btEdycja As System.Windows.Forms.Button
    Friend WithEvents btUsun As System.Windows.Forms.Button
    Friend WithEvents btUzyj As System.Windows.Forms.Button
    Friend WithEvents btWydruki As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuCennik As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSprzedaz As System.Windows.Forms.MenuItem
    Friend WithEvents czas As System.Windows.Forms.Timer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents trDrzewoKategorii As System.Windows.Forms.TreeView
    Friend WithEvents mnuZyski As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbSzukaj As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Wszystkie towary")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaTowarow_sklep))
        Me.Tabelka = New DataGridLista
        Me.btDodaj = New System.Windows.Forms.Button
        Me.btEdycja = New System.Windows.Forms.Button
        Me.btUsun = New System.Windows.Forms.Button
        Me.btUzyj = New System.Windows.Forms.Button
        Me.btWydruki = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.mnuCennik = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuSprzedaz = New System.Windows.Forms.MenuItem
        Me.mnuZyski = New System.Windows.Forms.MenuItem
        Me.czas = New System.Windows.Forms.Timer(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.trDrzewoKategorii = New System.Windows.Forms.TreeView
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbSzukaj = New System.Windows.Forms.TextBox
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.Tabelka.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Tabelka.Location = New System.Drawing.Point(196, 96)
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.PreferredColumnWidth = 15
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 30
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(522, 357)
        Me.Tabelka.TabIndex = 2
        '
        'btDodaj
        '
        Me.btDodaj.Image = My.Resources.Resources.icon_dodaj
        Me.btDodaj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDodaj.Location = New System.Drawing.Point(8, 6)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(80, 58)
        Me.btDodaj.TabIndex = 3
        Me.btDodaj.Text = "Dodaj (F2)"
        Me.btDodaj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDodaj, "Dodaj nowy towar")
        '
        'btEdycja
        '
        Me.btEdycja.Image = My.Resources.Resources.icon_edytuj
        Me.btEdycja.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btEdycja.Location = New System.Drawing.Point(94, 6)
        Me.btEdycja.Name = "btEdycja"
        Me.btEdycja.Size = New System.Drawing.Size(80, 58)
        Me.btEdycja.TabIndex = 4
        Me.btEdycja.Text = "Edytuj (F4)"
        Me.btEdycja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btEdycja, "Edytuj towar")
        '
        'btUsun
        '
        Me.btUsun.Image = My.Resources.Resources.icon_usun
        Me.btUsun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUsun.Location = New System.Drawing.Point(180, 6)
        Me.btUsun.Name = "btUsun"
        Me.btUsun.Size = New System.Drawing.Size(80, 58)
        Me.btUsun.TabIndex = 4
        Me.btUsun.Text = "Usuń (F8)"
        Me.btUsun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btUsun, "Usuń wybrany towar")
        '
        'btUzyj
        '
        Me.btUzyj.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btUzyj.Image = My.Resources.Resources.icon_uzyj
        Me.btUzyj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUzyj.Location = New System.Drawing.Point(634, 6)
        Me.btUzyj.Name = "btUzyj"
        Me.btUzyj.Size = New System.Drawing.Size(80, 58)
        Me.btUzyj.TabIndex = 6
        Me.btUzyj.Text = "Użyj (F3)"
        Me.btUzyj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btUzyj.Visible = False
        '
        'btWydruki
        '
        Me.btWydruki.Image = My.Resources.Resources.icon_drukuj
        Me.btWydruki.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btWydruki.Location = New System.Drawing.Point(266, 6)
        Me.btWydruki.Name = "btWydruki"
        Me.btWydruki.Size = New System.Drawing.Size(80, 58)
        Me.btWydruki.TabIndex = 7
        Me.btWydruki.Text = "Wydruk (F12)"
        Me.btWydruki.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCennik, Me.MenuItem2, Me.mnuSprzedaz, Me.mnuZyski})
        '
        'mnuCennik
        '
        Me.mnuCennik.Index = 0
        Me.mnuCennik.Text = "Cennik"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuSprzedaz
        '
        Me.mnuSprzedaz.Index = 2
        Me.mnuSprzedaz.Text = "Sprzedaż towarów"
        '
        'mnuZyski
        '
        Me.mnuZyski.Index = 3
        Me.mnuZyski.Text = "Obroty/Zyski"
        '
        'czas
        '
        Me.czas.Interval = 10000
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.icon_raport
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(352, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 58)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Zestwienie "
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'trDrzewoKategorii
        '
        Me.trDrzewoKategorii.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.trDrzewoKategorii.Location = New System.Drawing.Point(4, 96)
        Me.trDrzewoKategorii.Name = "trDrzewoKategorii"
        TreeNode1.Name = ""
        TreeNode1.Text = "Wszystkie towary"
        Me.trDrzewoKategorii.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.trDrzewoKategorii.Size = New System.Drawing.Size(186, 357)
        Me.trDrzewoKategorii.TabIndex = 15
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
        Me.lbSzukaj.Size = New System.Drawing.Size(656, 20)
        Me.lbSzukaj.TabIndex = 23
        '
        'frmListaTowarow_sklep
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(726, 461)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbSzukaj)
        Me.Controls.Add(Me.trDrzewoKategorii)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btWydruki)
        Me.Controls.Add(Me.btUzyj)
        Me.Controls.Add(Me.btEdycja)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.Tabelka)
        Me.Controls.Add(Me.btUsun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(424, 200)
        Me.Name = "frmListaTowarow_sklep"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Lista Towarów"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
