<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWDObrotyTowarow
#Region "Windows Form Designer generated code "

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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWDObrotyTowarow))
		Me.btOkres = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.btWykonaj = New System.Windows.Forms.Button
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
		Me.Label1 = New System.Windows.Forms.Label
		Me.cbSumowanie = New System.Windows.Forms.ComboBox
		Me.txtOd = New System.Windows.Forms.DateTimePicker
		Me.txtDo = New System.Windows.Forms.DateTimePicker
		Me.SuspendLayout()
		'
		'btOkres
		'
		Me.btOkres.Location = New System.Drawing.Point(105, 12)
		Me.btOkres.Name = "btOkres"
		Me.btOkres.Size = New System.Drawing.Size(75, 23)
		Me.btOkres.TabIndex = 4
		Me.btOkres.Text = "Okres"
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(45, 70)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.Label3.Size = New System.Drawing.Size(54, 23)
		Me.Label3.TabIndex = 2
		Me.Label3.Text = "Do dnia"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(35, 44)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.Label2.Size = New System.Drawing.Size(64, 23)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "Od dnia"
		'
		'btWykonaj
		'
		Me.btWykonaj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btWykonaj.Location = New System.Drawing.Point(12, 127)
		Me.btWykonaj.Name = "btWykonaj"
		Me.btWykonaj.Size = New System.Drawing.Size(75, 23)
		Me.btWykonaj.TabIndex = 7
		Me.btWykonaj.Text = "&Wykonaj"
		'
		'btAnuluj
		'
		Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btAnuluj.Location = New System.Drawing.Point(197, 127)
		Me.btAnuluj.Name = "btAnuluj"
		Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
		Me.btAnuluj.TabIndex = 8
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
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(12, 95)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.Label1.Size = New System.Drawing.Size(87, 23)
		Me.Label1.TabIndex = 5
		Me.Label1.Text = "Sumowanie"
		'
		'cbSumowanie
		'
		Me.cbSumowanie.FormattingEnabled = True
		Me.cbSumowanie.Items.AddRange(New Object() {"dzienne", "miesięczne", "roczne"})
		Me.cbSumowanie.Location = New System.Drawing.Point(105, 93)
		Me.cbSumowanie.Name = "cbSumowanie"
		Me.cbSumowanie.Size = New System.Drawing.Size(167, 21)
		Me.cbSumowanie.TabIndex = 6
		'
		'txtOd
		'
		Me.txtOd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.txtOd.Location = New System.Drawing.Point(105, 41)
		Me.txtOd.Name = "txtOd"
		Me.txtOd.Size = New System.Drawing.Size(75, 20)
		Me.txtOd.TabIndex = 1
		'
		'txtDo
		'
		Me.txtDo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.txtDo.Location = New System.Drawing.Point(105, 67)
		Me.txtDo.Name = "txtDo"
		Me.txtDo.Size = New System.Drawing.Size(75, 20)
		Me.txtDo.TabIndex = 3
		'
		'frmWDObrotyTowarow
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(284, 162)
		Me.Controls.Add(Me.txtDo)
		Me.Controls.Add(Me.txtOd)
		Me.Controls.Add(Me.cbSumowanie)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.btOkres)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.btWykonaj)
		Me.Controls.Add(Me.btAnuluj)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmWDObrotyTowarow"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Wykres obrotów towaru"
		Me.ResumeLayout(False)

	End Sub
	Protected WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cbSumowanie As System.Windows.Forms.ComboBox
	Friend WithEvents txtOd As System.Windows.Forms.DateTimePicker
	Friend WithEvents txtDo As System.Windows.Forms.DateTimePicker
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
	Protected WithEvents btOkres As System.Windows.Forms.Button
	Protected WithEvents btWykonaj As System.Windows.Forms.Button
	Protected WithEvents btAnuluj As System.Windows.Forms.Button
	Protected WithEvents Label3 As System.Windows.Forms.Label
	Protected WithEvents Label2 As System.Windows.Forms.Label
#End Region
End Class
