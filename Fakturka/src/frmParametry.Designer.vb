<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class frmParametry
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParametry))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFormula = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbTyp = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtNumer = New System.Windows.Forms.TextBox
        Me.btAnuluj = New System.Windows.Forms.Button
        Me.btZapisz = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cbMarza = New System.Windows.Forms.CheckBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.cbSumowanieVAT = New System.Windows.Forms.CheckBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.cbDataDostawy = New System.Windows.Forms.CheckBox
        Me.cbBezOryginal = New System.Windows.Forms.CheckBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.cbMetodaKasowa = New System.Windows.Forms.CheckBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.cbPrzecinkiNaWydruku = New System.Windows.Forms.CheckBox
        Me.cbPrzedRabatem = New System.Windows.Forms.CheckBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtMiejscpoprzecinku = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.cbPodgladD = New System.Windows.Forms.CheckBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.cbOdbiorca = New System.Windows.Forms.CheckBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.cbZaplacono = New System.Windows.Forms.CheckBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cbSzary = New System.Windows.Forms.CheckBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cbVatBezPodpisu = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbBrutto = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbRodzaj = New System.Windows.Forms.ComboBox
        Me.txtIlosc = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.cbSprawdzanieNoweWersji = New System.Windows.Forms.CheckBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.txtJm = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbIleLatWyswietlania = New System.Windows.Forms.ComboBox
        Me.cbAutomatycznieUL = New System.Windows.Forms.CheckBox
        Me.txtVat = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.cbKolorowanieTabeli = New System.Windows.Forms.CheckBox
        Me.cbKolowaniePrzeterminowane = New System.Windows.Forms.CheckBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtPkwiuO = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtWartosc = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtIloscs = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtRabat = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtPkwiu = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtLp = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label37 = New System.Windows.Forms.Label
        Me.cbDomyslnyDokument = New System.Windows.Forms.ComboBox
        Me.txtNazwa = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.cbWyborDrukarki = New System.Windows.Forms.CheckBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txtdruk2 = New System.Windows.Forms.TextBox
        Me.cblista2 = New System.Windows.Forms.ComboBox
        Me.txtDrukarka = New System.Windows.Forms.TextBox
        Me.cbWydruki = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.lbDrukarki = New System.Windows.Forms.ListBox
        Me.tabSzablon = New System.Windows.Forms.TabPage
        Me.Label34 = New System.Windows.Forms.Label
        Me.btSzablon = New System.Windows.Forms.Button
        Me.txtSzablonFaktury = New System.Windows.Forms.TextBox
        Me.txtSzablon = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.openSzablon = New System.Windows.Forms.OpenFileDialog
        Me.cbCzyArchiwizowac = New System.Windows.Forms.CheckBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.tabSzablon.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(75, 81)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Formuła"
        '
        'txtFormula
        '
        Me.txtFormula.Location = New System.Drawing.Point(131, 78)
        Me.txtFormula.Name = "txtFormula"
        Me.txtFormula.Size = New System.Drawing.Size(100, 20)
        Me.txtFormula.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(7, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Typ"
        '
        'cbTyp
        '
        Me.cbTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTyp.Location = New System.Drawing.Point(131, 14)
        Me.cbTyp.Name = "cbTyp"
        Me.cbTyp.Size = New System.Drawing.Size(296, 21)
        Me.cbTyp.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(19, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 26)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Numer bieżącego dokumentu"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNumer
        '
        Me.txtNumer.Location = New System.Drawing.Point(131, 110)
        Me.txtNumer.Name = "txtNumer"
        Me.txtNumer.Size = New System.Drawing.Size(100, 20)
        Me.txtNumer.TabIndex = 5
        Me.txtNumer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btAnuluj
        '
        Me.btAnuluj.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btAnuluj.Location = New System.Drawing.Point(368, 506)
        Me.btAnuluj.Name = "btAnuluj"
        Me.btAnuluj.Size = New System.Drawing.Size(75, 23)
        Me.btAnuluj.TabIndex = 22
        Me.btAnuluj.Text = "&Wyjście"
        '
        'btZapisz
        '
        Me.btZapisz.AccessibleDescription = ""
        Me.btZapisz.AccessibleName = ""
        Me.btZapisz.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btZapisz.Location = New System.Drawing.Point(282, 506)
        Me.btZapisz.Name = "btZapisz"
        Me.btZapisz.Size = New System.Drawing.Size(75, 23)
        Me.btZapisz.TabIndex = 21
        Me.btZapisz.Tag = ""
        Me.btZapisz.Text = "&Zapisz"
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.SystemColors.Control
        Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox1.Enabled = False
        Me.ListBox1.Items.AddRange(New Object() {"Oznaczenia interpretowane przez program w formule:", """#n"" - kolejny numer dokumentu", """#N"" - kolejny numer dokumentu formatu czterocyfrowego np: 0001", """#r"" - rok bieżący dwucyfrowy np: 03", """#R"" - rok bieżący czterocyfrowy np: 2003", """#m"" - bieżący miesiac np: 9", """#M"" - bieżący miesiac format dwu cyfrowy np: 09"})
        Me.ListBox1.Location = New System.Drawing.Point(35, 142)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(386, 91)
        Me.ListBox1.TabIndex = 13
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.tabSzablon)
        Me.TabControl1.Location = New System.Drawing.Point(4, 10)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(446, 490)
        Me.TabControl1.TabIndex = 14
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cbMarza)
        Me.TabPage1.Controls.Add(Me.Label38)
        Me.TabPage1.Controls.Add(Me.cbSumowanieVAT)
        Me.TabPage1.Controls.Add(Me.Label32)
        Me.TabPage1.Controls.Add(Me.Label30)
        Me.TabPage1.Controls.Add(Me.cbDataDostawy)
        Me.TabPage1.Controls.Add(Me.cbBezOryginal)
        Me.TabPage1.Controls.Add(Me.Label28)
        Me.TabPage1.Controls.Add(Me.cbMetodaKasowa)
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.cbPrzecinkiNaWydruku)
        Me.TabPage1.Controls.Add(Me.cbPrzedRabatem)
        Me.TabPage1.Controls.Add(Me.Label26)
        Me.TabPage1.Controls.Add(Me.txtMiejscpoprzecinku)
        Me.TabPage1.Controls.Add(Me.Label25)
        Me.TabPage1.Controls.Add(Me.cbPodgladD)
        Me.TabPage1.Controls.Add(Me.Label19)
        Me.TabPage1.Controls.Add(Me.cbOdbiorca)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.cbZaplacono)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.cbSzary)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.cbVatBezPodpisu)
        Me.TabPage1.Controls.Add(Me.Label12)
        Me.TabPage1.Controls.Add(Me.cbBrutto)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.cbRodzaj)
        Me.TabPage1.Controls.Add(Me.txtIlosc)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(438, 464)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Dokumenty"
        '
        'cbMarza
        '
        Me.cbMarza.Location = New System.Drawing.Point(196, 329)
        Me.cbMarza.Name = "cbMarza"
        Me.cbMarza.Size = New System.Drawing.Size(44, 24)
        Me.cbMarza.TabIndex = 14
        Me.cbMarza.Text = "tak"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(8, 333)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(160, 20)
        Me.Label38.TabIndex = 14
        Me.Label38.Text = "Włącz pokazywanie marży"
        '
        'cbSumowanieVAT
        '
        Me.cbSumowanieVAT.Enabled = False
        Me.cbSumowanieVAT.Location = New System.Drawing.Point(196, 299)
        Me.cbSumowanieVAT.Name = "cbSumowanieVAT"
        Me.cbSumowanieVAT.Size = New System.Drawing.Size(44, 24)
        Me.cbSumowanieVAT.TabIndex = 13
        Me.cbSumowanieVAT.Text = "tak"
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(8, 301)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(180, 28)
        Me.Label32.TabIndex = 13
        Me.Label32.Text = "Sumy VAT w stawkach pobierz z pozycji dokumentów"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(8, 85)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(160, 23)
        Me.Label30.TabIndex = 3
        Me.Label30.Text = "Zawsze drukuj datę dostawy"
        '
        'cbDataDostawy
        '
        Me.cbDataDostawy.Location = New System.Drawing.Point(196, 80)
        Me.cbDataDostawy.Name = "cbDataDostawy"
        Me.cbDataDostawy.Size = New System.Drawing.Size(56, 24)
        Me.cbDataDostawy.TabIndex = 3
        Me.cbDataDostawy.Text = "tak"
        '
        'cbBezOryginal
        '
        Me.cbBezOryginal.Location = New System.Drawing.Point(196, 56)
        Me.cbBezOryginal.Name = "cbBezOryginal"
        Me.cbBezOryginal.Size = New System.Drawing.Size(56, 24)
        Me.cbBezOryginal.TabIndex = 2
        Me.cbBezOryginal.Text = "tak"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(8, 61)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(140, 23)
        Me.Label28.TabIndex = 2
        Me.Label28.Text = "Wydruk bez oryginał, kopia"
        '
        'cbMetodaKasowa
        '
        Me.cbMetodaKasowa.Enabled = False
        Me.cbMetodaKasowa.Location = New System.Drawing.Point(196, 29)
        Me.cbMetodaKasowa.Name = "cbMetodaKasowa"
        Me.cbMetodaKasowa.Size = New System.Drawing.Size(56, 24)
        Me.cbMetodaKasowa.TabIndex = 1
        Me.cbMetodaKasowa.Text = "tak"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(8, 34)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(140, 23)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "Metoda kasowa"
        '
        'cbPrzecinkiNaWydruku
        '
        Me.cbPrzecinkiNaWydruku.Location = New System.Drawing.Point(246, 248)
        Me.cbPrzecinkiNaWydruku.Name = "cbPrzecinkiNaWydruku"
        Me.cbPrzecinkiNaWydruku.Size = New System.Drawing.Size(84, 24)
        Me.cbPrzecinkiNaWydruku.TabIndex = 11
        Me.cbPrzecinkiNaWydruku.Text = "na wydruku"
        '
        'cbPrzedRabatem
        '
        Me.cbPrzedRabatem.Location = New System.Drawing.Point(196, 276)
        Me.cbPrzedRabatem.Name = "cbPrzedRabatem"
        Me.cbPrzedRabatem.Size = New System.Drawing.Size(44, 24)
        Me.cbPrzedRabatem.TabIndex = 12
        Me.cbPrzedRabatem.Text = "tak"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(8, 280)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(116, 16)
        Me.Label26.TabIndex = 12
        Me.Label26.Text = "Cena przed rabatem"
        '
        'txtMiejscpoprzecinku
        '
        Me.txtMiejscpoprzecinku.Location = New System.Drawing.Point(196, 250)
        Me.txtMiejscpoprzecinku.MaxLength = 1
        Me.txtMiejscpoprzecinku.Name = "txtMiejscpoprzecinku"
        Me.txtMiejscpoprzecinku.Size = New System.Drawing.Size(44, 20)
        Me.txtMiejscpoprzecinku.TabIndex = 10
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(8, 255)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(160, 16)
        Me.Label25.TabIndex = 10
        Me.Label25.Text = "Ilość znaków po przecinku"
        '
        'cbPodgladD
        '
        Me.cbPodgladD.Location = New System.Drawing.Point(196, 104)
        Me.cbPodgladD.Name = "cbPodgladD"
        Me.cbPodgladD.Size = New System.Drawing.Size(44, 24)
        Me.cbPodgladD.TabIndex = 4
        Me.cbPodgladD.Text = "tak"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 107)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(116, 20)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "Wydruk bez podglądu"
        '
        'cbOdbiorca
        '
        Me.cbOdbiorca.Location = New System.Drawing.Point(196, 224)
        Me.cbOdbiorca.Name = "cbOdbiorca"
        Me.cbOdbiorca.Size = New System.Drawing.Size(52, 24)
        Me.cbOdbiorca.TabIndex = 9
        Me.cbOdbiorca.Text = "tak"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 228)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(172, 16)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "Odbiorca na dokumentach"
        '
        'cbZaplacono
        '
        Me.cbZaplacono.Location = New System.Drawing.Point(196, 200)
        Me.cbZaplacono.Name = "cbZaplacono"
        Me.cbZaplacono.Size = New System.Drawing.Size(56, 24)
        Me.cbZaplacono.TabIndex = 8
        Me.cbZaplacono.Text = "tak"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 204)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(172, 16)
        Me.Label17.TabIndex = 8
        Me.Label17.Text = "Wyłącz napis ""Zapłacono"""
        '
        'cbSzary
        '
        Me.cbSzary.Location = New System.Drawing.Point(196, 176)
        Me.cbSzary.Name = "cbSzary"
        Me.cbSzary.Size = New System.Drawing.Size(56, 24)
        Me.cbSzary.TabIndex = 7
        Me.cbSzary.Text = "tak"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 180)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(172, 23)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "Wyłącz szary kolor na wydrukach"
        '
        'cbVatBezPodpisu
        '
        Me.cbVatBezPodpisu.Location = New System.Drawing.Point(196, 152)
        Me.cbVatBezPodpisu.Name = "cbVatBezPodpisu"
        Me.cbVatBezPodpisu.Size = New System.Drawing.Size(56, 24)
        Me.cbVatBezPodpisu.TabIndex = 6
        Me.cbVatBezPodpisu.Text = "tak"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 156)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(140, 23)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Faktura bez podpisu"
        '
        'cbBrutto
        '
        Me.cbBrutto.Location = New System.Drawing.Point(196, 128)
        Me.cbBrutto.Name = "cbBrutto"
        Me.cbBrutto.Size = New System.Drawing.Size(56, 24)
        Me.cbBrutto.TabIndex = 5
        Me.cbBrutto.Text = "brutto"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 131)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 20)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Sprzedaż w cenach"
        '
        'cbRodzaj
        '
        Me.cbRodzaj.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRodzaj.Items.AddRange(New Object() {"Oryginał + Kopia", "Oryginał/Kopia"})
        Me.cbRodzaj.Location = New System.Drawing.Point(196, 104)
        Me.cbRodzaj.Name = "cbRodzaj"
        Me.cbRodzaj.Size = New System.Drawing.Size(121, 21)
        Me.cbRodzaj.TabIndex = 3
        Me.cbRodzaj.Visible = False
        '
        'txtIlosc
        '
        Me.txtIlosc.Location = New System.Drawing.Point(196, 4)
        Me.txtIlosc.MaxLength = 1
        Me.txtIlosc.Name = "txtIlosc"
        Me.txtIlosc.Size = New System.Drawing.Size(100, 20)
        Me.txtIlosc.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 104)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(134, 23)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Rodzaj dokumentu"
        Me.Label5.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(138, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Ilość kopii wydruku"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.cbCzyArchiwizowac)
        Me.TabPage3.Controls.Add(Me.Label40)
        Me.TabPage3.Controls.Add(Me.cbSprawdzanieNoweWersji)
        Me.TabPage3.Controls.Add(Me.Label36)
        Me.TabPage3.Controls.Add(Me.txtJm)
        Me.TabPage3.Controls.Add(Me.Label39)
        Me.TabPage3.Controls.Add(Me.Label13)
        Me.TabPage3.Controls.Add(Me.cbIleLatWyswietlania)
        Me.TabPage3.Controls.Add(Me.cbAutomatycznieUL)
        Me.TabPage3.Controls.Add(Me.txtVat)
        Me.TabPage3.Controls.Add(Me.Label33)
        Me.TabPage3.Controls.Add(Me.Label35)
        Me.TabPage3.Controls.Add(Me.cbKolorowanieTabeli)
        Me.TabPage3.Controls.Add(Me.cbKolowaniePrzeterminowane)
        Me.TabPage3.Controls.Add(Me.Label31)
        Me.TabPage3.Controls.Add(Me.txtPkwiuO)
        Me.TabPage3.Controls.Add(Me.Label20)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.txtWartosc)
        Me.TabPage3.Controls.Add(Me.Label15)
        Me.TabPage3.Controls.Add(Me.txtIloscs)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.txtRabat)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.txtPkwiu)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.txtLp)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(438, 464)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Parametry"
        '
        'cbSprawdzanieNoweWersji
        '
        Me.cbSprawdzanieNoweWersji.Location = New System.Drawing.Point(196, 123)
        Me.cbSprawdzanieNoweWersji.Name = "cbSprawdzanieNoweWersji"
        Me.cbSprawdzanieNoweWersji.Size = New System.Drawing.Size(44, 24)
        Me.cbSprawdzanieNoweWersji.TabIndex = 21
        Me.cbSprawdzanieNoweWersji.Text = "tak"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(8, 103)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(180, 12)
        Me.Label36.TabIndex = 19
        Me.Label36.Text = "Wyświetl dokumenty z ostanich"
        '
        'txtJm
        '
        Me.txtJm.Location = New System.Drawing.Point(196, 353)
        Me.txtJm.Name = "txtJm"
        Me.txtJm.Size = New System.Drawing.Size(72, 20)
        Me.txtJm.TabIndex = 29
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(8, 127)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(160, 30)
        Me.Label39.TabIndex = 20
        Me.Label39.Text = "Włącz sprawdzanie czy jest nowa wersja programu"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 356)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(118, 18)
        Me.Label13.TabIndex = 29
        Me.Label13.Text = "Pole ""Jm"""
        '
        'cbIleLatWyswietlania
        '
        Me.cbIleLatWyswietlania.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIleLatWyswietlania.Enabled = False
        Me.cbIleLatWyswietlania.Items.AddRange(New Object() {"wszystko", "roku", "2 lat", "3 lat", "4 lat", "5 lat"})
        Me.cbIleLatWyswietlania.Location = New System.Drawing.Point(196, 99)
        Me.cbIleLatWyswietlania.Name = "cbIleLatWyswietlania"
        Me.cbIleLatWyswietlania.Size = New System.Drawing.Size(121, 21)
        Me.cbIleLatWyswietlania.TabIndex = 19
        '
        'cbAutomatycznieUL
        '
        Me.cbAutomatycznieUL.Location = New System.Drawing.Point(196, 71)
        Me.cbAutomatycznieUL.Name = "cbAutomatycznieUL"
        Me.cbAutomatycznieUL.Size = New System.Drawing.Size(44, 24)
        Me.cbAutomatycznieUL.TabIndex = 18
        Me.cbAutomatycznieUL.Text = "tak"
        '
        'txtVat
        '
        Me.txtVat.Location = New System.Drawing.Point(196, 327)
        Me.txtVat.Name = "txtVat"
        Me.txtVat.Size = New System.Drawing.Size(72, 20)
        Me.txtVat.TabIndex = 28
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(8, 52)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(180, 22)
        Me.Label33.TabIndex = 17
        Me.Label33.Text = "Koloruj tabele wyników"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(8, 77)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(180, 12)
        Me.Label35.TabIndex = 18
        Me.Label35.Text = "Dodawanie ul. do adresu"
        '
        'cbKolorowanieTabeli
        '
        Me.cbKolorowanieTabeli.Location = New System.Drawing.Point(196, 50)
        Me.cbKolorowanieTabeli.Name = "cbKolorowanieTabeli"
        Me.cbKolorowanieTabeli.Size = New System.Drawing.Size(44, 24)
        Me.cbKolorowanieTabeli.TabIndex = 17
        Me.cbKolorowanieTabeli.Text = "tak"
        '
        'cbKolowaniePrzeterminowane
        '
        Me.cbKolowaniePrzeterminowane.Enabled = False
        Me.cbKolowaniePrzeterminowane.Location = New System.Drawing.Point(196, 26)
        Me.cbKolowaniePrzeterminowane.Name = "cbKolowaniePrzeterminowane"
        Me.cbKolowaniePrzeterminowane.Size = New System.Drawing.Size(44, 24)
        Me.cbKolowaniePrzeterminowane.TabIndex = 16
        Me.cbKolowaniePrzeterminowane.Text = "tak"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(8, 30)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(180, 22)
        Me.Label31.TabIndex = 16
        Me.Label31.Text = "Koloruj przeterminowane płatności"
        '
        'txtPkwiuO
        '
        Me.txtPkwiuO.Location = New System.Drawing.Point(196, 4)
        Me.txtPkwiuO.Name = "txtPkwiuO"
        Me.txtPkwiuO.Size = New System.Drawing.Size(80, 20)
        Me.txtPkwiuO.TabIndex = 15
        Me.txtPkwiuO.Text = "Pkwiu"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(8, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(96, 23)
        Me.Label20.TabIndex = 15
        Me.Label20.Text = "Opis pola Pkwiu"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 330)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(118, 18)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Pole ""VAT"""
        '
        'txtWartosc
        '
        Me.txtWartosc.Location = New System.Drawing.Point(196, 301)
        Me.txtWartosc.Name = "txtWartosc"
        Me.txtWartosc.Size = New System.Drawing.Size(72, 20)
        Me.txtWartosc.TabIndex = 27
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 304)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(118, 18)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "Pole ""Wartości"""
        '
        'txtIloscs
        '
        Me.txtIloscs.Location = New System.Drawing.Point(196, 275)
        Me.txtIloscs.Name = "txtIloscs"
        Me.txtIloscs.Size = New System.Drawing.Size(72, 20)
        Me.txtIloscs.TabIndex = 26
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 278)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(118, 18)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Pole ""Ilość"""
        '
        'txtRabat
        '
        Me.txtRabat.Location = New System.Drawing.Point(196, 249)
        Me.txtRabat.Name = "txtRabat"
        Me.txtRabat.Size = New System.Drawing.Size(72, 20)
        Me.txtRabat.TabIndex = 25
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 252)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(118, 18)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Pole ""Rabat"""
        '
        'txtPkwiu
        '
        Me.txtPkwiu.Location = New System.Drawing.Point(196, 223)
        Me.txtPkwiu.Name = "txtPkwiu"
        Me.txtPkwiu.Size = New System.Drawing.Size(72, 20)
        Me.txtPkwiu.TabIndex = 24
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 226)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(118, 18)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Pole ""Pkwiu"""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 180)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(246, 16)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Szerokości pól na wydruku dokumentów"
        '
        'txtLp
        '
        Me.txtLp.Location = New System.Drawing.Point(196, 197)
        Me.txtLp.Name = "txtLp"
        Me.txtLp.Size = New System.Drawing.Size(72, 20)
        Me.txtLp.TabIndex = 23
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 200)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(118, 18)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Pole ""Lp"""
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label37)
        Me.TabPage2.Controls.Add(Me.cbDomyslnyDokument)
        Me.TabPage2.Controls.Add(Me.txtNazwa)
        Me.TabPage2.Controls.Add(Me.Label21)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.txtFormula)
        Me.TabPage2.Controls.Add(Me.cbTyp)
        Me.TabPage2.Controls.Add(Me.txtNumer)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.ListBox1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(438, 464)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Numeracja"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(7, 242)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(103, 18)
        Me.Label37.TabIndex = 14
        Me.Label37.Text = "Domyślny typ dok."
        '
        'cbDomyslnyDokument
        '
        Me.cbDomyslnyDokument.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDomyslnyDokument.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbDomyslnyDokument.Location = New System.Drawing.Point(131, 239)
        Me.cbDomyslnyDokument.Name = "cbDomyslnyDokument"
        Me.cbDomyslnyDokument.Size = New System.Drawing.Size(296, 21)
        Me.cbDomyslnyDokument.TabIndex = 6
        '
        'txtNazwa
        '
        Me.txtNazwa.Location = New System.Drawing.Point(131, 46)
        Me.txtNazwa.Name = "txtNazwa"
        Me.txtNazwa.Size = New System.Drawing.Size(296, 20)
        Me.txtNazwa.TabIndex = 3
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(6, 49)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(128, 24)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Nazwa dokumentu widoczna na wydrukach"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.cbWyborDrukarki)
        Me.TabPage4.Controls.Add(Me.Label29)
        Me.TabPage4.Controls.Add(Me.txtdruk2)
        Me.TabPage4.Controls.Add(Me.cblista2)
        Me.TabPage4.Controls.Add(Me.txtDrukarka)
        Me.TabPage4.Controls.Add(Me.cbWydruki)
        Me.TabPage4.Controls.Add(Me.Label23)
        Me.TabPage4.Controls.Add(Me.Label22)
        Me.TabPage4.Controls.Add(Me.Button1)
        Me.TabPage4.Controls.Add(Me.lbDrukarki)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(438, 464)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Drukarki"
        '
        'cbWyborDrukarki
        '
        Me.cbWyborDrukarki.Location = New System.Drawing.Point(184, 2)
        Me.cbWyborDrukarki.Name = "cbWyborDrukarki"
        Me.cbWyborDrukarki.Size = New System.Drawing.Size(56, 24)
        Me.cbWyborDrukarki.TabIndex = 0
        Me.cbWyborDrukarki.Text = "tak"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(8, 6)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(176, 23)
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "Wybór drukarki przed wydrukiem"
        '
        'txtdruk2
        '
        Me.txtdruk2.Enabled = False
        Me.txtdruk2.Location = New System.Drawing.Point(344, 92)
        Me.txtdruk2.Name = "txtdruk2"
        Me.txtdruk2.Size = New System.Drawing.Size(48, 20)
        Me.txtdruk2.TabIndex = 7
        Me.txtdruk2.Visible = False
        '
        'cblista2
        '
        Me.cblista2.Location = New System.Drawing.Point(344, 115)
        Me.cblista2.Name = "cblista2"
        Me.cblista2.Size = New System.Drawing.Size(65, 21)
        Me.cblista2.TabIndex = 6
        Me.cblista2.Visible = False
        '
        'txtDrukarka
        '
        Me.txtDrukarka.Enabled = False
        Me.txtDrukarka.Location = New System.Drawing.Point(104, 64)
        Me.txtDrukarka.Name = "txtDrukarka"
        Me.txtDrukarka.Size = New System.Drawing.Size(216, 20)
        Me.txtDrukarka.TabIndex = 5
        '
        'cbWydruki
        '
        Me.cbWydruki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbWydruki.Location = New System.Drawing.Point(104, 32)
        Me.cbWydruki.Name = "cbWydruki"
        Me.cbWydruki.Size = New System.Drawing.Size(216, 21)
        Me.cbWydruki.TabIndex = 4
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 66)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 16)
        Me.Label23.TabIndex = 3
        Me.Label23.Text = "Drukarka:"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(8, 34)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 16)
        Me.Label22.TabIndex = 2
        Me.Label22.Text = "Typ wydruku:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(344, 62)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Użyj"
        '
        'lbDrukarki
        '
        Me.lbDrukarki.Location = New System.Drawing.Point(8, 96)
        Me.lbDrukarki.Name = "lbDrukarki"
        Me.lbDrukarki.Size = New System.Drawing.Size(312, 199)
        Me.lbDrukarki.TabIndex = 0
        '
        'tabSzablon
        '
        Me.tabSzablon.Controls.Add(Me.Label34)
        Me.tabSzablon.Controls.Add(Me.btSzablon)
        Me.tabSzablon.Controls.Add(Me.txtSzablonFaktury)
        Me.tabSzablon.Controls.Add(Me.txtSzablon)
        Me.tabSzablon.Controls.Add(Me.Label24)
        Me.tabSzablon.Location = New System.Drawing.Point(4, 22)
        Me.tabSzablon.Name = "tabSzablon"
        Me.tabSzablon.Size = New System.Drawing.Size(438, 464)
        Me.tabSzablon.TabIndex = 4
        Me.tabSzablon.Text = "Szablon"
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label34.Location = New System.Drawing.Point(8, 103)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(424, 111)
        Me.Label34.TabIndex = 13
        Me.Label34.Text = resources.GetString("Label34.Text")
        '
        'btSzablon
        '
        Me.btSzablon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSzablon.Enabled = False
        Me.btSzablon.Location = New System.Drawing.Point(357, 25)
        Me.btSzablon.Name = "btSzablon"
        Me.btSzablon.Size = New System.Drawing.Size(75, 23)
        Me.btSzablon.TabIndex = 12
        Me.btSzablon.Text = "Szukaj"
        '
        'txtSzablonFaktury
        '
        Me.txtSzablonFaktury.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSzablonFaktury.Enabled = False
        Me.txtSzablonFaktury.Location = New System.Drawing.Point(8, 27)
        Me.txtSzablonFaktury.Name = "txtSzablonFaktury"
        Me.txtSzablonFaktury.Size = New System.Drawing.Size(341, 20)
        Me.txtSzablonFaktury.TabIndex = 11
        '
        'txtSzablon
        '
        Me.txtSzablon.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSzablon.Enabled = False
        Me.txtSzablon.Location = New System.Drawing.Point(8, 372)
        Me.txtSzablon.Multiline = True
        Me.txtSzablon.Name = "txtSzablon"
        Me.txtSzablon.Size = New System.Drawing.Size(424, 84)
        Me.txtSzablon.TabIndex = 1
        Me.txtSzablon.Visible = False
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(8, 8)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(208, 16)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Szablon wydruku dokumentów"
        '
        'openSzablon
        '
        Me.openSzablon.Filter = "szablon (*.frx) | *.frx"
        '
        'cbCzyArchiwizowac
        '
        Me.cbCzyArchiwizowac.Enabled = False
        Me.cbCzyArchiwizowac.Location = New System.Drawing.Point(196, 153)
        Me.cbCzyArchiwizowac.Name = "cbCzyArchiwizowac"
        Me.cbCzyArchiwizowac.Size = New System.Drawing.Size(44, 24)
        Me.cbCzyArchiwizowac.TabIndex = 22
        Me.cbCzyArchiwizowac.Text = "tak"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(8, 157)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(180, 20)
        Me.Label40.TabIndex = 30
        Me.Label40.Text = "Włącz przypominanie o archiwizacji"
        '
        'frmParametry
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(454, 540)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btAnuluj)
        Me.Controls.Add(Me.btZapisz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmParametry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Parametry dokumentów"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.tabSzablon.ResumeLayout(False)
        Me.tabSzablon.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFormula As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbTyp As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNumer As System.Windows.Forms.TextBox
    Friend WithEvents btAnuluj As System.Windows.Forms.Button
    Friend WithEvents btZapisz As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtIlosc As System.Windows.Forms.TextBox
    Friend WithEvents cbRodzaj As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbBrutto As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLp As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtWartosc As System.Windows.Forms.TextBox
    Friend WithEvents txtPkwiu As System.Windows.Forms.TextBox
    Friend WithEvents txtVat As System.Windows.Forms.TextBox
    Friend WithEvents txtRabat As System.Windows.Forms.TextBox
    Friend WithEvents txtJm As System.Windows.Forms.TextBox
    Friend WithEvents txtIloscs As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbVatBezPodpisu As System.Windows.Forms.CheckBox
    Friend WithEvents cbSzary As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cbZaplacono As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cbOdbiorca As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cbPodgladD As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtPkwiuO As System.Windows.Forms.TextBox
    Friend WithEvents txtNazwa As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents lbDrukarki As System.Windows.Forms.ListBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cbWydruki As System.Windows.Forms.ComboBox
    Friend WithEvents txtDrukarka As System.Windows.Forms.TextBox
    Friend WithEvents cblista2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtdruk2 As System.Windows.Forms.TextBox
    Friend WithEvents tabSzablon As System.Windows.Forms.TabPage
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtSzablon As System.Windows.Forms.TextBox
    Friend WithEvents txtMiejscpoprzecinku As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents cbPrzedRabatem As System.Windows.Forms.CheckBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cbPrzecinkiNaWydruku As System.Windows.Forms.CheckBox
    Friend WithEvents cbMetodaKasowa As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cbBezOryginal As System.Windows.Forms.CheckBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cbWyborDrukarki As System.Windows.Forms.CheckBox
    Friend WithEvents cbDataDostawy As System.Windows.Forms.CheckBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cbKolowaniePrzeterminowane As System.Windows.Forms.CheckBox
    Friend WithEvents cbSumowanieVAT As System.Windows.Forms.CheckBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cbKolorowanieTabeli As System.Windows.Forms.CheckBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents btSzablon As System.Windows.Forms.Button
    Friend WithEvents txtSzablonFaktury As System.Windows.Forms.TextBox
    Friend WithEvents openSzablon As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents cbAutomatycznieUL As System.Windows.Forms.CheckBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents cbIleLatWyswietlania As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cbDomyslnyDokument As System.Windows.Forms.ComboBox
    Friend WithEvents cbMarza As System.Windows.Forms.CheckBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cbSprawdzanieNoweWersji As System.Windows.Forms.CheckBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cbCzyArchiwizowac As System.Windows.Forms.CheckBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
End Class
