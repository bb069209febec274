''' <summary>
''' Form for entering or editing a route's description, destination and kilometres, stored through a
''' cTrasy object on the given cBaza. Setting ID to a nonzero value loads that record into the text
''' boxes. Saving first validates through przepiszOpis, then updates the record when ID is positive
''' or adds a new one otherwise. Zapisane tells the caller whether the form was closed by saving.
''' The window position is read on load and written on close per user, under the keys "lefttr" and
''' "toptr".
''' </summary>
Public Class frmTrasy
    Dim mBaza As cBaza
    Dim Trasy As cTrasy
    Private m_Id As Long
    Private mZapisane As Boolean
    Private Glo

    Public Sub New(ByVal Baza As cBaza, ByVal gl As Object)
        mBaza = Baza
        Glo = gl
        InitializeComponent()
        Trasy = New cTrasy(mBaza)
        ' Trasy and the controls must exist before ID is set, because a nonzero value reads from
        ' both; zero skips loading and leaves the form blank for a new route.
        Me.ID = 0
    End Sub

#Region "wlasciowsci"

    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal Value As Boolean)
            mZapisane = Value
        End Set
    End Property

    Public ReadOnly Property Km() As String
        Get
            Return txtKM.Text
        End Get
    End Property

    Public ReadOnly Property opis() As String
        Get
            Return txtOpis.Text
        End Get
    End Property

    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
            ' Zero marks a new route, so the boxes keep their text; otherwise CzyJest is called
            ' for that Id and Opis, Cel and Km are copied into the three boxes.
            If Value <> 0 Then
                Trasy.Id = Value
                Trasy.CzyJest()
                txtOpis.Text = Trasy.Opis
                txtCel.Text = Trasy.Cel
                txtKM.Text = CStr(Trasy.Km)
            End If
        End Set
    End Property
#End Region

    Private Sub frmTrasy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mParametry.CzyJest("lefttr", idUzytkownik)
            .Top = mParametry.CzyJest("toptr", idUzytkownik)
        End With
        przepiszOpis()
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False
        Close()
    End Sub

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ' Saving goes ahead only while lblOpis is empty; przepiszOpis fills it with the validation
        ' message on load, whenever txtOpis loses focus, and here before saving.
        przepiszOpis()
        If lblOpis.Text = "" Then
            Zapisane = True
            ' txtKM cannot be empty here, because przepiszOpis would have put a message in
            ' lblOpis.
            Trasy.Km = CLng(txtKM.Text)
            Trasy.Id = ID
            Trasy.Cel = txtCel.Text
            Trasy.Opis = txtOpis.Text
            ' A positive ID comes from an existing record and is updated in place; the
            ' constructor's zero leads to Nowy instead.
            If ID > 0 Then
                Trasy.Popraw(ID)
                Close()
            Else
                Trasy.Nowy()
                Close()
            End If
        Else
            MsgBox(lblOpis.Text, vbInformation)
        End If
    End Sub

    Private Sub txtopis_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOpis.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtCel.Focus()
        End If
    End Sub

    Private Sub txtKM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKM.KeyPress
        ' Digits and backspace (8) fall into the empty branch and reach the box, Enter (13) moves
        ' to the save button, and every other key is swallowed.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btZapisz.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Function przepiszOpis()
        Dim Opis As String
        Opis = ""
        ' Messages are appended, so two empty boxes give both sentences, and an empty result means
        ' the input is valid.
        If txtOpis.Text = "" Then Opis = Opis & "Musisz podać opis trasy! "
        If txtKM.Text = "" Then Opis = Opis & "Musisz podać liczbę kilometrów! "
        Dim kwota As Decimal = 0
        Try
            kwota = CDec(txtKM.Text)
        Catch
            kwota = 0
        End Try

        lblOpis.Text = Opis
    End Function

    Private Sub txtOpis_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOpis.Leave
        przepiszOpis()
    End Sub

    Private Sub frmTrasy_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Left and Top are stored only in the normal state, so a minimized or maximized window
        ' does not overwrite the saved position.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("lefttr", .Left, idUzytkownik)
            mParametry.Zapisz("toptr", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub txtCel_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCel.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtKM.Focus()
        End If
    End Sub
End Class
