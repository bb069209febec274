''' <summary>
''' Edits the single company record used by the invoicing program, including its bank accounts and
''' the SMTP settings for sending documents by email. On Load the form builds a cFirma over mBaza,
''' calls Odswierz, and copies its fields into the text boxes when CzyKoniec is False, filling
''' defaults for the SMTP port, subject and body when those are empty. btZapisz_Click copies every
''' box back and calls Nowy or Popraw. The flags Zamknac and Zapisane are shared between the two
''' buttons and the OnClosing/OnClosed overrides, so the caller can read Zapisane after the form
''' closes to learn whether a save happened. The KeyPress handlers turn Enter into moving to the
''' next field, and the Regon and Krs boxes accept only digits. The window position is restored and
''' stored per user through mDanePodstawowe.mParametry.
''' </summary>
Public Class frmDane
    ''' <summary>
    ''' Database handle given to cFirma when the form loads.
    ''' </summary>
    Private mBaza As cBaza
    Private mZapisane As Boolean
    ''' <summary>
    ''' Created in frmDane_Load and reused by btZapisz_Click, so the CzyKoniec state read at load
    ''' time also decides which write method the save calls.
    ''' </summary>
    Private Firma As cFirma
    ''' <summary>
    ''' Set to True only by the Cancel and Save buttons just before Me.Close. OnClosing skips its
    ''' confirmation prompt when it is True, and OnClosed keeps Zapisane when it is True.
    ''' </summary>
    Private Zamknac As Boolean
    Private Glo As Object
    ''' <summary>
    ''' Only stores the arguments and sets the flags. The database is not read until Load, so the
    ''' caller can still set PierwszyRaz between New and showing the form.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl
        _PierwszyRaz = False
        InitializeComponent()
        Zamknac = False
    End Sub
    ''' <summary>
    ''' When True, Cancel is hidden and closing never asks for confirmation, so the first-time setup
    ''' has no prompt to dismiss.
    ''' </summary>
    Private _PierwszyRaz As Boolean
    ''' <summary>
    ''' Write-only. It must be set before the form is shown, because Load reads it once to decide
    ''' whether btAnuluj is visible.
    ''' </summary>
    Public WriteOnly Property PierwszyRaz() As Boolean
        Set(ByVal Value As Boolean)
            _PierwszyRaz = Value
        End Set
    End Property

    ''' <summary>
    ''' Result flag for the caller. It is True only after btZapisz_Click got a non-empty name and
    ''' wrote the record. Cancel and any other kind of close leave it False.
    ''' </summary>
    Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal Value As Boolean)
            mZapisane = Value
        End Set
    End Property

    ''' <summary>
    ''' Marks the close as deliberate, so OnClosing does not ask "Dane nie zostały zapisane" and
    ''' OnClosed leaves Zapisane False.
    ''' </summary>
    Private Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False
        Zamknac = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Name is the only required field. Every other box is copied as it stands, empty text
    ''' included.
    ''' </summary>
    Private Sub btZapisz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ' With an empty name nothing is written and the form stays open. Only the message box is
        ' shown.
        If txtNazwa.Text <> "" Then
            Zapisane = True
            Firma.Nazwa = txtNazwa.Text
            Firma.Ulica = txtUlica.Text
            Firma.KodPoczt = txtKodPoczt.Text
            Firma.Miejscowosc = txtMiejscowosc.Text
            Firma.Wystawienie = txtWystawienie.Text
            Firma.Nip = txtNip.Text
            Firma.Nip2 = txtNip2.Text
            Firma.Regon = txtRegon.Text
            Firma.Osoba = txtOsoba.Text
            Firma.Tel1 = txtTel1.Text
            Firma.Tel2 = txtTel2.Text
            Firma.Fax = txtFax.Text
            Firma.Bank = txtBank.Text
            Firma.Adres = txtAdres.Text
            Firma.Nr1 = txtNrKonta1.Text
            Firma.Bank1 = txtBank1.Text
            Firma.Adres1 = txtAdres1.Text
            Firma.Nr2 = txtNrKonta2.Text
            Firma.Bank2 = txtBank2.Text
            Firma.Adres2 = txtAdres2.Text
            Firma.Nr3 = txtNrKonta3.Text
            Firma.Bank3 = txtBank3.Text
            Firma.Adres3 = txtAdres3.Text
            Firma.Nr4 = txtNrKonta4.Text
            Firma.Bank4 = txtBank4.Text
            Firma.Adres4 = txtAdres4.Text
            Firma.Nr5 = txtNrKonta5.Text
            Firma.Bank5 = txtBank5.Text
            Firma.Adres5 = txtAdres5.Text

            Firma.Nr = txtNrKonta.Text
            Firma.Opis = txtOpis.Text
            Firma.Email = txtEmail.Text
            Firma.WWW = txtWWW.Text
            Firma.Gw = txtGwarancja.Text
            Firma.Logo = txtLogo.Text
            Firma.Krs = txtKrs.Text
            Firma.EmailFrom = txtEmailFrom.Text
            Firma.EmailSmtpServer = txtEmailSmtpServer.Text
            Firma.EmailSmtpUser = txtEmailSmtpUser.Text
            Firma.EmailSmtpPass = txtEmailSmtpPass.Text
            Firma.EmailSmtpPort = txtEmailSmtpPort.Text
            Firma.EmailSubject = txtEmailSubject.Text
            Firma.EmailBody = txtEmailBody.Text
            ' In VB, CInt on a Boolean gives -1 for True and 0 for False. Load tests the stored
            ' value with <> 0, so -1 comes back as a checked box.
            Firma.EmailSmtpSsl = CInt(cbEmailSMTPSSL.Checked)
            ' Same test Load used after Odswierz. When it was True, no data had been copied into
            ' the boxes and Nowy is called. Otherwise the loaded record goes through Popraw.
            If Firma.CzyKoniec Then
                Firma.Nowy()
            Else
                Firma.Popraw()
            End If
            ' Set before Close so OnClosing does not ask to discard and OnClosed does not reset
            ' Zapisane to False.
            Zamknac = True
            Me.Close()
        Else
            MsgBox("Podaj nazwe firmy", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub txtNip_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNip.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' Marking the key handled drops the Enter character, so it is never typed into the
            ' box. Focus then jumps to a fixed field instead of following the tab order.
            e.Handled = True
            txtRegon.Focus()
        End If
    End Sub

    Private Sub txtKodPoczt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKodPoczt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtMiejscowosc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter moves through the main data in a fixed chain: Nazwa, Ulica, KodPoczt, Miejscowosc,
    ''' Nip2, Nip, Regon, and from there by Tab.
    ''' </summary>
    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtUlica.Focus()
        End If
    End Sub

    Private Sub txtFax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFax.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtEmail.Focus()
        End If
    End Sub

    Private Sub txtTel2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTel2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtFax.Focus()
        End If
    End Sub

    Private Sub txtTel1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTel1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtTel2.Focus()
        End If
    End Sub

    Private Sub txtOsoba_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOsoba.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtTel1.Focus()
        End If
    End Sub

    Private Sub txtRegon_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRegon.KeyPress
        ' Digits and backspace (code 8) pass through unchanged. Enter becomes a Tab, and every
        ' other key is swallowed. For example, typing "12a3" leaves "123".
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
            'nic nie robimy
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            ' SendKeys sends a Tab keystroke, so the next field here is decided by the designer's
            ' TabIndex order rather than by a named control.
            System.Windows.Forms.SendKeys.Send("{TAB}")
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtMiejscowosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiejscowosc.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNip2.Focus()
        End If
    End Sub

    Private Sub txtUlica_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUlica.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtKodPoczt.Focus()
        End If
    End Sub

    Private Sub frmDane_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only a Licencja value of exactly 1 enables the Inne and SMTP tabs. The fields on those
        ' tabs are still loaded and saved either way.
        If mDanePodstawowe.Licencja = 1 Then
            tabInne.Enabled = True
            tabSmtp.Enabled = True
        Else
            tabInne.Enabled = False
            tabSmtp.Enabled = False
        End If


        With Me
            ' Restores the position saved under per-user keys by OnClosing. CzyJest looks the
            ' value up by key and user id.
            .Left = mDanePodstawowe.mParametry.CzyJest("leftDane", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topDane", mDanePodstawowe.idUzytkownik)
        End With

        ' On first setup Cancel is hidden, so Save is the button left for closing the form.
        If _PierwszyRaz <> True Then
            btAnuluj.Visible = True
        Else
            btAnuluj.Visible = False
        End If
        ' A fresh cFirma is built on every Load and filled by Odswierz before CzyKoniec is
        ' checked.
        Firma = New cFirma(mBaza)
        Firma.Odswierz()
        ' When CzyKoniec is True, every box keeps its designer value, and the port, subject and
        ' body defaults below are not applied.
        If Firma.CzyKoniec() = False Then
            txtNazwa.Text = Firma.Nazwa
            txtUlica.Text = Firma.Ulica
            txtKodPoczt.Text = Firma.KodPoczt
            txtMiejscowosc.Text = Firma.Miejscowosc
            txtWystawienie.Text = Firma.Wystawienie
            txtNip.Text = Firma.Nip
            txtNip2.Text = Firma.Nip2
            txtRegon.Text = Firma.Regon
            txtOsoba.Text = Firma.Osoba
            txtTel1.Text = Firma.Tel1
            txtTel2.Text = Firma.Tel2
            txtFax.Text = Firma.Fax
            txtBank.Text = Firma.Bank
            txtAdres.Text = Firma.Adres
            txtNrKonta.Text = Firma.Nr
            txtBank1.Text = Firma.Bank1
            txtAdres1.Text = Firma.Adres1
            txtNrKonta1.Text = Firma.Nr1

            txtBank2.Text = Firma.Bank2
            txtAdres2.Text = Firma.Adres2
            txtNrKonta2.Text = Firma.Nr2
            txtBank3.Text = Firma.Bank3
            txtAdres3.Text = Firma.Adres3
            txtNrKonta3.Text = Firma.Nr3
            txtBank4.Text = Firma.Bank4
            txtAdres4.Text = Firma.Adres4
            txtNrKonta4.Text = Firma.Nr4
            txtBank5.Text = Firma.Bank5
            txtAdres5.Text = Firma.Adres5
            txtNrKonta5.Text = Firma.Nr5
            txtOpis.Text = Firma.Opis
            txtEmail.Text = Firma.Email
            txtWWW.Text = Firma.WWW
            txtGwarancja.Text = Firma.Gw
            txtLogo.Text = Firma.Logo
            txtKrs.Text = Firma.Krs

            txtEmailFrom.Text = Firma.EmailFrom
            txtEmailSmtpServer.Text = Firma.EmailSmtpServer
            txtEmailSmtpUser.Text = Firma.EmailSmtpUser
            txtEmailSmtpPass.Text = Firma.EmailSmtpPass
            ' An empty stored port shows 587. The integer is converted to text by assignment, and
            ' it reaches the record only if the user saves.
            If Firma.EmailSmtpPort <> "" Then
                txtEmailSmtpPort.Text = Firma.EmailSmtpPort
            Else
                txtEmailSmtpPort.Text = 587
            End If

            If Firma.EmailSubject <> "" Then
                txtEmailSubject.Text = Firma.EmailSubject
            Else
                ' Default subject. The bracketed tokens are left as literal text in the box.
                txtEmailSubject.Text = "[typdok]: [numer]"
            End If

            If Firma.EmailBody <> "" Then
                txtEmailBody.Text = Firma.EmailBody
            Else
                ' Default HTML body using <br> line breaks and bracketed tokens. Like the other
                ' defaults, it is stored only when the user saves.
                txtEmailBody.Text = "Szanowny Kliencie!<br><br>Dziekujemy za skorzystanie z naszych usług.<br><br>W załączniku przesyłamy obraz faktury tradycyjnej wystawionej przez firmę [nazwafirmy], w formacie PDF.<br><br>Zgodnie, z obowiązujecymi przepisami, faktury VAT, nie muszą zawierac podpisu wystawcy, podpisu odbiorcy, pieczątki.<br>Prosimy pamiętać o konieczności wydukowania dokumentu i dołączenia go do dokumentacji księgowej.<br><br>Do otwarcia pliku PDF (Portable Document Format) wymagane jest zainstalowanie na komputerze oprogramowania Adobe Acrobat Reader 7 (lub nowszej), które można bezpłatnie pobrać na stronie www.adobe.pl.<br><br>Pozdrawiamy<br>[nazwafirmy]<br>[ulicafirmy]<br>[kodfirmy] [miejscowoscfirmy]<br>NIP: [nipfirmy]"
            End If
            ' Any nonzero stored value counts as checked, which matches the -1 written by CInt in
            ' btZapisz_Click.
            cbEmailSMTPSSL.Checked = Firma.EmailSmtpSsl <> 0
        End If
    End Sub


    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' A close that did not come from either button, such as the window's close box, always
        ' reports Zapisane as False.
        If Zamknac <> True Then Zapisane = False
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The discard prompt appears only when this is not the first setup and neither button
        ' started the close. Choosing Cancel keeps the form open.
        If _PierwszyRaz <> True Then
            If Zamknac <> True Then
                If MsgBox("Dane nie zostały zapisane. Czy zakmnąć okno?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End If
        End If
        ' Runs even when the close was cancelled above, so the position is stored on every close
        ' attempt.
        With Me
            ' Writes Left and Top under the same per-user keys that frmDane_Load reads back.
            mDanePodstawowe.mParametry.Zapisz("leftDane", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topDane", .Top, mDanePodstawowe.idUzytkownik)
        End With
    End Sub

    Private Sub txtOpis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOpis.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            ' The last field of the chain only focuses the Save button. A second Enter then
            ' presses it.
            btZapisz.Focus()
        End If
    End Sub

    Private Sub txtEmail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtWWW.Focus()
        End If
    End Sub

    Private Function IsNazwa() As Boolean
        ' Any character counts, including spaces, which matches the <> "" test in btZapisz_Click.
        Return txtNazwa.Text().Length > 0
    End Function
    Private Sub txtNazwa_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNazwa.Validated
        ' Shows or clears the ErrorProvider mark after the name box loses focus. It does not stop
        ' focus leaving or block saving.
        If IsNazwa() Then
            'jest jakis napis
            ErrorProvider1.SetError(txtNazwa, "")
        Else
            ErrorProvider1.SetError(txtNazwa, "Podaj nazwę firmy")
        End If
    End Sub

    Private Sub txtNip2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNip2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            ' In the Enter chain, Nip2 comes before Nip, and Nip then goes on to Regon.
            txtNip.Focus()
        End If
    End Sub

    Private Sub txtWWW_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWWW.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            ' From Bank onward, the bank and SMTP fields move on Enter by Tab rather than to a
            ' fixed control.
            txtBank.Focus()
        End If
    End Sub

    Private Sub txtWystawienie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWystawienie.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            ' Second Enter chain: Wystawienie, Osoba, Tel1, Tel2, Fax, Email, WWW, Bank.
            txtOsoba.Focus()
        End If
    End Sub

    Private Sub btLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLogo.Click
        ' The dialog opens on the path already in the box. Only OK replaces it, so cancelling
        ' keeps the old path. The form stores the path text, not the image.
        openLogo.FileName = txtLogo.Text
        Dim result As DialogResult = openLogo.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            txtLogo.Text = openLogo.FileName
        End If

    End Sub

    Private Sub txtAdres3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdres3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            ' Account, bank and address boxes for all six accounts handle Enter the same way, by
            ' sending Tab.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNrKonta3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrKonta3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtAdres4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdres4.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNrKonta4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrKonta4.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtBank5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBank5.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtAdres5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdres5.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNrKonta5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrKonta5.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtBank4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBank4.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtBank3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBank3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtBank2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBank2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtAdres2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdres2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNrKonta2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrKonta2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtBank1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBank1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtAdres1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdres1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNrKonta1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrKonta1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

   
    Private Sub txtBank_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBank.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtAdres_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdres.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtNrKonta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrKonta.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtKrs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKrs.KeyPress
        ' Same digits-and-backspace filter as txtRegon, with Enter converted to Tab.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
            'nic nie robimy
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtEmailFrom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailFrom.KeyPress
        ' SMTP settings fields move on Enter by Tab, following the tab order of the SMTP tab.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSmtpServer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailSmtpServer.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSmtpUser_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailSmtpUser.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSmtpPass_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailSmtpPass.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSmtpPort_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailSmtpPort.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cbSMTPSSL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbEmailSMTPSSL.KeyPress
        ' Enter moves on without toggling the checkbox. Space still changes it.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtSubject_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmailSubject.KeyPress
        ' Enter leaves the subject box, so the subject cannot take a line break typed from the
        ' keyboard.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
