Imports System.Linq
Imports System.Reflection

''' <summary>
''' Lists whose grid (DataGridLista, on Mono's DataGrid) is empty, loses its last row or gains a
''' row while open: each opens, adds, deletes and shows its rows without an error.
''' </summary>
Public Class PusteListyTests

    Private Shared Function Unikalny(ByVal poczatek As String) As String
        Return poczatek & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>A product saved through the program's cTowar; returns its id.</summary>
    Private Shared Function Towar(ByVal nazwa As String) As Long
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim t As New Fakturka.cTowar(b)
        t.Nazwa = nazwa : t.Indeks = nazwa : t.Jm = "szt" : t.Vat = 1 : t.Cena = 10 : t.Cenab = 12.3D
        t.Pkwiu = "" : t.Gw = "" : t.Aktualizacja = Now
        t.Nowy()
        Dim id As Long = CLng(b.Wartosc("id", "towar", " where indeks='" & nazwa & "'"))
        b.zamknijBaze()
        Return id
    End Function

    ''' <summary>
    ''' A product never sold: its sales list (Zestawienie) opens empty, can be entered and left,
    ''' and takes the keys that move in a list; Tab and Shift+Tab leave it.
    ''' </summary>
    <Fact>
    Public Sub PustaListaSieOtwiera()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim id As Long = Towar(Unikalny("Niesprzedany"))
        glo.mnuListaTow.PerformClick()
        Dim lista As Fakturka.frmListaTowarow = Application.OpenForms.OfType(Of Fakturka.frmListaTowarow)().Last()
        lista.Odswierz()
        Wybierz(lista.Tabelka, id)
        lista.btZestawienie.PerformClick()
        Dim sprzedaz As Fakturka.frmListaTowarySprzedaz = Application.OpenForms.OfType(Of Fakturka.frmListaTowarySprzedaz)().Last()
        Assert.Equal(-1, sprzedaz.Tabelka.CurrentRowIndex)
        ' Entered and left, as a click on it and one back on the product list do.
        sprzedaz.Tabelka.Focus()
        lista.Tabelka.Focus()
        Application.DoEvents()
        Assert.True(sprzedaz.Visible)
        Dim klawisz As MethodInfo = GetType(Control).GetMethod("ProcessDialogKey", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each k As Keys In {Keys.Right, Keys.Left, Keys.Up, Keys.Down, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown, Keys.Enter, Keys.Escape, Keys.Tab, Keys.Shift Or Keys.Tab}
            sprzedaz.Tabelka.Focus()
            klawisz.Invoke(sprzedaz.Tabelka, {k})
            Assert.Equal((k And Keys.KeyCode) <> Keys.Tab, sprzedaz.Tabelka.Focused)
        Next
        sprzedaz.Close()
        lista.Close()
    End Sub

    ''' <summary>
    ''' Sprzedaż > Faktura asks for the customer: the search finds none, the user clicks the empty
    ''' list, then Dodaj; the customer added there is picked for the invoice.
    ''' </summary>
    <Fact>
    Public Sub DodajWPustymWyborzeDodajeIWybiera()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim nazwa As String = Unikalny("Nowy klient")
        Dim widac As Integer
        Okna.Obsluz(Of Fakturka.frmListKontrahentow)(
            Sub(l)
                ' Each click moves the focus as the user's does: to the search box, the empty list, Dodaj, Użyj.
                l.lbSzukaj.Focus()
                l.lbSzukaj.Text = nazwa
                Zdarzenie(l, "lbSzukaj_KeyUp", New KeyEventArgs(Keys.A))
                l.Tabelka.Focus()
                Okna.Obsluz(Of Fakturka.frmKontrahent)(Sub(k)
                                                            k.txtNazwa.Text = nazwa
                                                            GetType(Control).GetMethod("OnLeave", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(k.txtNazwa, {EventArgs.Empty})
                                                            k.btZapisz.PerformClick()
                                                        End Sub)
                l.btDodaj.Focus()
                l.btDodaj.PerformClick()
                widac = l.Tabelka.VisibleRowCount
                l.btUzyj.Focus()
                l.btUzyj.PerformClick()
            End Sub)
        glo.mnuFaktura.PerformClick()
        Dim dokument As Fakturka.frmDokument = glo.mDokument
        Assert.Equal(1, widac)
        Assert.Equal(nazwa, Pole(Of Control)(dokument, "_txtNazwa").Text)
        dokument.Close()
    End Sub

    ''' <summary>The last row of Lista towarów deleted: the one before it is current, and the list can be entered.</summary>
    <Fact>
    Public Sub UsunietyOstatniWierszZostawiaListe()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        ' The list is ordered by name; these two come after any other.
        Towar(Unikalny("Aaa"))
        Dim nazwaA As String = Unikalny("Żółw A")
        Dim przedostatni As Long = Towar(nazwaA)
        Dim ostatni As Long = Towar(Unikalny("Żółw B"))
        glo.mnuListaTow.PerformClick()
        Dim lista As Fakturka.frmListaTowarow = Application.OpenForms.OfType(Of Fakturka.frmListaTowarow)().Last()
        lista.Odswierz()
        Wybierz(lista.Tabelka, ostatni)
        Using odpowiedzi As Timer = Okna.Odpowiadaj(DialogResult.Yes)
            lista.btUsun.PerformClick()
        End Using
        Dim ile As Integer = CType(lista.BindingContext(lista.Tabelka.DataSource, lista.Tabelka.DataMember), CurrencyManager).Count
        Assert.Equal(ile - 1, lista.Tabelka.CurrentRowIndex)
        Assert.Equal(przedostatni, CLng(lista.Tabelka(lista.Tabelka.CurrentRowIndex, 0)))
        lista.lbSzukaj.Focus()
        lista.Tabelka.Focus()
        Application.DoEvents()
        ' Narrowed by a search to that one row, the row deleted is the one picked; the others stay.
        lista.lbSzukaj.Focus()
        lista.lbSzukaj.Text = nazwaA
        Zdarzenie(lista, "lbSzukaj_KeyUp", New KeyEventArgs(Keys.A))
        Dim tabela As Data.DataTable = CType(lista.Tabelka.DataSource, Data.DataView).Table
        Using odpowiedzi As Timer = Okna.Odpowiadaj(DialogResult.Yes)
            lista.btUsun.PerformClick()
        End Using
        Assert.Equal(ile - 1, tabela.Rows.Count)
        Assert.Empty(tabela.Select("id=" & przedostatni))
        lista.Close()
    End Sub

    ''' <summary>The first item added to a new invoice shows in its grid at once, and so does its change (Zmień).</summary>
    <Fact>
    Public Sub DodanyWierszWidacOdRazu()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim k As New Fakturka.cKontrahent(b)
        k.Nazwa = Unikalny("Klient pozycji") : k.Indeks = k.Nazwa
        k.Nowy()
        Dim idK As Long = CLng(b.Wartosc("id", "klienci", " where indeks='" & k.Indeks & "'"))
        b.zamknijBaze()
        Dim idT As Long = Towar(Unikalny("Pozycja"))
        Okna.Obsluz(Of Fakturka.frmListKontrahentow)(Sub(l)
                                                          Wybierz(l.Tabelka, idK)
                                                          l.btUzyj.PerformClick()
                                                      End Sub)
        glo.mnuFaktura.PerformClick()
        Dim dokument As Fakturka.frmDokument = glo.mDokument
        Okna.Obsluz(Of Fakturka.frmListaTowarow)(Sub(l)
                                                      Wybierz(l.Tabelka, idT)
                                                      Okna.Obsluz(Of Fakturka.frmDodajTowar)(Sub(t)
                                                                                                  Pole(Of Control)(t, "_txtIlosc").Text = "1"
                                                                                                  Zdarzenie(t, "txtIlosc_Leave")
                                                                                                  Zdarzenie(t, "btDodaj_Click")
                                                                                              End Sub)
                                                      l.btUzyj.PerformClick()
                                                  End Sub)
        Zdarzenie(dokument, "btDodaj_Click")
        Dim siatka As DataGrid = Pole(Of DataGrid)(dokument, "_grid")
        Assert.Equal(1, siatka.VisibleRowCount)
        Dim przed As Byte() = Obraz(siatka, siatka.GetCellBounds(0, 5))
        Okna.Obsluz(Of Fakturka.frmDodajTowar)(Sub(t)
                                                    Pole(Of Control)(t, "_txtIlosc").Text = "2"
                                                    Zdarzenie(t, "txtIlosc_Leave")
                                                    Zdarzenie(t, "btDodaj_Click")
                                                End Sub)
        Zdarzenie(dokument, "btZmien_Click")
        Assert.Equal(2, CInt(siatka(0, 5)))
        Assert.NotEqual(przed, Obraz(siatka, siatka.GetCellBounds(0, 5)))
        dokument.Close()
    End Sub

    ''' <summary>F12 (print) on the costs and trips lists narrowed by a search to no row does nothing.</summary>
    <Fact>
    Public Sub F12NaPustejLiscieNicNieRobi()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        For Each lista As Form In {New Fakturka.frmListaPaliwo(Wspolne.Baza(), glo), New Fakturka.frmListaKilometry(Wspolne.Baza(), glo)}
            lista.MdiParent = glo
            lista.Show()
            Dim szukaj As Control = lista.Controls.Find("lbSzukaj", True)(0)
            szukaj.Text = Unikalny("Brak")
            Zdarzenie(lista, "lbSzukaj_KeyUp", New KeyEventArgs(Keys.A))
            Assert.Equal(-1, Pole(Of Fakturka.DataGridLista)(lista, "_Tabelka").CurrentRowIndex)
            Dim ile As Integer = glo.MdiChildren.Length
            Zdarzenie(lista, lista.GetType().Name & "_KeyDown", New KeyEventArgs(Keys.F12))
            Assert.Equal(ile, glo.MdiChildren.Length)
            lista.Close()
        Next
    End Sub

    ''' <summary>A part of the grid as the screen shows it.</summary>
    Private Shared Function Obraz(ByVal siatka As Control, ByVal obszar As Drawing.Rectangle) As Byte()
        For i As Integer = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
        Using b As New Drawing.Bitmap(obszar.Width, obszar.Height), m As New IO.MemoryStream()
            Drawing.Graphics.FromImage(b).CopyFromScreen(siatka.PointToScreen(obszar.Location), Drawing.Point.Empty, obszar.Size)
            b.Save(m, Drawing.Imaging.ImageFormat.Bmp)
            Return m.ToArray()
        End Using
    End Function

End Class
