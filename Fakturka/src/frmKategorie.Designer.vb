<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKategorie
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

    Friend WithEvents trDrzewoKategorii As System.Windows.Forms.TreeView
    Friend WithEvents btnReload As System.Windows.Forms.Button
    Friend WithEvents btnExpandAll As System.Windows.Forms.Button
    Friend WithEvents btnCollapseAll As System.Windows.Forms.Button
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKategorie))
		Me.trDrzewoKategorii = New System.Windows.Forms.TreeView
		Me.btnReload = New System.Windows.Forms.Button
		Me.btnExpandAll = New System.Windows.Forms.Button
		Me.btnCollapseAll = New System.Windows.Forms.Button
		Me.btnRename = New System.Windows.Forms.Button
		Me.btnClose = New System.Windows.Forms.Button
		Me.btnSave = New System.Windows.Forms.Button
		Me.btnDelete = New System.Windows.Forms.Button
		Me.btnAdd = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'trDrzewoKategorii
		'
		Me.trDrzewoKategorii.Dock = System.Windows.Forms.DockStyle.Left
		Me.trDrzewoKategorii.Location = New System.Drawing.Point(0, 0)
		Me.trDrzewoKategorii.Name = "trDrzewoKategorii"
		Me.trDrzewoKategorii.Size = New System.Drawing.Size(368, 382)
		Me.trDrzewoKategorii.TabIndex = 22
		'
		'btnReload
		'
		Me.btnReload.Location = New System.Drawing.Point(376, 112)
		Me.btnReload.Name = "btnReload"
		Me.btnReload.Size = New System.Drawing.Size(88, 27)
		Me.btnReload.TabIndex = 29
		Me.btnReload.Text = "Odśwież"
		'
		'btnExpandAll
		'
		Me.btnExpandAll.Location = New System.Drawing.Point(472, 80)
		Me.btnExpandAll.Name = "btnExpandAll"
		Me.btnExpandAll.Size = New System.Drawing.Size(87, 27)
		Me.btnExpandAll.TabIndex = 28
		Me.btnExpandAll.Text = "Rozwiń"
		'
		'btnCollapseAll
		'
		Me.btnCollapseAll.Location = New System.Drawing.Point(376, 80)
		Me.btnCollapseAll.Name = "btnCollapseAll"
		Me.btnCollapseAll.Size = New System.Drawing.Size(88, 27)
		Me.btnCollapseAll.TabIndex = 27
		Me.btnCollapseAll.Text = "Zwiń"
		'
		'btnRename
		'
		Me.btnRename.Location = New System.Drawing.Point(472, 16)
		Me.btnRename.Name = "btnRename"
		Me.btnRename.Size = New System.Drawing.Size(88, 26)
		Me.btnRename.TabIndex = 25
		Me.btnRename.Text = "&Zmień"
		'
		'btnClose
		'
		Me.btnClose.Location = New System.Drawing.Point(472, 144)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(88, 27)
		Me.btnClose.TabIndex = 30
		Me.btnClose.Text = "&Anuluj"
		'
		'btnSave
		'
		Me.btnSave.Location = New System.Drawing.Point(376, 144)
		Me.btnSave.Name = "btnSave"
		Me.btnSave.Size = New System.Drawing.Size(88, 26)
		Me.btnSave.TabIndex = 26
		Me.btnSave.Text = "&Zapisz"
		'
		'btnDelete
		'
		Me.btnDelete.Location = New System.Drawing.Point(376, 48)
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.Size = New System.Drawing.Size(87, 26)
		Me.btnDelete.TabIndex = 24
		Me.btnDelete.Text = "&Usuń"
		'
		'btnAdd
		'
		Me.btnAdd.Location = New System.Drawing.Point(376, 16)
		Me.btnAdd.Name = "btnAdd"
		Me.btnAdd.Size = New System.Drawing.Size(88, 26)
		Me.btnAdd.TabIndex = 23
		Me.btnAdd.Text = "&Dodaj"
		'
		'frmKategorie
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(568, 382)
		Me.Controls.Add(Me.btnReload)
		Me.Controls.Add(Me.btnExpandAll)
		Me.Controls.Add(Me.btnCollapseAll)
		Me.Controls.Add(Me.btnRename)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.btnSave)
		Me.Controls.Add(Me.btnDelete)
		Me.Controls.Add(Me.btnAdd)
		Me.Controls.Add(Me.trDrzewoKategorii)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmKategorie"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "frmKategorie"
		Me.ResumeLayout(False)

	End Sub
End Class
