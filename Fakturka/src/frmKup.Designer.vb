Partial Class frmKup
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

    Public WithEvents btKup As System.Windows.Forms.Button
    Public WithEvents btZamknij As System.Windows.Forms.Button
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKup))
        Me.btKup = New System.Windows.Forms.Button
        Me.btZamknij = New System.Windows.Forms.Button
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'btKup
        '
        Me.btKup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btKup.Location = New System.Drawing.Point(245, 504)
        Me.btKup.Name = "btKup"
        Me.btKup.Size = New System.Drawing.Size(271, 28)
        Me.btKup.TabIndex = 22
        Me.btKup.Text = "Zamów teraz a otrzymasz 20 % rabatu na wersje Pro"
        '
        'btZamknij
        '
        Me.btZamknij.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btZamknij.Location = New System.Drawing.Point(12, 504)
        Me.btZamknij.Name = "btZamknij"
        Me.btZamknij.Size = New System.Drawing.Size(78, 28)
        Me.btZamknij.TabIndex = 23
        Me.btZamknij.Text = "Zamknij"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBox1.Location = New System.Drawing.Point(8, 8)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(512, 474)
        Me.RichTextBox1.TabIndex = 24
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'frmKup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(528, 544)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.btZamknij)
        Me.Controls.Add(Me.btKup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Kup wersje licencjonowaną"
        Me.ResumeLayout(False)

    End Sub
End Class
