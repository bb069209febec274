<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListaFinanse
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmenuWplata As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents WpłataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WypłataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btDrukuj As System.Windows.Forms.Button
    Friend WithEvents btEdycja As System.Windows.Forms.Button
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents Tabelka As DataGridLista
    Friend WithEvents btUsun As System.Windows.Forms.Button
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents czas As System.Windows.Forms.Timer
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents cMenuWyplata As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuWyBank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuWyKasa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btDodajWyplata As System.Windows.Forms.Button
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRaportKasowy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbSzukaj As System.Windows.Forms.TextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaFinanse))
        Me.btDrukuj = New System.Windows.Forms.Button
        Me.btEdycja = New System.Windows.Forms.Button
        Me.btDodaj = New System.Windows.Forms.Button
        Me.Tabelka = New DataGridLista
        Me.btUsun = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btDodajWyplata = New System.Windows.Forms.Button
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuRaportKasowy = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.czas = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbSzukaj = New System.Windows.Forms.TextBox
        Me.cmenuWplata = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.WpłataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WypłataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.cMenuWyplata = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuWyBank = New System.Windows.Forms.ToolStripMenuItem
        Me.menuWyKasa = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmenuWplata.SuspendLayout()
        Me.cMenuWyplata.SuspendLayout()
        Me.SuspendLayout()
        '
        'btDrukuj
        '
        Me.btDrukuj.Image = My.Resources.Resources.icon_drukuj
        Me.btDrukuj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDrukuj.Location = New System.Drawing.Point(352, 6)
        Me.btDrukuj.Name = "btDrukuj"
        Me.btDrukuj.Size = New System.Drawing.Size(80, 58)
        Me.btDrukuj.TabIndex = 15
        Me.btDrukuj.Text = "Wydruk (F12)"
        Me.btDrukuj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDrukuj, "Wyduki zestawień")
        '
        'btEdycja
        '
        Me.btEdycja.Image = My.Resources.Resources.icon_edytuj
        Me.btEdycja.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btEdycja.Location = New System.Drawing.Point(180, 6)
        Me.btEdycja.Name = "btEdycja"
        Me.btEdycja.Size = New System.Drawing.Size(80, 58)
        Me.btEdycja.TabIndex = 14
        Me.btEdycja.Text = "Edytuj (F4)"
        Me.btEdycja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btEdycja, "Edyduj dokument")
        '
        'btDodaj
        '
        Me.btDodaj.Image = My.Resources.Resources.icon_dodaj
        Me.btDodaj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDodaj.Location = New System.Drawing.Point(8, 6)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(80, 58)
        Me.btDodaj.TabIndex = 12
        Me.btDodaj.Text = "Wpłata (F2)"
        Me.btDodaj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDodaj, "Dodaj nowy dokument")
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
        Me.Tabelka.Location = New System.Drawing.Point(6, 96)
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 15
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(578, 353)
        Me.Tabelka.TabIndex = 11
        '
        'btUsun
        '
        Me.btUsun.Image = My.Resources.Resources.icon_usun
        Me.btUsun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUsun.Location = New System.Drawing.Point(266, 6)
        Me.btUsun.Name = "btUsun"
        Me.btUsun.Size = New System.Drawing.Size(80, 58)
        Me.btUsun.TabIndex = 13
        Me.btUsun.Text = "Usuń (F8)"
        Me.btUsun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btUsun, "Usuń wybrany dokument")
        '
        'btDodajWyplata
        '
        Me.btDodajWyplata.Image = My.Resources.Resources.icon_dodaj
        Me.btDodajWyplata.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDodajWyplata.Location = New System.Drawing.Point(94, 6)
        Me.btDodajWyplata.Name = "btDodajWyplata"
        Me.btDodajWyplata.Size = New System.Drawing.Size(80, 58)
        Me.btDodajWyplata.TabIndex = 27
        Me.btDodajWyplata.Text = "Wypłata (F3)"
        Me.btDodajWyplata.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDodajWyplata, "Dodaj nowy dokument")
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem7, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.mnuRaportKasowy, Me.MenuItem6, Me.MenuItem8, Me.MenuItem9})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Podgląd dokument"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "Drukuj dokument"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "Drukuj dokument (Orginał/Kopia)"
        Me.MenuItem2.Visible = False
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "Drukuj dokument (Kopia)"
        Me.MenuItem3.Visible = False
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.Text = "Drukuj dokument (Duplikat)"
        Me.MenuItem4.Visible = False
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 5
        Me.MenuItem5.Text = "-"
        '
        'mnuRaportKasowy
        '
        Me.mnuRaportKasowy.Index = 6
        Me.mnuRaportKasowy.Text = "Raport kasowy / bankowy"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 7
        Me.MenuItem6.Text = "Płatności za okres"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 8
        Me.MenuItem8.Text = "Płatności za okres Kasa"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 9
        Me.MenuItem9.Text = "Płatności za okres Bank"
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
        Me.lbSzukaj.Size = New System.Drawing.Size(520, 20)
        Me.lbSzukaj.TabIndex = 23
        '
        'cmenuWplata
        '
        Me.cmenuWplata.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WpłataToolStripMenuItem, Me.WypłataToolStripMenuItem})
        Me.cmenuWplata.Name = "cmenuWplata"
        Me.cmenuWplata.Size = New System.Drawing.Size(101, 48)
        '
        'WpłataToolStripMenuItem
        '
        Me.WpłataToolStripMenuItem.Name = "WpłataToolStripMenuItem"
        Me.WpłataToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.WpłataToolStripMenuItem.Text = "Bank"
        '
        'WypłataToolStripMenuItem
        '
        Me.WypłataToolStripMenuItem.Name = "WypłataToolStripMenuItem"
        Me.WypłataToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.WypłataToolStripMenuItem.Text = "Kasa"
        '
        'cMenuWyplata
        '
        Me.cMenuWyplata.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWyBank, Me.menuWyKasa})
        Me.cMenuWyplata.Name = "cMenuWyplata"
        Me.cMenuWyplata.Size = New System.Drawing.Size(101, 48)
        '
        'mnuWyBank
        '
        Me.mnuWyBank.Name = "mnuWyBank"
        Me.mnuWyBank.Size = New System.Drawing.Size(100, 22)
        Me.mnuWyBank.Text = "Bank"
        '
        'menuWyKasa
        '
        Me.menuWyKasa.Name = "menuWyKasa"
        Me.menuWyKasa.Size = New System.Drawing.Size(100, 22)
        Me.menuWyKasa.Text = "Kasa"
        '
        'frmListaFinanse
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(590, 461)
        Me.Controls.Add(Me.btDodajWyplata)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbSzukaj)
        Me.Controls.Add(Me.btDrukuj)
        Me.Controls.Add(Me.btEdycja)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.Tabelka)
        Me.Controls.Add(Me.btUsun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListaFinanse"
        Me.Text = "Lista dokumentów finansowych"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmenuWplata.ResumeLayout(False)
        Me.cMenuWyplata.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
