Imports System.Linq
Imports System.Reflection

''' <summary>
''' Products and customers from the main window's Towary and Kontrahenci menus: the checks their
''' forms make before saving, a customer's sales report computed from saved documents, and the
''' category tree.
''' </summary>
Public Class TowaryKontrahenciTests

    ''' <summary>
    ''' Answers every message box the program shows while the test runs (Yes, or OK) and the page
    ''' setup dialog of the printouts (OK), keeping each message's text.
    ''' </summary>
    Private Class Odpowiedzi
        Implements IDisposable
        ''' <summary>
        ''' Texts of the answered message boxes, in the order they were shown. Tests look for a
        ''' message in it, or check that it is empty.
        ''' </summary>
        Public ReadOnly Teksty As New List(Of String)
        ''' <summary>
        ''' Checked every 100 ms from construction until Dispose.
        ''' </summary>
        Private ReadOnly mZegar As New Timer With {.Interval = 100}

        Sub New()
            AddHandler mZegar.Tick, AddressOf Tyk
            mZegar.Start()
        End Sub

        Private Sub Tyk(ByVal sender As Object, ByVal e As EventArgs)
            ' A copy of the open forms is walked, because answering a dialog can close it while
            ' the loop runs.
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                ' The program's own forms, hidden forms and modeless windows are skipped, so only
                ' the toolkit's modal dialogs are answered.
                If Not f.Visible OrElse Not f.Modal OrElse f.GetType().Namespace <> "System.Windows.Forms" Then Continue For
                ' The message box form's text comes from its private msgbox_text field, or from
                ' its caption if that field is absent. Yes answers a question and also ends a
                ' plain message.
                If f.GetType().Name = "MessageBoxForm" Then
                    Dim pole = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    Teksty.Add(If(pole Is Nothing, f.Text, CStr(pole.GetValue(f))))
                    f.DialogResult = DialogResult.Yes
                ElseIf Not TypeOf f Is PrintPreviewDialog Then
                    f.DialogResult = DialogResult.OK
                End If
            Next
        End Sub

        ''' <summary>
        ''' Stopped at the end of each Using block, so dialogs of later tests are not answered.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            mZegar.Stop()
            mZegar.Dispose()
        End Sub
    End Class

    ''' <summary>Leaving a field the way a focus change does, which runs the form's Leave handler.</summary>
    Private Shared Sub Opusc(ByVal c As Control)
        ' OnLeave is protected, so it is invoked by reflection. It raises Leave without moving
        ' focus.
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    Private Shared Function Unikalny(ByVal poczatek As String) As String
        ' Eight hex digits of a new GUID make each name distinct across tests and runs, so the
        ' unique-code checks never meet a row from an earlier run.
        Return poczatek & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>A sales invoice (FV) with one line, saved in the order frmDokument.ZapiszNowy uses.</summary>
    Private Shared Sub ZapiszFakture(ByVal b As Fakturka.cBaza, ByVal idK As Long, ByVal idT As Long, ByVal ilosc As Decimal, ByVal cena As Decimal)
        ' The FV type is looked up by its code. Its Id, Rodzaj and Stan are then used for the
        ' number, the document and the item.
        Dim o As New Fakturka.cTypDok(b)
        o.CzyJest("FV")
        Dim n As New Fakturka.cNumeracja(b)
        Dim d As New Fakturka.cDok(b)
        ' Numbers are drawn and saved until the resulting name is not yet in the table, so the
        ' counter also moves past names already taken.
        Do
            n.NumerDokumentu(o.Id, Today)
            n.ZapiszNumer()
            d.Nazwa = n.Nazwa
        Loop While d.CzyJest <> 0
        d.Nr = n.Nr
        Dim k As New Fakturka.cKontrahent(b)
        k.Id = idK
        ' The customer is loaded so that its index and name can be copied onto the document.
        k.CzyJest()
        Dim t As New Fakturka.cTowar(b)
        t.CzyJest(CInt(idT))
        ' VAT is 23% rounded to cents: 30.00 net gives 6.90, and 2 × 12.50 = 25.00 gives 5.75.
        Dim netto As Decimal = ilosc * cena, vat As Decimal = Math.Round(netto * 0.23D, 2)
        d.IdK = idK : d.KodK = k.Indeks : d.NazwaK = k.Nazwa
        d.Netto = netto : d.Vat = vat : d.Brutto = netto + vat
        d.Wyst = Today : d.Sprz = Today : d.Termin = Today : d.Typ = o.Id : d.Platnosc = "gotówka"
        d.Aktualizacja = Now
        d.Nowy()
        ' The document is looked up again after Nowy, so d.Id holds the id that the item and VAT
        ' rows below are linked to.
        d.CzyJest()
        Dim s As New Fakturka.cPozycja(b)
        s.IDTow = idT : s.Vatw = 0.23D : s.Nazwa = t.Nazwa : s.Indeks = t.Indeks : s.Jm = t.Jm
        s.Ilosc = ilosc : s.NazwaVat = "23%" : s.Cena = cena : s.Netto = netto
        ' The gross unit price is the net price times 1.23, not rounded here: 12.50 gives 15.375.
        s.Cenab = cena * 1.23D : s.Brutto = netto + vat : s.NrDok = d.Id : s.Pkwiu = ""
        s.Nowy(o.Rodzaj, o.Stan, 0)
        Dim z As New Fakturka.cZapiszVat
        ' The VAT rows are written last, for the stored document's id and its type.
        z.ZapiszVat(b, d.Id, o.Id)
    End Sub

    <Fact>
    Public Sub NowyTowarWymagaKoduNazwyICenyIUnikalnegoKodu()
        Dim glo = Wspolne.Glowne()
        ' The product dialog is owned by _MDI, which the running main window set at its start.
        Fakturka.mDanePodstawowe._MDI = glo
        Dim nazwa = Unikalny("Towar")
        Using odp As New Odpowiedzi()
            Dim pierwszy As String = Nothing, zostal As Boolean
            ' The handler is registered before the menu click that shows the product dialog.
            Okna.Obsluz(Of Fakturka.frmTowar)(Sub(f)
                                                   ' The first save is made with the form empty. The
                                                   ' dialog lists every missing field in lblOpis and
                                                   ' stays open.
                                                   f.btZapisz.PerformClick()
                                                   pierwszy = f.lblOpis.Text
                                                   zostal = f.Visible
                                                   f.txtNazwa.Text = nazwa
                                                   ' Leaving the name proposes it as the code, so no
                                                   ' code is typed.
                                                   Opusc(f.txtNazwa)
                                                   f.txtCena.Text = "10"
                                                   Opusc(f.txtCena)
                                                   f.btZapisz.PerformClick()
                                               End Sub)
            glo.mnuTowar.PerformClick()
            ' Each message ends with a space, the last one included.
            Assert.Equal("Musisz podać kod towaru! Musisz podać nazwę towaru! Musisz podać cenę towaru! ", pierwszy)
            Assert.True(zostal)
            ' The same text was also shown in a message box.
            Assert.Contains(pierwszy, odp.Teksty)

            Dim b = Wspolne.Baza()
            Dim t As New Fakturka.cTowar(b)
            ' Leaving the name proposes it as the code.
            Assert.True(t.CzyJest(nazwa))
            Assert.Equal(nazwa, t.Nazwa)
            Assert.Equal(10D, t.Cena)

            ' A second product with the same code is refused and the dialog stays open.
            Dim drugi As Boolean
            Okna.Obsluz(Of Fakturka.frmTowar)(Sub(f)
                                                   ' The code of the product just saved, with another
                                                   ' name and price.
                                                   f.txtKod.Text = nazwa
                                                   f.txtNazwa.Text = "Inny"
                                                   f.txtCena.Text = "5"
                                                   Opusc(f.txtCena)
                                                   f.btZapisz.PerformClick()
                                                   drugi = f.Visible
                                                   ' Closed by the handler, because a refused save
                                                   ' leaves the dialog open.
                                                   f.Close()
                                               End Sub)
            glo.mnuTowar.PerformClick()
            Assert.True(drugi)
            Assert.Contains("Towar o kodzie: '" & nazwa & "' istniej w bazie. Podaj inny.", odp.Teksty)
            ' Exactly one product carries the code, so the refused save stored nothing.
            Dim r As New Fakturka.cRekord(b)
            r.otworzRs("select count(*) as ile from towar where indeks='" & nazwa & "'")
            Assert.Equal(1, CInt(r.Wartosc("ile")))
            b.zamknijBaze()
        End Using
    End Sub

    <Fact>
    Public Sub NowyKontrahentWymagaKoduINazwyIUnikalnegoKodu()
        Dim glo = Wspolne.Glowne()
        Dim nazwa = Unikalny("Klient")
        Using odp As New Odpowiedzi()
            Dim pierwszy As String = Nothing, zostal As Boolean, idNowego As Long
            ' The same steps for the customer dialog, which requires only a code and a name.
            Okna.Obsluz(Of Fakturka.frmKontrahent)(Sub(f)
                                                        f.btZapisz.PerformClick()
                                                        pierwszy = f.lblOpis.Text
                                                        zostal = f.Visible
                                                        f.txtNazwa.Text = nazwa
                                                        Opusc(f.txtNazwa)
                                                        f.txtMiejscowosc.Text = "Kraków"
                                                        f.btZapisz.PerformClick()
                                                        ' Id_insert holds the id the save gave the new
                                                        ' customer, compared with the stored row below.
                                                        idNowego = f.Id_insert
                                                    End Sub)
            glo.mnuKontrahent.PerformClick()
            Assert.Equal("Musisz podać kod kontrahenta! Musisz podać nazwę kontrahenta! ", pierwszy)
            Assert.True(zostal)

            Dim b = Wspolne.Baza()
            Dim k As New Fakturka.cKontrahent(b)
            Assert.True(k.CzyJest(nazwa))
            Assert.Equal(idNowego, k.Id)
            Assert.Equal("Kraków", k.Miejscowosc)

            Dim drugi As Boolean
            Okna.Obsluz(Of Fakturka.frmKontrahent)(Sub(f)
                                                        f.txtKod.Text = nazwa
                                                        f.txtNazwa.Text = "Inny"
                                                        Opusc(f.txtNazwa)
                                                        f.btZapisz.PerformClick()
                                                        drugi = f.Visible
                                                        f.Close()
                                                    End Sub)
            glo.mnuKontrahent.PerformClick()
            Assert.True(drugi)
            Assert.Contains("Kontrahent o kodzie: '" & nazwa & "' istniej w bazie. Podaj inny.", odp.Teksty)
            b.zamknijBaze()
        End Using
    End Sub

    ''' <summary>Lista kontrahentów > Szukaj: the name typed into the box it asks with narrows the list.</summary>
    <Fact>
    Public Sub KontrahentSzukanyPoNazwie()
        Dim glo = Wspolne.Glowne()
        Dim nazwa = Unikalny("Szukany")
        Dim b = Wspolne.Baza()
        ' Two customers with distinct random names. Only the first one must be found.
        For Each n As String In {nazwa, Unikalny("Inny")}
            Dim k As New Fakturka.cKontrahent(b)
            k.Indeks = n : k.Nazwa = n : k.Aktualizacja = Now
            k.Nowy()
        Next
        b.zamknijBaze()
        glo.mnuListaKon.PerformClick()
        ' The first open customer list, which the menu click just opened.
        Dim lista = Application.OpenForms.OfType(Of Fakturka.frmListKontrahentow)().First()
        ' Refreshed so the grid includes the rows inserted above.
        lista.Odswierz()
        ' The input box Szukaj asks with: the name is typed and OK pressed.
        Okna.Obsluz(Of Form)(Sub(f)
                                 f.Controls.OfType(Of TextBox)().First().Text = nazwa
                                 f.AcceptButton.PerformClick()
                             End Sub)
        ' The Szukaj button is hidden in the designer; its handler runs as its click does.
        Zdarzenie(lista, "btSzukaj_Click")
        ' After the search, the grid's source is a DataView narrowed to the matching rows, whereas
        ' after Odswierz it is a DataSet.
        Dim widok = DirectCast(lista.Tabelka.DataSource, Data.DataView)
        Assert.Equal(1, widok.Count)
        Assert.Equal(nazwa, CStr(widok(0)("nazwa")))
        lista.Close()
    End Sub

    <Fact>
    Public Sub ZestawienieSprzedazyKontrahentaSumujeJegoFaktury()
        Dim glo = Wspolne.Glowne()
        Fakturka.mDanePodstawowe._MDI = glo
        Dim b = Wspolne.Baza()
        Dim kod = Unikalny("AAA Zestawienie")
        Dim k As New Fakturka.cKontrahent(b)
        k.Indeks = kod : k.Nazwa = kod : k.Aktualizacja = Now
        k.Nowy()
        k.CzyJest(kod)
        Dim t As New Fakturka.cTowar(b)
        t.Indeks = kod : t.Nazwa = kod : t.Jm = "szt." : t.Cena = 10 : t.Vat = 1 : t.Aktualizacja = Now
        t.Nowy()
        t.CzyJest(kod)
        ' Two invoices for the new customer: 3 × 10.00 and 2 × 12.50.
        ZapiszFakture(b, k.Id, t.Id, 3, 10)
        ZapiszFakture(b, k.Id, t.Id, 2, 12.5D)
        b.zamknijBaze()

        Using odp As New Odpowiedzi()
            glo.mnuListaKon.PerformClick()
            Dim lista = Application.OpenForms.OfType(Of Fakturka.frmListKontrahentow)().First()
            lista.Odswierz()
            ' The customer's row is found by id in the Customers table, and its index there is
            ' used as the grid row.
            Dim tabela = DirectCast(lista.Tabelka.DataSource, DataSet).Tables("Customers")
            Dim wiersz = tabela.Rows.IndexOf(tabela.Select("id=" & k.Id)(0))
            lista.Tabelka.CurrentRowIndex = wiersz
            ' Opens the sales report window for the customer at the current row.
            lista.menuSKontrahenta.PerformClick()
            Dim okno = Application.OpenForms.OfType(Of Fakturka.frmWSprzedazKontrahenta)().Last()
            ' btPodglad is Protected in cWydruk, so the button is reached through its field.
            DirectCast(GetType(Fakturka.cWydruk).GetField("_btPodglad", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(okno), Button).PerformClick()
            Dim wydruk = Application.OpenForms.OfType(Of Fakturka.wydrukWSprzedazKontahenta)().Last()

            ' wyniki holds one row per invoice.
            Dim wyniki = wydruk.dataSet.Tables("wyniki")
            Assert.Equal(2, wyniki.Rows.Count)
            ' Net is 30.00 + 25.00 = 55.00, VAT is 6.90 + 5.75 = 12.65, and gross is 67.65.
            Assert.Equal(55D, wydruk.NettoR)
            Assert.Equal(12.65D, wydruk.VatR)
            Assert.Equal(67.65D, wydruk.BruttoR)
            Assert.Equal(wydruk.BruttoR, CDec(wyniki.Compute("sum(brutto)", "")))
            ' Building the report must show no message at all.
            Assert.Empty(odp.Teksty)
            wydruk.Close()
            okno.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UsunietaKategoriaNieWracaPoZapisie()
        Dim glo = Wspolne.Glowne()
        ' "Kategorie" in the Towary menu is hidden by the designer, but its handler is wired.
        glo.MenuItem30.PerformClick()
        Dim kat = Application.OpenForms.OfType(Of Fakturka.frmKategorie)().Last()
        ' The form loads its tree once more on its first activation, which must come before the edits.
        kat.Activate()
        Application.DoEvents()
        Dim nazwa = Unikalny("Kat")
        Using odp As New Odpowiedzi()
            ' The first root, if there is one, is selected before the additions.
            If kat.trDrzewoKategorii.Nodes.Count > 0 Then kat.trDrzewoKategorii.SelectedNode = kat.trDrzewoKategorii.Nodes(0)
            For Each n In {"Główna", nazwa}
                Dim tekst = n
                Okna.Obsluz(Of Fakturka.frmAddNode)(Sub(f)
                                                         f.tbNewItem.Text = tekst
                                                         f.btnOk.PerformClick()
                                                     End Sub)
                ' btnAdd opens frmAddNode, which the handler above answers.
                kat.btnAdd.PerformClick()
                ' If the add left no node selected, the first root is selected again before the
                ' next add.
                If kat.trDrzewoKategorii.SelectedNode Is Nothing Then kat.trDrzewoKategorii.SelectedNode = kat.trDrzewoKategorii.Nodes(0)
            Next
            kat.btnSave.PerformClick()
            kat.btnReload.PerformClick()
            ' Single requires that, after the save and reload, exactly one child of the first root
            ' has the new name.
            Dim wezel = kat.trDrzewoKategorii.Nodes(0).Nodes.Cast(Of TreeNode)().Single(Function(x) x.Text = nazwa)
            kat.trDrzewoKategorii.SelectedNode = wezel
            ' The category is deleted, saved and reloaded, and it must not come back.
            kat.btnDelete.PerformClick()
            kat.btnSave.PerformClick()
            kat.btnReload.PerformClick()
            Assert.DoesNotContain(nazwa, kat.trDrzewoKategorii.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(x) x.Text))
        End Using
        kat.Close()
    End Sub

End Class
