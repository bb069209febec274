''' <summary>
''' A dialog for choosing a product and entering its quantity, sale price and discount for one line
''' item, with every price divided by an exchange rate and shown either net or gross. The caller
''' sets Kurs, czyBrutto and, for editing, the item properties before showing it. On load the form
''' either copies those values into the controls or opens the product list at once. Przepisz loads
''' the chosen product, and the Leave handlers feed Przelicz(co), which keeps net, gross, discount
''' and line values consistent. After closing, the caller reads Zapisane and the properties back.
''' </summary>
Public Class frmDodajTowar_waluta
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Passed through unchanged to each frmListaTowarow this form creates.
    ''' </summary>
    Dim Glo
    ''' <summary>
    ''' Product list dialog, created on first use and reused while it is not disposed; its mId_
    ''' gives the picked product id, and the code treats 0 as no selection.
    ''' </summary>
    Dim mListaTowarow As frmListaTowarow
    Dim mBaza As cBaza
    ''' <summary>
    ''' Id of the chosen product; 0 means nothing is chosen, which sends the load path to the
    ''' product list instead of the edit path.
    ''' </summary>
    Dim m_Id As Long
    Dim mIlosc As Decimal
    ''' <summary>
    ''' List price before discount, net and gross, already divided by the rate; the discount is
    ''' always applied to these.
    ''' </summary>
    Dim mCena As Decimal
    Dim mCenab As Decimal
    Dim mRabat As Decimal
    Dim mJm As String
    Dim mNazwa As String
    Dim mKod As String
    Dim mV As Decimal
    ''' <summary>
    ''' Sale price after discount, net and gross; one is typed or derived and the other follows from
    ''' it via V.
    ''' </summary>
    Dim mSprzedaz As Decimal
    Dim mSprzedazb As Decimal
    ''' <summary>
    ''' Line values, which are the sale price times the quantity, net and gross.
    ''' </summary>
    Dim mWartosc As Decimal
    Dim mWartoscb As Decimal
    Dim mVat As String
    ''' <summary>
    ''' Exchange rate that every stored product price is divided by, so it must be non-zero before
    ''' Przepisz runs; a value of 1 gives plain window titles on load.
    ''' </summary>
    Dim mKurs As Decimal
    ''' <summary>
    ''' Set true only by btDodaj and false by btAnuluj; it keeps its default of false if the window
    ''' is closed any other way.
    ''' </summary>
    Dim mZapisane As Boolean
    Dim mPkwiu As String
    Dim mczyBrutto As Boolean
    ''' <summary>
    ''' Gate for cbVat_SelectedIndexChanged: a selection changes the rate only when this equals 1.
    ''' It is set to another value while code steps through the combo, and it is still 0 while the
    ''' combo is being filled.
    ''' </summary>
    Dim zm As Long

    ''' <summary>
    ''' Chooses whether the price boxes show and accept gross or net amounts; setting it also
    ''' relabels the price caption, so it should be set before the form loads.
    ''' </summary>
    Public Property czyBrutto() As Boolean
        Get
            Return mczyBrutto
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then
                Label1.Text = "Cena brutto"
            Else
                Label1.Text = "Cena netto"
            End If
            mczyBrutto = Value
        End Set
    End Property
    Public Property Pkwiu() As String
        Get
            Return mPkwiu
        End Get
        Set(ByVal Value As String)
            mPkwiu = Value
        End Set
    End Property
    Public Property JM() As String
        Get
            Return mJm
        End Get
        Set(ByVal Value As String)
            mJm = Value
        End Set
    End Property
    Public Property mId() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property
    Public Property Kurs() As Decimal
        Get
            Return mKurs
        End Get
        Set(ByVal Value As Decimal)
            mKurs = Value
        End Set
    End Property
    Dim mDomyslnyRabat As Decimal
    Public Property DomyslnyRabat() As Decimal
        Get
            Return mDomyslnyRabat
        End Get
        Set(ByVal Value As Decimal)
            mDomyslnyRabat = Value
        End Set
    End Property
    Public Property Ilosc() As Decimal
        Get
            Return mIlosc
        End Get
        Set(ByVal Value As Decimal)
            mIlosc = Value
        End Set
    End Property
    Public Property Cena() As Decimal
        Get
            Return mCena
        End Get
        Set(ByVal Value As Decimal)
            mCena = Value
        End Set
    End Property
    Public Property Cenab() As Decimal
        Get
            Return mCenab
        End Get
        Set(ByVal Value As Decimal)
            mCenab = Value
        End Set
    End Property
    Public Property Rabat() As Decimal
        Get
            Return mRabat
        End Get
        Set(ByVal Value As Decimal)
            mRabat = Value
        End Set
    End Property
    Public Property Nazwa() As String
        Get
            Return mNazwa
        End Get
        Set(ByVal Value As String)
            mNazwa = Value
        End Set
    End Property
    Public Property Kod() As String
        Get
            Return mKod
        End Get
        Set(ByVal Value As String)
            mKod = Value
        End Set
    End Property
    ''' <summary>
    ''' Rate used as a fraction in 1 + V; the getter passes it through a four-decimal format, so
    ''' every calculation sees it rounded to four places.
    ''' </summary>
    Public Property V() As Decimal
        Get
            Return Format(mV, "0.0000")
        End Get
        Set(ByVal Value As Decimal)
            mV = Value
        End Set
    End Property
    Public Property Sprzedazb() As Decimal
        Get
            Return mSprzedazb
        End Get
        Set(ByVal Value As Decimal)
            mSprzedazb = Value
        End Set
    End Property
    Public Property Sprzedaz() As Decimal
        Get
            Return mSprzedaz
        End Get
        Set(ByVal Value As Decimal)
            mSprzedaz = Value
        End Set
    End Property
    Public Property Wartosc() As Decimal
        Get
            Return mWartosc
        End Get
        Set(ByVal Value As Decimal)
            mWartosc = Value
        End Set
    End Property
    Public Property Wartoscb() As Decimal
        Get
            Return mWartoscb
        End Get
        Set(ByVal Value As Decimal)
            mWartoscb = Value
        End Set
    End Property
    Public Property Vat() As String
        Get
            Return mVat
        End Get
        Set(ByVal Value As String)
            mVat = Value
        End Set
    End Property
    Public ReadOnly Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
    End Property
    ''' <summary>
    ''' Fills the VAT combo from the VAT dictionary once, so later code only has to search the
    ''' combo; any error leaves the combo unfilled and is swallowed.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        mBaza = baza
        Glo = gl
        ' To jest wymagane przez Projektanta formularzy systemu Windows.
        InitializeComponent()
        Dim mSlownik As cSlownik
        Dim id As Long
        mSlownik = New cSlownik(mBaza, Slownik.vat)

        ' Dodaj dowolny kod inicjujący wymagany po wywołaniu funkcji InitializeComponent().

        Dim slown As ArrayList
        slown = New ArrayList
        'Pobieranie stawki VAT i umieranie w liście
        'aby nie robić tego w nieskończoność
        Try
            mSlownik.Odswierz()
            mSlownik.Poczatek()
            id = 1
            slown = New ArrayList()
            ' Walks the dictionary from Poczatek until CzyKoniec, adding one entry per record
            ' built from its Kod and Id.
            Do Until mSlownik.CzyKoniec

                slown.Add(New ListValues(mSlownik.Kod, mSlownik.Id))
                id = id + 1
                mSlownik.Nastepny()
            Loop
            ' Binding the data source selects the first item and raises SelectedIndexChanged,
            ' which does nothing here because zm is still 0.
            cbVat.DataSource = slown
            cbVat.DisplayMember = "LongName"
            cbVat.ValueMember = "ShortName"
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Cancelling marks the line as not saved, so the caller can ignore the properties.
    ''' </summary>
    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        mZapisane = False

        zm = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Accepts digits, minus, the decimal separator Przecinek and backspace (8), and rejects a
    ''' second separator or a second minus. Enter (13) jumps to btDodaj, and every other key is
    ''' swallowed.
    ''' </summary>
    Private Sub txtRabat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat.KeyPress
        If (CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9") Or CStr(e.KeyChar) = "-" Or CStr(e.KeyChar) = Przecinek Or Asc(e.KeyChar) = 8 Then
            If InStr(txtRabat.Text, Przecinek) And CStr(e.KeyChar) = Przecinek Then e.Handled = True
            If InStr(txtRabat.Text, "-") And CStr(e.KeyChar) = "-" Then e.Handled = True
        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                btDodaj.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same filter as the discount box, except that only a second separator is rejected; Enter
    ''' moves on to the discount.
    ''' </summary>
    Private Sub txtSprzedaz_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSprzedaz.KeyPress
        If (CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9") Or CStr(e.KeyChar) = "-" Or CStr(e.KeyChar) = Przecinek Or Asc(e.KeyChar) = 8 Then
            If InStr(txtSprzedaz.Text, Przecinek) And CStr(e.KeyChar) = Przecinek Then e.Handled = True
        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                txtRabat.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Quantity filter; Enter moves to the sale price, so keyboard entry runs quantity, price,
    ''' discount, add.
    ''' </summary>
    Private Sub txtIlosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIlosc.KeyPress
        If CStr(e.KeyChar) = "-" Or (CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9") Or CStr(e.KeyChar) = Przecinek Or Asc(e.KeyChar) = 8 Then
            If InStr(txtIlosc.Text, Przecinek) And CStr(e.KeyChar) = Przecinek Then e.Handled = True
            If InStr(txtIlosc.Text, "-") And CStr(e.KeyChar) = "-" Then e.Handled = True
        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                txtSprzedaz.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter in the name box skips straight to the quantity.
    ''' </summary>
    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtIlosc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the code box also skips straight to the quantity.
    ''' </summary>
    Private Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtIlosc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick another product. A live list is refreshed with NoweDane and a disposed
    ''' one is rebuilt. If the field is still Nothing, the IsDisposed call throws and the Catch
    ''' builds a new list.
    ''' </summary>
    Private Sub btLista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLista.Click
        Try
            If mListaTowarow.IsDisposed = True Then
                mListaTowarow = Nothing
                mListaTowarow = New frmListaTowarow(mBaza, Glo)
            Else
                mListaTowarow.NoweDane()
            End If
            mListaTowarow.Uzyj = True
            mListaTowarow.ShowDialog(Me)
        Catch
            mListaTowarow = New frmListaTowarow(mBaza, Glo)
            mListaTowarow.Uzyj = True
            mListaTowarow.ShowDialog(Me)
        End Try
        ' A non-zero id loads the product, resets the discount to 0 and unlocks the entry fields;
        ' with id 0 nothing is reloaded or unlocked, though mId is still set to 0.
        mId = mListaTowarow.mId_
        If mId <> 0 Then
            Przepisz()
            txtRabat.Text = 0
            txtIlosc.Enabled = True
            txtSprzedaz.Enabled = True
            txtRabat.Enabled = True
            btDodaj.Enabled = True
        End If
        txtIlosc.Focus()
    End Sub
    ''' <summary>
    ''' Resets the form to an empty line: no product, zero prices, quantity 1 and the default
    ''' discount, then recalculates the totals. The price boxes show the net or the gross zero,
    ''' depending on czyBrutto.
    ''' </summary>
    Public Sub Wyczysc()
        Dim mTowar As cTowar
        mTowar = New cTowar(mBaza)
        mId = 0
        Nazwa = ""
        Kod = ""
        Cena = 0
        Cenab = 0
        Sprzedaz = 0
        Sprzedazb = 0
        V = 0
        Vat = ""
        Pkwiu = ""
        Ilosc = 1
        JM = ""
        txtKod.Text = Kod
        txtNazwa.Text = Nazwa
        If czyBrutto = True Then
            txtCena.Text = Format(mCenab, Maska)
            txtSprzedaz.Text = Format(mSprzedazb, Maska)
        Else
            txtCena.Text = Format(mCena, Maska)
            txtSprzedaz.Text = Format(mSprzedaz, Maska)
        End If
        txtIlosc.Text = 1
        lblCZ.Text = Maska
        txtRabat.Text = mDomyslnyRabat
        Przelicz()
    End Sub
    ''' <summary>
    ''' Loads product mId from the database and converts its prices by dividing by mKurs, rounding
    ''' through Maska; a stored net price of 40 with Kurs 4 gives 10. The sale price starts equal to
    ''' the list price and the quantity at 1. The price combo gets the four price levels of the
    ''' current mode, so the user can pick one.
    ''' </summary>
    Public Sub Przepisz()
        'Zapisuje parametry wybranego towaru
        'ułatwione zapytania
        Dim mTowar As cTowar
        mTowar = New cTowar(mBaza)
        mTowar.Id = mId
        mTowar.CzyJest()
        Nazwa = mTowar.Nazwa
        Kod = mTowar.Indeks
        mV = mTowar.StawkaVAT
        mCenab = Format(mTowar.Cenab / mKurs, Maska)
        mCena = Format(mTowar.Cena / mKurs, Maska)
        mSprzedazb = mCenab
        mSprzedaz = mCena
        Vat = mTowar.NazwaVAT
        Pkwiu = mTowar.Pkwiu
        Ilosc = 1
        JM = mTowar.Jm
        txtKod.Text = Kod
        txtNazwa.Text = Nazwa
        txtCena.Items.Clear()

        If czyBrutto = True Then
            txtCena.Items.Add(Format(mTowar.Cenab / mKurs, Maska))
            txtCena.Items.Add(Format(mTowar.Cenab2 / mKurs, Maska))
            txtCena.Items.Add(Format(mTowar.Cenab3 / mKurs, Maska))
            txtCena.Items.Add(Format(mTowar.Cenab4 / mKurs, Maska))
            txtCena.Text = Format(mCenab, Maska)
        Else
            txtCena.Items.Add(Format(mTowar.Cena / mKurs, Maska))
            txtCena.Items.Add(Format(mTowar.Cena2 / mKurs, Maska))
            txtCena.Items.Add(Format(mTowar.Cena3 / mKurs, Maska))
            txtCena.Items.Add(Format(mTowar.Cena4 / mKurs, Maska))
            txtCena.Text = Format(mCena, Maska)
        End If

        txtIlosc.Text = 1
        If czyBrutto = True Then
            txtSprzedaz.Text = Format(mSprzedazb, Maska)
        Else
            txtSprzedaz.Text = Format(mSprzedaz, Maska)
        End If
        ' zm is moved off 1 so that selecting items during the search doesn't recompute prices.
        ' The loop stops on the item whose text equals the product's VAT name, or ends on the last
        ' item when none matches.
        zm = 10
        Dim i
        For i = 0 To cbVat.Items.Count - 1
            cbVat.SelectedIndex = i
            If cbVat.Text = Vat Then
                Exit For
            End If
        Next
        ' zm is set back to 1 only after the search, so later picks by the user in cbVat take
        ' effect.
        zm = 1
        If Zakupy = 1 Then
            Stan()
        End If
        Przelicz()
    End Sub
    ''' <summary>
    ''' Shows purchase-side data when mDanePodstawowe.Zakupy is 1. The cost, stock and margin labels
    ''' are visible only for products with Rodzaj 0 and only when PokazMarze is on. The cost is
    ''' taken net or gross according to mDanePodstawowe.cBrutto.
    ''' </summary>
    Public Sub Stan()
        'odświeżenie różnych parametrów
        Dim mTowar As cTowar
        mTowar = New cTowar(mBaza)
        mTowar.Id = mId
        mTowar.CzyJest()
        If mDanePodstawowe.Zakupy = 1 Then
            If mTowar.Rodzaj = 0 And mDanePodstawowe.PokazMarze = True Then
                lblCZ.Visible = True
                lblcenaz.Visible = True
                lil.Visible = True
                lblStan.Visible = True
                lbl_marza.Visible = True
                lblMarza.Visible = True
                lbl_narzut.Visible = True
                lblNarzut.Visible = True

            Else
                lblCZ.Visible = False
                lblcenaz.Visible = False
                lil.Visible = False
                lblStan.Visible = False
                lbl_marza.Visible = False
                lblMarza.Visible = False
                lbl_narzut.Visible = False
                lblNarzut.Visible = False
            End If
            If mDanePodstawowe.cBrutto = False Then
                Try
                    ' The query takes the price from document lines whose document type has
                    ' finanse=1 and rodzaj=1, newest document id first; a zero result or any error
                    ' leaves the Maska text in the label.
                    lblCZ.Text = Format(mBaza.Wartosc("cena", " dane , dok", " where dane.nrdok=dok.id and dok.typ in (select id from typdok where finanse=1 and rodzaj=1) and dane.idtow=" & mTowar.Id & " order by dok.id desc"), Maska)
                    Try
                        If lblCZ.Text = 0 Then
                            lblCZ.Text = Maska
                        End If
                    Catch
                        lblCZ.Text = Maska
                    End Try
                Catch
                    lblCZ.Text = Maska
                End Try
            Else
                Try
                    lblCZ.Text = Format(mBaza.Wartosc("cenab", " dane , dok", " where dane.nrdok=dok.id and dok.typ in (select id from typdok where finanse=1 and rodzaj=1) and dane.idtow=" & mTowar.Id & " order by dok.id desc"), Maska)
                    Try
                        If lblCZ.Text = 0 Then
                            lblCZ.Text = Maska
                        End If
                    Catch
                        lblCZ.Text = Maska
                    End Try
                Catch
                    lblCZ.Text = Maska
                End Try
            End If
            ' Stock is shown with the unit, then the totals and margins are refreshed with the new
            ' cost.
            lblStan.Text = mTowar.Stan & " " & JM
            Przelicz()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the line values from the sale prices and the quantity. The value for the current
    ''' mode is taken as is and the other side is derived from it with V, each step rounded through
    ''' Maska. In net mode a value of 100 with V of 0.23 gives tax 23 and gross 123; in gross mode
    ''' 123 gives 123 / 1.23 = 100 net.
    ''' </summary>
    Public Sub Przelicz()
        mWartoscb = mSprzedazb * Ilosc
        mWartosc = mSprzedaz * Ilosc
        If czyBrutto = True Then
            txtBrutto.Text = mWartoscb
            txtWartosc.Text = Format(CDec(Format(mWartoscb / (1 + V), Maska)), Maska)
            mWartosc = CDec(Format(CDec(Format(mWartoscb / (1 + V), Maska)), Maska))
        Else
            txtWartosc.Text = mWartosc
            txtBrutto.Text = Format(CDec(Format(mWartosc * V, Maska)) + mWartosc, Maska)
            mWartoscb = CDec(Format(CDec(Format(mWartosc * V, Maska)) + mWartosc, Maska))
        End If
        'narzut itp
        If Zakupy = 1 Then
            Try
                If txtSprzedaz.Text <> "" Then
                    If CDec(txtSprzedaz.Text) <> 0 And CDec(lblCZ.Text) <> 0 Then
                        lblMarza.Text = Format(-((CDec(lblCZ.Text) / mKurs) / CDec(txtSprzedaz.Text) - 1) * 100, Maska)
                    Else
                        lblMarza.Text = Format(0, Maska)
                    End If
                    If CDec(lblCZ.Text) <> 0 Then
                        lblNarzut.Text = Format(((CDec(txtSprzedaz.Text) / (CDec(lblCZ.Text) / mKurs)) - 1) * 100, Maska)
                    Else
                        lblNarzut.Text = Format(0, Maska)
                    End If
                Else
                    lblMarza.Text = Format(0, Maska)
                    lblNarzut.Text = Format(0, Maska)
                End If

            Catch
                lblMarza.Text = Format(0, Maska)
                lblNarzut.Text = Format(0, Maska)
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Applies one edited field, then recomputes the totals: 1 reads the quantity, 2 reads the sale
    ''' price and derives the discount, and 3 reads the discount and derives the sale price. Empty
    ''' or unparsable input counts as 0.
    ''' </summary>
    Public Sub Przelicz(ByVal co As Long)
        Select Case co
            Case 1  'Zmiana ilości
                If txtIlosc.Text <> "" Then
                    Try
                        Ilosc = CDec(txtIlosc.Text)
                    Catch
                        Ilosc = 0
                    End Try
                Else
                    Ilosc = 0
                End If
            Case 2  'Zmiana ceny
                If txtSprzedaz.Text <> "" Then
                    Try
                        If Not (czyBrutto) Then
                            ' The typed price is rounded through Maska and the other mode's price
                            ' is derived with V; net 18 with V of 0.23 gives gross 22.14.
                            Sprzedaz = Convert.ToDecimal(Convert.ToDecimal(Me.txtSprzedaz.Text).ToString(Maska))
                            mSprzedazb = Convert.ToDecimal((mSprzedaz * (1 + V)).ToString(Maska))
                        Else
                            Sprzedazb = Convert.ToDecimal(Convert.ToDecimal(Me.txtSprzedaz.Text).ToString(Maska))
                            mSprzedaz = Convert.ToDecimal((mSprzedazb / (1 + V)).ToString(Maska))
                        End If
                    Catch
                        mSprzedaz = 0
                        mSprzedazb = 0
                    End Try
                Else
                    mSprzedaz = 0
                    mSprzedazb = 0
                End If
                If Not (czyBrutto) Then
                    ' The discount is read back from the typed price: a list price of 20 and a
                    ' sale price of 18 give 10.0000. A zero list price in the current mode
                    ' gives a discount of 0.
                    If mCena <> 0 Then Rabat = Format((1 - (mSprzedaz / mCena)) * 100, "0.0000") Else Rabat = 0
                Else
                    If mCenab <> 0 Then Rabat = Format((1 - (mSprzedazb / mCenab)) * 100, "0.0000") Else Rabat = 0
                End If
                txtRabat.Text = Format(Rabat, "0.0000")
            Case 3  'Zmiana rabatu
                'ZERO PROCENT!
                If txtRabat.Text <> "" Then
                    ' If the first conversion fails, the same text is tried again; on a second
                    ' failure the discount becomes 0 and the box is rewritten.
                    Try

                        Rabat = CDec(txtRabat.Text.ToString)
                    Catch
                        Dim mTempRabat As Decimal
                        Try
                            mTempRabat = CDec(txtRabat.Text)
                        Catch
                            mTempRabat = 0
                        End Try
                        Rabat = mTempRabat
                        txtRabat.Text = Format(Rabat, "0.0000")
                    End Try
                Else
                    Rabat = 0
                End If
                ' Each sale price comes from its own list price, so net and gross stay tied to the
                ' list rather than to each other: list net 20 and gross 24.6 with a discount of 10
                ' give 18 and 22.14.
                mSprzedaz = Format(mCena * (1 - (Rabat / 100)), Maska)
                mSprzedazb = Format(mCenab * (1 - (Rabat / 100)), Maska)
                If Not (czyBrutto) Then
                    txtSprzedaz.Text = Format(mSprzedaz, Maska)
                Else
                    txtSprzedaz.Text = Format(mSprzedazb, Maska)
                End If
        End Select
        Przelicz()
    End Sub

    ''' <summary>
    ''' Leaving each entry box commits it through Przelicz(co).
    ''' </summary>
    Private Sub txtRabat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRabat.Leave
        Przelicz(3)
    End Sub

    Private Sub txtSprzedaz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSprzedaz.Leave
        Przelicz(2)
    End Sub

    Private Sub txtIlosc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIlosc.Leave
        Przelicz(1)
    End Sub

    ''' <summary>
    ''' Reapplies the discount box so the sale price matches it even when its Leave did not fire,
    ''' then takes the possibly edited name and marks the line as saved before closing.
    ''' </summary>
    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        Przelicz(3)
        Nazwa = txtNazwa.Text
        mZapisane = True

        zm = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' The title says add or edit, depending on whether btLista is visible, and includes the rate
    ''' when it isn't 1. The window position is restored from per-user parameters.
    ''' </summary>
    Private Sub frmDodajTowar_waluta_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If btLista.Visible = True Then
            If mKurs = 1 Then
                Me.Text = "Dodaj towar"
            Else
                Me.Text = "Dodaj towar wg kursu: " & mKurs
            End If
        Else
            If mKurs = 1 Then
                Me.Text = "Edytuj towar"
            Else
                Me.Text = "Edytuj towar wg kursu: " & mKurs
            End If
        End If
        Dim i
        With Me
            .Left = mParametry.CzyJest("leftDTow", idUzytkownik)
            .Top = mParametry.CzyJest("topDTow", idUzytkownik)
        End With
        ' For an edit, the caller has already set the properties and they are copied into the
        ' controls. zm stays at 0 during the VAT search, so the preset prices and discount aren't
        ' overwritten.
        If mId <> 0 Then  'Jeśli id nie równa się 0 to odświeża dane
            Przelicz()
            txtNazwa.Text = Nazwa
            txtKod.Text = Kod
            If (czyBrutto) Then
                txtCena.Text = mCenab
            Else
                txtCena.Text = mCena
            End If
            txtIlosc.Text = Ilosc
            zm = 0
            For i = 0 To cbVat.Items.Count - 1
                cbVat.SelectedIndex = i
                If cbVat.Text = Vat Then
                    Exit For
                End If
            Next
            zm = 1
            txtRabat.Text = Rabat
            If czyBrutto Then
                txtSprzedaz.Text = mSprzedazb
            Else
                txtSprzedaz.Text = mSprzedaz
            End If
            Przelicz()
            txtIlosc.Enabled = True
            txtSprzedaz.Enabled = True
            txtRabat.Enabled = True
            btDodaj.Enabled = True
        Else
            ' For a new line the product list opens at once; as in btLista, a missing or disposed
            ' list is recreated.
            Try
                If mListaTowarow.IsDisposed = True Then
                    mListaTowarow = Nothing
                    mListaTowarow = New frmListaTowarow(mBaza, Glo)
                End If
                mListaTowarow.Uzyj = True
                mListaTowarow.ShowDialog(Me)
            Catch
                mListaTowarow = New frmListaTowarow(mBaza, Glo)
                mListaTowarow.Uzyj = True
                mListaTowarow.ShowDialog(Me)

            End Try
            ' The entry fields are unlocked only when a product is picked.
            mId = mListaTowarow.mId_
            If mId <> 0 Then
                Przepisz()
                txtIlosc.Enabled = True
                txtSprzedaz.Enabled = True
                txtRabat.Enabled = True
                btDodaj.Enabled = True
            End If
            txtIlosc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the sale price box; Enter moves to the quantity.
    ''' </summary>
    Private Sub txtCena_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCena.KeyPress
        'Przecinek
        If (CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9") Or CStr(e.KeyChar) = "-" Or CStr(e.KeyChar) = Przecinek Or Asc(e.KeyChar) = 8 Then
            If InStr(txtCena.Text, Przecinek) And CStr(e.KeyChar) = Przecinek Then e.Handled = True
        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                txtIlosc.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The position is saved only in the normal window state, so minimized or maximized coordinates
    ''' are not stored.
    ''' </summary>
    Private Sub frmDodajTowar_waluta_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            Call mParametry.Zapisz("leftDTow", .Left, idUzytkownik)
            Call mParametry.Zapisz("topDTow", .Top, idUzytkownik)
        End With
    End Sub


    ''' <summary>
    ''' Runs when one of the four price levels is picked. The value becomes the list price in the
    ''' current mode and the other mode is derived with V, so net 100 with V of 0.23 gives gross
    ''' 123. Both sale prices are reset to the list price, and Przelicz(3) reapplies the current
    ''' discount.
    ''' </summary>
    Private Sub txtCena_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCena.SelectedIndexChanged
        Dim mCenaf As Decimal
        mCenaf = 0
        Try
            mCenaf = CDec(txtCena.Text)
        Catch
            mCenaf = 0
        End Try
        If Not (czyBrutto) Then
            Cena = mCenaf
            Cenab = Format(CDec(Format(Cena * V, Maska)) + Cena, Maska)
            mSprzedaz = Cena
            mSprzedazb = Cenab
        Else
            Cenab = mCenaf
            Cena = Format(CDec(Format(Cenab / (1 + V), Maska)), Maska)
            mSprzedaz = Cena
            mSprzedazb = Cenab
        End If
        Przelicz(3)
    End Sub

    ''' <summary>
    ''' Does the same as picking a level, for a typed list price; cbVat also calls it to derive the
    ''' prices again after a rate change.
    ''' </summary>
    Private Sub txtCena_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCena.Leave
        Dim mCenaf As Decimal
        mCenaf = 0
        Try
            mCenaf = CDec(txtCena.Text)
        Catch
            mCenaf = 0
        End Try
        If Not (czyBrutto) Then
            Cena = mCenaf
            Cenab = Format(CDec(Format(Cena * V, Maska)) + Cena, Maska)
            mSprzedaz = Cena
            mSprzedazb = Cenab
        Else
            Cenab = mCenaf
            Cena = Format(CDec(Format(Cenab / (1 + V), Maska)), Maska)
            mSprzedaz = Cena
            mSprzedazb = Cenab
        End If
        Przelicz(3)
    End Sub

    ''' <summary>
    ''' Looks up the selected VAT entry by its value. Only when zm is 1 does it take the entry's
    ''' rate and name and derive the list and sale prices again through txtCena_Leave. Lookup errors
    ''' are swallowed and leave the rate unchanged.
    ''' </summary>
    Private Sub cbVat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVat.SelectedIndexChanged
        Dim mSlownik As cSlownik
        mSlownik = New cSlownik(mBaza, Slownik.vat)
        Try
            mSlownik.CzyJest(cbVat.SelectedValue)
            If zm = 1 Then
                mV = mSlownik.Wartosc
                Vat = cbVat.Text
                txtCena_Leave(sender, e)
                Przelicz()
            End If
        Catch

        End Try
    End Sub

End Class
