''' <summary>
''' Dialog that edits a name and an amount for its caller. The caller sets Nazwa and Kwota, Load
''' shows them, and Dodaj copies the text boxes back and sets Zapisane so the caller can tell a save
''' from a cancel after the form closes. The window position is restored from, and saved to,
''' per-user parameters named leftDKP and topDKP.
''' </summary>
Public Class frmDodajKP
    Private Glo As Object
    Private mBaza As cBaza

    Private mZapisane As Boolean
    Private mNazwa As String
    Private mKwota As Decimal
    Public Property Kwota() As Decimal
        Get
            Return mKwota
        End Get
        Set(ByVal value As Decimal)
            mKwota = value
        End Set
    End Property
    Public Property Nazwa() As String
        Get
            Return mNazwa
        End Get
        Set(ByVal value As String)
            mNazwa = value
        End Set
    End Property

    Public ReadOnly Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
    End Property

    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        mBaza = baza
        Glo = gl

        InitializeComponent()
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        mZapisane = False
        Me.Close()

    End Sub


    Private Sub txtKwota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKwota.KeyPress
        ' Accepts digits, the Przecinek separator and backspace (8). Enter (13) moves focus to
        ' Dodaj, and any other key is swallowed.
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then
            ' InStr returns a position, and any nonzero position counts as True. With "12,5" in
            ' the box, typing another separator finds position 3, so the second separator is
            ' rejected.
            If InStr(txtKwota.Text, Przecinek) And (e.KeyChar = Przecinek) Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btDodaj.Focus()
        Else
            e.Handled = True

        End If
    End Sub

    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        ' Enter moves on to the amount field instead of being typed.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtKwota.Focus()
        End If

    End Sub
    Sub Wyczysc()
        txtNazwa.Text = ""

        txtKwota.Text = 0
        Nazwa = ""
        Kwota = 0
    End Sub
    ''' <summary>
    ''' Resets the properties first and then copies them into the boxes, so the boxes show an empty
    ''' name and 0.
    ''' </summary>
    Sub Przepisz()
        Nazwa = ""
        Kwota = 0
        txtNazwa.Text = Nazwa
        txtKwota.Text = Kwota
    End Sub
    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        Nazwa = txtNazwa.Text
        ' An empty amount counts as 0, as in the finance document's own amount field.
        Kwota = IIf(txtKwota.Text = "", 0, txtKwota.Text)
        mZapisane = True
        Me.Close()

    End Sub
    Private Sub frmDodajKP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mParametry.CzyJest("leftDKP", idUzytkownik)
            .Top = mParametry.CzyJest("topDKP", idUzytkownik)

        End With
        txtNazwa.Text = Nazwa
        txtKwota.Text = Kwota
        btDodaj.Enabled = True

    End Sub
    Private Sub frmDodajKP_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Minimized or maximized windows skip saving, so their coordinates never overwrite the
        ' stored normal position.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz(("leftDKP"), .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz(("topDKP"), .Top, idUzytkownik)

        End With
    End Sub


End Class
