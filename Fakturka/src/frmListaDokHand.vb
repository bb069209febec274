' Shows commission entries from the dokhand table in a grid, either for one idhand value or for
' every value, and lets the user add, edit, delete or pick an entry. NoweDane runs an ADO query
' and copies the recordset into the "Customers" table of myDataSet. StylTabeli then maps the grid
' columns to that table and its column names by position, and the edit, delete and close handlers
' read cells by those positions. Add, edit and double-click open frmDokHand as a modal dialog:
' adding reloads the whole list, while editing updates the current row in place. Typed keys build
' a search string that filters on nazwa, and window bounds and column widths are loaded from and
' saved to per-user parameters. When Uzyj is set, double-click, F3 or Enter store the selected id
' in mId_ and close the form.
Imports ADODB

Public Class frmListaDokHand
    Private mBaza As cBaza
    ''' <summary>
    ''' Dialog reused across add and edit. It starts as Nothing, so the first IsDisposed check
    ''' throws, and the bare Catch blocks create and show a new dialog.
    ''' </summary>
    Private mDokHand As frmDokHand
    ''' <summary>
    ''' Search text built from key presses; the czas timer clears it after a pause in typing.
    ''' </summary>
    Private mSzukana As String
    ''' <summary>
    ''' True while lbSzukaj has focus, so the form-level KeyPress leaves the text to the box's own
    ''' KeyUp handler.
    ''' </summary>
    Private Sz As Boolean
    Private mSzukana2 As String
    ''' <summary>
    ''' Holds the "Customers" table bound to the grid; NoweDane replaces it on every reload.
    ''' </summary>
    Private myDataSet As DataSet
    ''' <summary>
    ''' Id chosen in picker mode, exposed through mId_ so the caller can read it after the form
    ''' closes.
    ''' </summary>
    Private m_Id As Long
    ''' <summary>
    ''' A value above zero limits the query to that idhand. It is also passed to every frmDokHand
    ''' this form creates.
    ''' </summary>
    Private mIDHand As Long
    Private mUzyj As Boolean
    ''' <summary>
    ''' Late-bound object whose conect member is passed to Recordset.Open as the connection.
    ''' </summary>
    Private Glo As Object
    Public Property Uzyj() As Boolean
        Get
            Return mUzyj
        End Get
        Set(ByVal Value As Boolean)
            mUzyj = Value
        End Set
    End Property
    Public Property mId_() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property
    ''' <summary>
    ''' Fields are set before NoweDane because the query uses mIDHand and Glo. StylTabeli runs after
    ''' the data exists. KeyPreview routes keys typed in the grid to the form's KeyDown and KeyPress
    ''' handlers.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object, ByVal IDHand As Long)
        'Tu jest kod wymagany przez Windows Form Designer.
        mBaza = baza
        mIDHand = IDHand
        Glo = gl
        InitializeComponent()
        'Pozostaw wszelki kod, ktory wywoluje konstruktor, w wywolaniu po InitializeComponent.
        myDataSet = New DataSet("myDataSet")
        NoweDane()
        StylTabeli()
        Me.KeyPreview = True
    End Sub
    Private Sub btDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub
    ''' <summary>
    ''' Opens a fresh frmDokHand with no ID set, for a new entry. If mDokHand is Nothing, IsDisposed
    ''' throws and the Catch creates and shows the dialog, so a dialog opens in either case.
    ''' </summary>
    Private Sub DodajC()
        Try
            If mDokHand.IsDisposed Then
                mDokHand = Nothing
                mDokHand = New frmDokHand(mBaza, Glo, mIDHand)
            End If
            mDokHand = New frmDokHand(mBaza, Glo, mIDHand)
            mDokHand.ShowDialog(Me)
        Catch
            mDokHand = New frmDokHand(mBaza, Glo, mIDHand)
            mDokHand.ShowDialog(Me)
        End Try

        ' The list is reloaded from the database after the dialog closes, so a saved entry appears
        ' through the query and is not added to the table a second time.
        NoweDane()
    End Sub
    ''' <summary>
    ''' Builds one table style for "Customers" with ten columns in a fixed order: id, iddok, nazwa,
    ''' nazwaK, wartosc, koszt, datasp, datazp2, prowizja, DataRoz2. Other handlers address cells
    ''' and widths by these indexes, so reordering here means changing EdytujC, UsunC, the
    ''' double-click handler and the close handler.
    ''' </summary>
    Private Sub StylTabeli()
        Dim TextBoxColumn, TextBoxColumn2, TextBoxColumn3, TextBoxColumn4, TextBoxColumn5, TextBoxColumn6, TextBoxColumn7, TextBoxColumn8, TextBoxColumn9, TextBoxColumn10 As DataGridLabelColumn
        Dim TableStyle As New DataGridTableStyle

        With TableStyle
            .MappingName = "Customers"
            ' Alternating row colour is a global setting, not a per-user one.
            If mDanePodstawowe.KolowanieTabeli Then

                .AlternatingBackColor = Color.LightGray
            End If

            .ReadOnly = True
            .RowHeadersVisible = False
        End With

        TextBoxColumn2 = New DataGridLabelColumn
        With TextBoxColumn2
            .MappingName = "id"
            .HeaderText = "id"
            ' Width 0 hides the id while keeping it at index 0, where every handler reads the key
            ' with Val(Tabelka.Item(row, 0)).
            .Width = 0
        End With
        TableStyle.GridColumnStyles.Add(TextBoxColumn2)

        TextBoxColumn = New DataGridLabelColumn
        With TextBoxColumn
            .MappingName = "iddok"
            .HeaderText = "iddok"
            .Width = 0
            .NullText = ""
        End With
        TableStyle.GridColumnStyles.Add(TextBoxColumn)

        TextBoxColumn3 = New DataGridLabelColumn
        With TextBoxColumn3
            .MappingName = "nazwa"
            .HeaderText = "Nazwa"
            ' A stored per-user width above zero wins; otherwise the default applies. For example,
            ' a stored 0 gives 100. The same pattern repeats for keys ldh3 to ldh9.
            If mDanePodstawowe.mParametry.CzyJest("ldh2", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("ldh2", mDanePodstawowe.idUzytkownik)
            Else
                .Width = 100
            End If
            .NullText = ""
        End With
        TableStyle.GridColumnStyles.Add(TextBoxColumn3)

        TextBoxColumn4 = New DataGridLabelColumn
        With TextBoxColumn4
            .MappingName = "nazwaK"
            .HeaderText = "Kontrahent"
            If mDanePodstawowe.mParametry.CzyJest("ldh3", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("ldh3", mDanePodstawowe.idUzytkownik)
            Else
                .Width = 150
            End If
            .NullText = ""
        End With
        TableStyle.GridColumnStyles.Add(TextBoxColumn4)

        TextBoxColumn5 = New DataGridLabelColumn
        With TextBoxColumn5
            .MappingName = "wartosc"
            .HeaderText = "Wartość"
            If mDanePodstawowe.mParametry.CzyJest("ldh4", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("ldh4", mDanePodstawowe.idUzytkownik)
            Else
                .Width = 100
            End If
            .NullText = ""
        End With
        TableStyle.GridColumnStyles.Add(TextBoxColumn5)

        TextBoxColumn6 = New DataGridLabelColumn
        With TextBoxColumn6
            .MappingName = "koszt"
            .HeaderText = "Koszt"
            If mDanePodstawowe.mParametry.CzyJest("ldh5", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("ldh5", mDanePodstawowe.idUzytkownik)
            Else
                .Width = 100
            End If
            .NullText = ""
        End With
        TableStyle.GridColumnStyles.Add(TextBoxColumn6)

        TextBoxColumn7 = New DataGridLabelColumn
        With TextBoxColumn7
            .MappingName = "datasp"
            .HeaderText = "Data sprz."
            If mDanePodstawowe.mParametry.CzyJest("ldh6", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("ldh6", mDanePodstawowe.idUzytkownik)
            Else
                .Width = 80
            End If
            .NullText = ""
        End With
        TableStyle.GridColumnStyles.Add(TextBoxColumn7)

        TextBoxColumn8 = New DataGridLabelColumn
        With TextBoxColumn8
            .MappingName = "datazp2"
            .HeaderText = "Data zapł."
            .Alignment = HorizontalAlignment.Right
            If mDanePodstawowe.mParametry.CzyJest("ldh7", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("ldh7", mDanePodstawowe.idUzytkownik)
            Else
                .Width = 80
            End If
            .NullText = ""
        End With
        TableStyle.GridColumnStyles.Add(TextBoxColumn8)

        TextBoxColumn10 = New DataGridLabelColumn
        With TextBoxColumn10
            .MappingName = "prowizja"
            .HeaderText = "Prowizja"
            .Alignment = HorizontalAlignment.Right
            If mDanePodstawowe.mParametry.CzyJest("ldh8", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("ldh8", mDanePodstawowe.idUzytkownik)
            Else
                .Width = 100
            End If
            .NullText = ""
            ' Shows the computed commission with two decimals, matching the "0.00" text that edits
            ' write into this column.
            .Format = "0.00"
        End With
        ' prowizja is added before DataRoz2 so it sits at index 8 and DataRoz2 at 9. This matches
        ' keys ldh8/ldh9 and the indexes used when saving widths and updating rows.
        TableStyle.GridColumnStyles.Add(TextBoxColumn10)

        TextBoxColumn9 = New DataGridLabelColumn
        With TextBoxColumn9
            .MappingName = "DataRoz2"
            .HeaderText = "Data Roz"
            .Alignment = HorizontalAlignment.Right
            If mDanePodstawowe.mParametry.CzyJest("ldh9", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("ldh9", mDanePodstawowe.idUzytkownik)
            Else
                .Width = 80
            End If
            .NullText = ""
        End With
        TableStyle.GridColumnStyles.Add(TextBoxColumn9)

        ' Clearing first leaves a single style, so TableStyles(0) in the close handler is this
        ' one, even after Odswierz calls StylTabeli again.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(TableStyle)
    End Sub
    Public Sub NoweDane()

        ' Recordset.Open below fills Tabela from the query; DataAdapter then copies it into
        ' myDataSet.
        Dim Tabela As New Recordset
        Dim DataAdapter As New System.Data.OleDb.OleDbDataAdapter
        ' With mIDHand = 5 the query adds "where dokhand.idhand=5"; with 0 or less there is no
        ' WHERE clause and every entry is listed.
        If mIDHand > 0 Then
            ' prowizja is (wartosc-koszt)*procent/100, so wartosc 1000, koszt 600 and procent 5
            ' give 20. The LEFT JOIN keeps entries with no matching dok row, and their null
            ' nazwa/nazwaK show as empty through NullText. IIf replaces missing dates with an
            ' empty string. The newest datasp comes first. A forward-only, read-only cursor is
            ' enough because the rows are read once into the DataSet.
            Tabela.Open("Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa,dok.nazwaK, IIf([dokhand.datazp],dokhand.datazp,'') AS datazp2, IIf([dokhand.dataroz],[dokhand.dataroz],'') AS dataroz2 from  dokhand LEFT JOIN dok ON dokhand.iddok = dok.id where dokhand.idhand=" & mIDHand & "  order by  dokhand.datasp desc", Glo.conect, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly, -1)
        Else
            Tabela.Open("Select dokHand.* , (dokhand.wartosc-dokhand.koszt)*dokhand.procent/100 as prowizja , dok.nazwa,dok.nazwaK, IIf([dokhand.datazp],dokhand.datazp,'') AS datazp2, IIf([dokhand.dataroz],[dokhand.dataroz],'') AS dataroz2 from  dokhand LEFT JOIN dok ON dokhand.iddok = dok.id  order by dokhand.datasp desc", Glo.conect, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly, -1)
        End If

        Try
            ' A new DataSet replaces the old one, so the fill does not add to earlier rows, and a
            ' RowFilter set by Szukaj on the old table's view no longer applies.
            myDataSet.Clear()
            myDataSet = New DataSet
        Catch

        End Try

        ' The Recordset overload of Fill copies the rows into a table named "Customers", the name
        ' StylTabeli's MappingName must match.
        DataAdapter.Fill(myDataSet, Tabela, "Customers")
        Tabelka.Focus()
        ' Rebinding to the DataSet with member "Customers" replaces the filtered DataView that
        ' Szukaj may have set as DataSource.
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub
    ''' <summary>
    ''' Filters the loaded rows on the client without re-querying. It reads lbSzukaj.Text, so
    ''' callers set the label from mSzukana, or mSzukana from the box, before calling.
    ''' </summary>
    Private Sub Szukaj()
        Dim SzukIn As String
        SzukIn = "nazwa"
        mSzukana2 = mSzukana
        ' Apostrophes are doubled so typed text cannot end the quoted literal. For example, typing
        ' ab gives the filter nazwa like '%ab%'. Only the nazwa column is searched. LIKE wildcards
        ' and brackets match literally.
        myDataSet.Tables("Customers").DefaultView.RowFilter = SzukIn & " like '%" & frmListaTowarow.EscapeLike(lbSzukaj.Text) & "%'"

        ' Binding the grid to the table's DefaultView makes it show only the rows that pass the
        ' filter.
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub
    Private Sub btEdycja_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub
    ''' <summary>
    ''' Does nothing when there is no current row, or when the id cell gives 0 through Val (empty or
    ''' non-numeric text). An existing dialog has its ID reset to 0 and then set from the row before
    ''' it opens.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Try
            If mDokHand.IsDisposed Then
                mDokHand = Nothing
                mDokHand = New frmDokHand(mBaza, Glo, mIDHand)
            Else
                mDokHand.ID = 0
            End If
            If mDokHand.ID = 0 Then mDokHand.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

            mDokHand.ShowDialog(Me)

        Catch
            mDokHand = New frmDokHand(mBaza, Glo, mIDHand)
            If mDokHand.ID = 0 Then mDokHand.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mDokHand.ShowDialog(Me)
        End Try

        ' After a save, the current row is updated from the dialog's properties instead of
        ' re-querying, so the grid position and any filter are kept.
        If mDokHand.Zapisane Then

            ' Indexes follow StylTabeli's order: 1 iddok, 2 nazwa, 4 wartosc, 5 koszt, 6 datasp, 7
            ' datazp2, 8 prowizja, 9 DataRoz2. Column 3 (nazwaK) keeps its old value.
            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mDokHand.IdDok
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mDokHand.Nazwa
            Tabelka.Item(Tabelka.CurrentRowIndex, 4) = Format(mDokHand.Wartosc, "0.00")
            Tabelka.Item(Tabelka.CurrentRowIndex, 5) = Format(mDokHand.Koszt, "0.00")
            Tabelka.Item(Tabelka.CurrentRowIndex, 6) = mDokHand.DataSP
            Tabelka.Item(Tabelka.CurrentRowIndex, 7) = mDokHand.DataZP
            ' Same formula as the query, with mDokHand.Prowizja as the percent. For example, 5 ×
            ' (1000 − 600) / 100 gives "20.00".
            Tabelka.Item(Tabelka.CurrentRowIndex, 8) = Format(mDokHand.Prowizja * (mDokHand.Wartosc - mDokHand.Koszt) / 100, "0.00")
            Tabelka.Item(Tabelka.CurrentRowIndex, 9) = mDokHand.DataRoz
        End If
    End Sub

    ''' <summary>
    ''' Public reload that also re-applies the table style, so widths saved meanwhile take effect.
    ''' </summary>
    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub
    Private Sub btUsun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub
    ''' <summary>
    ''' The confirmation shows iddok and nazwa from columns 1 and 2. The database delete runs first,
    ''' and only if cDokHand.Usun returns True is the bound row removed from the local table, so the
    ''' grid updates without a reload.
    ''' </summary>
    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrana prowizję " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 2) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim Kont As New cDokHand(mBaza)
            If Kont.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then
                ' The row to remove comes from the grid's current binding item (a DataRowView),
                ' not from CurrentRowIndex.
                myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
                Tabelka.Focus()
            End If
        End If

    End Sub
    Private Sub btUzyj_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        UzyjC()
    End Sub
    ''' <summary>
    ''' Picker mode: stores the selected id for the caller and closes the form. A row whose id gives
    ''' 0 through Val is ignored.
    ''' </summary>
    Private Sub UzyjC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
        Me.Close()
    End Sub
    ''' <summary>
    ''' Restores the bounds the close handler saved. Each value is applied only when above zero, so
    ''' a saved Left of 0 keeps the default position.
    ''' </summary>
    Private Sub frmListaTowatow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            If mDanePodstawowe.mParametry.CzyJest("heightLdh", mDanePodstawowe.idUzytkownik) > 0 Then
                .Height = mDanePodstawowe.mParametry.CzyJest("heightLdh", mDanePodstawowe.idUzytkownik)
            End If

            If mDanePodstawowe.mParametry.CzyJest("widthLdh", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("widthLdh", mDanePodstawowe.idUzytkownik)
            End If
            If mDanePodstawowe.mParametry.CzyJest("leftLdh", mDanePodstawowe.idUzytkownik) > 0 Then
                .Left = mDanePodstawowe.mParametry.CzyJest("leftLdh", mDanePodstawowe.idUzytkownik)
            End If
            If mDanePodstawowe.mParametry.CzyJest("topLdh", mDanePodstawowe.idUzytkownik) > 0 Then
                .Top = mDanePodstawowe.mParametry.CzyJest("topLdh", mDanePodstawowe.idUzytkownik)
            End If
            ' Keeps the form from opening too small. For example, a saved width of 150 becomes
            ' 600, and a height of 40 becomes 500.
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With


    End Sub
    ''' <summary>
    ''' In picker mode a double-click returns the row's id. Otherwise it opens the edit dialog for
    ''' that row, assigning ID directly without EdytujC's reset to 0.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        If Uzyj Then
            mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Me.Close()
        Else
            Try
                If mDokHand.IsDisposed Then
                    mDokHand = Nothing
                    mDokHand = New frmDokHand(mBaza, Glo, mIDHand)
                End If
                mDokHand.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                mDokHand.ShowDialog(Me)
            Catch
                mDokHand = New frmDokHand(mBaza, Glo, mIDHand)
                mDokHand.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                mDokHand.ShowDialog(Me)
            End Try

            ' Updates the same cells as EdytujC except column 1 (iddok), which is left as it was.
            If mDokHand.Zapisane Then
                Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mDokHand.Nazwa
                Tabelka.Item(Tabelka.CurrentRowIndex, 4) = Format(mDokHand.Wartosc, "0.00")
                Tabelka.Item(Tabelka.CurrentRowIndex, 5) = Format(mDokHand.Koszt, "0.00")
                Tabelka.Item(Tabelka.CurrentRowIndex, 6) = mDokHand.DataSP
                Tabelka.Item(Tabelka.CurrentRowIndex, 7) = mDokHand.DataZP
                Tabelka.Item(Tabelka.CurrentRowIndex, 8) = Format(mDokHand.Prowizja * (mDokHand.Wartosc - mDokHand.Koszt) / 100, "0.00")
                Tabelka.Item(Tabelka.CurrentRowIndex, 9) = mDokHand.DataRoz
            End If
        End If


    End Sub
    ''' <summary>
    ''' Selecting the whole current row keeps the highlight on the row the handlers act on.
    ''' </summary>
    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub
    ''' <summary>
    ''' KeyPress restarts this timer on every key, so it fires only after a pause in typing. It then
    ''' clears the search text and the label and stops itself; the filter on the view stays until
    ''' the next search or reload.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub
    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If Not myDataSet.Tables.Count >= 1 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Up
                ' Pressing Up on the first row reselects row 0 so its highlight stays visible.
                If Tabelka.CurrentRowIndex = 0 Then
                    Tabelka.Select(0)
                End If
            Case Keys.Down
                If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then
                    Tabelka.Select(myDataSet.Tables.Count - 1)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Bounds are saved only in the Normal state, so a maximized or minimized size is not restored
    ''' later as the normal size. Column widths are then saved by grid position 2 to 9 under keys
    ''' ldh2 to ldh9, the same keys StylTabeli reads.
    ''' </summary>
    Private Sub frmListaDokHand_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLdh", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLdh", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftLdh", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLdh", .Top, mDanePodstawowe.idUzytkownik)
        End With
        mDanePodstawowe.mParametry.Zapisz("ldh2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldh3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldh4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldh5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldh6", Tabelka.TableStyles(0).GridColumnStyles(6).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldh7", Tabelka.TableStyles(0).GridColumnStyles(7).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldh8", Tabelka.TableStyles(0).GridColumnStyles(8).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ldh9", Tabelka.TableStyles(0).GridColumnStyles(9).Width, mDanePodstawowe.idUzytkownik)
    End Sub
    ''' <summary>
    ''' F2 adds an entry. F3 picks, in picker mode only. F4 edits and F8 deletes, and these last
    ''' three need a loaded table.
    ''' </summary>
    Private Sub frmListaDokHand_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F3
                If Not myDataSet.Tables.Count >= 1 Then Exit Sub
                If Uzyj Then UzyjC()
            Case Keys.F4
                If Not myDataSet.Tables.Count >= 1 Then Exit Sub
                EdytujC()
            Case Keys.F8
                If Not myDataSet.Tables.Count >= 1 Then Exit Sub
                UsunC()
        End Select

    End Sub
    ''' <summary>
    ''' KeyPreview sends keys typed in the grid here. Backspace (8) drops the last character, so
    ''' "abc" becomes "ab". Enter (13) picks in picker mode. Any other character is appended, and
    ''' the filter runs again after Backspace or a character.
    ''' </summary>
    Private Sub frmListaDokHand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        czas.Enabled = False
        czas.Enabled = True
        If Sz Then Exit Sub
        If Asc(e.KeyChar) = 8 Then
            If Len(mSzukana) > 0 Then mSzukana = Mid$(mSzukana, 1, Len(mSzukana) - 1)
            lbSzukaj.Text = mSzukana
            Szukaj()
        ElseIf Asc(e.KeyChar) = 13 Then


            If Uzyj Then UzyjC()
        Else
            mSzukana = mSzukana & e.KeyChar
            lbSzukaj.Text = mSzukana
            Szukaj()


        End If

    End Sub
    Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Leave
        Sz = False
    End Sub
    Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Enter
        Sz = True
    End Sub
    ''' <summary>
    ''' Copies the box's own text into mSzukana and refilters, so typing or editing directly in the
    ''' search box drives the same filter.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        Select Case Asc(e.KeyCode)
            Case 13
            Case Else
                mSzukana = lbSzukaj.Text
                Szukaj()
        End Select
    End Sub
    ''' <summary>
    ''' Each button shows its pressed image on MouseDown and its normal image again on MouseUp.
    ''' </summary>
    Private Sub btDodaj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseDown
        btDodaj.Image = My.Resources.icon_dodaj2
    End Sub
    Private Sub btDodaj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDodaj.MouseUp
        btDodaj.Image = My.Resources.icon_dodaj
    End Sub
    Private Sub btEdycja_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseDown
        btEdycja.Image = My.Resources.icon_edytuj2
    End Sub
    Private Sub btEdycja_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btEdycja.MouseUp
        btEdycja.Image = My.Resources.icon_edytuj
    End Sub
    Private Sub btUsun_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseDown
        btUsun.Image = My.Resources.icon_usun2
    End Sub
    Private Sub btUsun_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUsun.MouseUp
        btUsun.Image = My.Resources.icon_usun
    End Sub
End Class
