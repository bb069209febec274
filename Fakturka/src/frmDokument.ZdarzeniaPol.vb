' Handles keyboard, mouse and focus events for the document form's header fields and item grid.
' Keypress handlers filter what can be typed and, on Enter, move focus along a fixed chain
' (currency to rate to date to payment box, and receipt date to supplier document to payment box).
' Date boxes rewrite their text as a parsed date on leaving, or fall back to today. Rate, currency
' and gross/net changes call Przelicz to recompute, and function keys dispatch to add, change,
' delete and save.
Partial Public Class frmDokument
    Inherits System.Windows.Forms.Form

    Private Sub txtWplyw_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Assigning the text to a Date converts it with the current culture; unparsable text
            ' throws, which the Catch turns into today's date, and writing the Date back reformats
            ' valid input in the standard short-date form.
            Dim tempDate As Date = txtWplyw.Text
            txtWplyw.Text = tempDate
        Catch
            txtWplyw.Text = Now.Date
        End Try
    End Sub
    Private Sub txtDokDostawcy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDokDostawcy.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            Me.cbPlatnosc.Focus()
        End If


    End Sub
    Private Sub txtWplyw_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The empty Then branch lets digits, the hyphen and Backspace through; And binds tighter
        ' than Or, so the digit range is tested as one condition.
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "-" Or Asc(e.KeyChar) = Keys.Back Then
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            ' Setting Handled stops the Enter character from reaching the box before focus moves
            ' on.
            e.Handled = True
            txtDokDostawcy.Focus()
        Else
            e.Handled = True
        End If


    End Sub
    ''' <summary>
    ''' F4 and F8 are skipped when myDataSet has no tables, because changing or deleting needs
    ''' loaded data; F2 and F12 run regardless.
    ''' </summary>
    Private Sub frmDokument_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F2
                DodajC()
            Case Keys.F4
                If myDataSet.Tables.Count < 1 Then Exit Sub
                ZmienKlik()
            Case Keys.F8
                If myDataSet.Tables.Count < 1 Then Exit Sub
                UsunC()

            Case Keys.F12
                ZapiszKlik()
        End Select
    End Sub
    Private Sub txtZdnia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Same filter as the receipt date box, but Enter jumps to the payment box.
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = "-" Or Asc(e.KeyChar) = Keys.Back Then
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            Me.cbPlatnosc.Focus()
        Else
            e.Handled = True
        End If


    End Sub
    Private Sub txtZdnia_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim tempDate As Date = txtZdnia.Text
            txtZdnia.Text = tempDate
        Catch
            txtZdnia.Text = Now.Date
        End Try
    End Sub
    Private Sub txtKurs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKurs.KeyPress
        ' Allows digits, Backspace, the hyphen and the decimal separator from
        ' mDanePodstawowe.Przecinek.
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = mDanePodstawowe.Przecinek Or Asc(e.KeyChar) = Keys.Back Or e.KeyChar = "-" Then
            ' InStr returns the separator's position, or 0 if it is absent; with text "4,2" and a
            ' comma typed, InStr gives 2, which And True leaves nonzero, so the second separator
            ' is rejected.
            If (InStr(txtKurs.Text, mDanePodstawowe.Przecinek) And (e.KeyChar = mDanePodstawowe.Przecinek)) Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtZdnia.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtWaluta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWaluta.KeyPress
        ' Enter only moves focus; every other key is accepted unfiltered.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtKurs.Focus()
        End If
    End Sub
    Private Sub txtKurs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtKurs.Leave
        ' An empty or "0" rate is replaced with 1, so the rate used by the recalculation is never
        ' blank or zero.
        If txtKurs.Text = "" Or txtKurs.Text = "0" Then
            txtKurs.Text = 1
        End If
        ' The recalculation runs only when the text differs from mKursPoprzedni, so leaving the
        ' box unchanged costs nothing.
        If mKursPoprzedni <> txtKurs.Text Then
            Przelicz()
        End If

    End Sub
    Private Sub txtDataSp_KeyPress_1(
                  ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataSp.KeyPress

    End Sub
    Private Sub cbCzyBrutto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCzyBrutto.SelectedIndexChanged
        ' Nothing happens until the item table exists and has rows, because the grid's table style
        ' is read only in that case.
        If tTabela IsNot Nothing Then
            If tTabela.Rows.Count > 0 Then
                Przelicz()
                Dim style1 As DataGridTableStyle = Me.grid.TableStyles(0)

                ' Index 0 shows columns 11 and 7 at width 100 and hides 12 and 8 with width 0; any
                ' other index swaps them, and width 0 hides a column while keeping the column
                ' indexes stable.
                If cbCzyBrutto.SelectedIndex = 0 Then
                    'DataGridLabelColumn with the index of the column whose width you want to change.
                    'the datacvolumen is usadw to get access to the grid's columns and modify the width
                    Dim dc1 As New DataGridLabelColumn
                    dc1 = style1.GridColumnStyles(11)
                    dc1.Width = 100
                    Dim dc2 As New DataGridLabelColumn
                    dc2 = style1.GridColumnStyles(12)
                    dc2.Width = 0
                    'DataGridLabelColumn with the index of the column whose width you want to change.
                    'the datacvolumen is usadw to get access to the grid's columns and modify the width
                    Dim dc3 As New DataGridLabelColumn
                    dc3 = style1.GridColumnStyles(7)
                    dc3.Width = 100
                    Dim dc4 As New DataGridLabelColumn
                    dc4 = style1.GridColumnStyles(8)
                    dc4.Width = 0

                Else
                    'DataGridLabelColumn with the index of the column whose width you want to change.
                    'the datacvolumen is usadw to get access to the grid's columns and modify the width
                    Dim dc1 As New DataGridLabelColumn
                    dc1 = style1.GridColumnStyles(11)
                    dc1.Width = 0
                    Dim dc2 As New DataGridLabelColumn
                    dc2 = style1.GridColumnStyles(12)
                    dc2.Width = 100
                    'DataGridLabelColumn with the index of the column whose width you want to change.
                    'the datacvolumen is usadw to get access to the grid's columns and modify the width
                    Dim dc3 As New DataGridLabelColumn
                    dc3 = style1.GridColumnStyles(7)
                    dc3.Width = 0
                    Dim dc4 As New DataGridLabelColumn
                    dc4 = style1.GridColumnStyles(8)
                    dc4.Width = 100
                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns the Id that cTypDok holds after CzyJest runs for the given abbreviation.
    ''' </summary>
    Protected Function JakiTyp(ByVal typ As String) As Long
        Dim mTyp As New cTypDok(mBaza)
        mTyp.Skrot = typ
        mTyp.CzyJest()
        Return mTyp.Id
    End Function
    Private Sub PoprawZapłaconoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoprawZapłaconoToolStripMenuItem.Click
        ' Unlocks the paid amount for manual correction; it is reached from the context menu
        ' below.
        txtZaplacono.Enabled = True
    End Sub
    Private Sub Zapłacono_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Zapłacono.MouseDown
        ' The right-button test is compared to True again; the menu opens only when
        ' mDanePodstawowe.Zakupy is 1.
        If e.Button = Windows.Forms.MouseButtons.Right = True Then
            If mDanePodstawowe.Zakupy = 1 Then
                ' Store the mouse coordinates.
                Dim loc As New Point(e.X, e.Y)

                ' The point is relative to the clicked control, so the menu appears where the
                ' mouse was pressed.
                ContextMenuStrip1.Show(CType(sender, Control), loc)

            End If

        End If
    End Sub
    Private Sub txtWaluta_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWaluta.Leave
        ' Unlike the rate box, leaving the currency box always recalculates, even when nothing
        ' changed.
        Me.Przelicz()
    End Sub
End Class
