''' <summary>
''' Doubles every apostrophe in the input so the text can sit inside a single-quoted SQL literal,
''' and copies all other characters unchanged.
''' </summary>
Public Class CSQLFunctions
    Public Function EscapeSpecialChars(ByVal sInput As String) As String

        Dim nCurrentChar As Char
        Dim sApostrophe As Char = "'"
        Dim nLoop As Integer
        Dim sBuild As String = ""

        Try
            For nLoop = 0 To sInput.Length - 1
                ' Reads one character at a time, so "O'Neil" becomes "O''Neil". On an exception a
                ' message box is shown and the text built so far is returned.
                nCurrentChar = CType(sInput.Substring(nLoop, 1), Char)
                Select Case nCurrentChar
                    Case sApostrophe
                        sBuild &= sApostrophe & sApostrophe
                    Case Else
                        sBuild &= nCurrentChar
                End Select
            Next
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical)
        End Try

        Return sBuild
    End Function
End Class
