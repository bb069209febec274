' Shows the rows of the handlowiec table in a read-only grid and lets the user add, edit, delete,
' search, open reports and, in pick mode, choose one row. NoweDane reads the table through an ADO
' recordset on Glo.conect into the DataSet table "Customers", and StylTabeli maps its four
' columns, whose grid indexes the other methods read. Add and edit run a frmHandlowiec dialog and
' copy its Skrot, Nazwa and Procent back into the grid only when Zapisane is set, while delete
' removes the grid row only after cHandlowiec.Usun succeeds. When Uzyj is set before the form is
' shown, choosing a row stores its id in mId_ and closes the form. Window geometry and column
' widths are restored from, and saved to, per-user parameters.
Imports ADODB
Imports System.Data.OleDb

Public Class frmListaHandlowcow
    Inherits System.Windows.Forms.Form

    Private mBaza As cBaza
    ''' <summary>
    ''' True while lbSzukaj has focus, so the form's KeyPress handler leaves the search text to
    ''' lbSzukaj_KeyUp instead of building it from keystrokes.
    ''' </summary>
    Private Sz As Boolean
    Private mHandlowiec As frmHandlowiec
    Private mListaDokHans As frmListaDokHand
    ''' <summary>
    ''' Late-bound object whose conect member is the ADO connection for the query; it is also passed
    ''' on to every child form.
    ''' </summary>
    Private Glo As Object
    ''' <summary>
    ''' Type-ahead search text built from key presses on the form; the czas timer clears it after
    ''' the user stops typing.
    ''' </summary>
    Private mSzukana As String
    Private mSzukana2 As String

    Dim myDataSet As System.Data.DataSet
    Dim myDA As OleDbDataAdapter
    Dim adoRS As ADODB.Recordset

    ''' <summary>
    ''' Id of the row chosen in pick mode; it keeps its previous value, 0 by default, if the form is
    ''' closed without a choice.
    ''' </summary>
    Private m_Id As Long
    Private mUzyj As Boolean

    ''' <summary>
    ''' Pick mode flag; it must be set before Load, which uses it to show or hide btUzyj.
    ''' </summary>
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
    ''' InitializeComponent must run before NoweDane and StylTabeli because both use Tabelka, and
    ''' the DataSet must exist before NoweDane fills it.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)

        mBaza = baza

        Glo = gl

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        myDataSet = New System.Data.DataSet("myDataSet")

        NoweDane()
        StylTabeli()

        ' Lets the form's KeyDown and KeyPress handlers see keys before the grid, for the
        ' function-key shortcuts and type-ahead search.
        Me.KeyPreview = True


    End Sub


    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub

    ''' <summary>
    ''' On first use mHandlowiec is Nothing, so the IsDisposed check throws and the Catch block
    ''' creates and shows the dialog; either way a new frmHandlowiec is shown for an empty record.
    ''' </summary>
    Private Sub DodajC()
        Try
            If mHandlowiec.IsDisposed Then
                mHandlowiec = Nothing
                mHandlowiec = New frmHandlowiec(mBaza, Glo)
            End If

            mHandlowiec = New frmHandlowiec(mBaza, Glo)

            mHandlowiec.ShowDialog(Me)
        Catch
            mHandlowiec = New frmHandlowiec(mBaza, Glo)
            mHandlowiec.ShowDialog(Me)
        End Try

        If mHandlowiec.Zapisane Then
            Dim mR As DataRow = myDataSet.Tables(0).NewRow()

            mR("skrot") = mHandlowiec.Skrot
            mR("nazwa") = mHandlowiec.Nazwa
            mR("procent") = mHandlowiec.Procent

            ' The dialog does not hand back the new id, so the record is looked up again by its
            ' skrot and the id found is put into the new grid row.
            Dim mHan As New cHandlowiec(mBaza)
            mHan.CzyJest(mHandlowiec.Skrot)

            mR("id") = mHan.Id

            ' The row is added only to the local table, so the grid shows it without a database
            ' reload.
            myDataSet.Tables(0).Rows.Add(mR)
        End If

    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub

    ''' <summary>
    ''' Reuses the existing dialog when it is still alive, resetting ID to 0 so that the current
    ''' row's id is always assigned before showing it.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub

        ' Val gives 0 for an empty or non-numeric id cell, so rows without an id are ignored here
        ' and in the other row actions.
        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        Try
            If mHandlowiec.IsDisposed Then
                mHandlowiec = Nothing
                mHandlowiec = New frmHandlowiec(mBaza, Glo)
            Else
                mHandlowiec.ID = 0
            End If

            If mHandlowiec.ID = 0 Then
                mHandlowiec.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
            End If

            mHandlowiec.ShowDialog(Me)
        Catch
            mHandlowiec = New frmHandlowiec(mBaza, Glo)

            If mHandlowiec.ID = 0 Then
                mHandlowiec.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
            End If

            mHandlowiec.ShowDialog(Me)
        End Try

        ' Columns 1 to 3 are skrot, nazwa and procent in the order set by StylTabeli, so the
        ' edited values go straight into the grid without a reload.
        If mHandlowiec.Zapisane Then
            Tabelka(Tabelka.CurrentRowIndex, 1) = mHandlowiec.Skrot
            Tabelka(Tabelka.CurrentRowIndex, 2) = mHandlowiec.Nazwa
            Tabelka(Tabelka.CurrentRowIndex, 3) = mHandlowiec.Procent
        End If

    End Sub

    ''' <summary>
    ''' Restyles and reloads the list from the database; callable from outside the form.
    ''' </summary>
    Public Sub Odswierz()
        StylTabeli()
        NoweDane()
    End Sub

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub

    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub

        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        ' The confirmation text shows columns 2 and 3 of the current row, that is nazwa and
        ' procent.
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć dane handlowca " & Tabelka(Tabelka.CurrentRowIndex, 2) & " - " & Tabelka(Tabelka.CurrentRowIndex, 3) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

        ' A local cHandlowiec with the same name as the field; the field is not touched here.
        Dim mHandlowiec As New cHandlowiec(mBaza)
        If mHandlowiec.Usun(Val(Tabelka(Tabelka.CurrentRowIndex, 0))) Then
            ' The row is taken from the binding's current DataRowView, so the right row is removed
            ' even when a search filter shows only part of the table.
            myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
            Tabelka.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Each call opens a new recordset and adapter; errors from clearing the old data are ignored,
    ''' and Fill with a Recordset argument copies its rows into the "Customers" table.
    ''' </summary>
    Public Sub NoweDane()

        adoRS = New Recordset
        myDA = New OleDbDataAdapter

        adoRS.Open("select * from handlowiec order by nazwa ", Glo.conect)

        Try
            myDataSet.Clear()
        Catch
        End Try

        myDA.Fill(myDataSet, adoRS, "Customers")

        Tabelka.Focus()
        ' The member name "Customers" must match the MappingName in StylTabeli or the column style
        ' is not applied.
        Tabelka.SetDataBinding(myDataSet, "Customers")

    End Sub

    ''' <summary>
    ''' Filters the "Customers" view on nazwa and rebinds the grid to that view; an empty text gives
    ''' like '%%', which puts no limit on nazwa.
    ''' </summary>
    Private Sub Szukaj()
        Try
            Dim mField As String = "nazwa"


            mSzukana2 = lbSzukaj.Text

            ' Single quotes are doubled so the text stays a valid filter literal. For example, A'B
            ' becomes nazwa like '%A''B%'. LIKE wildcards and brackets match literally.
            myDataSet.Tables("Customers").DefaultView.RowFilter = "nazwa like '%" & frmListaTowarow.EscapeLike(lbSzukaj.Text) & "%' "

            Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView


        Catch myException As DataException
            ' A DataException, such as an invalid filter expression, is shown to the user and the
            ' previous filter stays in place.
            MsgBox(myException.Message)
        End Try


    End Sub

    Private Sub StylTabeli()
        ' Any failing line, for example a parameter lookup, is skipped so the rest of the style is
        ' still applied.
        On Error Resume Next

        Dim mColumn As DataGridLabelColumn

        Dim mTabelka As New DataGridTableStyle
        mTabelka.MappingName = "Customers"

        If KolowanieTabeli = True Then
            mTabelka.AlternatingBackColor = Drawing.Color.LightGray
        End If

        mTabelka.ReadOnly = True
        mTabelka.RowHeadersVisible = False

        ' The column order here fixes the grid indexes used throughout the form: 0 id, 1 skrot, 2
        ' nazwa, 3 procent.
        mColumn = New DataGridLabelColumn
        mColumn.MappingName = "id"
        mColumn.HeaderText = "id"
        ' Width 0 hides the id but keeps it as column 0, which every row action reads through
        ' Tabelka(row, 0).
        mColumn.Width = 0
        mTabelka.GridColumnStyles.Add(mColumn)

        mColumn = New DataGridLabelColumn
        mColumn.MappingName = "skrot"
        mColumn.HeaderText = "Skrot"
        mColumn.Width = 100
        mColumn.NullText = ""
        mTabelka.GridColumnStyles.Add(mColumn)

        mColumn = New DataGridLabelColumn
        mColumn.MappingName = "nazwa"
        mColumn.HeaderText = "Nazwa"
        mColumn.Width = 230
        mColumn.NullText = ""
        mTabelka.GridColumnStyles.Add(mColumn)

        mColumn = New DataGridLabelColumn
        mColumn.MappingName = "procent"
        mColumn.HeaderText = "Prowizja"
        mColumn.NullText = ""
        mColumn.Width = 100
        mTabelka.GridColumnStyles.Add(mColumn)


        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(mTabelka)

        ' Saved widths under lh1 to lh3 replace the defaults only when greater than 0; the Closed
        ' handler writes them under the same keys.
        If mDanePodstawowe.mParametry.CzyJest("lh1", mDanePodstawowe.idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(1).Width = mDanePodstawowe.mParametry.CzyJest("lh1", mDanePodstawowe.idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lh2", mDanePodstawowe.idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(2).Width = mDanePodstawowe.mParametry.CzyJest("lh2", mDanePodstawowe.idUzytkownik)
        If mDanePodstawowe.mParametry.CzyJest("lh3", mDanePodstawowe.idUzytkownik) > 0 Then Tabelka.TableStyles(0).GridColumnStyles(3).Width = mDanePodstawowe.mParametry.CzyJest("lh3", mDanePodstawowe.idUzytkownik)

    End Sub

    Private Sub btUzyj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUzyj.Click
        UzyjC()
    End Sub

    ''' <summary>
    ''' Stores the selected id where the caller can read it through mId_, then closes the form.
    ''' </summary>
    Private Sub UzyjC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub

        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        mId_ = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
        Me.Close()
    End Sub

    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick

        If Tabelka.CurrentRowIndex < 0 Then Exit Sub

        If Val(Tabelka(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub

        ' In pick mode a double click chooses the row; otherwise it opens the edit dialog for that
        ' row, as EdytujC does.
        If Uzyj Then
            mId_ = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
            Me.Close()
        Else
            Try
                If mHandlowiec.IsDisposed Then
                    mHandlowiec = Nothing
                    mHandlowiec = New frmHandlowiec(mBaza, Glo)
                End If

                mHandlowiec.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                mHandlowiec.ShowDialog(Me)
            Catch
                mHandlowiec = New frmHandlowiec(mBaza, Glo)
                mHandlowiec.ID = Val(Tabelka(Tabelka.CurrentRowIndex, 0))
                mHandlowiec.ShowDialog(Me)
            End Try

            If mHandlowiec.Zapisane Then
                Tabelka(Tabelka.CurrentRowIndex, 1) = mHandlowiec.Skrot
                Tabelka(Tabelka.CurrentRowIndex, 2) = mHandlowiec.Nazwa
                Tabelka(Tabelka.CurrentRowIndex, 3) = mHandlowiec.Procent
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each saved size or position is applied only when greater than 0, so a saved Left or Top of 0
    ''' is not restored.
    ''' </summary>
    Private Sub frmListaHandlowcow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            If mDanePodstawowe.mParametry.CzyJest("heightLh", mDanePodstawowe.idUzytkownik) > 0 Then .Height = mDanePodstawowe.mParametry.CzyJest("heightLh", mDanePodstawowe.idUzytkownik)
            If mDanePodstawowe.mParametry.CzyJest("widthLh", mDanePodstawowe.idUzytkownik) > 0 Then .Width = mDanePodstawowe.mParametry.CzyJest("widthLh", mDanePodstawowe.idUzytkownik)

            If mDanePodstawowe.mParametry.CzyJest("leftLh", mDanePodstawowe.idUzytkownik) > 0 Then .Left = mDanePodstawowe.mParametry.CzyJest("leftLh", mDanePodstawowe.idUzytkownik)
            If mDanePodstawowe.mParametry.CzyJest("topLh", mDanePodstawowe.idUzytkownik) > 0 Then .Top = mDanePodstawowe.mParametry.CzyJest("topLh", mDanePodstawowe.idUzytkownik)


            ' Guards against a window too small to use: for example, a width of 150 becomes 600,
            ' and a height of 40 becomes 500.
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With

        btUzyj.Visible = Uzyj

    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        ' Highlights the whole row of the current cell.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btWydruki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btWydruki.Click
        ' Opens the print menu at an offset of -20, 42 from the top-left of the clicked button.
        Dim mP As New System.Drawing.Point(-20, 42)
        Me.ContextMenu1.Show(CType(sender, System.Windows.Forms.Control), mP)
    End Sub

    Private Sub mnuSprzedazK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSprzedazK.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub

        ' Report forms open as MDI children; Val and then CStr turn the id cell into a numeric
        ' string, with "0" for a non-numeric cell.
        Dim mFk As New frmWSprzedazHandlowiec(mBaza, Glo, CStr(Val(Tabelka(Tabelka.CurrentRowIndex, 0))))
        mFk.MdiParent = mDanePodstawowe._MDI
        mFk.Show()
    End Sub

    Private Sub mnuNiePlatnosc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNiePlatnosc.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub

        Dim mFk As New frmWProwizje(mBaza, Glo, CStr(Val(Tabelka(Tabelka.CurrentRowIndex, 0))))
        mFk.MdiParent = mDanePodstawowe._MDI
        mFk.Show()
    End Sub

    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If myDataSet.Tables.Count < 1 Then Exit Sub

        If e.KeyCode = Keys.Up Then
            ' Pressing Up on the first row selects row 0 again so that it stays highlighted.
            If Tabelka.CurrentRowIndex = 0 Then Tabelka.Select(0)
        End If

        If e.KeyCode = Keys.Down Then
            If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then Tabelka.Select(myDataSet.Tables.Count - 1)
        End If
    End Sub

    Private Sub frmListaHandlowcow_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Geometry is saved only in the Normal state, so a maximized or minimized size does not
        ' replace the saved normal one.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLh", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLh", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftLh", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLh", .Top, mDanePodstawowe.idUzytkownik)
        End With
        
        ' Widths of grid columns 1 to 3 are saved under lh1 to lh3, which StylTabeli reads back.
        mDanePodstawowe.mParametry.Zapisz("lh1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lh2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("lh3", Tabelka.TableStyles(0).GridColumnStyles(3).Width, mDanePodstawowe.idUzytkownik)


    End Sub

    ''' <summary>
    ''' Cancel in the InputBox returns an empty string, which resets the filter; the entered text
    ''' also becomes the start of any further type-ahead.
    ''' </summary>
    Private Sub SzukajP()
        mSzukana = InputBox("Szukaj handlowca po nazwie ", "Szukaj", "", 100, 100)
        lbSzukaj.Text = mSzukana
        Szukaj()
    End Sub

    Private Sub btSzukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSzukaj.Click
        SzukajP()
    End Sub

    Private Sub Tabelka_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles Tabelka.Navigate

    End Sub

    ''' <summary>
    ''' Runs once after the user stops typing, because each key press restarts the timer; it clears
    ''' the search text but leaves the current filter applied until the next search.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""

        czas.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens frmListaDokHand modally for the current row's id, with the same first-use handling
    ''' through Catch as the edit dialog.
    ''' </summary>
    Private Sub Prowizje()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub

        Try
            If mListaDokHans.IsDisposed Then
                mListaDokHans = Nothing
                mListaDokHans = New frmListaDokHand(mBaza, Glo, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))))
            End If

            mListaDokHans = New frmListaDokHand(mBaza, Glo, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))))

            mListaDokHans.ShowDialog(Me)
        Catch
            mListaDokHans = New frmListaDokHand(mBaza, Glo, CLng(Val(Tabelka(Tabelka.CurrentRowIndex, 0))))
            mListaDokHans.ShowDialog(Me)
        End Try

    End Sub

    Private Sub btProwizja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProwizja.Click
        Prowizje()
    End Sub


    Private Sub frmListaHandlowcow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Shortcuts: F2 adds, F3 chooses in pick mode, F4 edits, F8 deletes, F10 opens Prowizje
        ' and F12 opens the print menu.
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F3
                If myDataSet.Tables.Count < 1 Then Exit Sub
                If Uzyj Then UzyjC()
            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()
            Case Keys.F10
                Prowizje()
            Case Keys.F12
                ' The key event arguments are passed as the click arguments; the click handler
                ' uses only the sender.
                btWydruki_Click(btWydruki, e)
        End Select

    End Sub

    ''' <summary>
    ''' Restarting the timer on every key keeps the type-ahead text until the user pauses.
    ''' </summary>
    Private Sub frmListaHandlowcow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        czas.Enabled = False
        czas.Enabled = True

        If Sz = True Then Exit Sub

        ' Backspace removes the last character and refilters; for example, "Kow" becomes "Ko" and
        ' the filter is nazwa like '%Ko%'.
        If Asc(e.KeyChar) = 8 Then
            If Len(mSzukana) > 0 Then
                mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            End If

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
    ''' While the user types directly in lbSzukaj, this keeps mSzukana equal to its text and
    ''' refilters after each key.
    ''' </summary>
    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        If Not Asc(CStr(e.KeyCode)) = 13 Then
            mSzukana = lbSzukaj.Text
            Szukaj()
        End If
    End Sub

    ''' <summary>
    ''' Each button shows its second icon while the mouse button is held and its normal icon again
    ''' on release.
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

    Private Sub btSzukaj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btSzukaj.MouseDown
        btSzukaj.Image = My.Resources.icon_szukaj2
    End Sub

    Private Sub btSzukaj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btSzukaj.MouseUp
        btSzukaj.Image = My.Resources.icon_szukaj
    End Sub
End Class
