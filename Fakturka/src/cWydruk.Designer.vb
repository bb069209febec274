Partial Class cWydruk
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(cWydruk))
        Me.btOkres = New System.Windows.Forms.Button
        Me.txtDo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtOd = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btDrukuj = New System.Windows.Forms.Button
        Me.btPodglad = New System.Windows.Forms.Button
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'btOkres
        '
        Me.btOkres.Location = New System.Drawing.Point(105, 12)
        Me.btOkres.Name = "btOkres"
        Me.btOkres.Size = New System.Drawing.Size(75, 23)
        Me.btOkres.TabIndex = 3
        Me.btOkres.Text = "Okres"
        '
        'txtDo
        '
        Me.txtDo.Location = New System.Drawing.Point(105, 80)
        Me.txtDo.Name = "txtDo"
        Me.txtDo.Size = New System.Drawing.Size(75, 20)
        Me.txtDo.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(45, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label3.Size = New System.Drawing.Size(54, 23)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Do dnia"
        '
        'txtOd
        '
        Me.txtOd.Location = New System.Drawing.Point(105, 54)
        Me.txtOd.Name = "txtOd"
        Me.txtOd.Size = New System.Drawing.Size(75, 20)
        Me.txtOd.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(35, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label2.Size = New System.Drawing.Size(64, 23)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Od dnia"
        '
        'btDrukuj
        '
        Me.btDrukuj.Location = New System.Drawing.Point(105, 141)
        Me.btDrukuj.Name = "btDrukuj"
        Me.btDrukuj.Size = New System.Drawing.Size(75, 23)
        Me.btDrukuj.TabIndex = 0
        Me.btDrukuj.Text = "&Drukuj"
        '
        'btPodglad
        '
        Me.btPodglad.AccessibleDescription = ""
        Me.btPodglad.AccessibleName = ""
        Me.btPodglad.Location = New System.Drawing.Point(12, 141)
        Me.btPodglad.Name = "btPodglad"
        Me.btPodglad.Size = New System.Drawing.Size(75, 23)
        Me.btPodglad.TabIndex = 1
        Me.btPodglad.Tag = ""
        Me.btPodglad.Text = "&Podgląd"
        '
        'btAnuluj
        '
        Me.btAnuluj.Location = New System.Drawing.Point(197, 141)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 2
        Me.btAnuluj.Text = "&Anuluj"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem8, Me.MenuItem9, Me.MenuItem10})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Wszystkie daty"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Dzień dzisiejszy"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "Dzień wczorajszy"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "Poprzedni miesiąc"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "Bieżący miesiąc"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 5
        Me.MenuItem6.Text = "Bieżący kwartał"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 6
        Me.MenuItem7.Text = "Bieżący rok"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "Ostatnie 30 dni"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 8
        Me.MenuItem9.Text = "Ostanie 60 dni"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Text = "Ostanie 90 dni"
        '
        'cWydruk
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(284, 176)
        Me.Controls.Add(Me.btOkres)
        Me.Controls.Add(Me.txtDo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtOd)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btDrukuj)
        Me.Controls.Add(Me.btPodglad)
        Me.Controls.Add(Me.btAnuluj)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "cWydruk"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents btOkres As System.Windows.Forms.Button
    Protected WithEvents btDrukuj As System.Windows.Forms.Button
    Protected WithEvents btPodglad As System.Windows.Forms.Button
    Protected WithEvents btAnuluj As System.Windows.Forms.Button
    Protected WithEvents txtDo As System.Windows.Forms.TextBox
    Protected WithEvents Label3 As System.Windows.Forms.Label
    Protected WithEvents txtOd As System.Windows.Forms.TextBox
    Protected WithEvents Label2 As System.Windows.Forms.Label
End Class
