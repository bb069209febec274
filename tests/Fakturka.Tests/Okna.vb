''' <summary>
''' Answers a window the program opens modally, the way a user would: a timer on the UI thread
''' waits for a visible form of type T (the modal one where another of that type is open too, else
''' the one opened last) and hands it to akcja.
''' </summary>
Friend Module Okna

    Friend Function Obsluz(Of T As Form)(ByVal akcja As Action(Of T)) As Timer
        Dim zegar As New Timer With {.Interval = 200}
        AddHandler zegar.Tick,
            Sub()
                Dim znalezione As T = Nothing
                For Each f As Form In Application.OpenForms
                    If TypeOf f Is T AndAlso f.Visible Then
                        If znalezione Is Nothing OrElse Not znalezione.Modal Then znalezione = DirectCast(f, T)
                    End If
                Next
                If znalezione IsNot Nothing Then
                    zegar.Stop()
                    akcja(znalezione)
                End If
            End Sub
        zegar.Start()
        Return zegar
    End Function

    ''' <summary>
    ''' Chooses plik in the file dialog the program opens next, as a user types it. dialog is read
    ''' on each tick, as a program may create its dialog only when it opens it.
    ''' </summary>
    Friend Function WybierzPlik(ByVal dialog As Func(Of FileDialog), ByVal plik As String) As Timer
        Dim zegar As New Timer With {.Interval = 150}
        Dim cechy As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        AddHandler zegar.Tick,
            Sub()
                Dim d As FileDialog = dialog()
                Dim okno As Form = If(d Is Nothing, Nothing, TryCast(GetType(CommonDialog).GetField("form", cechy).GetValue(d), Form))
                If okno IsNot Nothing AndAlso okno.Visible Then
                    zegar.Stop()
                    DirectCast(GetType(FileDialog).GetField("fileNameComboBox", cechy).GetValue(d), ComboBox).Text = plik
                    DirectCast(GetType(FileDialog).GetField("openSaveButton", cechy).GetValue(d), Button).PerformClick()
                End If
            End Sub
        zegar.Start()
        Return zegar
    End Function

    ''' <summary>Answers the toolkit's own modal dialogs (page setup, print) with wynik until stopped.</summary>
    Friend Function Odpowiadaj(ByVal wynik As DialogResult) As Timer
        Dim zegar As New Timer With {.Interval = 300}
        AddHandler zegar.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.Visible AndAlso f.Modal AndAlso f.GetType().Namespace = "System.Windows.Forms" Then
                        f.DialogResult = wynik
                        Exit For
                    End If
                Next
            End Sub
        zegar.Start()
        Return zegar
    End Function

End Module
