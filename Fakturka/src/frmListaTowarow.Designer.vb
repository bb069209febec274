<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaTowarow
    Inherits System.Windows.Forms.Form

    'Zwolnienie wszystkich używanych zasobów.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wymagane przez Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents menuWykresObrotowTowaru As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZakupy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStanIlosciowy As System.Windows.Forms.MenuItem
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
    Friend WithEvents mnuZyski As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbSzukaj As System.Windows.Forms.TextBox
    Friend WithEvents mnuZyski2 As System.Windows.Forms.MenuItem
    Friend WithEvents btZestawienie As System.Windows.Forms.Button
    'Wymagane przez Windows Form Designer
    'Możesz to zmodyfikować przy użyciu Windows Form Designer.  Nie należy wprowadzać zmian przy użyciu tej metody, przy użyciu edytora kodu.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaTowarow))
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
        Me.mnuZakupy = New System.Windows.Forms.MenuItem
        Me.mnuZyski = New System.Windows.Forms.MenuItem
        Me.mnuZyski2 = New System.Windows.Forms.MenuItem
        Me.mnuStanIlosciowy = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.menuWykresObrotowTowaru = New System.Windows.Forms.MenuItem
        Me.czas = New System.Windows.Forms.Timer(Me.components)
        Me.btZestawienie = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbSzukaj = New System.Windows.Forms.TextBox
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Tabelka
        '
        Me.Tabelka.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Tabelka.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabelka.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tabelka.CaptionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.CaptionVisible = False
        Me.Tabelka.DataMember = ""
        Me.Tabelka.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Tabelka.Location = New System.Drawing.Point(6, 96)
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.PreferredColumnWidth = 15
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 30
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(648, 357)
        Me.Tabelka.TabIndex = 2
        '
        'btDodaj
        '
        Me.btDodaj.Image = My.Resources.icon_dodaj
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
        Me.btEdycja.Image = My.Resources.icon_edytuj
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
        Me.btUsun.Image = My.Resources.icon_usun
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
        Me.btUzyj.Image = My.Resources.icon_uzyj
        Me.btUzyj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUzyj.Location = New System.Drawing.Point(568, 6)
        Me.btUzyj.Name = "btUzyj"
        Me.btUzyj.Size = New System.Drawing.Size(80, 58)
        Me.btUzyj.TabIndex = 6
        Me.btUzyj.Text = "Użyj (F3)"
        Me.btUzyj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btUzyj.Visible = False
        '
        'btWydruki
        '
        Me.btWydruki.Image = My.Resources.icon_drukuj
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
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCennik, Me.MenuItem2, Me.mnuSprzedaz, Me.mnuZakupy, Me.mnuZyski, Me.mnuZyski2, Me.mnuStanIlosciowy, Me.MenuItem3, Me.menuWykresObrotowTowaru})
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
        Me.mnuSprzedaz.Text = "Zestawienie sprzedaży"
        '
        'mnuZakupy
        '
        Me.mnuZakupy.Enabled = False
        Me.mnuZakupy.Index = 3
        Me.mnuZakupy.Text = "Zestawienie zakupów towarów"
        '
        'mnuZyski
        '
        Me.mnuZyski.Enabled = False
        Me.mnuZyski.Index = 4
        Me.mnuZyski.Text = "Zestawnienie obrotów towarów"
        Me.mnuZyski.Visible = False
        '
        'mnuZyski2
        '
        Me.mnuZyski2.Enabled = False
        Me.mnuZyski2.Index = 5
        Me.mnuZyski2.Text = "Zestawieni zysków towarów"
        '
        'mnuStanIlosciowy
        '
        Me.mnuStanIlosciowy.Enabled = False
        Me.mnuStanIlosciowy.Index = 6
        Me.mnuStanIlosciowy.Text = "Stan ilościowy towarów"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 7
        Me.MenuItem3.Text = "-"
        '
        'menuWykresObrotowTowaru
        '
        Me.menuWykresObrotowTowaru.Enabled = False
        Me.menuWykresObrotowTowaru.Index = 8
        Me.menuWykresObrotowTowaru.Text = "Wykres obrotu towaru"
        '
        'czas
        '
        Me.czas.Interval = 10000
        '
        'btZestawienie
        '
        Me.btZestawienie.Image = My.Resources.icon_raport
        Me.btZestawienie.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btZestawienie.Location = New System.Drawing.Point(352, 6)
        Me.btZestawienie.Name = "btZestawienie"
        Me.btZestawienie.Size = New System.Drawing.Size(80, 58)
        Me.btZestawienie.TabIndex = 14
        Me.btZestawienie.Text = "Zestawienie"
        Me.btZestawienie.TextAlign = System.Drawing.ContentAlignment.BottomCenter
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
        Me.lbSzukaj.Size = New System.Drawing.Size(590, 20)
        Me.lbSzukaj.TabIndex = 23
        '
        'frmListaTowarow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(660, 461)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbSzukaj)
        Me.Controls.Add(Me.btZestawienie)
        Me.Controls.Add(Me.btWydruki)
        Me.Controls.Add(Me.btUzyj)
        Me.Controls.Add(Me.btEdycja)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.Tabelka)
        Me.Controls.Add(Me.btUsun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(424, 200)
        Me.Name = "frmListaTowarow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Lista Towarów"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
