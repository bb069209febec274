' Handles the context menus, mouse clicks and key presses of the document grid Tabelka. Menu
' handlers read the document ID from column 0 of the current row, load it with cDok where needed,
' and open a child form (warranty, envelope, label or commissions) inside an MDI parent.
' Mouse-down sets up the payment menu items from the row's columns and then shows ContextMenu2,
' but only when mDanePodstawowe.Licencja is 1. Typed characters build the search text mSzukana,
' shown in lbSzukaj, and each change calls Szukaj. While lbSzukaj has focus, Sz is True and the
' form's key handler stops appending, so the box's own text drives the search.
Partial Public Class frmListaDok
    Inherits System.Windows.Forms.Form

    Private Sub mnuGwarancja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGwarancja.Click
        Dim mDok As cDok
        ' Nothing happens when no row is selected or when column 0 gives an ID of 0, which is also
        ' what Val returns for empty or non-numeric text.
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If
        If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
            Exit Sub
        End If
        mDok = New cDok(mBaza)
        mDok.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        ' The warranty form kept in Glo is reused between calls and rebuilt once it has been
        ' closed. If the reference is Nothing, reading IsDisposed throws, so the Catch branch
        ' creates the first instance.
        Try
            If Glo.mDokumentGw.IsDisposed = True Then
                Glo.mDokumentGw = Nothing
                Glo.mDokumentGw = New frmDokumentGw(mBaza, Glo)
                Glo.mDokumentGw.Wywolanie = Me
            End If
            Glo.mDokumentGw.Wywolanie = Me
            Glo.mDokumentGw.MdiParent = mDanePodstawowe._MDI
            ' A form that is still open is switched to the selected row's document. ID is taken
            ' from the row whenever it differs.
            If Glo.mDokumentGw.ID <> Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) Then
                Glo.mDokumentGw.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            End If
            ' Wywolanie and the MDI parent are set before Show, so the form knows its caller and
            ' opens inside the main window.
            Glo.mDokumentGw.Show()
            Glo.mDokumentGw.Odpal()
            Glo.mDokumentGw.ZPRO()
            Glo.mDokumentGw.Focus()
        Catch
            ' This branch also runs if Show, Odpal or ZPRO fails above. A new form then replaces
            ' the stored reference, and it is not explicitly focused.
            Glo.mDokumentGw = New frmDokumentGw(mBaza, Glo)
            Glo.mDokumentGw.MdiParent = mDanePodstawowe._MDI
            Glo.mDokumentGw.Wywolanie = Me

            Glo.mDokumentGw.ID = Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0))
            Glo.mDokumentGw.Show()
            Glo.mDokumentGw.Odpal()
            Glo.mDokumentGw.ZPRO()
        End Try

    End Sub
    ''' <summary>
    ''' Fills frmKoperta with both the recipient address and the contractor address from the
    ''' document. Unlike the warranty handler, a row ID of 0 is not rejected here.
    ''' </summary>
    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNadruknakoperte.Click
        Dim mDokument As cDok
        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If

        Dim mKoperta As New frmKoperta(mBaza, Glo)
        mDokument = New cDok(mBaza)
        mDokument.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        mKoperta.Odbiorca = mDokument.Odbiorca
        mKoperta.Odbiorca2 = mDokument.Odbiorca2
        mKoperta.UlicaOd = mDokument.UlicaOd
        mKoperta.KodPocztowyOd = mDokument.KodPocztowyOd
        mKoperta.MiejscowoscOd = mDokument.MiejscowoscOd
        mKoperta.Kontrahent = mDokument.NazwaK
        mKoperta.Ulica = mDokument.Ulica
        mKoperta.KodPocztowy = mDokument.KodPoczt
        mKoperta.Miejscowosc = mDokument.Miasto
        ' A separate recipient takes priority. For example, if Odbiorca is "", the boxes get
        ' NazwaK, Ulica, KodPoczt and Miasto, and txtOdbiorca2 keeps its default.
        If mDokument.Odbiorca <> "" Then
            mKoperta.txtOdbiorca.Text = mDokument.Odbiorca
            mKoperta.txtOdbiorca2.Text = mDokument.Odbiorca2
            mKoperta.txtUlO.Text = mDokument.UlicaOd
            mKoperta.txtKodPocztowyO.Text = mDokument.KodPocztowyOd
            mKoperta.txtMiastoO.Text = mDokument.MiejscowoscOd
        Else
            mKoperta.txtOdbiorca.Text = mDokument.NazwaK
            mKoperta.txtUlO.Text = mDokument.Ulica
            mKoperta.txtKodPocztowyO.Text = mDokument.KodPoczt
            mKoperta.txtMiastoO.Text = mDokument.Miasto
        End If
        mKoperta.MdiParent = Glo
        mKoperta.Show()
    End Sub
    ''' <summary>
    ''' If Licencja is anything other than 1, mouse-down does nothing, so no context menu appears.
    ''' </summary>
    Private Sub Tabelka_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tabelka.MouseDown
        Dim kp As Point
        If mDanePodstawowe.Licencja = 1 Then
            If Tabelka.CurrentRowIndex < 0 Then
                Exit Sub
            End If
            If Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)) = 0 Then
                Exit Sub
            End If
            ' Payment is enabled only when column 8 holds exactly "Nie". Any other text disables
            ' it.
            If Tabelka.Item(Tabelka.CurrentRowIndex, 8) = "Nie" Then
                mnuOplac.Enabled = True
            Else
                mnuOplac.Enabled = False
            End If

            ' Column 11 holds the document type ID, which cTypDok resolves to its abbreviation.
            ' For ZAM rows, column 12 equal to 1 hides both payment items; otherwise mnuOplac is
            ' relabelled as an advance invoice and the final invoice item is shown.
            If mDanePodstawowe.Zakupy = 1 Then
                Dim mTyp As cTypDok
                mTyp = New cTypDok(mBaza)
                mTyp.CzyJest(Convert.ToInt32(Tabelka.Item(Tabelka.CurrentRowIndex, 11)))
                If mTyp.Skrot = "ZAM" Then
                    If Tabelka.Item(Tabelka.CurrentRowIndex, 12) = 1 Then
                        Me.mnuFakturaKoncowa.Visible = False
                        Me.mnuOplac.Visible = False
                    Else
                        Me.mnuOplac.Visible = True
                        Me.mnuOplac.Text = "Faktura zaliczkowa"
                        Me.mnuFakturaKoncowa.Visible = True
                    End If
                Else
                    ' Restores the label and visibility that a previous ZAM row may have changed.
                    Me.mnuFakturaKoncowa.Visible = False
                    Me.mnuOplac.Visible = True
                    Me.mnuOplac.Text = "Opłać"
                End If
            End If

            ' Menu state is updated for every mouse button, but the menu opens only on a right
            ' click, at the cursor position inside the grid.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                kp = New Point(e.X, e.Y)
                Me.ContextMenu2.Show(sender, kp)
            End If
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Uses the same reuse-or-recreate pattern as the warranty form, and passes the selected row's
    ''' ID to odpal.
    ''' </summary>
    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProwizje.Click
        Try
            If mDokHand.IsDisposed = True Then
                mDokHand = Nothing
                mDokHand = New frmDokHand(mBaza, Glo, 0)
                mDokHand.MdiParent = Glo
            End If
            mDokHand.MdiParent = Glo
            mDokHand.Show()
            mDokHand.Focus()
            mDokHand.odpal(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        Catch
            mDokHand = New frmDokHand(mBaza, Glo, 0)
            mDokHand.MdiParent = Glo

            mDokHand.Show()
            mDokHand.odpal(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))

        End Try

    End Sub
    ''' <summary>
    ''' F5 and F6 both call KorektaC. F4, F5, F6 and F8 need at least one table loaded in myDataSet;
    ''' F2 does not.
    ''' </summary>
    Private Sub frmListaDok_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim kp As Point
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F5
                If myDataSet.Tables.Count < 1 Then Exit Sub
                KorektaC()
            Case Keys.F6
                If myDataSet.Tables.Count < 1 Then Exit Sub
                KorektaC()

            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                EdytujC()

            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()
            Case Keys.F12
                ' The print menu opens at an offset of (-20, 42) from btDrukuj.
                kp = New Point(-20, 42)
                Me.ContextMenu1.Show(Me.btDrukuj, kp)

        End Select
    End Sub
    Private Sub frmListaDok_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Disabling and then re-enabling the Windows Forms timer restarts its interval on every
        ' keystroke.
        czas.Enabled = False
        czas.Enabled = True
        If Sz = True Then Exit Sub
        ' Asc of the key character is compared with Keys.Back (8) and Keys.Enter (13), whose
        ' values match those character codes.
        If Asc(e.KeyChar) = Keys.Back Then
            ' Backspace removes the last character, so "abc" becomes "ab". With empty text it
            ' stays empty, and Szukaj still runs.
            If Len(mSzukana) > 0 Then
                mSzukana = Mid(mSzukana, 1, Len(mSzukana) - 1)
            End If
            lbSzukaj.Text = mSzukana
            Szukaj()
            Exit Sub
        End If
        ' Enter is ignored so it never gets into the search text.
        If Asc(e.KeyChar) = Keys.Enter Then Exit Sub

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

        ' While the box has focus, its whole text replaces mSzukana on each key release other than
        ' Enter.
        If e.KeyCode = Keys.Enter Then
            Exit Sub
        End If
        mSzukana = lbSzukaj.Text
        Szukaj()
        Exit Sub

    End Sub
    Private Sub mnuWDT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWDT.Click
        DodajWDT()
    End Sub
    ''' <summary>
    ''' Builds a label form with the same address-filling rules as the envelope handler, reusing the
    ''' mKoperta variable name for the frmEtykieta instance.
    ''' </summary>
    Private Sub MenuItem24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEtykieta.Click
        Dim mDokument As cDok

        If Tabelka.CurrentRowIndex < 0 Then
            Exit Sub
        End If

        Dim mKoperta As New frmEtykieta(mBaza, Glo)
        mDokument = New cDok(mBaza)
        mDokument.CzyJest(Val(Tabelka.Item(Tabelka.CurrentRowIndex, 0)))
        mKoperta.Odbiorca = mDokument.Odbiorca
        mKoperta.Odbiorca2 = mDokument.Odbiorca2
        mKoperta.UlicaOd = mDokument.UlicaOd
        mKoperta.KodPocztowyOd = mDokument.KodPocztowyOd
        mKoperta.MiejscowoscOd = mDokument.MiejscowoscOd
        mKoperta.Kontrahent = mDokument.NazwaK
        mKoperta.Ulica = mDokument.Ulica
        mKoperta.KodPocztowy = mDokument.KodPoczt
        mKoperta.Miejscowosc = mDokument.Miasto

        ' If Odbiorca is empty, the label falls back to the contractor's name and address, and
        ' txtOdbiorca2 is left unchanged.
        If mDokument.Odbiorca <> "" Then
            mKoperta.txtOdbiorca.Text = mDokument.Odbiorca
            mKoperta.txtOdbiorca2.Text = mDokument.Odbiorca2
            mKoperta.txtUlO.Text = mDokument.UlicaOd
            mKoperta.txtKodPocztowyO.Text = mDokument.KodPocztowyOd
            mKoperta.txtMiastoO.Text = mDokument.MiejscowoscOd
        Else
            mKoperta.txtOdbiorca.Text = mDokument.NazwaK
            mKoperta.txtUlO.Text = mDokument.Ulica
            mKoperta.txtKodPocztowyO.Text = mDokument.KodPoczt
            mKoperta.txtMiastoO.Text = mDokument.Miasto
        End If
        mKoperta.MdiParent = Glo
        mKoperta.Show()

    End Sub

End Class
