''' <summary>
''' Dialog that builds one invoice item: it picks a product from the database, then lets the user
''' set quantity, sale price, discount and VAT rate, and keeps the net and gross amounts in step.
''' The caller creates it with a cBaza connection, sets the public properties beforehand when
''' editing, and reads them back afterwards, trusting them only when Zapisane is True. In add mode
''' the Load handler opens frmListaTowarow at once, and Przepisz copies the chosen product into the
''' fields. Leaving an edit box calls Przelicz(co), which parses that box, derives the dependent
''' price or discount and ends in Przelicz(), which recomputes the totals and the margin labels. The
''' zm flag keeps programmatic VAT combo selections from overwriting the stored rate.
''' </summary>
Public Class frmDodajTowar

    ''' <summary>
    ''' Untyped object received in the constructor; it is only passed on to each new
    ''' frmListaTowarow.
    ''' </summary>
    Private Glo
    ''' <summary>
    ''' Product list dialog, created on first use and reused while it is not disposed.
    ''' </summary>
    Private mListaTowarow As frmListaTowarow
    Private mBaza As cBaza
    Private m_Id As Long
    Private mIlosc As Decimal
    Private mCena As Decimal
    Private mCenab As Decimal
    Private mRabat As Decimal
    Private mJm As String
    Private mNazwa As String
    Private mKod As String
    ''' <summary>
    ''' VAT rate kept as a fraction: Przelicz multiplies net values by it and divides gross values
    ''' by 1 plus it.
    ''' </summary>
    Private mV As Decimal
    Private mSprzedaz As Decimal
    Private mSprzedazb As Decimal
    Private mWartosc As Decimal
    Private mWartoscb As Decimal
    Private mVat As String
    ''' <summary>
    ''' Set to True only by btDodaj; btAnuluj and an ordinary close leave it False.
    ''' </summary>
    Private mZapisane As Boolean
    Private mPkwiu As String
    ''' <summary>
    ''' When True the price, sale-price and value boxes show gross amounts, and the gross figure is
    ''' the one the other is derived from.
    ''' </summary>
    Private mczyBrutto As Boolean
    ''' <summary>
    ''' Gate for cbVat_SelectedIndexChanged: only the value 1 lets a combo selection replace mV. It
    ''' is 0 by default and is set to 10 or 0 while code selects items in a loop.
    ''' </summary>
    Private zm As Long
    ''' <summary>
    ''' Discount text placed in txtRabat by Wyczysc.
    ''' </summary>
    Private mDomyslnyRabat As Decimal

    ''' <summary>
    ''' The setter also relabels the price caption, so set it before the form is shown.
    ''' </summary>
    Public Property czyBrutto() As Boolean
        Get
            Return mczyBrutto
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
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
            Return (m_Id)
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property
    Public Property Ilosc() As Decimal
        Get
            Return (mIlosc)
        End Get
        Set(ByVal Value As Decimal)
            mIlosc = Value
        End Set
    End Property
    Public Property Cena() As Decimal
        Get
            Return (mCena)
        End Get
        Set(ByVal Value As Decimal)
            mCena = Value
        End Set
    End Property
    Public Property Cenab() As Decimal
        Get
            Return (mCenab)
        End Get
        Set(ByVal Value As Decimal)
            mCenab = Value
        End Set
    End Property
    Public Property Rabat() As Decimal
        Get
            Return (mRabat)
        End Get
        Set(ByVal Value As Decimal)
            mRabat = Value
        End Set
    End Property
    Public Property Nazwa() As String
        Get
            Return (mNazwa)
        End Get
        Set(ByVal Value As String)
            mNazwa = Value
        End Set
    End Property
    Public Property Kod() As String
        Get
            Return (mKod)
        End Get
        Set(ByVal Value As String)
            mKod = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter formats mV to four decimals and converts it back, so every calculation sees the
    ''' rate rounded, e.g. 0.23456 becomes 0.2346, while mV keeps the raw value.
    ''' </summary>
    Public Property V() As Decimal
        Get
            Return (Format(mV, "0.0000"))
        End Get
        Set(ByVal Value As Decimal)
            mV = Value
        End Set
    End Property
    Public Property Sprzedaz() As Decimal
        Get
            Return (mSprzedaz)
        End Get
        Set(ByVal Value As Decimal)
            mSprzedaz = Value
        End Set
    End Property
    Public Property Sprzedazb() As Decimal
        Get
            Return (mSprzedazb)
        End Get
        Set(ByVal Value As Decimal)
            mSprzedazb = Value
        End Set
    End Property
    Public Property Wartosc() As Decimal
        Get
            Return (mWartosc)
        End Get
        Set(ByVal Value As Decimal)
            mWartosc = Value
        End Set
    End Property
    Public Property Wartoscb() As Decimal
        Get
            Return (mWartoscb)
        End Get
        Set(ByVal Value As Decimal)
            mWartoscb = Value
        End Set
    End Property
    Public Property Vat() As String
        Get
            Return (mVat)
        End Get
        Set(ByVal Value As String)
            mVat = Value
        End Set
    End Property
    Public ReadOnly Property Zapisane() As Boolean
        Get
            Return (mZapisane)
        End Get
    End Property

    ''' <summary>
    ''' Loads every VAT dictionary entry into cbVat. Binding DataSource raises SelectedIndexChanged
    ''' while zm is still 0, so the handler does not touch mV here.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        Dim a As Long
        Dim arr As ArrayList
        Dim s As New cSlownik(mBaza, Slownik.vat)
        arr = New ArrayList

        ' Any failure while reading the dictionary is swallowed and leaves the combo unbound.
        Try
            With s
                .Odswierz()
                .Poczatek()
                a = 1
                arr = New ArrayList
                ' Walks the dictionary from Poczatek until CzyKoniec and stores each entry's Kod
                ' and Id; cbVat_SelectedIndexChanged later looks the entry up by SelectedValue.
                Do While (.CzyKoniec = False)
                    arr.Add(New ListValues(.Kod, s.Id))
                    a = a + 1
                    s.Nastepny()
                Loop
                cbVat.DataSource = arr
                cbVat.DisplayMember = "LongName"
                cbVat.ValueMember = "ShortName"
            End With
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Leaves Zapisane False so the caller discards the edits.
    ''' </summary>
    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        mZapisane = False
        zm = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' Allows only digits, one minus sign, one decimal separator (mDanePodstawowe.Przecinek) and
    ''' backspace (code 8); Enter (13) jumps to the add button.
    ''' </summary>
    Private Sub txtRabat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") _
          Or e.KeyChar = "-" _
          Or e.KeyChar = mDanePodstawowe.Przecinek _
          Or Asc(e.KeyChar) = 8 Then
            ' InStr returns the separator's position, and And with the True (-1) comparison keeps
            ' that nonzero position, so a second separator is rejected.
            If InStr(txtRabat.Text, mDanePodstawowe.Przecinek) And e.KeyChar = mDanePodstawowe.Przecinek Then
                e.Handled = True
            End If
            If InStr(txtRabat.Text, "-") And e.KeyChar = "-" Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btDodaj.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the discount box, but a second minus is not blocked here; Enter moves on to
    ''' the discount.
    ''' </summary>
    Private Sub txtSprzedaz_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSprzedaz.KeyPress

        If (e.KeyChar >= "0" And e.KeyChar <= "9") _
          Or e.KeyChar = "-" _
          Or e.KeyChar = mDanePodstawowe.Przecinek _
          Or Asc(e.KeyChar) = 8 Then
            If InStr(txtSprzedaz.Text, mDanePodstawowe.Przecinek) And e.KeyChar = mDanePodstawowe.Przecinek Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtRabat.Focus()
        Else
            e.Handled = True
        End If

    End Sub
#Region " Obliczenia "
    ''' <summary>
    ''' Quantity filter: one separator, one minus, backspace; Enter moves to the sale price.
    ''' </summary>
    Private Sub txtIlosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIlosc.KeyPress
        If (e.KeyChar = "-" _
          Or e.KeyChar >= "0" And e.KeyChar <= "9") _
          Or e.KeyChar = mDanePodstawowe.Przecinek _
          Or Asc(e.KeyChar) = 8 Then
            If InStr(txtIlosc.Text, mDanePodstawowe.Przecinek) And e.KeyChar = mDanePodstawowe.Przecinek Then
                e.Handled = True
            End If
            If InStr(txtIlosc.Text, "-") And e.KeyChar = "-" Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtSprzedaz.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter in the name box skips to the quantity.
    ''' </summary>
    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtIlosc.Focus()
        End If
    End Sub

    Private Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtIlosc.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Reopens the product list to pick a different product. On the first use mListaTowarow is
    ''' Nothing, so the IsDisposed check throws and the Catch branch creates the form; a living
    ''' instance is refreshed with NoweDane.
    ''' </summary>
    Private Sub btLista_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLista.Click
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
        ' An id of 0 loads nothing and leaves the edit boxes as they were.
        mId = mListaTowarow.mId_
        If mId <> 0 Then
            Przepisz()
            ' A newly picked product starts with no discount; txtRabat's Leave later turns this 0
            ' into sale price = list price.
            txtRabat.Text = CType(0, String)
            txtIlosc.Enabled = True
            txtSprzedaz.Enabled = True
            txtRabat.Enabled = True
            btDodaj.Enabled = True
        End If
        txtIlosc.Focus()
    End Sub

    ''' <summary>
    ''' Resets all product data and boxes to empty or zero, then recalculates.
    ''' </summary>
    Sub Wyczysc()
        Dim n As New cTowar(mBaza)
        mId = 0
        Nazwa = ""
        Kod = ""
        Cena = CType(0, Decimal)
        Cenab = CType(0, Decimal)
        Sprzedaz = CType(0, Decimal)
        Sprzedazb = CType(0, Decimal)
        V = CType(0, Decimal)
        Vat = ""
        Pkwiu = ""
        Ilosc = CType(0, Decimal)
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
        ' The box shows 1 while the Ilosc property stays 0, so the Przelicz call below yields zero
        ' values until txtIlosc is left.
        txtIlosc.Text = CType(1, String)
        lblCZ.Text = mDanePodstawowe.Maska
        txtRabat.Text = CType(mDomyslnyRabat, String)
        Przelicz()
    End Sub

    ''' <summary>
    ''' Copies the product with id mId from the database into the fields and boxes. It sets the sale
    ''' price to the first list price and the quantity to 1, and offers the four list prices in
    ''' txtCena.
    ''' </summary>
    Sub Przepisz()
        Dim i As Object
        Dim n As New cTowar(mBaza)
        n.Id = mId
        n.CzyJest()
        Nazwa = n.Nazwa
        Kod = n.Indeks
        ' The rate comes straight from the product record, not from the combo selection below.
        mV = n.StawkaVAT
        ' Prices pass through the Maska format string, so they are rounded to its precision before
        ' being stored.
        mCena = Format(n.Cena, mDanePodstawowe.Maska)
        mCenab = Format(n.Cenab, mDanePodstawowe.Maska)
        mSprzedazb = mCenab
        mSprzedaz = mCena
        Vat = n.NazwaVat
        Pkwiu = n.Pkwiu
        Ilosc = CType(1, Decimal)
        JM = n.Jm
        txtKod.Text = Kod
        txtNazwa.Text = Nazwa
        txtCena.Items.Clear()
        If czyBrutto Then
            txtCena.Items.Add(Format(n.Cenab, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(n.Cenab2, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(n.Cenab3, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(n.Cenab4, mDanePodstawowe.Maska))
            txtCena.Text = Format(mCenab, mDanePodstawowe.Maska)
        Else
            txtCena.Items.Add(Format(n.Cena, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(n.Cena2, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(n.Cena3, mDanePodstawowe.Maska))
            txtCena.Items.Add(Format(n.Cena4, mDanePodstawowe.Maska))
            txtCena.Text = Format(mCena, mDanePodstawowe.Maska)
        End If

        txtIlosc.Text = CType(1, String)
        If czyBrutto Then
            txtSprzedaz.Text = Format(mSprzedazb, mDanePodstawowe.Maska)
        Else
            txtSprzedaz.Text = Format(mSprzedaz, mDanePodstawowe.Maska)
        End If
        ' zm is 10 during the loop so each trial selection only moves the combo. If no entry
        ' matches Vat, the last entry stays selected.
        zm = 10
        For i = 0 To cbVat.Items.Count - 1
            cbVat.SelectedIndex = i
            If cbVat.Text = Vat Then Exit For
        Next i
        zm = 1
        ' Stan fills the purchase price that Przelicz needs for margin and markup, so it must run
        ' before that Przelicz.
        If mDanePodstawowe.Zakupy = 1 Then Stan()
        Przelicz()
    End Sub


    ''' <summary>
    ''' Only acts in purchase mode (Zakupy = 1). It shows or hides the purchase price, stock, margin
    ''' and markup labels and fills the purchase price and stock.
    ''' </summary>
    Sub Stan()
        Dim c As New cTowar(mBaza)
        c.Id = mId
        c.CzyJest()
        If mDanePodstawowe.Zakupy = 1 Then
            ' These labels are visible only for products with Rodzaj 0, and only when PokazMarze
            ' is on.
            If c.Rodzaj = 0 And mDanePodstawowe.PokazMarze = True Then
                'gdy widzi marzę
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
                    ' Purchase price = net cena from the newest line for this product (highest
                    ' dok.id) on a document whose typdok has finanse=1 and rodzaj=1. A zero,
                    ' missing or unformattable value falls back to showing the Maska text.
                    lblCZ.Text = Format(mBaza.Wartosc("cena", " dane , dok", " where dane.nrdok=dok.id and dok.typ in (select id from typdok where finanse=1 and rodzaj=1) and dane.idtow=" & c.Id & " order by dok.id desc"), mDanePodstawowe.Maska)
                    Try
                        If CDbl(lblCZ.Text) = 0 Then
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
                    ' Same lookup in gross mode, reading cenab instead.
                    lblCZ.Text = Format(mBaza.Wartosc("cenab", " dane , dok", " where dane.nrdok=dok.id and dok.typ in (select id from typdok where finanse=1 and rodzaj=1) and dane.idtow=" & c.Id & " order by dok.id desc"), mDanePodstawowe.Maska)
                    Try
                        If CDbl(lblCZ.Text) = 0 Then
                            lblCZ.Text = mDanePodstawowe.Maska
                        End If
                    Catch
                        lblCZ.Text = mDanePodstawowe.Maska
                    End Try
                Catch
                    lblCZ.Text = mDanePodstawowe.Maska
                End Try
            End If


            ' Shows stock with the unit, then recalculates so margin and markup reflect the new
            ' purchase price.
            lblStan.Text = c.Stan & " " & JM
            Przelicz()
        End If
    End Sub

    ''' <summary>
    ''' Recomputes line values from the current sale prices and Ilosc. In gross mode the gross value
    ''' leads and net = gross / (1 + V), rounded. In net mode gross = net + rounded(net × V), e.g.
    ''' 180 × 2 = 360 net with V 0.23 gives 82.80 + 360 = 442.80.
    ''' </summary>
    Sub Przelicz()
        'związek 3 parametrów
        'wartość = ilość*cena
        mWartoscb = mSprzedazb * Ilosc
        mWartosc = mSprzedaz * Ilosc
        If czyBrutto Then
            ' The leading value is shown unformatted; only the derived value goes through Maska.
            txtBrutto.Text = CType(mWartoscb, String)
            txtWartosc.Text = Format(CType(Format(mWartoscb / (1 + V), mDanePodstawowe.Maska), Decimal), mDanePodstawowe.Maska)
            mWartosc = CType(Format(CType(Format(mWartoscb / (1 + V), mDanePodstawowe.Maska), Decimal), mDanePodstawowe.Maska), Decimal)
        Else
            txtWartosc.Text = CType(mWartosc, String)
            txtBrutto.Text = Format(CType(Format(mWartosc * V, mDanePodstawowe.Maska), Decimal) + (mWartosc), mDanePodstawowe.Maska)
            mWartoscb = CType(Format(CType(Format(mWartosc * V, mDanePodstawowe.Maska), Decimal) + (mWartosc), mDanePodstawowe.Maska), Decimal)
        End If
        ' Margin and markup are calculated only in purchase mode, from the purchase price in lblCZ
        ' and the price typed in txtSprzedaz; any parse failure shows 0.
        If mDanePodstawowe.Zakupy = 1 Then
            Try
                If txtSprzedaz.Text <> "" Then
                    If CType(txtSprzedaz.Text, Decimal) <> 0 And CType(lblCZ.Text, Decimal) <> 0 Then
                        ' Margin as a share of the sale price: purchase 80 and sale 100 gives
                        ' -((80/100) - 1) × 100 = 20.
                        lblMarza.Text = Format(-((CType(lblCZ.Text, Decimal) / CType(txtSprzedaz.Text, Decimal)) - 1) * 100, mDanePodstawowe.Maska)
                    Else
                        lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                    End If
                    If CType(lblCZ.Text, Decimal) <> 0 Then
                        ' Markup as a share of the purchase price: (100/80 - 1) × 100 = 25.
                        lblNarzut.Text = Format(((CType(txtSprzedaz.Text, Decimal) / CType(lblCZ.Text, Decimal)) - 1) * 100, mDanePodstawowe.Maska)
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
    ''' co says which box changed: 1 = quantity, 2 = sale price (recomputes the discount), 3 =
    ''' discount (recomputes the sale price). Every case ends in Przelicz(); any other value only
    ''' recalculates.
    ''' </summary>
    Sub Przelicz(ByVal co As Long)
        Dim d As Decimal
        Select Case co
            Case 1
                'ilość się zmienia 
                If txtIlosc.Text <> "" Then
                    Try
                        ' An empty or unparseable quantity counts as 0.
                        Ilosc = CType(txtIlosc.Text, Decimal)
                    Catch
                        Ilosc = 0
                    End Try
                Else
                    Ilosc = 0
                End If
            Case 2
                'cena sprzedaży się zmienia

                If txtSprzedaz.Text <> "" Then
                    Try
                        ' Storing the typed value in mSprzedaz first is what lets the gross branch
                        ' below divide mSprzedaz, now the typed gross price, by 1 + V.
                        Sprzedaz = CType(txtSprzedaz.Text, Decimal)
                        mSprzedaz = Format(mSprzedaz, mDanePodstawowe.Maska)
                        mSprzedazb = Format(mSprzedazb, mDanePodstawowe.Maska)

                        If czyBrutto = False Then
                            Sprzedaz = Convert.ToDecimal(Convert.ToDecimal(txtSprzedaz.Text).ToString(mDanePodstawowe.Maska))
                            ' Net entry: gross = net × (1 + V), e.g. 100 × 1.23 = 123.
                            mSprzedazb = Convert.ToDecimal((mSprzedaz * (1 + V)).ToString(mDanePodstawowe.Maska))
                        Else
                            Sprzedazb = Convert.ToDecimal(Convert.ToDecimal(txtSprzedaz.Text).ToString(mDanePodstawowe.Maska))
                            ' Gross entry: 123 / 1.23 gives net 100.
                            mSprzedaz = Convert.ToDecimal((mSprzedaz / (1 + V)).ToString(mDanePodstawowe.Maska))
                        End If
                    Catch
                        mSprzedaz = 0
                        mSprzedazb = 0
                    End Try
                Else
                    mSprzedaz = 0
                    mSprzedazb = 0
                End If

                If czyBrutto = False Then
                    ' Discount implied by the sale price: sale 180 against list 200 gives (1 -
                    ' 0.9) × 100 = 10.0000. It is kept unchanged when the list price is 0.
                    If mCena <> 0 Then Rabat = Format((1 - (mSprzedaz / mCena)) * 100, "0.0000")
                Else

                    If mCenab <> 0 Then Rabat = Format((1 - (mSprzedazb / mCenab)) * 100, "0.0000")
                End If
                txtRabat.Text = Format(Rabat, "0.0000")
            ' Unparseable discount text becomes 0 and is rewritten as 0.0000.
            Case 3
                'rabat się zmieil
                If txtRabat.Text <> "" Then
                    Try
                        Rabat = CType(txtRabat.Text, Decimal)
                    Catch
                        d = 0
                        Try
                            d = CType(txtRabat.Text, Decimal)
                        Catch
                            d = 0
                        End Try
                        Rabat = d
                        txtRabat.Text = Format(Rabat, "0.0000")
                    End Try
                Else
                    Rabat = 0
                End If
                ' Both sale prices are always rebuilt from the list prices: list 200 with discount
                ' 10 gives 180.
                mSprzedaz = CType(Format(mCena * (1 - (Rabat / 100)), mDanePodstawowe.Maska), Decimal)
                mSprzedazb = CType(Format(mCenab * (1 - (Rabat / 100)), mDanePodstawowe.Maska), Decimal)
                If czyBrutto = False Then
                    txtSprzedaz.Text = Format(mSprzedaz, mDanePodstawowe.Maska)
                Else
                    txtSprzedaz.Text = Format(mSprzedazb, mDanePodstawowe.Maska)
                End If
        End Select
        Przelicz()

    End Sub
#End Region

#Region " Zdarzenia "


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
    ''' Runs Przelicz(3) one last time so both sale prices follow the current discount. It marks the
    ''' result as saved and closes; the caller reads the properties.
    ''' </summary>
    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        Przelicz(3)
        Nazwa = txtNazwa.Text
        mZapisane = True
        zm = 0
        Me.Close()
    End Sub

    ''' <summary>
    ''' The title depends on whether btLista is visible, which the caller sets for edit mode. The
    ''' position is restored from per-user parameters.
    ''' </summary>
    Private Sub frmDodajTowar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Object

        If btLista.Visible = True Then
            Me.Text = "Dodaj towar"
        Else
            Me.Text = "Edytuj towar"
        End If
        With Me
            .Left = CType(mParametry.CzyJest("leftDTow", idUzytkownik), Integer)
            .Top = CType(mParametry.CzyJest("topDTow", idUzytkownik), Integer)
        End With
        ' A nonzero mId means the caller preset the properties. They are shown as given, and the
        ' sale price comes from mSprzedaz or mSprzedazb, not from the discount.
        If mId <> 0 Then
            Przelicz()
            txtNazwa.Text = Nazwa
            txtKod.Text = Kod
            If czyBrutto Then
                txtCena.Text = CType(mCenab, String)
            Else
                txtCena.Text = CType(mCena, String)
            End If
            txtIlosc.Text = CType(Ilosc, String)
            ' zm is 0 during the selection loop so the caller's mV survives; it becomes 1
            ' afterwards so later user choices apply.
            zm = 0
            For i = 0 To cbVat.Items.Count - 1
                cbVat.SelectedIndex = i
                If cbVat.Text = Vat Then Exit For
            Next i
            zm = 1
            txtRabat.Text = CType(Rabat, String)
            If czyBrutto Then
                txtSprzedaz.Text = CType(mSprzedazb, String)
            Else
                txtSprzedaz.Text = CType(mSprzedaz, String)
            End If
            Przelicz()
            txtIlosc.Enabled = True
            txtSprzedaz.Enabled = True
            txtRabat.Enabled = True
            btDodaj.Enabled = True
        Else
            ' Add mode: the product list opens immediately, with the same Nothing/disposed
            ' fallback as btLista_Click.
            Try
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
            ' If the list returns 0, the quantity, price, discount and add controls stay disabled
            ' as set in the designer.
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
    ''' Price box filter: one separator, minus, backspace; Enter moves to the quantity.
    ''' </summary>
    Private Sub txtCena_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCena.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") _
          Or e.KeyChar = "-" _
          Or e.KeyChar = mDanePodstawowe.Przecinek _
          Or Asc(e.KeyChar) = 8 Then
            If InStr(txtCena.Text, mDanePodstawowe.Przecinek) And e.KeyChar = mDanePodstawowe.Przecinek Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtIlosc.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Saves the position only in the Normal window state, so minimized or maximized coordinates
    ''' are not stored.
    ''' </summary>
    Private Sub frmDodajTowar_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftDTow", .Left, idUzytkownik)
            mParametry.Zapisz("topDTow", .Top, idUzytkownik)
        End With
    End Sub

    ''' <summary>
    ''' Choosing one of the four list prices makes it the new base price. Net entry: gross = net +
    ''' rounded(net × V), e.g. 200 + 46 = 246. Gross entry: net = gross / (1 + V). Both sale prices
    ''' reset to the list price.
    ''' </summary>
    Private Sub txtCena_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCena.SelectedIndexChanged
        Dim c As Decimal
        c = Nothing
        Try
            c = CType(txtCena.Text, Decimal)
        Catch
            c = 0
        End Try
        If czyBrutto = False Then
            Cena = c
            Cenab = CType(Format(CType(Format(Cena * V, mDanePodstawowe.Maska), Decimal) + Cena, mDanePodstawowe.Maska), Decimal)
            mSprzedaz = Cena
            mSprzedazb = Cenab
        Else
            Cenab = c
            Cena = CType(Format(CType(Format(Cenab / (1 + V), mDanePodstawowe.Maska), Decimal), mDanePodstawowe.Maska), Decimal)
            mSprzedazb = Cenab
            mSprzedaz = Cena
        End If
        ' The current discount is then applied again to the new list price.
        Przelicz(3)

    End Sub

    ''' <summary>
    ''' Same handling for a price typed by hand, run when the box loses focus.
    ''' </summary>
    Private Sub txtCena_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCena.Leave
        Dim c As Decimal
        c = Nothing
        Try
            c = CType(txtCena.Text, Decimal)
        Catch
            c = 0
        End Try
        If czyBrutto = False Then
            Cena = c
            Cenab = CType(Format(CType(Format(Cena * V, mDanePodstawowe.Maska), Decimal) + Cena, mDanePodstawowe.Maska), Decimal)
            mSprzedaz = Cena
            mSprzedazb = Cenab
        Else
            Cenab = c
            Cena = CType(Format(CType(Format(Cenab / (1 + V), mDanePodstawowe.Maska), Decimal), mDanePodstawowe.Maska), Decimal)

            mSprzedazb = Cenab
            mSprzedaz = Cena
        End If
        Przelicz(3)
    End Sub

    ''' <summary>
    ''' Looks up the selected dictionary entry by SelectedValue; lookup or conversion errors are
    ''' ignored.
    ''' </summary>
    Private Sub cbVat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVat.SelectedIndexChanged
        Dim m As New cSlownik(mBaza, Slownik.vat)
        Try
            m.CzyJest(CType(cbVat.SelectedValue, Long))
            ' Only a user selection (zm = 1) replaces the rate and VAT name and recalculates the
            ' totals. The sale prices are not re-derived here, only the value derived from them.
            If zm = 1 Then
                mV = m.Wartosc
                Vat = cbVat.Text
                Przelicz()
            End If
        Catch
        End Try
    End Sub

#End Region

End Class
