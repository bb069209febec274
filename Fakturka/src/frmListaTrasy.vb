' Shows the routes from the trasy table in a read-only grid and lets the user add, edit, delete,
' print and pick one. The constructor loads rows through an ADODB recordset into a DataSet table
' named Customers, then applies a grid style mapped to that same name; Odswierz repeats both
' steps. Add, edit and double-click open a frmTrasy dialog held in mTrasy. After a save they
' either reload the list or patch the edited row in place. Typing anywhere on the form builds a
' prefix filter on opis, which a timer clears after a pause. When Uzyj is set, choosing a row
' stores its id in mId_ and closes the form for the caller to read.
Option Explicit On 
Imports System.Data.OleDb
Public Class frmListaTrasy
    Inherits System.Windows.Forms.Form
    Private mBaza As cBaza
    ''' <summary>
    ''' Late-bound object whose conect member supplies the connection used by the recordset in
    ''' NoweDane.
    ''' </summary>
    Private Glo As Object
    Private myDataSet As New DataSet("myDataSet")
    Private mSzukana As String
    Private mSzukana2 As String
    Private Id As Long
    ''' <summary>
    ''' Dialog reused between calls; it starts as Nothing, so the first IsDisposed check in DodajC,
    ''' EdytujC or Tabelka_DoubleClick throws and the Catch branch builds and shows a new one.
    ''' </summary>
    Private mTrasy As frmTrasy
    Private m_Id As Long
    Private mUzyj As Boolean
    ''' <summary>
    ''' True while lbSzukaj has focus, so the form-level KeyPress leaves typing to the box itself
    ''' and lbSzukaj_KeyUp handles the filter instead.
    ''' </summary>
    Private Sz As Boolean
    Private currentLine As Long

    ''' <summary>
    ''' When True the form works as a picker: double-click, btUzyj or F3 store the selected id in
    ''' mId_ and close the form.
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
    ''' Set only by UzyjC and Tabelka_DoubleClick just before the form closes, so a caller reads it
    ''' after the form is gone.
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
    ''' InitializeComponent must create Tabelka before NoweDane binds to it, and StylTabeli runs
    ''' after the Customers table exists. KeyPreview lets the form's KeyDown and KeyPress see keys
    ''' before the grid, which drives the shortcuts and the search.
    ''' </summary>
    Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        InitializeComponent()
        NoweDane()
        StylTabeli()
        Me.KeyPreview = True
    End Sub

    Sub NoweDane()

        Dim rekordy As New ADODB.Recordset
        Dim myDataAdapter As New OleDbDataAdapter
        ' A forward-only, read-only cursor is enough because the adapter reads it once; rows
        ' arrive sorted by opis.
        rekordy.Open("select * from trasy order by opis ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            ' Replacing the DataSet discards the previous rows and any RowFilter set by Szukaj, so
            ' a reload shows the full list again.
            myDataSet = New DataSet
        Catch

        End Try
        ' The table name Customers must match the MappingName in StylTabeli and the name used by
        ' Szukaj, or neither the style nor the filter applies.
        myDataAdapter.Fill(myDataSet, rekordy, "Customers")
        Tabelka.Focus()
        Tabelka.SetDataBinding(myDataSet, "Customers")


    End Sub
    Private Sub btDrukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        ' The offset places the context menu slightly left of and below the button's top-left
        ' corner.
        Dim p As New Point(-20, 42)
        ContextMenu1.Show(sender, p)
    End Sub

    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub
    ''' <summary>
    ''' A fresh frmTrasy is shown for every new route, and the whole list is then reloaded so a new
    ''' row appears in opis order.
    ''' </summary>
    Private Sub DodajC()
        Try
            If mTrasy.IsDisposed Then
                mTrasy = Nothing
                mTrasy = New frmTrasy(mBaza, Glo)
            End If

            mTrasy = New frmTrasy(mBaza, Glo)
            mTrasy.ShowDialog(Me)
        Catch
            mTrasy = New frmTrasy(mBaza, Glo)
            mTrasy.ShowDialog(Me)
        End Try
        NoweDane()
        If mTrasy.Zapisane Then

        End If
    End Sub

    Private Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub
    Private Sub UsunC()
        ' Column 0 is the hidden id column set up in StylTabeli; an id that Val reads as 0 means
        ' there is no real row, so nothing is deleted.
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybraną trasę " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 2) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim mTrasa As New cTrasy(mBaza)
            ' The row is dropped from the local table only after the database delete reports
            ' success. It is found through the binding's current DataRowView, which avoids a full
            ' reload.
            If mTrasa.Usun(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))) = True Then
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
        ' Selecting the current row makes the grid highlight whole rows rather than a single cell.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub
    ''' <summary>
    ''' A reused dialog has its ID reset to 0 so the following line loads the selected row's id.
    ''' After a save, Km and opis are written back to grid columns 2 and 1 instead of reloading the
    ''' list.
    ''' </summary>
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Try
            If mTrasy.IsDisposed Then
                mTrasy = Nothing
                mTrasy = New frmTrasy(mBaza, Glo)
            Else
                mTrasy.ID = 0

            End If
            If mTrasy.ID = 0 Then mTrasy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mTrasy.ShowDialog(Me)
        Catch
            mTrasy = New frmTrasy(mBaza, Glo)
            If mTrasy.ID = 0 Then mTrasy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            mTrasy.ShowDialog(Me)
        End Try
        If mTrasy.Zapisane Then
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mTrasy.Km
            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mTrasy.opis
        End If
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' Both print items pass the selected route id to cDrukujGW; this one calls Podglad and
        ' MenuItem7 calls Drukuj.
        Dim drukuj As New cDrukujGW(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        drukuj.Podglad()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim drukuj As New cDrukujGW(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        drukuj.Drukuj()
    End Sub
    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        ' There is nothing to move through before any table has been loaded.
        If myDataSet.Tables.Count < 1 Then Exit Sub
        If e.KeyCode = Keys.Up Then
            If Tabelka.CurrentRowIndex = 0 Then
                Tabelka.Select(0)
            End If
        End If
        If e.KeyCode = Keys.Down Then
            If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then
                Tabelka.Select(myDataSet.Tables.Count - 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The filter is built from lbSzukaj.Text, so callers update the box first. For example, typing
    ''' K then r gives opis like 'Kr%'.
    ''' </summary>
    Private Sub Szukaj()
        Dim kolumna As String
        kolumna = "nazwa"

        mSzukana2 = mSzukana
        ' Prefix match on the description. Quotes are doubled so an apostrophe cannot break the
        ' filter expression, e.g. O'Brien becomes opis like 'O''Brien%'. LIKE wildcards and
        ' brackets match literally.
        myDataSet.Tables("Customers").DefaultView.RowFilter = "opis like '" & frmListaTowarow.EscapeLike(lbSzukaj.Text) & "%' "
        ' Binding the grid to the DefaultView makes it show only the rows that pass the RowFilter.
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub
    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' In picker mode a double-click returns the id; otherwise it opens the route for editing,
        ' just as EdytujC does.
        If Uzyj = True Then
            mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Me.Close()
        Else
            Try
                If mTrasy.IsDisposed Then
                    mTrasy = Nothing
                    mTrasy = New frmTrasy(mBaza, Glo)
                End If
                mTrasy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                mTrasy.ShowDialog(Me)
            Catch
                mTrasy = New frmTrasy(mBaza, Glo)
                mTrasy.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
                mTrasy.ShowDialog(Me)
            End Try
            If mTrasy.Zapisane Then
                Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mTrasy.Km
                Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mTrasy.opis

            End If
        End If

    End Sub

    ''' <summary>
    ''' Restores the per-user size and position saved on close. A width of 200 or less becomes 600
    ''' and a height of 50 or less becomes 500, so a stored width of 150 opens at 600.
    ''' </summary>
    Private Sub frmListaTrasy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Height = mDanePodstawowe.mParametry.CzyJest("heightLtr", mDanePodstawowe.idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthLtr", mDanePodstawowe.idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftLtr", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topLtr", mDanePodstawowe.idUzytkownik)
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With
    End Sub

    Private Sub frmListaTrasy_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Sizes are stored only from the Normal state, so closing while maximized or minimized
        ' leaves both the saved geometry and the column widths unchanged.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLtr", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLtr", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftLtr", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLtr", .Top, mDanePodstawowe.idUzytkownik)
        End With
        ' These are the widths of the Trasa and Ilość km columns; index 0 is the hidden id column.
        mDanePodstawowe.mParametry.Zapisz("ltr1", Tabelka.TableStyles(0).GridColumnStyles(1).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ltr2", Tabelka.TableStyles(0).GridColumnStyles(2).Width, mDanePodstawowe.idUzytkownik)
    End Sub
    Private Sub StylTabeli()
        ' An error in any styling step is skipped and execution continues with the next line.
        On Error Resume Next
        Dim myGridstyle1 As New DataGridTableStyle
        Dim idCol As DataGridLabelColumn
        Dim itemlist1 As DataGridLabelColumn
        Dim itemlist2 As DataGridLabelColumn
        myGridstyle1.MappingName = "Customers"
        If mDanePodstawowe.KolowanieTabeli Then
            myGridstyle1.AlternatingBackColor = Color.LightGray
        End If
        myGridstyle1.ReadOnly = True
        myGridstyle1.RowHeadersVisible = False

        idCol = New DataGridLabelColumn
        idCol.MappingName = "id"
        idCol.HeaderText = "id"
        ' Zero width hides the id but keeps it at column 0, where every handler reads it with
        ' Tabelka.Item(row, 0).
        idCol.Width = 0
        myGridstyle1.GridColumnStyles.Add(idCol)

        itemlist1 = New DataGridLabelColumn
        itemlist1.MappingName = "opis"
        itemlist1.HeaderText = "Trasa"
        itemlist1.NullText = ""
        itemlist1.Width = 200
        myGridstyle1.GridColumnStyles.Add(itemlist1)

        itemlist2 = New DataGridLabelColumn
        itemlist2.MappingName = "km"
        itemlist2.HeaderText = "Ilość km"
        itemlist2.Width = 100
        itemlist2.NullText = ""
        myGridstyle1.GridColumnStyles.Add(itemlist2)

        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(myGridstyle1)
        ' Saved widths replace the defaults only when positive; a stored 0 keeps the default of
        ' 200 for Trasa.
        If mDanePodstawowe.mParametry.CzyJest("ltr1", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles(1).Width = mDanePodstawowe.mParametry.CzyJest("ltr1", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("ltr2", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles(0).GridColumnStyles(2).Width = mDanePodstawowe.mParametry.CzyJest("ltr2", mDanePodstawowe.idUzytkownik)
        End If
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim drukuj As New cHtml(mBaza, Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)), Glo)
        drukuj.Drukuj()

    End Sub

    ''' <summary>
    ''' Fires after a pause in typing; it clears the search text and stops itself until KeyPress
    ''' restarts it.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub


    ''' <summary>
    ''' This is the same picker exit as the double-click path, triggered by btUzyj or F3.
    ''' </summary>
    Private Sub UzyjC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        mId_ = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
        Me.Close()
    End Sub
    Private Sub btUzyj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUzyj.Click
        UzyjC()

    End Sub

    Private Sub frmListaTrasy_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F2 adds, F3 picks, F4 edits and F8 deletes; F9 to F12 are caught but do nothing.
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F3
                UzyjC()
            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()
            Case Keys.F9
            Case Keys.F10
            Case Keys.F11
            Case Keys.F12
        End Select
    End Sub

    Private Sub frmListaTrasy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Turning the timer off and on restarts its interval, so the search is cleared only after
        ' a pause following the last key.
        czas.Enabled = False
        czas.Enabled = True
        If Sz Then Exit Sub
        ' Backspace trims one character, so Krak becomes Kra; Enter is ignored; any other
        ' character is appended. The filter reruns in both the backspace and append cases.
        If Asc(e.KeyChar) = 8 Then
            If Len(mSzukana) > 0 Then
                mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            End If
            lbSzukaj.Text = mSzukana
            Szukaj()
        ElseIf Asc(e.KeyChar) = 13 Then
        Else
            mSzukana &= e.KeyChar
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

    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        ' Rereads the whole box text on each key release, so edits made inside the box, such as
        ' deleting from the middle, reach the filter.
        If Asc(e.KeyCode) = 13 Then
        Else
            mSzukana = lbSzukaj.Text
            Szukaj()
        End If
    End Sub

    ''' <summary>
    ''' Each MouseDown and MouseUp pair swaps its button to the pressed icon and back.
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

    Private Sub btUzyj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUzyj.MouseDown
        btUzyj.Image = My.Resources.icon_uzyj2
    End Sub

    Private Sub btUzyj_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUzyj.MouseUp
        btUzyj.Image = My.Resources.icon_uzyj

    End Sub
End Class
