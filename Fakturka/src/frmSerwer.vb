''' <summary>
''' Records the user's choice by setting Serwer to 0 via btKlient or 1 via btSerwer, then closes the
''' form.
''' </summary>
Public Class frmSerwer

    Private Sub btKlient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btKlient.Click
        Serwer = 0
        Me.Close()
    End Sub

    Private Sub btSerwer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSerwer.Click
        Serwer = 1
        Me.Close()
    End Sub

End Class
