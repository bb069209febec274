Imports System.Data

''' <summary>
''' Transfers of the three kinds (payments, tax office, social insurance): the main window's menus
''' open their lists, a transfer is filled in, saved, listed, reopened and printed.
''' </summary>
Public Class PrzelewyTests

    ''' <summary>Answers the page setup dialog the printing path opens with OK or Cancel.</summary>
    Private Shared Function UstawieniaStrony(ByVal ok As Boolean) As Timer
        ' UstawieniaStrony answers the first visible modal form that comes from the WinForms
        ' assembly itself, so the program's own forms are left alone.
        Dim zegar As New Timer With {.Interval = 200}
        AddHandler zegar.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    ' InvokeRequired being false restricts the choice to forms on this thread,
                    ' where the timer may safely set DialogResult.
                    If f.Visible AndAlso f.Modal AndAlso Not f.InvokeRequired AndAlso f.GetType().Assembly Is GetType(Form).Assembly Then
                        ' The timer stops after one answer, so each printing step arms its own
                        ' call.
                        zegar.Stop()
                        f.DialogResult = If(ok, DialogResult.OK, DialogResult.Cancel)
                        Exit For
                    End If
                Next
            End Sub
        zegar.Start()
        Return zegar
    End Function

    Private Shared Function Wiersze(ByVal lista As Fakturka.frmListaPrzelwow) As DataTable
        ' The transfer list's grid table is also named Customers.
        Return CType(lista.Tabelka.DataSource, DataSet).Tables("Customers")
    End Function

    Private Shared Sub Wybierz(ByVal lista As Fakturka.frmListaPrzelwow, ByVal id As Long)
        Application.DoEvents()
        ' The first grid column holds the id; Val reads it from the cell's value.
        For i As Integer = 0 To Wiersze(lista).Rows.Count - 1
            ' Setting CurrentRowIndex selects the row that btEdycja then opens.
            If Val(lista.Tabelka(i, 0)) = id Then lista.Tabelka.CurrentRowIndex = i : Exit For
        Next
        ' The check fails if the id was not found, since CurrentRowIndex then points at another
        ' row.
        Assert.Equal(id, CLng(Val(lista.Tabelka(lista.Tabelka.CurrentRowIndex, 0))))
    End Sub

    Private Shared Function Ile(ByVal tytul As String) As Integer
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        ' Each call opens and closes its own connection, so it sees what the window has saved.
        Dim n As Integer = CInt(b.Wartosc("count(*)", "przelew", "where tytulem='" & tytul & "'"))
        b.zamknijBaze()
        Return n
    End Function

    ''' <summary>The printout the list's print button opened last (an MDI child of the main window).</summary>
    Private Shared Function Wydruk(Of T As Form)(ByVal glo As Fakturka.frmGlo) As T
        ' Returns the first undisposed child of type T in MdiChildren order, or Nothing if there
        ' is none.
        For Each f As Form In glo.MdiChildren
            If TypeOf f Is T AndAlso Not f.IsDisposed Then Return DirectCast(f, T)
        Next
        Return Nothing
    End Function

    Private Shared Sub Zamknij(ByVal glo As Fakturka.frmGlo)
        ' Every MDI child is closed, the list included, so the next test starts again from the
        ' menu.
        For Each f As Form In glo.MdiChildren
            f.Close()
        Next
        Application.DoEvents()
    End Sub

    Private Shared Function Kwota(ByVal d As Decimal) As String
        ' Two decimals with the current culture's separator, for example 1234.56 as "1234,56"
        ' under a Polish culture; typing and comparing both use it, so the assertions do not
        ' depend on the culture.
        Return d.ToString("0.00")
    End Function

    <Fact>
    Public Sub PrzelewIWplataZapisanaNaLiscieOtwartaIWydrukowana()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        ' The menu click keeps the list it opens in mPrzelew1.
        glo.mnuPrzelew.PerformClick()
        Dim lista As Fakturka.frmListaPrzelwow = glo.mPrzelew1
        ' The title ends with the last five digits of Ticks, so this run's row can be counted
        ' apart from older ones.
        Dim tytul As String = "FV 1/" & Now.Ticks Mod 100000

        ' The recipient's name is what the record needs: without it nothing is written.
        Okna.Obsluz(Of Fakturka.frmPrzelew)(Sub(f)
                                                f.txtOdbiorca.Text = ""
                                                f.txtKwota.Text = Kwota(1234.56D)
                                                f.txtTytulem.Text = tytul
                                                ' Cancel is armed before Drukuj, whose printing path
                                                ' opens the page setup dialog.
                                                UstawieniaStrony(False)
                                                ' The handler never closes f, so the Drukuj path has
                                                ' to end the modal form before btDodaj's click can
                                                ' return.
                                                f.btDrukuj.PerformClick()
                                            End Sub)
        lista.btDodaj.PerformClick()
        ' An empty recipient leaves no row with this title.
        Assert.Equal(0, Ile(tytul))

        Okna.Obsluz(Of Fakturka.frmPrzelew)(Sub(f)
                                                f.txtOdbiorca.Text = "Odbiorca Sp. z o.o."
                                                f.txtNrOdbiorca.Text = "12 3456 7890"
                                                f.cbRodzaj.SelectedIndex = 1
                                                f.txtKwota.Text = Kwota(1234.56D)
                                                f.txtZleceniodawca.Text = "Firma Testowa"
                                                f.txtTytulem.Text = tytul
                                                UstawieniaStrony(False)
                                                f.btDrukuj.PerformClick()
                                            End Sub)
        lista.btDodaj.PerformClick()
        Assert.Equal(1, Ile(tytul))
        Dim t As DataTable = Wiersze(lista)
        ' The last row of the grid is taken as the one just saved.
        Dim w As DataRow = t.Rows(t.Rows.Count - 1)
        Assert.Equal(tytul, CStr(w("tytulem")))
        Assert.Equal(Kwota(1234.56D), CStr(w("kwota")))
        Assert.True(CLng(w("id")) > 0)

        ' Reopened from the list as the menu builds it anew from the database.
        lista.Close()
        glo.mnuPrzelew.PerformClick()
        ' The menu sets mPrzelew1 again; the old reference belongs to the closed list.
        lista = glo.mPrzelew1
        Wybierz(lista, CLng(w("id")))
        Dim odczyt As String = ""
        Okna.Obsluz(Of Fakturka.frmPrzelew)(Sub(f)
                                                ' The amount goes through CDec and Kwota, so the way
                                                ' the box formats it does not matter.
                                                odczyt = f.txtOdbiorca.Text & "|" & f.cbRodzaj.SelectedIndex & "|" & Kwota(CDec(f.txtKwota.Text)) & "|" & f.txtTytulem.Text
                                                f.btAnuluj.PerformClick()
                                            End Sub)
        lista.btEdycja.PerformClick()
        Assert.Equal("Odbiorca Sp. z o.o.|1|" & Kwota(1234.56D) & "|" & tytul, odczyt)

        ' Printed from the list: the amount, and for a cash payment the amount in words.
        UstawieniaStrony(True)
        lista.btWydruki.PerformClick()
        Dim d As Fakturka.wydrukWPrzelew = Wydruk(Of Fakturka.wydrukWPrzelew)(glo)
        Assert.NotNull(d)
        ' The printout's data is the first row of its wyniki table.
        Dim r As DataRow = d.dataSet.Tables("wyniki").Rows(0)
        Assert.Equal(1234.56D, CDec(r("kwota")))
        ' The amount in words is kept in the nrzleceniodawcy column.
        Assert.Equal("jeden tysiąc dwieście trzydzieści cztery złote pięćdziesiąt sześć groszy", CStr(r("nrzleceniodawcy")))
        Zamknij(glo)
    End Sub

    <Fact>
    Public Sub PrzelewDoUrzeduSkarbowegoZapisanyNaLiscieOtwartyIWydrukowany()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        glo.mnuUrzad.PerformClick()
        Dim lista As Fakturka.frmListaPrzelwow = glo.mPrzelew2
        Dim zobowiazanie As String = "US" & Now.Ticks Mod 100000

        Okna.Obsluz(Of Fakturka.frmPrzelewUrzad)(Sub(f)
                                                     f.txtOdbiorca.Text = ""
                                                     f.txtKwota.Text = Kwota(250D)
                                                     f.txtZobowiazanie.Text = zobowiazanie
                                                     UstawieniaStrony(False)
                                                     f.btDrukuj.PerformClick()
                                                 End Sub)
        lista.btDodaj.PerformClick()
        Assert.Equal(0, Ile(zobowiazanie))

        Okna.Obsluz(Of Fakturka.frmPrzelewUrzad)(Sub(f)
                                                     f.txtOdbiorca.Text = "Urząd Skarbowy Testowo"
                                                     f.txtNrOdbiorca.Text = "10 1010 1010"
                                                     f.cbRodzaj.SelectedIndex = 1
                                                     f.txtKwota.Text = Kwota(250D)
                                                     f.txtZleceniodawca.Text = "Firma Testowa"
                                                     f.txtNIP.Text = "1234567890"
                                                     ' Index 12 of cbSymbol is the one stored as VAT in
                                                     ' the list.
                                                     f.cbSymbol.SelectedIndex = 12
                                                     f.cbNip.SelectedIndex = 0
                                                     f.cbOkres.SelectedIndex = 0
                                                     f.txtRok.Text = "26"
                                                     ' The stored period joins the year, a letter for
                                                     ' cbOkres index 0 and the period: "26", "M" and "11"
                                                     ' give "26M11".
                                                     f.txtOkres.Text = "11"
                                                     f.txtZobowiazanie.Text = zobowiazanie
                                                     UstawieniaStrony(False)
                                                     f.btDrukuj.PerformClick()
                                                 End Sub)
        lista.btDodaj.PerformClick()
        Assert.Equal(1, Ile(zobowiazanie))
        Dim t As DataTable = Wiersze(lista)
        Dim w As DataRow = t.Rows(t.Rows.Count - 1)
        Assert.Equal(Kwota(250D), CStr(w("kwota")))
        Assert.Equal("VAT", CStr(w("symbol")))
        Assert.Equal("26M11", CStr(w("okres")))

        lista.Close()
        glo.mnuUrzad.PerformClick()
        lista = glo.mPrzelew2
        Wybierz(lista, CLng(w("id")))
        Dim odczyt As String = ""
        Okna.Obsluz(Of Fakturka.frmPrzelewUrzad)(Sub(f)
                                                     odczyt = f.txtOdbiorca.Text & "|" & Kwota(CDec(f.txtKwota.Text)) & "|" & f.cbSymbol.SelectedIndex & "|" & f.txtNIP.Text & "|" & f.cbOkres.SelectedIndex & f.txtRok.Text & f.txtOkres.Text & "|" & f.txtZobowiazanie.Text
                                                     f.btAnuluj.PerformClick()
                                                 End Sub)
        lista.btEdycja.PerformClick()
        ' The period read back joins index 0 with "26" and "11", giving "02611".
        Assert.Equal("Urząd Skarbowy Testowo|" & Kwota(250D) & "|12|1234567890|02611|" & zobowiazanie, odczyt)

        UstawieniaStrony(True)
        lista.btWydruki.PerformClick()
        Dim d As Fakturka.wydrukWPrzelewUrzad = Wydruk(Of Fakturka.wydrukWPrzelewUrzad)(glo)
        Assert.NotNull(d)
        Dim r As DataRow = d.dataSet.Tables("wyniki").Rows(0)
        Assert.Equal(250D, CDec(r("kwota")))
        Assert.Equal("VAT", CStr(r("symbol")))
        Assert.Equal("dwieście pięćdziesiąt złotych zero groszy", CStr(r("nrzleceniodawcy")))
        Zamknij(glo)
    End Sub

    <Fact>
    Public Sub PrzelewDoZusZapisanyNaLiscieOtwartyIWydrukowany()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        glo.mnuZUS.PerformClick()
        Dim lista As Fakturka.frmListaPrzelwow = glo.mPrzelew3
        Dim ident As String = "ZUS" & Now.Ticks Mod 100000

        ' The account (the record's name) left unchosen: nothing is written.
        Okna.Obsluz(Of Fakturka.frmPrzelewZus)(Sub(f)
                                                   f.cbKonto.SelectedIndex = -1
                                                   f.txtKwota.Text = Kwota(1500.1D)
                                                   f.txtIdentyfikator.Text = ident
                                                   UstawieniaStrony(False)
                                                   f.btDrukuj.PerformClick()
                                               End Sub)
        lista.btDodaj.PerformClick()
        Assert.Equal(0, Ile(ident))

        Okna.Obsluz(Of Fakturka.frmPrzelewZus)(Sub(f)
                                                   f.cbKonto.SelectedIndex = 1
                                                   f.cbRodzaj.SelectedIndex = 1
                                                   f.txtKwota.Text = Kwota(1500.1D)
                                                   f.txtZleceniodawca.Text = "Firma Testowa"
                                                   f.txtNIP.Text = "1234567890"
                                                   f.cbIdentyfikator.SelectedIndex = 0
                                                   f.txtIdentyfikator.Text = ident
                                                   f.cbTypWplaty.SelectedIndex = 0
                                                   f.txtRok.Text = "2026"
                                                   f.txtOkres.Text = "1"
                                                   ' cbMiesiac index 10 with year 2026 is stored as
                                                   ' declaration "202611" and printed as month "11", so
                                                   ' the month is the index plus one.
                                                   f.cbMiesiac.SelectedIndex = 10
                                                   UstawieniaStrony(False)
                                                   f.btDrukuj.PerformClick()
                                               End Sub)
        lista.btDodaj.PerformClick()
        Assert.Equal(1, Ile(ident))
        Dim t As DataTable = Wiersze(lista)
        Dim w As DataRow = t.Rows(t.Rows.Count - 1)
        Assert.Equal(Kwota(1500.1D), CStr(w("kwota")))
        Assert.Equal("202611", CStr(w("deklaracja")))
        Assert.Equal("S", CStr(w("symbol")))

        lista.Close()
        glo.mnuZUS.PerformClick()
        lista = glo.mPrzelew3
        Wybierz(lista, CLng(w("id")))
        Dim odczyt As String = ""
        Okna.Obsluz(Of Fakturka.frmPrzelewZus)(Sub(f)
                                                   odczyt = f.cbKonto.SelectedIndex & "|" & Kwota(CDec(f.txtKwota.Text)) & "|" & f.cbTypWplaty.SelectedIndex & "|" & f.txtRok.Text & "/" & f.cbMiesiac.SelectedIndex & "/" & f.txtOkres.Text & "|" & f.txtIdentyfikator.Text
                                                   f.btAnuluj.PerformClick()
                                               End Sub)
        lista.btEdycja.PerformClick()
        ' The read-back "2026/10/1" is year, cbMiesiac index and txtOkres.
        Assert.Equal("1|" & Kwota(1500.1D) & "|0|2026/10/1|" & ident, odczyt)

        UstawieniaStrony(True)
        lista.btWydruki.PerformClick()
        Dim d As Fakturka.wydrukWPrzelewZUS = Wydruk(Of Fakturka.wydrukWPrzelewZUS)(glo)
        Assert.NotNull(d)
        Dim r As DataRow = d.dataSet.Tables("wyniki").Rows(0)
        Assert.Equal(1500.1D, CDec(r("kwota")))
        Assert.Equal("11", CStr(r("miesiac")))
        Assert.Equal("2026", CStr(r("rok")))
        Assert.Equal("jeden tysiąc pięćset złotych dziesięć groszy", CStr(r("nrzleceniodawcy")))
        Zamknij(glo)
    End Sub

    ''' <summary>
    ''' The amount in words in every copy of Slownie: a whole amount above one that ends in one takes
    ''' "złotych", a thousands group above one that ends in one "tysięcy", and grosze above one that
    ''' end in one "groszy" (but for the copy that writes grosze as "71/100"). Each copy is called on
    ''' its window or class built as the program builds it; the copies that take a document type get
    ''' one no document has, so they use the złoty words.
    ''' </summary>
    <Fact>
    Public Sub KwotaSlownieWeWszystkichKopiach()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim ukryte As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' The orders list reads the document its e-mail fills in.
        Dim zamowienia As New Fakturka.frmListaZamowien(b, glo)
        ' The private field is set through reflection, since it is not reachable otherwise.
        zamowienia.GetType().GetField("dok", ukryte).SetValue(zamowienia, New Fakturka.cDok(b))
        ' Fourteen objects, each with its own private Slownie, are all checked against the same
        ' table.
        Dim kopie As Object() = {New Fakturka.wydrukWPrzelew(b, glo, 0), New Fakturka.wydrukWPrzelewUrzad(b, glo, 0),
            New Fakturka.wydrukWPrzelewZUS(b, glo, 0), New Fakturka.wydrukKP(b, 0, glo), New Fakturka.wydrukFinanse(b, 0, glo),
            New Fakturka.wydrukDokument(b, 0, glo, False), New Fakturka.wydrukMultiPaczka(b, glo, New Fakturka.DaneMultiPaczka()),
            New Fakturka.wydrukPrzelewunaPaczke(b, Nothing, glo), New Fakturka.cDrukuj(b, 0L, glo), New Fakturka.cDrukujKP(b, 0, glo),
            New Fakturka.cHtml(b, 0, glo), New Fakturka.printhtml(b, 0), New Fakturka.frmListaDokZak(b, glo), zamowienia}
        ' Whole amounts are checked against the start of the result and grosze against its end;
        ' 2001.15 checks only its whole part.
        Dim slowa As New Dictionary(Of Decimal, String) From {{1D, "jeden złoty "}, {21D, "dwadzieścia jeden złotych "},
            {101D, "sto jeden złotych "}, {1001D, "jeden tysiąc jeden złotych "}, {2001.15D, "dwa tysiące jeden złotych "},
            {21000D, "dwadzieścia jeden tysięcy złotych "}, {101000D, "sto jeden tysięcy złotych "},
            {300000D, "trzysta tysięcy złotych "}, {20000000D, "dwadzieścia milionów złotych "},
            {0.01D, "jeden grosz"}, {0.21D, "dwadzieścia jeden groszy"}, {4749.71D, "siedemdziesiąt jeden groszy"}}
        For Each k As Object In kopie
            Dim slownie As Reflection.MethodInfo = k.GetType().GetMethod("Slownie", ukryte)
            For Each p As KeyValuePair(Of Decimal, String) In slowa
                ' A Slownie with two parameters gets -1L as the document type; one with one
                ' parameter gets only the amount.
                Dim wynik As String = CStr(slownie.Invoke(k, If(slownie.GetParameters().Length = 1, New Object() {p.Key}, New Object() {p.Key, -1L})))
                ' A grosze case also passes when the result ends with "/100", as for 4749.71
                ' written as "71/100".
                Dim dobrze As Boolean = If(p.Value.Contains("grosz"), wynik.EndsWith(p.Value) OrElse wynik.EndsWith("/100"), wynik.StartsWith(p.Value))
                ' The failure message names the class and the amount, so the failing copy can be
                ' found.
                Assert.True(dobrze, k.GetType().Name & " " & p.Key & ": " & wynik)
            Next
        Next
        b.zamknijBaze()
    End Sub

    ''' <summary>
    ''' The parcel form's cash on delivery, passed on as the form shows it ("12,50"): the amount in
    ''' words carries its grosze.
    ''' </summary>
    <Fact>
    Public Sub PobranieSlownieZGroszami()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        ' Razem is passed as text formatted by Kwota, as the form would pass it.
        Dim wydruk As New Fakturka.wydrukMultiPaczka(b, glo, New Fakturka.DaneMultiPaczka With {.Razem = Kwota(12.5D)})
        ' A new DataSet is given so that oblicz fills wyniki from empty.
        wydruk.dataSet = New DataSet
        wydruk.oblicz()
        ' Trim drops any trailing space before the ending is checked.
        Assert.EndsWith("pięćdziesiąt groszy", CStr(wydruk.dataSet.Tables("wyniki").Rows(0)("slownie")).Trim())
        wydruk.Dispose()
        b.zamknijBaze()
    End Sub

    ''' <summary>
    ''' The parcel form's Odbiorca, picked while the alternative recipient is already chosen, fills
    ''' the address boxes with that contractor's alternative address and second name.
    ''' </summary>
    <Fact>
    Public Sub OdbiorcaPaczkiZAdresemAlternatywnym()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim k As New Fakturka.cKontrahent(b)
        k.Nazwa = "Kontrahent Paczki" : k.Indeks = "KPACZ" : k.Ulica = "Główna 1" : k.KodPoczt = "00-001" : k.Miejscowosc = "Warszawa"
        k.Odbiorca = "Magazyn Paczki" : k.Odbiorca2 = "Dział przyjęć" : k.UlicaOd = "Boczna 2" : k.KodPocztowyOd = "30-002" : k.MiejscowoscOd = "Kraków"
        k.Nowy()
        ' max(id) is taken as the new customer's id, so nothing else may add customers in between.
        Dim id As Long = CLng(b.Wartosc("max(id)", "klienci", ""))
        Dim paczka As New Fakturka.wydrukPrzelewunaPaczke(b, Nothing, glo)
        paczka.Show()
        ' The alternative recipient is chosen before the pick, which is why the alternative
        ' address is expected.
        paczka.rbOdbiorca.Checked = True
        ' The handler has to be armed before the pick, which opens the contractor list modally.
        Okna.Obsluz(Of Fakturka.frmListKontrahentow)(Sub(l)
                                                          ' The row with the new id is selected, and btUzyj
                                                          ' hands it back to the parcel form.
                                                          Wspolne.Wybierz(l.Tabelka, id)
                                                          l.btUzyj.PerformClick()
                                                      End Sub)
        Wspolne.Zdarzenie(paczka, "btOdbiorca_Click")
        ' All five boxes have to hold the alternative recipient's fields, none from the main
        ' address.
        Assert.Equal("Magazyn Paczki|Dział przyjęć|Boczna 2|30-002|Kraków", String.Join("|", paczka.txtAdresat.Text, paczka.txtAdresat2.Text, paczka.txtAdresat_ul.Text, paczka.txtAdresat_kod.Text, paczka.txtAdresat_miasto.Text))
        paczka.Close()
        b.zamknijBaze()
    End Sub

End Class
