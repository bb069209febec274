''' <summary>
''' A form for editing a document made of a contractor header and a list of payment lines, each with
''' a text and an amount. Load restores the window geometry saved for the user and fills the issuer
''' combo from the company record. Odpal is the entry point: for ID 0 it starts an empty table, lets
''' the user pick a contractor and shows a preview number; otherwise WpiszDokument loads the stored
''' header and lines. The lines live in tTabela, bound to grid. Przelicz renumbers them and totals
''' them after each add, change or delete. ZapiszKlik then either rewrites the existing document
''' through Zapisz, or inserts a new one through ZapiszNowy and opens its print preview.
''' </summary>
Public Class frmDokumentKp
    Inherits System.Windows.Forms.Form
    '''obiekty odziedziczone.
    Protected mBaza As cBaza
    ''' <summary>
    ''' Set to 1 by ZPRO and reset by Odpal. While it is nonzero, ZapiszKlik takes the insert path
    ''' even when ID is set, so ZPRO must run after Odpal to have any effect.
    ''' </summary>
    Protected m_Faktura As Long 'czy faktura
    ''' <summary>
    ''' Zero means a new document. Odpal and ZapiszKlik both branch on this value, so it must be set
    ''' before Odpal is called.
    ''' </summary>
    Protected m_Id As Long 'Id danego dokumentu
    Protected mZapisane As Boolean 'czy udalo sie zapisac
    ''' <summary>
    ''' Reused between calls. It is rebuilt when disposed, or when touching it throws, which is also
    ''' what happens the first time while it is still Nothing.
    ''' </summary>
    Protected Lista As frmListKontrahentow
    Protected myDataSet As System.Data.DataSet
    ''' <summary>
    ''' The line table, named "Customers" so that the table style from StylTabeli applies to it.
    ''' NoweDane replaces it, and every existing row is lost.
    ''' </summary>
    Protected tTabela As DataTable
    Protected Slownik As cSlownik
    Protected midK As Long
    Protected mTyp As Long
    ''' <summary>
    ''' Id of the document inserted by ZapiszNowy. It is read back from the database and handed to
    ''' the print form.
    ''' </summary>
    Protected idD As Long
    Protected Strony As Byte
    ''' <summary>
    ''' After a save, its Odswierz is called late-bound, and any exception from that call is
    ''' ignored.
    ''' </summary>
    Protected mWywolanie As Object
    ''' <summary>
    ''' From here down to mUlica the fields hold header values that have no text box. WpiszDokument
    ''' or Przepisz fill them, and Zapisz writes them back unchanged.
    ''' </summary>
    Protected mNIp2 As String
    Protected mPesel As String
    Protected mRegon As String
    Protected mNumeracja As String
    Protected mKodPoczt As String
    Protected mMiejscowosc As String
    Protected mFirmaMiejscowosc As String
    Protected mUlica As String
    ''' <summary>
    ''' Passed to every child dialog, and used as the MdiParent of the print form.
    ''' </summary>
    Protected Glo As Object
    Public Property Wywolanie() As Object
        Get
            Return mWywolanie
        End Get
        Set(ByVal value As Object)
            mWywolanie = value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' KeyPreview lets the form's KeyDown see F2, F4, F8 and F12 before the focused control does.
    ''' The parameterless constructor leaves it off and also leaves mBaza as Nothing.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        InitializeComponent()
        Me.KeyPreview = True
    End Sub
    Protected KP As frmDodajKP
    Public Property Typ() As Long
        Get
            Return mTyp
        End Get
        Set(ByVal value As Long)
            mTyp = value
        End Set
    End Property
    Public Property idK() As Long
        Get
            Return midK
        End Get
        Set(ByVal value As Long)
            midK = value
        End Set
    End Property
    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal value As Boolean)
            mZapisane = value
        End Set
    End Property

    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal value As Long)
            m_Id = value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilds the grid style and an empty table before loading, so repeated calls do not
    ''' duplicate lines. The header comes from cDok.CzyJest(m_Id). The total shown is the stored
    ''' Brutto value, not one recomputed from the lines.
    ''' </summary>
    Protected Overridable Sub WpiszDokument()
        StylTabeli()
        NoweDane()
        Dim NUm As cDok
        NUm = New cDok(mBaza)
        NUm.CzyJest(m_Id)
        txtNrDok.Text = NUm.Nazwa
        mNumeracja = NUm.Nr
        idK = NUm.IdK
        txtKod.Text = NUm.KodK
        mKodPoczt = NUm.KodPoczt
        mMiejscowosc = NUm.Miasto
        mFirmaMiejscowosc = NUm.Miejsce
        txtNazwa.Text = NUm.NazwaK
        txtBrutto.Text = NUm.Brutto
        txtNip.Text = NUm.Nip
        mNIp2 = NUm.Nip2
        mPesel = NUm.Pesel
        mRegon = NUm.Regon
        txtOsoba.Text = NUm.Osoba
        txtDataSp.Text = NUm.Sprz
        Typ = NUm.Typ
        mUlica = NUm.Ulica
        cbWystawiajacy.Text = NUm.Wystawil


        Dim TypDok As cTypDok
        Dim nrstrony As Long
        Dim mDataRow As DataRow
        Dim Poz As cPozycja

        TypDok = New cTypDok(mBaza)
        TypDok.CzyJest(Typ)

        Poz = New cPozycja(mBaza)
        Poz.NrDok = m_Id
        Poz.CzyJest()
        ' The lp column is numbered from 1 in read order, matching what Przelicz produces later.
        nrstrony = 1
        ' Walks the stored lines of this document until CzyKoniec. Each line's goods id is kept in
        ' the hidden id column so Zapisz can write it back.
        Do Until Poz.CzyKoniec()
            mDataRow = tTabela.NewRow()
            mDataRow("lp") = nrstrony
            mDataRow("id") = Poz.IDTow
            mDataRow("nazwa") = Poz.Nazwa
            mDataRow("netto") = Poz.Netto
            tTabela.Rows.Add(mDataRow)
            Poz.Nastepny()
            nrstrony = nrstrony + 1
        Loop
        btUsun.Enabled = True
        btZmien.Enabled = True
        btDodaj.Enabled = True
        txtDataSp.Focus()

    End Sub
    ''' <summary>
    ''' Runs when the form is first shown. Window bounds come from per-user parameters under the
    ''' same keys that frmDokument_Closed saves.
    ''' </summary>
    Protected Sub frmDokumentKp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Fir As cFirma
        Fir = New cFirma(mBaza)

        Dim Pozycja As Long

        Dim mAutor, mAutor2 As String
        Dim mAutorLista As ArrayList


        With Me
            .Height = mParametry.CzyJest("heightDokKP", idUzytkownik)
            .Width = mParametry.CzyJest("widthDokKP", idUzytkownik)
            .Left = mParametry.CzyJest("leftDokKP", idUzytkownik)
            .Top = mParametry.CzyJest("topDokKP", idUzytkownik)
        End With
        ' Falls back to a default size when the stored values are missing or too small. For
        ' example, a stored width of 0 gives 686.
        If Me.Width <= 200 Then Me.Width = 686
        If Me.Height <= 50 Then Me.Height = 456

        Fir.Odswierz()
        mAutor = Fir.Osoba
        If Me.cbWystawiajacy.Text <> "" Then
            mAutor2 = Me.cbWystawiajacy.Text
        End If

        ' Splits the company's Osoba text on commas into one combo entry per name. For "Anna,Jan",
        ' Anna is added inside the loop and Jan after it. Spaces around names are kept, and any
        ' exception leaves the combo unbound.
        Try
            mAutorLista = New ArrayList
            While InStr(mAutor, ",") > 0
                Pozycja = InStr(mAutor, ",")
                mAutorLista.Add(New ListValues(Mid(mAutor, 1, Pozycja - 1), 0))
                mAutor = Mid(mAutor, Pozycja + 1)
            End While
            mAutorLista.Add(New ListValues(mAutor, 0))
            Me.cbWystawiajacy.DataSource = mAutorLista
            Me.cbWystawiajacy.DisplayMember = "LongName"
            Me.cbWystawiajacy.ValueMember = "ShortName"
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Writes position plus one into column 1 and sums column 3. After deleting the middle of three
    ''' rows, lp becomes 1 and 2. Amounts of 10.5 and 4.25 give 14.75. It only ever disables the
    ''' change and delete buttons; DodajC enables them again.
    ''' </summary>
    Protected Overridable Sub Przelicz()
        Dim Linia As Long
        Dim Suma As Decimal = Nothing


        For Linia = 0 To tTabela.Rows.Count - 1

            grid.Item(Linia, 1) = Linia + 1
            Suma = Suma + grid.Item(Linia, 3)
        Next

        ' Rounds the total to two decimals before it is shown. ZapiszNowy and Zapisz later store
        ' this text as the document's gross value.
        Suma = Format(Suma, "0.00")
        txtBrutto.Text = CStr(Suma)
        If tTabela.Rows.Count <= 0 Then
            btUsun.Enabled = False
            btZmien.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' For a new document, the contractor dialog opens straight away. If nothing is picked, the
    ''' header stays empty and the add button stays disabled.
    ''' </summary>
    Public Sub Odpal()
        Dim mPomoc As String
        Dim Num As cNumeracja
        Dim bd As cTypDok
        m_Faktura = Nothing
        bd = New cTypDok(mBaza)
        bd.CzyJest(Typ)

        If m_Id = 0 Then
            txtDataSp.Text = Now.Date
            StylTabeli()
            NoweDane()
            Try
                If Lista.IsDisposed = True Then
                    Lista = Nothing
                    Lista = New frmListKontrahentow(mBaza, Glo)
                End If

                Lista.Uzyj = True
                Lista.ShowDialog(Me)
                Lista.Focus()
            Catch
                Lista = New frmListKontrahentow(mBaza, Glo)

                Lista.Uzyj = True
                Lista.ShowDialog(Me)
            End Try

            ' mId_ is read after the dialog closes. A value equal to Nothing, meaning 0, counts as
            ' no choice.
            Me.idK = Lista.mId_
            If Me.idK <> Nothing Then
                Call Przepisz()
                Me.btDodaj.Enabled = True
                Me.txtDataSp.Focus()
            End If

            ' Requires the issuer combo to hold at least one entry, which the binding made in Load
            ' provides.
            cbWystawiajacy.SelectedIndex = 0

            ' The number shown here depends on the type and the sale date, and is only a preview.
            ' ZapiszNowy generates and reserves the real number at save time.
            Num = New cNumeracja(mBaza)
            Num.NumerDokumentu(Me.Typ, txtDataSp.Text)
            Me.txtNrDok.Text = Num.Nazwa
        Else
            If mPomoc <> "" Then
                cbWystawiajacy.Text = mPomoc
            End If


            ' Existing document: the stored header, issuer and lines replace whatever the form
            ' held.
            WpiszDokument()
            bd.CzyJest(Me.Typ)

        End If

    End Sub
    ''' <summary>
    ''' Marks the edit as not saved, so a caller reading Zapisane sees False.
    ''' </summary>
    Protected Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        mZapisane = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Sorting is off, so a grid row index always equals its tTabela index, which UsunC relies on.
    ''' The id column has width 0: it stays grid column 0 but is hidden. Columns 0 to 3 are
    ''' therefore id, lp, text and amount, the indices used by Przelicz, ZmienKlik, ZapiszNowy and
    ''' Zapisz.
    ''' </summary>
    Protected Sub StylTabeli()
        Dim TSClient As DataGridTableStyle = New DataGridTableStyle
        TSClient.AllowSorting = False
        Dim TcolHeader As DataGridLabelColumn
        Dim TcolTowar As DataGridLabelColumn

        Dim TcolIlosc As DataGridLabelColumn
        Dim TcolBrutto As DataGridLabelColumn

        TSClient.MappingName = "Customers"

        TSClient.AlternatingBackColor = Color.LightGray

        TSClient.ReadOnly = True
        TSClient.RowHeadersVisible = False

        TcolTowar = New DataGridLabelColumn
        TcolTowar.MappingName = "id"
        TcolTowar.HeaderText = "id"
        TcolTowar.Width = 0
        TSClient.GridColumnStyles.Add(TcolTowar)

        TcolIlosc = New DataGridLabelColumn
        TcolIlosc.MappingName = "lp"
        TcolIlosc.HeaderText = "lp"
        TcolIlosc.Width = 20
        TSClient.GridColumnStyles.Add(TcolIlosc)

        TcolHeader = New DataGridLabelColumn
        TcolHeader.MappingName = "nazwa"
        TcolHeader.HeaderText = "Treść wpłaty"
        TcolHeader.NullText = ""
        TcolHeader.Width = 250
        TSClient.GridColumnStyles.Add(TcolHeader)

        TcolBrutto = New DataGridLabelColumn
        TcolBrutto.MappingName = "netto"
        TcolBrutto.HeaderText = "Kwota"
        TcolBrutto.NullText = ""
        TcolBrutto.Width = 100
        TSClient.GridColumnStyles.Add(TcolBrutto)

        grid.TableStyles.Clear()
        grid.TableStyles.Add(TSClient)
    End Sub
    ''' <summary>
    ''' id is typed Long; the other columns default to String. Column names are matched
    ''' case-insensitively, so "netto" used elsewhere reaches the "Netto" column.
    ''' </summary>
    Protected Sub NoweDane()

        myDataSet = New DataSet("myDataSet")
        Dim Lp As DataColumn
        Dim CustID As DataColumn
        Dim CustCol2 As DataColumn
        Dim Brutto As DataColumn

        ' Create new DataTable instances.
        tTabela = New DataTable("Customers")
        CustID = New DataColumn("id", GetType(Long))
        Lp = New DataColumn("lp")
        CustCol2 = New DataColumn("nazwa")
        Brutto = New DataColumn("Netto")

        tTabela.Columns.Add(CustID)
        tTabela.Columns.Add(Lp)
        tTabela.Columns.Add(CustCol2)
        tTabela.Columns.Add(Brutto)

        myDataSet.Tables.Add(tTabela)

        ' Binding by the table name "Customers" is what links the grid to the style from
        ' StylTabeli.
        grid.SetDataBinding(myDataSet, "Customers")
    End Sub

    ''' <summary>
    ''' Accepts only digits, '-' and Backspace (8). Enter (13) is swallowed and moves focus to the
    ''' add button; every other key is discarded, so a date typed with dots is blocked.
    ''' </summary>
    Protected Sub txtDataSp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataSp.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or (e.KeyChar = "-") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btDodaj.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Enter in the name, code or NIP box moves to the sale date; other keys pass through.
    ''' </summary>
    Protected Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtDataSp.Focus()
        Else
        End If
    End Sub

    Protected Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtDataSp.Focus()
        Else
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the date box: digits, dashes and Backspace only.
    ''' </summary>
    Protected Sub txtNip_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNip.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or (e.KeyChar = "-") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtDataSp.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the issuer combo, continuing the Enter-driven tab order.
    ''' </summary>
    Protected Sub txtOsoba_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOsoba.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            cbWystawiajacy.Focus()
        Else
        End If
    End Sub

    Protected Sub btDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub

    ''' <summary>
    ''' Wyczysc runs before ShowDialog so the dialog opens empty. The Catch branch also covers the
    ''' first use, while KP is still Nothing.
    ''' </summary>
    Private Sub DodajC()
        Try
            If KP.IsDisposed = True Then
                KP = Nothing
                KP = New frmDodajKP(mBaza, Glo)
            End If
            KP.Wyczysc()
            KP.ShowDialog(Me)
            KP.Focus()

        Catch
            KP = New frmDodajKP(mBaza, Glo)
            KP.Wyczysc()
            KP.ShowDialog(Me)

        End Try
        Dim mDataRow As DataRow

        ' Only a dialog that reports Zapisane adds a line. A new line gets id 0, and its lp stays
        ' empty until Przelicz numbers it.
        If KP.Zapisane = True Then
            mDataRow = tTabela.NewRow()
            mDataRow("id") = 0
            mDataRow("nazwa") = CStr(KP.Nazwa)
            mDataRow("netto") = CDec(KP.Kwota)

            tTabela.Rows.Add(mDataRow)
            btUsun.Enabled = True
            btZmien.Enabled = True

            Przelicz()
        End If
    End Sub
    ''' <summary>
    ''' Does nothing without a current row. Otherwise it prefills the dialog from grid columns 2 and
    ''' 3 and, on save, writes both back and resets id to 0.
    ''' </summary>
    Protected Overridable Sub ZmienKlik()
        If grid.CurrentRowIndex < 0 Then Exit Sub
        Try
            If KP.IsDisposed = True Then
                KP = Nothing
                KP = New frmDodajKP(mBaza, Glo)
            End If

            KP.Nazwa = grid.Item(grid.CurrentRowIndex, 2)
            KP.Kwota = grid.Item(grid.CurrentRowIndex, 3)

            KP.ShowDialog(Me)
            KP.Focus()

        Catch
            KP = New frmDodajKP(mBaza, Glo)
            KP.Nazwa = grid.Item(grid.CurrentRowIndex, 2)
            KP.Kwota = grid.Item(grid.CurrentRowIndex, 3)
            KP.ShowDialog(Me)

        End Try
        If KP.Zapisane = True Then
            grid.Item(grid.CurrentRowIndex, 0) = 0
            grid.Item(grid.CurrentRowIndex, 2) = KP.Nazwa
            grid.Item(grid.CurrentRowIndex, 3) = KP.Kwota

            Przelicz()
        End If
    End Sub
    Protected Sub btZmien_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btZmien.Click
        ZmienKlik()

    End Sub

    ''' <summary>
    ''' A list form that still exists has NoweDane called so it reloads before being shown again. A
    ''' chosen contractor overwrites the header through Przepisz.
    ''' </summary>
    Protected Sub btLista_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLista.Click
        Try
            If Lista.IsDisposed = True Then
                Lista = Nothing
                Lista = New frmListKontrahentow(mBaza, Glo)
            Else
                Lista.NoweDane()
            End If

            Lista.Uzyj = True
            Lista.ShowDialog(Me)
            Lista.Focus()
        Catch
            Lista = New frmListKontrahentow(mBaza, Glo)
            Lista.Uzyj = True
            Lista.ShowDialog(Me)
        End Try
        Me.idK = Lista.mId_
        If Me.idK <> Nothing Then
            Call Przepisz()
            Me.btDodaj.Enabled = True
            Me.txtDataSp.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Loads the contractor with id idK. It fills both the visible boxes and the hidden fields that
    ''' Zapisz writes back; mFirmaMiejscowosc is not touched.
    ''' </summary>
    Protected Sub Przepisz()
        Dim Kont As cKontrahent
        Kont = New cKontrahent(mBaza)
        Kont.Id = idK
        Kont.CzyJest()
        Me.txtNip.Text = Kont.Nip
        mNIp2 = Kont.Nip2
        mPesel = Kont.Pesel
        mRegon = Kont.Regon
        Me.txtKod.Text = Kont.Indeks
        Me.txtNazwa.Text = Kont.Nazwa
        Me.txtOsoba.Text = Kont.Osoba
        mMiejscowosc = Kont.Miejscowosc
        mUlica = Kont.Ulica
        mKodPoczt = Kont.KodPoczt
    End Sub
    ''' <summary>
    ''' Without a contractor it exits silently and the form stays open. Any exception is shown as a
    ''' message before Close is reached, so the user can try again.
    ''' </summary>
    Protected Overridable Sub ZapiszKlik()
        Try


            Dim Komunikat As String
            Dim Num As cTypDok
            Num = New cTypDok(mBaza)
            Num.CzyJest(Typ)
            Komunikat = ""

            If Komunikat <> "" Then MsgBox(Komunikat, MsgBoxStyle.Information)
            If Komunikat = "" Then
                If idK = Nothing Then
                    Exit Sub
                End If
                ' An existing document is updated in place only outside ZPRO mode. Otherwise a new
                ' document is inserted and its print preview opens, shown only when Podglad
                ' returns True.
                If Me.ID <> 0 And m_Faktura = 0 Then
                    Zapisz()
                Else
                    ZapiszNowy()
                    Dim czyok As Boolean
                    Dim Drukvb As wydrukKP

                    Drukvb = New wydrukKP(mBaza, idD, Glo)

                    Drukvb.MdiParent = Glo
                    czyok = Drukvb.Podglad

                    If czyok = True Then
                        Drukvb.Show()
                    End If

                End If
                ' Both save paths close the form and then ask the caller to refresh.
                Me.Close()
                Try
                    mWywolanie.Odswierz()
                Catch
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the form into insert mode and re-types the document as the type whose short name is
    ''' "KP". A new number is previewed for the current sale date.
    ''' </summary>
    Public Sub ZPRO()
        Dim num As cNumeracja
        m_Faktura = 1
        Dim bd As cTypDok
        bd = New cTypDok(mBaza)
        bd.Skrot = "KP"
        bd.CzyJest()
        Typ = bd.Id
        num = New cNumeracja(mBaza)

        num.NumerDokumentu(Typ, txtDataSp.Text)
        txtNrDok.Text = num.Nazwa
    End Sub
    Protected Sub btZapisz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ZapiszKlik()
    End Sub
    Public Sub ZapiszNowy()
        Dim Druk As cDok
        Dim Fir As cFirma

        Dim Kon As cKontrahent
        Dim Num As cNumeracja
        Dim Det As cPozycja
        Dim mTyp As cTypDok
        mTyp = New cTypDok(mBaza)
        Det = New cPozycja(mBaza)
        Num = New cNumeracja(mBaza)
        Fir = New cFirma(mBaza)
        Fir.Odswierz()
        Kon = New cKontrahent(mBaza)
        Druk = New cDok(mBaza)
        ' Each pass generates the next number for the type and date and stores it with
        ' ZapiszNumer. The loop repeats while a document with that name already exists, so names
        ' already taken are skipped.
        Do

            Num.NumerDokumentu(Me.Typ, txtDataSp.Text)
            Num.ZapiszNumer()
            Druk.Nazwa = Num.Nazwa
        Loop While Druk.CzyJest <> Nothing
        ' Uses the number from the last loop pass, the one confirmed free.
        Druk.Nr = Num.Nr
        Druk.Nazwa = Num.Nazwa
        Druk.IdK = idK
        ' Address, REGON, NIP2, PESEL and street are taken fresh from the contractor record here,
        ' not from the hidden fields Zapisz uses.
        Kon.Id = idK
        Kon.CzyJest()
        Druk.KodK = txtKod.Text
        Druk.KodPoczt = Kon.KodPoczt
        Druk.Miasto = Kon.Miejscowosc
        ' The issue place is the company's Wystawienie text, or its Miejscowosc when that is
        ' empty.
        If Fir.Wystawienie = "" Then
            Druk.Miejsce = Fir.Miejscowosc
        Else
            Druk.Miejsce = Fir.Wystawienie
        End If
        mTyp.CzyJest(Typ)
        Druk.NazwaK = txtNazwa.Text
        Druk.Nip = txtNip.Text
        Druk.Regon = Kon.Regon
        ' Strips a " zł" suffix so only the number is stored.
        Druk.Brutto = Replace(txtBrutto.Text, " zł", "")
        Druk.Osoba = txtOsoba.Text
        Druk.Sprz = txtDataSp.Text
        Druk.Aktualizacja = Now
        Druk.Typ = Typ
        Druk.Ulica = Kon.Ulica
        Druk.Nip2 = Kon.Nip2
        Druk.Pesel = Kon.Pesel
        Druk.Wystawil = cbWystawiajacy.Text
        ' After the insert, CzyJest looks the document up again by the name just set, to obtain
        ' its new id. Lines are written only when that id is found.
        Druk.Nowy()
        Druk.CzyJest()
        idD = Druk.Id
        If idD <> Nothing Then
            Dim Linia As Long
            For Linia = 0 To tTabela.Rows.Count - 1

                Det.IDTow = grid.Item(Linia, 0)
                Det.Nazwa = grid.Item(Linia, 2)
                Det.Netto = grid.Item(Linia, 3)
                Det.NrDok = idD
                Det.Nowy(0, 0, 0)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Keeps the number loaded by WpiszDokument rather than generating a new one. After updating
    ''' the header, it deletes every stored line and rewrites all grid rows. The delete must come
    ''' first, or the old lines would remain beside the new ones.
    ''' </summary>
    Public Sub Zapisz()

        Dim Druk As cDok
        Dim Det As cPozycja
        Dim mLinia As Long
        Det = New cPozycja(mBaza)
        Druk = New cDok(mBaza)
        Druk.Id = m_Id
        Druk.Nr = mNumeracja
        Druk.Nazwa = txtNrDok.Text
        Druk.IdK = idK
        Druk.KodK = txtKod.Text
        Druk.KodPoczt = mKodPoczt
        Druk.Miasto = mMiejscowosc
        Dim Num As cTypDok
        Num = New cTypDok(mBaza)
        Num.CzyJest(Typ)
        Druk.Miejsce = mFirmaMiejscowosc
        Druk.NazwaK = txtNazwa.Text
        Druk.Brutto = Replace(txtBrutto.Text, " zł", "")
        Druk.Nip = txtNip.Text
        Druk.Nip2 = mNIp2
        Druk.Pesel = mPesel
        Druk.Regon = mRegon
        Druk.Osoba = txtOsoba.Text
        Druk.Aktualizacja = Now
        Druk.Sprz = txtDataSp.Text
        Druk.Typ = Typ
        Druk.Ulica = mUlica
        Druk.Wystawil = cbWystawiajacy.Text
        Druk.Popraw(m_Id)
        Det.Usun(m_Id)
        For mLinia = 0 To tTabela.Rows.Count - 1
            Det.IDTow = grid.Item(mLinia, 0)
            Det.Nazwa = grid.Item(mLinia, 2)
            Det.Netto = grid.Item(mLinia, 3)
            Det.NrDok = m_Id
            Det.Nowy(0, 0, 0)

        Next
    End Sub
    Protected Sub btUsun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then removes the table row at the grid's current index and recomputes
    ''' the total and lp numbers.
    ''' </summary>
    Private Sub UsunC()
        If grid.CurrentRowIndex < 0 Then Exit Sub

        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć tą wpłate z listy?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            tTabela.Rows.RemoveAt(grid.CurrentRowIndex)
            Call Przelicz()
        End If
    End Sub
    ''' <summary>
    ''' Searches after every key except Backspace, so deleting characters does not immediately
    ''' complete the text again. Codes: 0 searches by NIP, 1 by code, 2 by name.
    ''' </summary>
    Protected Sub txtNip_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNip.KeyUp
        If e.KeyCode <> Keys.Back Then
            ZnajdzKontrahenta(0)
        End If
    End Sub

    Protected Sub txtNazwa_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNazwa.KeyUp
        If e.KeyCode <> Keys.Back Then
            ZnajdzKontrahenta(2)
        End If
    End Sub

    Protected Sub txtKod_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKod.KeyUp
        If e.KeyCode <> Keys.Back Then
            ZnajdzKontrahenta(1)
        End If
    End Sub
    ''' <summary>
    ''' Incremental lookup. It queries contractors whose chosen field starts with the typed text,
    ''' using '*' as the LIKE wildcard, sorted by that field, and checks only the first record.
    ''' </summary>
    Protected Sub ZnajdzKontrahenta(ByVal PoCzym As Long)
        Dim Rekord As cRekord
        Dim text As PoleTekstowe.PoleTekstowe
        Dim mSQL, mPomoc, mPomoc2 As String
        Dim Pole As Long
        Dim mDlugosc As Long
        Rekord = New cRekord(mBaza)

        Select Case PoCzym
            Case 1
                mSQL = "select id,indeks,nazwa,nip,osoba from Klienci " & _
                " " & _
               "WHERE indeks like '" & Rekord.KonwersjaSql(txtKod.Text) & "*' order by indeks ; "
                mPomoc2 = txtKod.Text
                text = txtKod
            Case 2
                mSQL = "select id,indeks,nazwa,nip,osoba from Klienci " & _
                "where nazwa like '" & Rekord.KonwersjaSql(txtNazwa.Text) & "*' order by nazwa;"
                mPomoc2 = txtNazwa.Text
                text = txtNazwa
            Case 0
                mSQL = "select id,indeks,nazwa,nip,osoba from Klienci " & _
                          "where nip like'" & Rekord.KonwersjaSql(txtNip.Text) & "*' order by nip;"
                mPomoc2 = txtNip.Text
                text = txtNip

        End Select

        Rekord.otworzRs(mSQL)
        Rekord.Poczatek()
        ' The typed length is taken before any box is overwritten, because the completion and the
        ' caret position depend on it.
        mDlugosc = Len(text.Text)
        If Rekord.czyKoniec() = False Then
            Select Case PoCzym
                Case 1
                    mPomoc = Rekord.Wartosc("indeks")
                Case 2
                    mPomoc = Rekord.Wartosc("nazwa")
                Case 0
                    mPomoc = Rekord.Wartosc("nip")
            End Select
            ' Case-insensitive prefix test. Typing "abc" against "ABC Serwis" matches: the box
            ' then shows "ABC Serwis" with selection start 3 and length 7. Further typing replaces
            ' the completed tail.
            If LCase(Mid(mPomoc, 1, mDlugosc)) = LCase(text.Text) Then
                idK = Rekord.WartoscI("id")
                Przepisz()
                txtNazwa.Text = Rekord.Wartosc("nazwa")
                txtNip.Text = Rekord.Wartosc("nip")
                txtKod.Text = Rekord.Wartosc("indeks")
                txtOsoba.Text = Rekord.Wartosc("Osoba")
                Pole = 0
                text.SelectionStart = mDlugosc
                Pole = Len(text.Text)
                text.SelectionLength = Pole - mDlugosc
                btDodaj.Enabled = True
            Else
                ' On a mismatch the other boxes are cleared and the typed text is restored, since
                ' clearing may have erased the box being typed in. This branch keeps txtOsoba; the
                ' no-record branch below clears it.
                txtNazwa.Text = ""
                txtKod.Text = ""
                txtNip.Text = ""
                idK = Nothing
                text.Text = mPomoc2
                text.SelectionStart = mDlugosc
                btDodaj.Enabled = False
            End If
        Else
            txtNazwa.Text = ""
            txtKod.Text = ""
            txtNip.Text = ""
            txtOsoba.Text = ""
            text.Text = mPomoc2
            idK = Nothing
            text.SelectionStart = mDlugosc
            btDodaj.Enabled = False
        End If

    End Sub

    Protected Sub grid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid.DoubleClick
        ZmienKlik()
    End Sub

    ''' <summary>
    ''' Selecting the whole current row highlights the line that change and delete will act on.
    ''' </summary>
    Protected Sub grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid.CurrentCellChanged
        grid.Select(grid.CurrentRowIndex)
    End Sub

    Protected Sub cbWystawiajacy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbWystawiajacy.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btZapisz.Focus()
        Else
        End If
    End Sub

    ''' <summary>
    ''' At the first or last row, Up or Down keeps that row selected.
    ''' </summary>
    Protected Sub grid_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyUp
        If tTabela.Rows.Count < 1 Then Exit Sub
        If e.KeyCode = Keys.Up Then
            If grid.CurrentRowIndex = 0 Then grid.Select(0)
        ElseIf e.KeyCode = Keys.Down Then
            If grid.CurrentRowIndex = tTabela.Rows.Count - 1 Then grid.Select(tTabela.Rows.Count - 1)
        End If
    End Sub

    Protected Sub grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grid.KeyPress
        If Asc(e.KeyChar) = 13 Then
            grid.Select(grid.CurrentRowIndex)
        End If
    End Sub

    ''' <summary>
    ''' Saves the bounds only in Normal state, so a minimized or maximized size is never stored. The
    ''' keys match those read in Load.
    ''' </summary>
    Private Sub frmDokument_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("heightDokKP", CStr(.Height), idUzytkownik)
            mParametry.Zapisz("widthDokKP", CStr(.Width), idUzytkownik)
            mParametry.Zapisz("leftDokKP", CStr(.Left), idUzytkownik)
            mParametry.Zapisz("topDokKP", CStr(.Top), idUzytkownik)
        End With
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for add, change, delete and save. They reach the form only when
    ''' KeyPreview is on, as set by the constructor that takes a database. F4 and F8 need a table to
    ''' exist.
    ''' </summary>
    Private Sub frmDokumentKp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                Call DodajC()
            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                Call ZmienKlik()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                Call UsunC()
            Case Keys.F12
                Call ZapiszKlik()
        End Select
    End Sub
End Class
