''' <summary>
''' Edits one contractor record in a tabbed Windows Forms dialog, either loading an existing row
''' when ID is set to a nonzero key or starting empty for a new one. The constructor must run first
''' because it fills the salesperson and payment-term combo boxes, and the ID setter relies on their
''' index layout when selecting stored values. Saving copies every control into one shared
''' cKontrahent object and then updates or inserts it. This happens only when the validation text
''' that przepiszOpis keeps in lblOpis is empty and, for new records, after a duplicate-code check.
''' Results are read back through Zapisane and Id_insert, and Enter-key handlers chain focus across
''' the fields and tabs.
''' </summary>
Public Class frmKontrahent
    ''' <summary>
    ''' Database handle from the constructor, passed to every cKontrahent, cHandlowiec, cSlownik and
    ''' cRekord this form creates.
    ''' </summary>
    Dim mBaza As cBaza
    ''' <summary>
    ''' One record object serves both directions: the ID setter fills the controls from it, and
    ''' btZapisz_Click copies the controls back into it before updating or inserting.
    ''' </summary>
    Dim Kontrahent As cKontrahent
    ''' <summary>
    ''' Zero means a new contractor is being created; any other value is the key of the record being
    ''' edited, and it decides between Popraw and Nowy on save.
    ''' </summary>
    Dim m_Id As Long
    Dim mZapisane As Boolean
    Dim Glo
    ''' <summary>
    ''' Key of the newly inserted contractor, taken from Kontrahent.Id_insert after Nowy; it stays 0
    ''' when an existing record is edited.
    ''' </summary>
    Dim mId_insert As Long

    ''' <summary>
    ''' btZapisz_Click sets this to True at the start of a save attempt and back to False on a
    ''' duplicate code, and cancel sets it False, so it reads True after closing only when Popraw or
    ''' Nowy ran.
    ''' </summary>
    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal Value As Boolean)
            mZapisane = Value
        End Set
    End Property

    Sub New(ByVal Baza As cBaza, ByVal gl As Object)
        ' To wywołanie jest wymagane przez projektanta formularzy systemu Windows.
        mBaza = Baza
        Glo = gl
        InitializeComponent()
        ' Dodać jakikolwiek kod inicjalizacji po wywołaniu funkcji "InitializeComponent()".
        Kontrahent = New cKontrahent(mBaza)
        Dim i As Long
        Dim Handlowiec As New cHandlowiec(mBaza)
        Dim HandlowiecList As New ArrayList
        ' Assigning zero through the property only records "new contractor"; no data is read, and
        ' the combos keep their default first entries.
        Me.ID = 0
        Try

            Handlowiec.Odswierz()
            Handlowiec.Poczatek()
            i = 1
            HandlowiecList = New ArrayList
            ' Index 0 is the "brak" entry, so each salesperson sits one position after its place
            ' in the cHandlowiec cursor order; the ID setter depends on this offset.
            HandlowiecList.Add(New ListValues("brak", 0))
            i += 1
            While Not Handlowiec.CzyKoniec
                HandlowiecList.Add(New ListValues(Handlowiec.Nazwa, Handlowiec.Id))
                i += 1
                Handlowiec.Nastepny()
            End While
            ' Binding happens only if the whole enumeration succeeded; any exception skips it and
            ' is swallowed, which leaves the combo without a data source.
            Me.txtHandlowiec.DataSource = HandlowiecList
            Me.txtHandlowiec.DisplayMember = "LongName"
            Me.txtHandlowiec.ValueMember = "ShortName"
        Catch
        End Try
        Dim Termin As New cSlownik(mBaza, 2)
        Dim TerminList As New ArrayList

        Try
            Termin.Odswierz()
            Termin.Poczatek()
            i = 1
            TerminList = New ArrayList
            ' Same layout as the salesperson list: "domyślny" at index 0, then the cSlownik kind-2
            ' entries from index 1 in cursor order.
            TerminList.Add(New ListValues("domyślny", 0))
            While Not Termin.CzyKoniec
                TerminList.Add(New ListValues(Termin.nazwa, Termin.Id))
                i += 1
                Termin.Nastepny()
            End While
            Me.cbTermin.DataSource = TerminList
            Me.cbTermin.DisplayMember = "LongName"
            Me.cbTermin.ValueMember = "ShortName"
        Catch

        End Try


    End Sub

    ''' <summary>
    ''' These read-only accessors return the current text of the controls, not the values stored in
    ''' Kontrahent, so they include unsaved edits.
    ''' </summary>
    Public ReadOnly Property Ulica() As String
        Get
            Ulica = Me.txtUlica.Text
        End Get
    End Property


    Public ReadOnly Property Id_insert()
        Get
            Id_insert = mId_insert
        End Get
    End Property

    Public ReadOnly Property Tel()
        Get
            Tel = Me.txtTel.Text
        End Get
    End Property
    Public ReadOnly Property Nip() As String
        Get
            Nip = Me.txtNip.Text
        End Get
    End Property

    Public ReadOnly Property Pesel() As String
        Get
            Pesel = Me.txtPesel.Text
        End Get
    End Property

    Public ReadOnly Property Nip2() As String
        Get
            Nip2 = Me.txtNip2.Text
        End Get
    End Property
    Public ReadOnly Property Miejscowosc() As String
        Get
            Miejscowosc = Me.txtMiejscowosc.Text
        End Get
    End Property
    Public ReadOnly Property KodPoczt() As String
        Get
            KodPoczt = Me.txtKodPoczt.Text
        End Get
    End Property
    Public ReadOnly Property Kod() As String
        Get
            Kod = Me.txtKod.Text
        End Get
    End Property
    Public ReadOnly Property Email() As String
        Get
            Email = Me.txtEmail.Text
        End Get
    End Property
    Public ReadOnly Property Nazwa() As String
        Get
            Nazwa = Me.txtNazwa.Text
        End Get
    End Property
    Public ReadOnly Property Odbiorca() As String
        Get
            Odbiorca = Me.txtOdbiorca.Text
        End Get
    End Property
    Public ReadOnly Property Odbiorca2() As String
        Get
            Odbiorca2 = Me.txtOdbiorca2.Text
        End Get
    End Property
    Public ReadOnly Property UlicaOd() As String
        Get
            UlicaOd = Me.txtUlicaod.Text
        End Get
    End Property
    Public ReadOnly Property KodPocztowyOd() As String
        Get
            KodPocztowyOd = Me.txtKodPocztowyOd.Text
        End Get
    End Property
    Public ReadOnly Property MiejscowoscOd() As String
        Get
            MiejscowoscOd = Me.txtMiejscowoscOd.Text
        End Get
    End Property

    ''' <summary>
    ''' Setting a nonzero key loads that contractor through CzyJest and copies every field into the
    ''' controls. Setting zero only stores the key and leaves the controls untouched.
    ''' </summary>
    Public Property ID() As Long

        Get
            ID = m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
            If Value <> 0 Then
                Kontrahent.Id = Value

                Kontrahent.CzyJest()

                Me.txtNazwa.Text = Kontrahent.Nazwa
                Me.txtKod.Text = Kontrahent.Indeks
                Me.txtUlica.Text = Kontrahent.Ulica
                Me.txtKodPoczt.Text = Kontrahent.KodPoczt
                Me.txtMiejscowosc.Text = Kontrahent.Miejscowosc
                Me.txtNip.Text = Kontrahent.Nip
                Me.txtPesel.Text = Kontrahent.Pesel
                Me.txtNip2.Text = Kontrahent.Nip2
                Me.txtRegon.Text = Kontrahent.Regon
                Me.txtOsoba.Text = Kontrahent.Osoba
                Me.txtTel.Text = Kontrahent.Tel
                Me.txtEmail.Text = Kontrahent.Email
                Me.txtBank.Text = Kontrahent.Bank
                Me.txtNrKonta.Text = Kontrahent.Nr
                Me.txtKontakt.Text = Kontrahent.Kontakt
                Me.txtOdbiorca.Text = Kontrahent.Odbiorca
                Me.txtOdbiorca2.Text = Kontrahent.Odbiorca2
                Me.txtKodPocztowyOd.Text = Kontrahent.KodPocztowyOd
                Me.txtUlicaod.Text = Kontrahent.UlicaOd
                Me.txtMiejscowoscOd.Text = Kontrahent.MiejscowoscOd
                ' A zero discount is shown as an empty box, and saving an empty box writes 0 back,
                ' so the value round-trips.
                If Kontrahent.Rabat <> 0 Then
                    Me.txtRabat.Text = Kontrahent.Rabat
                Else
                    Me.txtRabat.Text = ""
                End If
                Me.txtKrs.Text = Kontrahent.Krs
                Me.txtOpis.Text = Kontrahent.Opis
                Dim Handlowiec As New cHandlowiec(mBaza)
                Handlowiec.Id = Kontrahent.Handlowiec
                Handlowiec.CzyJest()
                Dim i As Long
                Dim sHand As String
                ' The salesperson is matched by name, not by key, by walking a fresh cursor in the
                ' same order used to fill the combo; with duplicate names the first one wins.
                sHand = Handlowiec.Nazwa
                Try
                    Handlowiec.Odswierz()
                    Handlowiec.Poczatek()
                    ' i starts at 2 so that the first cursor row maps to combo index 1, just after
                    ' "brak". Example: a match on the third row leaves i = 4, giving SelectedIndex
                    ' 3.
                    i = 1
                    i += 1
                    While Not Handlowiec.CzyKoniec
                        If Handlowiec.Nazwa = sHand Then Exit While
                        i += 1
                        Handlowiec.Nastepny()
                    End While
                Catch
                    i = 1
                End Try
                Try
                    ' When no name matches, i ends at count + 2, so i − 1 is one past the last
                    ' item; the assignment then throws and the catch selects "brak". Example with
                    ' 3 salespeople: i = 5 gives index 4, but the valid indices are 0–3.
                    Me.txtHandlowiec.SelectedIndex = i - 1
                Catch
                    Me.txtHandlowiec.SelectedIndex = 0
                End Try

                Dim Termin As New cSlownik(mBaza, 2)

                Try


                    Termin.Odswierz()
                    Termin.Poczatek()
                    ' Terms are matched by name against the text stored with the contractor, and i
                    ' starts at 1 because index 0 is "domyślny". The first match exits the whole
                    ' setter; with no match the selection is left unchanged.
                    i = 1
                    While Not Termin.CzyKoniec
                        If Termin.Nazwa = Kontrahent.Termin Then
                            Me.cbTermin.SelectedIndex = i
                            Exit Property
                        End If
                        i += 1
                        Termin.Nastepny()
                    End While
                Catch

                End Try
            End If
        End Set
    End Property

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        ' Marks the form unsaved before closing, so Zapisane reads False afterwards.
        Me.Zapisane = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Description, terms and discount are editable only when Licencja is above 0, and the
    ''' salesperson combo is shown only when Zakupy equals 1. The window position is restored from
    ''' the per-user parameters written by frmKontrahent_Closed.
    ''' </summary>
    Private Sub frmKontrahent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mDanePodstawowe.Licencja > 0 Then
            lblOpis2.Enabled = True
            Me.txtOpis.Enabled = True
            Me.cbTermin.Enabled = True
            Me.txtRabat.Enabled = True
        Else
            Me.cbTermin.Enabled = False
            Me.txtRabat.Enabled = False
            lblOpis2.Enabled = False
            Me.txtOpis.Enabled = False
        End If
        If mDanePodstawowe.Zakupy = 1 Then
            Me.txtHandlowiec.Visible = True
            lblHandlowiec.Visible = True
        Else
            Me.txtHandlowiec.Visible = False
            lblHandlowiec.Visible = False
        End If
        With Me
            .Left = mDanePodstawowe.mParametry.CzyJest("leftKon", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topKon", mDanePodstawowe.idUzytkownik)
        End With

        ' Computing the message at load means btZapisz_Click, which only checks lblOpis, rejects
        ' an empty form even if the user never leaves the code or name fields.
        przepiszOpis()
        Me.TabControl1.Focus()
        Me.TabPage1.Focus()
        Me.txtNazwa.Focus()
    End Sub

    ''' <summary>
    ''' Builds the validation text in lblOpis: one sentence for an empty code and one for an empty
    ''' name, concatenated. An empty label is what allows saving, and it is refreshed only at load
    ''' and when the code or name field loses focus.
    ''' </summary>
    Private Function przepiszOpis()
        Dim s As String
        s = ""

        If Me.txtKod.Text = "" Then
            s = "Musisz podać kod kontrahenta! "
        End If
        If Me.txtNazwa.Text = "" Then
            s += "Musisz podać nazwę kontrahenta! "
        End If
        lblOpis.Text = s
    End Function

    ''' <summary>
    ''' Proceeds only when lblOpis is empty, and otherwise shows that text. An existing key is
    ''' updated in place; a new contractor is inserted only if no row in klienci already has the
    ''' same indeks.
    ''' </summary>
    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        Dim r As cRekord
        If Me.lblOpis.Text = "" Then
            Me.Zapisane = True
            Kontrahent.Nazwa = Me.txtNazwa.Text
            Kontrahent.Id = ID
            Kontrahent.Indeks = Me.txtKod.Text
            Kontrahent.Nazwa = Me.txtNazwa.Text
            Kontrahent.Ulica = Me.txtUlica.Text
            Kontrahent.KodPoczt = Me.txtKodPoczt.Text
            Kontrahent.Miejscowosc = Me.txtMiejscowosc.Text
            Kontrahent.Nip = Me.txtNip.Text
            Kontrahent.Pesel = Me.txtPesel.Text
            Kontrahent.Nip2 = Me.txtNip2.Text
            Kontrahent.Regon = Me.txtRegon.Text
            Kontrahent.Osoba = Me.txtOsoba.Text
            Kontrahent.Tel = Me.txtTel.Text
            Kontrahent.Email = Me.txtEmail.Text
            Kontrahent.Bank = Me.txtBank.Text
            Kontrahent.Nr = Me.txtNrKonta.Text
            Kontrahent.Kontakt = Me.txtKontakt.Text
            ' The ValueMember of the selected ListValues entry is converted to Long and stored as
            ' the salesperson key.
            Kontrahent.Handlowiec = CLng(Me.txtHandlowiec.SelectedValue)
            Kontrahent.Odbiorca = Me.txtOdbiorca.Text
            Kontrahent.Odbiorca2 = Me.txtOdbiorca2.Text
            Kontrahent.KodPocztowyOd = Me.txtKodPocztowyOd.Text
            Kontrahent.UlicaOd = Me.txtUlicaod.Text
            Kontrahent.MiejscowoscOd = Me.txtMiejscowoscOd.Text
            Kontrahent.Opis = Me.txtOpis.Text
            Kontrahent.Krs = Me.txtKrs.Text
            ' An empty or unparseable discount is stored as 0; Decimal.TryParse reads the text
            ' with the current culture's number format.
            If Me.txtRabat.Text <> "" Then
                Dim dRabat As Decimal
                If Not Decimal.TryParse(Me.txtRabat.Text, dRabat) Then dRabat = 0
                Kontrahent.Rabat = dRabat
            Else
                Kontrahent.Rabat = 0
            End If
            ' The display text of the chosen term is saved, not its key, which is why the ID
            ' setter matches terms by name; choosing "domyślny" stores that literal text.
            Kontrahent.Termin = Me.cbTermin.Text
            Kontrahent.Aktualizacja = Now
            If Me.ID <> 0 Then
                Kontrahent.Popraw(ID)
                Me.Close()
            Else
                r = New cRekord(mBaza)
                Dim s As String
                ' The code passes through KonwersjaSql before it is placed in the query text. An
                ' empty result, with czyKoniec true at once, means the code is free.
                s = "select indeks from klienci where indeks='" & r.KonwersjaSql(Me.txtKod.Text) & "'"
                r.otworzRs(s)
                If r.czyKoniec Then
                    Kontrahent.Nowy()
                    ' Captured before Close so that Id_insert can be read after the form closes.
                    mId_insert = Kontrahent.Id_insert
                    Me.Close()
                Else
                    ' Undoes the earlier True, keeps the form open and sends the user back to the
                    ' code field.
                    Me.Zapisane = False
                    MsgBox("Kontrahent o kodzie: '" & Me.txtKod.Text & "' istniej w bazie. Podaj inny.", MsgBoxStyle.Information)
                    Me.txtKod.Focus()
                End If

            End If
        Else

            MsgBox(Me.lblOpis.Text, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub txtKod_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKod.Leave
        przepiszOpis()
    End Sub

    ''' <summary>
    ''' An empty code is filled from the first 30 characters of the name before revalidation, so
    ''' typing only a name clears both messages. Example: a 45-character name yields a 30-character
    ''' code.
    ''' </summary>
    Private Sub txtNazwa_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNazwa.Leave
        If Me.txtKod.Text = "" Then
            Me.txtKod.Text = Mid(Me.txtNazwa.Text, 1, 30)
        End If
        przepiszOpis()
    End Sub

    Private Sub txtNip_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNip.KeyPress
        ' Enter jumps to REGON; setting Handled keeps the keystroke itself from reaching the box.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtRegon.Focus()

        End If
    End Sub

    ''' <summary>
    ''' REGON accepts only digits and backspace (8). Enter becomes a Tab so focus follows the tab
    ''' order, and every other typed character is discarded.
    ''' </summary>
    Private Sub txtRegon_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRegon.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit filter as REGON, but Enter moves straight to the contact person field.
    ''' </summary>
    Private Sub txtPesel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPesel.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtOsoba.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtKodPoczt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKodPoczt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtMiejscowosc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter goes to the description only when it is enabled (Licencja &gt; 0); otherwise it
    ''' switches to the second tab and starts the delivery-address fields.
    ''' </summary>
    Private Sub txtEmail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmail.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            If mDanePodstawowe.Licencja > 0 Then
                Me.txtOpis.Focus()
            Else
                Me.TabControl1.Focus()
                Me.TabControl1.SelectedIndex = 1
                Me.TabPage2.Focus()
                Me.txtOdbiorca.Focus()
            End If
        End If
    End Sub

    Private Sub txtTel_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTel.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtEmail.Focus()
        End If
    End Sub

    Private Sub txtOsoba_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOsoba.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtKontakt.Focus()

        End If
    End Sub

    Private Sub txtMiejscowosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiejscowosc.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtNip2.Focus()
        End If
    End Sub

    Private Sub txtUlica_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUlica.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtKodPoczt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Last field on the bank tab; Enter moves focus to the save button but does not save.
    ''' </summary>
    Private Sub txtNrKonta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrKonta.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.btZapisz.Focus()

        End If
    End Sub

    Private Sub txtBank_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBank.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtNrKonta.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Start of the Enter chain on the first tab: Kod → Nazwa → Ulica → KodPoczt → Miejscowosc →
    ''' Nip2 → Nip → Regon.
    ''' </summary>
    Private Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtNazwa.Focus()

        End If
    End Sub

    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtUlica.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The position is saved only in the normal window state, so the coordinates of a minimized or
    ''' maximized window are never written to the "leftKon"/"topKon" parameters read at load.
    ''' </summary>
    Private Sub frmKontrahent_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        With Me
            If .WindowState <> FormWindowState.Normal Then Exit Sub
            mParametry.Zapisz("leftKon", .Left, idUzytkownik)
            mParametry.Zapisz("topKon", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub txtEmail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmail.DoubleClick
        If Me.txtEmail.Text <> "" Then
            ' Hands a mailto address to xdg-open, which opens it with the desktop's default mail
            ' handler; the returned process is not used.
            Dim retorno = System.Diagnostics.Process.Start("xdg-open", "mailto:" & Me.txtEmail.Text)
        End If
    End Sub

    Private Sub txtNip2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNip2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtNip.Focus()
        End If

    End Sub

    Private Sub sendE_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles sendE.LinkClicked
        If Me.txtEmail.Text <> "" Then
            ' Same as double-clicking the address, with an empty Subject query appended to the
            ' mailto address.
            Dim retorno = System.Diagnostics.Process.Start("xdg-open", "mailto:" & Me.txtEmail.Text & "?Subject=")
        End If
    End Sub

    Private Sub txtKontakt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKontakt.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtTel.Focus()

        End If
    End Sub

    Private Sub txtOdbiorca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOdbiorca.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtOdbiorca2.Focus()
        End If
    End Sub

    Private Sub txtOdbiorca2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOdbiorca2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtUlicaod.Focus()
        End If
    End Sub

    Private Sub txtUlicaod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUlicaod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtKodPocztowyOd.Focus()
        End If
    End Sub

    Private Sub txtKodPocztowyOd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKodPocztowyOd.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtMiejscowoscOd.Focus()
        End If
    End Sub

    ''' <summary>
    ''' End of the delivery-address chain: it switches to the third tab and continues at the bank
    ''' name.
    ''' </summary>
    Private Sub txtMiejscowoscOd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMiejscowoscOd.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.TabControl1.Focus()
            Me.TabControl1.SelectedIndex = 2
            Me.TabPage3.Focus()
            Me.txtBank.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Every activation, including a return from another window, puts focus back on the name field
    ''' of the first tab.
    ''' </summary>
    Private Sub frmKontrahent_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.TabControl1.Focus()
        Me.TabPage1.Focus()
        Me.txtNazwa.Focus()
    End Sub

    ''' <summary>
    ''' Copies the main name and address into the delivery fields once; later changes to the main
    ''' address are not mirrored.
    ''' </summary>
    Private Sub btPrzepisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrzepisz.Click
        Me.txtOdbiorca.Text = Me.txtNazwa.Text
        Me.txtUlicaod.Text = Me.txtUlica.Text
        Me.txtKodPocztowyOd.Text = Me.txtKodPoczt.Text
        Me.txtMiejscowoscOd.Text = Me.txtMiejscowosc.Text
    End Sub
    Private Sub txtNip_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.txtNip2.Text = "" Then

            Dim i, suma, a As Integer
            Dim nip As String
            Dim w(9) As Integer


            Dim bledny As Integer

            nip = Replace(Replace(Trim(Me.txtNip.Text), "-", ""), " ", "")
            w(1) = 6
            w(2) = 5
            w(3) = 7
            w(4) = 2
            w(5) = 3
            w(6) = 4
            w(7) = 5
            w(8) = 6
            w(9) = 7

            suma = 0
            For i = 1 To Len(nip) - 1
                a = Val(Mid(nip, i, 1))
                suma += a * w(i)

            Next i
            bledny = 0
            Try
                If suma Mod 11 <> Val(Mid(nip, 10, 1)) Then
                    bledny = 1
                End If
            Catch
                bledny = 1
            End Try
            If bledny = 1 Then
            End If
        End If
    End Sub

    Private Sub txtOpis_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOpis.KeyPress
        If Asc(e.KeyChar) = 13 Then

        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter as REGON, with Enter turned into a Tab.
    ''' </summary>
    Private Sub txtKrs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKrs.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Admits digits, minus, the configured decimal separator and backspace, but rejects a second
    ''' separator or a second minus, because InStr returns a nonzero position when the character is
    ''' already present. Example: with text "12,5", pressing "," gives InStr 3, so the key is marked
    ''' Handled.
    ''' </summary>
    Private Sub txtRabat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRabat.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or (e.KeyChar = "-") Or (e.KeyChar = mDanePodstawowe.Przecinek) Or Asc(e.KeyChar) = 8 Then

            If InStr(Me.txtRabat.Text, mDanePodstawowe.Przecinek) And (e.KeyChar = mDanePodstawowe.Przecinek) Then
                e.Handled = True

            End If
            If InStr(Me.txtRabat.Text, "-") And (e.KeyChar = "-") Then
                e.Handled = True
            End If

        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            System.Windows.Forms.SendKeys.Send("{TAB}")
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Every typed character is swallowed, so a term can only be picked from the list, and
    ''' cbTermin.Text stays one of the names the ID setter can match; Enter moves on with a Tab.
    ''' </summary>
    Private Sub cbTermin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbTermin.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True

            System.Windows.Forms.SendKeys.Send("{TAB}")
        Else
            e.Handled = True
        End If
    End Sub
End Class
