' Sets up the invoice document form and keeps its date fields in step. Each Dok_na_ method
' switches the open form to the document type found by a fixed code, gives it a fresh number for
' today, resets the dates and recomputes the due date. Odpal runs when the form opens: it picks
' the labels and fields to show from the document type, then either starts a blank document (grid
' style, new empty table, number, due date) or loads the one with id m_Id. These methods share
' Typ, m_Id, m_Faktura, the Slownik lookup and the "Customers" table bound to grid. The due date
' is always the issue date in txtDataWy plus the day count that Slownik holds for the payment
' chosen in cbPlatnosc. The key handlers let only date characters into the date boxes and move
' focus on Enter.
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Public Class frmDokument
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region
    ''' <summary>
    ''' Turns the current form into an FVW document: Typ becomes the id found for that code, and the
    ''' number is built for today's date. The issue date must be written before the due date is
    ''' computed, because the due date is read back from txtDataWy. For example, an issue date on
    ''' day 10 with a looked-up value of 14 gives a due date on day 24. m_Faktura is set to 1 here,
    ''' while Odpal sets it to 0.
    ''' </summary>
    Public Sub Dok_na_FVW()
        m_Faktura = 1
        Dim NowaData
        Dim Nt As New cTypDok(mBaza)
        Nt.Skrot = "FVW"
        Nt.CzyJest()
        Typ = Nt.Id
        Dim Numerator As New cNumeracja(mBaza)
        Numerator.NumerDokumentu(Typ, Now.Date)
        txtNrDok.Text = Numerator.Nazwa
        ' Assigning Now.Date to Text converts it to a date string in the current culture, which
        ' CDate below parses back.
        txtDataSp.Text = Now.Date
        txtDataWy.Text = Now.Date
        ' Today is only a placeholder here; the due date computed after Przepisz replaces it.
        txtTermin.Text = Now.Date
        Przepisz()
        Slownik.CzyJest(cbPlatnosc.SelectedValue)
        NowaData = CDate(txtDataWy.Text)
        ' Slownik.Wartosc, converted to Double, is the number of days to add to the issue date.
        NowaData = DateAdd(DateInterval.Day, CType(Slownik.Wartosc, Double), CDate(NowaData))
        txtTermin.Text = NowaData.ToShortDateString
        ZaplaconoLicz()
    End Sub

    ''' <summary>
    ''' Same steps as Dok_na_FVW for the WDT code: new Typ, new number for today, dates reset, due
    ''' date recomputed from the selected payment.
    ''' </summary>
    Public Sub Dok_na_WDT()
        m_Faktura = 1
        Dim NowaData
        Dim Nt As New cTypDok(mBaza)
        Nt.Skrot = "WDT"
        Nt.CzyJest()
        Typ = Nt.Id
        Dim Numerator As New cNumeracja(mBaza)
        Numerator.NumerDokumentu(Typ, Now.Date)
        txtNrDok.Text = Numerator.Nazwa
        txtDataSp.Text = Now.Date
        txtDataWy.Text = Now.Date
        txtTermin.Text = Now.Date
        Przepisz()
        Slownik.CzyJest(cbPlatnosc.SelectedValue)
        NowaData = CDate(txtDataWy.Text)
        NowaData = DateAdd(DateInterval.Day, CType(Slownik.Wartosc, Double), CDate(NowaData))
        txtTermin.Text = NowaData.ToShortDateString
        ZaplaconoLicz()
    End Sub

    ''' <summary>
    ''' Same steps as Dok_na_FVW for the RUP code. Any number already in txtNrDok is replaced by the
    ''' one cNumeracja builds for the new Typ.
    ''' </summary>
    Public Sub Dok_na_RUP()
        m_Faktura = 1
        Dim NowaData
        Dim Nt As New cTypDok(mBaza)
        Nt.Skrot = "RUP"
        Nt.CzyJest()
        Typ = Nt.Id
        Dim Numerator As New cNumeracja(mBaza)
        Numerator.NumerDokumentu(Typ, Now.Date)
        txtNrDok.Text = Numerator.Nazwa
        txtDataSp.Text = Now.Date
        txtDataWy.Text = Now.Date
        txtTermin.Text = Now.Date
        Przepisz()
        Slownik.CzyJest(cbPlatnosc.SelectedValue)
        NowaData = CDate(txtDataWy.Text)
        NowaData = DateAdd(DateInterval.Day, CType(Slownik.Wartosc, Double), CDate(NowaData))
        txtTermin.Text = NowaData.ToShortDateString
        ZaplaconoLicz()
    End Sub

    ''' <summary>
    ''' Same steps as Dok_na_FVW for the FM code. Przepisz runs after the dates are reset, so it
    ''' sees today's dates.
    ''' </summary>
    Public Sub Dok_na_FM()
        m_Faktura = 1
        Dim NowaData
        Dim Nt As New cTypDok(mBaza)
        Nt.Skrot = "FM"
        Nt.CzyJest()
        Typ = Nt.Id
        Dim Numerator As New cNumeracja(mBaza)
        Numerator.NumerDokumentu(Typ, Now.Date)
        txtNrDok.Text = Numerator.Nazwa
        txtDataSp.Text = Now.Date
        txtDataWy.Text = Now.Date
        txtTermin.Text = Now.Date
        Przepisz()
        Slownik.CzyJest(cbPlatnosc.SelectedValue)
        NowaData = CDate(txtDataWy.Text)
        NowaData = DateAdd(DateInterval.Day, CType(Slownik.Wartosc, Double), CDate(NowaData))
        txtTermin.Text = NowaData.ToShortDateString
        ZaplaconoLicz()
    End Sub
    ''' <summary>
    ''' Same steps as Dok_na_FVW for the RAC code. ZaplaconoLicz runs last, after the due date is
    ''' set.
    ''' </summary>
    Public Sub Dok_na_RAC()
        m_Faktura = 1
        Dim NowaData
        Dim Nt As New cTypDok(mBaza)
        Nt.Skrot = "RAC"
        Nt.CzyJest()
        Typ = Nt.Id
        Dim Numerator As New cNumeracja(mBaza)
        Numerator.NumerDokumentu(Typ, Now.Date)
        txtNrDok.Text = Numerator.Nazwa
        txtDataSp.Text = Now.Date
        txtDataWy.Text = Now.Date
        txtTermin.Text = Now.Date
        Przepisz()
        Slownik.CzyJest(cbPlatnosc.SelectedValue)
        NowaData = CDate(txtDataWy.Text)
        NowaData = DateAdd(DateInterval.Day, CType(Slownik.Wartosc, Double), CDate(NowaData))
        txtTermin.Text = NowaData.ToShortDateString
        ZaplaconoLicz()
    End Sub
    ''' <summary>
    ''' Prepares the form when it opens. It resolves the document type, chooses the layout, then
    ''' starts a new document when m_Id is 0 or loads an existing one otherwise. Ustawienia runs
    ''' last on both paths.
    ''' </summary>
    Public Sub Odpal()
        m_Faktura = 0
        Dim WystawiajacyStr As String
        Dim Nt As New cTypDok(mBaza)
        ' The type is first looked up by Typ. When Typ is 0 but an existing document is being
        ' opened, the type is taken from that stored document instead.
        Nt.CzyJest(Typ)
        If Typ = 0 And m_Id > 0 Then
            Dim Dc As New cDok(mBaza)
            Dc.CzyJest(m_Id)
            Nt.CzyJest(Dc.Typ)
        End If
        Dim Sp As cDok
        Sp = New cDok(mBaza)
        Sp.CzyJest(m_Id)
        ' When mDanePodstawowe.Zakupy is 1 and the stored document has a nonzero Korekta, saving
        ' is turned off for this form.
        If mDanePodstawowe.Zakupy = 1 And Sp.Korekta <> 0 Then btZapisz.Enabled = False
        Sp.Close()
        mCzyWalutowy = False
        ' For the Zakup kind, the label reads as a purchase date and the supplier document and
        ' inflow date fields are shown while cbxMc is hidden. Any other kind hides those fields
        ' and shows cbxMc, enabled only when Licencja is above 0.
        If Nt.Rodzaj = TypFaktury.Zakup Then
            lSprzedazy.Text = "Data zakupu:"
            ldataWplywu.Visible = True
            lDokDostawcy.Visible = True
            txtDokDostawcy.Visible = True
            txtWplyw.Visible = True
            cbxMc.Visible = False
        Else
            If mDanePodstawowe.Licencja > 0 Then
                cbxMc.Enabled = True
            Else
                cbxMc.Enabled = False
            End If

            lSprzedazy.Text = "Data dostawy / wykonania usługi:"
            ldataWplywu.Visible = False
            lDokDostawcy.Visible = False
            txtDokDostawcy.Visible = False
            txtWplyw.Visible = False
            cbxMc.Visible = True
        End If
        If m_Id = 0 Then
            ' New document: every date starts at today, and only the Zakup kind also fills the
            ' inflow date.
            If Nt.Rodzaj = TypFaktury.Zakup Then
                txtWplyw.Text = Now.Date
            End If
            txtDataSp.Text = Now.Date
            txtDataWy.Text = Now.Date
            txtTermin.Text = Now.Date

            ' StylTabeli must come before NoweDane. The style maps to the table name "Customers",
            ' which NoweDane creates and binds, and NoweDane discards any earlier rows.
            StylTabeli()
            NoweDane()
            WybierzKontrahenta()
            cbWystawiajacy.SelectedIndex = 0
            Dim NowaData
            Dim Numerator As New cNumeracja(mBaza)
            ' The number is built from the issue date in the text box, which at this point is
            ' today.
            Numerator.NumerDokumentu(Typ, CDate(txtDataWy.Text))
            txtNrDok.Text = Numerator.Nazwa
            ' The due date is recomputed as in the Dok_na_ methods, from the payment method that
            ' is selected after WybierzKontrahenta runs.
            Slownik.CzyJest(cbPlatnosc.SelectedValue)
            NowaData = CDate(txtDataWy.Text)
            NowaData = DateAdd(DateInterval.Day, CType(Slownik.Wartosc, Double), CDate(NowaData))
            txtTermin.Text = NowaData.ToShortDateString
        Else
            ' cbWystawiajacy is overwritten only when the string is not empty.
            If WystawiajacyStr = "" Then
            Else
                cbWystawiajacy.Text = WystawiajacyStr
            End If
            WpiszDokument()
            ' The type is read again from Typ after WpiszDokument, so the labels and visible
            ' fields follow the Typ in place once the document is loaded.
            Nt.CzyJest(Typ)
            If Nt.Rodzaj = TypFaktury.Zakup Then
                lSprzedazy.Text = "Data zakupu:"
                ldataWplywu.Visible = True
                lDokDostawcy.Visible = True
                txtDokDostawcy.Visible = True
                txtWplyw.Visible = True
            Else
                lSprzedazy.Text = "Data dostawy / wykonania usługi:"
                ldataWplywu.Visible = False
                lDokDostawcy.Visible = False
                txtDokDostawcy.Visible = False
                txtWplyw.Visible = False
            End If
        End If
        Ustawienia()

    End Sub
    Protected Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        ' The flag is cleared before Close, so it already reads False while the form is closing.
        Zapisane = False
        Close()
    End Sub
    ''' <summary>
    ''' Builds the grid's column layout for the "Customers" table. Columns with width 0 stay bound
    ''' but cannot be seen. The price columns depend on cbCzyBrutto: index 0 shows the net prices
    ''' (cena, sprz), index 1 shows the gross ones (cenab, sprzb), and any other index hides all
    ''' four.
    ''' </summary>
    Protected Sub StylTabeli()
        Dim tableStyle As New DataGridTableStyle
        tableStyle.AllowSorting = False
        ' This must match the DataTable name created in NoweDane, or the grid ignores this style.
        tableStyle.MappingName = "Customers"    ' table to be customized
        tableStyle.AlternatingBackColor = Color.LightGray
        tableStyle.ReadOnly = True
        tableStyle.RowHeadersVisible = False
        ' first column style.
        Dim lpColStyle As New DataGridLabelColumn()
        lpColStyle.MappingName = "id"
        lpColStyle.HeaderText = "id"
        ' Width 0 keeps the row id and the v value in the style without showing them.
        lpColStyle.Width = 0
        tableStyle.GridColumnStyles.Add(lpColStyle)

        Dim vColStyle As New DataGridLabelColumn()
        vColStyle.MappingName = "v"
        vColStyle.HeaderText = "v"
        vColStyle.Width = 0
        tableStyle.GridColumnStyles.Add(vColStyle)
        'Lp
        Dim lpcsi As New DataGridLabelColumn()
        lpcsi.MappingName = "lp"
        lpcsi.HeaderText = "lp"
        lpcsi.Width = 20
        tableStyle.GridColumnStyles.Add(lpcsi)
        'Nazwa
        Dim NazwaColStyle As New DataGridLabelColumn()
        NazwaColStyle.MappingName = "nazwa"
        NazwaColStyle.HeaderText = "Nazwa towaru"
        NazwaColStyle.NullText = ""
        NazwaColStyle.Width = 150
        tableStyle.GridColumnStyles.Add(NazwaColStyle)
        'kod
        Dim kodColStyle As New DataGridLabelColumn()
        kodColStyle.MappingName = "kod"
        kodColStyle.HeaderText = "Kod"
        kodColStyle.NullText = ""
        kodColStyle.Width = 0
        tableStyle.GridColumnStyles.Add(kodColStyle)
        'ilosc
        Dim Ilosccsi As New DataGridLabelColumn()
        Ilosccsi.MappingName = "ilosc"
        Ilosccsi.HeaderText = "Ilość"
        Ilosccsi.NullText = ""
        Ilosccsi.TextBox.RightToLeft = RightToLeft.Yes
        Ilosccsi.Width = 60
        tableStyle.GridColumnStyles.Add(Ilosccsi)
        'jm
        Dim jmcsi As New DataGridLabelColumn()
        jmcsi.MappingName = "jm"
        jmcsi.HeaderText = "Jm"
        jmcsi.NullText = ""
        jmcsi.Width = 35
        tableStyle.GridColumnStyles.Add(jmcsi)
        'cena
        Dim cenacsi As New DataGridLabelColumn
        cenacsi.MappingName = "cena"
        cenacsi.HeaderText = "Cena netto"
        cenacsi.NullText = ""
        cenacsi.TextBox.RightToLeft = RightToLeft.Yes
        ' For example, index 1 gives cena a width of 0 and cenab a width of 65, so only the gross
        ' price is shown.
        cenacsi.Width = CInt(IIf(cbCzyBrutto.SelectedIndex = 0, 65, 0))
        tableStyle.GridColumnStyles.Add(cenacsi)
        'cenab
        Dim cenabcsi As New DataGridLabelColumn
        cenabcsi.MappingName = "cenab"
        cenabcsi.HeaderText = "Cena brutto"
        cenabcsi.NullText = ""
        cenabcsi.TextBox.RightToLeft = RightToLeft.Yes
        cenabcsi.Width = CInt(IIf(cbCzyBrutto.SelectedIndex = 1, 65, 0))
        tableStyle.GridColumnStyles.Add(cenabcsi)

        'vat
        Dim VatColStyle As New DataGridLabelColumn()
        VatColStyle.MappingName = "vat"
        VatColStyle.HeaderText = "VAT"
        VatColStyle.TextBox.RightToLeft = RightToLeft.Yes
        VatColStyle.NullText = ""
        VatColStyle.Width = 30
        tableStyle.GridColumnStyles.Add(VatColStyle)
        'rabat
        Dim Rabatcsi As New DataGridLabelColumn()
        Rabatcsi.MappingName = "rabat"
        Rabatcsi.HeaderText = "Rabat %"
        Rabatcsi.NullText = ""
        Rabatcsi.TextBox.RightToLeft = RightToLeft.Yes
        Rabatcsi.Width = 45
        tableStyle.GridColumnStyles.Add(Rabatcsi)
        'sprz
        Dim sprzColStyle As New DataGridLabelColumn()
        sprzColStyle.MappingName = "sprz"
        sprzColStyle.HeaderText = "Cena sprz. netto"
        sprzColStyle.NullText = ""
        sprzColStyle.TextBox.RightToLeft = RightToLeft.Yes
        sprzColStyle.Width = CInt(IIf(cbCzyBrutto.SelectedIndex = 0, 100, 0))
        tableStyle.GridColumnStyles.Add(sprzColStyle)
        tableStyle.ReadOnly = False
        'sprzb
        Dim sprzbColStyle As New DataGridLabelColumn()
        sprzbColStyle.MappingName = "sprzb"
        sprzbColStyle.HeaderText = "Cena sprz. brutto"
        sprzbColStyle.NullText = ""
        sprzbColStyle.TextBox.RightToLeft = RightToLeft.Yes
        sprzbColStyle.Width = CInt(IIf(cbCzyBrutto.SelectedIndex = 1, 100, 0))
        tableStyle.GridColumnStyles.Add(sprzbColStyle)
        tableStyle.ReadOnly = False
        'wartosc netto
        Dim wartoscColStyle As New DataGridLabelColumn()
        wartoscColStyle.MappingName = "wartosc"
        wartoscColStyle.HeaderText = "Wartość netto"
        wartoscColStyle.NullText = ""
        wartoscColStyle.TextBox.RightToLeft = RightToLeft.Yes
        wartoscColStyle.Width = 100
        tableStyle.GridColumnStyles.Add(wartoscColStyle)
        'wartosc brutto
        Dim wartoscBColStyle As New DataGridLabelColumn()
        wartoscBColStyle.MappingName = "wartoscb"
        wartoscBColStyle.HeaderText = "Wartość brutto"
        wartoscBColStyle.NullText = ""
        wartoscBColStyle.TextBox.RightToLeft = RightToLeft.Yes
        wartoscBColStyle.Width = 100
        tableStyle.GridColumnStyles.Add(wartoscBColStyle)

        ' These trailing columns (pkwiu, korekta, the purchase prices and ilosc_old) are mapped at
        ' width 0 so their values travel with each row without being displayed.
        Dim pkwiuColStyle As New DataGridLabelColumn()
        pkwiuColStyle.MappingName = "pkwiu"
        pkwiuColStyle.Width = 0
        tableStyle.GridColumnStyles.Add(pkwiuColStyle)

        Dim krCS As New DataGridLabelColumn()
        krCS.MappingName = "korekta"
        krCS.Width = 0
        tableStyle.GridColumnStyles.Add(krCS)

        Dim CBzakup As New DataGridLabelColumn()
        CBzakup.MappingName = "cenab_zakup"
        CBzakup.Width = 0
        tableStyle.GridColumnStyles.Add(CBzakup)

        Dim BzakupCS As New DataGridLabelColumn()
        BzakupCS.MappingName = "brutto_zakup"
        BzakupCS.Width = 0
        tableStyle.GridColumnStyles.Add(BzakupCS)

        Dim IloscOldCS As New DataGridLabelColumn()
        IloscOldCS.MappingName = "ilosc_old"
        IloscOldCS.Width = 0
        tableStyle.GridColumnStyles.Add(IloscOldCS)
        ' Clearing first means a second call replaces the style for "Customers" instead of adding
        ' a second one with the same mapping name.
        grid.TableStyles.Clear()
        grid.TableStyles.Add(tableStyle)

    End Sub
    ''' <summary>
    ''' Replaces the grid's data with a new empty DataSet holding one "Customers" table and binds
    ''' the grid to it. Any rows shown before are dropped.
    ''' </summary>
    Protected Sub NoweDane()
        myDataSet = New DataSet("myDataSet")
        tTabela = New DataTable("Customers")

        ' Only id is typed, as Int64. Every other column uses DataColumn's default String type, so
        ' quantities and prices are held as text.
        Dim TIdColumn As DataColumn = New DataColumn("id", GetType(System.Int64))
        Dim TVColumn As DataColumn = New DataColumn("v")
        Dim TItlpColumn As DataColumn = New DataColumn("lp")
        Dim TInazwaColumn As DataColumn = New DataColumn("nazwa")
        Dim TIkodColumn As DataColumn = New DataColumn("kod")
        Dim TIiloscColumn As DataColumn = New DataColumn("ilosc")
        Dim TIjmColumn As DataColumn = New DataColumn("jm")
        Dim TIcenaColumn As DataColumn = New DataColumn("cena")
        Dim TIcenabColumn As DataColumn = New DataColumn("cenab")
        Dim TIvatColumn As DataColumn = New DataColumn("vat")
        Dim TIrabatColumn As DataColumn = New DataColumn("rabat")
        Dim TIsprzColumn As DataColumn = New DataColumn("sprz")
        Dim TIsprzbColumn As DataColumn = New DataColumn("sprzb")
        Dim TIwartoscColumn As DataColumn = New DataColumn("wartosc")
        Dim TIwartoscbColumn As DataColumn = New DataColumn("wartoscb")
        Dim TIpkwiuColumn As DataColumn = New DataColumn("pkwiu")
        Dim TIkorektaColumn As DataColumn = New DataColumn("korekta")
        Dim TIilosc_oldColumn As DataColumn = New DataColumn("ilosc_old")

        Dim CenabZakupColumn As DataColumn = New DataColumn("cenab_zakup")
        Dim TIBruttoZakupColumn As DataColumn = New DataColumn("brutto_zakup")

        ' Add the columns to the table.
        tTabela.Columns.Add(TIdColumn)
        ' The order of columns in the table does not decide the order on screen. The grid shows
        ' them in the order of the style built by StylTabeli, matched by column name.
        tTabela.Columns.Add(TVColumn)
        tTabela.Columns.Add(TItlpColumn)
        tTabela.Columns.Add(TInazwaColumn)
        tTabela.Columns.Add(TIkodColumn)
        tTabela.Columns.Add(TIiloscColumn)
        tTabela.Columns.Add(TIjmColumn)
        tTabela.Columns.Add(TIcenaColumn)
        tTabela.Columns.Add(TIcenabColumn)
        tTabela.Columns.Add(TIvatColumn)
        tTabela.Columns.Add(TIrabatColumn)
        tTabela.Columns.Add(TIsprzColumn)
        tTabela.Columns.Add(TIsprzbColumn)
        tTabela.Columns.Add(TIwartoscColumn)
        tTabela.Columns.Add(TIwartoscbColumn)
        tTabela.Columns.Add(TIpkwiuColumn)
        tTabela.Columns.Add(TIkorektaColumn)
        tTabela.Columns.Add(CenabZakupColumn)
        tTabela.Columns.Add(TIBruttoZakupColumn)
        tTabela.Columns.Add(TIilosc_oldColumn)

        ' Add the DataTable to the DataSet.
        myDataSet.Tables.Add(tTabela)

        ' Bind the DataGrid to the DataSet's table.
        grid.SetDataBinding(myDataSet, "Customers")
    End Sub
    ''' <summary>
    ''' Recomputes the due date whenever the payment method changes. If the issue date text does not
    ''' parse or the lookup throws, the exception is swallowed and txtTermin keeps its previous
    ''' value.
    ''' </summary>
    Protected Sub cbPlatnosc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPlatnosc.SelectedIndexChanged
        Try
            Slownik.CzyJest(cbPlatnosc.SelectedValue)
            Dim NowaData As Date
            NowaData = CDate(txtDataWy.Text)
            NowaData = DateAdd(DateInterval.Day, CType(Slownik.Wartosc, Double), NowaData)
            txtTermin.Text = NowaData.ToShortDateString
        Catch
        End Try
    End Sub
    Protected Sub txtDataSp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataSp.KeyPress
        ' VB's And binds tighter than Or, so this passes a digit, a hyphen or Backspace (code 8).
        ' The empty branch leaves e.Handled False, so the key reaches the box. Any other key, such
        ' as a letter, is swallowed.
        If (CType(e.KeyChar, String) >= "0" And CType(e.KeyChar, String) <= "9" Or CType(e.KeyChar, String) = "-" Or Asc(e.KeyChar) = 8) Then
        ElseIf Asc(e.KeyChar) = 13 Then ' Enter
            e.Handled = True
            ' Enter moves on to the issue date box.
            txtDataWy.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    Protected Sub txtDataWy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataWy.KeyPress
        ' Same filter as the delivery date box, but Enter goes to the inflow date for the Zakup
        ' kind and to the payment method otherwise. This matches Odpal, which shows txtWplyw only
        ' for Zakup.
        If (CType(e.KeyChar, String) >= "0" And CType(e.KeyChar, String) <= "9" Or CType(e.KeyChar, String) = "-" Or Asc(e.KeyChar) = 8) Then
        ElseIf Asc(e.KeyChar) = 13 Then ' Enter
            e.Handled = True
            Dim Dt As New cTypDok(mBaza)
            ' The type is looked up again from Typ on each Enter, so it follows the current
            ' document type.
            Dt.CzyJest(Typ)
            If Dt.Rodzaj = TypFaktury.Zakup Then
                txtWplyw.Focus()
            Else
                cbPlatnosc.Focus()
            End If
        Else
            e.Handled = True
        End If

    End Sub
    Protected Sub txtTermin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTermin.KeyPress

        ' Same digit, hyphen and Backspace filter. Enter moves focus to the add button.
        If (CType(e.KeyChar, String) >= "0" And CType(e.KeyChar, String) <= "9" Or CType(e.KeyChar, String) = "-" Or Asc(e.KeyChar) = 8) Then
        ElseIf Asc(e.KeyChar) = 13 Then ' Enter
            e.Handled = True
            btDodaj.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Protected Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        ' Enter is swallowed and focus jumps to the delivery date box.
        If Asc(e.KeyChar) = 13 Then ' Enter
            e.Handled = True
            txtDataSp.Focus()
        End If
    End Sub
    Protected Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        ' Behaves like txtNazwa: Enter goes to the delivery date box.
        If Asc(e.KeyChar) = 13 Then ' Enter
            e.Handled = True
            txtDataSp.Focus()
        End If
    End Sub
    Protected Sub txtNip_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNip.KeyPress
        ' Enter is swallowed and focus stays in this box.
        If Asc(e.KeyChar) = 13 Then ' Enter
            e.Handled = True
        End If
    End Sub
    Protected Sub txtOpis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOpis.KeyPress
        ' Enter is not marked handled, so the box receives it as usual.
        If Asc(e.KeyChar) = 13 Then ' Enter
        End If
    End Sub
    Protected Sub txtOsoba_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOsoba.KeyPress
        If Asc(e.KeyChar) = 13 Then ' Enter
            ' Enter is swallowed and focus moves to the issuer combo box.
            e.Handled = True
            cbWystawiajacy.Focus()
        End If
    End Sub
    Protected Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        ' All adding logic is in DodajC.
        DodajC()
    End Sub

End Class
