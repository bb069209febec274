Partial Public Class frmGlo
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGlo))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuDane = New System.Windows.Forms.MenuItem
        Me.mnuParametry = New System.Windows.Forms.MenuItem
        Me.mnuUstawienia = New System.Windows.Forms.MenuItem
        Me.mnuArchiwizacja = New System.Windows.Forms.MenuItem
        Me.mnuPasek1 = New System.Windows.Forms.MenuItem
        Me.mnuZamianaHasla = New System.Windows.Forms.MenuItem
        Me.mnuUzytkownicy = New System.Windows.Forms.MenuItem
        Me.mnuZnajdzBaze = New System.Windows.Forms.MenuItem
        Me.mnuSynchronizacja = New System.Windows.Forms.MenuItem
        Me.mnuSyncht = New System.Windows.Forms.MenuItem
        Me.mnuSynchd = New System.Windows.Forms.MenuItem
        Me.mnuZmian = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuWyjscie = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuFaktura = New System.Windows.Forms.MenuItem
        Me.mnuProforma = New System.Windows.Forms.MenuItem
        Me.mnuZamowienie = New System.Windows.Forms.MenuItem
        Me.mnuFaktZaliczkowa = New System.Windows.Forms.MenuItem
        Me.menuFakturaMP = New System.Windows.Forms.MenuItem
        Me.mnuMarza = New System.Windows.Forms.MenuItem
        Me.menuParagon = New System.Windows.Forms.MenuItem
        Me.mnuFaktwwalucie = New System.Windows.Forms.MenuItem
        Me.mnuProformawWalucie = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.menuRachunekUproszczony = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.menuRachunek = New System.Windows.Forms.MenuItem
        Me.mnuKorekta = New System.Windows.Forms.MenuItem
        Me.mnuRachunekWWalucie = New System.Windows.Forms.MenuItem
        Me.mnuProformaRachunek = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuListaDok = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.menuGw = New System.Windows.Forms.MenuItem
        Me.mnuZakupy = New System.Windows.Forms.MenuItem
        Me.mnuNowyZakup = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuListaZakupów = New System.Windows.Forms.MenuItem
        Me.mnuZamowienia = New System.Windows.Forms.MenuItem
        Me.mnuZamowienieObce = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.mnuListaZamowien = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuTowar = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuListaTow = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuUstawTow = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuKontrahent = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.mnuListaKon = New System.Windows.Forms.MenuItem
        Me.mnuKasa = New System.Windows.Forms.MenuItem
        Me.mnuListaFinanse = New System.Windows.Forms.MenuItem
        Me.mnuListaKP = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.mnuHandlowcy = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.mnuKilometrowka = New System.Windows.Forms.MenuItem
        Me.menuKlSamochody = New System.Windows.Forms.MenuItem
        Me.menuKlTrasy = New System.Windows.Forms.MenuItem
        Me.menuKlKoszty = New System.Windows.Forms.MenuItem
        Me.menuKlKilometrowka = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuPrzelew = New System.Windows.Forms.MenuItem
        Me.mnuUrzad = New System.Windows.Forms.MenuItem
        Me.mnuZUS = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuStawkiVat = New System.Windows.Forms.MenuItem
        Me.mnuFormyPlatnosci = New System.Windows.Forms.MenuItem
        Me.mnuOkno = New System.Windows.Forms.MenuItem
        Me.MenuKaskada = New System.Windows.Forms.MenuItem
        Me.menuSasiadujaco = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.mnuPomoc = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.menuZakup = New System.Windows.Forms.MenuItem
        Me.mnuAktywacja = New System.Windows.Forms.MenuItem
        Me.mnuDeaktywacja = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuOProg = New System.Windows.Forms.MenuItem
        Me.statusBar = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.picBox = New System.Windows.Forms.PictureBox
        Me.Pasek = New System.Windows.Forms.ToolBar
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.tbDokument = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.tbKartoteka = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.tbPrzelewy = New System.Windows.Forms.ToolBarButton
        Me.conPrzelewy = New System.Windows.Forms.ContextMenu
        Me.mnuCPrzelewy = New System.Windows.Forms.MenuItem
        Me.mnuCUS = New System.Windows.Forms.MenuItem
        Me.mnuCZUS = New System.Windows.Forms.MenuItem
        Me.btDokumenty = New System.Windows.Forms.Button
        Me.btTowary = New System.Windows.Forms.Button
        Me.btKontrahenci = New System.Windows.Forms.Button
        Me.btPrzelewy = New System.Windows.Forms.Button
        Me.btZakupy = New System.Windows.Forms.Button
        Me.openMDB = New System.Windows.Forms.OpenFileDialog
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.HelpPro = New System.Windows.Forms.HelpProvider
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BtNoty = New System.Windows.Forms.Button
        Me.btKasa = New System.Windows.Forms.Button
        Me.btKilometrowka = New System.Windows.Forms.Button
        Me.conKilometrowka = New System.Windows.Forms.ContextMenu
        Me.mnuSamochodyP = New System.Windows.Forms.MenuItem
        Me.mnuTrasyP = New System.Windows.Forms.MenuItem
        Me.mnuKosztyP = New System.Windows.Forms.MenuItem
        Me.mnuKilometrowkaP = New System.Windows.Forms.MenuItem
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblWersja = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.mnuZakupy, Me.mnuZamowienia, Me.MenuItem8, Me.MenuItem14, Me.mnuKasa, Me.MenuItem23, Me.mnuHandlowcy, Me.mnuKilometrowka, Me.MenuItem3, Me.MenuItem4, Me.mnuOkno, Me.MenuItem18})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDane, Me.mnuParametry, Me.mnuUstawienia, Me.mnuArchiwizacja, Me.mnuPasek1, Me.mnuZamianaHasla, Me.mnuUzytkownicy, Me.mnuZnajdzBaze, Me.mnuSynchronizacja, Me.mnuSyncht, Me.mnuSynchd, Me.mnuZmian, Me.MenuItem6, Me.mnuWyjscie})
        Me.MenuItem1.Text = "&Operacje"
        '
        'mnuDane
        '
        Me.mnuDane.Index = 0
        Me.mnuDane.Text = "Dane firmy"
        '
        'mnuParametry
        '
        Me.mnuParametry.Index = 1
        Me.mnuParametry.Text = "Parametry"
        '
        'mnuUstawienia
        '
        Me.mnuUstawienia.Index = 2
        Me.mnuUstawienia.Text = "Ustawienia wydruku"
        Me.mnuUstawienia.Visible = False
        '
        'mnuArchiwizacja
        '
        Me.mnuArchiwizacja.Index = 3
        Me.mnuArchiwizacja.Text = "Archiwizacja"
        '
        'mnuPasek1
        '
        Me.mnuPasek1.Index = 4
        Me.mnuPasek1.Text = "-"
        Me.mnuPasek1.Visible = False
        '
        'mnuZamianaHasla
        '
        Me.mnuZamianaHasla.Index = 5
        Me.mnuZamianaHasla.Text = "Zmiana hasła"
        Me.mnuZamianaHasla.Visible = False
        '
        'mnuUzytkownicy
        '
        Me.mnuUzytkownicy.Index = 6
        Me.mnuUzytkownicy.Text = "Użytkownicy"
        Me.mnuUzytkownicy.Visible = False
        '
        'mnuZnajdzBaze
        '
        Me.mnuZnajdzBaze.Index = 7
        Me.mnuZnajdzBaze.Text = "Znajdz bazę danych"
        Me.mnuZnajdzBaze.Visible = False
        '
        'mnuSynchronizacja
        '
        Me.mnuSynchronizacja.Index = 8
        Me.mnuSynchronizacja.Text = "Synchronizacja kontrahenci"
        Me.mnuSynchronizacja.Visible = False
        '
        'mnuSyncht
        '
        Me.mnuSyncht.Index = 9
        Me.mnuSyncht.Text = "Synchronizacja towary"
        Me.mnuSyncht.Visible = False
        '
        'mnuSynchd
        '
        Me.mnuSynchd.Index = 10
        Me.mnuSynchd.Text = "Synchronizacja dokumenty"
        Me.mnuSynchd.Visible = False
        '
        'mnuZmian
        '
        Me.mnuZmian.Index = 11
        Me.mnuZmian.Text = "Zmień klient/serwer"
        Me.mnuZmian.Visible = False
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 12
        Me.MenuItem6.Text = "-"
        '
        'mnuWyjscie
        '
        Me.mnuWyjscie.Index = 13
        Me.mnuWyjscie.Text = "&Wyjście"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFaktura, Me.mnuProforma, Me.mnuZamowienie, Me.mnuFaktZaliczkowa, Me.menuFakturaMP, Me.mnuMarza, Me.menuParagon, Me.mnuFaktwwalucie, Me.mnuProformawWalucie, Me.MenuItem28, Me.menuRachunekUproszczony, Me.MenuItem34, Me.menuRachunek, Me.mnuKorekta, Me.mnuRachunekWWalucie, Me.mnuProformaRachunek, Me.MenuItem5, Me.mnuListaDok, Me.MenuItem15, Me.menuGw})
        Me.MenuItem2.Text = "Sprzedaż"
        '
        'mnuFaktura
        '
        Me.mnuFaktura.Index = 0
        Me.mnuFaktura.Shortcut = System.Windows.Forms.Shortcut.ShiftF7
        Me.mnuFaktura.Text = "&Faktura"
        '
        'mnuProforma
        '
        Me.mnuProforma.Enabled = False
        Me.mnuProforma.Index = 1
        Me.mnuProforma.Text = "Proforma"
        '
        'mnuZamowienie
        '
        Me.mnuZamowienie.Enabled = False
        Me.mnuZamowienie.Index = 2
        Me.mnuZamowienie.Text = "Zamówienie"
        '
        'mnuFaktZaliczkowa
        '
        Me.mnuFaktZaliczkowa.Enabled = False
        Me.mnuFaktZaliczkowa.Index = 3
        Me.mnuFaktZaliczkowa.Text = "Faktura zaliczkowa"
        '
        'menuFakturaMP
        '
        Me.menuFakturaMP.Enabled = False
        Me.menuFakturaMP.Index = 4
        Me.menuFakturaMP.Text = "Faktura VAT MP"
        Me.menuFakturaMP.Visible = False
        '
        'mnuMarza
        '
        Me.mnuMarza.Enabled = False
        Me.mnuMarza.Index = 5
        Me.mnuMarza.Text = "Faktura marża"
        '
        'menuParagon
        '
        Me.menuParagon.Enabled = False
        Me.menuParagon.Index = 6
        Me.menuParagon.Text = "Paragon"
        '
        'mnuFaktwwalucie
        '
        Me.mnuFaktwwalucie.Enabled = False
        Me.mnuFaktwwalucie.Index = 7
        Me.mnuFaktwwalucie.Text = "Faktura w walucie"
        '
        'mnuProformawWalucie
        '
        Me.mnuProformawWalucie.Enabled = False
        Me.mnuProformawWalucie.Index = 8
        Me.mnuProformawWalucie.Text = "Proforma w walucie"
        '
        'MenuItem28
        '
        Me.MenuItem28.Enabled = False
        Me.MenuItem28.Index = 9
        Me.MenuItem28.Text = "Wewnątrzwspólnotowa dostawa towaru"
        '
        'menuRachunekUproszczony
        '
        Me.menuRachunekUproszczony.Enabled = False
        Me.menuRachunekUproszczony.Index = 10
        Me.menuRachunekUproszczony.Text = "Rachunek uproszczony"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 11
        Me.MenuItem34.Text = "-"
        '
        'menuRachunek
        '
        Me.menuRachunek.Enabled = False
        Me.menuRachunek.Index = 12
        Me.menuRachunek.Text = "Rachunek"
        '
        'mnuKorekta
        '
        Me.mnuKorekta.Enabled = False
        Me.mnuKorekta.Index = 13
        Me.mnuKorekta.Text = "Korekta Faktury"
        Me.mnuKorekta.Visible = False
        '
        'mnuRachunekWWalucie
        '
        Me.mnuRachunekWWalucie.Enabled = False
        Me.mnuRachunekWWalucie.Index = 14
        Me.mnuRachunekWWalucie.Text = "Rachunek w walucie"
        '
        'mnuProformaRachunek
        '
        Me.mnuProformaRachunek.Enabled = False
        Me.mnuProformaRachunek.Index = 15
        Me.mnuProformaRachunek.Text = "Proforma"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 16
        Me.MenuItem5.Text = "-"
        '
        'mnuListaDok
        '
        Me.mnuListaDok.Index = 17
        Me.mnuListaDok.Shortcut = System.Windows.Forms.Shortcut.ShiftF2
        Me.mnuListaDok.Text = "Lista dokumentów"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 18
        Me.MenuItem15.Text = "-"
        '
        'menuGw
        '
        Me.menuGw.Enabled = False
        Me.menuGw.Index = 19
        Me.menuGw.Text = "Lista gwarancji"
        '
        'mnuZakupy
        '
        Me.mnuZakupy.Enabled = False
        Me.mnuZakupy.Index = 2
        Me.mnuZakupy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNowyZakup, Me.MenuItem19, Me.mnuListaZakupów})
        Me.mnuZakupy.Text = "Zakupy"
        '
        'mnuNowyZakup
        '
        Me.mnuNowyZakup.Index = 0
        Me.mnuNowyZakup.Text = "Nowy zakup"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 1
        Me.MenuItem19.Text = "-"
        '
        'mnuListaZakupów
        '
        Me.mnuListaZakupów.Index = 2
        Me.mnuListaZakupów.Text = "Lista zakupów"
        '
        'mnuZamowienia
        '
        Me.mnuZamowienia.Index = 3
        Me.mnuZamowienia.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuZamowienieObce, Me.MenuItem33, Me.mnuListaZamowien})
        Me.mnuZamowienia.Text = "Zamówienia"
        Me.mnuZamowienia.Visible = False
        '
        'mnuZamowienieObce
        '
        Me.mnuZamowienieObce.Index = 0
        Me.mnuZamowienieObce.Text = "Zamówienie obce"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 1
        Me.MenuItem33.Text = "-"
        '
        'mnuListaZamowien
        '
        Me.mnuListaZamowien.Index = 2
        Me.mnuListaZamowien.Text = "Lista zamówień"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 4
        Me.MenuItem8.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTowar, Me.MenuItem10, Me.mnuListaTow, Me.MenuItem30, Me.MenuItem12, Me.mnuUstawTow})
        Me.MenuItem8.Text = "Towary"
        '
        'mnuTowar
        '
        Me.mnuTowar.Index = 0
        Me.mnuTowar.Shortcut = System.Windows.Forms.Shortcut.ShiftF8
        Me.mnuTowar.Text = "Nowy towar"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 1
        Me.MenuItem10.Text = "-"
        '
        'mnuListaTow
        '
        Me.mnuListaTow.Index = 2
        Me.mnuListaTow.Shortcut = System.Windows.Forms.Shortcut.ShiftF3
        Me.mnuListaTow.Text = "Lista towarów"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 3
        Me.MenuItem30.Text = "Kategorie"
        Me.MenuItem30.Visible = False
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 4
        Me.MenuItem12.Text = "-"
        Me.MenuItem12.Visible = False
        '
        'mnuUstawTow
        '
        Me.mnuUstawTow.Index = 5
        Me.mnuUstawTow.Text = "Ustawienia"
        Me.mnuUstawTow.Visible = False
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 5
        Me.MenuItem14.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuKontrahent, Me.MenuItem16, Me.mnuListaKon})
        Me.MenuItem14.Text = "Kontrahenci"
        '
        'mnuKontrahent
        '
        Me.mnuKontrahent.Index = 0
        Me.mnuKontrahent.Shortcut = System.Windows.Forms.Shortcut.ShiftF9
        Me.mnuKontrahent.Text = "Nowy Kontrahent"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 1
        Me.MenuItem16.Text = "-"
        '
        'mnuListaKon
        '
        Me.mnuListaKon.Index = 2
        Me.mnuListaKon.Shortcut = System.Windows.Forms.Shortcut.ShiftF4
        Me.mnuListaKon.Text = "Lista Kontrahentów"
        '
        'mnuKasa
        '
        Me.mnuKasa.Enabled = False
        Me.mnuKasa.Index = 6
        Me.mnuKasa.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuListaFinanse, Me.mnuListaKP})
        Me.mnuKasa.Text = "Finanse"
        '
        'mnuListaFinanse
        '
        Me.mnuListaFinanse.Index = 0
        Me.mnuListaFinanse.Text = "Lista dokumentów finansowych"
        '
        'mnuListaKP
        '
        Me.mnuListaKP.Index = 1
        Me.mnuListaKP.Text = "Lista wpłat nie powiązanych"
        Me.mnuListaKP.Visible = False
        '
        'MenuItem23
        '
        Me.MenuItem23.Enabled = False
        Me.MenuItem23.Index = 7
        Me.MenuItem23.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem29})
        Me.MenuItem23.Text = "Noty"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 0
        Me.MenuItem29.Text = "Lista not korygujących"
        '
        'mnuHandlowcy
        '
        Me.mnuHandlowcy.Enabled = False
        Me.mnuHandlowcy.Index = 8
        Me.mnuHandlowcy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem17})
        Me.mnuHandlowcy.Text = "Handlowcy"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 0
        Me.MenuItem17.Text = "Lista handlowców"
        '
        'mnuKilometrowka
        '
        Me.mnuKilometrowka.Index = 9
        Me.mnuKilometrowka.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuKlSamochody, Me.menuKlTrasy, Me.menuKlKoszty, Me.menuKlKilometrowka})
        Me.mnuKilometrowka.Text = "Kilometrówka"
        '
        'menuKlSamochody
        '
        Me.menuKlSamochody.Enabled = False
        Me.menuKlSamochody.Index = 0
        Me.menuKlSamochody.Text = "Samochody"
        '
        'menuKlTrasy
        '
        Me.menuKlTrasy.Enabled = False
        Me.menuKlTrasy.Index = 1
        Me.menuKlTrasy.Text = "Trasy"
        '
        'menuKlKoszty
        '
        Me.menuKlKoszty.Enabled = False
        Me.menuKlKoszty.Index = 2
        Me.menuKlKoszty.Text = "Koszty"
        '
        'menuKlKilometrowka
        '
        Me.menuKlKilometrowka.Enabled = False
        Me.menuKlKilometrowka.Index = 3
        Me.menuKlKilometrowka.Text = "Kilometrówka"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 10
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPrzelew, Me.mnuUrzad, Me.mnuZUS})
        Me.MenuItem3.Text = "Przelewy"
        '
        'mnuPrzelew
        '
        Me.mnuPrzelew.Index = 0
        Me.mnuPrzelew.Text = "Przelewy i wpłaty"
        '
        'mnuUrzad
        '
        Me.mnuUrzad.Index = 1
        Me.mnuUrzad.Text = "Przelewy do Urzędów Skarbowych"
        '
        'mnuZUS
        '
        Me.mnuZUS.Index = 2
        Me.mnuZUS.Text = "Przelewy do Zakładów Ubezpieczeń Społecznych"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 11
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStawkiVat, Me.mnuFormyPlatnosci})
        Me.MenuItem4.Text = "Słowniki"
        '
        'mnuStawkiVat
        '
        Me.mnuStawkiVat.Index = 0
        Me.mnuStawkiVat.Text = "Stawki VAT"
        '
        'mnuFormyPlatnosci
        '
        Me.mnuFormyPlatnosci.Index = 1
        Me.mnuFormyPlatnosci.Text = "Formy płatności"
        '
        'mnuOkno
        '
        Me.mnuOkno.Index = 12
        Me.mnuOkno.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuKaskada, Me.menuSasiadujaco})
        Me.mnuOkno.Text = "Okno"
        '
        'MenuKaskada
        '
        Me.MenuKaskada.Index = 0
        Me.MenuKaskada.Text = "Kaskada"
        '
        'menuSasiadujaco
        '
        Me.menuSasiadujaco.Index = 1
        Me.menuSasiadujaco.Text = "Sąsiadująco"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 13
        Me.MenuItem18.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPomoc, Me.MenuItem31, Me.MenuItem7, Me.MenuItem9, Me.MenuItem13, Me.MenuItem32, Me.menuZakup, Me.mnuAktywacja, Me.mnuDeaktywacja, Me.MenuItem11, Me.mnuOProg})
        Me.MenuItem18.Text = "O programie"
        '
        'mnuPomoc
        '
        Me.mnuPomoc.Index = 0
        Me.mnuPomoc.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuPomoc.Text = "Pomoc"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 1
        Me.MenuItem31.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.Text = "Co nowego"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 3
        Me.MenuItem9.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 4
        Me.MenuItem13.Text = "Aktualizacja programu przez internet"
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 5
        Me.MenuItem32.Text = "-"
        '
        'menuZakup
        '
        Me.menuZakup.Index = 6
        Me.menuZakup.Text = "Dokonaj zakupu licencji"
        '
        'mnuAktywacja
        '
        Me.mnuAktywacja.Index = 7
        Me.mnuAktywacja.Text = "Aktywacja programu"
        '
        'mnuDeaktywacja
        '
        Me.mnuDeaktywacja.Index = 8
        Me.mnuDeaktywacja.Text = "Deaktywacja licencji"
        Me.mnuDeaktywacja.Visible = False
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 9
        Me.MenuItem11.Text = "-"
        '
        'mnuOProg
        '
        Me.mnuOProg.Index = 10
        Me.mnuOProg.Text = "O Programie"
        '
        'statusBar
        '
        Me.statusBar.Location = New System.Drawing.Point(0, 519)
        Me.statusBar.Name = "statusBar"
        Me.statusBar.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1})
        Me.statusBar.Size = New System.Drawing.Size(973, 0)
        Me.statusBar.TabIndex = 1
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.StatusBarPanel1.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.Raised
        Me.StatusBarPanel1.Icon = CType(resources.GetObject("StatusBarPanel1.Icon"), System.Drawing.Icon)
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Text = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 136
        '
        'picBox
        '
        Me.picBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBox.Location = New System.Drawing.Point(686, 6)
        Me.picBox.Name = "picBox"
        Me.picBox.Size = New System.Drawing.Size(460, 50)
        Me.picBox.TabIndex = 2
        Me.picBox.TabStop = False
        Me.picBox.Visible = False
        '
        'Pasek
        '
        Me.Pasek.AutoSize = False
        Me.Pasek.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton5, Me.tbDokument, Me.ToolBarButton1, Me.tbKartoteka, Me.ToolBarButton2, Me.ToolBarButton4, Me.ToolBarButton3, Me.tbPrzelewy})
        Me.Pasek.ButtonSize = New System.Drawing.Size(74, 60)
        Me.Pasek.DropDownArrows = True
        Me.Pasek.Location = New System.Drawing.Point(0, 0)
        Me.Pasek.Name = "Pasek"
        Me.Pasek.ShowToolTips = True
        Me.Pasek.Size = New System.Drawing.Size(973, 63)
        Me.Pasek.TabIndex = 4
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'tbDokument
        '
        Me.tbDokument.ImageIndex = 0
        Me.tbDokument.Name = "tbDokument"
        Me.tbDokument.Text = "Dokumenty"
        Me.tbDokument.ToolTipText = "Lista dokumentów"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarButton1.Visible = False
        '
        'tbKartoteka
        '
        Me.tbKartoteka.Name = "tbKartoteka"
        Me.tbKartoteka.Text = "Towary"
        Me.tbKartoteka.ToolTipText = "Lista towarów"
        Me.tbKartoteka.Visible = False
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarButton2.Visible = False
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Text = "Kontrahenci"
        Me.ToolBarButton4.ToolTipText = "Lista Kontrahentów"
        Me.ToolBarButton4.Visible = False
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.ToolBarButton3.Visible = False
        '
        'tbPrzelewy
        '
        Me.tbPrzelewy.DropDownMenu = Me.conPrzelewy
        Me.tbPrzelewy.Name = "tbPrzelewy"
        Me.tbPrzelewy.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        Me.tbPrzelewy.Text = "Przelewy"
        Me.tbPrzelewy.ToolTipText = "Lista przelewów"
        Me.tbPrzelewy.Visible = False
        '
        'conPrzelewy
        '
        Me.conPrzelewy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCPrzelewy, Me.mnuCUS, Me.mnuCZUS})
        '
        'mnuCPrzelewy
        '
        Me.mnuCPrzelewy.Index = 0
        Me.mnuCPrzelewy.Text = "Przelewy"
        '
        'mnuCUS
        '
        Me.mnuCUS.Index = 1
        Me.mnuCUS.Text = "Przelewy do US"
        '
        'mnuCZUS
        '
        Me.mnuCZUS.Index = 2
        Me.mnuCZUS.Text = "Przelewy do ZUS"
        '
        'btDokumenty
        '
        Me.btDokumenty.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.btDokumenty.Image = My.Resources.Resources.icon_sprzedaz
        Me.btDokumenty.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDokumenty.Location = New System.Drawing.Point(4, 3)
        Me.btDokumenty.Name = "btDokumenty"
        Me.btDokumenty.Size = New System.Drawing.Size(80, 58)
        Me.btDokumenty.TabIndex = 6
        Me.btDokumenty.Tag = "Lista dokumentów sprzedażowych"
        Me.btDokumenty.Text = "Sprzedaż"
        Me.btDokumenty.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btTowary
        '
        Me.btTowary.FlatAppearance.BorderSize = 0
        Me.btTowary.Image = My.Resources.Resources.icon_towary
        Me.btTowary.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btTowary.Location = New System.Drawing.Point(176, 3)
        Me.btTowary.Name = "btTowary"
        Me.btTowary.Size = New System.Drawing.Size(80, 58)
        Me.btTowary.TabIndex = 8
        Me.btTowary.Tag = "Lista towarów"
        Me.btTowary.Text = "Towary"
        Me.btTowary.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btKontrahenci
        '
        Me.btKontrahenci.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.btKontrahenci.FlatAppearance.BorderSize = 0
        Me.btKontrahenci.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.btKontrahenci.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btKontrahenci.Image = My.Resources.Resources.icon_kontrahenci
        Me.btKontrahenci.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btKontrahenci.Location = New System.Drawing.Point(262, 3)
        Me.btKontrahenci.Name = "btKontrahenci"
        Me.btKontrahenci.Size = New System.Drawing.Size(80, 58)
        Me.btKontrahenci.TabIndex = 8
        Me.btKontrahenci.Tag = "Lista kontrahentów"
        Me.btKontrahenci.Text = "Kontrahenci"
        Me.btKontrahenci.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btPrzelewy
        '
        Me.btPrzelewy.ContextMenu = Me.conPrzelewy
        Me.btPrzelewy.FlatAppearance.BorderSize = 0
        Me.btPrzelewy.Image = My.Resources.Resources.icon_przelewy
        Me.btPrzelewy.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btPrzelewy.Location = New System.Drawing.Point(606, 3)
        Me.btPrzelewy.Name = "btPrzelewy"
        Me.btPrzelewy.Size = New System.Drawing.Size(80, 58)
        Me.btPrzelewy.TabIndex = 12
        Me.btPrzelewy.Tag = "Lista przelewów"
        Me.btPrzelewy.Text = "Przelewy"
        Me.btPrzelewy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btZakupy
        '
        Me.btZakupy.Enabled = False
        Me.btZakupy.FlatAppearance.BorderSize = 0
        Me.btZakupy.Image = My.Resources.Resources.icon_zakupy
        Me.btZakupy.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btZakupy.Location = New System.Drawing.Point(90, 3)
        Me.btZakupy.Name = "btZakupy"
        Me.btZakupy.Size = New System.Drawing.Size(80, 58)
        Me.btZakupy.TabIndex = 7
        Me.btZakupy.Tag = "Lista dokumentów zakupowych"
        Me.btZakupy.Text = "Zakupy"
        Me.btZakupy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'openMDB
        '
        Me.openMDB.Filter = "Baza mega Fakturka|fakturka.mdb"
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'HelpPro
        '
        Me.HelpPro.HelpNamespace = "fakturka.chm"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'BtNoty
        '
        Me.BtNoty.ContextMenu = Me.conPrzelewy
        Me.BtNoty.Enabled = False
        Me.BtNoty.FlatAppearance.BorderSize = 0
        Me.BtNoty.Image = My.Resources.Resources.icon_noty
        Me.BtNoty.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtNoty.Location = New System.Drawing.Point(434, 3)
        Me.BtNoty.Name = "BtNoty"
        Me.BtNoty.Size = New System.Drawing.Size(80, 58)
        Me.BtNoty.TabIndex = 10
        Me.BtNoty.Tag = "Lista przelewów"
        Me.BtNoty.Text = "Noty"
        Me.BtNoty.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btKasa
        '
        Me.btKasa.ContextMenu = Me.conPrzelewy
        Me.btKasa.Enabled = False
        Me.btKasa.FlatAppearance.BorderSize = 0
        Me.btKasa.Image = My.Resources.Resources.icon_kasa
        Me.btKasa.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btKasa.Location = New System.Drawing.Point(348, 3)
        Me.btKasa.Name = "btKasa"
        Me.btKasa.Size = New System.Drawing.Size(80, 58)
        Me.btKasa.TabIndex = 9
        Me.btKasa.Tag = "Lista wpłat i wypłat"
        Me.btKasa.Text = "Finanse"
        Me.btKasa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btKilometrowka
        '
        Me.btKilometrowka.ContextMenu = Me.conKilometrowka
        Me.btKilometrowka.Enabled = False
        Me.btKilometrowka.FlatAppearance.BorderSize = 0
        Me.btKilometrowka.Image = My.Resources.Resources.icon_kilometrowka
        Me.btKilometrowka.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btKilometrowka.Location = New System.Drawing.Point(520, 3)
        Me.btKilometrowka.Name = "btKilometrowka"
        Me.btKilometrowka.Size = New System.Drawing.Size(80, 58)
        Me.btKilometrowka.TabIndex = 11
        Me.btKilometrowka.Tag = "Lista przelewów"
        Me.btKilometrowka.Text = "Kilometrówka"
        Me.btKilometrowka.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'conKilometrowka
        '
        Me.conKilometrowka.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSamochodyP, Me.mnuTrasyP, Me.mnuKosztyP, Me.mnuKilometrowkaP})
        '
        'mnuSamochodyP
        '
        Me.mnuSamochodyP.Index = 0
        Me.mnuSamochodyP.Text = "Samochody"
        '
        'mnuTrasyP
        '
        Me.mnuTrasyP.Index = 1
        Me.mnuTrasyP.Text = "Trasy"
        '
        'mnuKosztyP
        '
        Me.mnuKosztyP.Index = 2
        Me.mnuKosztyP.Text = "Koszty"
        '
        'mnuKilometrowkaP
        '
        Me.mnuKilometrowkaP.Index = 3
        Me.mnuKilometrowkaP.Text = "Kilometrówka"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.lblWersja)
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.btPrzelewy)
        Me.Panel1.Controls.Add(Me.BtNoty)
        Me.Panel1.Controls.Add(Me.btZakupy)
        Me.Panel1.Controls.Add(Me.btKilometrowka)
        Me.Panel1.Controls.Add(Me.btDokumenty)
        Me.Panel1.Controls.Add(Me.btKasa)
        Me.Panel1.Controls.Add(Me.btKontrahenci)
        Me.Panel1.Controls.Add(Me.btTowary)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(973, 63)
        Me.Panel1.TabIndex = 15
        '
        'lblWersja
        '
        Me.lblWersja.AutoSize = True
        Me.lblWersja.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblWersja.ForeColor = System.Drawing.Color.Red
        Me.lblWersja.Location = New System.Drawing.Point(691, 1)
        Me.lblWersja.Name = "lblWersja"
        Me.lblWersja.Size = New System.Drawing.Size(284, 20)
        Me.lblWersja.TabIndex = 14
        Me.lblWersja.Text = "Dostępna jest nowa wersja 1.5.0.0"
        Me.lblWersja.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(692, 28)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(330, 32)
        Me.LinkLabel1.TabIndex = 18
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Dostępny jest nowy program Data Faktury 4.0." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wi" & _
            "ecej na www.veldetix.pl"
        '
        'Timer3
        '
        Me.Timer3.Interval = 10000
        '
        'frmGlo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(973, 519)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.picBox)
        Me.Controls.Add(Me.Pasek)
        Me.Controls.Add(Me.statusBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "frmGlo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mega Fakturka"
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
