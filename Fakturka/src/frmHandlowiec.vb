''' <summary>
''' Form for creating or editing one salesperson record (short code, name, default commission
''' percent) through a cHandlowiec object. Setting ID to a nonzero value loads that record into the
''' text boxes, while 0 leaves them for a new entry. przepiszOpis rebuilds the error text in lblOpis
''' on load and whenever a field loses focus, and saving is allowed only while that text is empty. A
''' nonzero ID is saved with Popraw; otherwise the short code is checked for a duplicate before Nowy
''' is called. Zapisane tells the caller whether a save happened, and the window position is stored
''' per user.
''' </summary>
Public Class frmHandlowiec

    Dim mBaza As cBaza
    Dim Handlowiec As cHandlowiec
    ''' <summary>
    ''' Record id being edited; 0 means a new record.
    ''' </summary>
    Private m_Id As Long
    Dim mZapisane As Boolean

    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal Value As Boolean)
            mZapisane = Value
        End Set
    End Property
    Dim Glo

    Public Sub New(ByVal Baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = Baza
        Glo = gl

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Handlowiec must exist before ID is assigned, because the ID setter uses it for nonzero
        ' values.
        Handlowiec = New cHandlowiec(mBaza)
        ID = 0
    End Sub

    Public ReadOnly Property Skrot() As String
        Get
            Return txtSkrot.Text
        End Get
    End Property
    Public ReadOnly Property Procent() As String
        Get
            Return txtProcent.Text
        End Get
    End Property
    Public ReadOnly Property Nazwa() As String
        Get
            Return txtNazwa.Text
        End Get
    End Property
    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
            ' Zero skips loading, so the text boxes keep whatever they hold.
            If Value <> 0 Then
                Handlowiec.Id = Value
                ' Called after Id is set and before Nazwa, Skrot and Procent are copied into the
                ' boxes.
                Handlowiec.CzyJest()

                txtNazwa.Text = Handlowiec.Nazwa
                txtSkrot.Text = Handlowiec.Skrot
                txtProcent.Text = Handlowiec.Procent
            End If
        End Set
    End Property

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False

        Me.Close()
    End Sub

    Private Sub frmHandlowiec_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            .Left = mDanePodstawowe.mParametry.CzyJest("leftHand", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topHand", mDanePodstawowe.idUzytkownik)
        End With
        ' Runs validation at once, so an empty new form starts with all three messages and cannot
        ' be saved.
        przepiszOpis()
    End Sub
    ''' <summary>
    ''' Joins one message per empty field in the order code, name, percent; an empty result means
    ''' every field is filled. Only emptiness is checked, not the number format.
    ''' </summary>
    Private Function przepiszOpis()
        Dim st As String = ""

        If txtSkrot.Text = "" Then st = "Musisz podać skrót Handlowieca! "

        If txtNazwa.Text = "" Then st = st + "Musisz podać nazwę Handlowieca! "


        If txtProcent.Text = "" Then st = st + "Musisz podać procent domyśli prowizji Handlowieca! "

        lblOpis.Text = st

    End Function

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        If lblOpis.Text = "" Then
            Zapisane = True

            Handlowiec.Nazwa = txtNazwa.Text
            Handlowiec.Id = ID
            Handlowiec.Skrot = txtSkrot.Text
            Handlowiec.Nazwa = txtNazwa.Text
            ' CDec parses with the current culture; the percent box's KeyPress handler only
            ' accepts digits, Przecinek and backspace.
            Handlowiec.Procent = CDec(txtProcent.Text)

            If ID <> 0 Then
                Handlowiec.Popraw(ID)
                Me.Close()
            Else
                Dim rs As New cRekord(mBaza)
                Dim st As String
                ' The code text goes through KonwersjaSql before it is placed inside the quoted
                ' SQL literal.
                st = "select id from handlowiec where skrot='" + rs.KonwersjaSql(txtSkrot.Text) + "'"
                rs.otworzRs(st)

                ' No matching row means the code is free. Otherwise Zapisane is reset and the form
                ' stays open.
                If rs.czyKoniec Then
                    Handlowiec.Nowy()
                    Me.Close()
                Else
                    Zapisane = False
                    MsgBox("Handlowiec o skrócie: '" + txtSkrot.Text + "' istniej w bazie. Podaj inny.", MsgBoxStyle.Information)
                    txtSkrot.Focus()
                End If

            End If

        Else
            MsgBox(lblOpis.Text, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub txtKod_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSkrot.Leave
        przepiszOpis()
    End Sub

    Private Sub txtNazwa_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNazwa.Leave
        ' Default code is the first three characters of the name, e.g. "Kowalski" gives "Kow"; a
        ' shorter name is used whole.
        If txtSkrot.Text = "" Then
            txtSkrot.Text = Mid(txtNazwa.Text, 1, 3)
        End If

        przepiszOpis()
    End Sub

    Private Sub txtProcent_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProcent.KeyPress
        ' Allows digits, Przecinek and backspace (8). A second Przecinek is rejected, e.g. "12,5"
        ' accepts no further separator.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = Przecinek Or Asc(e.KeyChar) = 8 Then
            If InStr(txtProcent.Text, Przecinek) And (e.KeyChar = Przecinek) Then e.Handled = True
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btZapisz.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSkrot.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNazwa.Focus()
        End If
    End Sub

    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtProcent.Focus()
        End If
    End Sub

    Private Sub frmHandlowiec_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Position is stored only in the normal window state, so minimized or maximized
        ' coordinates are never saved.
        If Not Me.WindowState = FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("leftHand", .Left, mDanePodstawowe.idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topHand", .Top, mDanePodstawowe.idUzytkownik)
        End With
    End Sub

    Private Sub txtProcent_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProcent.Leave

        przepiszOpis()
    End Sub
End Class
