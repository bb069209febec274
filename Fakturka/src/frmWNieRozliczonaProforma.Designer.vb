<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWNieRozliczonaProforma
    Inherits Fakturka.cWydruk

    'Form-Protokoll überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblW = New System.Windows.Forms.Label
        Me.LinkW = New System.Windows.Forms.LinkLabel
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'btOkres
        '
        Me.btOkres.Location = New System.Drawing.Point(180, 18)
        '
        'lblW
        '
        Me.lblW.Location = New System.Drawing.Point(14, 20)
        Me.lblW.Name = "lblW"
        Me.lblW.Size = New System.Drawing.Size(50, 22)
        Me.lblW.TabIndex = 45
        Me.lblW.Text = "Według:"
        '
        'LinkW
        '
        Me.LinkW.LinkColor = System.Drawing.Color.Black
        Me.LinkW.Location = New System.Drawing.Point(70, 20)
        Me.LinkW.Name = "LinkW"
        Me.LinkW.Size = New System.Drawing.Size(106, 20)
        Me.LinkW.TabIndex = 46
        Me.LinkW.TabStop = True
        Me.LinkW.Text = "termin płatności"
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem12, Me.MenuItem11, Me.MenuItem13})
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 0
        Me.MenuItem12.Text = "Przeterminowane"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 1
        Me.MenuItem11.Text = "Terminowe"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 2
        Me.MenuItem13.Text = "Wszystkie"
        '
        'frmWNieRozliczonaSprzedaz
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(286, 186)
        Me.Controls.Add(Me.LinkW)
        Me.Controls.Add(Me.lblW)
        Me.Name = "frmWNieRozliczonaSprzedaz"
        Me.Text = "Sprzedaż nierozliczona"
        Me.Controls.SetChildIndex(Me.lblW, 0)
        Me.Controls.SetChildIndex(Me.LinkW, 0)
        Me.Controls.SetChildIndex(Me.btOkres, 0)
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
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents lblW As System.Windows.Forms.Label
    Friend WithEvents LinkW As System.Windows.Forms.LinkLabel
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
End Class
