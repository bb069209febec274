Partial Class frmWZyskTowar2
    Inherits cWydruk

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'btDrukuj
        '
        Me.btDrukuj.Location = New System.Drawing.Point(105, 131)
        '
        'btPodglad
        '
        Me.btPodglad.Location = New System.Drawing.Point(12, 131)
        '
        'btAnuluj
        '
        Me.btAnuluj.Location = New System.Drawing.Point(197, 131)
        '
        'frmWZyskTowar2
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(284, 166)
        Me.Name = "frmWZyskTowar2"
        Me.Text = "Zyski towarów za okres"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
