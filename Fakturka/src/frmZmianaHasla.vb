''' <summary>
''' Changes the logged-in user's password. btOk loads the user named nUzytkownik from mBaza,
''' requires both new-password boxes to agree and the old password to equal the stored Haslo, and
''' only then saves the new one with PoprawHaslo for idUzytkownik. A failed check shows a message
''' and refocuses the box at fault, and any exception is reported with its message. Enter in each
''' box moves focus on from old to new, repeat and OK. The database must come through the
''' constructor.
''' </summary>
Public Class frmZmianaHasla
    Private mBaza As cBaza
    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        Dim uzyt As New cUzytkownik(mBaza)
        Try
            uzyt.Nazwa = nUzytkownik
            uzyt.CzyJest()
            ' The new entries are compared first, so a wrong old password is reported only after
            ' the two new entries match.
            If txtPass.Text = txtPass2.Text Then
                If uzyt.Haslo = txtHasloOld.Text Then
                    uzyt.Haslo = txtPass.Text
                    uzyt.PoprawHaslo(idUzytkownik)
                    MsgBox("Hasło zostało zmienione", , "Zmiana hasła użytkownika")
                    Me.Close()
                Else
                    MsgBox("Błędne stare hasło.", MsgBoxStyle.Critical, "Zmiana hasła użytkownika")
                    txtHasloOld.Focus()
                End If
            Else
                MsgBox("Nowe hasła się różnią. Wpisz poprawnie.", MsgBoxStyle.Critical, "Zmiana hasła użytkownika")
                txtPass.Focus()
            End If
        Catch ex As Exception
            MsgBox("Nie udało się zmienić hasła: " & ex.Message, MsgBoxStyle.Critical, "Zmiana hasła użytkownika")
        End Try
    End Sub

    Private Sub txtHasloOld_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHasloOld.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Marking the key handled keeps the Enter key from reaching the text box.
            e.Handled = True
            txtPass.Focus()
        End If
    End Sub

    Private Sub txtPass_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPass.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtPass2.Focus()
        End If
    End Sub

    Private Sub txtPass2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPass2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btOk.Focus()
        End If
    End Sub
    Public Sub New(ByVal baza As cBaza)
        mBaza = baza
        InitializeComponent()
    End Sub

End Class
