''' <summary>
''' The program's start: frmGlo_Load on a missing fakturka.mdb builds the schema itself, and a
''' second start opens that file and passes the version check.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartBuildsNewDatabaseAndOpensMainWindow()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        ' The timers are switched on as the last step of frmGlo_Load.
        Assert.True(glo.Timer1.Enabled)

        Dim baza As Fakturka.cBaza = Wspolne.Baza()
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
