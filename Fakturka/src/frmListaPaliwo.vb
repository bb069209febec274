''' <summary>
''' Shows fuel-cost records joined with each car's registration number in a read-only grid, newest
''' purchase date first, and lets the user add, edit, delete, print and filter them. NoweDane loads
''' the rows into a fresh DataSet table named "Customers", and StylTabeli maps its seven columns by
''' fixed index. The add, edit and double-click paths open one reused frmPaliwo dialog and then
''' patch the grid in place instead of reloading. Typed characters build a search string that
''' filters the view by document number or description, and a timer clears it. Form geometry and
''' column widths are saved per user on close and restored on load.
''' </summary>
Public Class frmListaPaliwo
    Dim mBaza As cBaza
    ''' <summary>
    ''' Late-bound object; its conect member supplies the connection used for the query.
    ''' </summary>
    Dim Glo
    Dim myDataSet As System.Data.DataSet
    ''' <summary>
    ''' Search text built from keystrokes; cleared by the czas timer.
    ''' </summary>
    Dim mSzukana As String   'wyszukiwanie
    Dim mSzukana2 As String
    Dim Id As Long
    ''' <summary>
    ''' Single dialog reused for add and edit; stays Nothing until first used.
    ''' </summary>
    Dim mPaliwo As frmPaliwo

    ''' <summary>
    ''' Id picked by double-click when the form works as a picker; read back through mId_.
    ''' </summary>
    Dim m_Id As Long
    ''' <summary>
    ''' When True, a double-click returns the row id and closes the form instead of opening the
    ''' editor.
    ''' </summary>
    Dim mUzyj As Boolean
    ''' <summary>
    ''' True while lbSzukaj has focus, so form-level KeyPress leaves typing to that box.
    ''' </summary>
    Dim Sz As Boolean

    Public Property Uzyj() As Boolean
        Get
            Return mUzyj
        End Get
        Set(ByVal value As Boolean)
            mUzyj = value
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

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        myDataSet = New System.Data.DataSet("myDataSet")
        InitializeComponent()
        NoweDane()
        StylTabeli()
        ' Lets the form see keys before the grid does, so the function-key shortcuts and
        ' type-to-search work while the grid has focus.
        Me.KeyPreview = True
    End Sub

    Public Sub NoweDane()
        Dim objRecordset As New ADODB.Recordset
        Dim objAdapter As New System.Data.OleDb.OleDbDataAdapter
        ' Rows are ordered by datazak descending; LEFT JOIN keeps fuel rows whose car no longer
        ' matches, with sam left null.
        objRecordset.Open("select paliwo.*, samochod.nrrej as sam from paliwo  LEFT join samochod on samochod.id=paliwo.idsam order by datazak desc", Glo.conect)
        Try
            ' A new DataSet each call replaces the old data completely, so Odswierz cannot
            ' duplicate rows.
            myDataSet = New System.Data.DataSet()
        Catch
        End Try
        ' Copies the ADO recordset into a DataTable named "Customers", the name StylTabeli and
        ' Szukaj depend on.
        objAdapter.Fill(myDataSet, objRecordset, "Customers")
        Tabelka.Focus()
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Try
            ' Column 0 holds the record id; any error, such as an empty grid, is silently ignored.
            Dim mPaliwo As New frmWPaliwa(mBaza, Glo, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            mPaliwo.MdiParent = mDanePodstawowe._MDI
            mPaliwo.Show()
        Catch : End Try
    End Sub
    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub
    ''' <summary>
    ''' Opens the dialog for a new record and, if it was saved, appends a matching row locally
    ''' without re-querying the database.
    ''' </summary>
    Private Sub DodajC()
        Try
            ' On first use mPaliwo is Nothing, so this access throws and the Catch branch creates
            ' and shows the dialog.
            If mPaliwo.IsDisposed = True Then
                mPaliwo = Nothing
                mPaliwo = New frmPaliwo(mBaza, Glo)
            End If
            mPaliwo = New frmPaliwo(mBaza, Glo)
            mPaliwo.ShowDialog(Me)
        Catch
            mPaliwo = New frmPaliwo(mBaza, Glo)
            mPaliwo.ShowDialog(Me)
        End Try
        If mPaliwo.Zapisane = True Then
            Dim mDataRow As System.Data.DataRow = myDataSet.Tables(0).NewRow()
            mDataRow.Item("idsam") = mPaliwo.idSam
            mDataRow.Item("sam") = mPaliwo.Sam
            mDataRow.Item("nrfak") = mPaliwo.NrFakt
            mDataRow.Item("opis") = mPaliwo.Opis
            mDataRow.Item("cena") = mPaliwo.cena
            mDataRow.Item("datazak") = mPaliwo.DataZak
            Dim mpal As New cPaliwo(mBaza)
            ' The new record's id is looked up by its document number, since the dialog does not
            ' return it directly.
            mpal.CzyJest(mPaliwo.NrFakt)
            mDataRow.Item("id") = mpal.Id
            myDataSet.Tables(0).Rows.Add(mDataRow)
        End If
    End Sub

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub
    ''' <summary>
    ''' Deletes the selected record from the database and, only if that succeeds, from the local
    ''' table.
    ''' </summary>
    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        ' Rows with id 0 are treated as having no record to delete.
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' The confirmation text shows grid columns 1 and 3 of the current row.
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć koszt " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 3) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            Dim mPa As New cPaliwo(mBaza)
            If mPa.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then
                ' The row is taken from the binding's current DataRowView, so the right row is
                ' removed even while a search filter hides others.
                myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
                Tabelka.Focus()
            End If
        End If
    End Sub

    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub
    ''' <summary>
    ''' Opens the selected record in the dialog and, if it was saved, writes the new values into the
    ''' grid cells by column index.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Try
            If mPaliwo.IsDisposed = True Then
                mPaliwo = Nothing
                mPaliwo = New frmPaliwo(mBaza, Glo)
            Else
                ' Resetting ID on a still-open dialog forces the next line to load the currently
                ' selected row.
                mPaliwo.ID = 0
            End If

            If mPaliwo.ID = 0 Then mPaliwo.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mPaliwo.ShowDialog(Me)
        Catch
            mPaliwo = New frmPaliwo(mBaza, Glo)
            If mPaliwo.ID = 0 Then mPaliwo.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mPaliwo.ShowDialog(Me)
        End Try
        If mPaliwo.Zapisane = True Then
            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mPaliwo.idSam
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mPaliwo.Sam
            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mPaliwo.NrFakt

            Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mPaliwo.Opis
            ' Cost is written back as text with two decimals to match the grid's display format.
            Tabelka.Item(Tabelka.CurrentRowIndex, 5) = Format(mPaliwo.cena, "0.00")
            Tabelka.Item(Tabelka.CurrentRowIndex, 6) = mPaliwo.DataZak
        End If
    End Sub

    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If myDataSet.Tables.Count < 1 Then Exit Sub
        If e.KeyCode = Keys.Up Then If Tabelka.CurrentRowIndex = 0 Then Tabelka.Select(0)
        If e.KeyCode = Keys.Down Then If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then Tabelka.Select(myDataSet.Tables.Count - 1)
    End Sub

    ''' <summary>
    ''' Builds a DataView RowFilter that keeps rows whose document number or description starts with
    ''' the search text.
    ''' </summary>
    Private Sub Szukaj()
        Dim nazwaKol As String = ("nazwa")
        mSzukana2 = mSzukana
        Dim Dv As System.Data.DataView = myDataSet.Tables("Customers").DefaultView
        Dim mTekst As String = ""
        ' LIKE special characters are escaped: a quote is doubled and [ ] * % are wrapped in
        ' brackets, so "a'b%" becomes "a''b[%]" and the filter reads nrfak like 'a''b[%]%' or opis
        ' like 'a''b[%]%'.
        For Each zn As Char In lbSzukaj.Text
            Select Case zn
                Case "'"c : mTekst &= "''"
                Case "["c, "]"c, "*"c, "%"c : mTekst &= "[" & zn & "]"
                Case Else : mTekst &= zn
            End Select
        Next
        Dv.RowFilter = ("nrfak like '" & mTekst & "%' or opis like '" & mTekst & "%'")
        ' Rebinding to the default view makes the grid show only rows passing the filter.
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub

    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' Picker mode: the id is stored for the caller, which reads mId_ after the form closes.
        If mUzyj Then
            mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Me.Close()
        Else
            Try
                If mPaliwo.IsDisposed = True Then
                    mPaliwo = Nothing
                    mPaliwo = New frmPaliwo(mBaza, Glo)
                End If
                ' Unlike EdytujC, the ID is set unconditionally, so the clicked row is always the
                ' one loaded.
                mPaliwo.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                mPaliwo.ShowDialog(Me)
            Catch
                mPaliwo = New frmPaliwo(mBaza, Glo)
                mPaliwo.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                mPaliwo.ShowDialog(Me)
            End Try
            If mPaliwo.Zapisane = True Then
                Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mPaliwo.idSam
                Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mPaliwo.Sam
                Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mPaliwo.NrFakt
                Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mPaliwo.Opis
                Tabelka.Item(Tabelka.CurrentRowIndex, 5) = Format(mPaliwo.cena, "0.00")
                Tabelka.Item(Tabelka.CurrentRowIndex, 6) = mPaliwo.DataZak
            End If
        End If
    End Sub

    Private Sub frmListaPaliwo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Saved geometry is read per user; stored values are used as returned.
            .Height = mDanePodstawowe.mParametry.CzyJest("heightPA", mDanePodstawowe.idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthPA", mDanePodstawowe.idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftPA", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topPA", mDanePodstawowe.idUzytkownik)
            ' Too-small saved sizes, such as zero when nothing was stored yet, fall back to 600 by
            ' 500.
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With
    End Sub

    Private Sub frmListaPaliwo_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Geometry is saved only in the normal window state, so maximized or minimized sizes never
        ' overwrite the saved ones.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightPA", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthPA", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftPA", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topPA", .Top, mDanePodstawowe.idUzytkownik)
        End With
        ' Only widths of the visible columns 2 to 6 are stored; columns 0 and 1 stay hidden at
        ' width 0.
        mDanePodstawowe.mParametry.Zapisz("lpa2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lpa3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lpa4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lpa5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lpa6", Tabelka.TableStyles(0).GridColumnStyles(6).Width, mDanePodstawowe.idUzytkownik)
    End Sub

    ''' <summary>
    ''' Builds the grid's column layout; column order defines the indexes 0 to 6 that the edit and
    ''' delete code use.
    ''' </summary>
    Private Sub StylTabeli()
        ' Any failure while styling, such as a missing stored width, is skipped and the remaining
        ' steps still run.
        On Error Resume Next
        Dim ts As New DataGridTableStyle
        ' Must match the table name used in NoweDane, or the grid ignores this style.
        ts.MappingName = "Customers"
        If mDanePodstawowe.KolowanieTabeli = True Then
            ts.AlternatingBackColor = Color.LightGray
        End If
        ts.ReadOnly = True
        ts.RowHeadersVisible = False

        Dim Kolum_rec As New DataGridLabelColumn
        Kolum_rec.MappingName = "id"
        Kolum_rec.HeaderText = "id"
        ' Width 0 keeps the id in the grid for lookups while hiding it from view.
        Kolum_rec.Width = 0
        ts.GridColumnStyles.Add(Kolum_rec)

        Dim Kolum_idsam As New DataGridLabelColumn
        Kolum_idsam.MappingName = "idsam"
        Kolum_idsam.HeaderText = "idsam"
        Kolum_idsam.NullText = ""
        Kolum_idsam.Width = 0
        ts.GridColumnStyles.Add(Kolum_idsam)

        Dim Kolum_sam As New DataGridLabelColumn
        Kolum_sam.MappingName = "sam"
        Kolum_sam.HeaderText = "Samochód"
        Kolum_sam.Width = 100
        Kolum_sam.NullText = ""
        ts.GridColumnStyles.Add(Kolum_sam)

        Dim Kolum_fra As New DataGridLabelColumn
        Kolum_fra.MappingName = "nrfak"
        Kolum_fra.HeaderText = "Nr dok."
        Kolum_fra.Width = 100
        Kolum_fra.NullText = ""
        ts.GridColumnStyles.Add(Kolum_fra)

        Dim Kolum_opi As New DataGridLabelColumn
        Kolum_opi.MappingName = "opis"
        Kolum_opi.HeaderText = "Opis"
        Kolum_opi.Width = 100
        Kolum_opi.NullText = ""
        ts.GridColumnStyles.Add(Kolum_opi)


        Dim Kolum_cen As New DataGridLabelColumn
        Kolum_cen.MappingName = "cena"
        Kolum_cen.HeaderText = "Koszt"
        Kolum_cen.Width = 100
        Kolum_cen.NullText = ""
        Kolum_cen.Alignment = HorizontalAlignment.Right
        ' Shows cost with thousands grouping and two decimals, right-aligned.
        Kolum_cen.Format = "##,#0.00"
        ts.GridColumnStyles.Add(Kolum_cen)

        Dim Kolum_dat As New DataGridLabelColumn
        Kolum_dat.MappingName = "datazak"
        Kolum_dat.HeaderText = "Data"
        Kolum_dat.Width = 100
        Kolum_dat.NullText = ""
        ts.GridColumnStyles.Add(Kolum_dat)

        ' Clearing first stops repeated Odswierz calls from piling up styles; the widths below
        ' then assume exactly one style at index 0.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(ts)

        ' A stored width is applied only when greater than 0, so a missing setting keeps the
        ' default of 100.
        If mDanePodstawowe.mParametry.CzyJest("lpa2", mDanePodstawowe.idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(2).Width = mDanePodstawowe.mParametry.CzyJest("lpa2", mDanePodstawowe.idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lpa3", mDanePodstawowe.idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(3).Width = mDanePodstawowe.mParametry.CzyJest("lpa3", mDanePodstawowe.idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lpa4", mDanePodstawowe.idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(4).Width = mDanePodstawowe.mParametry.CzyJest("lpa4", mDanePodstawowe.idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lpa5", mDanePodstawowe.idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(5).Width = mDanePodstawowe.mParametry.CzyJest("lpa5", mDanePodstawowe.idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lpa6", mDanePodstawowe.idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(6).Width = mDanePodstawowe.mParametry.CzyJest("lpa6", mDanePodstawowe.idUzytkownik)
    End Sub

    ''' <summary>
    ''' Fires after a pause in typing and resets the search string, so the next keystroke starts a
    ''' new search.
    ''' </summary>
    Private Sub czas_Tick(sender As Object, e As EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub


    Private Sub frmListaPaliwo_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2 : DodajC()
            ' F4 edits and F8 deletes only once a table has been loaded; F2 adds without that
            ' check.
            Case Keys.F4 : If myDataSet.Tables.Count < 1 Then Exit Sub Else EdytujC()
            Case Keys.F8 : If myDataSet.Tables.Count < 1 Then Exit Sub Else UsunC()
            Case Keys.F12
                If Tabelka.CurrentRowIndex < 0 Then Exit Sub
                ' F12 opens the same print window as btDrukuj, as an MDI child, for the current
                ' row's id.
                Dim mAut As New frmWPaliwa(mBaza, Glo, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) : mAut.MdiParent = mDanePodstawowe._MDI : mAut.Show()
        End Select
    End Sub

    Private Sub frmListaPaliwo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Toggling Enabled restarts the timer, so the search resets only after a full interval
        ' with no keys.
        czas.Enabled = False
        czas.Enabled = True
        If Sz = True Then Exit Sub
        ' Backspace drops the last character and re-filters, so "abc" becomes "ab"; on an empty
        ' string nothing is removed.
        If Asc(e.KeyChar) = 8 Then
            If Len(mSzukana) > 0 Then mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            lbSzukaj.Text = mSzukana
            Szukaj()
            Exit Sub
        End If
        ' Enter is ignored so it does not become part of the search text.
        If Asc(e.KeyChar) = 13 Then
            Exit Sub
        End If

        mSzukana = mSzukana & e.KeyChar
        lbSzukaj.Text = mSzukana
        Szukaj()
    End Sub

    Private Sub lbSzukaj_Leave(sender As Object, e As EventArgs) Handles lbSzukaj.Leave
        Sz = False
    End Sub

    Private Sub lbSzukaj_Enter(sender As Object, e As EventArgs) Handles lbSzukaj.Enter
        Sz = True
    End Sub

    ''' <summary>
    ''' Typing directly in the search box bypasses the form-level KeyPress through Sz and filters
    ''' here on each key release.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(sender As Object, e As KeyEventArgs) Handles lbSzukaj.KeyUp
        If Asc(e.KeyCode) = Keys.Enter Then

        Else
            mSzukana = lbSzukaj.Text
            Szukaj()
        End If
    End Sub
    ''' <summary>
    ''' The MouseDown and MouseUp pairs swap each button's image to give it a pressed look.
    ''' </summary>
    Private Sub btDodaj_MouseDown(sender As Object, e As MouseEventArgs) Handles btDodaj.MouseDown
        btDodaj.Image = My.Resources.icon_dodaj2
    End Sub

    Private Sub btDodaj_MouseUp(sender As Object, e As MouseEventArgs) Handles btDodaj.MouseUp
        btDodaj.Image = My.Resources.icon_dodaj
    End Sub

    Private Sub btEdycja_MouseDown(sender As Object, e As MouseEventArgs) Handles btEdycja.MouseDown
        btEdycja.Image = My.Resources.icon_edytuj2
    End Sub

    Private Sub btEdycja_MouseUp(sender As Object, e As MouseEventArgs) Handles btEdycja.MouseUp
        btEdycja.Image = My.Resources.icon_edytuj
    End Sub

    Private Sub btUsun_MouseDown(sender As Object, e As MouseEventArgs) Handles btUsun.MouseDown
        btUsun.Image = My.Resources.icon_usun2
    End Sub

    Private Sub btUsun_MouseUp(sender As Object, e As MouseEventArgs) Handles btUsun.MouseUp
        btUsun.Image = My.Resources.icon_usun
    End Sub

    Private Sub btDrukuj_MouseDown(sender As Object, e As MouseEventArgs) Handles btDrukuj.MouseDown
        btDrukuj.Image = My.Resources.icon_drukuj2
    End Sub

    Private Sub btDrukuj_MouseUp(sender As Object, e As MouseEventArgs) Handles btDrukuj.MouseUp
        btDrukuj.Image = My.Resources.icon_drukuj
    End Sub

    Private currentLine As Long
End Class
