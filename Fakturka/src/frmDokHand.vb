' Edits one record that ties a document to a salesperson, held in the DokHand object. Setting ID
' loads an existing record into the text boxes, or odpal fills them from a document and a
' salesperson chosen in a dialog. Whenever the commission or cost fields change, the payout box is
' recomputed as percent times value minus cost, over 100. Save copies the boxes back into DokHand,
' calls Popraw when ID is non-zero and Nowy otherwise, then closes the form. Callers read Zapisane
' afterwards to learn whether Save or Cancel was pressed.
Imports System.Windows.Forms.Form

Public Class frmDokHand
    ''' <summary>
    ''' Database handle passed to every helper object this form creates.
    ''' </summary>
    Dim mBaza As cBaza
    ''' <summary>
    ''' A single record object, used both to load the form in the ID setter and to save it in
    ''' btZapisz_Click.
    ''' </summary>
    Dim DokHand As cDokHand
    Private m_Id As Long
    Dim mZapisane As Boolean
    Dim Glo 'As Globals
    ''' <summary>
    ''' Document the record belongs to; set by the ID setter or by odpal and written back on save.
    ''' </summary>
    Dim midDok As Long
    Dim mIdHand As Long


    Sub New(ByVal Baza As cBaza, ByVal gl As Object, ByVal idHand As Long)
        mBaza = Baza
        Glo = gl
        mIdHand = idHand
        InitializeComponent()
        ' DokHand must exist before ID is assigned below, because the ID setter uses it.
        DokHand = New cDokHand(mBaza)
        ' Goes through the setter; 0 equals Nothing for Long, so the load block is skipped and the
        ' form starts empty.
        ID = 0

    End Sub

    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(value As Boolean)
            mZapisane = value
        End Set
    End Property


    Public ReadOnly Property IdDok() As Long
        Get
            Return midDok
        End Get
    End Property


    Public ReadOnly Property Wartosc() As Decimal
        Get
            ' CDec throws on empty or non-numeric text, so these getters assume the boxes hold
            ' valid values.
            Return CDec(txtWartość.Text)
        End Get
    End Property

    Public ReadOnly Property DataSP() As Date
        Get
            Return CDate(txtDataSP.Text)
        End Get
    End Property

    Public ReadOnly Property DataZP() As Date
        Get
            Return CDate(txtDataZp.Text)
        End Get
    End Property

    Public ReadOnly Property DataRoz() As Date
        Get
            Return CDate(txtRozliczenie.Text)
        End Get
    End Property

    Public ReadOnly Property Procent() As Decimal
        Get
            Return CDec(txtProwizja.Text)
        End Get
    End Property

    Public ReadOnly Property Koszt() As Decimal
        Get
            Return CDec(txtKoszt.Text)
        End Get
    End Property

    Public ReadOnly Property Prowizja() As Decimal
        Get
            Return CDec(txtProwizja.Text)
        End Get
    End Property

    Public ReadOnly Property IdHand() As Long
        Get
            Return mIdHand
        End Get
    End Property

    Public ReadOnly Property Nazwa() As String
        Get
            Return txtDok.Text
        End Get
    End Property

    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal value As Long)
            m_Id = value
            ' For a Long, Nothing is 0, so any non-zero ID loads that record into the boxes.
            If Not value = Nothing Then
                DokHand.Id = value
                Call DokHand.CzyJest()
                txtDok.Text = DokHand.Nazwa
                midDok = DokHand.IdDok
                txtWartość.Text = DokHand.Wartosc
                txtDataSP.Text = DokHand.DataSP
                txtDataZp.Text = DokHand.DataZP
                txtRozliczenie.Text = DokHand.DataRoz
                txtProwizja.Text = DokHand.Procent
                txtKoszt.Text = DokHand.Koszt
                ' Payout = percent × (value − cost) / 100; with 10, 1000 and 200 it gives 80.00.
                ' It relies on implicit string-to-number conversion and throws if any box is
                ' empty.
                txtWyplata.Text = Format((txtProwizja.Text * (txtWartość.Text - txtKoszt.Text)) / 100, "0.00")
            End If
        End Set
    End Property

    Private Sub frmDokHand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' Restores the position that frmDokHand_Closed saved for the current user under the
            ' same keys.
            .Left = CInt(mParametry.CzyJest("leftdokH", idUzytkownik))
            .Top = CInt(mParametry.CzyJest("topdokH", idUzytkownik))
        End With
    End Sub

    Private Sub btAnuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Zapisane = False
        Me.Close()
    End Sub

    Private Sub btZapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ' Set before closing so the caller can read it once the form is gone.
        Zapisane = True
        DokHand.IdDok = IdDok
        DokHand.Id = ID
        DokHand.Wartosc = txtWartość.Text
        ' Empty settlement and payment dates are stored as "00:00:00"; the sale date gets no such
        ' substitute.
        If Not txtRozliczenie.Text = "" Then
            DokHand.DataRoz = txtRozliczenie.Text
        Else
            DokHand.DataRoz = "00:00:00"
        End If
        DokHand.DataSP = txtDataSP.Text
        If Not txtDataZp.Text = "" Then
            DokHand.DataZP = txtDataZp.Text
        Else
            DokHand.DataZP = "00:00:00"
        End If
        DokHand.Procent = txtProwizja.Text
        DokHand.idHand = IdHand
        ' An empty cost becomes 0, so the assignment below and later payout maths get a number.
        If txtKoszt.Text = "" Then
            txtKoszt.Text = 0
        End If
        DokHand.Koszt = txtKoszt.Text
        ' ID 0 means the record is new and is inserted with Nowy; otherwise Popraw updates the
        ' existing one.
        If Not ID = 0 Then
            DokHand.Popraw(ID)
            Me.Close()
        Else
            DokHand.Nowy()
            Me.Close()
        End If

    End Sub

    Private Sub txtDok_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDok.KeyPress
        ' Enter moves focus down the form: txtDok, txtDataSP, txtDataZp, txtRozliczenie,
        ' txtProwizja, txtKoszt, then the Save button.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtDataSP.Focus()
        End If
    End Sub

    Private Sub txtDataSP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataSP.KeyPress
        ' Digits, '-' and backspace (8) pass through with no action. With no Else branch, other
        ' keys are also accepted here, unlike in txtRozliczenie.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtDataZp.Focus()
        End If
    End Sub

    Private Sub txtDataZp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataZp.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtRozliczenie.Focus()
        End If
    End Sub

    Private Sub txtProwizja_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProwizja.KeyPress

        ' Only digits, the configured decimal separator and backspace are accepted; Enter jumps to
        ' cost, and any other key is suppressed.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = mDanePodstawowe.Przecinek Or Asc(e.KeyChar) = 8 Then
            ' InStr gives the separator's position, or 0 if it is absent, so a second separator is
            ' blocked; typing ',' into "12,5" is ignored.
            If (InStr(txtProwizja.Text, mDanePodstawowe.Przecinek) And e.KeyChar = mDanePodstawowe.Przecinek) Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtKoszt.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub frmDokHand_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Saves the position only in the normal state, so coordinates from a minimized or
        ' maximized window are never stored.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("leftdokH", .Left, idUzytkownik)
            mParametry.Zapisz("topdokH", .Top, idUzytkownik)
        End With
    End Sub

    Private Sub txtKoszt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKoszt.KeyPress
        ' Same filter as the commission field: one decimal separator, digits and backspace; Enter
        ' moves to Save.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = mDanePodstawowe.Przecinek Or Asc(e.KeyChar) = 8 Then
            If (InStr(txtKoszt.Text, mDanePodstawowe.Przecinek) And e.KeyChar = mDanePodstawowe.Przecinek) Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            btZapisz.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtProwizja_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProwizja.KeyUp
        Dim slo As cSlownik = New cSlownik(mBaza, 0)
        Try

            ' Runs after each key, while the text may be partial or empty; the Catch keeps the
            ' previous payout instead of raising a conversion error.
            txtWyplata.Text = Format((txtProwizja.Text * (txtWartość.Text - txtKoszt.Text)) / 100, "0.00")
        Catch
        End Try
    End Sub

    Private Sub txtProwizja_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtProwizja.Leave
        Dim slo As cSlownik = New cSlownik(mBaza, 0)
        Try
            ' Recomputed again on leaving, to cover changes not made by typing, such as a paste.
            txtWyplata.Text = Format((txtProwizja.Text * (txtWartość.Text - txtKoszt.Text)) / 100, "0.00")
        Catch
        End Try
    End Sub

    Private Sub txtKoszt_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKoszt.KeyUp
        Dim slo As cSlownik = New cSlownik(mBaza, 0)
        Try
            txtWyplata.Text = Format((txtProwizja.Text * (txtWartość.Text - txtKoszt.Text)) / 100, "0.00")
        Catch
        End Try

    End Sub

    Private Sub txtKoszt_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKoszt.Leave
        Dim slo As cSlownik = New cSlownik(mBaza, 0)
        Try
            txtWyplata.Text = Format((txtProwizja.Text * (txtWartość.Text - txtKoszt.Text)) / 100, "0.00")
        Catch
        End Try
    End Sub

    Private Sub txtRozliczenie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRozliczenie.KeyPress
        ' Unlike the two date fields above, any key other than digits, '-', backspace or Enter is
        ' suppressed here.
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or e.KeyChar = "-" Or Asc(e.KeyChar) = 8 Then
        ElseIf Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtProwizja.Focus()
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Starts a new record from a document: it copies the name, sale date and net value, asks for a
    ''' salesperson in a modal list, then takes that salesperson's percent.
    ''' </summary>
    Public Sub odpal(ByVal id_dok As Long)
        midDok = id_dok
        Dim dok As New cDok(mBaza)
        Call dok.CzyJest(midDok)
        txtDok.Text = dok.Nazwa
        txtDataSP.Text = dok.Sprz
        txtWartość.Text = dok.Netto
        Dim hand As cHandlowiec
        Dim frmlh As frmListaHandlowcow
        Try
            If frmlh.IsDisposed Then
                frmlh = Nothing
                frmlh = New frmListaHandlowcow(mBaza, Glo)
            End If
            ' Uzyj is set before the dialog opens so the list runs in pick mode for this form.
            frmlh.Uzyj = True
            frmlh.ShowDialog(Me)
            frmlh.Focus()
        Catch
            frmlh = New frmListaHandlowcow(mBaza, Glo)
            frmlh.Uzyj = True
            frmlh.ShowDialog(Me)
        End Try
        ' Read after the modal dialog closes and before Dispose; it holds the id of the chosen
        ' salesperson.
        mIdHand = frmlh.mId_
        frmlh.Dispose()
        hand = New cHandlowiec(mBaza)
        hand.Id = mIdHand
        hand.CzyJest()
        txtProwizja.Text = hand.Procent
        ' This first payout ignores cost, which is still empty; with value 1000 and 5% it gives
        ' 50.00.
        txtWyplata.Text = Format((txtProwizja.Text * txtWartość.Text) / 100, "0.00")
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The calendar stays hidden until requested; DateSelected writes the short date into the
        ' box and hides it again.
        kalendarz1.Visible = True
    End Sub

    Private Sub kalendarz1_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles kalendarz1.DateSelected
        txtDataZp.Text = e.Start.ToShortDateString
        kalendarz1.Visible = False
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        kalendarz2.Visible = True
    End Sub

    Private Sub kalendarz2_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles kalendarz2.DateSelected

        ' The date is written in the current culture's short format, the same text form that CDate
        ' parses in DataRoz.
        txtRozliczenie.Text = e.Start.ToShortDateString
        kalendarz2.Visible = False

    End Sub
End Class
