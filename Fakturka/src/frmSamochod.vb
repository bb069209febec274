''' <summary>
''' Edits one cSamochod record. A nonzero ID loads the record through CzyJest and fills the text
''' boxes and the type combo from it, while ID 0 leaves the form blank for a new record.
''' przepiszOpis rebuilds lblOpis with a message for each missing required input, and the save
''' button writes only when that label is empty, calling Popraw for an existing ID or Nowy
''' otherwise. Zapisane tells the caller whether a save happened. Key handlers filter characters and
''' move focus on Enter, and the window position is read from and written back to mParametry under
''' per-user keys.
''' </summary>
Public Class frmSamochod
    Private mBaza As cBaza
    Private Samochod As cSamochod
    Private m_Id As Long
    Private mZapisane As Boolean
    Private Glo
    ''' <summary>
    ''' InitializeComponent has to run before ID is set, because a nonzero ID writes straight into
    ''' the controls. Here ID = 0 leaves the controls empty.
    ''' </summary>
    Sub New(ByVal Baza As cBaza, ByVal gl As Object)
        mBaza = Baza
        Glo = gl
        InitializeComponent()
        Samochod = New cSamochod(mBaza)
        Me.ID = 0
    End Sub
    Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal value As Boolean)
            mZapisane = value
        End Set
    End Property
    ReadOnly Property NrRej() As String
        Get
            Return txtNrRej.Text
        End Get
    End Property
    ReadOnly Property Marka() As String
        Get
            Return txtMarka.Text
        End Get
    End Property
    ReadOnly Property Wartosc() As Decimal
        Get
            Return txtWartosc.Text
        End Get
    End Property
    ReadOnly Property Wlasciciel() As String
        Get
            Return txtWlasciciel.Text
        End Get
    End Property
    ReadOnly Property Pojemnosc() As String
        Get
            Return txtPojemnosc.Text
        End Get
    End Property
    ReadOnly Property Typ() As Long
        Get
            Return cbTyp.SelectedIndex
        End Get
    End Property
    Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            ' The value is stored before the zero check, so the getter returns 0 for a new record
            ' and the save handler then takes the Nowy branch.
            m_Id = Value
            If Value = 0 Then Exit Property
            Samochod.Id = Value
            Samochod.CzyJest()
            txtWlasciciel.Text = Samochod.Nazwa
            txtNrRej.Text = Samochod.NrRej
            txtPojemnosc.Text = Samochod.Pojemnosc
            txtWartosc.Text = Samochod.Wartosc
            txtMarka.Text = Samochod.Marka
            cbTyp.SelectedIndex = Samochod.Typ
        End Set
    End Property

    Private Sub frmSamochod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Reads the same keys that the Closed handler writes, so the form reopens where it was
            ' last closed.
            .Left = mParametry.CzyJest("leftSam", idUzytkownik)
            .Top = mParametry.CzyJest("topSam", idUzytkownik)
        End With
        ' A record loaded through ID already set an index, so the default of 1 applies only to a
        ' blank form.
        If cbTyp.SelectedIndex < 0 Then cbTyp.SelectedIndex = 1
        ' Running the check on load fills the label at once, so Save is blocked until the required
        ' fields are given.
        przepiszOpis()
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False
        Me.Close()
    End Sub

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click

        ' An empty lblOpis is the save gate: it means przepiszOpis found nothing missing the last
        ' time it ran.
        If lblOpis.Text = "" Then
            Zapisane = True
            Samochod.Nazwa = txtWlasciciel.Text
            Samochod.Id = ID
            Samochod.NrRej = txtNrRej.Text
            Samochod.Marka = txtMarka.Text
            Samochod.Wartosc = txtWartosc.Text
            ' An empty capacity is stored as 0 because CInt cannot convert an empty string.
            If txtPojemnosc.Text = "" Then
                Samochod.Pojemnosc = 0
            Else
                Samochod.Pojemnosc = CInt(txtPojemnosc.Text)
            End If
            Samochod.Typ = cbTyp.SelectedIndex
            ' A nonzero ID updates that record; zero inserts a new one.
            If ID <> 0 Then
                Samochod.Popraw(ID)
                Me.Close()
            Else
                Samochod.Nowy()
                Me.Close()
            End If
        Else
            MsgBox(lblOpis.Text, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub txtMarka_KeyPress(ByVal sender As Object, _
                                     ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                     Handles txtMarka.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtNrRej.Focus()
        End If
    End Sub

    Private Sub txtNrRej_KeyPress(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                   Handles txtNrRej.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtWlasciciel.Focus()
        End If
    End Sub

    Private Sub txtPojemnosc_KeyPress(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                   Handles txtPojemnosc.KeyPress
        ' Digits and Backspace reach the box through the empty branch, Enter moves focus to cbTyp,
        ' and every other key is swallowed. For example, typing "1a6" leaves "16".
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or _
                           (Asc(e.KeyChar) = Keys.Back) Then

        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            cbTyp.Focus()
        Else : e.Handled = True
        End If
    End Sub


    Private Sub txtWartosc_KeyPress(ByVal sender As Object, _
                                                      ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                                      Handles txtWartosc.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or _
                (e.KeyChar = Przecinek) Or _
                           (Asc(e.KeyChar) = Keys.Back) Then
            ' A second Przecinek is dropped once the text already holds one, so only one separator
            ' can be entered.
            If InStr(txtWartosc.Text, Przecinek) _
                And (e.KeyChar = Przecinek) Then e.Handled = True
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            btZapisz.Focus()
        Else : e.Handled = True
        End If
    End Sub


    Private Function przepiszOpis()
        Dim opis As String = ""
        If Me.txtNrRej.Text = "" Then opis = "Musisz podać nr rejestracyjny! "
        If Me.txtMarka.Text = "" Then opis = opis & "Musisz podać marke Samochodu! "
        Dim wartosc As Decimal = 0
        ' Text that fails the Decimal conversion counts as 0, so an empty or non-numeric value
        ' gets the same message as zero.
        Try : wartosc = Me.txtWartosc.Text : Catch : wartosc = 0 : End Try
        ' The messages are appended, so two missing fields show two messages in one MsgBox.
        If wartosc = 0 Then opis = opis & "Musisz podać wartość 1 kilometra! "

        lblOpis.Text = opis

    End Function

    Private Sub txtMarka_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMarka.Leave
        przepiszOpis()
    End Sub

    Private Sub txtnrrej_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNrRej.Leave
        przepiszOpis()
    End Sub

    Private Sub cbTyp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTyp.Leave
        przepiszOpis()
    End Sub


    Private Sub frmSamochod_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The position is saved only in the Normal state, so minimized or maximized coordinates
        ' never replace the stored ones.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftSam", .Left, idUzytkownik)
            mParametry.Zapisz("topSam", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub cbTyp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbTyp.KeyPress
        ' Enter is not marked Handled here, unlike the text box handlers; it only moves focus on
        ' to the value field.
        If Asc(e.KeyChar) = Keys.Enter Then txtWartosc.Focus()
    End Sub

    Private Sub txtWartosc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWartosc.Leave
        przepiszOpis()
    End Sub
End Class
