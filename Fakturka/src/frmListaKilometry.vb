' Lists the mileage log, kilometry rows joined to the car's registration number, in a read-only
' grid, and drives adding, editing, deleting and printing entries through the frmKilometry dialog
' and the frmWKilometry report. NoweDane loads the rows into the "Customers" table of myDataSet
' and binds the grid. StylTabeli then lays out columns 0 to 7, whose positions the edit, delete
' and layout-saving code index directly. Keys reach the form first, so function keys run commands
' and typed characters build a search string that filters the table's default view, and the czas
' timer clears that string. In picker mode (Uzyj) a double-click returns the row id through mId_
' and closes the form, and window geometry and column widths are restored per user on load and
' saved on close.
Imports ADODB
Imports System.data.oledb
Imports system.Data.SqlClient

Public Class frmListaKilometry
    ''' <summary>
    ''' Database wrapper passed on to the dialog, the report and cKilometry. Glo is late-bound and
    ''' supplies the ADO connection through Glo.conect.
    ''' </summary>
    Dim mBaza As cBaza
    Dim Glo As Object
    ''' <summary>
    ''' Holds the single "Customers" table the grid binds to. NoweDane replaces it with a new
    ''' DataSet on every reload, so a filter set on the old view is dropped.
    ''' </summary>
    Dim myDataSet As New DataSet("myDataSet")
    ''' <summary>
    ''' Search buffer built keystroke by keystroke in KeyPress, or copied from the search box in
    ''' lbSzukaj_KeyUp. The czas timer clears it.
    ''' </summary>
    Dim mSzukana As String
    Dim mSzukana2 As String
    Dim Id As Long

    ''' <summary>
    ''' Edit dialog shared by add, edit and double-click. It starts as Nothing, so the first
    ''' IsDisposed check throws and the Catch branches create the dialog.
    ''' </summary>
    Dim mKilometry As frmKilometry
    Dim m_Id As Long
    ''' <summary>
    ''' When True the form acts as a picker: double-clicking a row stores its id in mId_ and closes
    ''' the form instead of opening the editor.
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
    ''' Id of the row chosen in picker mode, read by the caller after the form closes. It keeps its
    ''' prior value, initially 0, if the form closes any other way.
    ''' </summary>
    Public Property mId_() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property
    Private mUzyj As Boolean
    ''' <summary>
    ''' True while the search box has focus. KeyPress then leaves the buffer alone, because
    ''' lbSzukaj_KeyUp takes the text straight from the box.
    ''' </summary>
    Dim Sz As Boolean



    Private currentLine As Long
    ''' <summary>
    ''' InitializeComponent must run before NoweDane and StylTabeli, since both use the Tabelka
    ''' grid. KeyPreview lets the form's KeyDown and KeyPress handlers see keys typed while the grid
    ''' has focus.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()

        mBaza = baza
        Glo = gl

        'To jest wymagane przez Projektanta formularzy Windows
        InitializeComponent()

        NoweDane()
        StylTabeli()
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Reloads every mileage entry, newest day first. The LEFT join keeps entries with no matching
    ''' car, and their nrrej is null, which the column's NullText shows as a blank.
    ''' </summary>
    Public Sub NoweDane()
        Dim rrr As New Recordset
        Dim mad As New OleDbDataAdapter

        ' A forward-only, read-only cursor is enough because the adapter reads the recordset once
        ' from start to end.
        rrr.Open("select kilometry.*,samochod.nrrej from kilometry LEFT join samochod on samochod.id=kilometry.idsam order by kilometry.dzien desc", Glo.conect, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)


        Try
            myDataSet = New DataSet
        Catch
        End Try


        ' The OleDb adapter copies the ADO recordset into a table named "Customers". That name
        ' must match the MappingName set in StylTabeli and the table named in Szukaj.
        mad.Fill(myDataSet, rrr, "Customers")
        Tabelka.Focus()
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub







    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Try
            ' Opens the report for the current row's id (grid column 0) as a child of the main MDI
            ' window. Any failure here is swallowed, so the click then does nothing.
            Dim nzest As frmWKilometry = New frmWKilometry(mBaza, Glo, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            nzest.MdiParent = _MDI
            nzest.Show()
        Catch
        End Try

    End Sub


    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click

        DodajC()
    End Sub

    Private Sub DodajC()
        Try
            If mKilometry.IsDisposed Then
                mKilometry = Nothing
                mKilometry = New frmKilometry(mBaza, Glo)
            End If
            ' Whatever the disposal check found, a fresh dialog replaces it here, so adding never
            ' reuses a previously edited instance.
            mKilometry = New frmKilometry(mBaza, Glo)
            mKilometry.ShowDialog(Me)

        Catch
            mKilometry = New frmKilometry(mBaza, Glo)
            mKilometry.ShowDialog(Me)
        End Try
        ' The list is reloaded from the database after the dialog closes, whether or not anything
        ' was saved, so a new entry appears in its place by date.
        NoweDane()
        If mKilometry.Zapisane = True Then
            Dim nowy As DataRow = myDataSet.Tables(0).NewRow

            nowy("idsam") = mKilometry.idSam
            nowy("dzien") = mKilometry.Dzien
            nowy("km") = mKilometry.km
            nowy("nrrej") = mKilometry.NrRej
            nowy("trasa") = mKilometry.Trasa
            nowy("wartosc") = mKilometry.Wartosc


        End If
    End Sub

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub

    Private Sub UsunC()
        ' Nothing happens without a current row or when that row's id in column 0 evaluates to 0.
        If Tabelka.CurrentRowIndex < 0 Then : Exit Sub : End If
        'pobierz id naszego wiersza
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then : Exit Sub : End If
        'id sie zgadza, przystepujemy do usuwania, ale najpierw pytamy czy jestes pewien, bo to napuwaznniejsza decyzja w Twoim zyciu
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wpis " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 3) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            'jesli jestes pewien to usuwaj 
            Dim kilometry As New cKilometry(mBaza)
            ' The database delete runs first. Only when cKilometry.Usun returns True is the row
            ' removed from the local table, so a failed delete leaves the grid unchanged.
            If kilometry.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) = True Then
                ' The row comes from the binding manager's current item, the DataRowView under the
                ' grid's cursor, rather than from a row index.
                myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
                Tabelka.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Public refresh: reloads the rows and rebuilds the table style, which also reapplies the
    ''' saved column widths.
    ''' </summary>
    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        ' Selecting the whole row on every cell move makes the grid highlight rows rather than
        ' single cells.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub

    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then : Exit Sub : End If
        'pobierz id naszego wiersza
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then : Exit Sub : End If
        Try
            ' On the first call mKilometry is Nothing, so this line throws and the Catch below
            ' builds the dialog. A disposed dialog is recreated, and a live one has its ID reset
            ' to 0, so the check below loads the current row's id.
            If mKilometry.IsDisposed Then
                mKilometry = Nothing
                mKilometry = New frmKilometry(mBaza, Glo)
            Else
                mKilometry.ID = 0
            End If
            If mKilometry.ID = 0 Then
                mKilometry.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            mKilometry.ShowDialog(Me)

        Catch
            mKilometry = New frmKilometry(mBaza, Glo)
            If mKilometry.ID = 0 Then
                mKilometry.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            mKilometry.ShowDialog(Me)
        End Try

        ' After a save the new values are written straight into the grid cells by position instead
        ' of reloading: 1 idsam, 2 dzien, 3 nrrej, 4 trasa, 5 cel, 6 km, 7 wartosc, as laid out in
        ' StylTabeli. Wartosc is written as text with two decimals, so 12.5 becomes 12.50, using
        ' the current culture's separator.
        If mKilometry.Zapisane = True Then
            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mKilometry.idSam
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mKilometry.Dzien
            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mKilometry.NrRej
            Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mKilometry.Trasa
            Tabelka.Item(Tabelka.CurrentRowIndex, 5) = mKilometry.Cel
            Tabelka.Item(Tabelka.CurrentRowIndex, 6) = mKilometry.km
            Tabelka.Item(Tabelka.CurrentRowIndex, 7) = Format(mKilometry.Wartosc, "0.00")
        End If
    End Sub

    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp

        ' Arrow-key handling only runs once a table is loaded.
        If myDataSet.Tables.Count < 1 Then Exit Sub
        If e.KeyCode = Keys.Up Then
            If Tabelka.CurrentRowIndex = 0 Then
                Tabelka.Select(0)
            End If
        End If

        ' When Down is pressed and the current row index equals the number of tables minus one (0
        ' with the single Customers table), that row is selected again.
        If e.KeyCode = Keys.Down Then
            If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then
                Tabelka.Select(Me.myDataSet.Tables.Count - 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filters the bound view by the search text rather than querying the database again. The
    ''' filter lives on the table's DefaultView, so it applies until it is changed or until NoweDane
    ''' replaces the DataSet.
    ''' </summary>
    Private Sub Szukaj()


        Dim mWiersz As String = "nazwa"

        mSzukana2 = mSzukana
        Dim tekst As String = frmListaTowarow.EscapeLike(lbSzukaj.Text)
        ' Apostrophes are doubled so typed text stays inside the quoted literal of the RowFilter
        ' expression. For example, O'Brien becomes 'O''Brien%'. LIKE wildcards and brackets
        ' match literally. Rows match when dzien or cel starts with the typed text.
        Me.myDataSet.Tables("Customers").DefaultView.RowFilter = "Convert(dzien, 'System.String') like '" & tekst & "%' or cel like '" & tekst & "%'"


        Tabelka.DataSource = Me.myDataSet.Tables("Customers").DefaultView


    End Sub


    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then : Exit Sub : End If
        'pobierz id naszego wiersza
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then : Exit Sub : End If
        ' Picker mode hands the id back through mId_ and closes the form. Otherwise the row opens
        ' in the dialog exactly as in EdytujC.
        If Uzyj Then
            Me.mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Me.Close()
        Else
            Try
                If mKilometry.IsDisposed Then
                    mKilometry = Nothing
                    mKilometry = New frmKilometry(mBaza, Glo)
                End If
                mKilometry.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

                mKilometry.ShowDialog(Me)

            Catch
                mKilometry = New frmKilometry(mBaza, Glo)
                mKilometry.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                mKilometry.ShowDialog(Me)
            End Try

            If mKilometry.Zapisane = True Then
                Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mKilometry.idSam
                Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mKilometry.Dzien
                Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mKilometry.NrRej
                Tabelka.Item(Tabelka.CurrentRowIndex, 4) = mKilometry.Trasa
                Tabelka.Item(Tabelka.CurrentRowIndex, 5) = mKilometry.Cel
                Tabelka.Item(Tabelka.CurrentRowIndex, 6) = mKilometry.km
                Tabelka.Item(Tabelka.CurrentRowIndex, 7) = Format(mKilometry.Wartosc, "0.00")
            End If
        End If
    End Sub

    Private Sub frmListaKilometry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me

            ' Size and position are read per user from the stored parameters under the LKl keys.
            .Height = mDanePodstawowe.mParametry.CzyJest("heightLKl", mDanePodstawowe.idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthLKl", mDanePodstawowe.idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftLKl", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topLKL", mDanePodstawowe.idUzytkownik)
            ' Fallbacks for a small saved size: a stored width of 150 gives 600 and a stored
            ' height of 0 gives 500. Position is taken as stored.
            If Me.Width <= 200 Then
                .Width = 600
            End If
            If Me.Height <= 50 Then
                .Height = 500
            End If

        End With
    End Sub

    Private Sub frmListaKilometry_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Geometry is saved only from a normal window, so a maximized or minimized form keeps the
        ' last normal values. The column widths below are skipped as well.
        If Me.WindowState <> FormWindowState.Normal Then : Exit Sub : End If
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLKl", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLKl", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftLKl", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLKl", .Top, mDanePodstawowe.idUzytkownik)
        End With

        ' Widths of grid columns 2 to 7 are stored under the keys lkl2 to lkl7. Columns 0 and 1
        ' stay hidden at width 0 and are not saved.
        mDanePodstawowe.mParametry.Zapisz("lkl2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkl3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkl4", Tabelka.TableStyles(0).GridColumnStyles(4).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkl5", Tabelka.TableStyles(0).GridColumnStyles(5).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkl6", Tabelka.TableStyles(0).GridColumnStyles(6).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lkl7", Tabelka.TableStyles(0).GridColumnStyles(7).Width, mDanePodstawowe.idUzytkownik)
    End Sub


    ''' <summary>
    ''' Builds the grid layout for the "Customers" table: eight label columns in a fixed order that
    ''' other methods index, with id and idsam hidden at width 0. Rows are read-only with no row
    ''' headers, and they alternate grey when the user setting enables it.
    ''' </summary>
    Private Sub StylTabeli()
        ' Any failing statement is skipped and the next one runs, so a failed width lookup leaves
        ' that column at the default set below.
        On Error Resume Next
        Dim T As DataGridTableStyle = New DataGridTableStyle
        T.MappingName = "Customers"
        If mDanePodstawowe.KolowanieTabeli Then
            T.AlternatingBackColor = Color.LightGray

        End If

        T.ReadOnly = True
        T.RowHeadersVisible = False

        Dim idsamCol As DataGridLabelColumn

        Dim IdCol As DataGridLabelColumn

        Dim DzienCol As DataGridLabelColumn

        Dim samCol As DataGridLabelColumn

        Dim KmCol As DataGridLabelColumn


        Dim TrasaCol As DataGridLabelColumn
        Dim celcol As DataGridLabelColumn

        Dim WartoscCol As DataGridLabelColumn




        IdCol = New DataGridLabelColumn
        IdCol.MappingName = "id"
        IdCol.HeaderText = "id"
        IdCol.Width = 0
        T.GridColumnStyles.Add(IdCol)


        idsamCol = New DataGridLabelColumn
        idsamCol.MappingName = "idsam"
        idsamCol.HeaderText = "idsam"
        idsamCol.NullText = " "
        idsamCol.Width = 0
        T.GridColumnStyles.Add(idsamCol)


        DzienCol = New DataGridLabelColumn
        DzienCol.MappingName = "dzien"
        DzienCol.HeaderText = "Data"
        DzienCol.NullText = " "
        DzienCol.Width = 100
        T.GridColumnStyles.Add(DzienCol)

        samCol = New DataGridLabelColumn
        samCol.MappingName = "nrrej"
        samCol.HeaderText = "Samochód"
        samCol.NullText = " "
        samCol.Width = 100
        T.GridColumnStyles.Add(samCol)


        TrasaCol = New DataGridLabelColumn
        TrasaCol.MappingName = "trasa"
        TrasaCol.HeaderText = "Trasa"
        TrasaCol.Width = 100
        TrasaCol.NullText = " "
        T.GridColumnStyles.Add(TrasaCol)

        celcol = New DataGridLabelColumn
        celcol.MappingName = "cel"
        celcol.HeaderText = "cel"
        celcol.Width = 100
        celcol.NullText = " "
        T.GridColumnStyles.Add(celcol)

        KmCol = New DataGridLabelColumn
        KmCol.MappingName = "km"
        KmCol.HeaderText = "km"
        KmCol.Alignment = HorizontalAlignment.Right
        KmCol.Width = 100
        KmCol.NullText = " "
        T.GridColumnStyles.Add(KmCol)


        WartoscCol = New DataGridLabelColumn
        WartoscCol.MappingName = "wartosc"
        WartoscCol.HeaderText = "Wartość"
        WartoscCol.Width = 100
        WartoscCol.NullText = " "
        WartoscCol.Alignment = HorizontalAlignment.Right
        ' Thousands grouping with two decimals: 1234.5 shows as 1,234.50 in a culture that uses
        ' comma grouping and dot decimals.
        WartoscCol.Format = "##,#0.00"
        T.GridColumnStyles.Add(WartoscCol)

        ' The old style is cleared first so Odswierz does not add a second style for the same
        ' table, and index 0 below then refers to this one.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(T)
        ' A saved width is applied only when greater than 0, so a never-saved column keeps the
        ' width set above.
        If mDanePodstawowe.mParametry.CzyJest("lkl2", mDanePodstawowe.idUzytkownik) > 0 Then : Tabelka.TableStyles(0).GridColumnStyles(2).Width = mDanePodstawowe.mParametry.CzyJest("lkl2", mDanePodstawowe.idUzytkownik) : End If
        If mDanePodstawowe.mParametry.CzyJest("lkl3", mDanePodstawowe.idUzytkownik) > 0 Then : Tabelka.TableStyles(0).GridColumnStyles(3).Width = mDanePodstawowe.mParametry.CzyJest("lkl3", mDanePodstawowe.idUzytkownik) : End If
        If mDanePodstawowe.mParametry.CzyJest("lkl4", mDanePodstawowe.idUzytkownik) > 0 Then : Tabelka.TableStyles(0).GridColumnStyles(4).Width = mDanePodstawowe.mParametry.CzyJest("lkl4", mDanePodstawowe.idUzytkownik) : End If
        If mDanePodstawowe.mParametry.CzyJest("lkl5", mDanePodstawowe.idUzytkownik) > 0 Then : Tabelka.TableStyles(0).GridColumnStyles(5).Width = mDanePodstawowe.mParametry.CzyJest("lkl5", mDanePodstawowe.idUzytkownik) : End If
        If mDanePodstawowe.mParametry.CzyJest("lkl6", mDanePodstawowe.idUzytkownik) > 0 Then : Tabelka.TableStyles(0).GridColumnStyles(6).Width = mDanePodstawowe.mParametry.CzyJest("lkl6", mDanePodstawowe.idUzytkownik) : End If
        If mDanePodstawowe.mParametry.CzyJest("lkl7", mDanePodstawowe.idUzytkownik) > 0 Then : Tabelka.TableStyles(0).GridColumnStyles(7).Width = mDanePodstawowe.mParametry.CzyJest("lkl7", mDanePodstawowe.idUzytkownik) : End If
    End Sub


    ''' <summary>
    ''' Fires after a pause in typing, since KeyPress restarts the timer on each key. It clears the
    ''' search buffer and label so the next character starts a new search, while the filter already
    ''' applied stays.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub

    ''' <summary>
    ''' Shortcuts: F2 adds, F4 edits, F8 deletes and F12 prints the current row.
    ''' </summary>
    Private Sub frmListaKilometry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F4
                ' Edit and delete need a loaded table. Print checks for a current row instead and,
                ' unlike the print button, runs without a Try.
                If myDataSet.Tables.Count < 1 Then : Exit Sub : End If
                EdytujC()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then : Exit Sub : End If
                UsunC()
            Case Keys.F12
                If Tabelka.CurrentRowIndex < 0 Then : Exit Sub : End If
                Dim wydruk As New frmWKilometry(mBaza, Glo, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
                wydruk.MdiParent = _MDI
                wydruk.Show()
        End Select
    End Sub

    Private Sub frmListaKilometry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Turning the timer off and on restarts its interval, so the search clears only after the
        ' user stops typing.
        czas.Enabled = False
        czas.Enabled = True
        If Sz = True Then Exit Sub
        ' Backspace drops the last character, so "Wars" becomes "War" and the filter runs again,
        ' and on an empty buffer it reruns the filter with empty text. Enter is ignored, and any
        ' other character is appended.
        If Asc(e.KeyChar) = 8 Then
            If Len(mSzukana) > 0 Then
                mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            End If
            Me.lbSzukaj.Text = mSzukana
            Szukaj()
        ElseIf Asc(e.KeyChar) = 13 Then
        Else
            mSzukana = mSzukana & e.KeyChar
            Me.lbSzukaj.Text = mSzukana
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
    ''' While the search box has focus, its full text becomes the buffer on each key release, so
    ''' edits made inside the box filter directly.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If (Asc(e.KeyCode)) = 13 Then
        Else
            mSzukana = lbSzukaj.Text
            Szukaj()
        End If

    End Sub

    ''' <summary>
    ''' Pressed-look icons: each button shows its "2" image while the mouse is held down and its
    ''' normal image again on release.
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

    Private Sub btDrukuj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseDown
        btDrukuj.Image = My.Resources.icon_drukuj2
    End Sub

    Private Sub btDrukuj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btDrukuj.MouseUp
        btDrukuj.Image = My.Resources.icon_drukuj
    End Sub

End Class
