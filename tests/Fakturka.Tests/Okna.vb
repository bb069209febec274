''' <summary>
''' Answers a window the program opens modally, the way a user would: a timer on the UI thread
''' waits for the first visible form of type T and hands it to akcja.
''' </summary>
Friend Module Okna

    Friend Function Obsluz(Of T As Form)(ByVal akcja As Action(Of T)) As Timer
        Dim zegar As New Timer With {.Interval = 200}
        AddHandler zegar.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is T AndAlso f.Visible Then
                        zegar.Stop()
                        akcja(DirectCast(f, T))
                        Exit For
                    End If
                Next
            End Sub
        zegar.Start()
        Return zegar
    End Function

End Module
