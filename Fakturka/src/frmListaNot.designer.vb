Partial Class frmListaNot
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents btDrukuj As System.Windows.Forms.Button
    Friend WithEvents btEdycja As System.Windows.Forms.Button
    Friend WithEvents btDodaj As System.Windows.Forms.Button
    Friend WithEvents Tabelka As DataGridLista
    Friend WithEvents btUsun As System.Windows.Forms.Button
    Friend WithEvents czas As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbSzukaj As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaNot))
        Me.btDrukuj = New System.Windows.Forms.Button
        Me.btEdycja = New System.Windows.Forms.Button
        Me.btDodaj = New System.Windows.Forms.Button
        Me.Tabelka = New DataGridLista
        Me.btUsun = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.czas = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbSzukaj = New System.Windows.Forms.TextBox
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btDrukuj
        '
        Me.btDrukuj.Image = Global.Fakturka.My.Resources.Resources.icon_drukuj
        Me.btDrukuj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDrukuj.Location = New System.Drawing.Point(266, 6)
        Me.btDrukuj.Name = "btDrukuj"
        Me.btDrukuj.Size = New System.Drawing.Size(80, 58)
        Me.btDrukuj.TabIndex = 15
        Me.btDrukuj.Text = "Wydruk (F12)"
        Me.btDrukuj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDrukuj, "Wyduki zestawień")
        '
        'btEdycja
        '
        Me.btEdycja.Image = Global.Fakturka.My.Resources.Resources.icon_edytuj
        Me.btEdycja.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btEdycja.Location = New System.Drawing.Point(94, 6)
        Me.btEdycja.Name = "btEdycja"
        Me.btEdycja.Size = New System.Drawing.Size(80, 58)
        Me.btEdycja.TabIndex = 14
        Me.btEdycja.Text = "Edytuj (F4)"
        Me.btEdycja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btEdycja, "Edyduj dokument")
        '
        'btDodaj
        '
        Me.btDodaj.Image = Global.Fakturka.My.Resources.Resources.icon_dodaj
        Me.btDodaj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDodaj.Location = New System.Drawing.Point(8, 6)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(80, 58)
        Me.btDodaj.TabIndex = 12
        Me.btDodaj.Text = "Dodaj (F2)"
        Me.btDodaj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDodaj, "Dodaj nowy dokument")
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
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 15
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(578, 359)
        Me.Tabelka.TabIndex = 11
        '
        'btUsun
        '
        Me.btUsun.Image = Global.Fakturka.My.Resources.Resources.icon_usun
        Me.btUsun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUsun.Location = New System.Drawing.Point(180, 6)
        Me.btUsun.Name = "btUsun"
        Me.btUsun.Size = New System.Drawing.Size(80, 58)
        Me.btUsun.TabIndex = 13
        Me.btUsun.Text = "Usuń (F8)"
        Me.btUsun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btUsun, "Usuń wybrany dokument")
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
        'frmListaNot
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(590, 461)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbSzukaj)
        Me.Controls.Add(Me.btDrukuj)
        Me.Controls.Add(Me.btEdycja)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.Tabelka)
        Me.Controls.Add(Me.btUsun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListaNot"
        Me.Text = "Lista Not korygujących"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
