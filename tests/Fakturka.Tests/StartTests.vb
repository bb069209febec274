Imports System.IO

''' <summary>
''' The program's start: frmGlo_Load on a missing fakturka.mdb builds the schema itself, and a
''' second start opens that file and passes the version check.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartBuildsNewDatabaseAndOpensMainWindow()
        Dim plik As String = Path.Combine(Application.StartupPath, "fakturka.mdb")
        If File.Exists(plik) Then File.Delete(plik)

        ' The first start asks for the company's data; a name is the one field it requires.
        Okna.Obsluz(Of Fakturka.frmDane)(Sub(f)
                                             f.txtNazwa.Text = "Firma Testowa"
                                             f.btZapisz.PerformClick()
                                         End Sub)
        Dim glo As New Fakturka.frmGlo()
        glo.Show()
        Application.DoEvents()
        ' The timers are switched on as the last step of frmGlo_Load.
        Assert.True(glo.Timer1.Enabled)
        Assert.True(File.Exists(plik))
        glo.Close()

        Dim baza As New Fakturka.cBaza(plik, "admin", "")
        Assert.True(baza.otworzBaze())
        Assert.Equal(Application.ProductVersion, CStr(baza.Wartosc("nazwa", "wer", "")))
        Assert.True(baza.Rozmiar("typdok") > 0)
        baza.zamknijBaze()

        Dim drugi As New Fakturka.frmGlo()
        drugi.Show()
        Application.DoEvents()
        Assert.True(drugi.Timer1.Enabled)
        drugi.Close()
    End Sub

End Class
