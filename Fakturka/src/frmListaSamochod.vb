' Shows the cars from the Samochod table in a read-only grid, loaded through an ADO recordset into
' a DataSet table named "Customers" that the grid is bound to. Adding, editing or double-clicking
' opens a frmSamochod dialog, and when it reports Zapisane the values are written straight into
' the bound table or grid cells instead of reloading. Deleting goes through cSamochod.Usun. Typing
' on the form filters the rows by registration number or make. When Uzyj is set, choosing a row
' stores its id in mId_ and closes the form, so the caller reads mId_ afterwards; window geometry
' and column widths persist per user through mDanePodstawowe.mParametry.
Imports PoleTekstowe
Imports System.Data.OleDb
Imports ADODB

Public Class frmListaSamochod
    Inherits System.Windows.Forms.Form

    Private mBaza As cBaza
    Private Glo As Object
    Private myDataSet As System.Data.DataSet
    Private mSzukana As String
    Private mSzukana2 As String
    Private Id As Long
    ''' <summary>
    ''' One car dialog is kept and reused across add, edit and double-click; it starts as Nothing,
    ''' so the first IsDisposed check in each of those paths throws and the Catch branch creates the
    ''' dialog.
    ''' </summary>
    Private mSamochod As frmSamochod
    Private m_Id As Long
    ''' <summary>
    ''' Picker mode: when True, double-click returns the selected id through mId_ instead of opening
    ''' the edit dialog.
    ''' </summary>
    Private mUzyj As Boolean

    Public Property Uzyj() As Boolean
        Get
            Uzyj = mUzyj
        End Get
        Set(ByVal Value As Boolean)
            mUzyj = Value
        End Set
    End Property

    ''' <summary>
    ''' True while the search box has focus; the form's KeyPress handler then leaves the typing to
    ''' the box's own KeyUp handler.
    ''' </summary>
    Private Sz As Boolean
    Private currentLine As Long

    ''' <summary>
    ''' Result of picker mode: holds the id of the chosen car after UzyjC or a double-click closes
    ''' the form; otherwise it keeps whatever value it had before (0 unless set).
    ''' </summary>
    Public Property mId_() As Long
        Get
            mId_ = m_Id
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
        ' The data is bound to "Customers" before StylTabeli adds a style with the same
        ' MappingName, and the grid applies that style because the names match.
        NoweDane()
        StylTabeli()
        ' The form sees key events before the grid does; the F-key shortcuts and type-to-search
        ' depend on this.
        KeyPreview = True
    End Sub

    ''' <summary>
    ''' Reloads all cars ordered by registration number, replacing the previous DataSet. Rows added
    ''' locally and any row filter on the old view are therefore discarded by a refresh.
    ''' </summary>
    Sub NoweDane()
        Dim ADORst As New ADODB.Recordset
        Dim MyDataAdapter As New OleDbDataAdapter

        ' Glo is late-bound; its conect member supplies the ADO connection. A forward-only,
        ' read-only cursor is enough because Fill reads the recordset once.
        ADORst.Open("select * from Samochod order by nrrej ", Glo.conect, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            myDataSet = New DataSet
        Catch
        End Try
        ' The ADO Recordset overload of OleDbDataAdapter.Fill creates the "Customers" table that
        ' StylTabeli and Szukaj refer to by name.
        MyDataAdapter.Fill(myDataSet, ADORst, "Customers")
        Tabelka.Focus()
        Tabelka.SetDataBinding(myDataSet, "Customers")
    End Sub

    Private Sub btDrukuj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDrukuj.Click
        Dim pt As New Point(-20, 42)
        ' The point is relative to the button, so the print menu opens just below it and 20 pixels
        ' to its left.
        ContextMenu1.Show(sender, pt)
    End Sub

    Private Sub btDodaj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        DodajC()
    End Sub

    ''' <summary>
    ''' Opens the car dialog for a new car and, if the dialog reports it saved, appends a matching
    ''' row to the bound table. The new row is appended at the end of the table, so it sits outside
    ''' registration-number order until the next NoweDane.
    ''' </summary>
    Private Sub DodajC()
        Try
            If mSamochod.IsDisposed Then
                mSamochod = Nothing
                mSamochod = New frmSamochod(mBaza, Glo)
            End If
            mSamochod = New frmSamochod(mBaza, Glo)
            mSamochod.ShowDialog(Me)
        Catch
            mSamochod = New frmSamochod(mBaza, Glo)
            mSamochod.ShowDialog(Me)

        End Try

        If mSamochod.Zapisane Then
            Dim nRow As DataRow = myDataSet.Tables.Item(0).NewRow
            nRow("nrrej") = mSamochod.NrRej
            nRow("pojemnosc") = mSamochod.Pojemnosc
            nRow("cena") = mSamochod.Wartosc
            nRow("marka") = mSamochod.Marka
            Dim s As New cSamochod(mBaza)
            ' The dialog does not hand back the new database id, so it is looked up by
            ' registration number through cSamochod.CzyJest and copied into the hidden id column.
            s.CzyJest(mSamochod.NrRej)
            nRow("id") = s.Id
            myDataSet.Tables.Item(0).Rows.Add(nRow)
        End If

    End Sub

    Private Sub btUsun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()
    End Sub
    ''' <summary>
    ''' Grid column indices follow StylTabeli: 0 is the hidden id, 1 make, 2 registration, 3
    ''' capacity, 4 rate. Rows whose id reads as 0 are ignored here and in the other row actions.
    ''' </summary>
    Private Sub UsunC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć wybrany samochód " & Tabelka.Item(Tabelka.CurrentRowIndex, 1) & " - " & Tabelka.Item(Tabelka.CurrentRowIndex, 2) & "?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Dim del As New cSamochod(mBaza)
            If del.Usun(CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))) = True Then
                ' On a successful delete, only the current bound row is removed locally, so the
                ' list does not have to be reloaded.
                myDataSet.Tables(0).Rows.Remove(CType(BindingContext(Tabelka.DataSource, Tabelka.DataMember).Current, DataRowView).Row)
                Tabelka.Focus()
            End If
        End If
    End Sub

    Sub Odswierz()
        NoweDane()
        StylTabeli()
    End Sub

    Private Sub Tabelka_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.CurrentCellChanged
        ' Keeps the whole row of the current cell highlighted, since the grid is used as a row
        ' picker.
        Tabelka.Select(Tabelka.CurrentRowIndex)
    End Sub

    Private Sub btEdycja_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEdycja.Click
        EdytujC()
    End Sub
    Private Sub EdytujC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Try
            If mSamochod.IsDisposed Then
                mSamochod = Nothing
                mSamochod = New frmSamochod(mBaza, Glo)
            Else
                ' A dialog that is still alive is given ID 0 first, so the check below always
                ' loads the currently selected car rather than the one shown last time.
                mSamochod.ID = 0
            End If
            If mSamochod.ID = 0 Then
                mSamochod.ID = CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            End If
            mSamochod.ShowDialog(Me)
        Catch
            mSamochod = New frmSamochod(mBaza, Glo)
            If mSamochod.ID = 0 Then
                mSamochod.ID = CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            End If
            mSamochod.ShowDialog(Me)
        End Try
        If mSamochod.Zapisane Then
            Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mSamochod.NrRej
            Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mSamochod.Marka
            Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mSamochod.Pojemnosc
            ' The rate is written back with four decimals in the current culture, e.g. 12.5
            ' becomes "12.5000".
            Tabelka.Item(Tabelka.CurrentRowIndex, 4) = Format(mSamochod.Wartosc, "0.0000")
        End If

    End Sub
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'podglad
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' Builds a cDrukujGW for the selected car's id and shows its preview; MenuItem7 prints it
        ' through the same class.
        Dim d As New cDrukujGW(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        d.Podglad()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        'drukuj
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim d As New cDrukujGW(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        d.Drukuj()
    End Sub

    Private Sub Tabelka_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Tabelka.KeyUp
        If myDataSet.Tables.Count < 1 Then Exit Sub
        If e.KeyCode = Windows.Forms.Keys.Up Then
            If Tabelka.CurrentRowIndex = 0 Then
                Tabelka.Select(0)
            End If
        End If
        If e.KeyCode = Windows.Forms.Keys.Down Then
            If Tabelka.CurrentRowIndex = myDataSet.Tables.Count - 1 Then
                Tabelka.Select(myDataSet.Tables.Count - 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Filters the table's default view so that either the registration number or the make starts
    ''' with the typed text. Typing "WA" yields nrrej like 'WA%' or marka like 'WA%'.
    ''' </summary>
    Private Sub Szukaj()

        Dim pole As String = "nazwa"

        mSzukana2 = mSzukana
        Dim wzor As String = WzorLike(lbSzukaj.Text)
        myDataSet.Tables("Customers").DefaultView.RowFilter = "nrrej like '" & wzor & "%' or marka like '" & wzor & "%'"
        ' Rebinding to the DefaultView makes the grid show only the filtered rows.
        Tabelka.DataSource = myDataSet.Tables("Customers").DefaultView
    End Sub

    ''' <summary>
    ''' Makes user text literal inside a RowFilter LIKE pattern. Wildcards and brackets are wrapped
    ''' in brackets and a quote is doubled, so "O'K*" becomes "O''K[*]" and cannot end the quoted
    ''' string or act as a wildcard.
    ''' </summary>
    Private Function WzorLike(ByVal tekst As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each ch As Char In tekst
            Select Case ch
                Case "["c, "]"c, "*"c, "%"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Sub Tabelka_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabelka.DoubleClick
        'podglad
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        ' In picker mode a double-click acts like UzyjC; otherwise it opens the selected car for
        ' editing, the same way EdytujC does.
        If Uzyj = True Then
            mId_ = CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
            Close()
        Else
            Try
                If mSamochod.IsDisposed Then
                    mSamochod = Nothing
                    mSamochod = New frmSamochod(mBaza, Glo)
                End If
                mSamochod.ID = CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
                mSamochod.ShowDialog(Me)
            Catch
                mSamochod = New frmSamochod(mBaza, Glo)
                mSamochod.ID = CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
                mSamochod.ShowDialog(Me)
            End Try
            If mSamochod.Zapisane Then
                Tabelka.Item(Tabelka.CurrentRowIndex, 2) = mSamochod.NrRej
                Tabelka.Item(Tabelka.CurrentRowIndex, 1) = mSamochod.Marka
                Tabelka.Item(Tabelka.CurrentRowIndex, 3) = mSamochod.Pojemnosc
                Tabelka.Item(Tabelka.CurrentRowIndex, 4) = Format(mSamochod.Wartosc, "0.0000")
            End If
        End If

    End Sub

    Private Sub frmListaSamochod_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Restores the window geometry saved for this user under the ...LS keys.
            .Height = mDanePodstawowe.mParametry.CzyJest("heightLS", mDanePodstawowe.idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthLS", mDanePodstawowe.idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftLS", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topLS", mDanePodstawowe.idUzytkownik)
            ' Small or unset saved sizes are replaced by defaults of 600 by 500 so the form never
            ' opens too small to use.
            If Me.Width <= 200 Then .Width = 600
            If Me.Height <= 50 Then .Height = 500
        End With
    End Sub

    Private Sub frmListaSamochod_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Geometry is saved only for a normal window, so minimized or maximized bounds are never
        ' stored. Leaving here also skips saving the column widths below.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightLS", .Height, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthLS", .Width, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftLS", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topLS", .Top, mDanePodstawowe.idUzytkownik)
        End With
        ' Only the four visible columns are stored as ls1 to ls4; the hidden id column keeps width
        ' 0.
        mDanePodstawowe.mParametry.Zapisz("ls1", Tabelka.TableStyles.Item(0).GridColumnStyles.Item(1).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ls2", Tabelka.TableStyles.Item(0).GridColumnStyles.Item(2).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ls3", Tabelka.TableStyles.Item(0).GridColumnStyles.Item(3).Width, mDanePodstawowe.idUzytkownik)
        mDanePodstawowe.mParametry.Zapisz("ls4", Tabelka.TableStyles.Item(0).GridColumnStyles.Item(4).Width, mDanePodstawowe.idUzytkownik)

    End Sub

    Private Sub StylTabeli()
        ' Any error while building the style or reading saved widths is skipped silently, and the
        ' remaining steps still run.
        On Error Resume Next

        Dim KStyleColumn2, KStyleColumn3, KStyleColumn4, KStyleColumn5 As DataGridTextBoxColumn
        Dim S As DataGridTableStyle
        S = New DataGridTableStyle()
        S.MappingName = "Customers"
        If mDanePodstawowe.KolowanieTabeli = True Then
            S.AlternatingBackColor = Color.LightGray
        End If
        S.ReadOnly = True
        S.RowHeadersVisible = False
        KStyleColumn2 = New DataGridLabelColumn()
        KStyleColumn2.MappingName = "id"
        KStyleColumn2.HeaderText = "id"
        ' Width 0 hides the id but keeps it as column 0, which every Tabelka.Item(row, 0) lookup
        ' relies on.
        KStyleColumn2.Width = 0
        S.GridColumnStyles.Add(KStyleColumn2)

        KStyleColumn2 = New DataGridLabelColumn()
        KStyleColumn2.MappingName = "marka"
        KStyleColumn2.HeaderText = "Marka"
        KStyleColumn2.NullText = ""
        KStyleColumn2.Width = 100
        S.GridColumnStyles.Add(KStyleColumn2)

        KStyleColumn3 = New DataGridLabelColumn()
        KStyleColumn3.MappingName = "nrrej"
        KStyleColumn3.HeaderText = "Nr rejestracyjny"
        KStyleColumn3.Width = 100
        KStyleColumn3.NullText = ""
        S.GridColumnStyles.Add(KStyleColumn3)

        KStyleColumn4 = New DataGridLabelColumn()
        KStyleColumn4.MappingName = "pojemnosc"
        KStyleColumn4.HeaderText = "Pojemność"
        KStyleColumn4.Width = 100
        KStyleColumn4.NullText = ""
        S.GridColumnStyles.Add(KStyleColumn4)


        KStyleColumn5 = New DataGridLabelColumn
        KStyleColumn5.MappingName = "cena"
        KStyleColumn5.HeaderText = "Stawka"
        KStyleColumn5.Width = 100
        KStyleColumn5.NullText = ""
        S.GridColumnStyles.Add(KStyleColumn5)
        ' Clearing first matters on refresh: the grid's style collection rejects a second style
        ' with the same MappingName.
        Tabelka.TableStyles.Clear()
        Tabelka.TableStyles.Add(S)
        ' A saved width replaces the default of 100 only when it is greater than zero.
        If mDanePodstawowe.mParametry.CzyJest("ls1", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(1).Width = mDanePodstawowe.mParametry.CzyJest("ls1", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("ls2", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(2).Width = mDanePodstawowe.mParametry.CzyJest("ls2", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("ls3", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(3).Width = mDanePodstawowe.mParametry.CzyJest("ls3", mDanePodstawowe.idUzytkownik)
        End If
        If mDanePodstawowe.mParametry.CzyJest("ls4", mDanePodstawowe.idUzytkownik) > 0 Then
            Tabelka.TableStyles.Item(0).GridColumnStyles.Item(4).Width = mDanePodstawowe.mParametry.CzyJest("ls4", mDanePodstawowe.idUzytkownik)
        End If
    End Sub


    Private Sub MenuItem14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        Dim h As New cHtml(mBaza, CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))), Glo)
        h.Drukuj()

    End Sub

    ''' <summary>
    ''' Fires after a pause in typing, because each key press restarts the timer. It clears the
    ''' search text but does not call Szukaj, so the last filter stays until the next key starts a
    ''' new search from empty.
    ''' </summary>
    Private Sub czas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles czas.Tick
        mSzukana = ""
        lbSzukaj.Text = ""
        czas.Enabled = False
    End Sub

    Private Sub btUzyj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btUzyj.Click
        UzyjC()
    End Sub

    ''' <summary>
    ''' Returns the selected car's id through mId_ and closes the form; nothing happens when no
    ''' valid row is selected.
    ''' </summary>
    Private Sub UzyjC()
        If Tabelka.CurrentRowIndex < 0 Then Exit Sub
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then Exit Sub
        mId_ = CLng(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        Me.Close()
    End Sub

    Private Sub frmListaSamochod_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F2 adds, F3 picks, F4 edits and F8 deletes. F4 and F8 need the table to exist, and F9 to
        ' F12 do nothing.
        Select Case e.KeyCode

            Case Keys.F2 'f2
                DodajC()

            Case Keys.F3 'f3
                UzyjC()

            Case Keys.F4 'f4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()

            Case Keys.F8 'f8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()

            Case Keys.F9 'f9

            Case Keys.F10 'f10

            Case Keys.F11 'f11

            Case Keys.F12 'f12


        End Select
    End Sub

    Private Sub frmListaSamochod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Switching the timer off and on restarts its interval, so the search resets only after
        ' typing pauses.
        czas.Enabled = False
        czas.Enabled = True
        If Sz = True Then Exit Sub
        ' Backspace (8) drops the last character, so "AB" becomes "A" and the filter is reapplied.
        ' An empty search stays empty.
        If Asc(e.KeyChar) = 8 Then
            If Len(mSzukana) > 0 Then mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            lbSzukaj.Text = mSzukana
            Szukaj()
            Exit Sub
        End If
        ' Enter (13) is not added to the search text.
        If Asc(e.KeyChar) = 13 Then
            Exit Sub
        End If
        mSzukana = mSzukana & e.KeyChar
        lbSzukaj.Text = mSzukana

        Szukaj()

    End Sub

    Private Sub lbSzukaj_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Leave
        Sz = False
    End Sub

    Private Sub lbSzukaj_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbSzukaj.Enter
        Sz = True
    End Sub

    Private Sub lbSzukaj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSzukaj.KeyUp
        ' Keys typed in the search box are not handled by the form's KeyPress, because Sz is set
        ' while the box has focus. This handler takes the box's whole text as the search instead.
        If Asc(CStr(e.KeyCode)) = 13 Then
            Exit Sub
        End If
        mSzukana = lbSzukaj.Text
        Szukaj()
    End Sub


    Private Sub btUzyj_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btUzyj.MouseDown

    End Sub
End Class
