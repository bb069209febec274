''' <summary>
''' A form for adding one product line with a quantity, a serial number and a Gw value. On load, if
''' the caller has not preset mId, it opens the frmListaTowarow picker. The chosen product's name
''' and index are fetched through cTowar, and the quantity is set to 1. Pressing Enter moves focus
''' from Nazwa or Kod to quantity, then serial number, then Gw, then the Add button. Add copies the
''' text boxes into the properties and sets Zapisane, which the caller reads after the form closes.
''' The window position is stored per user.
''' </summary>
Public Class frmDodajTowarNr
    Dim Glo As Object
    ''' <summary>
    ''' This starts as Nothing, so the first IsDisposed check throws and the Catch blocks create the
    ''' picker.
    ''' </summary>
    Dim mListaTowarow As frmListaTowarow
    Dim czyBrutto As Boolean
    Dim mBaza As cBaza
    Dim m_Id As Long
    Dim mIlosc As Decimal
    Dim mNrSeryjny As String
    Dim mNazwa As String
    Dim mKod As String
    ''' <summary>
    ''' This becomes True only in btDodaj_Click. Cancel and closing the window any other way leave
    ''' it False.
    ''' </summary>
    Dim mZapisane As Boolean
    Dim mGw As String
#Region " Wlasciwosci "
    Public Property NrSeryjny() As String
        Get
            Return mNrSeryjny
        End Get
        Set(ByVal Value As String)
            mNrSeryjny = Value
        End Set
    End Property

    Public Property Gw() As String
        Get
            Return mGw
        End Get
        Set(ByVal Value As String)
            mGw = Value
        End Set
    End Property

    ''' <summary>
    ''' A nonzero value set before the form is shown makes Load fill the boxes from the properties
    ''' instead of opening the picker.
    ''' </summary>
    Public Property mId() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property

    Public Property Ilosc() As Decimal
        Get
            Return mIlosc
        End Get
        Set(ByVal Value As Decimal)
            mIlosc = Value
        End Set
    End Property

    Public Property Nazwa() As String
        Get
            Return mNazwa
        End Get
        Set(ByVal Value As String)
            mNazwa = Value
        End Set
    End Property

    Public Property Kod() As String
        Get
            Return mKod
        End Get
        Set(ByVal Value As String)
            mKod = Value
        End Set
    End Property


    Public ReadOnly Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The database and Glo are stored before InitializeComponent and are later passed unchanged to
    ''' every new picker.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        MyBase.New()
        mBaza = baza
        Glo = gl

        InitializeComponent()
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        mZapisane = False
        Me.Close()
    End Sub

    Private Sub txtIlosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIlosc.KeyPress
        ' Digits, the configured decimal separator and backspace (code 8) are allowed. A second
        ' separator is rejected: for "12,5" plus ",", InStr gives 3, 3 And True is nonzero, so the
        ' key is swallowed.
        If (e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = mDanePodstawowe.Przecinek Or Asc(e.KeyChar) = 8) Then
            If InStr(txtIlosc.Text, mDanePodstawowe.Przecinek) And (e.KeyChar) = mDanePodstawowe.Przecinek Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtNrSeryjny.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    
    Private Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtIlosc.Focus()
        End If
    End Sub

    Private Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtIlosc.Focus()
        End If
    End Sub

    Private Sub btLista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLista.Click
        Try
            ' An existing open picker is refreshed with NoweDane and reused. A disposed one is
            ' replaced.
            If mListaTowarow.IsDisposed Then
                mListaTowarow = Nothing
                mListaTowarow = New frmListaTowarow(mBaza, Glo)
            Else
                mListaTowarow.NoweDane()
            End If
            mListaTowarow.Uzyj = True
            mListaTowarow.ShowDialog(Me)
        Catch
            mListaTowarow = New frmListaTowarow(mBaza, Glo)
            mListaTowarow.Uzyj = True
            mListaTowarow.ShowDialog(Me)
        End Try

        ' If mId_ is 0 nothing was picked, so the fields and the enabled state of the buttons stay
        ' as they were.
        mId = mListaTowarow.mId_
        If mId <> 0 Then
            Przepisz()
            txtIlosc.Enabled = True
            btDodaj.Enabled = True
        End If
        txtIlosc.Focus()
    End Sub

    ''' <summary>
    ''' The quantity box shows 1 while the Ilosc property is 0 until Add reads the box.
    ''' </summary>
    Sub Wyczysc()
        Dim tw As New cTowar(mBaza)
        mId = 0
        Nazwa = ""
        Kod = ""
        Ilosc = 0
        txtKod.Text = Kod
        txtNazwa.Text = Nazwa
        txtIlosc.Text = 1
        txtNrSeryjny.Text = ""
        txtGw.Text = ""
        Gw = ""
        NrSeryjny = ""
    End Sub

    ''' <summary>
    ''' The product is looked up by mId, and only its name and index are taken. The serial number
    ''' and Gw keep whatever the properties already hold.
    ''' </summary>
    Sub Przepisz()
        Dim tw As New cTowar(mBaza)
        tw.Id = mId
        tw.CzyJest()
        Nazwa = tw.Nazwa
        Kod = tw.Indeks
        Ilosc = 1
        txtKod.Text = Kod
        txtNazwa.Text = Nazwa
        txtNrSeryjny.Text = NrSeryjny
        txtGw.Text = Gw
        txtIlosc.Text = 1
    End Sub

    ''' <summary>
    ''' A non-numeric quantity leaves Ilosc at its previous value, for example 1 from Przepisz. Kod
    ''' is not read back from its box.
    ''' </summary>
    Private Sub btDodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDodaj.Click
        Nazwa = txtNazwa.Text
        If IsNumeric(txtIlosc.Text) Then
            Ilosc = CDec(txtIlosc.Text)
        End If
        NrSeryjny = txtNrSeryjny.Text
        Gw = txtGw.Text
        mZapisane = True
        Me.Close()
    End Sub

    Private Sub frmDodajTowarNr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' The position is read per user under the same keys that the Closed handler writes.
            .Left = mDanePodstawowe.mParametry.CzyJest("leftDTow", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topDTow", mDanePodstawowe.idUzytkownik)
            czyBrutto = mDanePodstawowe.mParametry.CzyJest("brutto", 0)
        End With

        If mId <> 0 Then
            txtNazwa.Text = Nazwa
            txtKod.Text = Kod
            txtIlosc.Text = Ilosc
            txtNrSeryjny.Text = NrSeryjny
            txtGw.Text = Gw
            txtIlosc.Enabled = True
            btDodaj.Enabled = True
        Else
            ' Same picker flow as btLista_Click, but an undisposed picker is shown again without
            ' calling NoweDane.
            Try
                If mListaTowarow.IsDisposed Then
                    mListaTowarow = Nothing
                    mListaTowarow = New frmListaTowarow(mBaza, Glo)
                End If
                mListaTowarow.Uzyj = True
                mListaTowarow.ShowDialog(Me)
            Catch
                mListaTowarow = New frmListaTowarow(mBaza, Glo)
                mListaTowarow.Uzyj = True
                mListaTowarow.ShowDialog(Me)
            End Try

            mId = mListaTowarow.mId_
            If mId <> 0 Then
                Przepisz()
                txtIlosc.Enabled = True
                btDodaj.Enabled = True
            End If
            txtIlosc.Focus()
        End If
    End Sub

    Private Sub frmDodajTowarNr_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The position is saved only in the Normal state, so coordinates from a minimized or
        ' maximized window are not stored.
        If Me.WindowState = FormWindowState.Normal Then
            With Me
                mDanePodstawowe.mParametry.Zapisz("leftDTow", .Left, mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("topDTow", .Top, mDanePodstawowe.idUzytkownik)
            End With
        End If
    End Sub

    
    ''' <summary>
    ''' Enter moves from the serial number to Gw.
    ''' </summary>
    Private Sub txtNrSeryjny_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrSeryjny.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.txtGw.Focus()
        End If

    End Sub

    Private Sub txtGw_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGw.KeyPress

        ' Enter on Gw moves focus to Add rather than adding, so a further Enter is needed to
        ' confirm.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Me.btDodaj.Focus()
        End If
    End Sub
End Class
