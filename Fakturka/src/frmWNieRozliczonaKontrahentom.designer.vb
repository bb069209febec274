<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWNieRozliczonaKontrahentom
    Inherits Fakturka.cWydruk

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

    Friend WithEvents lblW As System.Windows.Forms.Label
    Friend WithEvents LinkW As System.Windows.Forms.LinkLabel
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblW = New System.Windows.Forms.Label
        Me.LinkW = New System.Windows.Forms.LinkLabel
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'btOkres
        '
        Me.btOkres.Location = New System.Drawing.Point(197, 15)
        Me.btOkres.TabIndex = 52
        '
        'lblW
        '
        Me.lblW.Location = New System.Drawing.Point(14, 20)
        Me.lblW.Name = "lblW"
        Me.lblW.Size = New System.Drawing.Size(50, 22)
        Me.lblW.TabIndex = 53
        Me.lblW.Text = "Według:"
        '
        'LinkW
        '
        Me.LinkW.LinkColor = System.Drawing.Color.Black
        Me.LinkW.Location = New System.Drawing.Point(70, 20)
        Me.LinkW.Name = "LinkW"
        Me.LinkW.Size = New System.Drawing.Size(106, 20)
        Me.LinkW.TabIndex = 54
        Me.LinkW.TabStop = True
        Me.LinkW.Text = "termin płatności"
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.MenuItem12, Me.MenuItem13})
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.Text = "Przeterminowane"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "Terminowe"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 2
        Me.MenuItem13.Text = "Wszystkie"
        '
        'frmWNieRozliczonaKontrahentom
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(284, 176)
        Me.Controls.Add(Me.LinkW)
        Me.Controls.Add(Me.lblW)
        Me.Name = "frmWNieRozliczonaKontrahentom"
        Me.Text = "Sprzedaż nierozliczona kontrahentów"
        Me.Controls.SetChildIndex(Me.btOkres, 0)
        Me.Controls.SetChildIndex(Me.lblW, 0)
        Me.Controls.SetChildIndex(Me.LinkW, 0)
        Me.Controls.SetChildIndex(Me.btAnuluj, 0)
        Me.Controls.SetChildIndex(Me.btPodglad, 0)
        Me.Controls.SetChildIndex(Me.btDrukuj, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtOd, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtDo, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
