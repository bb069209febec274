' Shows a list of bank transfers of one kind in a read-only DataGrid. The kind comes from the typ
' value passed in: 1 is general transfers and deposits, 2 is tax-office transfers, and other
' values are social-insurance transfers. Odswierz loads every record through cPrzelew into an
' in-memory DataTable named Customers, binds it, and then applies the column style for that kind.
' The add, edit, delete and print buttons (add, edit and delete also on F2, F4 and F8) open
' per-kind editor or printout forms and change the bound table in place rather than reloading it.
' Window bounds, column widths, printer, paper and margins are read from and written to mParametry
' for the user in idUzytkownik.
Imports System.Drawing.Printing

Public Class frmListaPrzelwow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Database handle passed on to cPrzelew and to every editor and printout form this list opens.
    ''' </summary>
    Dim mBaza As cBaza
    ''' <summary>
    ''' Editor forms are kept between clicks and rebuilt when they are disposed or were never
    ''' created; see the Try blocks in the button handlers.
    ''' </summary>
    Dim mPrzelew As frmPrzelew
    Dim mPrzelewZUS As frmPrzelewZus
    Dim mPrzelewUrzad As frmPrzelewUrzad
    ''' <summary>
    ''' Selects the kind of transfer. Values 1 and 2 are handled explicitly, and any other value
    ''' falls to the social-insurance branch in most Select Case blocks; printing acts only on 3.
    ''' </summary>
    Dim typ As Long
    ''' <summary>
    ''' Passed to editor and printout forms and assigned as the MdiParent of printouts, so it has to
    ''' be an MDI container form when printing.
    ''' </summary>
    Dim Glo As Object
    ''' <summary>
    ''' Both are rebuilt on every refresh by NoweDane. tTabela is the bound table that the add, edit
    ''' and delete handlers modify directly.
    ''' </summary>
    Dim myDataSet As DataSet
    Dim tTabela As DataTable

    ''' <summary>
    ''' These print objects are recreated on every print request after the previous instances are
    ''' disposed.
    ''' </summary>
    Friend WithEvents previewDialog As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents _PDoc As System.Drawing.Printing.PrintDocument
    Private pageSetup As PageSetupDialog

    ''' <summary>
    ''' Stores the context before InitializeComponent builds the controls. KeyPreview lets the
    ''' form's KeyDown handler see function keys even while the grid has focus.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal _typ As Long, ByVal gl As Object)

        mBaza = baza
        typ = _typ
        Glo = gl
        InitializeComponent()
        KeyPreview = True

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private m_Id As Long
    Public Property mId() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property


    Private Sub frmListaPrzelwow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Restores the window bounds that the Closed handler saved for this user.
            .Height = mParametry.CzyJest("heightLP", idUzytkownik)
            .Width = mParametry.CzyJest("widthLP", idUzytkownik)
            .Left = mParametry.CzyJest("leftLP", idUzytkownik)
            .Top = mParametry.CzyJest("topLP", idUzytkownik)
        End With


        ' Fallbacks for saved sizes that are missing or too small: a stored width of 150 becomes
        ' 600, and a stored height of 40 becomes 500.
        If Me.Width <= 200 Then
            Me.Width = 600
        End If

        If Me.Height <= 50 Then
            Me.Height = 500
        End If

        ' The same typ split used everywhere: 1, 2, and anything else.
        Select Case typ
            Case 1
                Me.Text = "Przelewy i wpłaty"
            Case 2
                Me.Text = "Przelewy do Urzędów Skarbowych"
            Case Else
                Me.Text = "Przelewy do Zakładów Ubezpieczeń Społecznych"
        End Select

        ' Loads the rows and applies the column layout for this typ.
        Odswierz()
    End Sub

    ''' <summary>
    ''' Builds the social-insurance layout. Its column order fixes the grid indices used by the edit
    ''' and double-click handlers (1 data, 2 rachunek, 3 deklaracja, 4 nr, 5 kwota, 6 przelew, 7
    ''' symbol), so reordering columns means changing those indices too.
    ''' </summary>
    Private Sub StylZUS()
        Dim tableStyle As New DataGridTableStyle
        Dim column_id As New DataGridLabelColumn
        Dim column_data As DataGridLabelColumn
        Dim column_rachunek As DataGridLabelColumn
        Dim column_deklaracja As DataGridLabelColumn
        Dim column_nr As DataGridLabelColumn
        Dim column_kwota As DataGridLabelColumn
        Dim column_przelew As DataGridLabelColumn
        Dim column_symbol As DataGridLabelColumn

        ' Must equal the DataTable name set in NoweDane, or the DataGrid ignores this style and
        ' shows its default columns.
        tableStyle.MappingName = "Customers"

        If mDanePodstawowe.KolowanieTabeli Then
            tableStyle.AlternatingBackColor = Color.LightGray
        End If

        tableStyle.ReadOnly = True
        tableStyle.RowHeadersVisible = False

        ' Width 0 hides the id column but keeps it at index 0, where the handlers read the record
        ' id with Tabelka(row, 0).
        column_id.MappingName = "id"
        column_id.Width = 0
        tableStyle.GridColumnStyles.Add(column_id)

        column_data = New DataGridLabelColumn
        column_data.MappingName = "data"
        column_data.HeaderText = "Data"
        column_data.Width = 80
        tableStyle.GridColumnStyles.Add(column_data)

        column_rachunek = New DataGridLabelColumn
        column_rachunek.MappingName = "rachunek"
        column_rachunek.HeaderText = "Numer rachunku odbiorcy"
        column_rachunek.Width = 150
        tableStyle.GridColumnStyles.Add(column_rachunek)

        column_deklaracja = New DataGridLabelColumn
        column_deklaracja.MappingName = "deklaracja"
        column_deklaracja.HeaderText = "Deklaracja"
        column_deklaracja.Width = 60
        tableStyle.GridColumnStyles.Add(column_deklaracja)

        column_nr = New DataGridLabelColumn
        column_nr.MappingName = "nr"
        column_nr.HeaderText = "NR"
        column_nr.Width = 30
        tableStyle.GridColumnStyles.Add(column_nr)

        column_kwota = New DataGridLabelColumn
        column_kwota.MappingName = "kwota"
        column_kwota.HeaderText = "Kwota"
        column_kwota.Alignment = HorizontalAlignment.Right
        column_kwota.Width = 70
        tableStyle.GridColumnStyles.Add(column_kwota)

        column_przelew = New DataGridLabelColumn
        column_przelew.MappingName = "przelew"
        column_przelew.HeaderText = "Rodzaj"
        column_przelew.Width = 60
        tableStyle.GridColumnStyles.Add(column_przelew)

        column_symbol = New DataGridLabelColumn
        column_symbol.MappingName = "symbol"
        column_symbol.HeaderText = "Typ wpłaty"
        column_symbol.Width = 60
        tableStyle.GridColumnStyles.Add(column_symbol)


        ' Clearing first stops repeated refreshes from stacking styles; Item(0) below and in the
        ' Closed handler depends on this being the only style.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(tableStyle)

        ' Saved widths override the defaults above, and only positive values are applied, so a
        ' setting that isn't positive keeps the default width. The hidden id column at index 0 is
        ' never restored.
        If mParametry.CzyJest("lpzus1", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(1).Width = mParametry.CzyJest("lpzus1", idUzytkownik)
        If mParametry.CzyJest("lpzus2", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(2).Width = mParametry.CzyJest("lpzus2", idUzytkownik)
        If mParametry.CzyJest("lpzus3", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(3).Width = mParametry.CzyJest("lpzus3", idUzytkownik)
        If mParametry.CzyJest("lpzus4", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(4).Width = mParametry.CzyJest("lpzus4", idUzytkownik)
        If mParametry.CzyJest("lpzus5", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(5).Width = mParametry.CzyJest("lpzus5", idUzytkownik)
        If mParametry.CzyJest("lpzus6", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(6).Width = mParametry.CzyJest("lpzus6", idUzytkownik)
        If mParametry.CzyJest("lpzus7", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(7).Width = mParametry.CzyJest("lpzus7", idUzytkownik)


    End Sub


    ''' <summary>
    ''' Builds the tax-office layout. Its indices are 1 data, 2 symbol, 3 okres, 4 kwota, 5 nazwa, 6
    ''' rachunek, 7 przelew and 8 identyfikator, and the edit handlers write cells by these numbers.
    ''' </summary>
    Private Sub StylUrzad()
        Dim tableStyle As New DataGridTableStyle
        Dim column_id As New DataGridLabelColumn
        Dim column_data As DataGridLabelColumn
        Dim column_nazwa As DataGridLabelColumn
        Dim column_rachunek As DataGridLabelColumn
        Dim column_kwota As DataGridLabelColumn
        Dim column_przelew As DataGridLabelColumn
        Dim column_identyfikator As DataGridLabelColumn
        Dim column_symbol As DataGridLabelColumn
        Dim column_okres As DataGridLabelColumn

        tableStyle.MappingName = "Customers"

        If mDanePodstawowe.KolowanieTabeli Then
            tableStyle.AlternatingBackColor = Color.LightGray
        End If

        tableStyle.ReadOnly = True
        tableStyle.RowHeadersVisible = False

        column_id.MappingName = "id"
        column_id.Width = 0
        tableStyle.GridColumnStyles.Add(column_id)

        column_data = New DataGridLabelColumn
        column_data.MappingName = "data"
        column_data.HeaderText = "Data"
        column_data.Width = 80
        tableStyle.GridColumnStyles.Add(column_data)

        column_symbol = New DataGridLabelColumn
        column_symbol.MappingName = "symbol"
        column_symbol.HeaderText = "Symbol"
        column_symbol.Width = 50
        tableStyle.GridColumnStyles.Add(column_symbol)

        column_okres = New DataGridLabelColumn
        column_okres.MappingName = "okres"
        column_okres.HeaderText = "Okres"
        column_okres.Width = 50
        tableStyle.GridColumnStyles.Add(column_okres)

        column_kwota = New DataGridLabelColumn
        column_kwota.MappingName = "kwota"
        column_kwota.HeaderText = "Kwota"
        column_kwota.Alignment = HorizontalAlignment.Right
        column_kwota.Width = 70
        tableStyle.GridColumnStyles.Add(column_kwota)

        column_nazwa = New DataGridLabelColumn
        column_nazwa.MappingName = "nazwa"
        column_nazwa.HeaderText = "Nazwa"
        column_nazwa.Width = 200
        tableStyle.GridColumnStyles.Add(column_nazwa)

        column_rachunek = New DataGridLabelColumn
        column_rachunek.MappingName = "rachunek"
        column_rachunek.HeaderText = "Numer rachunku urzędu"
        column_rachunek.Width = 150
        tableStyle.GridColumnStyles.Add(column_rachunek)

        column_przelew = New DataGridLabelColumn
        column_przelew.MappingName = "przelew"
        column_przelew.HeaderText = "Rodzaj"
        column_przelew.Width = 60
        tableStyle.GridColumnStyles.Add(column_przelew)

        column_identyfikator = New DataGridLabelColumn
        column_identyfikator.MappingName = "identyfikator"
        column_identyfikator.HeaderText = "identyfikator"
        column_identyfikator.Width = 100
        tableStyle.GridColumnStyles.Add(column_identyfikator)

        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(tableStyle)

        ' Same positive-only override, using the lpus keys that the Closed handler writes for
        ' indices 1 to 7; identyfikator at index 8 always starts at 100.
        If mParametry.CzyJest("lpus1", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(1).Width = mParametry.CzyJest("lpus1", idUzytkownik)
        If mParametry.CzyJest("lpus2", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(2).Width = mParametry.CzyJest("lpus2", idUzytkownik)
        If mParametry.CzyJest("lpus3", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(3).Width = mParametry.CzyJest("lpus3", idUzytkownik)
        If mParametry.CzyJest("lpus4", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(4).Width = mParametry.CzyJest("lpus4", idUzytkownik)
        If mParametry.CzyJest("lpus5", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(5).Width = mParametry.CzyJest("lpus5", idUzytkownik)
        If mParametry.CzyJest("lpus6", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(6).Width = mParametry.CzyJest("lpus6", idUzytkownik)
        If mParametry.CzyJest("lpus7", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(7).Width = mParametry.CzyJest("lpus7", idUzytkownik)


    End Sub

    ''' <summary>
    ''' Builds the general-transfer layout. Its indices are 1 data, 2 kwota, 3 nazwa, 4 rachunek, 5
    ''' przelew and 6 tytulem, and they match the cells written by the edit and double-click
    ''' handlers.
    ''' </summary>
    Private Sub StylPrzelew()
        Dim tableStyle As New DataGridTableStyle
        Dim column_id As New DataGridLabelColumn
        Dim column_data As DataGridLabelColumn
        Dim column_nazwa As DataGridLabelColumn
        Dim column_rachunek As DataGridLabelColumn
        Dim column_kwota As DataGridLabelColumn
        Dim column_przelew As DataGridLabelColumn
        Dim column_tytulem As DataGridLabelColumn

        tableStyle.MappingName = "Customers"

        If mDanePodstawowe.KolowanieTabeli Then
            tableStyle.AlternatingBackColor = Color.LightGray
        End If

        tableStyle.ReadOnly = True
        tableStyle.RowHeadersVisible = False

        column_id.MappingName = "id"
        column_id.Width = 0
        tableStyle.GridColumnStyles.Add(column_id)

        column_data = New DataGridLabelColumn
        column_data.MappingName = "data"
        column_data.HeaderText = "Data"
        column_data.Width = 80
        tableStyle.GridColumnStyles.Add(column_data)


        column_kwota = New DataGridLabelColumn
        column_kwota.MappingName = "kwota"
        column_kwota.HeaderText = "Kwota"
        column_kwota.Alignment = HorizontalAlignment.Right
        column_kwota.Width = 70
        tableStyle.GridColumnStyles.Add(column_kwota)

        column_nazwa = New DataGridLabelColumn
        column_nazwa.MappingName = "nazwa"
        column_nazwa.HeaderText = "Nazwa"
        column_nazwa.Width = 200
        tableStyle.GridColumnStyles.Add(column_nazwa)

        column_rachunek = New DataGridLabelColumn
        column_rachunek.MappingName = "rachunek"
        column_rachunek.HeaderText = "Numer rachunku odbiorcy"
        column_rachunek.Width = 150
        tableStyle.GridColumnStyles.Add(column_rachunek)

        column_przelew = New DataGridLabelColumn
        column_przelew.MappingName = "przelew"
        column_przelew.HeaderText = "Rodzaj"
        column_przelew.Width = 60
        tableStyle.GridColumnStyles.Add(column_przelew)

        column_tytulem = New DataGridLabelColumn
        column_tytulem.MappingName = "tytulem"
        column_tytulem.HeaderText = "Tytułem"
        column_tytulem.Width = 100
        tableStyle.GridColumnStyles.Add(column_tytulem)

        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(tableStyle)

        ' Positive saved widths replace the defaults; the Closed handler writes lpp1 to lpp6 for
        ' this kind.
        If mParametry.CzyJest("lpp1", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(1).Width = mParametry.CzyJest("lpp1", idUzytkownik)
        If mParametry.CzyJest("lpp2", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(2).Width = mParametry.CzyJest("lpp2", idUzytkownik)
        If mParametry.CzyJest("lpp3", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(3).Width = mParametry.CzyJest("lpp3", idUzytkownik)
        If mParametry.CzyJest("lpp4", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(4).Width = mParametry.CzyJest("lpp4", idUzytkownik)
        If mParametry.CzyJest("lpp5", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(5).Width = mParametry.CzyJest("lpp5", idUzytkownik)
        If mParametry.CzyJest("lpp6", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(6).Width = mParametry.CzyJest("lpp6", idUzytkownik)
        If mParametry.CzyJest("lpp7", idUzytkownik) > 0 Then Tabelka.TableStyles.Item(0).GridColumnStyles(7).Width = mParametry.CzyJest("lpp7", idUzytkownik)

    End Sub


    ''' <summary>
    ''' Creates a fresh DataSet holding one Customers table with the columns of all three kinds, so
    ''' a single table serves every style and each style shows only the columns it maps. It then
    ''' walks the cPrzelew cursor for this typ, adds one row per record, and rebinds the grid.
    ''' </summary>
    Sub NoweDane()
        myDataSet = New DataSet("myDataSet")
        Dim dane As DataRow

        tTabela = New DataTable("Customers")

        ' Only id is typed, as Long; the other columns hold text, so values such as kwota are
        ' stored as strings.
        Dim column_id As DataColumn = New DataColumn("id", GetType(Long))
        Dim column_nazwa As DataColumn = New DataColumn("nazwa")
        Dim column_rachunek As DataColumn = New DataColumn("rachunek")
        ' The column is named Kwota while rows use "kwota". DataColumnCollection falls back to a
        ' case-insensitive match when there is no exact one, so both spellings reach this column.
        Dim column_kwota As DataColumn = New DataColumn("Kwota")
        Dim column_przelew As DataColumn = New DataColumn("przelew")
        Dim column_data As DataColumn = New DataColumn("data")
        Dim column_tytulem As DataColumn = New DataColumn("tytulem")
        Dim column_symbol As DataColumn = New DataColumn("symbol")
        Dim column_okres As DataColumn = New DataColumn("okres")
        Dim column_identyfikator As DataColumn = New DataColumn("identyfikator")
        Dim column_deklaracja As DataColumn = New DataColumn("deklaracja")
        Dim column_nr As DataColumn = New DataColumn("nr")


        tTabela.Columns.Add(column_id)
        tTabela.Columns.Add(column_data)
        tTabela.Columns.Add(column_kwota)
        tTabela.Columns.Add(column_nazwa)
        tTabela.Columns.Add(column_rachunek)
        tTabela.Columns.Add(column_przelew)
        tTabela.Columns.Add(column_tytulem)
        tTabela.Columns.Add(column_symbol)
        tTabela.Columns.Add(column_okres)
        tTabela.Columns.Add(column_identyfikator)
        tTabela.Columns.Add(column_deklaracja)
        tTabela.Columns.Add(column_nr)


        myDataSet.Tables.Add(tTabela)
        Dim i As Long

        Dim mPrzelewy As New cPrzelew(mBaza, typ)
        Dim mRekord As New cRekord(mBaza)

        ' Odswierz loads the records and Poczatek moves to the first one. CzyKoniec is checked
        ' before the Do because the loop body always runs once, so an empty result leaves the
        ' table empty.
        mPrzelewy.Odswierz()
        mPrzelewy.Poczatek()
        i = 0

        If Not mPrzelewy.CzyKoniec Then
            Do
                dane = tTabela.NewRow()
                dane.Item("id") = mPrzelewy.Id
                dane.Item("data") = mPrzelewy.Data
                ' Formatted as text with two decimals in the current culture, so 1234.5 becomes
                ' 1234.50 with the culture's decimal separator; the column therefore sorts as
                ' text.
                dane.Item("kwota") = Format(mPrzelewy.Kwota, "0.00")
                dane.Item("nazwa") = mPrzelewy.Nazwa
                dane.Item("rachunek") = mPrzelewy.Rachunek
                ' 0 is shown as Przelew, and every other value as Wpłata.
                If mPrzelewy.Przelew = 0 Then
                    dane.Item("przelew") = "Przelew"
                Else
                    dane.Item("przelew") = "Wpłata"
                End If
                dane.Item("tytulem") = mPrzelewy.Tytulem
                dane.Item("symbol") = mPrzelewy.Symbol
                dane.Item("okres") = mPrzelewy.Okres
                dane.Item("identyfikator") = mPrzelewy.Identyfikator
                dane.Item("nr") = mPrzelewy.Nr
                ' Plain text concatenation of Rok and Okres with no separator between them.
                dane.Item("deklaracja") = mPrzelewy.Rok & mPrzelewy.Okres

                tTabela.Rows.Add(dane)

                mPrzelewy.Nastepny()

            Loop While Not mPrzelewy.CzyKoniec
        End If

        ' Binding by table name ties the grid to Customers; the style that Odswierz applies
        ' afterwards maps onto this binding.
        Tabelka.Focus()
        Tabelka.SetDataBinding(myDataSet, "Customers")

    End Sub

    ''' <summary>
    ''' Opens the editor for this kind with ID 0. If the editor reports Zapisane, it appends a row
    ''' built from the editor's properties instead of reloading from the database.
    ''' </summary>
    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        Dim nowy As DataRow
        Dim nowyUrzad As DataRow
        Dim nowyZus As DataRow

        Select Case typ
            Case 1
                ' If the field is still Nothing, reading IsDisposed throws and the Catch creates
                ' the form, while a disposed form is replaced inside the Try. Any other exception
                ' in the Try, including one raised inside ShowDialog, also lands in the Catch and
                ' shows a fresh dialog.
                Try
                    If mPrzelew.IsDisposed Then
                        mPrzelew = Nothing
                        mPrzelew = New frmPrzelew(mBaza, Glo)
                    End If
                    mPrzelew.ID = 0
                    mPrzelew.ShowDialog(Me)
                Catch
                    mPrzelew = New frmPrzelew(mBaza, Glo)
                    mPrzelew.ShowDialog(Me)
                End Try
                ' A dialog closed without saving leaves the table untouched.
                If Not mPrzelew.Zapisane Then Exit Sub
                nowy = tTabela.NewRow()
                ' id is assigned twice, and the later value from Id_insert is the one the row
                ' keeps; the delete, edit and print handlers read it back from column 0.
                nowy.Item("id") = mPrzelew.ID
                nowy.Item("data") = mPrzelew.Data
                nowy.Item("kwota") = Format(mPrzelew.Kwota, "0.00")
                nowy.Item("nazwa") = mPrzelew.Odbiorca
                nowy.Item("rachunek") = mPrzelew.Rachunek
                ' Stores whatever the editor's Rodzaj returns, whereas NoweDane writes Przelew or
                ' Wpłata for loaded rows.
                nowy.Item("przelew") = mPrzelew.Rodzaj
                nowy.Item("tytulem") = mPrzelew.Tytulem
                nowy.Item("id") = mPrzelew.Id_insert
                tTabela.Rows.Add(nowy)
            ' Same flow for tax-office transfers; symbol, okres and identyfikator fill the columns
            ' only this style shows.
            Case 2
                Try
                    If mPrzelewUrzad.IsDisposed Then
                        mPrzelewUrzad = Nothing
                        mPrzelewUrzad = New frmPrzelewUrzad(mBaza, Glo)
                    End If
                    mPrzelewUrzad.ID = 0
                    mPrzelewUrzad.ShowDialog(Me)
                Catch
                    mPrzelewUrzad = New frmPrzelewUrzad(mBaza, Glo)
                    mPrzelewUrzad.ShowDialog(Me)
                End Try
                If Not mPrzelewUrzad.Zapisane Then Exit Sub
                nowyUrzad = tTabela.NewRow()
                nowyUrzad.Item("id") = mPrzelewUrzad.ID
                nowyUrzad.Item("data") = mPrzelewUrzad.Data
                nowyUrzad.Item("kwota") = Format(mPrzelewUrzad.Kwota, "0.00")
                nowyUrzad.Item("nazwa") = mPrzelewUrzad.Odbiorca
                nowyUrzad.Item("rachunek") = mPrzelewUrzad.Rachunek
                nowyUrzad.Item("przelew") = mPrzelewUrzad.Rodzaj
                nowyUrzad.Item("symbol") = mPrzelewUrzad.Symbol
                nowyUrzad.Item("okres") = mPrzelewUrzad.Okres
                nowyUrzad.Item("identyfikator") = mPrzelewUrzad.Ident
                nowyUrzad.Item("id") = mPrzelewUrzad.Id_insert
                tTabela.Rows.Add(nowyUrzad)
            Case Else
                Try
                    If mPrzelewZUS.IsDisposed Then
                        mPrzelewZUS = Nothing
                        mPrzelewZUS = New frmPrzelewZus(mBaza, Glo)
                    End If
                    mPrzelewZUS.ID = 0
                    mPrzelewZUS.ShowDialog(Me)
                Catch
                    mPrzelewZUS = New frmPrzelewZus(mBaza, Glo)
                    mPrzelewZUS.ShowDialog(Me)
                End Try
                ' ZUS rows leave nazwa and tytulem unset because this style does not display them.
                If Not mPrzelewZUS.Zapisane Then Exit Sub
                nowyZus = tTabela.NewRow()
                nowyZus.Item("id") = mPrzelewZUS.ID
                nowyZus.Item("data") = mPrzelewZUS.Data
                nowyZus.Item("kwota") = Format(mPrzelewZUS.Kwota, "0.00")
                nowyZus.Item("rachunek") = mPrzelewZUS.Rachunek
                nowyZus.Item("deklaracja") = mPrzelewZUS.Deklaracja
                nowyZus.Item("nr") = mPrzelewZUS.Nr
                nowyZus.Item("przelew") = mPrzelewZUS.Rodzaj
                nowyZus.Item("symbol") = mPrzelewZUS.TypWplaty
                nowyZus.Item("id") = mPrzelewZUS.Id_insert
                tTabela.Rows.Add(nowyZus)
        End Select
    End Sub

    ''' <summary>
    ''' Reopens the selected record in its editor using the id in hidden column 0. When the editor
    ''' saves, the new values are written straight into the visible cells, whose indices follow the
    ''' column order of the active style, not the DataTable column order.
    ''' </summary>
    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        ' CurrentRowIndex is negative when no row is current, for example on an empty grid.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub

        Select Case typ
            Case 1
                Try
                    If mPrzelew.IsDisposed Then
                        mPrzelew = Nothing
                        mPrzelew = New frmPrzelew(mBaza, Glo)
                    End If
                    ' Val turns the cell contents into a number and gives 0 for text that isn't
                    ' numeric.
                    mPrzelew.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelew.ShowDialog(Me)
                Catch
                    mPrzelew = New frmPrzelew(mBaza, Glo)
                    ' The id is copied from the row only when the newly created form reports ID 0.
                    If mPrzelew.ID = 0 Then mPrzelew.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelew.ShowDialog(Me)
                End Try
                If Not mPrzelew.Zapisane Then Exit Sub
                ' Indices follow StylPrzelew: 1 data, 2 kwota, 3 nazwa, 4 rachunek, 5 przelew, 6
                ' tytulem.
                Tabelka(Tabelka.CurrentRowIndex, 1) = mPrzelew.Data
                Tabelka(Tabelka.CurrentRowIndex, 2) = Format(mPrzelew.Kwota, "0.00")
                Tabelka(Tabelka.CurrentRowIndex, 3) = mPrzelew.Odbiorca
                Tabelka(Tabelka.CurrentRowIndex, 4) = mPrzelew.Rachunek
                Tabelka(Tabelka.CurrentRowIndex, 5) = mPrzelew.Rodzaj
                Tabelka(Tabelka.CurrentRowIndex, 6) = mPrzelew.Tytulem
            Case 2
                Try
                    If mPrzelewUrzad.IsDisposed Then
                        mPrzelewUrzad = Nothing
                        mPrzelewUrzad = New frmPrzelewUrzad(mBaza, Glo)
                    End If
                    mPrzelewUrzad.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelewUrzad.ShowDialog(Me)
                Catch
                    mPrzelewUrzad = New frmPrzelewUrzad(mBaza, Glo)
                    If mPrzelewUrzad.ID = 0 Then mPrzelewUrzad.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelewUrzad.ShowDialog(Me)
                End Try
                If Not mPrzelewUrzad.Zapisane Then Exit Sub
                ' Indices follow StylUrzad. Only the grid cells change here; the table is not
                ' re-read from the database.
                Tabelka(Tabelka.CurrentRowIndex, 1) = mPrzelewUrzad.Data
                Tabelka(Tabelka.CurrentRowIndex, 4) = Format(mPrzelewUrzad.Kwota, "0.00")
                Tabelka(Tabelka.CurrentRowIndex, 5) = mPrzelewUrzad.Odbiorca
                Tabelka(Tabelka.CurrentRowIndex, 6) = mPrzelewUrzad.Rachunek
                Tabelka(Tabelka.CurrentRowIndex, 7) = mPrzelewUrzad.Rodzaj
                Tabelka(Tabelka.CurrentRowIndex, 2) = mPrzelewUrzad.Symbol
                Tabelka(Tabelka.CurrentRowIndex, 3) = mPrzelewUrzad.Okres
                Tabelka(Tabelka.CurrentRowIndex, 8) = mPrzelewUrzad.Ident
            Case Else
                Try
                    If mPrzelewZUS.IsDisposed Then
                        mPrzelewZUS = Nothing
                        mPrzelewZUS = New frmPrzelewZus(mBaza, Glo)
                    End If
                    mPrzelewZUS.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelewZUS.ShowDialog(Me)
                Catch
                    mPrzelewZUS = New frmPrzelewZus(mBaza, Glo)
                    If mPrzelewZUS.ID = 0 Then mPrzelewZUS.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelewZUS.ShowDialog(Me)
                End Try
                ' Uses a nested If rather than Exit Sub; nothing follows, so the effect is the
                ' same.
                If mPrzelewZUS.Zapisane Then
                    ' Indices follow StylZUS: 1 data, 2 rachunek, 3 deklaracja, 4 nr, 5 kwota, 6
                    ' przelew, 7 symbol.
                    Tabelka(Tabelka.CurrentRowIndex, 1) = mPrzelewZUS.Data
                    Tabelka(Tabelka.CurrentRowIndex, 5) = Format(mPrzelewZUS.Kwota, "0.00")
                    Tabelka(Tabelka.CurrentRowIndex, 2) = mPrzelewZUS.Rachunek
                    Tabelka(Tabelka.CurrentRowIndex, 3) = mPrzelewZUS.Deklaracja
                    Tabelka(Tabelka.CurrentRowIndex, 4) = mPrzelewZUS.Nr
                    Tabelka(Tabelka.CurrentRowIndex, 6) = mPrzelewZUS.Rodzaj
                    Tabelka(Tabelka.CurrentRowIndex, 7) = mPrzelewZUS.TypWplaty
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Data comes first and style second: NoweDane rebinds the grid to a new DataSet, and the style
    ''' for this typ is then attached to that binding.
    ''' </summary>
    Sub Odswierz()

        NoweDane()
        Select Case typ
            Case 1
                StylPrzelew()
            Case 2
                StylUrzad()
            Case Else
                StylZUS()
        End Select

    End Sub
    Private Sub Tabelka_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tabelka.MouseUp
    End Sub

    ''' <summary>
    ''' Requires a current row with a non-zero id. The confirmation quotes columns 1 and 3 of the
    ''' active style, which are the date plus nazwa, okres or deklaracja depending on typ. The
    ''' record is then deleted through cPrzelew and its DataRow removed from tTabela.
    ''' </summary>
    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany przelew " & Tabelka(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka(Tabelka.CurrentRowIndex, 3) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim p As New cPrzelew(mBaza, typ)
            p.Usun(Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
            ' The CurrencyManager's current DataRowView gives the DataRow behind the selected grid
            ' row, rather than indexing tTabela.Rows by grid position, whose order can differ once
            ' the view is sorted.
            tTabela.Rows.Remove(CType(Tabelka.BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
        End If
    End Sub

    ''' <summary>
    ''' Works like the edit handler, but also skips rows whose id is 0; in the typ 1 Catch the id is
    ''' set from the row unconditionally.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Select Case typ
            Case 1
                Try
                    If mPrzelew.IsDisposed Then
                        mPrzelew = Nothing
                        mPrzelew = New frmPrzelew(mBaza, Glo)
                    End If
                    mPrzelew.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelew.ShowDialog(Me)
                Catch
                    mPrzelew = New frmPrzelew(mBaza, Glo)
                    mPrzelew.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelew.ShowDialog(Me)
                End Try
                If Not mPrzelew.Zapisane Then Exit Sub
                Tabelka(Tabelka.CurrentRowIndex, 1) = mPrzelew.Data
                Tabelka(Tabelka.CurrentRowIndex, 2) = Format(mPrzelew.Kwota, "0.00")
                Tabelka(Tabelka.CurrentRowIndex, 3) = mPrzelew.Odbiorca
                Tabelka(Tabelka.CurrentRowIndex, 4) = mPrzelew.Rachunek
                Tabelka(Tabelka.CurrentRowIndex, 5) = mPrzelew.Rodzaj
                Tabelka(Tabelka.CurrentRowIndex, 6) = mPrzelew.Tytulem
            Case 2
                Try
                    If mPrzelewUrzad.IsDisposed Then
                        mPrzelewUrzad = Nothing
                        mPrzelewUrzad = New frmPrzelewUrzad(mBaza, Glo)
                    End If
                    mPrzelewUrzad.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelewUrzad.ShowDialog(Me)
                Catch
                    mPrzelewUrzad = New frmPrzelewUrzad(mBaza, Glo)
                    If mPrzelewUrzad.ID = 0 Then mPrzelewUrzad.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelewUrzad.ShowDialog(Me)
                End Try
                If Not mPrzelewUrzad.Zapisane Then Exit Sub
                ' Indices follow StylUrzad, the same as in the edit handler.
                Tabelka(Tabelka.CurrentRowIndex, 1) = mPrzelewUrzad.Data
                Tabelka(Tabelka.CurrentRowIndex, 4) = Format(mPrzelewUrzad.Kwota, "0.00")
                Tabelka(Tabelka.CurrentRowIndex, 5) = mPrzelewUrzad.Odbiorca
                Tabelka(Tabelka.CurrentRowIndex, 6) = mPrzelewUrzad.Rachunek
                Tabelka(Tabelka.CurrentRowIndex, 7) = mPrzelewUrzad.Rodzaj
                Tabelka(Tabelka.CurrentRowIndex, 2) = mPrzelewUrzad.Symbol
                Tabelka(Tabelka.CurrentRowIndex, 3) = mPrzelewUrzad.Okres
                Tabelka(Tabelka.CurrentRowIndex, 8) = mPrzelewUrzad.Ident

            Case Else
                Try
                    If mPrzelewZUS.IsDisposed Then
                        mPrzelewZUS = Nothing
                        mPrzelewZUS = New frmPrzelewZus(mBaza, Glo)
                    End If
                    mPrzelewZUS.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelewZUS.ShowDialog(Me)
                Catch
                    mPrzelewZUS = New frmPrzelewZus(mBaza, Glo)
                    If mPrzelewZUS.ID = 0 Then mPrzelewZUS.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                    mPrzelewZUS.ShowDialog(Me)
                End Try
                If mPrzelewZUS.Zapisane Then
                    Tabelka(Tabelka.CurrentRowIndex, 1) = mPrzelewZUS.Data
                    Tabelka(Tabelka.CurrentRowIndex, 5) = Format(mPrzelewZUS.Kwota, "0.00")
                    Tabelka(Tabelka.CurrentRowIndex, 2) = mPrzelewZUS.Rachunek
                    Tabelka(Tabelka.CurrentRowIndex, 3) = mPrzelewZUS.Deklaracja
                    Tabelka(Tabelka.CurrentRowIndex, 4) = mPrzelewZUS.Nr
                    Tabelka(Tabelka.CurrentRowIndex, 6) = mPrzelewZUS.Rodzaj
                    Tabelka(Tabelka.CurrentRowIndex, 7) = mPrzelewZUS.TypWplaty
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Highlights the whole current row whenever the focused cell moves.
    ''' </summary>
    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        Tabelka.Select(Tabelka.CurrentRowIndex)

    End Sub

    ''' <summary>
    ''' Up on the first row and Down on the last row leave the current row where it is, so the row
    ''' is selected again to keep its highlight. An empty table exits early because there is nothing
    ''' to select.
    ''' </summary>
    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If tTabela.Rows.Count < 1 Then Exit Sub


        If e.KeyCode = Keys.Up Then
            If Me.Tabelka.CurrentRowIndex = 0 Then Me.Tabelka.Select(0)
        End If

        If e.KeyCode = Keys.Down Then
            If Me.Tabelka.CurrentRowIndex = (tTabela.Rows.Count - 1) Then
                Me.Tabelka.Select(tTabela.Rows.Count - 1)
            End If
        End If

    End Sub

    Private Sub Tabelka_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tabelka.KeyPress
        ' Enter arrives as character 13, which equals the value of Keys.Enter, so this comparison
        ' matches it and reselects the current row.
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.Tabelka.Select(Me.Tabelka.CurrentRowIndex)
        End If


    End Sub

    ''' <summary>
    ''' Saves only in the normal window state, so closing while maximised or minimised keeps the
    ''' previously saved bounds; exiting here also skips saving column widths.
    ''' </summary>
    Private Sub frmListaPrzelwow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("heightLP", .Height, idUzytkownik)
            mParametry.Zapisz("widthLP", .Width, idUzytkownik)
            mParametry.Zapisz("leftLP", .Left, idUzytkownik)
            mParametry.Zapisz("topLP", .Top, idUzytkownik)
        End With

        ' Writes the widths that the Styl methods read back, using the same key prefix for each
        ' typ. typ 1 saves indices 1 to 6, and the other kinds save 1 to 7.
        Select Case typ
            Case 1
                Me.Text = "Przelewy i wpłaty"
                mParametry.Zapisz("lpp1", Tabelka.TableStyles.Item(0).GridColumnStyles(1).Width, idUzytkownik)
                mParametry.Zapisz("lpp2", Tabelka.TableStyles.Item(0).GridColumnStyles(2).Width, idUzytkownik)
                mParametry.Zapisz("lpp3", Tabelka.TableStyles.Item(0).GridColumnStyles(3).Width, idUzytkownik)
                mParametry.Zapisz("lpp4", Tabelka.TableStyles.Item(0).GridColumnStyles(4).Width, idUzytkownik)
                mParametry.Zapisz("lpp5", Tabelka.TableStyles.Item(0).GridColumnStyles(5).Width, idUzytkownik)
                mParametry.Zapisz("lpp6", Tabelka.TableStyles.Item(0).GridColumnStyles(6).Width, idUzytkownik)
            Case 2
                Me.Text = "Przelewy do Urzędów Skarbowych"
                mParametry.Zapisz("lpus1", Tabelka.TableStyles.Item(0).GridColumnStyles(1).Width, idUzytkownik)
                mParametry.Zapisz("lpus2", Tabelka.TableStyles.Item(0).GridColumnStyles(2).Width, idUzytkownik)
                mParametry.Zapisz("lpus3", Tabelka.TableStyles.Item(0).GridColumnStyles(3).Width, idUzytkownik)
                mParametry.Zapisz("lpus4", Tabelka.TableStyles.Item(0).GridColumnStyles(4).Width, idUzytkownik)
                mParametry.Zapisz("lpus5", Tabelka.TableStyles.Item(0).GridColumnStyles(5).Width, idUzytkownik)
                mParametry.Zapisz("lpus6", Tabelka.TableStyles.Item(0).GridColumnStyles(6).Width, idUzytkownik)
                mParametry.Zapisz("lpus7", Tabelka.TableStyles.Item(0).GridColumnStyles(7).Width, idUzytkownik)

            Case Else
                Me.Text = "Przelewy do Zakładów Ubezpieczeń Społecznych"
                mParametry.Zapisz("lpzus1", Tabelka.TableStyles.Item(0).GridColumnStyles(1).Width, idUzytkownik)
                mParametry.Zapisz("lpzus2", Tabelka.TableStyles.Item(0).GridColumnStyles(2).Width, idUzytkownik)
                mParametry.Zapisz("lpzus3", Tabelka.TableStyles.Item(0).GridColumnStyles(3).Width, idUzytkownik)
                mParametry.Zapisz("lpzus4", Tabelka.TableStyles.Item(0).GridColumnStyles(4).Width, idUzytkownik)
                mParametry.Zapisz("lpzus5", Tabelka.TableStyles.Item(0).GridColumnStyles(5).Width, idUzytkownik)
                mParametry.Zapisz("lpzus6", Tabelka.TableStyles.Item(0).GridColumnStyles(6).Width, idUzytkownik)
                mParametry.Zapisz("lpzus7", Tabelka.TableStyles.Item(0).GridColumnStyles(7).Width, idUzytkownik)

        End Select


    End Sub

    ''' <summary>
    ''' Reached through the KeyPreview set in the constructor. 113, 115 and 119 are the key codes of
    ''' F2, F4 and F8, and they call the button handlers directly, passing the KeyEventArgs as their
    ''' EventArgs.
    ''' </summary>
    Private Sub frmListaPrzelwow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case 113  ' F2 dodaj
                btDodaj_Click(btDodaj, e)
            Case 115  ' F4 edytuj
                btEdycja_Click(btEdycja, e)
            Case 119  'F8
                btUsun_Click(btUsun, e)
            Case 120  'F9
            Case 121 ' F10
            Case 122 ' F11
            Case 123 ' F12
        End Select
    End Sub



    ''' <summary>
    ''' Each MouseDown and MouseUp pair swaps the button image between a pressed variant and the
    ''' normal one.
    ''' </summary>
    Private Sub btDodaj_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseDown
        btDodaj.Image = My.Resources.icon_dodaj2
    End Sub

    Private Sub btDodaj_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseUp
        btDodaj.Image = My.Resources.icon_dodaj
    End Sub

    Private Sub btEdycja_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseDown
        btEdycja.Image = My.Resources.icon_edytuj2
    End Sub

    Private Sub btEdycja_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseUp
        btEdycja.Image = My.Resources.icon_edytuj
    End Sub

    Private Sub btUsun_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseDown
        btUsun.Image = My.Resources.icon_usun2
    End Sub

    Private Sub btUsun_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseUp
        btUsun.Image = My.Resources.icon_usun
    End Sub

    Private Sub btDrukuj_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btWydruki.MouseDown
        btWydruki.Image = My.Resources.icon_drukuj2
    End Sub

    Private Sub btDrukuj_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btWydruki.MouseUp
        btWydruki.Image = My.Resources.icon_drukuj
    End Sub



    ''' <summary>
    ''' Builds a PrintDocument from the user's saved printer, orientation, paper and margins, and
    ''' lets the user confirm them in the optional print dialog and the page-setup dialog. It then
    ''' saves the final choices and opens the printout form for the selected record according to
    ''' typ.
    ''' </summary>
    Private Sub btWydruki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWydruki.Click

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Try

            ' Each Dispose sits in its own Try, so on the first print, when the fields are still
            ' Nothing, the failing call is skipped and the method continues.
            Try
                _PDoc.Dispose()
            Catch
            End Try

            Try
                previewDialog.Dispose()
            Catch
            End Try

            Try
                pageSetup.Dispose()
            Catch
            End Try


            _PDoc = New System.Drawing.Printing.PrintDocument
            ' An empty saved printer name leaves the document on the default printer.
            If mDanePodstawowe.mParametry.CzyJest("drukprzelew", idUzytkownik) <> "" Then
                _PDoc.PrinterSettings.PrinterName = mParametry.CzyJest("drukprzelew", idUzytkownik)
            End If
            ' Relies on implicit conversion of the stored setting to Boolean.
            _PDoc.DefaultPageSettings.Landscape = mParametry.CzyJest("drukprzelewlandscape", idUzytkownik)

            ' A stored paper kind of 0 skips the search. Otherwise the first of the printer's
            ' paper sizes with a matching Kind is used, and if none matches, the printer's default
            ' paper stays.
            If mParametry.CzyJest("drukprzelewPaperSize", idUzytkownik) <> 0 Then
                For Each rozmiar As PaperSize In _PDoc.PrinterSettings.PaperSizes
                    If rozmiar.Kind = mParametry.CzyJest("drukprzelewPaperSize", idUzytkownik) Then
                        _PDoc.DefaultPageSettings.PaperSize = rozmiar
                        Exit For
                    End If
                Next
            End If

            previewDialog = New PrintPreviewDialog
            pageSetup = New PageSetupDialog
            pageSetup.Document = _PDoc

            ' Margins are in hundredths of an inch. Each side falls back to 100, one inch, when
            ' its setting is empty or CInt cannot convert it.
            Dim marginesy As New Margins
            Dim margin As String

            margin = mDanePodstawowe.mParametry.CzyJest("lewymarginp", idUzytkownik)
            Try
                If margin <> "" Then marginesy.Left = CInt(margin) Else marginesy.Left = 100
            Catch
                marginesy.Left = 100
            End Try

            margin = mDanePodstawowe.mParametry.CzyJest("prawymarginp", idUzytkownik)
            Try
                If margin <> "" Then marginesy.Right = CInt(margin) Else marginesy.Right = 100
            Catch
                marginesy.Right = 100
            End Try

            margin = mDanePodstawowe.mParametry.CzyJest("goramarginp", idUzytkownik)
            Try
                If margin <> "" Then marginesy.Top = CInt(margin) Else marginesy.Top = 100
            Catch
                marginesy.Top = 100
            End Try

            margin = mDanePodstawowe.mParametry.CzyJest("dolmarginp", idUzytkownik)
            Try
                If margin <> "" Then marginesy.Bottom = CInt(margin) Else marginesy.Bottom = 100
            Catch
                marginesy.Bottom = 100
            End Try

            _PDoc.DefaultPageSettings.Margins = marginesy

            ' When printer choice is enabled, the print dialog comes first and AllowPrinter is
            ' then turned off, so the page-setup dialog offers no second printer choice. Cancel in
            ' either dialog ends the method before anything is saved.
            If mDanePodstawowe.WyborDrukarki Then
                Dim dialog As New PrintDialog
                dialog.Document = _PDoc
                dialog.AllowPrintToFile = False
                Dim result As DialogResult = dialog.ShowDialog()
                If (result = Windows.Forms.DialogResult.Cancel) Then Exit Sub
                pageSetup.AllowPrinter = False
            End If

            Dim result2 As DialogResult = pageSetup.ShowDialog()
            If (result2 = Windows.Forms.DialogResult.Cancel) Then Exit Sub


            ' Reads back the margins the page-setup dialog may have changed. Each one is divided
            ' by 3.94, rounded by CLng and multiplied by 10, so a margin of 100 gives 25.38, then
            ' 25, and 250 is stored.
            marginesy = _PDoc.DefaultPageSettings.Margins
            mParametry.Zapisz("lewymarginp", CLng(marginesy.Left / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("prawymarginp", CLng(marginesy.Right / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("goramarginp", CLng(marginesy.Top / 3.94) * 10, idUzytkownik)
            mParametry.Zapisz("dolmarginp", CLng(marginesy.Bottom / 3.94) * 10, idUzytkownik)
            ' Printer, orientation and paper kind are saved after the dialogs so the next print
            ' starts from them.
            mParametry.Zapisz("drukprzelew", _PDoc.PrinterSettings.PrinterName, idUzytkownik)
            mParametry.Zapisz("drukprzelewlandscape", _PDoc.DefaultPageSettings.Landscape, idUzytkownik)
            mParametry.Zapisz("drukprzelewPaperSize", _PDoc.DefaultPageSettings.PaperSize.Kind, idUzytkownik)

            ' Only typ 3 opens the ZUS printout here; there is no Case Else, so any other value
            ' prints nothing.
            Select Case typ
                Case 1
                    ' Each printout form receives the record id from column 0 and becomes an MDI
                    ' child of Glo. Podglad gets the margins and page settings chosen above before
                    ' the form is shown.
                    Dim dPrzelew As New wydrukWPrzelew(mBaza, Glo, Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
                    dPrzelew.MdiParent = Glo
                    dPrzelew.Podglad(marginesy, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                    dPrzelew.Show()
                Case 2
                    Dim dPrzelew As New wydrukWPrzelewUrzad(mBaza, Glo, Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
                    dPrzelew.MdiParent = Glo
                    dPrzelew.Podglad(marginesy, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                    dPrzelew.Show()
                Case 3
                    Dim dPrzelew As New wydrukWPrzelewZUS(mBaza, Glo, Val(Tabelka(Tabelka.CurrentRowIndex, 0)))
                    dPrzelew.MdiParent = Glo
                    dPrzelew.Podglad(marginesy, _PDoc.PrinterSettings.PrinterName, _PDoc.DefaultPageSettings.Landscape, _PDoc.DefaultPageSettings.PaperSize)
                    dPrzelew.Show()
            End Select

        Catch ex As Exception
            ' Any failure shows its message and clears the saved printer, so the next attempt
            ' starts on the default printer.
            MsgBox(ex.Message)
            mParametry.Zapisz("drukprzelew", "", idUzytkownik)
        End Try

    End Sub
End Class
