Partial Public Class frmAddNode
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

    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tbNewItem As System.Windows.Forms.TextBox
    Friend WithEvents lblNewItem As System.Windows.Forms.Label
    Friend WithEvents lblAddToNode As System.Windows.Forms.Label
    Friend WithEvents lblSelectedNode As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddNode))
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tbNewItem = New System.Windows.Forms.TextBox
        Me.lblNewItem = New System.Windows.Forms.Label
        Me.lblAddToNode = New System.Windows.Forms.Label
        Me.lblSelectedNode = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(340, 72)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(66, 26)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "&Zapisz"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(340, 106)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(66, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "&Anuluj"
        '
        'tbNewItem
        '
        Me.tbNewItem.Location = New System.Drawing.Point(7, 106)
        Me.tbNewItem.Name = "tbNewItem"
        Me.tbNewItem.Size = New System.Drawing.Size(322, 27)
        Me.tbNewItem.TabIndex = 4
        '
        'lblNewItem
        '
        Me.lblNewItem.Location = New System.Drawing.Point(7, 76)
        Me.lblNewItem.Name = "lblNewItem"
        Me.lblNewItem.Size = New System.Drawing.Size(322, 22)
        Me.lblNewItem.TabIndex = 2
        Me.lblNewItem.Text = "Nowa kategoria:"
        '
        'lblAddToNode
        '
        Me.lblAddToNode.Location = New System.Drawing.Point(7, 8)
        Me.lblAddToNode.Name = "lblAddToNode"
        Me.lblAddToNode.Size = New System.Drawing.Size(322, 22)
        Me.lblAddToNode.TabIndex = 0
        Me.lblAddToNode.Text = "Dodaj kategorie do:"
        '
        'lblSelectedNode
        '
        Me.lblSelectedNode.Location = New System.Drawing.Point(7, 38)
        Me.lblSelectedNode.Name = "lblSelectedNode"
        Me.lblSelectedNode.Size = New System.Drawing.Size(399, 26)
        Me.lblSelectedNode.TabIndex = 1
        '
        'frmAddNode
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(412, 141)
        Me.Controls.Add(Me.lblSelectedNode)
        Me.Controls.Add(Me.lblAddToNode)
        Me.Controls.Add(Me.lblNewItem)
        Me.Controls.Add(Me.tbNewItem)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddNode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dodawaj kategorie"
        Me.ResumeLayout(False)

    End Sub

End Class
