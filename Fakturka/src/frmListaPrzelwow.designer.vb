Partial Class frmListaPrzelwow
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

    Friend WithEvents btWydruki As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btEdycja As System.Windows.Forms.Button
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents btUsun As System.Windows.Forms.Button
    Friend WithEvents Tabelka As DataGridLista
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaPrzelwow))
        Me.btWydruki = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btEdycja = New System.Windows.Forms.Button
        Me.btDodaj = New System.Windows.Forms.Button
        Me.btUsun = New System.Windows.Forms.Button
        Me.Tabelka = New DataGridLista
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btWydruki
        '
        Me.btWydruki.Image = My.Resources.Resources.icon_drukuj
        Me.btWydruki.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btWydruki.Location = New System.Drawing.Point(266, 6)
        Me.btWydruki.Name = "btWydruki"
        Me.btWydruki.Size = New System.Drawing.Size(80, 58)
        Me.btWydruki.TabIndex = 12
        Me.btWydruki.Text = "Wydruk (F12)"
        Me.btWydruki.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'btEdycja
        '
        Me.btEdycja.Image = My.Resources.Resources.icon_edytuj
        Me.btEdycja.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btEdycja.Location = New System.Drawing.Point(94, 6)
        Me.btEdycja.Name = "btEdycja"
        Me.btEdycja.Size = New System.Drawing.Size(80, 58)
        Me.btEdycja.TabIndex = 10
        Me.btEdycja.Text = "Edytuj (F4)"
        Me.btEdycja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btEdycja, "Edytuj przelew")
        '
        'btDodaj
        '
        Me.btDodaj.Image = My.Resources.Resources.icon_dodaj
        Me.btDodaj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDodaj.Location = New System.Drawing.Point(8, 6)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(80, 58)
        Me.btDodaj.TabIndex = 9
        Me.btDodaj.Text = "Dodaj (F2)"
        Me.btDodaj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDodaj, "Dodaj nowy przelew")
        '
        'btUsun
        '
        Me.btUsun.Image = My.Resources.Resources.icon_usun
        Me.btUsun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUsun.Location = New System.Drawing.Point(180, 6)
        Me.btUsun.Name = "btUsun"
        Me.btUsun.Size = New System.Drawing.Size(80, 58)
        Me.btUsun.TabIndex = 11
        Me.btUsun.Text = "Usuń (F8)"
        Me.btUsun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btUsun, "Usuń wybrany przelew")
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
        Me.Tabelka.Location = New System.Drawing.Point(6, 70)
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.PreferredColumnWidth = 30
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 30
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(692, 387)
        Me.Tabelka.TabIndex = 8
        '
        'frmListaPrzelwow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(704, 461)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.btUsun)
        Me.Controls.Add(Me.Tabelka)
        Me.Controls.Add(Me.btWydruki)
        Me.Controls.Add(Me.btEdycja)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListaPrzelwow"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Przelwy / wplaty"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
