''' <summary>
''' Shows the conowego resource text in the rich control on load and closes on Button1.
''' </summary>
Public Class frmNowosci

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmNowosci_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rich.Text = My.Resources.conowego.ToString()
    End Sub

    Function GetResource(ByVal filename As String) As System.IO.Stream
        Dim asm As Reflection.Assembly = Me.GetType.Assembly
        ' Embedded resource names are prefixed with the assembly name, so data.txt is matched as
        ' AsmName.data.txt; with no exact match the function returns Nothing.
        filename = asm.GetName.Name & "." & filename
        Dim resource As String
        For Each resource In asm.GetManifestResourceNames
            If resource = filename Then Return asm.GetManifestResourceStream(resource)
        Next
    End Function

End Class
