''' <summary>
''' Holds one frmHtmlPrinter form created in the constructor; PrintHtml writes the given HTML text
''' into that form's TextBox1 and then lets pending window messages run.
''' </summary>
Public Class HtmlPrinter
    '--------------------------------------
    ' Declarations
    '--------------------------------------
    Dim frmObj As frmHtmlPrinter

    '--------------------------------------
    ' Default Constructor...
    '--------------------------------------
    Sub New()
        frmObj = New frmHtmlPrinter
    End Sub

    Sub PrintHtml(ByVal sHtml As String, ByVal bPromt As Long)
        frmObj.TextBox1.Text = sHtml
        Application.DoEvents()
    End Sub
End Class
