' Stand-in for smf.exe, the outside mailer the program starts (Shell) beside itself to send a
' document: "smf.exe #222#recipient#file#subject#body#1#". The mailer is not part of the project
' and can't be had. This one shows the message in a small window, where the recipient is typed
' or changed, and "Wyślij" sends it with the file attached through SMTP, with the SMTP data of
' the company (Dane firmy: server, port, sender, user, password, SSL) from fakturka.mdb beside it.
Module Program

    Private txtDo, txtTemat, txtTresc As TextBox
    Private plik As String

    Sub Main(ByVal args() As String)
        Dim pola() As String = (String.Join(" ", args) & "########").Split("#"c)
        plik = pola(3)
        Dim okno As New Form With {.Text = "Wyślij dokument", .ClientSize = New Size(420, 250)}
        txtDo = Pole(okno, "Do:", 10, pola(2))
        txtTemat = Pole(okno, "Temat:", 40, pola(4))
        txtTresc = Pole(okno, "Treść:", 70, pola(5))
        txtTresc.Multiline = True
        txtTresc.Height = 100
        Pole(okno, "Załącznik:", 180, plik).ReadOnly = True
        Dim btWyslij As New Button With {.Text = "Wyślij", .Location = New Point(250, 215)}
        Dim btAnuluj As New Button With {.Text = "Anuluj", .Location = New Point(335, 215)}
        AddHandler btWyslij.Click, Sub() Wyslij(okno)
        AddHandler btAnuluj.Click, Sub() okno.Close()
        okno.Controls.AddRange(New Control() {btWyslij, btAnuluj})
        okno.AcceptButton = btWyslij
        okno.CancelButton = btAnuluj
        okno.ActiveControl = txtDo
        Application.Run(okno)
    End Sub

    Private Function Pole(ByVal okno As Form, ByVal etykieta As String, ByVal y As Integer, ByVal tekst As String) As TextBox
        okno.Controls.Add(New Label With {.Text = etykieta, .Location = New Point(10, y + 3), .Width = 70})
        Dim t As New TextBox With {.Text = tekst, .Location = New Point(85, y), .Width = 325}
        okno.Controls.Add(t)
        Return t
    End Function

    Private Sub Wyslij(ByVal okno As Form)
        Try
            Dim baza As New Fakturka.cBaza(Application.StartupPath & "/fakturka.mdb", "admin", "")
            baza.otworzBaze()
            Dim firma As New Fakturka.cFirma(baza)
            firma.Odswierz()
            Using wiadomosc As New MailMessage(firma.EmailFrom, txtDo.Text.Trim(), txtTemat.Text, txtTresc.Text)
                If IO.File.Exists(plik) Then wiadomosc.Attachments.Add(New Attachment(plik))
                Dim smtp As New SmtpClient(firma.EmailSmtpServer)
                If Val(firma.EmailSmtpPort) > 0 Then smtp.Port = CInt(Val(firma.EmailSmtpPort))
                smtp.EnableSsl = firma.EmailSmtpSsl <> 0
                If firma.EmailSmtpUser <> "" Then smtp.Credentials = New Net.NetworkCredential(firma.EmailSmtpUser, firma.EmailSmtpPass)
                smtp.Send(wiadomosc)
            End Using
            baza.zamknijBaze()
            okno.Close()
        Catch ex As Exception
            MessageBox.Show("Nie można wysłać wiadomości: " & ex.Message, "Wysyłanie wiadomości", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Module
