' Stand-in for the desktop's URL opener (xdg-open), for a machine that has none: Mono's
' Process.Start hands a web address, a mailto: address or a file the program opens to xdg-open,
' and this records each address it is given, one a line with the time, in the file named by
' URL_OPENER_LOG, or else otwarte-adresy.log beside it. Nothing is fetched or answered.
' The script xdg-open beside the exe starts it under Mono; put its folder first on PATH.
Imports System.IO

Module Program

    Function Main(ByVal args() As String) As Integer
        If args.Length = 0 Then
            Console.Error.WriteLine("xdg-open: no address given")
            Return 1
        End If
        Dim dziennik As String = Environment.GetEnvironmentVariable("URL_OPENER_LOG")
        If String.IsNullOrEmpty(dziennik) Then dziennik = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "otwarte-adresy.log")
        For Each adres As String In args
            File.AppendAllText(dziennik, Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & adres & vbLf)
        Next
        Return 0
    End Function

End Module
