''' <summary>
''' Edits one cTowar record through four net prices (txtCena to txtCena4) and four gross prices
''' (txtbruttoA to txtBruttoD), linked by the rate of the VAT entry chosen in cbVat. The constructor
''' fills cbVat from a cSlownik, and assigning a nonzero ID loads the record into the controls; when
''' mDanePodstawowe.Zakupy = 1 it also shows the last purchase price and date from mBaza.Wartosc,
''' with margin and markup. KeyPress handlers filter price input and move focus on Enter, and KeyUp
''' and Leave handlers recompute the opposite price side. mDanePodstawowe.cBrutto decides which side
''' is editable. Saving goes through the lblOpis gate built by przepiszOpis, then calls Towar.Popraw
''' for an existing ID or Towar.Nowy for a new, unused code.
''' </summary>
Public Class frmTowar
    ''' <summary>
    ''' Database handle from the constructor, passed to Towar and to every cSlownik and cRekord the
    ''' handlers create.
    ''' </summary>
    Private mBaza As cBaza

    ''' <summary>
    ''' Record object shared by loading and saving: the ID setter reads its fields into the
    ''' controls, and btZapisz writes the controls back into it before Popraw or Nowy.
    ''' </summary>
    Private Towar As cTowar

    ''' <summary>
    ''' Zero means a new record and nonzero an existing one; btZapisz uses this to choose between
    ''' Popraw and the duplicate check followed by Nowy.
    ''' </summary>
    Private m_Id As Long
    ''' <summary>
    ''' Backing field for Zapisane: btAnuluj sets it False, btZapisz sets it True, and it goes back
    ''' to False if the new code is already taken.
    ''' </summary>
    Private mZapisane As Boolean
    ''' <summary>
    ''' Stock read from Towar.Stan during loading. The Stan property returns this value, not the
    ''' current txtStan text, so edits appear only in what btZapisz writes.
    ''' </summary>
    Private mStan As Decimal

    Dim Glo As Object

    ''' <summary>
    ''' Order matters: Towar needs mBaza, and cbVat must exist after InitializeComponent before it
    ''' can be bound. Setting ID = 0 at the end goes through the setter, which only stores 0 and
    ''' loads nothing.
    ''' </summary>
    Sub New(ByVal Baza As cBaza, ByVal gl As Object)

        Me.mBaza = Baza

        Glo = gl

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Towar = New cTowar(Me.mBaza)

        'Wypełnienie listy stawkami vat
        Dim Slo As cSlownik
        Dim Lis As ArrayList

        ' Each instance is created fresh. The loop below walks it from Poczatek until CzyKoniec
        ' and turns every entry into a ListValues built from its Kod and Id.
        Slo = New cSlownik(Me.mBaza, 0)
        Lis = New ArrayList


        ' The empty Catch swallows any failure while reading or binding, so the form still opens,
        ' possibly with an empty or partly filled VAT list.
        Try
            Slo.Odswierz()
            Slo.Poczatek()
            Dim x As Long = 1
            Lis = New ArrayList
            Do Until Slo.CzyKoniec
                Lis.Add(New ListValues(Slo.Kod, Slo.Id))
                x = x + 1
                Slo.Nastepny()
            Loop

            ' Binding the list can raise SelectedIndexChanged. The code treats SelectedValue as
            ' the entry Id: it converts it to Long for czyjest and compares it with Towar.Vat.
            Me.cbVat.DataSource = Lis
            Me.cbVat.DisplayMember = "LongName"
            Me.cbVat.ValueMember = "ShortName"
        Catch
        End Try
        Me.ID = 0
    End Sub
    ''' <summary>
    ''' Read by the caller after the form closes. It is True only after btZapisz has passed
    ''' validation and the duplicate check.
    ''' </summary>
    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal value As Boolean)
            mZapisane = value
        End Set
    End Property
    Public ReadOnly Property NazwaVat() As String
        Get
            NazwaVat = cbVat.Text
        End Get
    End Property
    Public ReadOnly Property Jm() As String
        Get
            Jm = txtJm.Text
        End Get
    End Property
    ''' <summary>
    ''' Each Decimal property converts its text box on every read. Blank or non-numeric text makes
    ''' the implicit conversion throw, so callers should read these only after a successful save.
    ''' </summary>
    Public ReadOnly Property Cenab() As Decimal
        Get
            Cenab = txtbruttoA.Text
        End Get
    End Property
    Public ReadOnly Property Cenab2() As Decimal
        Get
            Cenab2 = txtBruttoB.Text
        End Get
    End Property
    Public ReadOnly Property Cenab3() As Decimal
        Get
            Cenab3 = txtBruttoC.Text
        End Get
    End Property
    Public ReadOnly Property Cenab4() As Decimal
        Get
            Cenab4 = txtBruttoD.Text
        End Get
    End Property
    Public ReadOnly Property Cena() As Decimal
        Get
            Cena = txtCena.Text
        End Get
    End Property
    Public ReadOnly Property Cena2() As Decimal
        Get
            Cena2 = txtCena2.Text
        End Get
    End Property
    Public ReadOnly Property Cena3() As Decimal
        Get
            Cena3 = txtCena3.Text
        End Get
    End Property
    Public ReadOnly Property Cena4() As Decimal
        Get
            Cena4 = txtCena4.Text
        End Get
    End Property
    Public ReadOnly Property Indeks() As String
        Get
            Indeks = txtKod.Text
        End Get
    End Property
    ''' <summary>
    ''' Returns the stored stock, which only the ID setter assigns; 0 for a new record.
    ''' </summary>
    Public ReadOnly Property Stan() As Decimal
        Get
            Stan = mStan
        End Get
    End Property

    Public ReadOnly Property Nazwa() As String
        Get
            Nazwa = txtNazwa.Text
        End Get
    End Property
    ''' <summary>
    ''' Assigning a nonzero value loads the record into every control. Assigning 0 only stores it
    ''' and leaves the controls as they are.
    ''' </summary>
    Public Property ID() As Long
        Get
            ID = m_Id
        End Get
        Set(ByVal value As Long)
            ' Stored before the zero check, so ID reads back the assigned value even when nothing
            ' is loaded.
            Me.m_Id = value
            If Not value = 0 Then
                Me.Towar.Id = value
                ' Towar.Id is set first, and CzyJest is called before any Towar field is read into
                ' the controls.
                Me.Towar.CzyJest()
                txtNazwa.Text = Me.Towar.Nazwa
                txtKod.Text = Me.Towar.Indeks
                txtJm.Text = Me.Towar.Jm
                Me.txtCena.Text = CType(Me.Towar.Cena, String)
                Me.txtCena2.Text = CType(Me.Towar.Cena2, String)
                Me.txtCena3.Text = CType(Me.Towar.Cena3, String)
                Me.txtCena4.Text = CType(Me.Towar.Cena4, String)

                Me.txtbruttoA.Text = CType(Me.Towar.Cenab, String)
                Me.txtbruttoB.Text = CType(Me.Towar.Cenab2, String)
                Me.txtBruttoC.Text = CType(Me.Towar.Cenab3, String)
                Me.txtBruttoD.Text = CType(Me.Towar.Cenab4, String)

                txtPkwiu.Text = Me.Towar.Pkwiu
                Me.txtGw.Text = Me.Towar.Gw
                ' Rodzaj 0 selects rbTowar and any other value selects rbUsluga; btZapisz writes
                ' back 0 or 1 from the radio buttons.
                If Towar.Rodzaj = 0 Then
                    Me.rbTowar.Checked = True
                    Me.rbUsluga.Checked = False
                Else
                    Me.rbTowar.Checked = False
                    Me.rbUsluga.Checked = True
                End If

                ' Each SelectedIndex assignment fires cbVat_SelectedIndexChanged, which recomputes
                ' the non-editable price side with that entry's rate. The loop stops at the entry
                ' whose value equals Towar.Vat. If no entry matches, the last one stays selected
                ' and its rate applies.
                For i As Object = 0 To cbVat.Items.Count - 1
                    cbVat.SelectedIndex = i
                    If cbVat.SelectedValue = Towar.Vat Then
                        Exit For
                    End If
                Next

                ' The purchase section is shown only for goods (Rodzaj 0), which also sets the
                ' form taller: 310 versus 260.
                If mDanePodstawowe.Zakupy = 1 Then
                    If Towar.Rodzaj = 0 Then
                        Me.lblCZ.Visible = True
                        Me.lblcenaz.Visible = True
                        Me.lil.Visible = True
                        Me.txtStan.Visible = True
                        Me.lblData.Visible = True
                        Me.lblDataZak.Visible = True
                        Me.lbl_marza.Visible = True
                        Me.lblMarza.Visible = True
                        Me.lblNarzut.Visible = True
                        Me.lbl_narzut.Visible = True
                        Me.Height = 310
                    Else
                        Me.lblCZ.Visible = False
                        Me.lblcenaz.Visible = False
                        Me.lil.Visible = False
                        Me.txtStan.Visible = False
                        Me.lblData.Visible = False
                        Me.lblDataZak.Visible = False
                        Me.lbl_marza.Visible = False
                        Me.lblMarza.Visible = False
                        Me.lblNarzut.Visible = False
                        Me.lbl_narzut.Visible = False
                        Me.Height = 260
                    End If
                    ' Last purchase price: the query reads cena in net mode or cenab in gross
                    ' mode. It joins dane to dok for this product, keeps document types whose
                    ' typdok row has finanse=1 and rodzaj=1, and orders by dok.id descending,
                    ' newest document first.
                    If Not mDanePodstawowe.cBrutto Then
                        Try
                            Me.lblCZ.Text = Format(mBaza.Wartosc("cena", " dane , dok" _
                                                                 , " where dane.nrdok=dok.id and dok.typ in (select id from typdok where finanse=1 and rodzaj=1) and dane.idtow=" _
                                                                 & Towar.Id & " order by dok.id desc"), mDanePodstawowe.Maska)
                            Try
                                ' The string-to-number comparison throws when the formatted text
                                ' is not numeric. That case, like a zero result, falls back to the
                                ' Maska text.
                                If Me.lblCZ.Text = 0 Then
                                    Me.lblCZ.Text = mDanePodstawowe.Maska
                                End If
                            Catch
                                Me.lblCZ.Text = mDanePodstawowe.Maska
                            End Try
                        Catch
                            Me.lblCZ.Text = mDanePodstawowe.Maska
                        End Try

                    Else
                        Try
                            Me.lblCZ.Text = Format(mBaza.Wartosc("cenab", " dane , dok" _
                                                                 , " where dane.nrdok=dok.id and dok.typ in (select id from typdok where finanse=1 and rodzaj=1) and dane.idtow=" _
                                                                 & Towar.Id & " order by dok.id desc"), mDanePodstawowe.Maska)
                            Try
                                If Me.lblCZ.Text = 0 Then
                                    Me.lblCZ.Text = mDanePodstawowe.Maska
                                End If
                            Catch
                                Me.lblCZ.Text = mDanePodstawowe.Maska
                            End Try
                        Catch
                            Me.lblCZ.Text = mDanePodstawowe.Maska
                        End Try

                    End If
                    ' Same query for the issue date (wyst). A result shown as "00:00:00" is
                    ' treated as having no date, and any failure also leaves the label blank.
                    Try
                        Me.lblDataZak.Text = mBaza.Wartosc("wyst", " dane , dok" _
                                                             , " where dane.nrdok=dok.id and dok.typ in (select id from typdok where finanse=1 and rodzaj=1) and dane.idtow=" _
                                                             & Towar.Id & " order by dok.id desc")
                        Try
                            If Me.lblDataZak.Text = "00:00:00" Then
                                Me.lblDataZak.Text = ""
                            End If
                        Catch
                            Me.lblDataZak.Text = ""
                        End Try
                    Catch
                        Me.lblDataZak.Text = ""
                    End Try
                    Dim stan As Object = 0.0, data As Object = 0.0

                    ' Stock comes straight from the loaded record and is shown in txtStan below.
                    mStan = 0
                    Me.mStan = Towar.Stan
                    Try
                        If stan <> 0 Then
                        Else
                            stan = 0
                        End If
                    Catch
                        stan = 0
                    End Try

                    Try
                        If data <> 0 Then
                        Else
                            data = 0
                        End If
                    Catch
                        data = 0
                    End Try
                    Me.txtStan.Text = mStan
                    ' Margin is -(cost/price - 1)*100 and markup is (price/cost - 1)*100. For
                    ' example, cost 80 and price 100 give margin 20 and markup 25. In gross mode
                    ' the price is txtbruttoA and the cost is the gross purchase price; otherwise
                    ' both are net. A zero cost, a blank net price, or any failed conversion shows
                    ' 0 for both.
                    If mDanePodstawowe.Zakupy = 1 Then
                        Try
                            If Me.txtCena.Text <> "" Then
                                If CType(Me.txtCena.Text, Decimal) <> 0 And CType(Me.lblCZ.Text, Decimal) <> 0 Then
                                    If mDanePodstawowe.cBrutto Then
                                        Me.lblMarza.Text = Format(-(CType(Me.lblCZ.Text, Decimal) / CType(Me.txtbruttoA.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                                    Else
                                        Me.lblMarza.Text = Format(-(CType(Me.lblCZ.Text, Decimal) / CType(Me.txtCena.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                                    End If
                                Else
                                    Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                                End If
                                If CType(Me.lblCZ.Text, Decimal) <> 0 Then
                                    If mDanePodstawowe.cBrutto Then
                                        Me.lblNarzut.Text = Format((CType(Me.txtbruttoA.Text, Decimal) / CType(Me.lblCZ.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                                    Else
                                        Me.lblNarzut.Text = Format((CType(Me.txtCena.Text, Decimal) / CType(Me.lblCZ.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                                    End If
                                Else
                                    Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
                                End If
                            Else
                                Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                                Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
                            End If
                        Catch
                            Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                            Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
                        End Try
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Runs when the form is first shown, so an ID assigned before Show has already filled the
    ''' controls. cBrutto enables the gross boxes and disables the net ones, or the reverse, and the
    ''' enabled side is the one the KeyUp and Leave handlers convert from.
    ''' </summary>
    Private Sub frmTowar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (mDanePodstawowe.cBrutto) Then
            txtbruttoA.Enabled = True
            txtbruttoB.Enabled = True
            txtBruttoC.Enabled = True
            txtBruttoD.Enabled = True
            txtCena.Enabled = False
            txtCena2.Enabled = False
            txtCena3.Enabled = False
            txtCena4.Enabled = False
        Else
            txtbruttoA.Enabled = False
            txtbruttoB.Enabled = False
            txtBruttoC.Enabled = False
            txtBruttoD.Enabled = False
            txtCena.Enabled = True
            txtCena2.Enabled = True
            txtCena3.Enabled = True
            txtCena4.Enabled = True
        End If
        ' panel1 is shown only when mDanePodstawowe.Licencja = 1.
        If mDanePodstawowe.Licencja = 1 Then
            Me.panel1.Visible = True
        Else
            Me.panel1.Visible = False
        End If
        With Me

            ' The window position is restored from the per-user parameters leftTow and topTow,
            ' which frmTowar_Closed writes back.
            .Left = mParametry.CzyJest("leftTow", idUzytkownik)
            .Top = mParametry.CzyJest("topTow", idUzytkownik)
        End With
        ' A SelectedIndex of -1 (nothing selected) and 0 both end at the first VAT entry.
        If cbVat.SelectedIndex < 1 Then cbVat.SelectedIndex = 0
        If Me.txtJm.Text = "" Then

            ' A new record, or one with a blank unit, gets the default unit "szt.".
            Me.txtJm.Text = "szt."
        End If
        ' Fills lblOpis right away, so Save is blocked until code, name and net price are
        ' supplied.
        Call przepiszOpis()


    End Sub


    ''' <summary>
    ''' Closes without writing anything to Towar.
    ''' </summary>
    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Zapisane = False
        Me.Close()
    End Sub

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ' An empty lblOpis is the only save condition. It reflects the last przepiszOpis run,
        ' which the Leave handlers and Load trigger.
        If Me.lblOpis.Text = "" Then
            Me.Zapisane = True
            Me.Towar.Nazwa = txtNazwa.Text
            Me.Towar.Id = ID
            Me.Towar.Indeks = Me.txtKod.Text
            Me.towar.Jm = Me.txtJm.Text
            Me.Towar.Pkwiu = Me.txtPkwiu.Text
            Me.Towar.Gw = Me.txtGw.Text
            ' Cena and Cenab are converted directly, so both boxes must hold numbers. The other
            ' six prices and the stock fall back to 0 when their text does not convert.
            Me.Towar.Cena = CType(Me.txtCena.Text, Decimal)
            Me.Towar.Cenab = CType(Me.txtbruttoA.Text, Decimal)
            ' Each save stamps the record with the current local time.
            Me.Towar.Aktualizacja = Now
            If Me.rbTowar.Checked = True Then
                Me.towar.Rodzaj = 0
            Else
                Me.towar.Rodzaj = 1
            End If
            Try
                Me.Towar.Cena2 = CType(Me.txtCena2.Text, Decimal)
            Catch
                Me.Towar.Cena2 = 0
            End Try
            Try
                Me.Towar.Cena3 = CType(Me.txtCena3.Text, Decimal)
            Catch
                Me.Towar.Cena3 = 0
            End Try
            Try
                Me.Towar.Cena4 = CType(Me.txtCena4.Text, Decimal)
            Catch
                Me.Towar.Cena4 = 0
            End Try

            Try
                Me.Towar.Cenab2 = CType(Me.txtbruttoB.Text, Decimal)
            Catch
                Me.Towar.Cenab2 = 0
            End Try
            Try
                Me.Towar.Cenab3 = CType(Me.txtBruttoC.Text, Decimal)
            Catch
                Me.Towar.Cenab3 = 0
            End Try

            Try
                Me.Towar.Cenab4 = CType(Me.txtBruttoD.Text, Decimal)
            Catch
                Me.Towar.Cenab4 = 0
            End Try
            ' Stock is written only when the purchase section is enabled; otherwise Towar.Stan
            ' keeps its loaded value.
            If mDanePodstawowe.Zakupy = 1 Then
                Try
                    Me.Towar.Stan = CType(Me.txtStan.Text, Decimal)
                Catch
                    Me.Towar.Stan = 0
                End Try
            End If
            ' Takes the entry value that the load loop matched against Towar.Vat.
            Me.Towar.Vat = Me.cbVat.SelectedValue
            Me.Towar.Typ = 0
            ' An existing record is updated by Popraw with no code uniqueness check, and the form
            ' closes.
            If Me.ID <> 0 Then
                Me.Towar.Popraw(Me.ID)
                Me.Close()
            Else
                Dim r As New cRekord(mBaza), zap As String

                ' A new record first checks the towar table for the same indeks. KonwersjaSql is
                ' applied to the typed code before it is placed between quotes.
                zap = "select indeks from towar where indeks='" & r.KonwersjaSql(Me.txtKod.Text) & "'"
                r.otworzRs(zap)
                ' No row found means the code is free: Nowy inserts and the form closes. Otherwise
                ' Zapisane returns to False, the form stays open and focus goes back to the code
                ' box.
                If r.czyKoniec Then
                    Me.Towar.Nowy()
                    Me.Close()
                Else
                    Me.Zapisane = False
                    MsgBox("Towar o kodzie: '" & Me.txtKod.Text & "' istniej w bazie. Podaj inny.", MsgBoxStyle.Information)
                    txtKod.Focus()
                End If
            End If

        Else
            ' Shows the accumulated missing-field messages instead of saving.
            MsgBox(Me.lblOpis.Text, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        ' Enter moves focus on, and Handled stops the key from reaching the box. The chain runs
        ' code, name, VAT, unit, then net A, or gross A in gross mode. The classification field
        ' follows the same rule.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtNazwa.Focus()
        End If
    End Sub

    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.cbVat.Focus()
        End If
    End Sub

    Private Sub txtPkwiu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPkwiu.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            If mDanePodstawowe.cBrutto Then
                Me.txtbruttoA.Focus()
            Else
                Me.txtCena.Focus()
            End If

        End If
    End Sub

    Private Sub txtJm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtJm.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            If mDanePodstawowe.cBrutto Then
                Me.txtbruttoA.Focus()
            Else
                Me.txtCena.Focus()
            End If
        End If
    End Sub




    ''' <summary>
    ''' Accepts digits, the Przecinek character and backspace (8), and swallows every other key,
    ''' including the minus sign. Enter moves to the next box. A second separator is blocked by the
    ''' InStr test: with text "12,5" InStr returns 3, and 3 And True (-1) is nonzero.
    ''' </summary>
    Private Sub txtCena_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCena.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then  '8 to backspace
            If (InStr(txtCena.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                Me.txtCena2.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds lblOpis from scratch, adding one message each for an empty code, an empty name, and
    ''' a net price that is zero or does not convert. An empty result enables saving. In gross mode
    ''' txtCena is filled from txtbruttoA by the conversion handlers, so this check still applies.
    ''' The function returns nothing; callers discard the result.
    ''' </summary>
    Private Function przepiszOpis()
        Dim o As String = ""

        If Me.txtKod.Text = "" Then
            o = "Musisz podać kod towaru! "

        End If
        If Me.txtNazwa.Text = "" Then

            o = o & "Musisz podać nazwę towaru! "

        End If
        Dim Cena As Decimal
        Cena = 0
        Try
            Cena = CType(Me.txtCena.Text, Decimal)
        Catch
            Cena = 0
        End Try
        If Cena = 0 Then
            o = o & "Musisz podać cenę towaru! "
        End If
        Me.lblOpis.Text = o
    End Function


    Private Sub txtKod_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKod.Leave
        Dim obj As Object

        obj = Me.przepiszOpis()
    End Sub

    Private Sub txtNazwa_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNazwa.Leave
        ' A blank code is filled from the first 30 characters of the name before validation runs,
        ' so the missing-code message clears.
        If Me.txtKod.Text = "" Then Me.txtKod.Text = Mid(Me.txtNazwa.Text, 1, 30)
        Dim obj As Object

        obj = Me.przepiszOpis()
    End Sub

    Private Sub txtPkwiu_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPkwiu.Leave
        Dim obj As Object

        obj = Me.przepiszOpis()
    End Sub

    Private Sub cbVat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVat.Leave
        Dim obj As Object

        obj = Me.przepiszOpis()
    End Sub

    ''' <summary>
    ''' Position is saved only in the Normal window state, so a minimized or maximized form keeps
    ''' the previously stored coordinates.
    ''' </summary>
    Private Sub frmTowar_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftTow", CType(.Left, String), idUzytkownik)
            mParametry.Zapisz("topTow", CType(.Top, String), idUzytkownik)
        End With
    End Sub

    ''' <summary>
    ''' Handled is not set here, so Enter also reaches the combo box after focus moves to txtJm.
    ''' </summary>
    Private Sub cbVat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbVat.KeyPress
        If Asc(e.KeyChar) = 13 Then
            Me.txtJm.Focus()
        End If
    End Sub

    ''' <summary>
    ''' End of the net chain: Enter moves to the Save button instead of another price box.
    ''' </summary>
    Private Sub txtCena4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCena4.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then  '8 to backspace
            If (InStr(txtCena4.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                Me.btZapisz.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same filter as txtCena; Enter moves to txtCena4.
    ''' </summary>
    Private Sub txtCena3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCena3.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then  '8 to backspace
            If (InStr(txtCena3.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                Me.txtCena4.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same filter as txtCena; Enter moves to txtCena3.
    ''' </summary>
    Private Sub txtCena2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCena2.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then  '8 to backspace
            If (InStr(txtCena2.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                Me.txtCena3.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Fires on user selection, on binding in the constructor, and on every step of the ID load
    ''' loop. The entry's Wartosc is used as a fraction: gross = net + net*War, and net = gross/(1 +
    ''' War). With War 0.23, net 100 gives gross 123, and gross 123 gives net 100. The outer empty
    ''' Catch stops at the first failure, so a blank txtCena2 leaves columns B to D unconverted.
    ''' </summary>
    Private Sub cbVat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVat.SelectedIndexChanged
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            ' The editable side drives the result: in net mode all four gross boxes are
            ' recomputed, and in gross mode all four net boxes are.
            If Not mDanePodstawowe.cBrutto Then


                'A
                Cena = 0
                Cena = CType(Me.txtCena.Text, Decimal)
                Cena = Cena + (Cena * War)
                Me.txtbruttoA.Text = Format(Cena, mDanePodstawowe.Maska)

                'B
                Cena = 0
                Cena = CType(Me.txtCena2.Text, Decimal)
                Cena = Cena + (Cena * War)
                Me.txtbruttoB.Text = Format(Cena, mDanePodstawowe.Maska)

                'C
                Cena = 0
                Cena = CType(Me.txtCena3.Text, Decimal)
                Cena = Cena + (Cena * War)
                Me.txtBruttoC.Text = Format(Cena, mDanePodstawowe.Maska)

                'D
                Cena = 0
                Cena = CType(Me.txtCena4.Text, Decimal)
                Cena = Cena + (Cena * War)
                Me.txtBruttoD.Text = Format(Cena, mDanePodstawowe.Maska)
            Else
                'A
                Cena = 0
                Cena = CType(Me.txtbruttoA.Text, Decimal)
                Cena = Cena / (1 + War)
                Me.txtCena.Text = Format(Cena, mDanePodstawowe.Maska)

                'B
                Cena = 0
                Cena = CType(Me.txtbruttoB.Text, Decimal)
                Cena = Cena / (1 + War)
                Me.txtCena2.Text = Format(Cena, mDanePodstawowe.Maska)

                'C
                Cena = 0
                Cena = CType(Me.txtBruttoC.Text, Decimal)
                Cena = Cena / (1 + War)
                Me.txtCena3.Text = Format(Cena, mDanePodstawowe.Maska)

                'D
                Cena = 0
                Cena = CType(Me.txtBruttoD.Text, Decimal)
                Cena = Cena / (1 + War)
                Me.txtCena4.Text = Format(Cena, mDanePodstawowe.Maska)

                ' Inside this branch cBrutto is True, so margin and markup compare txtbruttoA with
                ' the gross purchase price in lblCZ.
                If mDanePodstawowe.Zakupy = 1 Then
                    Try
                        If Me.txtCena.Text <> "" Then
                            If CType(Me.txtCena.Text, Decimal) <> 0 And CType(Me.lblCZ.Text, Decimal) <> 0 Then
                                If mDanePodstawowe.cBrutto Then
                                    Me.lblMarza.Text = Format(-(CType(Me.lblCZ.Text, Decimal) / CType(Me.txtbruttoA.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                                Else
                                    Me.lblMarza.Text = Format(-(CType(Me.lblCZ.Text, Decimal) / CType(Me.txtCena.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                                End If
                            Else
                                Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                            End If
                            If CType(Me.lblCZ.Text, Decimal) <> 0 Then
                                If mDanePodstawowe.cBrutto Then
                                    Me.lblNarzut.Text = Format((CType(Me.txtbruttoA.Text, Decimal) / CType(Me.lblCZ.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                                Else
                                    Me.lblNarzut.Text = Format((CType(Me.txtCena.Text, Decimal) / CType(Me.lblCZ.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                                End If
                            Else
                                Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
                            End If
                        Else
                            Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                            Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
                        End If
                    Catch
                        Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                        Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)

                    End Try
                End If
            End If


        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Updates gross price A after each key release so it follows the typing. Setting Text in code
    ''' does not raise KeyUp or Leave, so the net and gross handlers do not trigger each other.
    ''' Margin and markup are then refreshed from column A.
    ''' </summary>
    Private Sub txtCena_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCena.KeyUp
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtCena.Text, Decimal)
            Cena = Cena + (Cena * War)
            Me.txtbruttoA.Text = Format(Cena, mDanePodstawowe.Maska)

            If mDanePodstawowe.Zakupy = 1 Then
                Try
                    If Me.txtCena.Text <> "" Then
                        If CType(Me.txtCena.Text, Decimal) <> 0 And CType(Me.lblCZ.Text, Decimal) <> 0 Then
                            If mDanePodstawowe.cBrutto Then
                                Me.lblMarza.Text = Format(-(CType(Me.lblCZ.Text, Decimal) / CType(Me.txtbruttoA.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                            Else
                                Me.lblMarza.Text = Format(-(CType(Me.lblCZ.Text, Decimal) / CType(Me.txtCena.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                            End If
                        Else
                            Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                        End If
                        If CType(Me.lblCZ.Text, Decimal) <> 0 Then
                            If mDanePodstawowe.cBrutto Then
                                Me.lblNarzut.Text = Format((CType(Me.txtbruttoA.Text, Decimal) / CType(Me.lblCZ.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                            Else
                                Me.lblNarzut.Text = Format((CType(Me.txtCena.Text, Decimal) / CType(Me.lblCZ.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                            End If
                        Else
                            Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
                        End If
                    Else
                        Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                        Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)

                    End If
                Catch
                    Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                    Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)

                End Try
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the A conversion when focus leaves. przepiszOpis runs outside the Try, so validation
    ''' refreshes even when the text does not convert.
    ''' </summary>
    Private Sub txtCena_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCena.Leave
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtCena.Text, Decimal)
            Cena = Cena + (Cena * War)
            Me.txtbruttoA.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
        Dim obj As Object
        obj = Me.przepiszOpis()
    End Sub

    ''' <summary>
    ''' Columns B to D only convert their own price and never touch margin or markup, which depend
    ''' on column A alone.
    ''' </summary>
    Private Sub txtCena2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCena2.KeyUp
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtCena2.Text, Decimal)
            Cena = Cena + (Cena * War)
            Me.txtbruttoB.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same conversion as the KeyUp handler, run again when focus leaves.
    ''' </summary>
    Private Sub txtCena2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCena2.Leave
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtCena2.Text, Decimal)
            Cena = Cena + (Cena * War)
            Me.txtbruttoB.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Net C to gross C, with the same formula as column A.
    ''' </summary>
    Private Sub txtCena3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCena3.KeyUp
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtCena3.Text, Decimal)
            Cena = Cena + (Cena * War)
            Me.txtBruttoC.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same conversion as the KeyUp handler, run again when focus leaves.
    ''' </summary>
    Private Sub txtCena3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCena3.Leave
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtCena3.Text, Decimal)
            Cena = Cena + (Cena * War)
            Me.txtBruttoC.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Net D to gross D, with the same formula as column A.
    ''' </summary>
    Private Sub txtCena4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCena4.KeyUp
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtCena4.Text, Decimal)
            Cena = Cena + (Cena * War)
            Me.txtBruttoD.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same conversion as the KeyUp handler, run again when focus leaves.
    ''' </summary>
    Private Sub txtCena4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCena4.Leave
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtCena4.Text, Decimal)
            Cena = Cena + (Cena * War)
            Me.txtBruttoD.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Gross chain: Enter moves A to B to C to D and then to Save, with the same digit and
    ''' separator filter as the net boxes.
    ''' </summary>
    Private Sub txtbruttoA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbruttoA.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then  '8 to backspace
            If (InStr(txtbruttoA.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                Me.txtbruttoB.Focus()
            Else
                e.Handled = True
            End If

        End If

    End Sub

    Private Sub txtbruttoB_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtbruttoB.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then  '8 to backspace
            If (InStr(txtbruttoB.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                Me.txtBruttoC.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub

    Private Sub txtBruttoC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBruttoC.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then  '8 to backspace
            If (InStr(txtBruttoC.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                Me.txtBruttoD.Focus()
            Else
                e.Handled = True
            End If

        End If
    End Sub

    Private Sub txtBruttoD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBruttoD.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then  '8 to backspace
            If (InStr(txtBruttoD.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                Me.btZapisz.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Derives net A from gross by dividing by (1 + War), rounded to whatever Maska shows. Because
    ''' the rounded text is stored, converting it back to gross can differ slightly from the typed
    ''' value. Margin and markup follow.
    ''' </summary>
    Private Sub txtbruttoA_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbruttoA.KeyUp
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtbruttoA.Text, Decimal)
            Cena = Cena / (1 + War)
            Me.txtCena.Text = Format(Cena, mDanePodstawowe.Maska)

            If mDanePodstawowe.Zakupy = 1 Then
                Try
                    If Me.txtCena.Text <> "" Then
                        If CType(Me.txtCena.Text, Decimal) <> 0 And CType(Me.lblCZ.Text, Decimal) <> 0 Then
                            If mDanePodstawowe.cBrutto Then
                                Me.lblMarza.Text = Format(-(CType(Me.lblCZ.Text, Decimal) / CType(Me.txtbruttoA.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                            Else
                                Me.lblMarza.Text = Format(-(CType(Me.lblCZ.Text, Decimal) / CType(Me.txtCena.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                            End If
                        Else
                            Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                        End If
                        If CType(Me.lblCZ.Text, Decimal) <> 0 Then
                            If mDanePodstawowe.cBrutto Then
                                Me.lblNarzut.Text = Format((CType(Me.txtbruttoA.Text, Decimal) / CType(Me.lblCZ.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                            Else
                                Me.lblNarzut.Text = Format((CType(Me.txtCena.Text, Decimal) / CType(Me.lblCZ.Text, Decimal) - 1) * 100, mDanePodstawowe.Maska)
                            End If
                        Else
                            Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)
                        End If
                    Else
                        Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                        Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)

                    End If
                Catch
                    Me.lblMarza.Text = Format(0, mDanePodstawowe.Maska)
                    Me.lblNarzut.Text = Format(0, mDanePodstawowe.Maska)

                End Try
            End If

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Gross B to net B, with no margin update.
    ''' </summary>
    Private Sub txtbruttoB_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbruttoB.KeyUp
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtbruttoB.Text, Decimal)
            Cena = Cena / (1 + War)
            Me.txtCena2.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Gross C to net C, with no margin update.
    ''' </summary>
    Private Sub txtBruttoC_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBruttoC.KeyUp
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtBruttoC.Text, Decimal)
            Cena = Cena / (1 + War)
            Me.txtCena3.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Gross D to net D, with no margin update.
    ''' </summary>
    Private Sub txtBruttoD_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBruttoD.KeyUp
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtBruttoD.Text, Decimal)
            Cena = Cena / (1 + War)
            Me.txtCena4.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same conversion as the KeyUp handler, run again when focus leaves.
    ''' </summary>
    Private Sub txtBruttoC_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBruttoC.Leave
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtBruttoC.Text, Decimal)
            Cena = Cena / (1 + War)
            Me.txtCena3.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Same conversion as the KeyUp handler, run again when focus leaves.
    ''' </summary>
    Private Sub txtbruttoB_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbruttoB.Leave
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtbruttoB.Text, Decimal)
            Cena = Cena / (1 + War)
            Me.txtCena2.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes net A, then runs validation, because przepiszOpis checks the net price that this
    ''' handler has just written.
    ''' </summary>
    Private Sub txtbruttoA_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbruttoA.Leave
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtbruttoA.Text, Decimal)
            Cena = Cena / (1 + War)
            Me.txtCena.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
        Dim obj As Object
        obj = Me.przepiszOpis()
    End Sub

    ''' <summary>
    ''' Same conversion as the KeyUp handler, run again when focus leaves.
    ''' </summary>
    Private Sub txtBruttoD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBruttoD.Leave
        Dim Slo As cSlownik
        Slo = New cSlownik(Me.mBaza, 0)
        Try
            Slo.czyjest(CType(Me.cbVat.SelectedValue, Long))
            Dim War As Decimal

            War = Slo.Wartosc
            Dim Cena As Decimal

            Cena = 0
            Cena = CType(Me.txtBruttoD.Text, Decimal)
            Cena = Cena / (1 + War)
            Me.txtCena4.Text = Format(Cena, mDanePodstawowe.Maska)

        Catch
        End Try
    End Sub

    Private Sub txtGw_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGw.TextChanged

    End Sub

    ''' <summary>
    ''' Stock uses the same filter as the prices, so only non-negative values with at most one
    ''' separator can be typed. Enter moves to Save.
    ''' </summary>
    Private Sub txtStan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStan.KeyPress

        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then  '8 to backspace
            If (InStr(txtStan.Text, Przecinek) And e.KeyChar = Przecinek) Then
                e.Handled = True
            End If

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                Me.btZapisz.Focus()
            Else
                e.Handled = True
            End If

        End If

    End Sub
End Class
