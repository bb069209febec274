''' <summary>
''' Edits one cost record (description, price, document number, purchase date and vehicle), held in
''' a cPaliwo object over the shared cBaza connection. The constructor walks a cSamochod cursor to
''' fill cbSam. Setting ID to a non-zero value then loads an existing record into the fields and
''' selects its vehicle. Saving first runs przepiszOpis, which collects validation messages into
''' lblOpis. Only when that label is empty are the fields copied into cPaliwo and Popraw or Nowy
''' called, and Zapisane tells the caller whether anything was written. The window position is
''' restored and stored per user through mParametry.
''' </summary>
Public Class frmPaliwo
    Private mBaza As cBaza

    Public Sub New(ByVal Baza As cBaza, ByVal gl As Object)
        MyBase.New()

        mBaza = Baza
        Glo = gl
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
        Samochod = New cSamochod(mBaza)
        ' Both helpers are built only after mBaza is assigned, because they receive it in their
        ' constructors.
        Paliwo = New cPaliwo(mBaza)
        Dim m_licznik As Long
        Dim mList As New ArrayList()

        Try
            ' Odswierz and Poczatek run before the loop so the cursor starts at the first vehicle;
            ' the loop then advances with Nastepny until CzyKoniec.
            Samochod.Odswierz()
            Samochod.Poczatek()
            m_licznik = 1
            mList = New ArrayList()
            Do While Not Samochod.CzyKoniec
                ' Each entry pairs the registration number with the vehicle Id, so idSam and
                ' FindItemByID can work through SelectedValue.
                mList.Add(New ListValues(Samochod.NrRej, Samochod.Id))
                m_licznik = m_licznik + 1
                Samochod.Nastepny()
            Loop
            cbSam.DataSource = mList
            cbSam.DisplayMember = "LongName"
            cbSam.ValueMember = "ShortName"
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            ' If the vehicle list cannot be loaded, saving is disabled because no vehicle could be
            ' chosen.
            btZapisz.Enabled = False
        End Try
        ' Zero leaves the fields blank for a new record; to edit, a caller sets ID to an existing
        ' Id after construction.
        ID = 0
        If cbSam.SelectedIndex < 1 Then
        End If
    End Sub

    Private Paliwo As cPaliwo
    Private m_Id As Long
    Private Samochod As cSamochod
    Private mZapisane As Boolean
    Private Glo As Object

    ' |---------------------------
    ' |
    ' | WŁAŚCIWOŚCI
    ' |
    ' |---------------------------
    ' |
    Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal Value As Boolean)
            mZapisane = Value
        End Set
    End Property
    ReadOnly Property Opis() As String
        Get
            Return txtOpis.Text
        End Get
    End Property
    ReadOnly Property NrFakt() As String
        Get
            Return txtNrfak.Text
        End Get
    End Property
    ReadOnly Property cena() As Decimal
        Get
            ' CDec throws when the text is not a number in the current culture, for example when
            ' the box is empty.
            Return CDec(txtCena.Text)
        End Get
    End Property
    ReadOnly Property DataZak() As Date
        Get
            ' Formatting with the short date pattern and parsing the result back drops the time of
            ' day from the picker value.
            Return CDate(Format(txtDataZak.Value, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern))
        End Get
    End Property
    ReadOnly Property idSam() As Long
        Get
            Return cbSam.SelectedValue
        End Get
    End Property
    ReadOnly Property Sam() As String
        Get
            Return cbSam.Text
        End Get
    End Property

    ' |---------------------------
    ' |
    ' | FUNKCJE POMOCNICZE
    ' |
    ' |---------------------------
    ' |
    Private Sub FindItemByID(ByRef cbCombo As ComboBox, ByVal strID As String)
        Dim i As Integer
        Dim fnd As Boolean

        ' Each item is selected in turn and its SelectedValue compared with strID; the loop stops
        ' at the first match.
        For i = 0 To cbCombo.Items.Count - 1
            cbCombo.SelectedIndex = i
            If cbCombo.SelectedValue = strID Then
                fnd = True
                Exit For
            End If
        Next i

        If fnd Then
            'Set the cbo box's list index to the one that matched
            cbCombo.SelectedIndex = i
        Else
            'Or set it to -1 if none matched
            cbCombo.SelectedIndex = -1
            cbCombo.SelectedIndex = -1
        End If
    End Sub
    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value

            ' A Long used as a condition is true for any non-zero value, so an Id of 0 skips
            ' loading.
            If Value Then
                Paliwo.Id = Value
                ' CzyJest is called before the properties are read so that they carry the stored
                ' values for this Id.
                Paliwo.CzyJest()
                txtOpis.Text = Paliwo.Opis
                txtCena.Text = CStr(Paliwo.Cena)
                txtNrfak.Text = Paliwo.Nrfakt
                txtDataZak.Value = Paliwo.Datazak
                FindItemByID(cbSam, Paliwo.Idsam)
            End If
        End Set
    End Property

    Private Sub frmPaliwo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtDataZak.Format = DateTimePickerFormat.Custom
        txtDataZak.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

        With Me
            ' These keys are the ones written in frmPaliwo_Closed, so the form reopens where the
            ' user last left it.
            .Left = CInt(mParametry.CzyJest("leftpal", idUzytkownik))
            .Top = CInt(mParametry.CzyJest("toppal", idUzytkownik))
        End With

        Try

            If cbSam.SelectedIndex < 1 Then
            End If
        Catch
        End Try

        ' Validating at load fills lblOpis at once, so the missing fields are known before the
        ' first edit.
        przepiszOpis()
    End Sub


    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False
        Close()
    End Sub

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        przepiszOpis()
        ' An empty label means every check in przepiszOpis passed.
        If Me.lblOpis.Text = "" Then
            Zapisane = True
            Paliwo.Opis = txtOpis.Text
            Paliwo.Id = ID
            Paliwo.Cena = txtCena.Text
            Paliwo.Nrfakt = txtNrfak.Text
            Paliwo.Datazak = CDate(Format(txtDataZak.Value, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern))
            Paliwo.Idsam = cbSam.SelectedValue
            ' A non-zero ID updates the existing row; zero inserts a new one through Nowy.
            If Me.ID Then
                Paliwo.Popraw(Me.ID)
                Close()
            Else
                Paliwo.Nowy()
                Close()
            End If
        Else
            MsgBox(lblOpis.Text, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub txtOpis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOpis.KeyPress
        ' Enter moves focus along the fields: txtOpis to txtDataZak, txtNrfak to cbSam, cbSam to
        ' txtCena, and txtCena to btZapisz.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtDataZak.Focus()
        End If
    End Sub

    Private Sub txtCena_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCena.KeyPress
        ' Only digits, the Przecinek separator and Backspace pass through; Enter jumps to the save
        ' button and any other key is swallowed.
        If CStr(e.KeyChar) >= "0" And CStr(e.KeyChar) <= "9" Or CStr(e.KeyChar) = Przecinek Or Asc(e.KeyChar) = Keys.Back Then
            ' A second separator is rejected; with text "12,5", typing the separator again is
            ' swallowed.
            If InStr(txtCena.Text, Przecinek) And CInt(CStr(e.KeyChar) = Przecinek) Then e.Handled = True
        Else
            If Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
                btZapisz.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The messages are appended in order; an empty description plus a price of "0" yields two
    ''' messages in lblOpis.
    ''' </summary>
    Private Function przepiszOpis()
        Dim Tekst As String
        Tekst = ""
        If txtOpis.Text = "" Then
            Tekst = "Musisz podać opis kosztu! "
        End If
        If txtDataZak.Text = "" Then
            Tekst &= "Musisz podać date zakupu! "
        End If
        If txtNrfak.Text = "" Then
            Tekst &= "Musisz podać nr dokumentu! "
        End If
        Dim wartosc As Decimal
        wartosc = 0
        Try

            ' Text that cannot be converted is caught and treated as 0, so a non-numeric price is
            ' reported as missing.
            wartosc = txtCena.Text
        Catch
            wartosc = 0
        End Try
        If wartosc = 0 Then
            Tekst &= "Musisz podać wkoszt! "
        End If
        lblOpis.Text = Tekst
    End Function

    Private Sub txtOpis_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOpis.Leave
        przepiszOpis()
    End Sub

    Private Sub cbSam_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSam.Leave
        przepiszOpis()
    End Sub

    Private Sub frmPaliwo_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The position is stored only in the Normal state, so minimized or maximized coordinates
        ' are never saved.
        If Me.WindowState <> FormWindowState.Normal Then
            Exit Sub
        End If
        With Me
            mParametry.Zapisz("leftpal", CStr(.Left), idUzytkownik)
            mParametry.Zapisz("toppal", CStr(.Top), idUzytkownik)

        End With

    End Sub

    Private Sub cbSam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbSam.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            txtCena.Focus()
        End If
    End Sub

    Private Sub txtCena_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCena.Leave
        przepiszOpis()
    End Sub

    Private Sub txtNrfak_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNrfak.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            cbSam.Focus()
        End If
    End Sub

    Private Sub txtDataZak_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataZak.Leave
        przepiszOpis()
    End Sub


End Class
