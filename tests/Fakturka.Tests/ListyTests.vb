Imports System.Linq

''' <summary>
''' The document lists as the main window opens them: each shows the documents saved in it, its
''' filters narrow them, and its buttons and menus work on the selected document.
''' </summary>
Public Class ListyTests

    ''' <summary>Saves a document of the type with skrot through the program's cDok and returns its id.</summary>
    Private Shared Function NowyDok(ByVal skrot As String, ByVal nazwa As String, ByVal kontrahent As String, ByVal wyst As Date, Optional ByVal idk As Long = 0) As Long
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim typ As New Fakturka.cTypDok(b)
        typ.Skrot = skrot
        typ.CzyJest()
        Dim d As New Fakturka.cDok(b)
        d.Typ = typ.Id
        d.Nazwa = nazwa
        d.NazwaK = kontrahent
        d.IdK = idk
        d.Wyst = wyst
        d.Sprz = wyst
        d.Termin = wyst
        d.Brutto = 123
        d.Nowy()
        Dim rs As New ADODB.Recordset
        rs.Open("select max(id) from dok", b.podajBaze())
        Dim id As Long = CLng(rs.Fields(0).Value)
        rs.Close()
        b.zamknijBaze()
        Return id
    End Function

    Private Shared Function Okno(Of T As Form)() As T
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>The ids the grid shows now, read through its current view.</summary>
    Private Shared Function Widoczne(ByVal tabelka As DataGrid) As List(Of Long)
        Dim cm As CurrencyManager = CType(tabelka.BindingContext(tabelka.DataSource, tabelka.DataMember), CurrencyManager)
        Dim ids As New List(Of Long)
        For i As Integer = 0 To cm.Count - 1
            ids.Add(CLng(tabelka(i, 0)))
        Next
        Return ids
    End Function

    Private Shared Sub Wybierz(ByVal tabelka As DataGrid, ByVal id As Long)
        Dim ids As List(Of Long) = Widoczne(tabelka)
        tabelka.CurrentRowIndex = ids.IndexOf(id)
    End Sub

    ''' <summary>Answers the next message box the program shows (Mono's MessageBoxForm) with OK.</summary>
    Private Shared Sub ZamknijKomunikat()
        Dim zegar As New Timer With {.Interval = 200}
        AddHandler zegar.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                        zegar.Stop()
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        zegar.Start()
    End Sub

    <Fact>
    Public Sub ListaDokumentowPokazujeIFiltruje()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim fv As Long = NowyDok("FV", "FV 1/L/2026", "Alfa Sp", Now.Date)
        Dim pro As Long = NowyDok("FPV", "PRO 1/L/2026", "Beta Sp", Now.Date.AddDays(-1))
        glo.mnuListaDok.PerformClick()
        Dim f As Fakturka.frmListaDok = Okno(Of Fakturka.frmListaDok)()
        Dim ids As List(Of Long) = Widoczne(f.Tabelka)
        Assert.Contains(fv, ids)
        Assert.Contains(pro, ids)

        f.trDrzewoKategorii.SelectedNode = f.trDrzewoKategorii.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Proformy")
        ids = Widoczne(f.Tabelka)
        Assert.Contains(pro, ids)
        Assert.DoesNotContain(fv, ids)

        Dim okresy As TreeNode = f.trDrzewoKategorii.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Okresy")
        f.trDrzewoKategorii.SelectedNode = okresy.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Dzisiaj")
        ids = Widoczne(f.Tabelka)
        Assert.Contains(fv, ids)
        Assert.DoesNotContain(pro, ids)
    End Sub

    <Fact>
    Public Sub ListyOtwierajaSieZOknaGlownego()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim fz As Long = NowyDok("FZ", "FZ 1/L/2026", "Dostawca Sp", Now.Date)
        Dim gw As Long = NowyDok("GW", "GW 1/L/2026", "Klient Gw", Now.Date)
        Dim zam As Long = NowyDok("ZAM", "ZAM 1/L/2026", "Klient Zam", Now.Date)
        glo.mnuListaZakupów.PerformClick()
        Assert.Contains(fz, Widoczne(Okno(Of Fakturka.frmListaDokZak)().Tabelka))
        glo.menuGw.PerformClick()
        Assert.Contains(gw, Widoczne(Okno(Of Fakturka.frmListaDokGw)().Tabelka))
        glo.mnuListaZamowien.PerformClick()
        Assert.Contains(zam, Widoczne(Okno(Of Fakturka.frmListaZamowien)().Tabelka))
    End Sub

    ''' <summary>A customer with an e-mail address, saved through the program's cKontrahent.</summary>
    Private Shared Function NowyKlient(ByVal nazwa As String, ByVal email As String) As Long
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim k As New Fakturka.cKontrahent(b)
        k.Nazwa = nazwa
        k.Email = email
        k.Nowy()
        Dim rs As New ADODB.Recordset
        rs.Open("select max(id) from klienci", b.podajBaze())
        Dim id As Long = CLng(rs.Fields(0).Value)
        rs.Close()
        b.zamknijBaze()
        Return id
    End Function

    ''' <summary>
    ''' The guarantee and purchase lists send the selected document as HTML through
    ''' System.Web.Mail to the server names they fix, which the machine's hosts file points here.
    ''' </summary>
    <Fact>
    Public Sub WyslanyEmailDocieraZDokumentem()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Okna.Obsluz(Of Fakturka.frmDane)(Sub(f)
                                             f.txtEmail.Text = "biuro@firma.example"
                                             f.btZapisz.PerformClick()
                                         End Sub)
        glo.mnuDane.PerformClick()
        Dim bezAdresu As Long = NowyDok("GW", "GW 7/L/2026", "Bez adresu", Now.Date)
        Dim klient As Long = NowyKlient("Gamma Sp", "gamma@klient.example")
        Dim gw As Long = NowyDok("GW", "GW 8/L/2026", "Gamma Sp", Now.Date, klient)
        Dim fz As Long = NowyDok("FZ", "FZ 8/L/2026", "Gamma Sp", Now.Date, klient)
        Using serwer As netDumbster.smtp.SimpleSmtpServer = netDumbster.smtp.SimpleSmtpServer.Start(25)
            glo.menuGw.PerformClick()
            Dim lista As Fakturka.frmListaDokGw = Okno(Of Fakturka.frmListaDokGw)()
            lista.NoweDane()
            ' A customer without an address: only a notice, nothing is sent.
            Wybierz(lista.Tabelka, bezAdresu)
            ZamknijKomunikat()
            lista.MenuItem18.PerformClick()
            Assert.Equal(0, serwer.ReceivedEmailCount)

            Wybierz(lista.Tabelka, gw)
            lista.MenuItem18.PerformClick()
            glo.mnuListaZakupów.PerformClick()
            Dim zak As Fakturka.frmListaDokZak = Okno(Of Fakturka.frmListaDokZak)()
            zak.NoweDane()
            Wybierz(zak.Tabelka, fz)
            zak.MenuItem18.PerformClick()

            Dim czekaj As Date = Now.AddSeconds(5)
            While serwer.ReceivedEmailCount < 2 AndAlso Now < czekaj
                Threading.Thread.Sleep(100)
            End While
            Assert.Equal(2, serwer.ReceivedEmailCount)
            Dim gwMail As netDumbster.smtp.SmtpMessage = serwer.ReceivedEmail.First(Function(m) m.Headers("Subject").Contains("GW 8/L/2026"))
            Assert.Equal("gamma@klient.example", gwMail.ToAddresses(0).Address)
            Assert.Contains("GW 8/L/2026", gwMail.MessageParts(0).BodyData)
            Dim fzMail As netDumbster.smtp.SmtpMessage = serwer.ReceivedEmail.First(Function(m) m.Headers("Subject").Contains("FZ 8/L/2026"))
            Assert.Contains("FZ 8/L/2026", fzMail.MessageParts(0).BodyData)
        End Using
    End Sub

End Class
