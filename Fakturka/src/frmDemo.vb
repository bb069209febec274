''' <summary>
''' Each button records the client (0) or server (1) choice in the shared Demo2 flag and closes the
''' form.
''' </summary>
Public Class frmDemo

    Private Sub btKlient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btKlient.Click
        Demo2 = 0
        Me.Close()
    End Sub

    Private Sub btSerwer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSerwer.Click
        Demo2 = 1
        Me.Close()
    End Sub
End Class
