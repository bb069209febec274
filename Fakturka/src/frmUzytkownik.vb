''' <summary>
''' A dialog for creating or editing one user record through a cUzytkownik object built on the
''' passed cBaza. Setting ID to a nonzero value loads that record into the text boxes and checkbox,
''' while ID 0 leaves the form blank for a new user. Saving goes ahead only when przepiszOpis has
''' left lblOpis empty. It then calls Popraw or Nowy and exposes the outcome through Zapisane and
''' the resulting id through IdInsert. The window position is read from mParametry on load and
''' written back on close.
''' </summary>
Public Class frmUzytkownik
    Private mBaza As cBaza
    Private Uzytkownik As cUzytkownik
    Private m_Id As Long
    Private mZapisane As Boolean
    Private mIDinsert As Long

    ''' <summary>
    ''' Set to 1 in the constructor and replaced by the loaded record's value in the ID setter.
    ''' </summary>
    Private mCzyUsunac As Long

    Dim Glo
    Public Sub New(ByVal Baza As cBaza, ByVal gl As Object)
        MyBase.New()

        mBaza = Baza
        Glo = gl
        InitializeComponent()

        ' Uzytkownik must exist before ID is assigned, because the ID setter reads from it.
        Uzytkownik = New cUzytkownik(mBaza)
        mCzyUsunac = 1
        ID = 0
    End Sub
    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal value As Boolean)
            mZapisane = value
        End Set
    End Property
    Public Property IdInsert() As Long
        Get
            Return mIDinsert
        End Get
        Set(ByVal value As Long)
            mIDinsert = value
        End Set
    End Property
    Public ReadOnly Property Nazwa() As String
        Get
            Return txtNazwa.Text
        End Get
    End Property
    Public ReadOnly Property Nazwisko() As String
        Get
            Return txtNazwisko.Text
        End Get
    End Property
    Public ReadOnly Property Admin() As Long
        Get
            ' Uses the same 1/0 encoding that btZapisz_Click writes to Uzytkownik.Admin.
            Return IIf(cbAdmin.Checked, 1, 0)
        End Get
    End Property

    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Wartosc As Long)
            m_Id = Wartosc
            ' A Long converts to True when it is nonzero, so 0 skips loading. For example, ID = 5
            ' calls CzyJest(5) and copies that record's fields into the controls.
            If Wartosc Then
                Uzytkownik.CzyJest(Wartosc)
                txtNazwa.Text = Uzytkownik.Nazwa
                txtNazwisko.Text = Uzytkownik.Nazwisko
                txtHaslo.Text = Uzytkownik.Haslo
                mCzyUsunac = Uzytkownik.CzyUsunac

                ' Only a stored value of 1 ticks the box; any other value unchecks it.
                If Uzytkownik.Admin = 1 Then
                    cbAdmin.Checked = True
                Else
                    cbAdmin.Checked = False
                End If

            End If
        End Set
    End Property

    Private Sub frmUzytkownik_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        With Me
            .Left = mParametry.CzyJest("leftSam", idUzytkownik)
            .Top = mParametry.CzyJest("topSam", idUzytkownik)
        End With

        ' Validating on load puts a message in lblOpis for an empty new form, so saving is refused
        ' until both names are filled.
        przepiszOpis()


    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        ' With Zapisane False, the caller can tell a cancel from a save after the dialog closes.
        Zapisane = False
        Me.Close()
    End Sub

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click

        ' lblOpis is refreshed on load and when txtNazwa, txtNazwisko or cbAdmin loses focus.
        If lblOpis.Text = "" Then
            Zapisane = True
            Uzytkownik.Nazwa = txtNazwa.Text
            Uzytkownik.Id = ID
            Uzytkownik.Nazwisko = txtNazwisko.Text
            Uzytkownik.CzyUsunac = 1
            Uzytkownik.Haslo = txtHaslo.Text
            Uzytkownik.Admin = IIf(cbAdmin.Checked, 1, 0)

            ' A nonzero ID updates that record and reports the same id. An ID of 0 inserts a new
            ' record and takes the id from Uzytkownik.IdInsert.
            If ID Then
                Uzytkownik.Popraw(ID)
                mIDinsert = ID
                Me.Close()
            Else
                Uzytkownik.Nowy()
                mIDinsert = Uzytkownik.IdInsert
                Me.Close()
            End If
        Else
            MsgBox(lblOpis.Text, MsgBoxStyle.Information)
        End If


    End Sub

    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        ' Enter (13) is marked handled so the box does not process it. Focus then moves on in the
        ' order name, surname, password, admin checkbox.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNazwisko.Focus()
        End If
    End Sub
    Private Sub txtNazwisko_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwisko.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtHaslo.Focus()
        End If
    End Sub
    Private Function przepiszOpis()
        Dim blad As String = ""
        ' Messages accumulate. When both boxes are empty, the surname message comes first and the
        ' user-name message follows.
        If txtNazwisko.Text = "" Then blad = "Musisz podać Imię i nazwisko! "
        If txtNazwa.Text = "" Then blad &= "Musisz podać Użytkownika! "
        lblOpis.Text = blad
    End Function
    Private Sub txtNazwa_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNazwa.Leave
        przepiszOpis()
    End Sub
    Private Sub txtNazwisko_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNazwisko.Leave
        przepiszOpis()
    End Sub

    Private Sub frmUzytkownik_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Position is stored only in the Normal state, because a minimized or maximized window's
        ' Left and Top are not its normal placement.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftSam", .Left, idUzytkownik)
            mParametry.Zapisz("topSam", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub cbAdmin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAdmin.Leave
        przepiszOpis()
    End Sub


    Private Sub txtHaslo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHaslo.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            cbAdmin.Focus()
        End If
    End Sub
End Class
