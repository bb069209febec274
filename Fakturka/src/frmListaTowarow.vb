''' <summary>
''' Shows the product list from the Towar table, joined with slownik for the VAT code, in a
''' read-only DataGrid. It lets the user add, edit, delete and search products and, when Uzyj is
''' set, pick one whose id is left in mId_ when the form closes. NoweDane loads rows into a DataSet
''' table named Customers, and StylTabeli builds the column style mapped to that name. Every add or
''' edit goes through the modal frmTowar dialog, after which the affected grid row is updated in
''' place rather than reloaded. Typing on the form builds a search string that filters the view by
''' code or name, and a timer clears that string after a pause. The stock column and the purchase
''' reports exist only when mDanePodstawowe.Zakupy is 1, and window bounds and column widths are
''' read from and saved to per-user parameters.
''' </summary>
Public Class frmListaTowarow

    Dim mBaza As cBaza
    ''' <summary>
    ''' Edit/add dialog kept between calls; it starts as Nothing, so the first IsDisposed test in
    ''' DodajC, EdytujC and the double-click handler throws and the Catch branch creates it.
    ''' </summary>
    Dim mTowar As frmTowar
    ''' <summary>
    ''' Current type-ahead text; KeyPress rebuilds it, the search box's KeyUp copies it from the
    ''' box, and the czas timer clears it.
    ''' </summary>
    Dim mSzukana As String
    ''' <summary>
    ''' True while the search box has focus, so form-level KeyPress leaves the typed characters to
    ''' the box instead of appending them a second time.
    ''' </summary>
    Dim Sz As Boolean
    ''' <summary>
    ''' Text from the last Szukaj call, handed to the sales, purchase and profit report forms as
    ''' their starting filter.
    ''' </summary>
    Dim mSzukana2 As String
    ''' <summary>
    ''' Replaced by a fresh DataSet on every NoweDane call; it holds one table named Customers.
    ''' </summary>
    Dim myDataSet As DataSet
    Private m_Id As Long
    Dim mUzyj As Boolean
    ''' <summary>
    ''' When True the form works as a picker: the Use button is shown, and Enter, F3 or a
    ''' double-click store the row id in mId_ and close the form instead of opening the editor.
    ''' </summary>
    Public Property Uzyj() As Boolean
        Get
            Return mUzyj
        End Get
        Set(ByVal Value As Boolean)
            mUzyj = Value
        End Set
    End Property
    ''' <summary>
    ''' Id of the product picked in Uzyj mode; it is written only by UzyjC and the double-click
    ''' handler, so closing without a choice leaves its previous value (0 for a new form).
    ''' </summary>
    Public Property mId_() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed on to every child form; its conect member is the connection for the list query, and
    ''' it also serves as MdiParent for the sales listing and the stock printout.
    ''' </summary>
    Dim Glo As Object

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        'To jest wymagane przez Windows Form Designer.
        InitializeComponent()
        ' InitializeComponent must run first because NoweDane binds Tabelka; the DataSet created
        ' here is replaced inside NoweDane.
        myDataSet = New DataSet("myDataSet")
        NoweDane()
        ' The column style is keyed by the table name Customers, which is the name NoweDane gives
        ' the filled table.
        StylTabeli()
        ' KeyPreview lets the form's KeyDown and KeyPress handlers see keys typed while the grid
        ' has focus, which drives the function keys and the type-ahead search.
        Me.KeyPreview = True
        ' Profit, purchase and stock menus are enabled only when Zakupy is exactly 1; any other
        ' value disables all four.
        If mDanePodstawowe.Zakupy = 1 Then
            mnuZyski.Enabled = True
            mnuZyski2.Enabled = True
            mnuZakupy.Enabled = True
            mnuStanIlosciowy.Enabled = True
        Else
            mnuZyski.Enabled = False
            mnuZyski2.Enabled = False
            mnuZakupy.Enabled = False
            mnuStanIlosciowy.Enabled = False
        End If
    End Sub

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub
    ''' <summary>
    ''' Opens frmTowar empty for a new product and, if it was saved, appends a row built from the
    ''' dialog's values to the Customers table instead of reloading the whole list.
    ''' </summary>
    Private Sub DodajC()
        Try
            If mTowar.IsDisposed = True Then
                mTowar = Nothing
                mTowar = New frmTowar(mBaza, Glo)
            End If
            mTowar = New frmTowar(mBaza, Glo)
            mTowar.ShowDialog(Me)
        Catch
            mTowar = New frmTowar(mBaza, Glo)
            mTowar.ShowDialog(Me)

        End Try
        If mTowar.Zapisane = True Then
            Dim row As DataRow
            row = myDataSet.Tables(0).NewRow
            row("kod") = mTowar.Indeks
            row("nazwa") = mTowar.Nazwa
            row("jm") = mTowar.Jm
            row("vat") = mTowar.NazwaVat
            ' Prices are stored as two-decimal text, e.g. 12.5 becomes 12.50, with the decimal
            ' separator of the current culture.
            row("cena") = Format(mTowar.Cena, "0.00")
            row("cenab") = Format(mTowar.Cenab, "0.00")
            Dim mt As New cTowar(mBaza)
            ' The stan column exists only when the query included it, that is when Zakupy = 1.
            If mDanePodstawowe.Zakupy = 1 Then
                row("stan") = mTowar.Stan
            End If
            ' The row's id comes from a cTowar object after CzyJest is called with the saved
            ' index; edit, delete and pick all read this hidden id column, and an id of 0 makes
            ' them do nothing.
            mt.CzyJest(mTowar.Indeks)
            row("id") = mt.Id
            myDataSet.Tables(0).Rows.Add(row)
        End If
    End Sub
    ''' <summary>
    ''' Builds a read-only style with a zero-width id column first, fixing the grid indices as 0 id,
    ''' 1 kod, 2 nazwa, 3 jm, 4 vat, 5 cena, 6 cenab and, only with Zakupy = 1, 7 stan. EdytujC, the
    ''' double-click handler and the Closed handler read and write cells by these indices.
    ''' </summary>
    Private Sub StylTabeli()
        Dim tableStyle As New DataGridTableStyle()
        tableStyle.MappingName = "Customers"
        If mDanePodstawowe.KolowanieTabeli = True Then
            tableStyle.AlternatingBackColor = Color.LightGray
        End If
        tableStyle.ReadOnly = True
        tableStyle.RowHeadersVisible = False
        Dim column0 As New DataGridLabelColumn()
        column0.MappingName = "id"
        column0.HeaderText = "id"
        ' Width 0 hides the id while keeping it at index 0, where Tabelka.Item(row, 0) reads it.
        column0.Width = 0
        tableStyle.GridColumnStyles.Add(column0)
        Dim column As New DataGridLabelColumn()
        column.MappingName = "kod"
        column.HeaderText = "Kod"
        column.Width = 100
        column.NullText = ""
        tableStyle.GridColumnStyles.Add(column)
        Dim column2 As New DataGridLabelColumn()
        column2.MappingName = "nazwa"
        column2.HeaderText = "Nazwa"
        column2.Width = 200
        column2.NullText = ""
        tableStyle.GridColumnStyles.Add(column2)
        Dim column3 As New DataGridLabelColumn()
        column3.MappingName = "jm"
        column3.HeaderText = "jm"
        column3.Width = 40
        column3.NullText = ""
        tableStyle.GridColumnStyles.Add(column3)
        Dim column4 As New DataGridLabelColumn()
        column4.MappingName = "vat"
        column4.HeaderText = "VAT"
        column4.Width = 35
        column4.NullText = ""
        tableStyle.GridColumnStyles.Add(column4)
        Dim column5 As New DataGridLabelColumn()
        column5.MappingName = "cena"
        column5.HeaderText = "Cena netto"
        column5.Alignment = HorizontalAlignment.Right
        column5.Width = 70
        column5.NullText = ""
        column5.Format = "0.00"
        tableStyle.GridColumnStyles.Add(column5)
        Dim column6 As New DataGridLabelColumn()
        column6.MappingName = "cenab"
        column6.HeaderText = "Cena brutto"
        column6.Alignment = HorizontalAlignment.Right
        column6.Width = 70
        column6.NullText = ""
        column6.Format = "0.00"
        tableStyle.GridColumnStyles.Add(column6)
        If mDanePodstawowe.Zakupy = 1 Then
            Dim column7 As New DataGridLabelColumn()
            column7.MappingName = "stan"
            column7.HeaderText = "Stan ilościowy"
            column7.Alignment = HorizontalAlignment.Right
            column7.Width = 70
            column7.NullText = ""
            tableStyle.GridColumnStyles.Add(column7)
        End If

        ' Clearing first means a refresh through Odswierz replaces the previous style instead of
        ' adding another.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(tableStyle)
        ' Saved widths lt1 to lt6 override the defaults of columns 1 to 6; a stored value of 0 or
        ' less keeps the default, and the id column's width is never restored.
        If mDanePodstawowe.mParametry.CzyJest("lt1", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(1).Width = mDanePodstawowe.mParametry.CzyJest("lt1", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("lt2", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(2).Width = mDanePodstawowe.mParametry.CzyJest("lt2", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("lt3", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(3).Width = mDanePodstawowe.mParametry.CzyJest("lt3", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("lt4", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(4).Width = mDanePodstawowe.mParametry.CzyJest("lt4", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("lt5", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(5).Width = mDanePodstawowe.mParametry.CzyJest("lt5", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("lt6", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(6).Width = mDanePodstawowe.mParametry.CzyJest("lt6", mDanePodstawowe.idUzytkownik)
        End If
        ' lt7 is applied only when column 7 exists, since index 7 is present in the style only
        ' with the stan column.
        If mDanePodstawowe.Zakupy = 1 Then
            If mDanePodstawowe.mParametry.CzyJest("lt7", mDanePodstawowe.idUzytkownik) > 0 Then
                Tabelka.TableStyles.Item(0).GridColumnStyles.Item(7).Width = mDanePodstawowe.mParametry.CzyJest("lt7", mDanePodstawowe.idUzytkownik)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads active products (status = 0) ordered by name, taking the VAT code and value from
    ''' slownik through a LEFT JOIN, so products without a matching VAT entry still appear. With
    ''' Zakupy = 1 the query adds stan, which iif turns into 0 for rows whose rodzaj is true. The
    ''' forward-only, read-only recordset is copied by OleDbDataAdapter.Fill into a table named
    ''' Customers, and the grid is bound to it.
    ''' </summary>
    Public Sub NoweDane()
        Dim objRS As New ADODB.Recordset
        Dim objRA As New OleDb.OleDbDataAdapter
        If mDanePodstawowe.cBrutto = True Then
            If mDanePodstawowe.Zakupy = 1 Then
                objRS.Open("Select towar.id,towar.indeks as kod,towar.nazwa,towar.jm, towar.cena,towar.typ,towar.cenab, slownik.kod as vat, slownik.wartosc as wartoscs,iif(towar.rodzaj,0, towar.stan) as stan from  Towar LEFT JOIN slownik ON Towar.vat = slownik.id where status=0 order by Towar.nazwa ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Else
                objRS.Open("Select towar.id,towar.indeks as kod,towar.nazwa,towar.jm, towar.cena,towar.typ,towar.cenab, slownik.kod as vat, slownik.wartosc as wartoscs from  Towar LEFT JOIN slownik ON Towar.vat = slownik.id where status=0 order by Towar.nazwa ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            End If

        Else
            If mDanePodstawowe.Zakupy = 1 Then
                objRS.Open("Select towar.id,towar.indeks as kod,towar.nazwa,towar.jm,towar.cena,towar.typ, towar.cenab, slownik.kod as vat, slownik.wartosc as wartoscs,iif(towar.rodzaj,0, towar.stan) as stan from  Towar LEFT JOIN slownik ON Towar.vat = slownik.id  where status=0 order by Towar.nazwa ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Else
                objRS.Open("Select towar.id,towar.indeks as kod,towar.nazwa,towar.jm,towar.cena,towar.typ, towar.cenab, slownik.kod as vat, slownik.wartosc as wartoscs from  Towar LEFT JOIN slownik ON Towar.vat = slownik.id  where status=0 order by Towar.nazwa ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            End If
        End If
        ' The previous DataSet is emptied and replaced, so a refresh drops the old rows together
        ' with any row filter Szukaj had set on the old table's view.
        Try
            myDataSet.Clear()
            myDataSet = New DataSet
        Catch

        End Try
        objRA.Fill(myDataSet, objRS, "Customers")
        Tabelka.Focus()
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub
    ''' <summary>
    ''' Filters the bound view to rows whose kod or nazwa contains the search box text anywhere; it
    ''' reads lbSzukaj.Text, so callers update the box before calling. An empty box gives the
    ''' pattern '%%', which matches every row whose kod or nazwa is not null.
    ''' </summary>
    Private Sub Szukaj()
        Dim zmienna As String
        zmienna = "nazwa"
        ' Keeps the current type-ahead text for the report forms opened from the menu.
        mSzukana2 = mSzukana
        myDataSet.Tables("Customers").DefaultView.RowFilter = "kod like '%" & EscapeLike(Me.lbSzukaj.Text) & "%' or " & zmienna & " like '%" & EscapeLike(Me.lbSzukaj.Text) & "%'"
        ' Binding to DefaultView makes the grid show only the filtered rows, and CurrentRowIndex
        ' then counts rows of this view, not of the table.
        Me.Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub
    ''' <summary>
    ''' Makes user text literal inside a DataColumn LIKE pattern: the wildcards * and % and both
    ''' brackets are wrapped in brackets, and a single quote is doubled so it cannot end the quoted
    ''' string. For example 50%'s becomes 50[%]''s.
    ''' </summary>
    Friend Shared Function EscapeLike(ByVal tekst As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each znak As Char In tekst
            Select Case znak
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(znak).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(znak)
            End Select
        Next
        Return sb.ToString()
    End Function
    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub
    ''' <summary>
    ''' Opens frmTowar for the selected product and, if it was saved, writes the new values into the
    ''' current row's grid cells by column index; it returns at once when there is no current row or
    ''' the hidden id is 0.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Try
            If mTowar.IsDisposed = True Then
                mTowar = Nothing
                mTowar = New frmTowar(mBaza, Glo)
            Else

                ' A dialog kept from an earlier call has its ID cleared, so the next test always
                ' loads the current row's id.
                mTowar.ID = 0
            End If
            If mTowar.ID = 0 Then
                mTowar.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If

            mTowar.ShowDialog(Me)
        Catch
            mTowar = New frmTowar(mBaza, Glo)
            If mTowar.ID = 0 Then
                mTowar.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If

            mTowar.ShowDialog(Me)
        End Try
        If mTowar.Zapisane = True Then
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mTowar.Nazwa
            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mTowar.Indeks
            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mTowar.Jm
            Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mTowar.NazwaVat
            Tabelka.Item(Tabelka.CurrentRowIndex, 5) = Format(mTowar.Cena, "0.00")
            Tabelka.Item(Tabelka.CurrentRowIndex, 6) = Format(mTowar.Cenab, "0.00")
            If mDanePodstawowe.Zakupy = 1 Then
                Tabelka.Item(Tabelka.CurrentRowIndex, 7) = mTowar.Stan
            End If
        End If

    End Sub
    ''' <summary>
    ''' Public refresh: reloads the rows and rebuilds the column style, including the saved widths.
    ''' </summary>
    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub
    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub
    ''' <summary>
    ''' Asks for confirmation showing kod and nazwa, deletes through cTowar.Usun, and removes the
    ''' row locally only when that call returns True.
    ''' </summary>
    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany towar " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 2) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim mObiek As New cTowar(mBaza)
            If mObiek.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) = True Then
                ' The row is taken from the binding's current DataRowView rather than by index
                ' into Tables(0), because after Szukaj the grid shows a filtered view whose
                ' positions differ from the table's.
                myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
                Tabelka.Focus()
            End If
        End If
    End Sub
    Private Sub btUzyj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUzyj.Click
        UzyjC()
    End Sub
    ''' <summary>
    ''' Picker exit: stores the selected id in mId_ and closes; no selection or an id of 0 leaves
    ''' mId_ unchanged and the form open.
    ''' </summary>
    Private Sub UzyjC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
        Me.Close()
    End Sub
    ''' <summary>
    ''' Restores the per-user size and position; each stored value counts only when it is greater
    ''' than 0, so a window saved at Left 0 or Top 0 keeps its designer position on that axis.
    ''' </summary>
    Private Sub frmListaTowatow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            If mDanePodstawowe.mParametry.CzyJest("heightLT", mDanePodstawowe.idUzytkownik) > 0 Then
                .Height = mDanePodstawowe.mParametry.CzyJest("heightLT", mDanePodstawowe.idUzytkownik)
            End If
            If mDanePodstawowe.mParametry.CzyJest("widthLT", mDanePodstawowe.idUzytkownik) > 0 Then
                .Width = mDanePodstawowe.mParametry.CzyJest("widthLT", mDanePodstawowe.idUzytkownik)
            End If
            If mDanePodstawowe.mParametry.CzyJest("leftLT", mDanePodstawowe.idUzytkownik) > 0 Then
                .Left = mDanePodstawowe.mParametry.CzyJest("leftLT", mDanePodstawowe.idUzytkownik)
            End If
            If mDanePodstawowe.mParametry.CzyJest("topLT", mDanePodstawowe.idUzytkownik) > 0 Then
                .Top = mDanePodstawowe.mParametry.CzyJest("topLT", mDanePodstawowe.idUzytkownik)
            End If
            ' Guards against a restored size too small to use: a width of 200 or less becomes 600
            ' and a height of 50 or less becomes 500, e.g. a stored width of 150 opens at 600.
            If Me.Width <= 200 Then
                .Width = 600
            End If
            If Me.Height <= 50 Then
                .Height = 500
            End If
        End With
        ' The Use button appears only in picker mode, so Uzyj has to be set before the form is
        ' shown.
        btUzyj.Visible = Uzyj
        ' The turnover chart needs any Zakupy value above 0, while the other purchase menus
        ' require exactly 1.
        If mDanePodstawowe.Zakupy > 0 Then
            Me.menuWykresObrotowTowaru.Enabled = True
        Else
            menuWykresObrotowTowaru.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Double-click picks the product in Uzyj mode; otherwise it opens the editor as EdytujC does
    ''' and copies the saved values back into the current row.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If Me.Uzyj = True Then
            mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Me.Close()
            Exit Sub
        End If

        Try
            If mTowar.IsDisposed = True Then
                mTowar = Nothing
                mTowar = New frmTowar(mBaza, Glo)
            End If
            mTowar.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mTowar.ShowDialog(Me)
        Catch
            mTowar = New frmTowar(mBaza, Glo)
            mTowar.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mTowar.ShowDialog(Me)
        End Try
        If mTowar.Zapisane = True Then
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mTowar.Nazwa
            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mTowar.Indeks
            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mTowar.Jm
            Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mTowar.NazwaVat
            Tabelka.Item(Tabelka.CurrentRowIndex, 5) = Format(mTowar.Cena, "0.00")
            Tabelka.Item(Tabelka.CurrentRowIndex, 6) = Format(mTowar.Cenab, "0.00")
            If mDanePodstawowe.Zakupy = 1 Then
                Tabelka.Item(Tabelka.CurrentRowIndex, 7) = mTowar.Stan
            End If
        End If

    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged

        ' Selecting the row on every cell change keeps the whole row highlighted as the current
        ' position moves.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btWydruki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWydruki.Click
        ' The offset positions the print menu relative to the top-left corner of the clicked
        ' button.
        Dim pp As New System.Drawing.Point(-20, 42)

        ContextMenu1.Show(CType(sender, System.Windows.Forms.Control), pp)
    End Sub

    Private Sub mnuCennik_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCennik.Click
        Dim Nowy As New frmWCennik(mBaza, Me, Glo)
        ' Report windows become MDI children of the main window held in mDanePodstawowe._MDI, not
        ' of this form.
        Nowy.MdiParent = mDanePodstawowe._MDI
        Nowy.Show()
    End Sub

    Private Sub mnuSprzedaz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSprzedaz.Click
        ' The last argument selects the report variant, 0 here and 1 from mnuZakupy; both start
        ' from the last search text.
        Dim mS As New frmWSprzedazTowarow(mBaza, Glo, mSzukana2, 0)
        mS.MdiParent = mDanePodstawowe._MDI

        mS.Show()
    End Sub
    ''' <summary>
    ''' Fires after a pause in typing; KeyPress restarts the timer on every key, so the type-ahead
    ''' text is cleared only once the user stops typing.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub

    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        ' There is nothing to move through before a table has been loaded.
        If myDataSet.Tables.Count < 1 Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Up
                If Me.Tabelka.CurrentRowIndex = 0 Then
                    Me.Tabelka.Select(0)
                End If

            Case Keys.Down
                If Me.Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then
                    Me.Tabelka.Select(myDataSet.Tables.Count - 1)
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Saves window bounds and column widths per user; a minimized or maximized form returns at
    ''' once, so neither bounds nor widths are stored and the last normal layout is kept.
    ''' </summary>
    Private Sub frmListaTowarow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLT", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLT", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftLT", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLT", .Top, mDanePodstawowe.idUzytkownik)
        End With
        mDanePodstawowe.mParametry.Zapisz("lt1", Me.Tabelka.TableStyles.Item(0).GridColumnStyles.Item(1).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lt2", Me.Tabelka.TableStyles.Item(0).GridColumnStyles.Item(2).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lt3", Me.Tabelka.TableStyles.Item(0).GridColumnStyles.Item(3).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lt4", Me.Tabelka.TableStyles.Item(0).GridColumnStyles.Item(4).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lt5", Me.Tabelka.TableStyles.Item(0).GridColumnStyles.Item(5).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lt6", Me.Tabelka.TableStyles.Item(0).GridColumnStyles.Item(6).Width, mDanePodstawowe.idUzytkownik)
        ' Column 7's width is saved only when the stan column exists.
        If mDanePodstawowe.Zakupy = 1 Then
            mDanePodstawowe.mParametry.Zapisz("lt7", Me.Tabelka.TableStyles.Item(0).GridColumnStyles.Item(7).Width, mDanePodstawowe.idUzytkownik)
        End If
    End Sub

    ''' <summary>
    ''' Opens the sales listing for the selected product with Glo as its MDI parent; F10 calls this
    ''' handler too.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZestawienie.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim mS As New frmListaTowarySprzedaz(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        mS.MdiParent = Glo
        mS.Show()
    End Sub

    ''' <summary>
    ''' Function keys: F2 add, F3 pick (picker mode only), F4 edit, F8 delete, F10 product sales,
    ''' F12 print menu; F3, F4 and F8 are ignored until a table is loaded.
    ''' </summary>
    Private Sub frmListaTowarow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F3
                If myDataSet.Tables.Count < 1 Then Exit Sub
                If Me.Uzyj = True Then
                    UzyjC()
                End If

            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()
            Case Keys.F10
                ' The handlers are called directly with the key event args, which neither of them
                ' reads.
                Button1_Click(btZestawienie, e)
            Case Keys.F12
                btWydruki_Click(btWydruki, e)
        End Select
    End Sub

    ''' <summary>
    ''' Type-ahead search: while the search box lacks focus, characters typed on the form build
    ''' mSzukana, which is mirrored into the box and applied through Szukaj. Backspace (8) drops the
    ''' last character, e.g. ab becomes a, and does nothing on an empty string; Enter (13) picks the
    ''' row in Uzyj mode and is never added to the text.
    ''' </summary>
    Private Sub frmListaTowarow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Disabling and re-enabling restarts the timer's countdown.
        czas.Enabled = False
        czas.Enabled = True
        If Sz = False Then
            If Asc(e.KeyChar) = 8 Then
                If Len(mSzukana) > 0 Then mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
                lbSzukaj.Text = mSzukana
                Szukaj()
            Else
                If Asc(e.KeyChar) = 13 Then
                    If Me.Uzyj = True Then
                        UzyjC()
                    End If
                Else

                    mSzukana = mSzukana & e.KeyChar
                    lbSzukaj.Text = mSzukana
                    Szukaj()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Profit report seeded with the last search text; the menu is enabled only with Zakupy = 1.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZyski.Click
        Dim mS As New frmWZyskiTowarow(mBaza, Glo, mSzukana2)
        mS.MdiParent = mDanePodstawowe._MDI
        mS.Show()
    End Sub

    Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Leave
        Sz = False
    End Sub

    ''' <summary>
    ''' Sz is set on entering the box so that form KeyPress stops appending, and cleared again on
    ''' leaving it.
    ''' </summary>
    Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Enter
        Sz = True
    End Sub

    ''' <summary>
    ''' Typing in the box itself keeps mSzukana in step with the box text and refilters on each key
    ''' release.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If Asc(CStr(e.KeyCode)) <> 13 Then
            mSzukana = lbSzukaj.Text
            Szukaj()
        End If
    End Sub

    Private Sub mnuZyski2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZyski2.Click
        Dim mS As New frmWZyskTowar2(mBaza, Glo, mSzukana2)
        mS.MdiParent = mDanePodstawowe._MDI
        mS.Show()
    End Sub

    ''' <summary>
    ''' Each toolbar button swaps to its pressed image on MouseDown and back on MouseUp; the handler
    ''' pairs below follow the same pattern.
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

    Private Sub btUzyj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUzyj.MouseDown
        btUzyj.Image = My.Resources.icon_uzyj2
    End Sub

    Private Sub btUzyj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUzyj.MouseUp
        btUzyj.Image = My.Resources.icon_uzyj
    End Sub

    Private Sub btWydruki_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btWydruki.MouseDown
        btWydruki.Image = My.Resources.icon_drukuj2
    End Sub

    Private Sub btWydruki_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btWydruki.MouseUp
        btWydruki.Image = My.Resources.icon_drukuj
    End Sub

    Private Sub btZestawienie_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btZestawienie.MouseDown
        btZestawienie.Image = My.Resources.icon_raport2
    End Sub

    Private Sub btZestawienie_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btZestawienie.MouseUp
        btZestawienie.Image = My.Resources.icon_raport
    End Sub

    Private Sub menuWykresObrotowTowaru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuWykresObrotowTowaru.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        ' Unlike the other actions, an id of 0 here is reported with a message instead of being
        ' ignored.
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            MsgBox("Nie wybrano pozycji")
            Exit Sub
        End If

        Dim mS As New frmWDObrotyTowarow(mBaza, Glo, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        mS.MdiParent = mDanePodstawowe._MDI
        mS.Show()
    End Sub

    Private Sub mnuZakupy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZakupy.Click
        ' Same form as mnuSprzedaz, opened with variant 1.
        Dim mS As New frmWSprzedazTowarow(mBaza, Glo, mSzukana2, 1)
        mS.MdiParent = mDanePodstawowe._MDI

        mS.Show()
    End Sub

    ''' <summary>
    ''' Prepares the stock printout: restores the user's printer, orientation, paper size and
    ''' margins, lets the user confirm them in the printer and page setup dialogs, saves the choices
    ''' and opens the preview form. Cancelling either dialog ends without saving anything.
    ''' </summary>
    Private Sub mnuStanIlosciowy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStanIlosciowy.Click
        Try
            Dim pt As System.Drawing.Printing.PrintDocument
            Dim prid As System.Windows.Forms.PrintPreviewDialog
            Dim pagedlg As System.Windows.Forms.PageSetupDialog
            Try
                pt.Dispose()
            Catch

            End Try
            Try
                prid.Dispose()
            Catch

            End Try
            Try
                pagedlg.Dispose()
            Catch

            End Try
            pt = New Printing.PrintDocument
            ' An empty stored printer name keeps the system default printer.
            If mDanePodstawowe.mParametry.CzyJest("drukstanil", mDanePodstawowe.idUzytkownik) <> "" Then
                pt.PrinterSettings.PrinterName = mDanePodstawowe.mParametry.CzyJest("drukstanil", mDanePodstawowe.idUzytkownik)
            End If
            pt.DefaultPageSettings.Landscape = mDanePodstawowe.mParametry.CzyJest("drukstanillandscape", mDanePodstawowe.idUzytkownik)
            ' A stored paper kind of 0 keeps the printer's default size; otherwise the first of
            ' the printer's sizes with that Kind is used, and when none matches the default also
            ' stays.
            If mDanePodstawowe.mParametry.CzyJest("drukstanilPaperSize", mDanePodstawowe.idUzytkownik) <> 0 Then
                For Each size As Drawing.Printing.PaperSize In pt.PrinterSettings.PaperSizes
                    If size.Kind = mDanePodstawowe.mParametry.CzyJest("drukstanilPaperSize", mDanePodstawowe.idUzytkownik) Then
                        pt.DefaultPageSettings.PaperSize = size
                        Exit For
                    End If
                Next
            End If

            prid = New System.Windows.Forms.PrintPreviewDialog
            pagedlg = New System.Windows.Forms.PageSetupDialog
            pagedlg.Document = pt
            Dim mar As New Printing.Margins
            Dim t As String
            ' Each margin falls back to 100 when the stored text is empty or cannot be converted
            ' to a number, the Catch handling the failed conversion.
            t = mDanePodstawowe.mParametry.CzyJest("lewymargin", mDanePodstawowe.idUzytkownik)
            Try
                If t <> "" Then
                    mar.Left = t
                Else
                    mar.Left = 100
                End If
            Catch
                mar.Left = 100
            End Try
            t = mDanePodstawowe.mParametry.CzyJest("prawymargin", mDanePodstawowe.idUzytkownik)
            Try
                If t <> "" Then
                    mar.Right = t
                Else
                    mar.Right = 100
                End If
            Catch
                mar.Right = 100
            End Try
            t = mDanePodstawowe.mParametry.CzyJest("goramargin", mDanePodstawowe.idUzytkownik)
            Try
                If t <> "" Then
                    mar.Top = t
                Else
                    mar.Top = 100
                End If
            Catch
                mar.Top = 100
            End Try
            t = mDanePodstawowe.mParametry.CzyJest("dolmargin", mDanePodstawowe.idUzytkownik)
            Try
                If t <> "" Then
                    mar.Bottom = t
                Else
                    mar.Bottom = 100
                End If
            Catch
                mar.Bottom = 100
            End Try
            pt.DefaultPageSettings.Margins = mar

            'end setup
            If mDanePodstawowe.WyborDrukarki = True Then
                ' Shown only when WyborDrukarki is on; once a printer is chosen here, the page
                ' setup dialog is shown without its Printer button.
                Dim pridg As New System.Windows.Forms.PrintDialog
                pridg.Document = pt
                pridg.AllowPrintToFile = False
                Dim result2 As DialogResult
                result2 = pridg.ShowDialog()
                If result2 = DialogResult.Cancel Then
                    Exit Sub
                Else
                    pagedlg.AllowPrinter = False

                End If
            End If
            Dim result3 As DialogResult
            ' With Document set, page setup edits pt's DefaultPageSettings directly, so margins,
            ' orientation and paper are read back from pt afterwards.
            result3 = pagedlg.ShowDialog()
            If result3 = DialogResult.Cancel Then
                Exit Sub
            End If
            mar = pt.DefaultPageSettings.Margins
            ' Each margin is divided by 3.94, rounded by CLng to a whole number and multiplied by
            ' 10 before saving: a margin of 100 gives CLng(25.38) = 25 and is saved as 250.
            mDanePodstawowe.mParametry.Zapisz("lewymargin", CLng(mar.Left / 3.94) * 10, mDanePodstawowe.idUzytkownik)

            mDanePodstawowe.mParametry.Zapisz("prawymargin", CLng(mar.Right / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("goramargin", CLng(mar.Top / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("dolmargin", CLng(mar.Bottom / 3.94) * 10, mDanePodstawowe.idUzytkownik)
            'zapisz urzadzenie i format strony
            mDanePodstawowe.mParametry.Zapisz("drukstanil", pt.PrinterSettings.PrinterName, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukstanillandscape", pt.DefaultPageSettings.Landscape, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("drukstanilPaperSize", CInt(pt.DefaultPageSettings.PaperSize.Kind), mDanePodstawowe.idUzytkownik)

            ' The preview form receives the final margins, printer name, orientation and paper
            ' size.
            Dim wstan As New wydrukWStanIlosciowy(mBaza, Glo)
            wstan.MdiParent = Glo
            wstan.Podglad(mar, pt.PrinterSettings.PrinterName, pt.DefaultPageSettings.Landscape, pt.DefaultPageSettings.PaperSize)
            wstan.Show()


        Catch ex As Exception
            ' On any failure the saved printer name is blanked, so the next attempt starts with
            ' the default printer.
            MsgBox(ex.Message)
            mDanePodstawowe.mParametry.Zapisz("drukstanil", "", mDanePodstawowe.idUzytkownik)
        End Try
    End Sub
End Class
