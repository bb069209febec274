' Shows the application's users in a read-only grid and lets the operator add, edit, delete, print
' and search them. NoweDane reads the Uzytkownik table into a DataSet table named "Customers", and
' StylTabeli styles the grid through that same name. Add and edit go through one reused
' frmUzytkownik dialog, and their results are written straight into the local table without a
' reload. Typed characters build a prefix filter that a timer clears after a pause. Window bounds
' and column widths are stored per user through mDanePodstawowe.mParametry, read on Load and
' written on Closed.
Imports System.Data.OleDb
Public Class frmListaUzytkownikow

    Private mBaza As cBaza
    ''' <summary>
    ''' Late-bound object whose conect member supplies the ADODB connection; it is also passed to
    ''' every dialog and printer this form creates.
    ''' </summary>
    Private Glo As Object
    Private myDataSet As DataSet
    ''' <summary>
    ''' mSzukana is the type-ahead buffer that KeyPress builds and the timer clears.
    ''' </summary>
    Dim mSzukana, mSzukana2 As String
    Dim Id As Long
    ''' <summary>
    ''' Stays Nothing until the first add or edit, so the first IsDisposed check throws and the
    ''' Catch branches create the dialog.
    ''' </summary>
    Dim mUzytkownik As frmUzytkownik
    Private m_Id As Long
    Dim currentLine As Long
    Public Property mId_() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal value As Long)
            m_Id = value
        End Set
    End Property
    ''' <summary>
    ''' InitializeComponent must run before NoweDane and StylTabeli because both touch Tabelka.
    ''' KeyPreview lets the form's KeyDown and KeyPress handlers see keys before the grid does.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()

        mBaza = baza
        Glo = gl

        myDataSet = New DataSet("myDataSet")

        InitializeComponent()

        NoweDane()
        StylTabeli()

        Me.KeyPreview = True

    End Sub

    ''' <summary>
    ''' Fills a fresh DataSet on each call, so a refresh does not append rows to the old table and
    ''' any RowFilter set by Szukaj is dropped. The recordset is forward-only and read-only, sorted
    ''' by nazwisko, and OleDbDataAdapter.Fill copies it into the table "Customers".
    ''' </summary>
    Public Sub NoweDane()

        Dim oRs As New ADODB.Recordset
        Dim sqlDataAdapter1 As New System.Data.OleDb.OleDbDataAdapter
        oRs.Open("select * from Uzytkownik order by nazwisko ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            myDataSet = New DataSet()
        Catch
        End Try
        sqlDataAdapter1.Fill(myDataSet, oRs, "Customers")

        Tabelka.Focus()
        Tabelka.SetDataBinding(myDataSet, "Customers")

    End Sub


    ''' <summary>
    ''' Opens ContextMenu1 at (-20, 42) in the sender control's client coordinates, just below the
    ''' button.
    ''' </summary>
    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myPoint As Point

        myPoint.X = -20
        myPoint.Y = +42
        ContextMenu1.Show(sender, myPoint)
    End Sub

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub

    ''' <summary>
    ''' After the dialog closes, a saved user is appended to the local table using the dialog's
    ''' IdInsert as the id, so the grid shows it without a new query.
    ''' </summary>
    Private Sub DodajC()
        Try
            If mUzytkownik.IsDisposed Then
                mUzytkownik = Nothing
                mUzytkownik = New frmUzytkownik(mBaza, Glo)
            End If
            mUzytkownik = New frmUzytkownik(mBaza, Glo)
            mUzytkownik.ShowDialog(Me)
        Catch
            mUzytkownik = New frmUzytkownik(mBaza, Glo)
            mUzytkownik.ShowDialog(Me)
        End Try


        If mUzytkownik.Zapisane = True Then

            Dim mRow As DataRow
            mRow = myDataSet.Tables(0).NewRow
            mRow.Item("nazwa") = mUzytkownik.Nazwa
            mRow.Item("nazwisko") = mUzytkownik.Nazwisko
            mRow.Item("admin") = mUzytkownik.Admin
            mRow.Item("id") = mUzytkownik.IdInsert

            myDataSet.Tables(0).Rows.Add(mRow)

        End If
    End Sub

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub

    ''' <summary>
    ''' Column 0 is the hidden id. Val returns 0 for an empty or non-numeric cell, so rows without
    ''' an id are skipped.
    ''' </summary>
    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybranego użytkownika " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 2) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim uzytkownik As New cUzytkownik(mBaza)

            If uzytkownik.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) Then
                ' The row is taken from the binding manager's current DataRowView rather than from
                ' a grid index. Rows.Remove detaches it from the local table only; the database
                ' delete was already done by cUzytkownik.Usun.
                myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
                Tabelka.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' The style is rebuilt because NoweDane rebinds the grid to a new DataSet.
    ''' </summary>
    Public Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub


    ''' <summary>
    ''' Selecting the whole current row on each cell change gives a row-style highlight in the
    ''' DataGrid.
    ''' </summary>
    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub

    ''' <summary>
    ''' When the dialog is still open-able, its ID is reset to 0 and then set to the selected id. A
    ''' freshly built dialog gets the id only if its ID reads 0. On save, columns 1 to 3 of the
    ''' current row are overwritten in place.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Try

            If mUzytkownik.IsDisposed Then
                mUzytkownik = Nothing
                mUzytkownik = New frmUzytkownik(mBaza, Glo)
            Else
                mUzytkownik.ID = 0
            End If
            If mUzytkownik.ID = 0 Then
                mUzytkownik.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))

            End If
            mUzytkownik.ShowDialog(Me)
        Catch
            mUzytkownik = New frmUzytkownik(mBaza, Glo)
            If mUzytkownik.ID = 0 Then
                mUzytkownik.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            mUzytkownik.ShowDialog(Me)

        End Try

        If mUzytkownik.Zapisane = True Then

            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mUzytkownik.Nazwa
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mUzytkownik.Nazwisko
            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mUzytkownik.Admin

        End If
    End Sub

    ''' <summary>
    ''' Sends the selected user's id to cDrukujGW and calls Podglad; MenuItem7 below does the same
    ''' with Drukuj.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim oDrukujGW As New cDrukujGW(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        oDrukujGW.Podglad()

    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim oDrukujGW As New cDrukujGW(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        oDrukujGW.Drukuj()
    End Sub


    ''' <summary>
    ''' With the one table NoweDane loads, Tables.Count - 1 is 0, so both the Up and the Down check
    ''' re-select row 0 only when it is current.
    ''' </summary>
    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If myDataSet.Tables.Count < 1 Then Exit Sub
        If e.KeyCode = Keys.Up Then
            If Tabelka.CurrentRowIndex = 0 Then Tabelka.Select(0)
        End If
        If e.KeyCode = Keys.Down Then
            If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then Tabelka.Select(myDataSet.Tables.Count - 1)
        End If
    End Sub

    ''' <summary>
    ''' A typed "Ko" becomes the filter "nazwa like 'Ko%' or nazwisko like 'Ko%'", a prefix match on
    ''' either column. The grid is rebound to the filtered DefaultView.
    ''' </summary>
    Private Sub Szukaj()
        Dim mSelect As String = "nazwa"
        Dim mTekst As String = TekstFiltra(lbSzukaj.Text)

        mSzukana2 = mSzukana
        myDataSet.Tables("Customers").DefaultView.RowFilter = "nazwa like '" & mTekst & "%' or nazwisko like '" & mTekst & "%'"
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub

    ''' <summary>
    ''' Escapes text for a DataColumn LIKE expression: a quote is doubled and [, ], * and % are
    ''' wrapped in brackets so they match literally. "O'Hara 5%" becomes "O''Hara 5[%]". Nothing
    ''' gives an empty string.
    ''' </summary>
    Private Function TekstFiltra(ByVal tekst As String) As String
        If tekst Is Nothing Then Return ""
        Dim wynik As New System.Text.StringBuilder
        For Each znak As Char In tekst
            Select Case znak
                Case "'"c
                    wynik.Append("''")
                Case "["c, "]"c, "*"c, "%"c
                    wynik.Append("[").Append(znak).Append("]")
                Case Else
                    wynik.Append(znak)
            End Select
        Next
        Return wynik.ToString()
    End Function


    ''' <summary>
    ''' Same flow as EdytujC, except the id is always assigned before the dialog opens.
    ''' </summary>
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub


        Try

            If mUzytkownik.IsDisposed Then
                mUzytkownik = Nothing
                mUzytkownik = New frmUzytkownik(mBaza, Glo)
            End If
            mUzytkownik.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mUzytkownik.ShowDialog(Me)
        Catch
            mUzytkownik = New frmUzytkownik(mBaza, Glo)
            mUzytkownik.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mUzytkownik.ShowDialog(Me)

        End Try

        If mUzytkownik.Zapisane = True Then

            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mUzytkownik.Nazwa
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mUzytkownik.Nazwisko
            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mUzytkownik.Admin

        End If

    End Sub
    ''' <summary>
    ''' True while lbSzukaj has focus, so the form-level type-ahead leaves the keys to the box.
    ''' </summary>
    Dim Sz As Boolean
    ''' <summary>
    ''' Restores the bounds saved for the current user. A width of 200 or less or a height of 50 or
    ''' less, such as 0, falls back to 600 by 500.
    ''' </summary>
    Private Sub frmListaUzytkownikow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me

            .Height = mDanePodstawowe.mParametry.CzyJest("heightLUz", mDanePodstawowe.idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthLUz", mDanePodstawowe.idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftLUz", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topLUz", mDanePodstawowe.idUzytkownik)
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With

    End Sub

    Private Sub frmListaUzytkownikow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Leaving here when the form is minimized or maximized also skips saving the column widths
        ' below.
        If WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLUz", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLUz", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftLUz", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLUz", .Top, mDanePodstawowe.idUzytkownik)
        End With
        ' Style items 1 to 3 are the visible columns; item 0 is the zero-width id column.
        mDanePodstawowe.mParametry.Zapisz("luz1", Tabelka.TableStyles.Item(0).GridColumnStyles.Item(1).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("luz2", Tabelka.TableStyles.Item(0).GridColumnStyles.Item(2).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("luz3", Tabelka.TableStyles.Item(0).GridColumnStyles.Item(3).Width, mDanePodstawowe.idUzytkownik)

    End Sub

    Private Sub StylTabeli()



        ' Any failing step, such as reading a stored width, is skipped and the rest of the style
        ' is still applied.
        On Error Resume Next

        Dim kolumna As DataGridLabelColumn
        Dim TworzTable As System.Windows.Forms.DataGridTableStyle
        TworzTable = New System.Windows.Forms.DataGridTableStyle
        With TworzTable
            ' Must equal the table name used in NoweDane, or the grid ignores this style.
            .MappingName = "Customers"
            If mDanePodstawowe.KolowanieTabeli = True Then
                .AlternatingBackColor = System.Drawing.Color.LightGray
            End If
            .ReadOnly = True
            .RowHeadersVisible = False

            Dim mIdK As New DataGridLabelColumn
            mIdK.MappingName = "id"
            mIdK.HeaderText = "id"
            ' Width 0 hides the id while Tabelka.Item(row, 0) can still read it for edit, delete
            ' and print.
            mIdK.Width = 0
            .GridColumnStyles.Add(mIdK)

            kolumna = New DataGridLabelColumn
            kolumna.MappingName = "nazwa"
            kolumna.HeaderText = "Użytkownik"
            kolumna.NullText = ""
            kolumna.Width = 100
            .GridColumnStyles.Add(kolumna)

            Dim head As New DataGridLabelColumn
            head.MappingName = "nazwisko"
            head.HeaderText = "Imię i nazwisko"
            head.Width = 200
            head.NullText = ""
            .GridColumnStyles.Add(head)

            Dim admin As New DataGridLabelColumn
            admin.MappingName = "admin"
            admin.HeaderText = "Administrator"
            admin.Width = 100
            admin.NullText = ""
            .GridColumnStyles.Add(admin)

        End With

        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(TworzTable)


        ' A saved width replaces the default only when it is positive; a stored luz1 of 150 turns
        ' the 100-pixel user column into 150.
        If mDanePodstawowe.mParametry.CzyJest("luz1", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(1).Width = mDanePodstawowe.mParametry.CzyJest("luz1", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("luz2", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(2).Width = mDanePodstawowe.mParametry.CzyJest("luz2", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("luz3", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(3).Width = mDanePodstawowe.mParametry.CzyJest("luz3", mDanePodstawowe.idUzytkownik)
        End If

    End Sub

    ''' <summary>
    ''' Passes the selected id to cHtml and calls Drukuj.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim oHtml As New cHtml(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        oHtml.Drukuj()
    End Sub


    ''' <summary>
    ''' Fires after a pause in typing and empties the buffer and the label, then stops itself. The
    ''' RowFilter from the last search stays in place until the next search.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick

        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False

    End Sub


    ''' <summary>
    ''' F2 adds, F4 edits, F8 deletes. Edit and delete need a loaded table.
    ''' </summary>
    Private Sub frmListaUzytkownikow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F2 : DodajC()
            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()
        End Select
    End Sub


    Private Sub frmListaUzytkownikow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        ' Turning the timer off and on restarts its interval, so the buffer is cleared only after
        ' the keyboard has been idle.
        czas.Enabled = False
        czas.Enabled = True
        If Sz = True Then Exit Sub
        ' Backspace drops the last buffered character. Enter is ignored, and any other character
        ' is appended, each followed by a new search.
        If Asc(e.KeyChar) = 8 Then  'jezeli backSpace
            If Len(mSzukana) > 0 Then
                mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            End If
            lbSzukaj.Text = mSzukana

            Szukaj()
        ElseIf Asc(e.KeyChar) = Asc(Chr(13)) Then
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
    ''' When the operator types directly in the box, its text replaces the buffer and the filter is
    ''' applied again on each key release.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If Asc(e.KeyCode) = Asc(Chr(13)) Then Exit Sub
        mSzukana = lbSzukaj.Text
        Szukaj()
    End Sub
End Class
