Imports System.Security.Cryptography

''' <summary>
''' Update dialog that shows the installed version and the server's version, runs the download on a
''' worker thread and can launch the downloaded installer.
''' </summary>
Public Class frmAktualizacja
    Inherits System.Windows.Forms.Form
    Private oWatekZip As WatekZip
    Private oThreadStart As System.Threading.ThreadStart
    Friend Glo As Object
    Dim mBaza As cBaza
    Private oThread As System.Threading.Thread

    ''' <summary>
    ''' Wczytaj runs here synchronously, so the version check and server requests finish before the
    ''' form is shown; btStart is wired with AddHandler because it has no Handles clause.
    ''' </summary>
    Sub New(ByVal obj As Object, ByVal b As cBaza)
        MyBase.New()
        Glo = obj
        mBaza = b
        InitializeComponent()
        Wczytaj()
        AddHandler btStart.Click, AddressOf btStart_Click
    End Sub


    Private Sub btWyscie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWyscie.Click
        Dim Temp As String = Environment.GetEnvironmentVariable("TEMP") + "/"
        ' The installer runs only when it exists in TEMP and Label9 holds "1"; Glo is closed first
        ' through a late-bound call, and Shell waits up to 10000 ms for setup to exit before this
        ' form closes.
        If Dir(Temp & "MegaFakturka_setup.exe") <> "" And Label9.Text = "1" Then
            Glo.close()
            Shell(Temp & "MegaFakturka_setup.exe", AppWinStyle.NormalFocus, True, 10000)
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs WatekZip.Wczytaj (download, backup of the old version) on its own thread, so the form
    ''' stays responsive and the Zatrzymaj button can stop it. WatekZip re-enables the buttons
    ''' itself when it finishes.
    ''' </summary>
    Private Sub btStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        oWatekZip = New WatekZip
        oWatekZip.Obj = Me
        oThreadStart = New System.Threading.ThreadStart(AddressOf oWatekZip.Wczytaj)
        oThread = New System.Threading.Thread(oThreadStart)
        btZatrzymaj.Visible = True
        oThread.Start()
    End Sub
    Private Sub btZatrzymaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZatrzymaj.Click
        Try
            ' If Abort or any later step throws, for example when btZatrzymaj is clicked before
            ' any thread exists, the empty Catch leaves the buttons as they were.
            oThread.Abort()
            oThread = Nothing
            oThreadStart = Nothing
            oWatekZip = Nothing
            btZatrzymaj.Visible = False
            btWyscie.Enabled = True
            btStart.Enabled = True
        Catch
        End Try
    End Sub
    Public Sub Wczytaj()
        Dim sciezka As String
        Dim Temp As String = Environment.GetEnvironmentVariable("TEMP") + "/"
        Try
            Dim client As New Net.WebClient()

            sciezka = "http://www.update-host.example/downloadnew/"
            If Licencja = 0 Then
                ' new.txt is deleted before the download so an older copy is never read as the new
                ' version.
                If Dir(Temp & "new.txt") <> "" Then Kill(Temp & "new.txt")
                client.DownloadFile(sciezka & Trim("new.php"), Temp & "new.txt")
                Try
                    ' The image is fetched only when Licencja = 0, and a failure to fetch it is
                    ' ignored.
                    client.DownloadFile(sciezka & "megakomp2.jpg", Temp & "megakomp2.jpg2")
                Catch ex As Exception

                End Try
            Else
                If Dir(Temp & "new.txt") <> "" Then Kill(Temp & "new.txt")
                client.DownloadFile(sciezka & Trim("new.php"), Temp & "new.txt")
            End If
            Dim Firma As New cFirma(mBaza)
            Firma.Odswierz()
            ' The query string carries the company Nip and the license, network, shop and product
            ' version values; any failure in this block is swallowed so the version read below
            ' still runs.
            Dim data() As Byte = client.DownloadData(sciezka & "fakt.php?l=" & Firma.Nip & "-" & LicFirma & " - " & licKlucz & ";;" & Licencja & "," & Sieciowa & ",0," & Sklep & ";;" & Application.ProductVersion)
        Catch ex As Exception

        End Try
        Dim Stary As String = Application.ProductVersion
        Dim Nowy As String = ""
        Dim Temp1 As String = ""
        Try
            Dim Polaczenie As String = Environment.GetEnvironmentVariable("TEMP") + "/new.txt"
            FileOpen(1, Polaczenie, OpenMode.Input)
            ' If new.txt is missing, Input fails, Nowy stays empty and Label8 ends up blank;
            ' Finally still closes file number 1.
            Input(1, Nowy)
        Catch ex As Exception

        Finally
            FileClose(1)
        End Try
        If Dir(Temp & "new.txt") <> "" Then Kill(Temp & "new.txt")
        Nowy = Trim(Nowy)
        Label6.Text = Stary
        Label8.Text = Nowy
    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("xdg-open", "http://www.update-host.example/download,37.html")
    End Sub

    Private Sub frmAktualizacja_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
