Partial Class frmKorekta
    Inherits frmDokument

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Protected WithEvents lblZmiana As System.Windows.Forms.Label
    Protected WithEvents txtZmiana As System.Windows.Forms.TextBox

    ''NOTE: The following procedure is required by the Windows Form Designer
    ''It can be modified using the Windows Form Designer.  
    ''Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblZmiana = New System.Windows.Forms.Label
        Me.txtZmiana = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblZmiana
        '
        Me.lblZmiana.Location = New System.Drawing.Point(382, 82)
        Me.lblZmiana.Name = "lblZmiana"
        Me.lblZmiana.Size = New System.Drawing.Size(104, 23)
        Me.lblZmiana.TabIndex = 16
        Me.lblZmiana.Text = "Przyczyna:"
        Me.lblZmiana.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtZmiana
        '
        Me.txtZmiana.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZmiana.Location = New System.Drawing.Point(490, 84)
        Me.txtZmiana.Name = "txtZmiana"
        Me.txtZmiana.Size = New System.Drawing.Size(336, 20)
        Me.txtZmiana.TabIndex = 16
        Me.txtZmiana.Text = ""
        '
        'frmKorekta
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtZmiana, Me.lblZmiana})
        Me.ResumeLayout(False)
        Call poPrzepisaniu()
    End Sub

End Class
