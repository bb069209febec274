' Edits a document of item lines with serial numbers and warranty text, for one contractor: it
' loads an existing document or starts a new one, lets the user pick the contractor and manage the
' lines, then writes the header and lines back to the database. The caller sets ID, Typ and
' Wywolanie, lets Load run, then calls Odpal, because Odpal selects the first entry of the issuer
' combo that Load fills. The lines live in the DataTable tTabela, which is bound to the grid, and
' the save methods read them back by column index. Saving goes through ZapiszKlik, which either
' updates the document given by ID or inserts a new numbered one and may open its print preview.
' Window size and position are restored on Load and stored on Closed for each user.
Option Strict OFF
Option Explicit On
Public Class frmDokumentGw
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Database handle passed to every business object here; only the two-argument constructor sets
    ''' it.
    ''' </summary>
    Protected mBaza As cBaza
    Dim czyBrutto As Boolean 'czy ceny sa brutto
    ''' <summary>
    ''' Caller object whose Odswierz is invoked late-bound by ZapiszKlik after a save, so it must
    ''' expose that method before saving.
    ''' </summary>
    Property Wywolanie() As Object
        Get
            Return mWywolanie
        End Get
        Set(ByVal value As Object)
            mWywolanie = value
        End Set
    End Property
    ''' <summary>
    ''' Document type id used for numbering and saving; WpiszDokument replaces it with the stored
    ''' type and ZPRO with the type whose abbreviation is "GW".
    ''' </summary>
    Property Typ() As Long
        Get
            Typ = mTyp
        End Get
        Set(ByVal Value As Long)
            mTyp = Value
        End Set
    End Property
    ''' <summary>
    ''' Contractor id, where 0 means none is chosen; ZapiszKlik does nothing while it is 0.
    ''' </summary>
    Property idK() As Long
        Get
            idK = midK
        End Get
        Set(ByVal Value As Long)
            midK = Value
        End Set
    End Property

    ''' <summary>
    ''' Only btAnuluj_Click assigns this here, setting it to False.
    ''' </summary>
    Property Zapisane() As Boolean
        Get
            Zapisane = mZapisane
        End Get
        Set(ByVal Value As Boolean)
            mZapisane = Value
        End Set
    End Property

    ''' <summary>
    ''' Set to 0 by Odpal and to 1 by ZPRO; when it is 1, ZapiszKlik inserts a new document even if
    ''' ID is nonzero.
    ''' </summary>
    Protected m_Faktura As Long
    ''' <summary>
    ''' Id of the edited document; 0 makes Odpal start a new one.
    ''' </summary>
    Protected m_Id As Long
    Property ID() As Long
        Get
            ID = m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property
    Protected mZapisane As Boolean
    ''' <summary>
    ''' Contractor picker dialog, kept and reused between openings; while it is still Nothing, the
    ''' IsDisposed check throws and the Catch blocks create it.
    ''' </summary>
    Protected Lista As frmListKontrahentow
    Protected myDataSet As DataSet
    ''' <summary>
    ''' Table named "Customers" that backs the grid; its row order is the order in which lines are
    ''' numbered and saved.
    ''' </summary>
    Protected tTabela As DataTable
    Protected Slownik As cSlownik
    Protected midK As Long
    Protected mTyp As Long
    ''' <summary>
    ''' Id of the document inserted by ZapiszNewy's counterpart ZapiszNowy, handed to the print
    ''' preview.
    ''' </summary>
    Protected idD As Long
    Protected Strony As Byte
    Protected mWywolanie As Object

    ''' <summary>
    ''' Contractor and place details that have no text box; WpiszDokument and Przepisz fill them so
    ''' that Zapisz can write them back.
    ''' </summary>
    Protected mNIp2 As String
    Protected mRegon As String
    Protected mNumeracja As String
    Protected mKodPoczt As String
    Protected mMiejscowosc As String
    Protected mFirmaMiejscowosc As String
    Protected mUlica As String

    ''' <summary>
    ''' Passed to every dialog and used as MdiParent of the print preview, so it must be the MDI
    ''' parent form.
    ''' </summary>
    Protected Glo As Object

    ''' <summary>
    ''' Item dialog, reused the same way as Lista.
    ''' </summary>
    Protected Towar As frmDodajTowarNr
    ''' <summary>
    ''' Leaves mBaza and Glo as Nothing. KeyPreview lets frmDokumentGw_KeyDown see the function keys
    ''' before the focused control does.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Constructor used for real work, storing the database and the MDI parent that the dialogs and
    ''' the preview need.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Rebuilds an empty grid, reads the header of document m_Id into the text boxes and the hidden
    ''' fields, then appends one grid row per stored line, numbered from 1.
    ''' </summary>
    Protected Overridable Sub WpiszDokument()
        Dim Dokument As cDok, myC As cTypDok, i As Long
        Dim Pozycje As cPozycja
        StylTabeli()
        NoweDane()

        Dokument = New cDok(mBaza)
        ' Loads the stored header by id; every property read below comes from this record.
        Dokument.CzyJest(m_Id)
        txtNrDok.Text = Dokument.Nazwa
        mNumeracja = Dokument.Nr
        idK = Dokument.IdK
        txtKod.Text = Dokument.KodK
        mKodPoczt = Dokument.KodPoczt
        mMiejscowosc = Dokument.Miasto
        mFirmaMiejscowosc = Dokument.Miejsce
        txtNazwa.Text = Dokument.NazwaK
        txtNip.Text = Dokument.Nip
        mNIp2 = Dokument.Nip2
        mRegon = Dokument.Regon
        txtOsoba.Text = Dokument.Osoba
        txtDataSp.Text = Dokument.Sprz
        Typ = Dokument.Typ
        mUlica = Dokument.Ulica
        cbWystawiajacy.Text = Dokument.Wystawil
        myC = New cTypDok(mBaza)
        myC.CzyJest(Typ)
        Pozycje = New cPozycja(mBaza)
        Pozycje.NrDok = m_Id
        Pozycje.CzyJest()
        i = 1
        ' Walks the lines of the document as a cursor, stopping when CzyKoniec turns True;
        ' Nastepny moves to the next line.
        Do While Pozycje.CzyKoniec = False
            Dim rowZ As DataRow = tTabela.NewRow

            rowZ("lp") = i
            rowZ("id") = Pozycje.IDTow
            rowZ("nazwa") = Pozycje.Nazwa
            rowZ("kod") = Pozycje.Indeks
            rowZ("ilosc") = Pozycje.Ilosc
            rowZ("nrseryjny") = Pozycje.nrSeryjny


            ' A line with empty warranty text falls back to the product's own warranty. For
            ' example, a line with empty Gw and IDTow 15 shows the Gw of product 15.
            If Pozycje.Gw = "" Then
                Dim Towar As cTowar
                Towar = New cTowar(mBaza)
                Towar.Id = Pozycje.IDTow
                Towar.CzyJest()
                rowZ("gw") = Towar.Gw
            Else
                rowZ("gw") = Pozycje.Gw
            End If

            tTabela.Rows.Add(rowZ)
            Pozycje.Nastepny()
            i = i + 1
        Loop
        ' A loaded document already has a contractor, so all line actions are enabled at once.
        btUsun.Enabled = True
        btZmien.Enabled = True
        btDodaj.Enabled = True
        txtDataSp.Focus()
    End Sub
    Protected Sub frmDokumentGw_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mFirma As cFirma = New cFirma(mBaza)

        Dim iPosCount As Long
        Dim stan, prosze As String

        Dim myItemsText As String
        Dim myItems As ArrayList
        With Me
            ' Reads this user's stored geometry; with Option Strict Off the returned values
            ' convert implicitly to integers and to Boolean.
            .Height = mDanePodstawowe.mParametry.CzyJest("heightDok", mDanePodstawowe.idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthDok", mDanePodstawowe.idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftDok", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topDok", mDanePodstawowe.idUzytkownik)
            czyBrutto = mDanePodstawowe.mParametry.CzyJest("brutto", 0)
            ' When no usable size is stored, for example a width of 0, the defaults 686 by 456 are
            ' used.
            If Me.Width <= 200 Then .Width = 686
            If Me.Height <= 50 Then .Height = 456

        End With

        mFirma.Odswierz()

        prosze = mFirma.Osoba


        If cbWystawiajacy.Text <> "" Then stan = cbWystawiajacy.Text

        Try
            myItems = New ArrayList

            ' Splits the company's comma-separated person list. For "A,B,C" the loop adds "A" and
            ' "B", and the line after the loop adds the remaining "C"; an empty list yields one
            ' empty entry.
            Do While InStr(prosze, ",") > 0
                iPosCount = InStr(prosze, ",")

                myItemsText = Mid(prosze, 1, iPosCount - 1)
                myItems.Add(New ListValues(myItemsText, 0))
                prosze = Mid(prosze, iPosCount + 1)

            Loop
            myItems.Add(New ListValues(prosze, 0))
            ' Binding replaces the combo's items; ListValues supplies the LongName shown and the
            ' ShortName value.
            cbWystawiajacy.DataSource = myItems
            cbWystawiajacy.DisplayMember = "LongName"
            cbWystawiajacy.ValueMember = "ShortName"
        Catch
        End Try



    End Sub
    ''' <summary>
    ''' Entry point after the form is shown. A new document (m_Id = 0) gets today's date, an empty
    ''' grid, a contractor chosen in the picker and a proposed number. An existing document is
    ''' loaded by WpiszDokument.
    ''' </summary>
    Sub Odpal()
        m_Faktura = 0
        Dim tmpStan As String
        Dim myC As New cTypDok(mBaza)
        myC.CzyJest(Typ)

        If m_Id = 0 Then


            ' The date becomes text in the current culture format; that text is later passed to
            ' numbering and saved as Sprz.
            txtDataSp.Text = Now.Date()

            StylTabeli()
            NoweDane()
            Try
                If Lista.IsDisposed Then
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
            ' The picker returns 0 when nothing was chosen, and then the contractor fields stay
            ' empty.
            idK = Lista.mId_
            If idK <> 0 Then
                Przepisz()
                btDodaj.Enabled = True
                Me.txtDataSp.Focus()
            End If
            ' Throws if Load has not yet filled the combo, which is why Odpal must follow Load.
            cbWystawiajacy.SelectedIndex = 0
            ' This local shadows the string field mNumeracja. The number is only shown here;
            ' ZapiszNowy computes and stores it again at save time.
            Dim mNumeracja As cNumeracja = New cNumeracja(mBaza)

            mNumeracja.NumerDokumentu(Typ, txtDataSp.Text)
            txtNrDok.Text = mNumeracja.Nazwa
        Else
            If tmpStan <> "" Then
                cbWystawiajacy.Text = tmpStan
            End If
            WpiszDokument()
            myC.CzyJest(Typ)

        End If
    End Sub
    Protected Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the grid's column styles. MappingName "Customers" ties them to the table from
    ''' NoweDane. The style columns follow the table's column order, so grid.Item(row, n) uses the
    ''' same index n as tTabela.
    ''' </summary>
    Protected Sub StylTabeli()
        Dim TextCol As DataGridLabelColumn
        Dim TextColN As DataGridLabelColumn
        Dim TextColK As DataGridLabelColumn
        Dim TextColJM As DataGridLabelColumn
        Dim TextColSSD As DataGridLabelColumn

        Dim tsCust As New DataGridTableStyle
        ' AllowSorting False keeps grid row indices equal to tTabela row indices, which UsunC
        ' relies on. ReadOnly is later set to False, and that later value is the one in force.
        tsCust.AllowSorting = False
        tsCust.MappingName = "Customers"
        tsCust.AlternatingBackColor = Color.LightGray
        tsCust.ReadOnly = True
        tsCust.RowHeadersVisible = False

        Dim nazwaColumnStyle As New DataGridLabelColumn

        nazwaColumnStyle.MappingName = "id"

        nazwaColumnStyle.HeaderText = "id"

        ' Width 0 hides the product id but keeps it at index 0, where the save and edit code read
        ' it.
        nazwaColumnStyle.Width = 0

        tsCust.GridColumnStyles.Add(nazwaColumnStyle)

        TextCol = New DataGridLabelColumn

        TextCol.MappingName = "lp"

        TextCol.HeaderText = "lp"

        TextCol.Width = 20

        tsCust.GridColumnStyles.Add(TextCol)

        TextColN = New DataGridLabelColumn
        TextColN.MappingName = "nazwa"
        TextColN.HeaderText = "Nazwa towaru"
        TextColN.NullText = ""
        TextColN.Width = 250
        tsCust.GridColumnStyles.Add(TextColN)


        TextColK = New DataGridLabelColumn
        TextColK.MappingName = "kod"
        TextColK.HeaderText = "Kod"
        TextColK.NullText = ""
        TextColK.Width = 100
        tsCust.GridColumnStyles.Add(TextColK)


        TextColJM = New DataGridLabelColumn
        TextColJM.MappingName = "ilosc"
        TextColJM.HeaderText = "Ilość"
        TextColJM.NullText = ""
        TextColJM.TextBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        TextColJM.Width = 60
        tsCust.GridColumnStyles.Add(TextColJM)

        TextColN = New DataGridLabelColumn
        TextColN.MappingName = "nrseryjny"
        TextColN.HeaderText = "Nr seryjny"
        TextColN.NullText = ""
        TextColN.Width = 150
        tsCust.GridColumnStyles.Add(TextColN)
        tsCust.ReadOnly = False

        TextColSSD = New DataGridLabelColumn

        TextColSSD.MappingName = "gw"

        TextColSSD.HeaderText = "Gwarancja"

        TextColSSD.NullText = ""



        TextColSSD.Width = 100

        tsCust.GridColumnStyles.Add(TextColSSD)

        tsCust.ReadOnly = False


        grid.TableStyles.Clear()

        grid.TableStyles.Add(tsCust)

    End Sub
    ''' <summary>
    ''' Replaces the DataSet and table on each call, which drops all current rows. The columns are
    ''' added as id, lp, nazwa, kod, ilosc, nrseryjny, gw, giving the indices 0 to 6 used elsewhere.
    ''' </summary>
    Protected Sub NoweDane()
        myDataSet = New DataSet("myDataSet")

        tTabela = New DataTable("Customers")
        ' Declare variables for DataColumn objects.
        Dim columna, columnc, columnd As DataColumn

        ' Only id is typed, as Int64; the other columns default to String.
        Dim Column1 As DataColumn = New DataColumn("id", GetType(System.Int64))
        Dim ContactTitleColumn As DataColumn = New DataColumn("lp")
        Dim nazwaColumn As DataColumn = New DataColumn("nazwa")

        columnc = New DataColumn("kod")
        columna = New DataColumn("ilosc")

        Dim nrseryjnyColumn As DataColumn = New DataColumn("nrseryjny")
        columnd = New DataColumn("gw")

        tTabela.Columns.Add(Column1)
        tTabela.Columns.Add(ContactTitleColumn)
        tTabela.Columns.Add(nazwaColumn)
        tTabela.Columns.Add(columnc)
        tTabela.Columns.Add(columna)
        tTabela.Columns.Add(nrseryjnyColumn)
        tTabela.Columns.Add(columnd)

        myDataSet.Tables.Add(tTabela)

        ' Bind the DataTable to the DataGrid using SetDataBinding.
        grid.SetDataBinding(myDataSet, "Customers")
    End Sub

    ''' <summary>
    ''' VB evaluates And before Or, so digits, '-' and backspace (8) pass through. Enter (13) moves
    ''' to btDodaj, and every other key is discarded.
    ''' </summary>
    Protected Sub txtDataSp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataSp.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then

            e.Handled = True
            btDodaj.Focus()
            Exit Sub
        Else
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the date field, the same as in txtKod and txtNip.
    ''' </summary>
    Protected Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtDataSp.Focus()
            Exit Sub
        End If
    End Sub

    Protected Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtDataSp.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as the date field, but Enter moves to the date field.
    ''' </summary>
    Protected Sub txtNip_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNip.KeyPress
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtDataSp.Focus()
            Exit Sub
        Else
            e.Handled = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Enter moves on to the issuer combo, and from there cbWystawiajacy_KeyPress moves on to the
    ''' save button.
    ''' </summary>
    Protected Sub txtOsoba_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOsoba.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.cbWystawiajacy.Focus()
            Exit Sub
        End If
    End Sub

    Protected Sub btDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub

    ''' <summary>
    ''' Reuses the item dialog, cleared by Wyczysc, or creates a new one, and shows it modally. If
    ''' the dialog reports Zapisane, its values are appended as a new grid row.
    ''' </summary>
    Private Sub DodajC()
        Try
            If Towar.IsDisposed Then
                Towar = Nothing
                Towar = New frmDodajTowarNr(mBaza, Glo)
            Else
                Towar.Wyczysc()
            End If
            Towar.ShowDialog(Me)
            Towar.Focus()
        Catch
            Towar = New frmDodajTowarNr(mBaza, Glo)
            Towar.ShowDialog(Me)
        End Try

        If Towar.Zapisane = True Then
            Dim rowZ As DataRow = tTabela.NewRow
            rowZ("id") = Towar.mId
            rowZ("nazwa") = Towar.Nazwa
            rowZ("kod") = Towar.Kod
            rowZ("ilosc") = Towar.Ilosc
            rowZ("nrseryjny") = Towar.NrSeryjny

            rowZ("gw") = Towar.Gw
            tTabela.Rows.Add(rowZ)
            btUsun.Enabled = True
            btZmien.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the current grid row into the item dialog by column index, shows it modally, and on
    ''' Zapisane writes the edited values back into the same row. A negative row index means no row
    ''' is selected.
    ''' </summary>
    Protected Overridable Sub ZmienKlik()
        If grid.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        Try
            If Towar.IsDisposed Then
                Towar = Nothing
                Towar = New frmDodajTowarNr(mBaza, Glo)
            End If
            ' Option Strict Off lets the cell values convert implicitly to the dialog's property
            ' types.
            Towar.mId = grid.Item(grid.CurrentRowIndex, 0)
            Towar.Nazwa = grid.Item(grid.CurrentRowIndex, 2)
            Towar.Kod = grid.Item(grid.CurrentRowIndex, 3)
            Towar.Ilosc = grid.Item(grid.CurrentRowIndex, 4)
            Towar.NrSeryjny = grid.Item(grid.CurrentRowIndex, 5)
            Towar.Gw = grid.Item(grid.CurrentRowIndex, 6)
            Towar.ShowDialog(Me)
            Towar.Focus()
        Catch
            Towar = New frmDodajTowarNr(mBaza, Glo)
            Towar.mId = grid.Item(grid.CurrentRowIndex, 0)
            Towar.Nazwa = grid.Item(grid.CurrentRowIndex, 2)
            Towar.Kod = grid.Item(grid.CurrentRowIndex, 3)
            Towar.Ilosc = grid.Item(grid.CurrentRowIndex, 4)
            Towar.NrSeryjny = grid.Item(grid.CurrentRowIndex, 5)
            Towar.Gw = grid.Item(grid.CurrentRowIndex, 6)
            Towar.ShowDialog(Me)
        End Try

        If Towar.Zapisane = True Then
            grid.Item(grid.CurrentRowIndex, 0) = Towar.mId
            grid.Item(grid.CurrentRowIndex, 2) = Towar.Nazwa
            grid.Item(grid.CurrentRowIndex, 3) = Towar.Kod
            grid.Item(grid.CurrentRowIndex, 4) = Towar.Ilosc
            grid.Item(grid.CurrentRowIndex, 5) = Towar.NrSeryjny
            grid.Item(grid.CurrentRowIndex, 6) = Towar.Gw
        End If
    End Sub
    Protected Sub btZmien_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btZmien.Click
        ZmienKlik()
    End Sub

    ''' <summary>
    ''' Reopens the contractor picker with refreshed data (NoweDane on a reused instance) and, if a
    ''' contractor was chosen, copies its details into the form.
    ''' </summary>
    Protected Sub btLista_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLista.Click
        Try
            If Lista.IsDisposed Then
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
        idK = Lista.mId_
        If idK <> 0 Then
            Przepisz()
            btDodaj.Enabled = True
            Me.txtDataSp.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Loads contractor idK and copies its details into the text boxes and the hidden fields that
    ''' Zapisz saves; the document number and mFirmaMiejscowosc are left unchanged.
    ''' </summary>
    Protected Sub Przepisz()
        Dim mKontrahent As cKontrahent = New cKontrahent(mBaza)

        mKontrahent.Id = idK
        mKontrahent.CzyJest()


        txtNip.Text = mKontrahent.Nip
        mNIp2 = mKontrahent.Nip2
        mRegon = mKontrahent.Regon


        txtKod.Text = mKontrahent.Indeks
        txtNazwa.Text = mKontrahent.Nazwa
        txtOsoba.Text = mKontrahent.Osoba

        mMiejscowosc = mKontrahent.Miejscowosc
        mUlica = mKontrahent.Ulica
        mKodPoczt = mKontrahent.KodPoczt

    End Sub
    ''' <summary>
    ''' Saves and closes the form only when a contractor is chosen; any exception, including one
    ''' from mWywolanie.Odswierz, is shown in a critical message box.
    ''' </summary>
    Protected Overridable Sub ZapiszKlik()
        Dim myCont As cTypDok
        Dim strMessage As String

        Try
            myCont = New cTypDok(mBaza)

            myCont.CzyJest(Typ)
            strMessage = ""

            If strMessage = "" Then

                If idK <> 0 Then
                    ' Updates in place only for an existing document that ZPRO did not retarget.
                    ' For example, ID 7 after ZPRO (m_Faktura = 1) goes to ZapiszNowy and inserts
                    ' a new document.
                    If (ID <> 0 And m_Faktura = 0) Then

                        Zapisz()

                    Else
                        ZapiszNowy()
                        Dim Wydruk As wydrukGW

                        Wydruk = New wydrukGW(mBaza, idD, Glo)
                        Wydruk.MdiParent = Glo
                        ' Only newly inserted documents reach the print preview, and the form is
                        ' shown only when Podglad is True.
                        Dim pod As Boolean = Wydruk.Podglad

                        If pod = True Then
                            Wydruk.Show()
                        End If
                    End If
                    ' The form closes before the caller refreshes, so the Closed handler stores
                    ' the geometry first.
                    Me.Close()

                    mWywolanie.Odswierz()
                End If

            Else

                MsgBox(strMessage, MsgBoxStyle.Information)

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Switches the document to the type with abbreviation "GW" and shows a new number for the
    ''' current date text. Odpal resets m_Faktura to 0, so ZPRO must run after it for the switch to
    ''' survive until save.
    ''' </summary>
    Sub ZPRO()
        Dim mNumeracja As cNumeracja
        m_Faktura = 1
        Dim mTypDoku As cTypDok

        mTypDoku = New cTypDok(mBaza)
        mTypDoku.Skrot = "GW"
        mTypDoku.CzyJest()
        Typ = mTypDoku.Id

        mNumeracja = New cNumeracja(mBaza)

        mNumeracja.NumerDokumentu(Typ, txtDataSp.Text)
        txtNrDok.Text = mNumeracja.Nazwa
    End Sub
    Protected Sub btZapisz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ZapiszKlik()
    End Sub
    ''' <summary>
    ''' Inserts a new header with a freshly stored number, reads back its id into idD, then inserts
    ''' one line per grid row.
    ''' </summary>
    Sub ZapiszNowy()
        Dim myC As cTypDok
        Dim myPoz As cPozycja
        Dim mNumeracja As cNumeracja
        Dim i As Long
        Dim mFirma As cFirma
        Dim mKontrach As cKontrahent
        myC = New cTypDok(mBaza)
        myPoz = New cPozycja(mBaza)
        mNumeracja = New cNumeracja(mBaza)
        mFirma = New cFirma(mBaza)
        mFirma.Odswierz()


        mKontrach = New cKontrahent(mBaza)

        Dim mDok As cDok
        mDok = New cDok(mBaza)
        ' The loop ends only when CzyJest finds no document with that name (returns 0), so it
        ' relies on each NumerDokumentu/ZapiszNumer round yielding a different name.
        Do
            mNumeracja.NumerDokumentu(Typ, txtDataSp.Text)
            mNumeracja.ZapiszNumer()

            mDok.Nazwa = mNumeracja.Nazwa
        Loop Until mDok.CzyJest() = 0

        mDok.Nr = mNumeracja.Nr
        mDok.Nazwa = mNumeracja.Nazwa

        mDok.IdK = idK

        ' Address, REGON and second NIP are read from the current contractor record, not from the
        ' hidden fields as Zapisz does.
        mKontrach.Id = idK
        mKontrach.CzyJest()
        mDok.KodK = txtKod.Text
        mDok.KodPoczt = mKontrach.KodPoczt
        mDok.Miasto = mKontrach.Miejscowosc


        ' The place of issue is the company's Wystawienie, or its Miejscowosc when Wystawienie is
        ' empty.
        If mFirma.Wystawienie = "" Then
            mDok.Miejsce = mFirma.Miejscowosc
        Else
            mDok.Miejsce = mFirma.Wystawienie
        End If

        myC.CzyJest(Typ)
        mDok.NazwaK = txtNazwa.Text
        mDok.Nip = txtNip.Text
        mDok.Regon = mKontrach.Regon

        mDok.Osoba = txtOsoba.Text
        mDok.Sprz = txtDataSp.Text

        mDok.Typ = Typ

        mDok.Ulica = mKontrach.Ulica

        mDok.Nip2 = mKontrach.Nip2

        mDok.Wystawil = cbWystawiajacy.Text

        mDok.Aktualizacja = Now()

        mDok.Nowy()

        ' Reading the record again after Nowy puts the id of the inserted header into mDok.Id,
        ' which the lines need.
        mDok.CzyJest()

        idD = mDok.Id


        '---------------- dodawanie pozycji 
        If idD <> 0 Then
            ' Lines are saved in grid row order; when no id was read back (idD = 0), no lines are
            ' written.
            For i = 0 To tTabela.Rows.Count - 1

                myPoz.IDTow = grid.Item(i, 0)
                myPoz.Nazwa = grid.Item(i, 2)
                myPoz.Indeks = grid.Item(i, 3)
                myPoz.Ilosc = grid.Item(i, 4)
                myPoz.nrSeryjny = grid.Item(i, 5)


                myPoz.Gw = grid.Item(i, 6)

                myPoz.NrDok = idD

                myPoz.Nowy(0, 0, 0)


            Next
        End If

    End Sub
    ''' <summary>
    ''' Rewrites existing document m_Id from the text boxes and the hidden fields, then replaces its
    ''' lines: all stored lines are deleted and every grid row is inserted again.
    ''' </summary>
    Sub Zapisz()
        Dim myFaktura As cDok
        Dim myPoz As cPozycja
        Dim i As Long

        myPoz = New cPozycja(mBaza)

        myFaktura = New cDok(mBaza)

        myFaktura.Id = m_Id

        ' mNumeracja here is the string field, which WpiszDokument filled with the stored number.
        myFaktura.Nr = mNumeracja

        myFaktura.Nazwa = txtNrDok.Text
        myFaktura.IdK = idK


        myFaktura.KodK = txtKod.Text


        myFaktura.KodPoczt = mKodPoczt


        myFaktura.Miasto = mMiejscowosc

        Dim myC As cTypDok

        myC = New cTypDok(mBaza)

        myC.CzyJest(Typ)

        myFaktura.Miejsce = mFirmaMiejscowosc
        myFaktura.NazwaK = txtNazwa.Text

        myFaktura.Nip = txtNip.Text

        myFaktura.Nip2 = mNIp2

        myFaktura.Regon = mRegon
        myFaktura.Osoba = txtOsoba.Text
        myFaktura.Sprz = txtDataSp.Text

        myFaktura.Typ = Typ

        myFaktura.Ulica = mUlica
        myFaktura.Aktualizacja = Now()
        myFaktura.Wystawil = cbWystawiajacy.Text
        myFaktura.Popraw(m_Id)

        '--------------usuwam pozycje-----------------
        myPoz.Usun(m_Id)


        '--------------dodaje-------------------------
        For i = 0 To tTabela.Rows.Count - 1

            ' If an exception occurs partway through, only the lines inserted so far remain, and
            ' ZapiszKlik shows the error.
            myPoz.IDTow = grid.Item(i, 0)
            myPoz.Nazwa = grid.Item(i, 2)
            myPoz.Indeks = grid.Item(i, 3)
            myPoz.Ilosc = grid.Item(i, 4)
            myPoz.nrSeryjny = grid.Item(i, 5)


            myPoz.Gw = grid.Item(i, 6)

            myPoz.NrDok = m_Id

            myPoz.Nowy(0, 0, 0)


        Next

    End Sub

    Protected Sub btUsun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub

    ''' <summary>
    ''' Removes the current row after confirmation. Because sorting is off, the grid row index is
    ''' also the tTabela row index.
    ''' </summary>
    Private Sub UsunC()
        If grid.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć ten towar z listy towarów dokumentu?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            tTabela.Rows.RemoveAt(grid.CurrentRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Backspace skips the lookup, so deleting characters does not bring the completion back; the
    ''' codes passed are 0 for NIP, 1 for code and 2 for name.
    ''' </summary>
    Protected Sub txtNip_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNip.KeyUp
        If e.KeyCode = Keys.Back Then Exit Sub
        ZnajdzKontrahenta(0)
    End Sub

    Protected Sub txtNazwa_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNazwa.KeyUp
        If e.KeyCode = Keys.Back Then Exit Sub
        ZnajdzKontrahenta(2)
    End Sub

    Protected Sub txtKod_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKod.KeyUp
        If e.KeyCode = Keys.Back Then Exit Sub
        ZnajdzKontrahenta(1)
    End Sub

    ''' <summary>
    ''' Autocompletes a contractor from the text typed in one box. The query selects records whose
    ''' field starts with that text (escaped by KonwersjaSql and followed by "*") and takes the
    ''' first in sort order. Setting Text from code does not raise KeyUp, so filling the other boxes
    ''' does not start another lookup.
    ''' </summary>
    Protected Sub ZnajdzKontrahenta(ByVal PoCzym As Long)
        Dim mBazaRekordow As cRekord, StartS, szu, szu2 As String, NazwaTXT As PoleTekstowe.PoleTekstowe, DluA As Long, zmiana As Long
        mBazaRekordow = New cRekord(mBaza)
        'wybór
        Select Case PoCzym
            Case 1 'kod
                StartS = "select id,indeks,nazwa,nip from Klienci " & _
" WHERE indeks like '" & mBazaRekordow.KonwersjaSql(txtKod.Text) & "*' order by indeks ; "


                szu2 = txtKod.Text
                NazwaTXT = txtKod

            Case 2 'nazwa


                StartS = "select id,indeks,nazwa,nip from Klienci where nazwa like '" & mBazaRekordow.KonwersjaSql(txtNazwa.Text) & "*' order by nazwa;"

                szu2 = txtNazwa.Text
                NazwaTXT = txtNazwa
            Case 0 'nip


                StartS = "select id,indeks,nazwa,nip from Klienci where nip like'" & mBazaRekordow.KonwersjaSql(txtNip.Text) & "*' order by nip;"


                szu2 = txtNip.Text
                NazwaTXT = txtNip
        End Select
        mBazaRekordow.otworzRs(StartS)


        mBazaRekordow.Poczatek()
        ' Length of what the user typed, taken before the boxes are overwritten.
        DluA = Len(NazwaTXT.Text)

        If mBazaRekordow.czyKoniec = False Then
            Select Case PoCzym
                Case 1 'kod
                    szu = mBazaRekordow.Wartosc("indeks")

                Case 2 'nazwa
                    szu = mBazaRekordow.Wartosc("nazwa")
                Case 0 'nip
                    szu = mBazaRekordow.Wartosc("nip")
            End Select
            ' Case-insensitive prefix test. For example, typed "ab" (DluA 2) with a first match
            ' "Abcd" fills "Abcd" and selects its last 2 characters, so the next keystroke
            ' replaces the completion.
            If LCase(Mid(szu, 1, DluA)) = LCase(NazwaTXT.Text) Then
                idK = mBazaRekordow.WartoscI("id")
                Przepisz()
                txtNazwa.Text = mBazaRekordow.Wartosc("nazwa")
                txtNip.Text = mBazaRekordow.Wartosc("nip")
                txtKod.Text = mBazaRekordow.Wartosc("indeks")
                zmiana = 0
                NazwaTXT.SelectionStart = DluA

                zmiana = Len(NazwaTXT.Text)
                NazwaTXT.SelectionLength = zmiana - DluA
                btDodaj.Enabled = True
            Else
                ' When the first record does not start with the typed text, the contractor is
                ' cleared and the user's text is put back with the caret at its end.
                txtNazwa.Text = ""
                txtKod.Text = ""
                txtNip.Text = ""
                idK = 0

                NazwaTXT.Text = szu2
                NazwaTXT.SelectionStart = DluA
                btDodaj.Enabled = False
            End If
        Else        'brak wskazanego rekordu
            ' When no record matches, the contact person is cleared as well, and adding lines is
            ' disabled until a contractor is found.
            txtNazwa.Text = ""
            txtKod.Text = ""
            txtNip.Text = ""
            txtOsoba.Text = ""

            NazwaTXT.Text = szu2
            idK = 0
            NazwaTXT.SelectionStart = DluA
            btDodaj.Enabled = False
        End If
    End Sub

    Protected Sub grid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid.DoubleClick
        ZmienKlik()
    End Sub

    ''' <summary>
    ''' Selects the whole current row so the highlighted row is the one ZmienKlik and UsunC act on.
    ''' </summary>
    Protected Sub grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid.CurrentCellChanged

        grid.Select(grid.CurrentRowIndex)
    End Sub

    Protected Sub cbWystawiajacy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbWystawiajacy.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.btZapisz.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' At the first or last row, Up or Down keeps that row highlighted.
    ''' </summary>
    Protected Sub grid_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyUp
        If tTabela.Rows.Count < 1 Then Exit Sub
        If e.KeyCode = Keys.Up Then
            If grid.CurrentRowIndex = 0 Then
                grid.Select(0)
            End If
        ElseIf e.KeyCode = Keys.Down Then
            If grid.CurrentRowIndex = (tTabela.Rows.Count - 1) Then
                grid.Select(tTabela.Rows.Count - 1)
            End If
        End If
    End Sub

    Protected Sub grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grid.KeyPress
        If Asc(e.KeyChar) = 13 Then Call grid.Select(grid.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' Stores the geometry only in the normal window state, so a minimized or maximized size is not
    ''' saved as the normal one.
    ''' </summary>
    Private Sub frmDokument_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightDok", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthDok", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftDok", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topDok", .Top, mDanePodstawowe.idUzytkownik)
        End With
    End Sub

    ''' <summary>
    ''' Shortcut keys, seen through KeyPreview: F2 adds a line, F4 edits, F8 deletes and F12 saves;
    ''' F4 and F8 need the table that NoweDane creates.
    ''' </summary>
    Private Sub frmDokumentGw_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then
                    Exit Sub
                End If
                ZmienKlik()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then
                    Exit Sub
                End If
                UsunC()
            Case Keys.F12
                ZapiszKlik()
        End Select
    End Sub

End Class
