''' <summary>
''' Dialog for adding or editing one invoice line with margin figures. It loads a product picked in
''' frmListaTowarow, or one passed in through its properties, and lets the user set quantity, sale
''' price, discount and purchase price while it computes net and gross values. Each price is held in
''' both net (mCena, mSprzedaz) and gross (mCenab, mSprzedazb) form, and czyBrutto decides which
''' form the text boxes show and edit. Leave handlers call Przelicz with a code naming the changed
''' input, and that overload always ends in the parameterless Przelicz, which refreshes totals and
''' the margin and markup labels. The zm flag gates the VAT combo handler, and the caller reads the
''' properties after closing, when Zapisane is True.
''' </summary>
Public Class frmDodajTowar_marza

    Dim Glo As Object, mListaTowarow As frmListaTowarow
    Dim mBaza As cBaza
    Dim m_Id As Long
    Dim mIlosc, mCena, mCenab, mCenab_zakup, mRabat As Decimal
    Dim mJm As String
    Dim mNazwa As String
    Dim mKod As String
    ''' <summary>
    ''' mV holds the VAT rate as a fraction: the code multiplies net by it to get the tax and
    ''' divides gross by 1 + mV to get net.
    ''' </summary>
    Dim mV, mSprzedaz, mSprzedazb, mBrutto_zakup As Decimal
    Dim mWartosc, mWartoscb As Decimal
    Dim mVat As String
    ''' <summary>
    ''' Set to True only by btDodaj and to False by btAnuluj, so the caller can tell a confirmed
    ''' line from a cancelled dialog.
    ''' </summary>
    Dim mZapisane As Boolean
    Dim mPkwiu As String
    ''' <summary>
    ''' Chooses whether txtCena, txtSprzedaz and txtBrutto-based input are read as gross or net
    ''' prices.
    ''' </summary>
    Dim mczyBrutto As Boolean
    ''' <summary>
    ''' Gate for cbVat_SelectedIndexChanged: only the value 1 lets a combo change replace mV and
    ''' Vat. It is set to 0 or 10 while the code selects the VAT entry itself, then to 1.
    ''' </summary>
    Private zm As Long
    Dim mDomyslnyRabat As Decimal
    ''' <summary>
    ''' Setting it also relabels Label1, so it should be set before the prices are shown.
    ''' </summary>
    Public Property czyBrutto() As Boolean
        Get
            Return mczyBrutto
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Label1.Text = "Cena brutto"
            Else
                Label1.Text = "Cena netto"
            End If
            mczyBrutto = value
        End Set
    End Property
    Public Property DomyslnyRabat() As Decimal
        Get
            Return mDomyslnyRabat
        End Get
        Set(ByVal Value As Decimal)
            mDomyslnyRabat = Value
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
    Public Property Cenab_zakup() As Decimal
        Get
            Return mCenab_zakup
        End Get
        Set(ByVal Value As Decimal)
            mCenab_zakup = Value
        End Set
    End Property
    Public Property Brutto_zakup() As Decimal
        Get
            Return mBrutto_zakup
        End Get
        Set(ByVal Value As Decimal)
            mBrutto_zakup = Value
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
    ''' The getter passes mV through the "0.0000" format, so every calculation that reads V works
    ''' with the rate rounded to four decimals.
    ''' </summary>
    Public Property V() As Decimal
        Get
            Return Format(mV, "0.0000")
        End Get
        Set(ByVal Value As Decimal)
            mV = Value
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
    Public Property Sprzedazb() As Decimal
        Get
            Return mSprzedazb
        End Get
        Set(ByVal Value As Decimal)
            mSprzedazb = Value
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
    ''' Fills the VAT combo from the VAT dictionary before the form is shown. Each entry pairs a
    ''' dictionary code with its Id as text, and the Id is later passed to cSlownik.CzyJest in
    ''' cbVat_SelectedIndexChanged. Any failure while reading the dictionary is swallowed and leaves
    ''' the combo empty.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        mBaza = baza
        Glo = gl
        InitializeComponent()
        Dim i As Long
        Dim ListVat As ArrayList
        Dim St As New cSlownik(mBaza, Slownik.vat)
        ListVat = New ArrayList
        Try
            St.Odswierz()
            St.Poczatek()
            i = 1
            ListVat = New ArrayList
            While St.CzyKoniec = False
                ListVat.Add(New ListValues(St.Kod, CStr(St.Id)))
                i = i + 1
                St.Nastepny()
            End While
            cbVat.DataSource = ListVat
            cbVat.DisplayMember = "LongName"
            cbVat.ValueMember = "ShortName"
        Catch
        End Try
    End Sub

    'Ten form przekazuje tabele towaru

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        ' Marks the line as not saved and closes the combo gate before the form goes away.
        mZapisane = False
        zm = 0
        Me.Close()
    End Sub

    Private Sub txtRabat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat.KeyPress
        'Rabat może być ujemny . 
        If ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8) Then
            ' InStr gives the separator's position, and And-ing it with True (-1) keeps that
            ' nonzero value only when the pressed key is also the separator, so a second separator
            ' is rejected.
            If ((InStr(txtRabat.Text, Przecinek) And (e.KeyChar = Przecinek))) Then
                e.Handled = True
            End If
            ' Rejects a second minus in the discount.
            If (InStr(txtRabat.Text, "-") And e.KeyChar = "-") Then
                e.Handled = True
            End If

        ElseIf (Asc(e.KeyChar) = 13) Then
            e.Handled = True
            btDodaj.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtSprzedaz_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSprzedaz.KeyPress
        ' Same key filter as the discount box. Enter here moves on to the purchase price field.
        If ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8) Then
            If ((InStr(txtSprzedaz.Text, Przecinek) And (e.KeyChar = Przecinek))) Then
                e.Handled = True
            End If

        ElseIf (Asc(e.KeyChar) = 13) Then
            e.Handled = True
            txtCenaZakupu.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtIlosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIlosc.KeyPress
        ' Quantity accepts one minus and one separator. Enter moves to the sale price.
        If e.KeyChar = "-" Or (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then
            If ((InStr(txtIlosc.Text, Przecinek) And (e.KeyChar = Przecinek))) Then
                e.Handled = True
            End If
            If (InStr(txtIlosc.Text, "-") And e.KeyChar = "-") Then
                e.Handled = True
            End If

        ElseIf (Asc(e.KeyChar) = 13) Then
            e.Handled = True
            txtSprzedaz.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the name jumps straight to quantity, skipping the price fields.
    ''' </summary>
    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            e.Handled = True
            txtIlosc.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        If (Asc(e.KeyChar) = 13) Then
            e.Handled = True
            txtIlosc.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Reopens the product picker. It builds a new list form if the old one was disposed, otherwise
    ''' it refreshes the list with NoweDane. When mListaTowarow is still Nothing, reading IsDisposed
    ''' throws and the Catch branch creates the form instead. A nonzero id returned by the picker
    ''' loads that product, resets the discount to 0 and enables the editing controls.
    ''' </summary>
    Private Sub btLista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLista.Click
        'Dodanie towaru do listy
        Try
            If mListaTowarow.IsDisposed Then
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
        'teraz przepisujemy dane 
        mId = mListaTowarow.mId_
        If mId <> 0 Then
            'mamy id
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
    ''' Resets the line to an empty product: all values are zeroed, quantity is set to 1, the
    ''' default discount is put in txtRabat, and the totals are recomputed. The mask string itself
    ''' is shown in the last purchase price label in place of a price.
    ''' </summary>
    Sub Wyczysc()
        Dim Tow As New cTowar(mBaza)

        mId = 0
        Nazwa = ""
        Kod = ""
        Cena = 0
        Cenab = 0
        Sprzedaz = 0
        V = 0
        Vat = ""
        Pkwiu = ""
        Ilosc = 0
        mBrutto_zakup = 0
        mCenab_zakup = 0
        JM = ""
        txtKod.Text = Kod
        txtNazwa.Text = Nazwa
        If czyBrutto Then
            txtCena.Text = Format(mCenab, mDanePodstawowe.Maska)
            txtSprzedaz.Text = Format(mSprzedazb, mDanePodstawowe.Maska)
        Else
            txtCena.Text = Format(mCena, mDanePodstawowe.Maska)
            txtSprzedaz.Text = Format(mSprzedaz, mDanePodstawowe.Maska)
        End If
        txtCenaZakupu.Text = Format(mCenab_zakup, mDanePodstawowe.Maska)
        txtIlosc.Text = 1
        lblCZ.Text = mDanePodstawowe.Maska
        txtRabat.Text = mDomyslnyRabat
        Me.Przelicz()
    End Sub


    ''' <summary>
    ''' Loads the product with id mId and copies its name, code, VAT rate, VAT name, PKWiU and unit
    ''' into the fields. The sale price starts equal to the list price, so the discount starts at 0.
    ''' The price combo gets the product's four price levels, gross or net according to czyBrutto.
    ''' </summary>
    Sub Przepisz()

        Dim Tow As New cTowar(mBaza)
        Tow.Id = mId
        Tow.CzyJest()
        Nazwa = Tow.Nazwa
        Kod = Tow.Indeks
        mV = Tow.StawkaVAT
        mCena = Format(Tow.Cena, mDanePodstawowe.Maska)
        mCenab = Format(Tow.Cenab, mDanePodstawowe.Maska)
        mSprzedazb = mCenab
        mSprzedaz = mCena
        Vat = Tow.NazwaVat
        Pkwiu = Tow.Pkwiu
        Ilosc = 1
        JM = Tow.Jm
        txtKod.Text = Kod
        txtNazwa.Text = Nazwa

        txtCena.Items.Clear()
        If czyBrutto = True Then
            txtCena.Items.Add(Format(Tow.Cenab, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(Tow.Cenab2, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(Tow.Cenab3, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(Tow.Cenab4, mDanePodstawowe.Maska))
            txtCena.Text = Format(mCenab, mDanePodstawowe.Maska)
        Else
            txtCena.Items.Add(Format(Tow.Cena, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(Tow.Cena2, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(Tow.Cena3, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(Tow.Cena4, mDanePodstawowe.Maska))
            txtCena.Text = Format(mCena, mDanePodstawowe.Maska)
        End If
        txtIlosc.Text = 1
        If czyBrutto = True Then
            txtSprzedaz.Text = Format(mSprzedazb, mDanePodstawowe.Maska)
        Else
            txtSprzedaz.Text = Format(mSprzedaz, mDanePodstawowe.Maska)
        End If

        '05.11.07
        'Rozpoczecie blokady dupliowania wywolania zmiennej na zdarzeniu selectedindexchanged w proptymie vat
        zm = 10
        ' zm is 10 during this search, so each SelectedIndex change fires the combo handler
        ' without replacing mV, which keeps the product's own rate. If no entry matches Vat, the
        ' last entry stays selected.
        For i As Object = 0 To cbVat.Items.Count - 1
            cbVat.SelectedIndex = i
            If cbVat.Text = Vat Then
                Exit For
            End If
        Next
        zm = 1

        ' Stock and purchase-price details are refreshed only when Zakupy is 1.
        If Zakupy = 1 Then
            Stan()
        End If
        Me.Przelicz()
    End Sub

    ''' <summary>
    ''' Shows or hides the purchase price, stock, margin and markup labels. They are visible only
    ''' for a product whose Rodzaj is 0 and only when PokazMarze is set. Then lblCZ is filled with
    ''' the last purchase price of the product.
    ''' </summary>
    Sub Stan()
        Dim Tow As New cTowar(mBaza)
        Tow.Id = mId
        Tow.CzyJest()
        If Zakupy = 1 Then
            If Tow.Rodzaj = 0 And PokazMarze Then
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
            ' cBrutto picks the net (cena) or gross (cenab) column. The query orders by dok.id
            ' descending, so the newest line from documents whose type has finanse=1 and rodzaj=1
            ' comes first.
            If cBrutto = False Then
                Try
                    lblCZ.Text = Format(mBaza.Wartosc("cena", " dane , dok", " where dane.nrdok=dok.id and dok.typ in (select id from typdok where finanse=1 and rodzaj=1) and dane.idtow=" & Tow.Id & " order by dok.id desc"), mDanePodstawowe.Maska)
                    Try
                        ' A zero price, or one that cannot be compared as a number, leaves the
                        ' mask text in lblCZ. Przelicz then fails to convert that text and shows
                        ' zero margin and markup.
                        If lblCZ.Text = 0 Then
                            lblCZ.Text = mDanePodstawowe.Maska
                        End If
                    Catch
                        lblCZ.Text = mDanePodstawowe.Maska
                    End Try
                Catch
                    lblCZ.Text = mDanePodstawowe.Maska
                End Try

            Else

                Try
                    lblCZ.Text = Format(mBaza.Wartosc("cenab", " dane , dok", " where dane.nrdok=dok.id and dok.typ in (select id from typdok where finanse=1 and rodzaj=1) and dane.idtow=" & Tow.Id & " order by dok.id desc"), mDanePodstawowe.Maska)
                    Try
                        If lblCZ.Text = 0 Then
                            lblCZ.Text = mDanePodstawowe.Maska
                        End If
                    Catch
                        lblCZ.Text = mDanePodstawowe.Maska

                    End Try
                Catch
                    lblCZ.Text = mDanePodstawowe.Maska
                End Try
            End If
            ' The stock figure is shown with the unit appended.
            lblStan.Text = Tow.Stan & " " & JM
            Me.Przelicz()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes line values from the unit prices and quantity. In gross mode the net value is
    ''' derived from the gross one, and in net mode the other way round, each rounded through Maska.
    ''' For example, net 45 × 2 = 90 at V 0.23 gives a tax of 20.70 and a gross value of 110.70. The
    ''' purchase total uses the gross purchase price.
    ''' </summary>
    Sub Przelicz()
        mBrutto_zakup = mCenab_zakup * Ilosc

        mWartoscb = mSprzedazb * Ilosc
        mWartosc = mSprzedaz * Ilosc
        If czyBrutto Then
            txtBrutto.Text = mWartoscb
            txtWartosc.Text = Format(CDec(Format(mWartoscb / (1 + V), mDanePodstawowe.Maska)), mDanePodstawowe.Maska)

            mWartosc = Format(CDec(Format(mWartoscb / (1 + V), mDanePodstawowe.Maska)), mDanePodstawowe.Maska)
        Else
            txtWartosc.Text = mWartosc
            txtBrutto.Text = Format(CDec(Format(mWartosc * V, mDanePodstawowe.Maska)) + mWartosc, mDanePodstawowe.Maska)
            mWartoscb = Format(CDec(Format(mWartosc * V, mDanePodstawowe.Maska)) + mWartosc, mDanePodstawowe.Maska)
        End If
        ' Margin is (1 - cost / sale) × 100 and markup is (sale / cost - 1) × 100, using the text
        ' of txtSprzedaz and lblCZ. Cost 40 and sale 50 give a margin of 20 and a markup of 25. A
        ' zero or non-numeric value shows 0.
        If mDanePodstawowe.Zakupy = 1 Then
            Try
                If Not Me.txtSprzedaz.Text = "" Then
                    If Not CDec(Me.txtSprzedaz.Text) = 0 And Not CDec(Me.lblCZ.Text) = 0 Then
                        lblMarza.Text = Format((-((CDec(Me.lblCZ.Text) / (CDec(Me.txtSprzedaz.Text))) - 1) * 100), mDanePodstawowe.Maska)
                    Else
                        lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                    End If

                    If Not CDec(Me.lblCZ.Text) = 0 Then
                        lblNarzut.Text = Format((CDec(Me.txtSprzedaz.Text) / CDec(Me.lblCZ.Text) - 1) * 100, mDanePodstawowe.Maska)
                    Else
                        lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
                    End If
                Else
                    lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                    lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
                End If
            Catch
                lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Applies the change in one input, named by co: 1 for quantity, 2 for sale price, 3 for
    ''' discount. It then runs the parameterless Przelicz.
    ''' </summary>
    Sub Przelicz(ByVal co As Long)
        Select Case co
            Case 1
                ' A lone minus or separator, which the key filter lets through, counts as 0.
                If IsNumeric(Me.txtIlosc.Text) Then
                    mIlosc = Me.txtIlosc.Text
                Else
                    mIlosc = 0
                End If
            Case 2
                'Z Ceny sprzedazy wyliczamy rabat
                If IsNumeric(txtSprzedaz.Text) Then
                    If czyBrutto = False Then
                        mSprzedaz = Convert.ToDecimal(Convert.ToDecimal(Me.txtSprzedaz.Text).ToString(mDanePodstawowe.Maska))
                        mSprzedazb = Convert.ToDecimal((mSprzedazb * (1 + V)).ToString(mDanePodstawowe.Maska))
                    Else
                        mSprzedazb = Convert.ToDecimal(Convert.ToDecimal(Me.txtSprzedaz.Text).ToString(mDanePodstawowe.Maska))
                        mSprzedaz = Convert.ToDecimal((mSprzedaz / (1 + V)).ToString(mDanePodstawowe.Maska))
                    End If
                Else
                    mSprzedaz = 0
                    mSprzedazb = 0
                End If
                If czyBrutto = False Then
                    ' Discount is (1 - sale / list) * 100 against the price of the current mode,
                    ' e.g. list 50 and sale 45 give 10.0000. A zero list price gives 0.
                    If mCena <> 0 Then mRabat = Format((1 - (mSprzedaz / mCena)) * 100, "0.0000") Else mRabat = 0
                Else
                    If mCenab <> 0 Then mRabat = Format((1 - (mSprzedazb / mCenab)) * 100, "0.0000") Else mRabat = 0
                End If
                ' The derived discount is written back to the box with four decimals.
                txtRabat.Text = Format(mRabat, "0.0000")
            Case 3
                'Obliczenia wszystkiego od rabatu
                If txtRabat.Text <> "" Then
                    Try
                        mRabat = txtRabat.Text
                    Catch
                        ' bez tego wyrzuca bład
                        Dim l As Decimal
                        l = 0
                        Try
                            l = txtRabat.Text
                        Catch
                            l = 0
                        End Try
                        mRabat = l
                        Me.txtRabat.Text = Format(mRabat, "0.0000")
                    End Try

                Else
                    mRabat = 0
                End If
                ' i tu tez przy nazwie zwykle trzeba zrobic try catch
                'dla bezpieczenstwa obliczenia ceny licz na cenie netto a nie jak w wersji 10 na sprzedazy (ta moze byc brutto)
                mSprzedaz = CDec(Format(mCena * (1 - (mRabat / 100)), mDanePodstawowe.Maska))
                mSprzedazb = CDec(Format(mCenab * (1 - (mRabat / 100)), mDanePodstawowe.Maska))
                If czyBrutto = False Then
                    Me.txtSprzedaz.Text = Format(mSprzedaz, mDanePodstawowe.Maska)
                Else
                    Me.txtSprzedaz.Text = Format(mSprzedazb, mDanePodstawowe.Maska)
                End If

        End Select
        'Ten rodzaj przeliczen tylko dla cen 
        Me.Przelicz()

    End Sub




    Private Sub txtRabat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRabat.Leave
        ' Leaving the discount recomputes the sale prices from it.
        Przelicz(3)
    End Sub

    Private Sub txtSprzedaz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSprzedaz.Leave
        ' Leaving the sale price recomputes the discount from it.
        Przelicz(2)
    End Sub

    Private Sub txtIlosc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIlosc.Leave
        Przelicz(1)
    End Sub

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        ' Reapplies the discount to the list prices before saving, so a discount typed without
        ' leaving the box still counts. A sale price typed without a Leave is replaced by the
        ' price derived from the discount.
        Przelicz(3)
        Nazwa = txtNazwa.Text
        mZapisane = True
        zm = 0
        Me.Close()
    End Sub


    ''' <summary>
    ''' The title depends on whether the picker button is visible. The window position is restored
    ''' per user from mParametry. A nonzero mId means edit mode: the controls are filled from the
    ''' properties the caller set. Otherwise the product picker opens at once.
    ''' </summary>
    Private Sub frmDodajTowar_marza_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If btLista.Visible Then
            Me.Text = "Dodaj towar"
        Else
            Me.Text = "Edytuj towar"
        End If

        With Me
            .Left = mParametry.CzyJest("leftDTow", idUzytkownik)
            .Top = mParametry.CzyJest("topDTow", idUzytkownik)
        End With
        If mId <> 0 Then
            Me.Przelicz()
            txtNazwa.Text = Nazwa
            txtKod.Text = Kod
            If czyBrutto Then
                txtCena.Text = mCenab
            Else
                txtCena.Text = mCena
            End If
            txtIlosc.Text = Ilosc
            txtCenaZakupu.Text = mCenab_zakup
            '05.11.07  byralem blokade na duplikowania wywolania zmiennej zmian gdy jest to 2 wywolanie zmiennej wiec w vat nic nie zmieniamy
            zm = 0
            For i As Object = 0 To cbVat.Items.Count - 1
                cbVat.SelectedIndex = i
                If cbVat.Text = Vat Then
                    Exit For
                End If
            Next
            zm = 1
            ' The discount and sale price come back from the caller's values, not from a
            ' recomputation, so an edited line keeps its stored price.
            txtRabat.Text = Me.Rabat
            If czyBrutto Then
                txtSprzedaz.Text = Me.mSprzedazb
            Else
                txtSprzedaz.Text = Me.mSprzedaz
            End If

            Me.Przelicz()
            txtIlosc.Enabled = True
            txtSprzedaz.Enabled = True
            txtRabat.Enabled = True
            btDodaj.Enabled = True
        Else

            Try
                ' The same Nothing-or-disposed handling as btLista_Click: on first load the Catch
                ' branch creates the picker.
                If mListaTowarow.IsDisposed Then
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
            'teraz przepisujemy dane 
            mId = mListaTowarow.mId_
            If mId <> 0 Then
                'mamy id
                Przepisz()
                txtIlosc.Enabled = True
                txtSprzedaz.Enabled = True
                txtRabat.Enabled = True
                btDodaj.Enabled = True
            End If

            txtIlosc.Focus()
        End If
    End Sub

    Private Sub txtCena_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCena.KeyPress
        ' Price entry accepts one separator. Enter moves to quantity.
        If ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8) Then
            If ((InStr(txtCena.Text, Przecinek) And (e.KeyChar = Przecinek))) Then
                e.Handled = True
            End If

        ElseIf (Asc(e.KeyChar) = 13) Then
            e.Handled = True
            txtIlosc.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub frmDodajTowar_marza_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The position is saved only for a normal window, so minimized or maximized coordinates
        ' are never stored.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftDTow", .Left, idUzytkownik)
            mParametry.Zapisz("topDTow", .Top, idUzytkownik)
        End With
    End Sub

    ''' <summary>
    ''' Picking one of the four price levels, or typing a price, sets the list price for the current
    ''' mode and derives the other form with V. It also resets both sale prices to that list price.
    ''' Przelicz(3) then reapplies the current discount to the new list price.
    ''' </summary>
    Private Sub txtCena_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCena.SelectedIndexChanged
        Dim cene As Decimal
        cene = 0
        Try
            cene = txtCena.Text
        Catch
            cene = 0
        End Try
        If Me.czyBrutto = False Then
            Cena = cene
            Cenab = CDec(Format(CDec(Format(Cena * V, mDanePodstawowe.Maska)) + Cena, mDanePodstawowe.Maska))

            mSprzedaz = Cena
            mSprzedazb = Cenab
        Else
            Cenab = cene
            Cena = CDec(Format(CDec(Format(Cenab / (1 + V), mDanePodstawowe.Maska)), mDanePodstawowe.Maska))

            mSprzedaz = Cena
            mSprzedazb = Cenab
        End If

        Przelicz(3)
    End Sub

    ''' <summary>
    ''' Does the same as picking a price level, for a price typed directly into the combo.
    ''' </summary>
    Private Sub txtCena_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCena.Leave
        Dim cene As Decimal
        cene = 0
        Try
            cene = txtCena.Text
        Catch
            cene = 0
        End Try
        If Me.czyBrutto = False Then
            Cena = cene
            Cenab = CDec(Format(CDec(Format(Cena * V, mDanePodstawowe.Maska)) + Cena, mDanePodstawowe.Maska))

            mSprzedaz = Cena
            mSprzedazb = Cenab
        Else
            Cenab = cene
            Cena = CDec(Format(CDec(Format(Cenab / (1 + V), mDanePodstawowe.Maska)), mDanePodstawowe.Maska))

            mSprzedaz = Cena
            mSprzedazb = Cenab
        End If

        Przelicz(3)
    End Sub

    Private Sub cbVat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVat.SelectedIndexChanged


        ' Looks up the VAT entry by the selected Id. The rate, the VAT name and the totals change
        ' only when zm is 1, and lookup errors are ignored.
        Dim S As New cSlownik(mBaza, Slownik.vat)
        Try
            S.CzyJest(cbVat.SelectedValue)

            If zm = 1 Then
                mV = S.Wartosc
                Vat = cbVat.Text
                Przelicz()
            End If
        Catch
        End Try

    End Sub

#Region "nowe do cen zakupu"

    ''' <summary>
    ''' Enter in the purchase price moves on to the discount.
    ''' </summary>
    Private Sub txtCenaZakupu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCenaZakupu.KeyPress
        If ((e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8) Then
            If ((InStr(txtCenaZakupu.Text, Przecinek) And (e.KeyChar = Przecinek))) Then
                e.Handled = True
            End If
        ElseIf (Asc(e.KeyChar) = 13) Then
            e.Handled = True
            Me.txtRabat.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Unparsable text sets the purchase price to 0. The value is rounded through Maska and feeds
    ''' the purchase total in Przelicz.
    ''' </summary>
    Private Sub txtCenaZakupu_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCenaZakupu.Leave
        Try
            mCenab_zakup = Format(CDec(txtCenaZakupu.Text), mDanePodstawowe.Maska)
        Catch
            mCenab_zakup = 0
        End Try
        Przelicz()
    End Sub

#End Region

End Class
