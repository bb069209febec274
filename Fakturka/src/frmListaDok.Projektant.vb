Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Wszystkie dokumenty")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListaDok))
        Me.btDrukuj = New System.Windows.Forms.Button
        Me.btEdycja = New System.Windows.Forms.Button
        Me.btDodaj = New System.Windows.Forms.Button
        Me.Tabelka = New DataGridLista
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.mnuWplataBank = New System.Windows.Forms.MenuItem
        Me.mnuWplataKasa = New System.Windows.Forms.MenuItem
        Me.mnuOplac = New System.Windows.Forms.MenuItem
        Me.mnuFakturaKoncowa = New System.Windows.Forms.MenuItem
        Me.mnuPasek = New System.Windows.Forms.MenuItem
        Me.mnuProwizje = New System.Windows.Forms.MenuItem
        Me.btUsun = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btKorekta = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.ContextMenu3 = New System.Windows.Forms.ContextMenu
        Me.mnuFaktura = New System.Windows.Forms.MenuItem
        Me.menuFakturaVatNaPodstawie = New System.Windows.Forms.MenuItem
        Me.mnuProforma = New System.Windows.Forms.MenuItem
        Me.menuProformaNaPodstawie = New System.Windows.Forms.MenuItem
        Me.mnuZamowienie = New System.Windows.Forms.MenuItem
        Me.mnuZamowienienaPostawie = New System.Windows.Forms.MenuItem
        Me.mnuFakturaZaliczkowa = New System.Windows.Forms.MenuItem
        Me.menuFakturaMP = New System.Windows.Forms.MenuItem
        Me.menuMarza = New System.Windows.Forms.MenuItem
        Me.menuFMnaPodstawie = New System.Windows.Forms.MenuItem
        Me.menuRachunekUproszczony = New System.Windows.Forms.MenuItem
        Me.menuRUPnaPodstawie = New System.Windows.Forms.MenuItem
        Me.menuParagon = New System.Windows.Forms.MenuItem
        Me.mnuFVW = New System.Windows.Forms.MenuItem
        Me.menuFVWnaPodstawie = New System.Windows.Forms.MenuItem
        Me.mnuProfromawWalucie = New System.Windows.Forms.MenuItem
        Me.mnuWDT = New System.Windows.Forms.MenuItem
        Me.menuWDTnaPodstawie = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.menuRachunek = New System.Windows.Forms.MenuItem
        Me.menuRachuneknapodstawie = New System.Windows.Forms.MenuItem
        Me.mnuRachunekwWalucie = New System.Windows.Forms.MenuItem
        Me.mnuProformaRachunek = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mnuGwarancja = New System.Windows.Forms.MenuItem
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.menuZPrzelewem = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuDrukSer = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.menuKopia = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuDoPdf = New System.Windows.Forms.MenuItem
        Me.mnuWyslij = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuSprzedazZaOkres = New System.Windows.Forms.MenuItem
        Me.menuZestawieniProform = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuNierozliczoneDokumenty = New System.Windows.Forms.MenuItem
        Me.menuNieProformy = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuRejestry = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.mnuNadruknakoperte = New System.Windows.Forms.MenuItem
        Me.mnuKopertySer = New System.Windows.Forms.MenuItem
        Me.mnuNadanie = New System.Windows.Forms.MenuItem
        Me.mnuEtykieta = New System.Windows.Forms.MenuItem
        Me.czas = New System.Windows.Forms.Timer(Me.components)
        Me.lbSzukaj = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.trDrzewoKategorii = New System.Windows.Forms.TreeView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.DataView1 = New System.Data.DataView
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btDrukuj
        '
        Me.btDrukuj.Image = My.Resources.Resources.icon_drukuj
        Me.btDrukuj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDrukuj.Location = New System.Drawing.Point(418, 6)
        Me.btDrukuj.Name = "btDrukuj"
        Me.btDrukuj.Size = New System.Drawing.Size(80, 58)
        Me.btDrukuj.TabIndex = 15
        Me.btDrukuj.Text = "Wydruk (F12)"
        Me.btDrukuj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDrukuj, "Wyduki zestawień")
        '
        'btEdycja
        '
        Me.btEdycja.Image = My.Resources.Resources.icon_edytuj
        Me.btEdycja.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btEdycja.Location = New System.Drawing.Point(160, 6)
        Me.btEdycja.Name = "btEdycja"
        Me.btEdycja.Size = New System.Drawing.Size(80, 58)
        Me.btEdycja.TabIndex = 14
        Me.btEdycja.Text = "Edytuj (F4)"
        Me.btEdycja.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btEdycja, "Edyduj dokument")
        '
        'btDodaj
        '
        Me.btDodaj.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btDodaj.Image = My.Resources.Resources.icon_dodajf
        Me.btDodaj.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btDodaj.Location = New System.Drawing.Point(8, 6)
        Me.btDodaj.Name = "btDodaj"
        Me.btDodaj.Size = New System.Drawing.Size(80, 58)
        Me.btDodaj.TabIndex = 12
        Me.btDodaj.Text = "Dodaj (F2)"
        Me.btDodaj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btDodaj, "Dodaj nowy dokument")
        '
        'Tabelka
        '
        Me.Tabelka.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabelka.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Tabelka.CaptionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.CaptionVisible = False
        Me.Tabelka.DataMember = ""
        Me.Tabelka.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tabelka.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Tabelka.Location = New System.Drawing.Point(150, 0)
        Me.Tabelka.Name = "Tabelka"
        Me.Tabelka.ReadOnly = True
        Me.Tabelka.RowHeaderWidth = 15
        Me.Tabelka.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Tabelka.Size = New System.Drawing.Size(638, 359)
        Me.Tabelka.TabIndex = 11
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuWplataBank, Me.mnuWplataKasa, Me.mnuOplac, Me.mnuFakturaKoncowa, Me.mnuPasek, Me.mnuProwizje})
        '
        'mnuWplataBank
        '
        Me.mnuWplataBank.Index = 0
        Me.mnuWplataBank.Text = "Wpłata bank"
        Me.mnuWplataBank.Visible = False
        '
        'mnuWplataKasa
        '
        Me.mnuWplataKasa.Index = 1
        Me.mnuWplataKasa.Text = "Wpłata kasa"
        Me.mnuWplataKasa.Visible = False
        '
        'mnuOplac
        '
        Me.mnuOplac.Index = 2
        Me.mnuOplac.Text = "Opłać"
        '
        'mnuFakturaKoncowa
        '
        Me.mnuFakturaKoncowa.Index = 3
        Me.mnuFakturaKoncowa.Text = "Faktura końcowa"
        Me.mnuFakturaKoncowa.Visible = False
        '
        'mnuPasek
        '
        Me.mnuPasek.Index = 4
        Me.mnuPasek.Text = "-"
        Me.mnuPasek.Visible = False
        '
        'mnuProwizje
        '
        Me.mnuProwizje.Index = 5
        Me.mnuProwizje.Text = "Prowizja"
        Me.mnuProwizje.Visible = False
        '
        'btUsun
        '
        Me.btUsun.Image = My.Resources.Resources.icon_usun
        Me.btUsun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btUsun.Location = New System.Drawing.Point(246, 6)
        Me.btUsun.Name = "btUsun"
        Me.btUsun.Size = New System.Drawing.Size(80, 58)
        Me.btUsun.TabIndex = 13
        Me.btUsun.Text = "Usuń (F8)"
        Me.btUsun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btUsun, "Usuń wybrany dokument")
        '
        'btKorekta
        '
        Me.btKorekta.Image = My.Resources.Resources.icon_korekta
        Me.btKorekta.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btKorekta.Location = New System.Drawing.Point(332, 6)
        Me.btKorekta.Name = "btKorekta"
        Me.btKorekta.Size = New System.Drawing.Size(80, 58)
        Me.btKorekta.TabIndex = 16
        Me.btKorekta.Text = "Korekta (F5)"
        Me.btKorekta.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.btKorekta, "Koryguj wybrany dokument")
        '
        'Button1
        '
        Me.Button1.ContextMenu = Me.ContextMenu3
        Me.Button1.Image = My.Resources.Resources.icon_wiecej
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button1.Location = New System.Drawing.Point(94, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(60, 58)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Więcej"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.Button1, "Dodaj nowy dokument")
        '
        'ContextMenu3
        '
        Me.ContextMenu3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFaktura, Me.menuFakturaVatNaPodstawie, Me.mnuProforma, Me.menuProformaNaPodstawie, Me.mnuZamowienie, Me.mnuZamowienienaPostawie, Me.mnuFakturaZaliczkowa, Me.menuFakturaMP, Me.menuMarza, Me.menuFMnaPodstawie, Me.menuRachunekUproszczony, Me.menuRUPnaPodstawie, Me.menuParagon, Me.mnuFVW, Me.menuFVWnaPodstawie, Me.mnuProfromawWalucie, Me.mnuWDT, Me.menuWDTnaPodstawie, Me.MenuItem19, Me.menuRachunek, Me.menuRachuneknapodstawie, Me.mnuRachunekwWalucie, Me.mnuProformaRachunek, Me.MenuItem20, Me.mnuGwarancja})
        '
        'mnuFaktura
        '
        Me.mnuFaktura.Index = 0
        Me.mnuFaktura.Text = "Faktura"
        '
        'menuFakturaVatNaPodstawie
        '
        Me.menuFakturaVatNaPodstawie.Enabled = False
        Me.menuFakturaVatNaPodstawie.Index = 1
        Me.menuFakturaVatNaPodstawie.Text = "Faktura na podstawie"
        '
        'mnuProforma
        '
        Me.mnuProforma.Enabled = False
        Me.mnuProforma.Index = 2
        Me.mnuProforma.Text = "Proforma"
        '
        'menuProformaNaPodstawie
        '
        Me.menuProformaNaPodstawie.Enabled = False
        Me.menuProformaNaPodstawie.Index = 3
        Me.menuProformaNaPodstawie.Text = "Proforma na podstawie"
        '
        'mnuZamowienie
        '
        Me.mnuZamowienie.Enabled = False
        Me.mnuZamowienie.Index = 4
        Me.mnuZamowienie.Text = "Zamówienie"
        '
        'mnuZamowienienaPostawie
        '
        Me.mnuZamowienienaPostawie.Enabled = False
        Me.mnuZamowienienaPostawie.Index = 5
        Me.mnuZamowienienaPostawie.Text = "Zamówienie na podstawie"
        '
        'mnuFakturaZaliczkowa
        '
        Me.mnuFakturaZaliczkowa.Enabled = False
        Me.mnuFakturaZaliczkowa.Index = 6
        Me.mnuFakturaZaliczkowa.Text = "Faktura zaliczkowa"
        '
        'menuFakturaMP
        '
        Me.menuFakturaMP.Enabled = False
        Me.menuFakturaMP.Index = 7
        Me.menuFakturaMP.Text = "Faktura VAT MP"
        Me.menuFakturaMP.Visible = False
        '
        'menuMarza
        '
        Me.menuMarza.Enabled = False
        Me.menuMarza.Index = 8
        Me.menuMarza.Text = "Faktura marża"
        '
        'menuFMnaPodstawie
        '
        Me.menuFMnaPodstawie.Enabled = False
        Me.menuFMnaPodstawie.Index = 9
        Me.menuFMnaPodstawie.Text = "Faktura marża na podstawie"
        '
        'menuRachunekUproszczony
        '
        Me.menuRachunekUproszczony.Enabled = False
        Me.menuRachunekUproszczony.Index = 10
        Me.menuRachunekUproszczony.Text = "Rachunek uproszczony"
        '
        'menuRUPnaPodstawie
        '
        Me.menuRUPnaPodstawie.Enabled = False
        Me.menuRUPnaPodstawie.Index = 11
        Me.menuRUPnaPodstawie.Text = "Rachunek uproszczony na podstawie"
        '
        'menuParagon
        '
        Me.menuParagon.Enabled = False
        Me.menuParagon.Index = 12
        Me.menuParagon.Text = "Paragon"
        '
        'mnuFVW
        '
        Me.mnuFVW.Enabled = False
        Me.mnuFVW.Index = 13
        Me.mnuFVW.Text = "Faktura w walucie"
        '
        'menuFVWnaPodstawie
        '
        Me.menuFVWnaPodstawie.Enabled = False
        Me.menuFVWnaPodstawie.Index = 14
        Me.menuFVWnaPodstawie.Text = "Faktura w walucie na podstawie"
        '
        'mnuProfromawWalucie
        '
        Me.mnuProfromawWalucie.Enabled = False
        Me.mnuProfromawWalucie.Index = 15
        Me.mnuProfromawWalucie.Text = "Proforma w walucie"
        '
        'mnuWDT
        '
        Me.mnuWDT.Enabled = False
        Me.mnuWDT.Index = 16
        Me.mnuWDT.Text = "Wewnątrzwspólnotowa dostawa towaru"
        '
        'menuWDTnaPodstawie
        '
        Me.menuWDTnaPodstawie.Enabled = False
        Me.menuWDTnaPodstawie.Index = 17
        Me.menuWDTnaPodstawie.Text = "Wewnątrzwspólnotowa dostawa towaru na podstawie"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 18
        Me.MenuItem19.Text = "-"
        '
        'menuRachunek
        '
        Me.menuRachunek.Enabled = False
        Me.menuRachunek.Index = 19
        Me.menuRachunek.Text = "Rachunek"
        '
        'menuRachuneknapodstawie
        '
        Me.menuRachuneknapodstawie.Enabled = False
        Me.menuRachuneknapodstawie.Index = 20
        Me.menuRachuneknapodstawie.Text = "Rachunek na podstawie"
        '
        'mnuRachunekwWalucie
        '
        Me.mnuRachunekwWalucie.Enabled = False
        Me.mnuRachunekwWalucie.Index = 21
        Me.mnuRachunekwWalucie.Text = "Rachunek w walucie"
        '
        'mnuProformaRachunek
        '
        Me.mnuProformaRachunek.Enabled = False
        Me.mnuProformaRachunek.Index = 22
        Me.mnuProformaRachunek.Text = "Proforma"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 23
        Me.MenuItem20.Text = "-"
        '
        'mnuGwarancja
        '
        Me.mnuGwarancja.Enabled = False
        Me.mnuGwarancja.Index = 24
        Me.mnuGwarancja.Text = "Gwarancja"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem8, Me.MenuItem1, Me.menuZPrzelewem, Me.MenuItem7, Me.mnuDrukSer, Me.MenuItem10, Me.menuKopia, Me.MenuItem9, Me.mnuDoPdf, Me.mnuWyslij, Me.MenuItem11, Me.MenuItem13, Me.MenuItem2, Me.mnuSprzedazZaOkres, Me.menuZestawieniProform, Me.MenuItem4, Me.mnuNierozliczoneDokumenty, Me.menuNieProformy, Me.MenuItem6, Me.mnuRejestry, Me.MenuItem21, Me.mnuNadruknakoperte, Me.mnuKopertySer, Me.mnuNadanie, Me.mnuEtykieta})
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 0
        Me.MenuItem8.Text = "pdf"
        Me.MenuItem8.Visible = False
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.Text = "Podgląd wydruku"
        '
        'menuZPrzelewem
        '
        Me.menuZPrzelewem.Enabled = False
        Me.menuZPrzelewem.Index = 2
        Me.menuZPrzelewem.Text = "Podgląd wydruku (przelew)"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "Drukuj dokument"
        '
        'mnuDrukSer
        '
        Me.mnuDrukSer.Enabled = False
        Me.mnuDrukSer.Index = 4
        Me.mnuDrukSer.Text = "Drukowanie seryjne"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 5
        Me.MenuItem10.Text = "Drukuj dokument (Orginał/Kopia)"
        Me.MenuItem10.Visible = False
        '
        'menuKopia
        '
        Me.menuKopia.Index = 6
        Me.menuKopia.Text = "Drukuj dokument (Kopia)"
        Me.menuKopia.Visible = False
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 7
        Me.MenuItem9.Text = "Drukuj dokument (Duplikat)"
        '
        'mnuDoPdf
        '
        Me.mnuDoPdf.Enabled = False
        Me.mnuDoPdf.Index = 8
        Me.mnuDoPdf.Text = "Zapisz dokument (pdf)"
        '
        'mnuWyslij
        '
        Me.mnuWyslij.Enabled = False
        Me.mnuWyslij.Index = 9
        Me.mnuWyslij.Text = "Wyślij dokument przez email"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 10
        Me.MenuItem11.Text = "-"
        '
        'MenuItem13
        '
        Me.MenuItem13.Enabled = False
        Me.MenuItem13.Index = 11
        Me.MenuItem13.Text = "Wydruki dla paczki"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 12
        Me.MenuItem2.Text = "-"
        '
        'mnuSprzedazZaOkres
        '
        Me.mnuSprzedazZaOkres.Index = 13
        Me.mnuSprzedazZaOkres.Text = "Sprzedaż za okres"
        '
        'menuZestawieniProform
        '
        Me.menuZestawieniProform.Enabled = False
        Me.menuZestawieniProform.Index = 14
        Me.menuZestawieniProform.Text = "Zestawienie proform"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 15
        Me.MenuItem4.Text = "-"
        '
        'mnuNierozliczoneDokumenty
        '
        Me.mnuNierozliczoneDokumenty.Enabled = False
        Me.mnuNierozliczoneDokumenty.Index = 16
        Me.mnuNierozliczoneDokumenty.Text = "Nierozliczone dokumenty"
        '
        'menuNieProformy
        '
        Me.menuNieProformy.Enabled = False
        Me.menuNieProformy.Index = 17
        Me.menuNieProformy.Text = "Nierozliczone proformy"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 18
        Me.MenuItem6.Text = "-"
        '
        'mnuRejestry
        '
        Me.mnuRejestry.Enabled = False
        Me.mnuRejestry.Index = 19
        Me.mnuRejestry.Text = "Rejestr VAT dokumentów sprzedaży "
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 20
        Me.MenuItem21.Text = "-"
        '
        'mnuNadruknakoperte
        '
        Me.mnuNadruknakoperte.Index = 21
        Me.mnuNadruknakoperte.Text = "Nadruk na kopertę"
        '
        'mnuKopertySer
        '
        Me.mnuKopertySer.Enabled = False
        Me.mnuKopertySer.Index = 22
        Me.mnuKopertySer.Text = "Nadruk na koperty seryjny"
        '
        'mnuNadanie
        '
        Me.mnuNadanie.Enabled = False
        Me.mnuNadanie.Index = 23
        Me.mnuNadanie.Text = "Wydruk potwierdzenia nadania "
        '
        'mnuEtykieta
        '
        Me.mnuEtykieta.Enabled = False
        Me.mnuEtykieta.Index = 24
        Me.mnuEtykieta.Text = "Wydruk etykiety adresowej"
        '
        'czas
        '
        Me.czas.Interval = 10000
        '
        'lbSzukaj
        '
        Me.lbSzukaj.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSzukaj.Location = New System.Drawing.Point(58, 70)
        Me.lbSzukaj.Name = "lbSzukaj"
        Me.lbSzukaj.Size = New System.Drawing.Size(734, 20)
        Me.lbSzukaj.TabIndex = 19
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Szukaj"
        '
        'trDrzewoKategorii
        '
        Me.trDrzewoKategorii.Dock = System.Windows.Forms.DockStyle.Left
        Me.trDrzewoKategorii.Location = New System.Drawing.Point(0, 0)
        Me.trDrzewoKategorii.Name = "trDrzewoKategorii"
        TreeNode1.Name = ""
        TreeNode1.Text = "Wszystkie dokumenty"
        Me.trDrzewoKategorii.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.trDrzewoKategorii.Size = New System.Drawing.Size(150, 359)
        Me.trDrzewoKategorii.TabIndex = 21
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.Tabelka)
        Me.Panel1.Controls.Add(Me.trDrzewoKategorii)
        Me.Panel1.Location = New System.Drawing.Point(8, 96)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 359)
        Me.Panel1.TabIndex = 22
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(150, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1, 359)
        Me.Splitter1.TabIndex = 0
        Me.Splitter1.TabStop = False
        '
        'frmListaDok
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(804, 461)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbSzukaj)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btKorekta)
        Me.Controls.Add(Me.btDrukuj)
        Me.Controls.Add(Me.btEdycja)
        Me.Controls.Add(Me.btDodaj)
        Me.Controls.Add(Me.btUsun)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmListaDok"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Lista dokumentów sprzedaży"
        CType(Me.Tabelka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
    ''' <summary>
    ''' Reloads the grid by querying dok for types whose typdok.rodzaj is 0, copying the recordset
    ''' into myDataSet through an OleDbDataAdapter, and binding Tabelka to the result.
    ''' </summary>
    Public Sub NoweDane()
        Dim RS As New ADODB.Recordset
        Dim DA As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        Dim FiltrKalendarz As String = ""
        ' With a positive year count, only documents from January 1 of (current year minus count
        ' plus one) are listed: 1 shows the current year, 2 adds the previous one.
        If mDanePodstawowe.IleLatWyswietalc > 0 Then
            Dim bezpocz = Now.Date
            Dim pocz_Miesiac As Date
            Dim pocz_rok As Date
            ' Moves back to day 1 of the current month. For example, day 15 minus 14 days gives
            ' day 1, and the next line does the same with months, so month 3 minus 2 months gives
            ' month 1.
            pocz_Miesiac = bezpocz.AddDays(-bezpocz.Day + 1)
            pocz_rok = pocz_Miesiac.AddMonths(-pocz_Miesiac.Month + 1)
            Dim pocz_lat = pocz_rok.AddYears(-mDanePodstawowe.IleLatWyswietalc + 1)
            ' The date literal is built from the culture's date text, with dots swapped for
            ' slashes.
            FiltrKalendarz = " and wyst>=#" + Replace(pocz_lat, ".", "/") + "#"
        End If
        ' The payment column shows 'Tak' only when zaplacony is 1; null or any other value shows
        ' 'Nie'.
        RS.Open("select id,nazwa,wyst as data,termin,nazwak as kontrahent, nip,brutto,IIf(IsNull([zaplacony]), 'Nie',IIf(([zaplacony]=1), 'Tak','Nie' ) ) as rozl,korekta,skorygowany,pesel,indeks,typ,iskoncowa from dok  where typ in (select id from typdok where rodzaj=0) " + FiltrKalendarz + " order by wyst desc,id desc, nr desc  ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)
        Try
            ' A new DataSet on each reload keeps Fill from adding the fresh rows to the table from
            ' the previous load.
            myDataSet = New DataSet
        Catch
        End Try
        ' Fill and SetDataBinding below must use the same table name.
        DA.Fill(myDataSet, RS, "Customers")

        Tabelka.SetDataBinding(myDataSet, "Customers")
        Tabelka.Focus()
    End Sub


    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        ' The print menu opens 20 pixels left of and 42 pixels below the clicked button's top-left
        ' corner.
        Dim drukowanie As Point = New Point(-20, 42)
        ContextMenu1.Show(CType(sender, System.Windows.Forms.Control), drukowanie)
    End Sub

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click

        ' Only licence 1 uses the configured default type; other licences and unknown codes add
        ' via DodajC.
        If mDanePodstawowe.Licencja = 1 Then
            ' Codes are matched against a fixed set of abbreviations. An empty or unlisted default
            ' falls to the Else branch.
            Dim sdok As String = mDanePodstawowe.DomyslnyDokument
            If sdok = "FV" Then
                DodajC()
            ElseIf sdok = "FPV" Then
                DodajP()
            ElseIf sdok = "FM" Then
                DodajFM()
            ElseIf sdok = "RUP" Then
                DodajRachunekUproszczony()
            ElseIf sdok = "PAR" Then
                DodajParagon()
            ElseIf sdok = "FVW" Then
                DodajFVW()
            ElseIf sdok = "PFW" Then
                DodajProformawWalucie()
            ElseIf sdok = "WDT" Then
                DodajWDT()
            ElseIf sdok = "RAC" Then
                DodajRachunek()
            ElseIf sdok = "RAW" Then
                DodajRachunekwWalucie()
            ElseIf sdok = "PRR" Then
                DodajProformaRachunek()
            ElseIf sdok = "ZAM" Then
                DodajZamowienie()
            Else
                DodajC()
            End If

        Else

            DodajC()
        End If


    End Sub


End Class
