''' <summary>
''' Login dialog that checks a user name and password through a cUzytkownik built on the cBaza
''' passed to the constructor. On a match it copies the user's id, name, Nazwisko and twelve
''' permission values into shared variables outside this class, then closes. On a mismatch or an
''' exception it reports the problem, moves focus to the field to retry and stays open. Pressing
''' Enter moves focus from the user box to the password box and then to OK.
''' </summary>
Public Class frmLogowanie

    Private mBaza As cBaza
    Private tempUzytk As String

    ''' <summary>
    ''' Asc 13 is Enter. Marking it handled keeps it out of the text box, and focus moves on
    ''' instead.
    ''' </summary>
    Private Sub txtUzytkownik_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUzytkownik.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtPass.Focus()
        End If
    End Sub

    Private Sub txtPass_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPass.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            ' This only focuses the button; the user still has to press it to log in.
            btOk.Focus()
        End If
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Close()
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click

        Dim xUzytk As cUzytkownik

        xUzytk = New cUzytkownik(mBaza)

        Try
            If txtUzytkownik.Text <> "" Then
                xUzytk.Nazwa = txtUzytkownik.Text
                ' Nazwa is compared again after CzyJest, and a value that differs from the typed
                ' text is treated as an unknown user.
                xUzytk.CzyJest()

                If xUzytk.Nazwa = txtUzytkownik.Text Then
                    ' Haslo is compared directly with the text typed in the password box.
                    If xUzytk.Haslo = txtPass.Text Then
                        '	haslo i użytkownik pasuje
                        '	zapamiętaj sobie prawa użytkownika:
                        idUzytkownik = xUzytk.Id
                        nUzytkownik = xUzytk.Nazwa
                        pUzytkownik = xUzytk.Nazwisko

                        ' Slots 1 to 12 are filled and slot 0 is left untouched, so
                        ' prawaUzytkownika must allow index 12.
                        prawaUzytkownika(1) = xUzytk.P1
                        prawaUzytkownika(2) = xUzytk.P2
                        prawaUzytkownika(3) = xUzytk.P3
                        prawaUzytkownika(4) = xUzytk.P4
                        prawaUzytkownika(5) = xUzytk.P5
                        prawaUzytkownika(6) = xUzytk.P6
                        prawaUzytkownika(7) = xUzytk.P7
                        prawaUzytkownika(8) = xUzytk.P8
                        prawaUzytkownika(9) = xUzytk.P9
                        prawaUzytkownika(10) = xUzytk.P10
                        prawaUzytkownika(11) = xUzytk.P11
                        prawaUzytkownika(12) = xUzytk.P12

                        Me.Close()
                    Else
                        MsgBox("Błędne hasło ", vbCritical, "Logowanie Mega Fakturka")
                        txtPass.Focus()
                    End If
                Else
                    MsgBox("Błędna nazwa użytkownika", vbCritical, "Logowanie Mega Fakturka")
                    txtUzytkownik.Focus()
                End If

            Else
                MsgBox("Proszę podać użytkownika", vbCritical, "Logowanie Mega Fakturka")
                txtUzytkownik.Focus()
            End If
        Catch ex As Exception
            MsgBox("Błąd logowania: " & ex.Message, vbCritical, "Logowanie Mega Fakturka")
        End Try

    End Sub

    Private Sub frmLogowanie_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtUzytkownik.Text = tempUzytk
        txtPass.Focus()
    End Sub

    Public Sub New(ByVal baza As cBaza, ByVal uzytkownik As String)
        mBaza = baza
        ' An empty name becomes admin before Load puts it in the user box and focuses the password
        ' field.
        If uzytkownik = "" Then
            uzytkownik = "admin"        'tymczasowo
        End If
        tempUzytk = uzytkownik
        InitializeComponent()
    End Sub

End Class
