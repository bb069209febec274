Partial Class frmListaDokHand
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaDokHand))
        Me.Tabelka = New DataGridLista()
        Me.btDodaj = New System.Windows.Forms.Button()
        Me.btEdycja = New System.Windows.Forms.Button()
        Me.btUsun = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.czas = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbSzukaj = New System.Windows.Forms.TextBox()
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
        Me.Tabelka.Location = New System.Drawing.Point(6, 96)
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.PreferredColumnWidth = 15
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 30
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(646, 357)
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
        Me.btDodaj.Visible = False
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
        Me.ToolTip1.ShowAlways = True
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
        Me.lbSzukaj.Location = New System.Drawing.Point(58, 70)
        Me.lbSzukaj.Name = "lbSzukaj"
        Me.lbSzukaj.Size = New System.Drawing.Size(590, 20)
        Me.lbSzukaj.TabIndex = 23
        '
        'frmListaDokHand
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(660, 461)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbSzukaj)
        Me.Controls.Add(Me.btEdycja)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.Tabelka)
        Me.Controls.Add(Me.btUsun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(424, 200)
        Me.Name = "frmListaDokHand"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Lista prowizji handlowców"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Tabelka As DataGridLista
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents btEdycja As System.Windows.Forms.Button
    Friend WithEvents btUsun As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents czas As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbSzukaj As System.Windows.Forms.TextBox
End Class
