<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWPlatnosci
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'btDrukuj
        '
        Me.btDrukuj.Location = New System.Drawing.Point(105, 147)
        '
        'btPodglad
        '
        Me.btPodglad.Location = New System.Drawing.Point(12, 147)
        '
        'btAnuluj
        '
        Me.btAnuluj.Location = New System.Drawing.Point(199, 147)
        '
        'frmWPlatnosci
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(286, 182)
        Me.Name = "frmWPlatnosci"
        Me.Text = "Płatności za okres"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
