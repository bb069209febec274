Imports System.IO
Imports System.Net

''' <summary>
''' The update check against the stand-in of the maker's server (stubs/HttpServer), reached as the
''' HTTP proxy the way http_proxy sets it for the program, and the licence forms' refusal of a
''' wrong key.
''' </summary>
Public Class AktualizacjaTests

    ''' <summary>
    ''' Runs the start's check (frmGlo's BackgroundWorker1 DoWork) against the stand-in serving
    ''' the given version and returns what it hands to RunWorkerCompleted: the newer version for
    ''' the notice, or Nothing when it cancels (no notice). Application.ProductVersion reads the
    ''' entry assembly, which here is the test runner; in an AppDomain of its own, with no entry
    ''' assembly, it reads the program's, as in the running program.
    ''' </summary>
    Private Shared Function Sprawdz(ByVal folder As String, ByVal port As Integer, ByVal wersja As String) As String
        File.WriteAllText(Path.Combine(folder, "downloadnew", "new.php"), wersja & vbCrLf)
        Dim domena As AppDomain = AppDomain.CreateDomain("Aktualizacja", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Try
            domena.SetData("port", port)
            domena.DoCallBack(AddressOf SprawdzWDomenie)
            Return CStr(domena.GetData("wynik"))
        Finally
            AppDomain.Unload(domena)
        End Try
    End Function

    Private Shared Sub SprawdzWDomenie()
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", CInt(AppDomain.CurrentDomain.GetData("port")))
        Dim glo As Object = Runtime.Serialization.FormatterServices.GetUninitializedObject(GetType(Fakturka.frmGlo))
        Dim e As New ComponentModel.DoWorkEventArgs(Nothing)
        GetType(Fakturka.frmGlo).GetMethod("BackgroundWorker1_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(glo, New Object() {New ComponentModel.BackgroundWorker(), e})
        AppDomain.CurrentDomain.SetData("wynik", If(e.Cancel, Nothing, CStr(e.Result)))
    End Sub

    <Fact>
    Public Sub NewerVersionOnTheServerShowsTheNoticeAndTheSameShowsNone()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "AktualizacjaTests")
        Directory.CreateDirectory(Path.Combine(folder, "downloadnew"))
        Dim serwer As New HttpServer.Serwer(0, folder)
        serwer.Start()
        ' The program keeps the downloaded version in %TEMP%.
        If Environment.GetEnvironmentVariable("TEMP") Is Nothing Then Environment.SetEnvironmentVariable("TEMP", Path.GetTempPath().TrimEnd("/"c))
        Dim wersja As String = GetType(Fakturka.frmGlo).Assembly.GetName().Version.ToString()
        Try
            Assert.Equal("2.1.0.3", Sprawdz(folder, serwer.Port, "2.1.0.3"))
            Assert.Null(Sprawdz(folder, serwer.Port, wersja))
        Finally
            serwer.Stop()
        End Try

        ' The completed check shows the notice for the newer version.
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        glo.GetType().GetMethod("BackgroundWorker1_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(glo, New Object() {glo.BackgroundWorker1, New ComponentModel.RunWorkerCompletedEventArgs("2.1.0.3", Nothing, False)})
        Assert.True(glo.lblWersja.Visible)
        Assert.Equal("Dostępna jest nowa wersja 2.1.0.3", glo.lblWersja.Text)
        glo.lblWersja.Visible = False
    End Sub

    <Fact>
    Public Sub WrongKeyIsRefusedByActivationAndDeactivation()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Dim lic As String = Path.Combine(Application.StartupPath, "lic.txt")

        Using f As New Fakturka.frmAktywacja(baza, glo)
            f.Show()
            f.txtNazwa.Text = "Firma Testowa"
            f.txtKlucz.Text = "ABCD-EFGH-JKLM-NPRS"
            Dim teksty As List(Of String) = ObslugaTests.Komunikaty(Sub() f.btAktywuj.PerformClick())
            Assert.Contains("Błędny klucz licencyjny. Wpisz poprawny.", teksty)
            Assert.True(f.Visible)
        End Using
        Assert.Equal(0, Fakturka.mDanePodstawowe.Licencja)
        Assert.False(File.Exists(lic))

        Using f As New Fakturka.frmDeAktywacja(baza, glo)
            f.Show()
            f.txtKlucz.Text = "ABCD-EFGH-JKLM-NPRS"
            Dim teksty As List(Of String) = ObslugaTests.Komunikaty(Sub() f.btAktywuj.PerformClick())
            Assert.Contains("Błędny klucz licencyjny. Wpisz poprawny.", teksty)
        End Using
        baza.zamknijBaze()
    End Sub

End Class
