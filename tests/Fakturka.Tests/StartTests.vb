''' <summary>
''' The program's start: frmGlo_Load on a missing fakturka.mdb builds the schema itself, and a
''' second start opens that file and passes the version check.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartBuildsNewDatabaseAndOpensMainWindow()
        Assert.True(Wspolne.Zaladowane)

        ' The database records the program's own version, which the next start compares.
        Dim baza As Fakturka.cBaza = Wspolne.Baza()
        Assert.Equal(GetType(Fakturka.frmGlo).Assembly.GetName().Version.ToString(), CStr(baza.Wartosc("nazwa", "wer", "")))
        Assert.True(baza.Rozmiar("typdok") > 0)
        baza.zamknijBaze()

        Dim drugi As New Fakturka.frmGlo()
        drugi.Show()
        Assert.True(drugi.Timer1.Enabled)
        drugi.Close()
        Wspolne.Glowne()
    End Sub

End Class
