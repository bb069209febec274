''' <summary>
''' A dialog for entering or editing one mileage record: the user picks a vehicle and a route and
''' enters kilometres, a purpose and a day, and the form computes the value as kilometres times the
''' chosen vehicle's Wartosc. The constructor fills both combo boxes from the database wrappers, and
''' setting ID to a nonzero value afterwards loads an existing record into the controls.
''' przepiszOpis is the shared validation and recalculation step; it is rerun on load, when fields
''' are left and before saving, and an empty lblOpis is the condition for saving. Saving updates
''' when ID is nonzero and inserts when it is zero, then sets Zapisane and closes. The caller reads
''' the results through the read-only properties, and the window position is kept per user between
''' openings.
''' </summary>
Public Class frmKilometry
    Inherits System.Windows.Forms.Form

    Dim mBaza As cBaza
    Private Kilometry As cKilometry
    Dim trasy As cTrasy
    Dim m_Id As Long
    Dim Samochod As cSamochod
    ''' <summary>
    ''' The selected vehicle's Wartosc, used by przepiszOpis as the multiplier for kilometres. It is
    ''' refreshed whenever the vehicle choice is re-read.
    ''' </summary>
    Dim mKoszt As Decimal
    Dim mNrRej As String
    ''' <summary>
    ''' Set to True only by a save that passed validation and to False by Cancel, so the caller can
    ''' tell whether a record was written.
    ''' </summary>
    Dim mZapisane As Boolean
    Dim Glo

    ''' <summary>
    ''' Fills the vehicle and route lists. If loading fails, the Catch leaves that list empty
    ''' and the dialog still opens. ID starts at 0, which means a new record.
    ''' </summary>
    Public Sub New(ByVal Baza As cBaza, ByVal gl As Object)
        Dim a As Long
        Dim arList As ArrayList

        mBaza = Baza
        Glo = gl
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'wczytanie listy samochodów
        Samochod = New cSamochod(mBaza)
        Kilometry = New cKilometry(mBaza)
        arList = New ArrayList
        Try
            Samochod.Odswierz()
            Samochod.Poczatek()
            a = 1
            mKoszt = Samochod.Wartosc
            arList = New ArrayList
            Do Until Samochod.CzyKoniec
                ' The combo binds LongName for display and ShortName as the value. SelectedValue
                ' is later assigned to Samochod.Id, so the code treats it as the vehicle id.
                arList.Add(New ListValues(Samochod.NrRej, Samochod.Id))
                a = a + 1
                Samochod.Nastepny()
            Loop
            cbSam.DataSource = arList
            cbSam.DisplayMember = "LongName"
            cbSam.ValueMember = "ShortName"

        Catch
            cbSam.DataSource = Nothing
            cbSam.Items.Clear()
        End Try


        'dla kolejnej listy - trasy

        trasy = New cTrasy(mBaza)
        arList = New ArrayList
        Try
            trasy.Odswierz()
            trasy.Poczatek()
            a = 1
            arList = New ArrayList
            Do Until trasy.CzyKoniec
                arList.Add(New ListValues(trasy.Opis, trasy.Id))
                a = a + 1
                trasy.Nastepny()
            Loop
            cbTrasa.DataSource = arList
            cbTrasa.DisplayMember = "LongName"
            cbTrasa.ValueMember = "ShortName"
        Catch
            cbTrasa.DataSource = Nothing
            cbTrasa.Items.Clear()
        End Try
        'dla kolejnej listy - kierowcy nie ma bo on jest tylko jeden.
        ID = 0
        ' Selects the first vehicle and reads its registration and rate, so the value can be
        ' computed before the user touches the combo.
        If cbSam.Items.Count > 0 Then
            cbSam.SelectedIndex = 0
            Samochod.Id = cbSam.SelectedValue
            Samochod.CzyJest()
            mNrRej = Samochod.NrRej
            mKoszt = Samochod.Wartosc




        End If

    End Sub

    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal value As Boolean)
            mZapisane = value
        End Set
    End Property


    Public ReadOnly Property Trasa() As String
        Get
            Return cbTrasa.Text
        End Get

    End Property

    Public ReadOnly Property km() As Long
        Get
            Return txtKm.Text
        End Get

    End Property
    Public ReadOnly Property Cel() As String
        Get
            Return txtCel.Text
        End Get

    End Property
    Public ReadOnly Property NrRej() As String
        Get
            Return mNrRej
        End Get

    End Property

    Public ReadOnly Property Wartosc() As Decimal
        Get
            Return txtWartosc.Text
        End Get

    End Property
    ''' <summary>
    ''' Round-tripping through ToShortDateString drops the time part, so the returned Date is at
    ''' midnight of the picked day.
    ''' </summary>
    Public ReadOnly Property Dzien() As Date
        Get
            Return txtDzien.Value.ToShortDateString
        End Get

    End Property

    Public ReadOnly Property idSam() As Long
        Get

            Return cbSam.SelectedValue

        End Get

    End Property

    Public ReadOnly Property Sam() As String
        Get

            Return cbSam.Text

        End Get

    End Property

    ''' <summary>
    ''' Steps SelectedIndex through each item and stops at the first one whose SelectedValue equals
    ''' strID. With no match, the selection is cleared. Example: for item values 3, 7 and 9 and
    ''' strID "7", the loop exits at i = 1 and item 1 stays selected.
    ''' </summary>
    Private Sub FindItemByID(ByRef cbCombo As ComboBox, ByVal strID As String)
        Dim i As Integer
        Dim bFound As Boolean

        For i = 0 To cbCombo.Items.Count - 1 Step 1
            cbCombo.SelectedIndex = i
            If cbCombo.SelectedValue = strID Then
                bFound = True
                Exit For
            End If
        Next i

        If bFound Then
            cbCombo.SelectedIndex = i
        Else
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

            ' Only a nonzero value loads a record; zero just marks the dialog as new. The controls
            ' and Kilometry must already exist, which the constructor ensures. Rate and
            ' registration are not refreshed here; the Load handler re-reads them from the vehicle
            ' that FindItemByID selected.
            If Value <> 0 Then
                'odczytanie
                Kilometry.Id = Value
                ' Id is assigned before CzyJest and before any field is read, the same pattern
                ' used for Samochod and trasy.
                Kilometry.CzyJest()
                cbTrasa.Text = Kilometry.Trasa
                txtWartosc.Text = Kilometry.Wartosc
                txtKm.Text = Kilometry.Km
                txtDzien.Value = Kilometry.Dzien
                txtCel.Text = Kilometry.Cel
                FindItemByID(cbSam, Kilometry.Idsam)
            Else
                'nic nie rób
            End If
        End Set

    End Property

    Private Sub frmKilometry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'ustawienie daty na windows
        Me.txtDzien.Format = DateTimePickerFormat.Custom
        ' The picker shows the current culture's short date pattern, the same pattern btZapisz
        ' uses when storing the day.
        Me.txtDzien.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern

        With Me
            ' The position is restored from per-user parameters under leftkil and topkil, which
            ' the Closed handler writes.
            .Left = mDanePodstawowe.mParametry.CzyJest("leftkil", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topkil", mDanePodstawowe.idUzytkownik)
        End With
        If txtKm.Text = "" Then
            txtKm.Text = 0
        End If

        If cbSam.Items.Count > 0 Then
            Samochod.Id = cbSam.SelectedValue
            Samochod.CzyJest()
            mNrRej = Samochod.NrRej
            mKoszt = Samochod.Wartosc

        End If

        ' Fills lblOpis with whatever is still missing and computes txtWartosc as soon as the form
        ' opens.
        przepiszOpis()
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False
        Me.Close()

    End Sub

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ' Recalculates first, so both the message and the stored value reflect the current inputs.
        przepiszOpis()
        If lblOpis.Text = "" Then
            Zapisane = True

            Kilometry.Trasa = cbTrasa.Text
            Kilometry.Id = ID
            Kilometry.Km = txtKm.Text
            Kilometry.Cel = txtCel.Text
            ' The day is stored as text formatted with the current culture's short date pattern.
            Kilometry.Dzien = Format(txtDzien.Value, System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
            Kilometry.Idsam = cbSam.SelectedValue
            Kilometry.Wartosc = txtWartosc.Text

            ' A nonzero ID updates the existing record through Popraw. Zero inserts a new one
            ' through Nowy.
            If ID <> 0 Then

                Kilometry.Popraw(ID)
                Me.Close()
            Else

                Kilometry.Nowy()
                Me.Close()
            End If


        Else
            MsgBox(lblOpis.Text, MsgBoxStyle.Information)
        End If


    End Sub

    Private Sub txtKm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKm.KeyPress

        ' Only digits and backspace (code 8) reach the box. Enter (code 13) is swallowed and moves
        ' focus to the save button, and every other key is suppressed.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or Asc(e.KeyChar) = 8 Then

        Else
            If Asc(e.KeyChar) = 13 Then
                e.Handled = True
                btZapisz.Focus()

            Else
                e.Handled = True

            End If

        End If
    End Sub
    ''' <summary>
    ''' Collects one message per empty route, day or purpose field. It reads the kilometres inside
    ''' Try, so unparsable text counts as 0.
    ''' </summary>
    Private Function przepiszOpis()
        Dim a As Long
        Dim mKom As String

        mKom = ""
        If cbTrasa.Text = "" Then
            mKom = "Musisz podać opis trasy przejazdu! "
        End If
        If txtDzien.Text = "" Then
            mKom = mKom + "Musisz podać dzień wyjazdu! "
        End If
        If txtCel.Text = "" Then
            mKom = mKom + "Musisz podać cel ! "
        End If

        a = 0
        Try
            a = txtKm.Text
        Catch
            a = 0
        End Try
        ' Zero kilometres counts as missing, so a trip of 0 km cannot be saved.
        If a = 0 Then
            mKom = mKom + "Musisz podać ilość kilometrów! "
        End If

        ' The value is recomputed even when errors exist and replaces anything typed into
        ' txtWartosc. Example: 120 km at a rate of 0.8 gives 96 with two decimals, using the
        ' culture's decimal separator.
        txtWartosc.Text = Format(a * mKoszt, "0.00")

        lblOpis.Text = mKom


    End Function

    ''' <summary>
    ''' Leaving the vehicle combo reloads that vehicle's rate and registration, then recalculates
    ''' the value.
    ''' </summary>
    Private Sub cbSam_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSam.Leave
        Samochod.Id = cbSam.SelectedValue
        Samochod.CzyJest()
        mKoszt = Samochod.Wartosc
        mNrRej = Samochod.NrRej
        przepiszOpis()
    End Sub

    Private Sub frmKilometry_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Position is stored only in the normal window state, so minimized or maximized
        ' coordinates are not saved.
        If Me.WindowState = FormWindowState.Normal Then
            'aby zapamiętac właściwości
            With Me
                mDanePodstawowe.mParametry.Zapisz("leftkil", CStr(.Left), mDanePodstawowe.idUzytkownik)
                mDanePodstawowe.mParametry.Zapisz("topkil", CStr(.Top), mDanePodstawowe.idUzytkownik)
            End With
        End If
    End Sub

    Private Sub cbSam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbSam.KeyPress
        ' Enter moves on from the vehicle to the kilometres field.
        If Asc(e.KeyChar) = 13 Then
            txtKm.Focus()
        End If
    End Sub

    Private Sub txtMK_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKm.Leave
        przepiszOpis()
    End Sub

    Private Sub txtDzien_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDzien.Leave
        przepiszOpis()

    End Sub

    ''' <summary>
    ''' Enter moves from the route to the purpose field, which in turn hands on to the day picker.
    ''' </summary>
    Private Sub cbTrasa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbTrasa.KeyPress
        If Asc(e.KeyChar) = 13 Then
            txtCel.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Leaving the route combo copies that route's kilometres and purpose into the fields,
    ''' overwriting them. It does not recalculate; the value updates when kilometres or the day are
    ''' left, or at save.
    ''' </summary>
    Private Sub cbTrasa_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTrasa.Leave
        trasy.Id = cbTrasa.SelectedValue
        trasy.CzyJest()
        txtKm.Text = trasy.Km
        txtCel.Text = trasy.Cel


    End Sub

    Private Sub cbTrasa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTrasa.SelectedIndexChanged

    End Sub

    Private Sub txtCel_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCel.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtDzien.Focus()

        End If
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click

    End Sub
End Class
