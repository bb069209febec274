Partial Class frmListaKontrahentSprzedaz
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    Friend WithEvents btWydruki As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuCennik As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSprzedaz As System.Windows.Forms.MenuItem
    Friend WithEvents btWyjscie As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaKontrahentSprzedaz))
        Me.Tabelka = New DataGridLista()
        Me.btWydruki = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu()
        Me.mnuCennik = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuSprzedaz = New System.Windows.Forms.MenuItem()
        Me.btWyjscie = New System.Windows.Forms.Button()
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
        Me.Tabelka.Location = New System.Drawing.Point(6, 54)
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.PreferredColumnWidth = 15
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 30
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(646, 212)
        Me.Tabelka.TabIndex = 2
        '
        'btWydruki
        '
        Me.btWydruki.Location = New System.Drawing.Point(98, 6)
        Me.btWydruki.Name = "btWydruki"
        Me.btWydruki.Size = New System.Drawing.Size(75, 42)
        Me.btWydruki.TabIndex = 7
        Me.btWydruki.Text = "Wydruki"
        Me.btWydruki.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCennik, Me.MenuItem2, Me.mnuSprzedaz})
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
        'btWyjscie
        '
        Me.btWyjscie.Location = New System.Drawing.Point(8, 6)
        Me.btWyjscie.Name = "btWyjscie"
        Me.btWyjscie.Size = New System.Drawing.Size(80, 42)
        Me.btWyjscie.TabIndex = 8
        Me.btWyjscie.Text = "Wyjście"
        '
        'frmListaKontrahentSprzedaz
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(660, 274)
        Me.Controls.Add(Me.btWyjscie)
        Me.Controls.Add(Me.btWydruki)
        Me.Controls.Add(Me.Tabelka)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(424, 200)
        Me.Name = "frmListaKontrahentSprzedaz"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Zestawienie sprzedaży towarów dla wybranego kontrahenta"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
