''' <summary>
''' Splash window shown while the program starts: the program's name and version on a plain,
''' borderless form.
''' </summary>
Public Class frmFlash
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblNazwa As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Me.lblNazwa = New System.Windows.Forms.Label
        Me.lblNazwa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNazwa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNazwa.Text = System.Windows.Forms.Application.ProductName & " " & System.Windows.Forms.Application.ProductVersion
        Me.Controls.Add(Me.lblNazwa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.Size = New System.Drawing.Size(320, 120)
        Me.Name = "frmFlash"
    End Sub
End Class
