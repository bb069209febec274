Imports System.Reflection

''' <summary>
''' Sales documents issued the way the Sprzedaż menu issues them: the menu item opens frmDokument,
''' which asks for a customer; each item comes through the product dialog and the product list;
''' saving asks what was paid, stores the document and opens its preview.
''' </summary>
Public Class SprzedazTests
    Implements IDisposable

    ''' <summary>
    ''' Ids of the customer and the two products that Dane inserts. They are shared by every test of
    ''' the class and stay 0 until the first Dane call, which is how Dane knows to insert them only
    ''' once.
    ''' </summary>
    Private Shared mKlient As Long
    Private Shared mTowar1 As Long
    Private Shared mTowar2 As Long

    ' The toolkit's own dialogs (page setup before the preview, the update check's message when
    ' offline) are answered with OK while each test runs.
    Private ReadOnly mDialogi As Timer = Potwierdzaj()

    ''' <summary>Each test leaves only the main window open.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopped first, so that no OK is sent to a dialog while the windows below are being
        ' closed.
        mDialogi.Stop()
        ' These are handlers a test registered for a window that never came up. Stopping them here
        ' keeps them from answering a window of the next test.
        For Each z As Timer In mCzekajace
            z.Stop()
        Next
        mCzekajace.Clear()
        ' Every MDI child a test left open is closed: documents, lists and dialogs. DoEvents then
        ' lets the closes finish before the next test starts.
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        For Each f As Form In glo.MdiChildren
            f.Close()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shared because Czekaj is Shared. It holds the timers that Okna.Obsluz returns, and Dispose
    ''' stops them and empties it after each test.
    ''' </summary>
    Private Shared ReadOnly mCzekajace As New List(Of Timer)

    ''' <summary>Okna.Obsluz, remembered so that a window a test never saw is not answered by the next.</summary>
    Private Shared Sub Czekaj(Of T As Form)(akcja As Action(Of T))
        ' The handler must be registered before the click that shows the window. Showing a modal
        ' window blocks that click until the handler has answered it.
        mCzekajace.Add(Okna.Obsluz(Of T)(Sub(f)
                                             ' A message that came up over the window meanwhile is answered first.
                                             Do While ZamknijKomunikat()
                                                 Application.DoEvents()
                                             Loop
                                             akcja(f)
                                         End Sub))
    End Sub

    ''' <summary>A customer and two products (23% and 8%) of this test class's own.</summary>
    Private Shared Sub Dane()
        ' A nonzero customer id means an earlier test of this run already inserted the rows, so
        ' they are not inserted twice.
        If mKlient <> 0 Then Return
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim k As New Fakturka.cKontrahent(b)
        k.Nazwa = "Klient Sprzedaz" : k.Indeks = "KSPRZ" : k.Nip = "1112223344"
        k.Ulica = "Polna 1" : k.KodPoczt = "00-001" : k.Miejscowosc = "Warszawa"
        k.Nowy()
        ' The new customer's id is read back through the index KSPRZ set above.
        mKlient = CLng(b.Wartosc("id", "klienci", " where indeks='KSPRZ'"))
        ' The net/gross prices 10.00/12.30 and 100.00/108.00 match the 23% and 8% rates from which
        ' the tests' expected sums are computed.
        mTowar1 = Towar(b, "Towar A", "TSA", 1, 10D, 12.3D)
        mTowar2 = Towar(b, "Towar B", "TSB", 2, 100D, 108D)
        ' Each helper opens its own cBaza from Wspolne.Baza and closes it when done.
        b.zamknijBaze()
    End Sub

    Private Shared Function Towar(b As Fakturka.cBaza, nazwa As String, indeks As String, vat As Long, cena As Decimal, cenab As Decimal) As Long
        Dim t As New Fakturka.cTowar(b)
        t.Nazwa = nazwa : t.Indeks = indeks : t.Jm = "szt" : t.Vat = vat
        t.Cena = cena : t.Cenab = cenab : t.Pkwiu = "" : t.Gw = ""
        t.Nowy()
        ' The product's id is read back by its index, so each index passed here must differ.
        Return CLng(b.Wartosc("id", "towar", " where indeks='" & indeks & "'"))
    End Function

    ''' <summary>Opens the kind from the main window's menu item and answers the customer list.</summary>
    Private Shared Function Otworz(menu As String, Optional klient As Boolean = True) As Fakturka.frmDokument
        Dane()
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Czekaj(Of Fakturka.frmListKontrahentow)(Sub(l)
                                                          ' With klient False the list is closed without a
                                                          ' choice, which leaves the document's customer id at
                                                          ' 0.
                                                          If klient Then Wybierz(Pole(Of DataGrid)(l, "_Tabelka"), mKlient) : Zdarzenie(l, "btUzyj_Click") Else l.Close()
                                                      End Sub)
        ' The leading underscore reaches the field behind a WithEvents member, which Pole reads by
        ' name. PerformClick runs the menu handler, which opens the document window and then the
        ' customer list.
        Pole(Of MenuItem)(glo, "_" & menu).PerformClick()
        Application.DoEvents()
        ' mDokument is the document window that the menu handler just opened.
        Return glo.mDokument
    End Function

    ''' <summary>Adds an item through the product dialog: product, quantity and discount.</summary>
    Private Shared Sub Dodaj(d As Fakturka.frmDokument, towar As Long, ilosc As String, rabat As String)
        ' Plain sales use frmDodajTowar. Margin and currency documents call the generic overload
        ' with their own dialog type.
        Dodaj(Of Fakturka.frmDodajTowar)(d, towar, ilosc, rabat)
    End Sub

    Private Shared Sub Dodaj(Of TOkno As Form)(d As Fakturka.frmDokument, towar As Long, ilosc As String, rabat As String, Optional zakup As String = Nothing)
        ' Handlers nest in the order the windows open. The document's Dodaj opens the product
        ' list, and the list's Use button opens the item dialog. So each handler registers the
        ' next window's handler before pressing the button that shows it.
        Czekaj(Of Fakturka.frmListaTowarow)(
            Sub(l)
                Wybierz(Pole(Of DataGrid)(l, "_Tabelka"), towar)
                Czekaj(Of TOkno)(Sub(t)
                                         Dim il As TextBox = Pole(Of TextBox)(t, "_txtIlosc")
                                         il.Text = ilosc
                                         ' The Leave handler is run as a focus change would run
                                         ' it, because setting Text here moves no focus.
                                         Zdarzenie(t, "txtIlosc_Leave")
                                         ' Only the margin test passes a purchase price, and its
                                         ' dialog type has that field.
                                         If zakup IsNot Nothing Then
                                             Pole(Of Control)(t, "_txtCenaZakupu").Text = zakup
                                             Zdarzenie(t, "txtCenaZakupu_Leave")
                                         End If
                                         Pole(Of Control)(t, "_txtRabat").Text = rabat
                                         ' btDodaj on the item dialog adds the line. The product
                                         ' list's Use click runs after this handler returns.
                                         Zdarzenie(t, "btDodaj_Click")
                                     End Sub)
                Zdarzenie(l, "btUzyj_Click")
            End Sub)
        ' This click blocks until the handlers above have answered both the product list and the
        ' item dialog.
        Zdarzenie(d, "btDodaj_Click")
    End Sub

    ''' <summary>
    ''' Answers the toolkit's own dialogs on the way to the preview (page setup, message boxes)
    ''' with OK, as the user does, until stopped.
    ''' </summary>
    Private Shared Function Potwierdzaj() As Timer
        ' Every 300 ms, any visible modal toolkit dialog is given OK. The timer runs from the
        ' field initializer until Dispose stops it.
        Dim zegar As New Timer With {.Interval = 300}
        AddHandler zegar.Tick, Sub() ZamknijKomunikat()
        zegar.Start()
        Return zegar
    End Function

    Private Shared Function ZamknijKomunikat() As Boolean
        For Each f As Form In Application.OpenForms
            ' Only visible modal forms from the System.Windows.Forms namespace are answered, so
            ' the program's own dialogs are left to the Czekaj handlers.
            If f.Visible AndAlso f.Modal AndAlso f.GetType().Namespace = "System.Windows.Forms" Then
                ' Setting DialogResult on a modal form ends its ShowDialog. One form is answered
                ' per call, and the True result tells a caller to look again.
                f.DialogResult = DialogResult.OK
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>Saves as the Zapisz button does, answering the paid dialog with the amount given.</summary>
    Private Shared Function Zapisz(d As Fakturka.frmDokument, zaplacono As String) As Long
        ' The handler is registered before the click, because the save asks for the paid amount in
        ' a modal dialog.
        Czekaj(Of Fakturka.frmZaplacono)(Sub(z)
                                                  z.txtZaplacono.Text = zaplacono
                                                  Zdarzenie(z, "btZapisz_Click")
                                              End Sub)
        Zdarzenie(d, "btZapisz_Click")
        ' DoEvents lets the preview that the save opens come up before the new id is read.
        Application.DoEvents()
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        ' The newest document is taken as the one just saved. If the save stored nothing, this is
        ' the id of an earlier document.
        Dim id As Long = CLng(b.Wartosc("max(id)", "dok", ""))
        b.zamknijBaze()
        Return id
    End Function

    Private Shared Function Kwota(tekst As String) As Decimal
        ' The " zł" suffix and any spaces are removed, so "231,30 zł" becomes "231,30". CDec reads
        ' that with the current culture's decimal comma.
        Return CDec(tekst.Replace(" zł", "").Replace(" ", ""))
    End Function

    <Fact>
    Public Sub FakturaSumsNumberItemsVatReopenAndPayment()
        ' The customer left empty first: saving stores nothing.
        Dim przed As String = Wartosc("count(*)", "dok", "")
        Dim d As Fakturka.frmDokument = Otworz("mnuFaktura", False)
        Assert.Equal(0L, d.idK)
        ' Without a customer (idK 0), the save stores no document, so the dok count is unchanged.
        Zdarzenie(d, "btZapisz_Click")
        Assert.Equal(przed, Wartosc("count(*)", "dok", ""))
        ' Cancel closes the unsaved window, so the next Otworz gets a fresh document.
        Zdarzenie(d, "btAnuluj_Click")

        d = Otworz("mnuFaktura")
        Dodaj(d, mTowar1, "3", "0")
        Dodaj(d, mTowar2, "2", "10")
        ' 3 × 10.00 at 23% and 2 × 90.00 at 8%: net 210.00, VAT 6.90 + 14.40, gross 231.30.
        Assert.Equal(210D, Kwota(d.txtNetto.Text))
        Assert.Equal(21.3D, Kwota(d.txtVat.Text))
        Assert.Equal(231.3D, Kwota(d.txtBrutto.Text))
        ' The number the form proposes before saving must become the name the document is stored
        ' under.
        Dim nr As String = Pole(Of TextBox)(d, "_txtNrDok").Text
        Dim id As Long = Zapisz(d, "0")
        Assert.Equal(nr, Wartosc("nazwa", "dok", " where id=" & id))
        Assert.StartsWith("FV/", nr)
        Assert.Equal(231.3D, CDec(Wartosc("brutto", "dok", " where id=" & id)))
        ' Two items give two rows in dane and, being at two rates, two rows in vat. The 8% row
        ' holds 2 × 90.00 × 8% = 14.40.
        Assert.Equal("2", Wartosc("count(*)", "dane", " where nrdok=" & id))
        Assert.Equal("2", Wartosc("count(*)", "vat", " where iddok=" & id))
        Assert.Equal(14.4D, CDec(Wartosc("vat", "vat", " where iddok=" & id & " and vatnazwa='8%'")))
        ' Printed through the document preview, with the amount in words.
        Dim w As New Fakturka.wydrukDokument(Wspolne.Baza(), id, Wspolne.Glowne(), False)
        ' Slownie is private, so it is called by reflection with the gross 231.30 and 0 as its
        ' second argument. The thirty-one of 231 must appear in the words.
        Dim slownie As String = CStr(w.GetType().GetMethod("Slownie", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(w, New Object() {231.3D, 0L}))
        Assert.Contains("trzydzieści jeden", slownie)
        ' Podglad shows the preview. The page setup dialog before it is answered by mDialogi.
        Assert.True(w.Podglad())

        ' Reopened as the document list opens it: the same number, sums and items.
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        ' The reopened window follows the list's order: ID is set before Show, and Odpal runs
        ' after Show.
        Dim r As New Fakturka.frmDokument(Wspolne.Baza(), glo)
        r.ID = id
        r.MdiParent = glo
        r.Show()
        r.Odpal()
        Assert.Equal(nr, Pole(Of TextBox)(r, "_txtNrDok").Text)
        Assert.Equal(231.3D, Kwota(r.txtBrutto.Text))
        ' tTabela is the form's private item table. Two rows mean both items came back.
        Assert.Equal(2, Pole(Of DataTable)(r, "tTabela").Rows.Count)
        r.Close()

        ' Paid in full through frmOplac: the document is marked paid.
        Dim o As New Fakturka.frmOplac(Wspolne.Baza(), CStr(id), glo)
        Czekaj(Of Fakturka.frmOplac)(Sub(f)
                                              f.txtZaplacono.Text = "231,30"
                                              Zdarzenie(f, "btKasa_Click")
                                          End Sub)
        o.ShowDialog()
        ' Paying the full 231,30 stores zaplacony as 1 and zaplacono as the amount paid.
        Assert.Equal("1", Wartosc("zaplacony", "dok", " where id=" & id))
        Assert.Equal(231.3D, CDec(Wartosc("zaplacono", "dok", " where id=" & id)))
    End Sub

    <Fact>
    Public Sub CorrectionStoresTheDifference()
        Dim d As Fakturka.frmDokument = Otworz("mnuFaktura")
        Dodaj(d, mTowar1, "3", "0")
        Dodaj(d, mTowar2, "2", "10")
        Dim id As Long = Zapisz(d, "0")
        ' As the document list's Koryguj opens it.
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        ' The document list is opened first, because the correction window is given it as its
        ' caller through Wywolanie.
        Pole(Of MenuItem)(glo, "_mnuListaDok").PerformClick()
        Dim k As New Fakturka.frmKorekta(Wspolne.Baza(), glo)
        k.Wywolanie = glo.mListaDok
        k.MdiParent = glo
        k.ID = id
        k.Show()
        ' Odpalk runs after ID and Show are set, in the order the document list uses.
        k.Odpalk(False)
        ' The first item goes from 3 to 1: net -20.00, VAT -4.60, gross -24.60.
        Pole(Of DataGrid)(k, "_grid").CurrentRowIndex = 0
        Czekaj(Of Fakturka.frmDodajTowar)(Sub(t)
                                                   t.txtIlosc.Text = "1"
                                                   Zdarzenie(t, "txtIlosc_Leave")
                                                   Zdarzenie(t, "btDodaj_Click")
                                               End Sub)
        ' btZmien opens the item dialog for the selected row, and the handler above answers it
        ' with quantity 1.
        Zdarzenie(k, "btZmien_Click")
        Pole(Of TextBox)(k, "_txtZmiana").Text = "Zwrot"
        Zdarzenie(k, "btZapisz_Click")
        ' The original's korekta column holds the correction's id. "0" would mean no correction
        ' was stored.
        Dim kid As String = Wartosc("korekta", "dok", " where id=" & id)
        Assert.NotEqual("0", kid)
        Assert.StartsWith("KFV/", Wartosc("nazwa", "dok", " where id=" & kid))
        Assert.Equal(-24.6D, CDec(Wartosc("brutto", "dok", " where id=" & kid)))
        Assert.Equal(-20D, CDec(Wartosc("netto", "dok", " where id=" & kid)))
    End Sub

    ''' <summary>
    ''' Each query opens and closes its own connection and returns the value as a string, so counts
    ''' are compared as text such as "2".
    ''' </summary>
    Private Shared Function Wartosc(sql As String, tabela As String, warunek As String) As String
        Dim b As Fakturka.cBaza = Wspolne.Baza()
        Dim w As String = CStr(b.Wartosc(sql, tabela, warunek))
        b.zamknijBaze()
        Return w
    End Function

    <Fact>
    Public Sub EachKindKeepsItsOwnNumberSeries()
        ' Faktura VAT MP, Rachunek uproszczony, Proforma and Paragon each draw from their own type's format and counter.
        Dim nazwy As New List(Of String)
        ' mnuProforma appears twice so that two consecutive proformas can be checked to share one
        ' counter. The other kinds are checked only for their format.
        For Each m As String In {"menuFakturaMP", "menuRachunekUproszczony", "mnuProforma", "mnuProforma", "menuParagon"}
            Dim d As Fakturka.frmDokument = Otworz(m)
            Dodaj(d, mTowar1, "1", "0")
            Dodaj(d, mTowar2, "1", "0")
            ' Each document's stored name is read right after its own save.
            nazwy.Add(Wartosc("nazwa", "dok", " where id=" & Zapisz(d, "0")))
        Next
        Assert.Matches("^FVMP/\d+/\d\d$", nazwy(0))
        Assert.Matches("^RU/\d+/\d\d$", nazwy(1))
        ' The number is the middle part: "PR/7/yy" gives 7, so the next proforma must be "PR/8/yy"
        ' with the current two-digit year.
        Dim n1 As Integer = CInt(nazwy(2).Split("/"c)(1))
        Assert.Equal("PR/" & (n1 + 1) & "/" & Now.ToString("yy"), nazwy(3))
        Assert.Matches("^P/\d+/\d\d$", nazwy(4))
    End Sub

    <Fact>
    Public Sub RachunekCarriesNoVat()
        Dim d As Fakturka.frmDokument = Otworz("menuRachunek")
        Dodaj(d, mTowar1, "3", "0")
        Dodaj(d, mTowar2, "2", "10")
        ' These are the invoice test's items, but without VAT, so gross equals net: 3 × 10.00 + 2
        ' × 90.00 = 210.00.
        Assert.Equal(0D, Kwota(d.txtVat.Text))
        Assert.Equal(210D, Kwota(d.txtBrutto.Text))
        Dim id As Long = Zapisz(d, "0")
        ' Items are stored with the rate name NP instead of a percentage.
        Assert.Equal("NP", Wartosc("vat", "dane", " where nrdok=" & id))
        Assert.Equal(210D, CDec(Wartosc("brutto", "dok", " where id=" & id)))
    End Sub

    <Fact>
    Public Sub MarginInvoiceKeepsPurchaseTotals()
        Dim d As Fakturka.frmDokument = Otworz("mnuMarza")
        ' Margin documents are entered in gross prices, with the purchase price per item.
        Dodaj(Of Fakturka.frmDodajTowar_marza)(d, mTowar1, "3", "0", "8,50")
        Dodaj(Of Fakturka.frmDodajTowar_marza)(d, mTowar2, "2", "0", "90,00")
        ' The products' gross prices are used: 3 × 12.30 + 2 × 108.00 = 36.90 + 216.00 = 252.90.
        Assert.Equal(36.9D + 216D, Kwota(d.txtBrutto.Text))
        Dim id As Long = Zapisz(d, "0")
        Assert.StartsWith("FM/", Wartosc("nazwa", "dok", " where id=" & id))
        ' 3 × 8.50 + 2 × 90.00 bought.
        Assert.Equal(205.5D, CDec(Wartosc("brutto_zakup", "dok", " where id=" & id)))
        ' Each item keeps its own purchase total: Towar A is 3 × 8.50 = 25.50.
        Assert.Equal(25.5D, CDec(Wartosc("brutto_zakup", "dane", " where nrdok=" & id & " and idtow=" & mTowar1)))
    End Sub

    ''' <summary>
    ''' The margin item dialog takes a lone minus left in the quantity or the sale price as 0, and
    ''' a sale price typed against an unreadable list price as no discount, without throwing.
    ''' </summary>
    <Fact>
    Public Sub MarginItemDialogTakesALoneMinusAndNoListPrice()
        Dim d As Fakturka.frmDokument = Otworz("mnuMarza")
        ' In gross prices, as margin documents open, and then in net prices.
        For Each tryb As Integer In {1, 0}
            ' Each pass sets the document's mode before the dialog opens: index 1 first, then 0.
            Pole(Of ComboBox)(d, "_cbCzyBrutto").SelectedIndex = tryb
            ' Failures inside the dialog are kept here. The dialog is still cancelled, and the
            ' assertion after it reports them.
            Dim blad As Exception = Nothing
            Dim rabat As String = Nothing
            Czekaj(Of Fakturka.frmListaTowarow)(
                Sub(l)
                    Wybierz(Pole(Of DataGrid)(l, "_Tabelka"), mTowar1)
                    Czekaj(Of Fakturka.frmDodajTowar_marza)(Sub(t)
                                                                Try
                                                                    ' First a lone minus in quantity and sale price,
                                                                    ' then an empty list price, then a sale price of 5.
                                                                    Pole(Of Control)(t, "_txtIlosc").Text = "-"
                                                                    Zdarzenie(t, "txtIlosc_Leave")
                                                                    Pole(Of Control)(t, "_txtSprzedaz").Text = "-"
                                                                    Zdarzenie(t, "txtSprzedaz_Leave")
                                                                    Pole(Of Control)(t, "_txtCena").Text = ""
                                                                    Zdarzenie(t, "txtCena_Leave")
                                                                    Pole(Of Control)(t, "_txtSprzedaz").Text = "5"
                                                                    Zdarzenie(t, "txtSprzedaz_Leave")
                                                                    ' The discount is read after the last Leave handler
                                                                    ' has run.
                                                                    rabat = Pole(Of Control)(t, "_txtRabat").Text
                                                                Catch ex As Exception
                                                                    blad = ex
                                                                End Try
                                                                ' The dialog is cancelled in both passes, so no item
                                                                ' is added to the document.
                                                                Zdarzenie(t, "btAnuluj_Click")
                                                            End Sub)
                    Zdarzenie(l, "btUzyj_Click")
                End Sub)
            Zdarzenie(d, "btDodaj_Click")
            Assert.Null(blad)
            ' No discount, shown with four decimals and the decimal comma.
            Assert.Equal("0,0000", rabat)
        Next
    End Sub

    <Fact>
    Public Sub AdvanceInvoiceAndFinalInvoiceOfAnOrder()
        Dim z As Fakturka.frmDokument = Otworz("mnuZamowienie")
        Dodaj(z, mTowar1, "3", "0")
        Dodaj(z, mTowar2, "2", "10")
        Dim zam As Long = Zapisz(z, "0")
        ' An advance of 100.00 on the order of 231.30, as the document list's payment does.
        Pole(Of MenuItem)(Wspolne.Glowne(), "_mnuListaDok").PerformClick()
        ' A last argument of 0 issues a new advance for the order's id. The editing case in a
        ' later test passes 1 with an advance's own id.
        Dim zal As New Fakturka.frmZaliczka(Wspolne.Baza(), CInt(zam), 0)
        Czekaj(Of Fakturka.frmZaliczka)(Sub(f)
                                            Pole(Of TextBox)(f, "_txtZaliczka").Text = "100,00"
                                            Zdarzenie(f, "txtZaliczka_Leave")
                                            Zdarzenie(f, "btWystaw_Click")
                                        End Sub)
        ' ShowDialog blocks until the handler's btWystaw click has run.
        zal.ShowDialog()
        ' The advance is the newest document flagged iszaliczka and linked to the order through
        ' idzam.
        Dim idZal As String = Wartosc("max(id)", "dok", " where idzam=" & zam & " and iszaliczka=1")
        Assert.StartsWith("FZAL/", Wartosc("nazwa", "dok", " where id=" & idZal))
        Assert.Equal(100D, CDec(Wartosc("brutto", "dok", " where id=" & idZal)))
        ' Issuing the advance records its 100.00 as paid on the order.
        Assert.Equal(100D, CDec(Wartosc("zaplacono", "dok", " where id=" & zam)))
        ' The final invoice made from the order carries only what the advance left.
        Dim glo As Fakturka.frmGlo = Wspolne.Glowne()
        Dim k As New Fakturka.frmDokument(Wspolne.Baza(), glo)
        k.MdiParent = glo
        k.ID = zam
        k.Show()
        ' The order is loaded first, and only then turned into an invoice by Dok_na_FV.
        k.Odpal()
        k.Dok_na_FV(CInt(zam))
        ' The order's gross less the advance: 231.30 − 100.00 = 131.30.
        Assert.Equal(131.3D, Kwota(k.txtBrutto.Text))
        Dim fv As Long = Zapisz(k, "0")
        Assert.StartsWith("FV/", Wartosc("nazwa", "dok", " where id=" & fv))
        Assert.Equal(131.3D, CDec(Wartosc("brutto", "dok", " where id=" & fv)))
        ' The final invoice keeps the order's id in idzam.
        Assert.Equal(CStr(zam), Wartosc("idzam", "dok", " where id=" & fv))
    End Sub

    <Fact>
    Public Sub AdvanceCorrectionStoresTheDifference()
        Dim z As Fakturka.frmDokument = Otworz("mnuZamowienie")
        Dodaj(z, mTowar1, "3", "0")
        Dodaj(z, mTowar2, "2", "10")
        Dim zam As Long = Zapisz(z, "0")
        Pole(Of MenuItem)(Wspolne.Glowne(), "_mnuListaDok").PerformClick()
        Dim zal As New Fakturka.frmZaliczka(Wspolne.Baza(), CInt(zam), 0)
        Czekaj(Of Fakturka.frmZaliczka)(Sub(f)
                                            Pole(Of TextBox)(f, "_txtZaliczka").Text = "100,00"
                                            Zdarzenie(f, "txtZaliczka_Leave")
                                            Zdarzenie(f, "btWystaw_Click")
                                        End Sub)
        zal.ShowDialog()
        Dim idZal As String = Wartosc("max(id)", "dok", " where idzam=" & zam & " and iszaliczka=1")
        ' As the document list's Koryguj opens it for an advance invoice: the advance goes from
        ' 100.00 to 80.00; an empty reason is refused first.
        Dim przed As String = Wartosc("max(id)", "dok", "")
        Dim bezPrzyczyny As String = Nothing
        ' The correction window is opened with the advance's id, not the order's.
        Dim k As New Fakturka.frmZaliczkaKorekta(Wspolne.Baza(), CInt(idZal), 0)
        Czekaj(Of Fakturka.frmZaliczkaKorekta)(Sub(f)
                                                   Pole(Of TextBox)(f, "_txtZaliczkaKorekta").Text = "80"
                                                   Zdarzenie(f, "txtZaliczkaKorekta_Leave")
                                                   Zdarzenie(f, "btWystaw_Click")
                                                   ' Read between the two clicks. The first click, with
                                                   ' no reason given, must not add a document.
                                                   bezPrzyczyny = Wartosc("max(id)", "dok", "")
                                                   Pole(Of TextBox)(f, "_txtPrzyczyna").Text = "Mniejsza zaliczka"
                                                   Zdarzenie(f, "btWystaw_Click")
                                               End Sub)
        k.ShowDialog()
        Assert.Equal(przed, bezPrzyczyny)
        Dim kid As String = Wartosc("korekta", "dok", " where id=" & idZal)
        Assert.NotEqual("0", kid)
        Assert.StartsWith("FKZAL/", Wartosc("nazwa", "dok", " where id=" & kid))
        ' The correction stores the difference: 80.00 − 100.00 = −20.00.
        Assert.Equal(-20D, CDec(Wartosc("brutto", "dok", " where id=" & kid)))
        Assert.Equal(idZal, Wartosc("skorygowany", "dok", " where id=" & kid))
        ' Its VAT lines share the difference out over the advance's rates.
        Assert.Equal(-20D, CDec(Wartosc("sum(brutto)", "vat", " where iddok=" & kid)))
        ' The order now counts 80.00 paid.
        Assert.Equal(80D, CDec(Wartosc("zaplacono", "dok", " where id=" & zam)))
    End Sub

    <Fact>
    Public Sub EditingAnAdvanceOrItsCorrectionKeepsItsPayment()
        Dim z As Fakturka.frmDokument = Otworz("mnuZamowienie")
        Dodaj(z, mTowar1, "3", "0")
        Dim zam As Long = Zapisz(z, "0")
        Pole(Of MenuItem)(Wspolne.Glowne(), "_mnuListaDok").PerformClick()
        Dim zal As New Fakturka.frmZaliczka(Wspolne.Baza(), CInt(zam), 0)
        Czekaj(Of Fakturka.frmZaliczka)(Sub(f)
                                            Pole(Of TextBox)(f, "_txtZaliczka").Text = "20,00"
                                            Zdarzenie(f, "txtZaliczka_Leave")
                                            Zdarzenie(f, "btWystaw_Click")
                                        End Sub)
        zal.ShowDialog()
        Dim idZal As String = Wartosc("max(id)", "dok", " where idzam=" & zam & " and iszaliczka=1")
        ' The receipt linked to the advance in finanse_poz must be the same one after the advance
        ' is saved again.
        Dim kp As String = Wartosc("poz_f_id", "finanse_poz", " where dok_id=" & idZal)
        ' As the document list's Edycja opens an advance invoice: saved again unchanged, it stays
        ' paid by its receipt, and the receipt stays settled.
        zal = New Fakturka.frmZaliczka(Wspolne.Baza(), CInt(idZal), 1)
        ' Saved again without any change.
        Czekaj(Of Fakturka.frmZaliczka)(Sub(f) Zdarzenie(f, "btWystaw_Click"))
        zal.ShowDialog()
        Assert.Equal(kp, Wartosc("poz_f_id", "finanse_poz", " where dok_id=" & idZal))
        Assert.Equal(20D, CDec(Wartosc("zaplacono", "dok", " where id=" & idZal)))
        ' A dorozliczenia of 0 means nothing is left to settle on the receipt.
        Assert.Equal(0D, CDec(Wartosc("dorozliczenia", "finanse", " where id=" & kp)))

        ' The same for a correction of the advance, opened for editing and saved again.
        Dim k As New Fakturka.frmZaliczkaKorekta(Wspolne.Baza(), CInt(idZal), 0)
        Czekaj(Of Fakturka.frmZaliczkaKorekta)(Sub(f)
                                                   Pole(Of TextBox)(f, "_txtZaliczkaKorekta").Text = "15"
                                                   Zdarzenie(f, "txtZaliczkaKorekta_Leave")
                                                   Pole(Of TextBox)(f, "_txtPrzyczyna").Text = "Mniejsza zaliczka"
                                                   Zdarzenie(f, "btWystaw_Click")
                                               End Sub)
        k.ShowDialog()
        ' kid is the correction's id, read from the advance's korekta column.
        Dim kid As String = Wartosc("korekta", "dok", " where id=" & idZal)
        Dim kw As String = Wartosc("poz_f_id", "finanse_poz", " where dok_id=" & kid)
        ' Mode 1 with the correction's own id opens it for editing.
        k = New Fakturka.frmZaliczkaKorekta(Wspolne.Baza(), CInt(kid), 1)
        Czekaj(Of Fakturka.frmZaliczkaKorekta)(Sub(f) Zdarzenie(f, "btWystaw_Click"))
        k.ShowDialog()
        Assert.Equal(kw, Wartosc("poz_f_id", "finanse_poz", " where dok_id=" & kid))
        ' The correction is paid by the difference: 15.00 − 20.00 = −5.00.
        Assert.Equal(-5D, CDec(Wartosc("zaplacono", "dok", " where id=" & kid)))
        Assert.Equal(0D, CDec(Wartosc("dorozliczenia", "finanse", " where id=" & kw)))
    End Sub

    <Fact>
    Public Sub CurrencyInvoiceNeedsRateAndStoresBothCurrencies()
        Dim d As Fakturka.frmDokument = Otworz("mnuFaktwwalucie")
        ' Currency, rate and the rate's date are set before any item is added.
        Pole(Of TextBox)(d, "_txtWaluta").Text = "EUR"
        Pole(Of TextBox)(d, "_txtKurs").Text = "4,0000"
        Pole(Of Control)(d, "_txtZdnia").Text = Now.Date.ToShortDateString
        Dodaj(Of Fakturka.frmDodajTowar_waluta)(d, mTowar1, "3", "0")
        Dodaj(Of Fakturka.frmDodajTowar_waluta)(d, mTowar2, "2", "10")
        ' Prices are divided by the rate: 30.00 + 180.00 zł net at 4 = 52.50 EUR.
        Assert.Equal(52.5D, Kwota(d.txtNetto.Text.Replace(" EUR", "")))
        ' An empty rate is refused with a message and nothing is stored.
        Dim przed As String = Wartosc("max(id)", "dok", "")
        ' An empty rate makes the save refuse, so max(id) must not change.
        Pole(Of TextBox)(d, "_txtKurs").Text = ""
        Zdarzenie(d, "btZapisz_Click")
        Assert.Equal(przed, Wartosc("max(id)", "dok", ""))
        ' The rate is restored before the save that is meant to store the document.
        Pole(Of TextBox)(d, "_txtKurs").Text = "4,0000"
        Dim id As Long = Zapisz(d, "0")
        Dim waluta As Decimal = CDec(Wartosc("brutto_waluta", "dok", " where id=" & id))
        Assert.Equal(Kwota(d.txtBrutto.Text.Replace(" EUR", "")), waluta)
        ' The stored złoty gross is the currency gross times the rate 4.
        Assert.Equal(waluta * 4D, CDec(Wartosc("brutto", "dok", " where id=" & id)))
        Assert.Equal("EUR", Wartosc("waluta", "dok", " where id=" & id))
    End Sub

End Class
