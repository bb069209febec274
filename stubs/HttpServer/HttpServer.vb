' Stand-in for the program maker's web servers (the update, news and shop addresses that
' frmAktualizacja, WatekZip and frmGlo's start checks download from), which can't be had here.
' A plain HTTP server on 127.0.0.1: the program reaches it as its HTTP proxy (http_proxy), so the
' request line carries the full address the code names; the server answers with the file of the
' same path from its folder (pliki beside the exe, or the folder given), the query left aside, or
' 404 when there is none.
' Start: mono HttpServer.exe [port, default 3128] [folder]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class Serwer

    Private ReadOnly mFolder As String
    Private ReadOnly mSluchacz As TcpListener

    Public Sub New(ByVal port As Integer, ByVal folder As String)
        mFolder = Path.GetFullPath(folder)
        mSluchacz = New TcpListener(IPAddress.Loopback, port)
    End Sub

    ''' <summary>The port it listens on (a port of 0 asks the system for a free one).</summary>
    Public ReadOnly Property Port As Integer
        Get
            Return CType(mSluchacz.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>Starts listening and answers each connection on a thread of its own.</summary>
    Public Sub Start()
        mSluchacz.Start()
        Dim w As New Thread(AddressOf Przyjmuj)
        w.IsBackground = True
        w.Start()
    End Sub

    Public Sub [Stop]()
        mSluchacz.Stop()
    End Sub

    Private Sub Przyjmuj()
        Do
            Dim klient As TcpClient
            Try
                klient = mSluchacz.AcceptTcpClient()
            Catch
                Exit Sub
            End Try
            Dim w As New Thread(Sub() Obsluz(klient))
            w.IsBackground = True
            w.Start()
        Loop
    End Sub

    Private Sub Obsluz(ByVal klient As TcpClient)
        Using klient
            Dim s As NetworkStream = klient.GetStream()
            Dim czytnik As New StreamReader(s, Encoding.ASCII)
            Dim wiersz As String = czytnik.ReadLine()
            If wiersz Is Nothing Then Exit Sub
            ' The headers end with an empty line; a GET carries no body.
            Do
                Dim naglowek As String = czytnik.ReadLine()
                If naglowek Is Nothing OrElse naglowek = "" Then Exit Do
            Loop
            Dim czesci() As String = wiersz.Split(" "c)
            Dim plik As String = If(czesci.Length > 1, Sciezka(czesci(1)), Nothing)
            Dim tresc() As Byte
            Dim stan As String
            If plik IsNot Nothing AndAlso File.Exists(plik) Then
                tresc = File.ReadAllBytes(plik)
                stan = "200 OK"
            Else
                tresc = Encoding.ASCII.GetBytes("Not found")
                stan = "404 Not Found"
            End If
            Console.WriteLine(stan.Substring(0, 3) & " " & If(czesci.Length > 1, czesci(1), wiersz))
            Dim odp() As Byte = Encoding.ASCII.GetBytes("HTTP/1.0 " & stan & vbCrLf & _
                "Content-Type: application/octet-stream" & vbCrLf & _
                "Content-Length: " & tresc.Length & vbCrLf & _
                "Connection: close" & vbCrLf & vbCrLf)
            s.Write(odp, 0, odp.Length)
            If czesci(0) <> "HEAD" Then s.Write(tresc, 0, tresc.Length)
            s.Flush()
        End Using
    End Sub

    ''' <summary>
    ''' The file in the folder for the address's path (a full address as a proxy gets it, or a bare
    ''' path); Nothing for a path that leaves the folder.
    ''' </summary>
    Private Function Sciezka(ByVal adres As String) As String
        Dim droga As String = adres
        Dim u As Uri = Nothing
        If Uri.TryCreate(adres, UriKind.Absolute, u) Then droga = u.AbsolutePath
        Dim q As Integer = droga.IndexOf("?"c)
        If q >= 0 Then droga = droga.Substring(0, q)
        droga = Uri.UnescapeDataString(droga).TrimStart("/"c)
        Dim pelna As String = Path.GetFullPath(Path.Combine(mFolder, droga))
        If Not pelna.StartsWith(mFolder & Path.DirectorySeparatorChar) Then Return Nothing
        Return pelna
    End Function

End Class

Module Program

    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 3128)
        Dim folder As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pliki"))
        Dim s As New Serwer(port, folder)
        s.Start()
        Console.WriteLine("Serving " & Path.GetFullPath(folder) & " on 127.0.0.1:" & s.Port)
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
