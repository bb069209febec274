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

    ''' <summary>Compacting a database file named in capitals (.MDB) keeps the file and its data.</summary>
    <Fact>
    Public Sub KompaktBazyZNazwaWielkimiLiteramiZostawiaJa()
        Wspolne.Glowne()
        Dim plik As String = IO.Path.Combine(Application.StartupPath, "KOPIA.MDB")
        IO.File.Copy(Wspolne.PlikBazy, plik, True)
        Dim baza As New Fakturka.cBaza(plik, "admin", "")
        baza.otworzBaze()
        baza.Kompakt()
        Assert.True(IO.File.Exists(plik))
        Assert.True(baza.Rozmiar("typdok") > 0)
        baza.zamknijBaze()
    End Sub

End Class
