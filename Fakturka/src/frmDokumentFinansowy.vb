''' <summary>
''' Edits a financial settlement document for one contractor: a header amount plus a grid of that
''' contractor's open documents, each of which can be ticked and given a settled part. Odpal must
''' run after construction; it either prepares a new document (contractor picker, fresh number) or
''' loads a saved one through WpiszDokument, then Platnosci appends the contractor's unpaid
''' documents to the same table. Grid edits, the amount box and cbRozliczona all funnel into
''' Przelicz, which keeps the settled and remaining boxes in step with the row sums. On save,
''' ZapiszKlik routes to ZapiszNowy or Zapisz, which write the header and one line per ticked row
''' with a positive settled amount, negating amounts when the document type's register is 1.
''' </summary>
Public Class frmDokumentFinansowy
    Inherits System.Windows.Forms.Form
    Protected mBaza As cBaza
    ''' <summary>
    ''' Set to 1 by ZPRO; while it is non-zero ZapiszKlik always takes the ZapiszNowy path, even
    ''' when m_Id is set.
    ''' </summary>
    Protected m_Faktura As Long
    ''' <summary>
    ''' Id of the document being edited; 0 means a new document, which decides the branch in Odpal,
    ''' whether the contractor fields stay editable and whether the KeyUp lookups run.
    ''' </summary>
    Protected m_Id As Long
    Protected mZapisane As Boolean
    Protected Lista As frmListKontrahentow
    ''' <summary>
    ''' Backing table of the Tabelka grid, rebuilt by NoweDane; rows come from saved lines
    ''' (WpiszDokument) and open documents (Platnosci).
    ''' </summary>
    Protected tTabela As DataTable
    Protected Slownik As cSlownik
    ''' <summary>
    ''' Contractor id. 0 means none chosen, and ZapiszKlik then saves nothing.
    ''' </summary>
    Protected midK As Long
    Protected mTyp As Long
    ''' <summary>
    ''' idD receives the id of the header written by ZapiszNowy and is passed to the print form.
    ''' </summary>
    Protected idD As Long, Strony As Byte
    ''' <summary>
    ''' Caller object; after a successful save its Odswierz method is called late-bound, so whatever
    ''' is assigned must expose Odswierz.
    ''' </summary>
    Protected mWywolanie
    ''' <summary>
    ''' Stored document number read by WpiszDokument and written back unchanged by Zapisz.
    ''' </summary>
    Protected mNumeracja As String
    ''' <summary>
    ''' Contractor and issuer address parts kept from the loaded document so Zapisz can write them
    ''' back without re-reading the contractor.
    ''' </summary>
    Protected mKodPoczt, mMiejscowosc, mFirmaMiejscowosc, mUlica As String
    ''' <summary>
    ''' Passed on to the contractor list and print forms, and used as the print form's MdiParent.
    ''' </summary>
    Protected Glo

    Protected mNIp2, mKrs, mPesel, mRegon As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The database handle is kept for every helper object the form creates. KeyPreview lets the
    ''' form see key events before its controls do.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal gl As Object)
        mBaza = baza
        Glo = gl
        InitializeComponent()
        KeyPreview = True
    End Sub

    Public Property Wywolanie() As Object
        Get
            Return mWywolanie
        End Get
        Set(ByVal Value As Object)
            mWywolanie = Value
        End Set
    End Property

    ''' <summary>
    ''' Id of a row in typdok. Its Rejestr value decides which open documents Platnosci lists and
    ''' whether amounts are negated on save.
    ''' </summary>
    Public Property Typ() As Long
        Get
            Return mTyp
        End Get
        Set(ByVal Value As Long)
            mTyp = Value
        End Set
    End Property

    Public Property idK() As Long
        Get
            Return midK
        End Get
        Set(ByVal Value As Long)
            midK = Value
        End Set
    End Property

    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal Value As Boolean)
            mZapisane = Value
        End Set
    End Property

    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Long)
            m_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Loads a saved document for editing. When SubTyp is 1 the stored values are negative, so they
    ''' are negated for display; a stored Kwota of -250 shows as 250. NoweDane runs first because
    ''' the saved lines are added to a fresh tTabela.
    ''' </summary>
    Protected Overridable Sub WpiszDokument()
        NoweDane()
        Dim dok As New cFinanse(mBaza)
        dok.CzyJest(m_Id)
        Me.txtNrDok.Text = dok.Nazwa
        mNumeracja = dok.Nr
        idK = dok.IdK
        txtKod.Text = dok.KodK
        mKodPoczt = dok.KodPoczt
        mMiejscowosc = dok.Miasto
        mFirmaMiejscowosc = dok.Miejsce
        txtNazwa.Text = dok.NazwaK
        txtRozliczone.Text = If(dok.SubTyp = 1, -dok.Rozliczono, dok.Rozliczono)
        txtDoRoliczenia.Text = If(dok.SubTyp = 1, -dok.Dorozliczenia, dok.Dorozliczenia)
        txtNip.Text = dok.Nip
        mNIp2 = dok.Nip2
        mKrs = dok.Krs
        mPesel = dok.Pesel
        mRegon = dok.Regon
        mUlica = dok.Ulica
        Me.txtKwota.Text = If(dok.SubTyp = 1, -dok.Kwota, dok.Kwota)
        cbRozliczona.Checked = dok.Rozlicz
        Me.txtOpis.Text = dok.Opis
        ' The date box is filled from the document date converted to text.
        txtDataSp.Text = dok.Data
        Typ = dok.Typ
        cbWystawiajacy.Text = dok.Wystawil

        Dim t As New cTypDok(mBaza)
        t.CzyJest(Typ)
        Dim zapytanie As cFinansePoz
        zapytanie = New cFinansePoz(mBaza)
        zapytanie.Poz_F_id = m_Id
        zapytanie.CzyJest()
        Dim i As Long = 1

        Dim nowyrzad As DataRow
        ' Each saved line is added already ticked (id2 True) with its settled amount, so Przelicz
        ' counts it at once.
        While Not zapytanie.CzyKoniec
            nowyrzad = tTabela.NewRow
            nowyrzad("id2") = True
            nowyrzad("poz_termin") = zapytanie.Termin
            nowyrzad("poz_data") = zapytanie.Data
            nowyrzad("nazwa") = zapytanie.Nazwa
            nowyrzad("poz_kwota") = If(dok.SubTyp = 1, -zapytanie.Kwota, zapytanie.Kwota)
            nowyrzad("rozliczono") = If(dok.SubTyp = 1, -zapytanie.Rozliczono, zapytanie.Rozliczono)
            ' The row id is filled with Dok_id, the same value as dok_id.
            nowyrzad("id") = zapytanie.Dok_id
            nowyrzad("dok_id") = zapytanie.Dok_id
            nowyrzad("koszt_id") = zapytanie.Koszt_id
            tTabela.Rows.Add(nowyrzad)
            zapytanie.Nastepny()
            i = i + 1
        End While
        txtKwota.Focus()
    End Sub

    ''' <summary>
    ''' Restores the window size and position saved per user under the DokKP keys by
    ''' frmDokument_Closed, falls back to 686 by 456 when stored values are too small, and fills the
    ''' issuer combo.
    ''' </summary>
    Protected Sub frmDokumentKp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim k As New cFirma(mBaza)
        txtKwota.Text = (0)
        txtDoRoliczenia.Text = (0)
        txtRozliczone.Text = 0
        Dim start2 As Long
        With Me
            .Height = mDanePodstawowe.mParametry.CzyJest("heightDokKP", idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthDokKP", idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftDokKP", idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topDokKP", idUzytkownik)
            If Me.Width <= 200 Then .Width = 686
            If Me.Height <= 50 Then .Height = 456
        End With
        k.Odswierz()
        Dim wyst As String = k.Osoba
        Dim wybrany As String

        If cbWystawiajacy.Text <> "" Then wybrany = cbWystawiajacy.Text

        Try
            Dim cbItems As New ArrayList()
            ' Splits the company's comma-separated issuer list into one combo item each; "A,B"
            ' yields "A" then "B", and text without commas yields a single item.
            While InStr(wyst, ",") > 0
                start2 = InStr(wyst, ",")
                cbItems.Add(New ListValues(Mid(wyst, 1, start2 - 1), CStr(0)))
                wyst = Mid(wyst, start2 + 1)
            End While
            cbItems.Add(New ListValues(wyst, CStr(0)))

            ' Set the DataSource property.
            cbWystawiajacy.DataSource = cbItems

            ' Set the property for DisplayMember.
            cbWystawiajacy.DisplayMember = "LongName"

            ' Set the property for ValueMember.
            cbWystawiajacy.ValueMember = "ShortName"


        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Recomputes the settled and remaining boxes from the grid. typ 0 ticks cbRozliczona exactly
    ''' when the amount equals the row sum, 1 always clears it, 2 only ticks it on equality, and any
    ''' other value (3 from the checkbox handler) leaves it as it is.
    ''' </summary>
    Protected Overridable Sub Przelicz(ByVal typ As Integer)
        Dim kwota As Decimal
        Try

            If txtKwota.Text = "" Then
                kwota = 0
            Else
                ' A non-numeric amount ends the recalculation without touching any box.
                kwota = CDec(txtKwota.Text)
            End If
        Catch
            Exit Sub
        End Try

        Dim Suma As Decimal = 0
        ' Cells that cannot be converted to a number are skipped, so an empty settled cell counts
        ' as nothing.
        For i As Long = 0 To Tabelka.RowCount - 1
            Try
                Suma = Suma + CDec(Tabelka.Rows(i).Cells("rozliczono").Value)
            Catch
            End Try
        Next
        ' Rounding the sum to two places before comparing stops tiny decimal leftovers from
        ' blocking the equality test.
        Suma = CDec(Format(Suma, "0.00"))
        ' Setting Checked here raises CheckedChanged, which calls Przelicz(3); that call leaves
        ' the checkbox alone, so the re-entry stops after one level.
        If typ = 1 Then
            cbRozliczona.Checked = False
        ElseIf typ = 2 Then
            If kwota = Suma Then cbRozliczona.Checked = True
        ElseIf typ = 0 Then
            If kwota = Suma Then
                cbRozliczona.Checked = True
            Else
                cbRozliczona.Checked = False
            End If
        End If
        ' A ticked document counts as fully settled whatever the rows say. Otherwise, with amount
        ' 500 and row sum 300, the boxes show 300.00 settled and 200.00 remaining.
        If cbRozliczona.Checked Then
            txtRozliczone.Text = Format(kwota, "0.00")
            txtDoRoliczenia.Text = Format(0, "0.00")
        Else
            txtRozliczone.Text = Format(Suma, "0.00")
            txtDoRoliczenia.Text = Format(kwota - Suma, "0.00")
        End If


    End Sub

    ''' <summary>
    ''' Entry point after construction and after Typ and ID are set. Temp is looked up here but its
    ''' result is not read later in this method.
    ''' </summary>
    Public Sub Odpal()
        m_Faktura = 0
        Dim sTyp As String, Temp As New cTypDok(mBaza)
        Temp.CzyJest(Me.Typ)
        ' New document: today's date, an empty table, then the contractor picker.
        If Me.m_Id = 0 Then
            txtDataSp.Text = Now.Date
            Me.NoweDane()
            Try
                ' On first use Lista is Nothing, so reading IsDisposed throws and the Catch branch
                ' creates and shows the list form.
                If Lista.IsDisposed Then
                    Lista = Nothing
                    Lista = New frmListKontrahentow(mBaza, Glo)
                End If
                Lista.Uzyj = True
                Lista.ShowDialog(Me)
                txtKwota.Focus()
            Catch
                Lista = New frmListKontrahentow(mBaza, Glo)
                Lista.Uzyj = True
                Lista.ShowDialog(Me)
            End Try

            ' mId_ is the contractor chosen in the list; 0 when none was chosen, and then the
            ' contractor fields stay empty.
            Me.idK() = Lista.mId_
            If Me.idK() <> 0 Then
                Przepisz()
                txtKwota.Focus()
            End If
            ' Picks the first issuer bound in the Load handler.
            cbWystawiajacy.SelectedIndex = 0
            Dim numeracja As New cNumeracja(mBaza)
            ' A number is proposed from the type and date for display only. ZapiszNowy draws the
            ' number that is actually stored.
            numeracja.NumerDokumentu(Me.Typ, txtDataSp.Text)
            Me.txtNrDok.Text = numeracja.Nazwa

        Else
            If sTyp <> "" Then cbWystawiajacy.Text = sTyp

            WpiszDokument()
            Temp.CzyJest(Me.Typ)

        End If
        ' An existing document keeps its contractor: the identifying fields are locked and the
        ' list button stays hidden.
        If Me.m_Id = 0 Then
            btLista.Visible = True
        Else
            txtNazwa.Enabled = False
            txtNip.Enabled = False

            txtKod.Enabled = False
        End If
        ' Open documents are appended after any saved lines, so both kinds sit in one table.
        Platnosci()

    End Sub

    ''' <summary>
    ''' Appends the contractor's unpaid documents whose direction matches the document type's
    ''' register. For Rejestr 0 these are positive totals of rodzaj 0 types or negative totals of
    ''' rodzaj 1 types; Rejestr 1 takes the mirror pair, and any other Rejestr adds nothing.
    ''' </summary>
    Private Sub Platnosci()
        Dim rs As New cRekord(mBaza)
        Dim t As New cTypDok(mBaza)
        t.CzyJest(Me.Typ)

        If t.Rejestr = 0 Then
            rs.otworzRs("select * from dok where idkontr=" & idK & " and zaplacony=0 and (brutto>0 and typ in (select id from typdok where  finanse=1 and rodzaj=0) or (brutto<0 and typ in (select id from typdok where  finanse=1 and rodzaj=1 )))")
            While Not rs.czyKoniec
                Dim nowyrzad As DataRow
                nowyrzad = tTabela.NewRow
                nowyrzad("id") = rs.WartoscI("id")
                ' Open documents start unticked with nothing settled; the user ticks them in the
                ' grid.
                nowyrzad("id2") = False
                nowyrzad("poz_termin") = rs.WartoscD("termin")
                nowyrzad("poz_data") = rs.WartoscD("wyst")
                ' Shows the counterparty's own number followed by the internal name in brackets
                ' when the counterparty number is present.
                nowyrzad("nazwa") = IIf(rs.Wartosc("nrdokdos") <> "", rs.Wartosc("nrdokdos") & " (" & rs.Wartosc("nazwa") & ")", rs.Wartosc("nazwa"))
                ' The outstanding part is taken as an absolute value, so brutto -300 with -100
                ' paid gives 200 and the grid always shows positive amounts.
                nowyrzad("poz_kwota") = Math.Abs(rs.WartoscS("brutto") - rs.WartoscS("zaplacono"))
                nowyrzad("rozliczono") = 0
                ' A row with an empty otrz links through dok_id; otherwise the same id goes into
                ' koszt_id and dok_id is 0.
                If rs.Wartosc("otrz") = "" Then
                    nowyrzad("dok_id") = rs.WartoscI("id")
                    nowyrzad("koszt_id") = 0
                Else
                    nowyrzad("dok_id") = 0
                    nowyrzad("koszt_id") = rs.WartoscI("id")
                End If
                tTabela.Rows.Add(nowyrzad)
                rs.Nastepny()
            End While
        End If
        If t.Rejestr = 1 Then
            rs.otworzRs("select * from dok where idkontr=" & idK & " and zaplacony=0 and (brutto>0 and typ in (select id from typdok where  finanse=1 and rodzaj=1 ) or (brutto<0 and typ in (select id from typdok where  finanse=1 and rodzaj=0 )))")
            While Not rs.czyKoniec
                Dim nowyrzad As DataRow
                nowyrzad = tTabela.NewRow
                nowyrzad("id") = rs.WartoscI("id")
                nowyrzad("id2") = False
                nowyrzad("poz_termin") = rs.WartoscD("termin")
                nowyrzad("poz_data") = rs.WartoscD("wyst")
                nowyrzad("nazwa") = IIf(rs.Wartosc("nrdokdos") <> "", rs.Wartosc("nrdokdos") & " (" & rs.Wartosc("nazwa") & ")", rs.Wartosc("nazwa"))
                nowyrzad("poz_kwota") = Math.Abs(rs.WartoscS("brutto") - rs.WartoscS("zaplacono"))
                nowyrzad("rozliczono") = 0
                If rs.Wartosc("otrz") = "" Then
                    nowyrzad("dok_id") = rs.WartoscI("id")
                    nowyrzad("koszt_id") = 0
                Else
                    nowyrzad("dok_id") = 0
                    nowyrzad("koszt_id") = rs.WartoscI("id")
                End If
                tTabela.Rows.Add(nowyrzad)
                rs.Nastepny()
            End While
        End If
    End Sub

    ''' <summary>
    ''' Closing without saving leaves Zapisane False, which the caller can check.
    ''' </summary>
    Protected Sub btAnuluj_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnuluj.Click
        Me.Zapisane = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replaces tTabela with an empty table and binds the grid to it, dropping any previous rows.
    ''' </summary>
    Protected Sub NoweDane()
        tTabela = New DataTable("Customers")


        '6.Utwórz
        Dim column1 As New DataColumn("id", GetType(Long))
        ' No type is given, so id2 is a string column; True and False are stored as text and the
        ' checks against True elsewhere rely on conversion.
        Dim column20 As New DataColumn("id2")
        Dim column2 As New DataColumn("poz_termin", GetType(DateTime))
        Dim column3 As New DataColumn("poz_data", GetType(DateTime))
        Dim column4 As New DataColumn("nazwa")
        Dim column5 As New DataColumn("poz_kwota", GetType(Decimal))
        Dim column6 As New DataColumn("rozliczono", GetType(Decimal))
        Dim column7 As New DataColumn("dok_id", GetType(Long))
        Dim column8 As New DataColumn("koszt_id", GetType(Long))

        tTabela.Columns.Add(column1)
        tTabela.Columns.Add(column20)
        tTabela.Columns.Add(column2)
        tTabela.Columns.Add(column3)
        tTabela.Columns.Add(column4)
        tTabela.Columns.Add(column5)
        tTabela.Columns.Add(column6)
        tTabela.Columns.Add(column7)
        tTabela.Columns.Add(column8)
        Me.Tabelka.DataSource = tTabela
    End Sub

    ''' <summary>
    ''' The date box takes only digits, '-' and Backspace; Enter moves to the amount and every other
    ''' key is swallowed.
    ''' </summary>
    Protected Sub txtDataSp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDataSp.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or (e.KeyChar = "-") Or Asc(e.KeyChar) = Keys.Back Then
        Else
            If Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
                txtKwota.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in any contractor field moves on to the date.
    ''' </summary>
    Protected Sub txtNazwa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNazwa.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtDataSp.Focus()
        End If
    End Sub

    Protected Sub txtKod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKod.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            txtDataSp.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The tax number box takes only digits, '-' and Backspace.
    ''' </summary>
    Protected Sub txtNip_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNip.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or (e.KeyChar = "-") Or Asc(e.KeyChar) = Keys.Back Then
        Else
            If Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
                txtDataSp.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Protected Sub txtOpis_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOpis.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            cbWystawiajacy.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reopens the contractor picker, reloading its data when the form still exists, then rebuilds
    ''' the open-document rows for the chosen contractor and recalculates.
    ''' </summary>
    Protected Sub btLista_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btLista.Click
        Try
            If Lista.IsDisposed Then
                Lista = Nothing
                Lista = New frmListKontrahentow(mBaza, Glo)
            Else
                Lista.NoweDane()
            End If
            Lista.Uzyj = True
            Lista.ShowDialog(Me)
            Lista.Focus()
        Catch
            Lista = New frmListKontrahentow(mBaza, Glo)
            Lista.Uzyj = True
            Lista.ShowDialog(Me)
        End Try
        Me.idK() = Lista.mId_
        If Me.idK() <> 0 Then
            txtDataSp.Focus()
        End If

        ' Clear empties the rows but keeps the columns, so Platnosci can refill the same table.
        tTabela.Clear()
        Platnosci()
        Przelicz(0)

    End Sub
    ''' <summary>
    ''' Copies the chosen contractor's identifying and address data into the boxes and fields used
    ''' when saving.
    ''' </summary>
    Protected Sub Przepisz()
        Dim k As New cKontrahent(mBaza)
        k.Id = idK()
        k.CzyJest()
        txtNip.Text = (k.Nip)
        mNIp2 = (k.Nip2)
        mPesel = (k.Pesel)
        mRegon = (k.Regon)
        mKrs = (k.Krs)
        txtKod.Text = (k.Indeks)
        txtNazwa.Text = k.Nazwa
        mMiejscowosc = (k.Miejscowosc)
        mUlica = (k.Ulica)
        mKodPoczt = (k.KodPoczt)
    End Sub

    ''' <summary>
    ''' Validates and saves, then closes the form and refreshes the caller. When no contractor is
    ''' set nothing happens and the form stays open.
    ''' </summary>
    Protected Overridable Sub ZapiszKlik()
        Try

            ' A negative remainder blocks saving. A non-numeric remainder throws here, and the
            ' Catch ends the save and shows the error message.
            If CDbl(txtDoRoliczenia.Text) >= 0 Then
                Dim mess As String, Temp As New cTypDok(mBaza)
                Temp.CzyJest(Me.Typ)

                mess = ""

                If mess = "" Then
                    If idK() <> 0 Then
                        ' An existing document is updated in place unless ZPRO forced a new one
                        ' through m_Faktura.
                        If (Me.ID <> 0 And m_Faktura = 0) Then

                            Zapisz()
                        Else
                            ZapiszNowy()
                            ' After a new save, type 4 documents open a print preview for the new
                            ' header id; the print form is shown only when Podglad returns True.
                            If Temp.Typ_Dok = 4 Then

                                Dim druk As New wydrukFinanse(mBaza, idD, Glo)

                                druk.MdiParent = Glo
                                Dim Fin As Boolean
                                Fin = druk.Podglad
                                If Fin Then druk.Show()

                            End If

                        End If
                        Me.Close()
                        mWywolanie.Odswierz()
                    End If

                Else
                    MsgBox(mess, MsgBoxStyle.Information)
                End If
            Else
                MsgBox("Niepoprawne rozliczenie dokumentów. Nie może być wartości pozostało do rozliczenia mniejszej niż 0.", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the form into a new "KP" document: sets the type found by that shortcut, proposes a
    ''' number for the current date and makes ZapiszKlik create a new record.
    ''' </summary>
    Public Sub ZPRO()
        m_Faktura = 1
        Dim Temp As New cTypDok(mBaza)
        Temp.Skrot = "KP"
        Temp.CzyJest()
        Me.Typ = Temp.Id
        Dim numeracja As New cNumeracja(mBaza)
        numeracja.NumerDokumentu(Me.Typ, txtDataSp.Text)
        Me.txtNrDok.Text = numeracja.Nazwa
    End Sub

    Protected Sub btZapisz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btZapisz.Click
        ZapiszKlik()
    End Sub

    ''' <summary>
    ''' Inserts a new header and its lines. The number loop draws and reserves numbers until the
    ''' name is not already used, so a clash consumes a number and tries the next.
    ''' </summary>
    Sub ZapiszNowy()
        Dim DniProcent As Integer
        Dim fin As cFinansePoz = New cFinansePoz(mBaza)
        Dim f As cFinanse = New cFinanse(mBaza)
        Dim t As New cTypDok(mBaza)
        Dim k As New cKontrahent(mBaza)
        Dim numeracja As New cNumeracja(mBaza)
        Dim firma As New cFirma(mBaza)
        firma.Odswierz()
        ' The amount is read before a number is drawn, so an empty amount uses up no number.
        f.Kwota = CDec(txtKwota.Text)
        Do
            numeracja.NumerDokumentu(Me.Typ, txtDataSp.Text)
            numeracja.ZapiszNumer()
            f.Nazwa = numeracja.Nazwa
        Loop While f.CzyJest <> 0
        f.Nr = numeracja.Nr
        f.Nazwa = numeracja.Nazwa
        f.IdK = idK
        k.Id = idK
        k.CzyJest()
        f.KodK = txtKod.Text
        f.KodPoczt = k.KodPoczt
        f.Miasto = k.Miejscowosc
        f.Nip = txtNip.Text
        f.Pesel = k.Pesel
        f.Regon = k.Regon
        f.Ulica = k.Ulica
        f.Nip2 = k.Nip2
        f.Krs = k.Krs
        f.NazwaK = txtNazwa.Text
        If firma.Wystawienie = "" Then
            f.Miejsce = firma.Miejscowosc
        Else
            f.Miejsce = firma.Wystawienie
        End If

        t.CzyJest(Me.Typ)
        ' The boxes hold positive values. For Rejestr 1 all three amounts are stored negated, the
        ' mirror of what WpiszDokument undoes on load.
        f.Rozliczono = CDec(txtRozliczone.Text)
        f.Dorozliczenia = CDec(txtDoRoliczenia.Text)

        ' CDec of a Boolean gives -1 for True and 0 for False.
        f.Rozlicz = CDec(cbRozliczona.Checked)
        If t.Rejestr = 1 Then
            f.Kwota = 0 - CDec(txtKwota.Text)
            f.Rozliczono = 0 - CDec(txtRozliczone.Text)
            f.Dorozliczenia = 0 - CDec(txtDoRoliczenia.Text)
        End If


        f.Opis = txtOpis.Text
        f.Data = txtDataSp.Text
        f.Typ = Me.Typ
        f.SubTyp = t.Rejestr
        f.Wystawil = cbWystawiajacy.Text

        ' The header is re-read after insert to obtain its new id. With an id of 0 no lines are
        ' written.
        f.Nowy()
        f.CzyJest()
        idD = f.Id
        If idD <> 0 Then
            ' Loops over table rows but reads grid rows, so it relies on the grid showing the
            ' table rows in the same order. Rows whose values cannot be read are skipped silently.
            For i As Long = 0 To tTabela.Rows.Count - 1
                Try
                    If Tabelka.Rows(i).Cells("rozliczono").Value > 0 And Tabelka.Rows(i).Cells("id2").Value = True Then
                        Dim Suma_odesetki As Decimal
                        Suma_odesetki = 0
                        '======================
                        fin.Poz_F_id = idD
                        fin.Dok_id = Tabelka.Rows(i).Cells("dok_id").Value
                        fin.Koszt_id = Tabelka.Rows(i).Cells("koszt_id").Value
                        fin.Nazwa = Tabelka.Rows(i).Cells("nazwa").Value
                        fin.Termin = CDate(Tabelka.Rows(i).Cells("poz_termin").Value)
                        fin.Data = Tabelka.Rows(i).Cells("poz_data").Value
                        If t.Rejestr = 1 Then
                            fin.Kwota = -Tabelka.Rows(i).Cells("poz_kwota").Value
                            fin.Rozliczono = -Tabelka.Rows(i).Cells("rozliczono").Value
                        Else
                            fin.Kwota = Tabelka.Rows(i).Cells("poz_kwota").Value
                            fin.Rozliczono = Tabelka.Rows(i).Cells("rozliczono").Value
                        End If

                        ' Days from the due date to the document date, positive only when the
                        ' document date is later. Due 1 March and date 31 March give 30.
                        DniProcent = -DateDiff(Microsoft.VisualBasic.DateInterval.Day, CDate(txtDataSp.Text), CDate(Tabelka.Rows(i).Cells("poz_termin").Value))
                        If DniProcent > 0 Then
                            ' Suma_odsetek is settled × 0.13 / 365 × days, rounded to two places;
                            ' 1000 settled and 30 days give 10.68.
                            Suma_odesetki = Format((((Tabelka.Rows(i).Cells("rozliczono").Value * 0.13) / 365) * DniProcent), "0.00")
                        End If
                        fin.Suma_odsetek = Suma_odesetki


                        '======================
                        fin.Nowy()
                    End If
                Catch
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rewrites an existing document: builds every line first, then updates the header, deletes all
    ''' stored lines of this id and inserts the new ones.
    ''' </summary>
    Sub Zapisz()


        Dim DniProcent As Integer
        Dim fin As New cFinansePoz(mBaza)
        Dim f As New cFinanse(mBaza)
        f.Id = Me.ID
        f.Nr = mNumeracja
        f.Nazwa = txtNrDok.Text
        Dim k As New cKontrahent(mBaza)
        f.IdK = idK
        ' The header's contractor address comes from the fields kept by WpiszDokument, not from
        ' this lookup.
        k.CzyJest()
        f.KodK = txtKod.Text
        f.KodPoczt = mKodPoczt
        f.Miasto = mMiejscowosc

        f.Nip = txtNip.Text
        f.Pesel = mPesel
        f.Regon = mRegon
        f.Ulica = mUlica
        f.Nip2 = mNIp2
        f.Krs = mKrs
        f.NazwaK = txtNazwa.Text


        Dim t As New cTypDok(mBaza)
        t.CzyJest(Me.Typ)
        f.Miejsce = mFirmaMiejscowosc
        f.Kwota = CDec(txtKwota.Text)
        f.Rozliczono = CDec(txtRozliczone.Text)
        f.Dorozliczenia = CDec(txtDoRoliczenia.Text)

        f.Rozlicz = CDec(cbRozliczona.Checked)
        If t.Rejestr = 1 Then
            f.Kwota = 0 - CDec(txtKwota.Text)
            f.Rozliczono = 0 - CDec(txtRozliczone.Text)
            f.Dorozliczenia = 0 - CDec(txtDoRoliczenia.Text)
        End If



        f.Opis = txtOpis.Text
        f.Data = txtDataSp.Text
        f.Typ = Me.Typ
        f.SubTyp = t.Rejestr
        f.Wystawil = cbWystawiajacy.Text
        Dim pozycje As New System.Collections.Generic.List(Of cFinansePoz)

        For i As Long = 0 To tTabela.Rows.Count - 1
            Dim wybrana As Boolean = False
            Try
                ' Only rows that are ticked and have a positive settled amount become lines. A row
                ' whose check fails is skipped, but a selected row that cannot be converted stops
                ' the save before anything is written.
                If Tabelka.Rows(i).Cells("rozliczono").Value > 0 And Tabelka.Rows(i).Cells("id2").Value = True Then
                    wybrana = True
                    ' A new object per row is needed because the list keeps references; reusing
                    ' one object would store the last row several times.
                    fin = New cFinansePoz(mBaza)
                    Dim Suma_odesetki As Decimal
                    Suma_odesetki = 0
                    '======================
                    fin.Poz_F_id = ID
                    '======================
                    fin.Dok_id = Tabelka.Rows(i).Cells("dok_id").Value
                    fin.Koszt_id = Tabelka.Rows(i).Cells("koszt_id").Value
                    fin.Nazwa = Tabelka.Rows(i).Cells("nazwa").Value

                    fin.Termin = CDate(Tabelka.Rows(i).Cells("poz_termin").Value)
                    fin.Data = Tabelka.Rows(i).Cells("poz_data").Value
                    If t.Rejestr = 1 Then
                        fin.Kwota = -Tabelka.Rows(i).Cells("poz_kwota").Value
                        fin.Rozliczono = -Tabelka.Rows(i).Cells("rozliczono").Value
                    Else
                        fin.Kwota = Tabelka.Rows(i).Cells("poz_kwota").Value
                        fin.Rozliczono = Tabelka.Rows(i).Cells("rozliczono").Value
                    End If

                    DniProcent = -DateDiff(Microsoft.VisualBasic.DateInterval.Day, CDate(txtDataSp.Text), CDate(Tabelka.Rows(i).Cells("poz_termin").Value))
                    If DniProcent > 0 Then
                        Suma_odesetki = Format((((Tabelka.Rows(i).Cells("rozliczono").Value * 0.13) / 365) * DniProcent), "0.00")
                    End If
                    fin.Suma_odsetek = Suma_odesetki


                    '==============
                    pozycje.Add(fin)
                    '========================
                End If
            Catch
                If wybrana Then Throw
            End Try
        Next
        ' Writing starts only after every line has been built, so a conversion error in a selected
        ' row leaves the stored document untouched.
        f.Popraw(Me.ID)
        Dim finUsun As New cFinansePoz(mBaza)
        finUsun.Usun(Me.ID)
        For Each poz As cFinansePoz In pozycje
            poz.Nowy()
        Next
    End Sub

    ''' <summary>
    ''' Autocomplete on the tax number for new documents only. Backspace is ignored so the user can
    ''' delete the completed suffix without it being filled in again.
    ''' </summary>
    Protected Sub txtNip_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNip.KeyUp
        If e.KeyCode <> Keys.Back AndAlso m_Id = 0 Then

            ZnajdzKontrahenta(0)
            tTabela.Clear()
            Platnosci()
            Przelicz(0)
        End If
    End Sub

    Protected Sub txtNazwa_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNazwa.KeyUp
        If e.KeyCode <> Keys.Back AndAlso m_Id = 0 Then

            ZnajdzKontrahenta(2)
            tTabela.Clear()
            Platnosci()
            Przelicz(0)
        End If

    End Sub
    Protected Sub txtKod_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKod.KeyUp
        If e.KeyCode <> Keys.Back AndAlso m_Id = 0 Then

            ZnajdzKontrahenta(1)
            tTabela.Clear()
            Platnosci()
            Przelicz(0)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the first contractor whose chosen field starts with the typed text. PoCzym 0
    ''' searches nip, 1 indeks and 2 nazwa, and '*' is the LIKE wildcard.
    ''' </summary>
    Protected Sub ZnajdzKontrahenta(ByVal PoCzym As Long)

        Dim j As Long
        Dim zapytanie As New cRekord(mBaza), kontrola As String, dalej As Long, base As String, zawartosc As String, sTemp As PoleTekstowe.PoleTekstowe

        Select Case PoCzym
            Case 1
                base = "select id,indeks,nazwa,nip from Klienci " & " WHERE indeks like '" & zapytanie.KonwersjaSql(txtKod.Text) & "*' order by indeks ; "
                zawartosc = txtKod.Text
                sTemp = txtKod
            Case 2 'nazwa
                base = "select id,indeks,nazwa,nip from Klienci where nazwa like '" & zapytanie.KonwersjaSql(txtNazwa.Text) & "*' order by nazwa;"
                zawartosc = txtNazwa.Text
                sTemp = txtNazwa
            Case 0 'nip
                base = "select id,indeks,nazwa,nip from Klienci where nip like'" & zapytanie.KonwersjaSql(txtNip.Text) & "*' order by nip;"
                zawartosc = txtNip.Text
                sTemp = txtNip
        End Select

        zapytanie.otworzRs(base)
        zapytanie.Poczatek()
        ' dalej is the typed length, used to select only the part the lookup added.
        dalej = Len(sTemp.Text)
        If Not zapytanie.czyKoniec Then
            Select Case PoCzym
                Case 1 'kod
                    kontrola = zapytanie.Wartosc("indeks")
                Case 2 'nazwa
                    kontrola = zapytanie.Wartosc("nazwa")
                Case 0 'nip
                    kontrola = zapytanie.Wartosc("nip")
            End Select
            ' Compares case-insensitively. Typing "Kow" with a first match "Kowalski" fills all
            ' three fields, sets the contractor id and selects the last five characters, so
            ' further typing replaces them.
            If LCase(Mid(kontrola, 1, dalej)) = LCase(sTemp.Text) Then
                Me.txtNazwa.Text = zapytanie.Wartosc("nazwa")
                Me.txtNip.Text = zapytanie.Wartosc("nip")
                Me.txtKod.Text = zapytanie.Wartosc("indeks")
                idK() = zapytanie.WartoscI("id")
                j = 0
                sTemp.SelectionStart = dalej
                j = Len(sTemp.Text)
                sTemp.SelectionLength = j - dalej
            Else
                ' The first match does not start with the typed text: the contractor is cleared
                ' and the typed text restored with the caret at its end.
                Me.txtNazwa.Text = ""
                Me.txtKod.Text = ""
                Me.txtNip.Text = ""
                idK() = 0

                sTemp.Text = (zawartosc)
                sTemp.SelectionStart = dalej
            End If
        Else
            ' With no match at all the description is also cleared.
            Me.txtNazwa.Text = ""
            Me.txtKod.Text = ""
            Me.txtNip.Text = ""
            Me.txtOpis.Text = ""
            sTemp.Text = (zawartosc)
            idK() = 0

            sTemp.SelectionStart = dalej
        End If
    End Sub

    ''' <summary>
    ''' Enter on the issuer moves focus to the save button.
    ''' </summary>
    Protected Sub cbWystawiajacy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbWystawiajacy.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            btZapisz.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Geometry is stored only in the normal window state, so a maximized or minimized size never
    ''' overwrites the saved one read by the Load handler.
    ''' </summary>
    Private Sub frmDokument_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        If WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mDanePodstawowe.mParametry.Zapisz("heightDokKP", .Height, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("widthDokKP", .Width, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("leftDokKP", .Left, idUzytkownik)
            mDanePodstawowe.mParametry.Zapisz("topDokKP", .Top, idUzytkownik)
        End With

    End Sub

    ''' <summary>
    ''' The amount box takes digits, the decimal separator from mDanePodstawowe and Backspace; a
    ''' second separator is rejected and Enter moves to the description.
    ''' </summary>
    Private Sub txtKwota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKwota.KeyPress
        If (e.KeyChar >= "0" And e.KeyChar <= "9") Or (e.KeyChar = mDanePodstawowe.Przecinek) Or Asc(e.KeyChar) = Keys.Back Then
            If InStr(txtKwota.Text, mDanePodstawowe.Przecinek) And (e.KeyChar = mDanePodstawowe.Przecinek) Then e.Handled = True
        Else
            If Asc(e.KeyChar) = Keys.Enter Then
                e.Handled = True
                txtOpis.Focus()
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes 3 so the recalculation keeps the user's tick and only refreshes the boxes.
    ''' </summary>
    Private Sub cbRozliczona_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRozliczona.CheckedChanged
        Przelicz(3)
    End Sub

    ''' <summary>
    ''' Keeps at most two decimals: Mid from the separator with length 3 keeps it plus two digits,
    ''' so "12,345" becomes "12,34". Any amount change then clears cbRozliczona and recalculates.
    ''' </summary>
    Private Sub txtKwota_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKwota.KeyUp
        If InStr(txtKwota.Text, mDanePodstawowe.Przecinek) <> 0 Then
            Dim secondPart As String
            Dim firstPart As String, przesuniecie As Integer
            przesuniecie = txtKwota.SelectionStart
            secondPart = Mid(txtKwota.Text, InStr(txtKwota.Text, mDanePodstawowe.Przecinek), 3)
            firstPart = Mid(txtKwota.Text, 1, InStr(txtKwota.Text, mDanePodstawowe.Przecinek) - 1)
            ' Display it to the user
            txtKwota.Text = firstPart + secondPart
            txtKwota.SelectionStart = przesuniecie
        End If
        cbRozliczona.Checked = False
        Przelicz(0)

    End Sub

    ''' <summary>
    ''' Handling DataError with an empty body suppresses the grid's default error dialog for bad
    ''' cell values.
    ''' </summary>
    Private Sub Tabelka_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Tabelka.DataError
    End Sub

    ''' <summary>
    ''' Caps a typed settled amount. The cap is the header amount minus the other rows' settled sum,
    ''' further limited to the row's outstanding amount. With amount 500, others 300 and outstanding
    ''' 150, typing 180 stores 150 and typing 120 keeps 120. When nothing remains the cell becomes
    ''' 0.
    ''' </summary>
    Private Sub Tabelka_CellParsing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellParsingEventArgs) Handles Tabelka.CellParsing
        If Tabelka.Columns(e.ColumnIndex).Name = "rozliczono" Then
            If Not (e Is Nothing) AndAlso Not (e.Value Is Nothing) Then
                Dim najwieksza_mozliwa_wartosc As Decimal
                Dim nowa_wartosc As Decimal
                Dim najwieksza_mozliwa_wartosc_totalna As Decimal
                Dim suma As Decimal = 0
                For i As Integer = 0 To Tabelka.RowCount - 1
                    Try
                        If i <> e.RowIndex Then suma = suma + CDec(Tabelka.Rows(i).Cells("rozliczono").Value)
                    Catch
                    End Try
                Next

                Try
                    nowa_wartosc = Decimal.Parse(e.Value.ToString())
                    najwieksza_mozliwa_wartosc = Decimal.Subtract(Decimal.Parse(txtKwota.Text), suma)

                    najwieksza_mozliwa_wartosc_totalna = Tabelka.Rows(e.RowIndex).Cells("poz_kwota").Value

                    If najwieksza_mozliwa_wartosc > 0 Then
                        If najwieksza_mozliwa_wartosc > najwieksza_mozliwa_wartosc_totalna Then
                            If nowa_wartosc <= najwieksza_mozliwa_wartosc_totalna Then
                                e.Value = nowa_wartosc
                            Else
                                e.Value = najwieksza_mozliwa_wartosc_totalna
                            End If
                        Else
                            If nowa_wartosc <= najwieksza_mozliwa_wartosc Then
                                e.Value = nowa_wartosc
                            Else
                                e.Value = najwieksza_mozliwa_wartosc
                            End If
                        End If
                    Else
                        e.Value = 0.0
                    End If
                    ' ParsingApplied tells the grid the value is already converted. On a format
                    ' error it is left to the grid's own parsing, which can raise DataError.
                    e.ParsingApplied = True
                Catch formatException As System.FormatException

                    e.ParsingApplied = False
                End Try
            End If
            Przelicz(0)
        End If

    End Sub

    ''' <summary>
    ''' The editing control is reused between cells, so the handler is removed before adding;
    ''' otherwise CheckCell would run once per earlier edit.
    ''' </summary>
    Private Sub Tabelka_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Tabelka.EditingControlShowing
        Try
            ' Reference the CellStyle of the DataGridView's current cell.

            If e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
                RemoveHandler e.Control.KeyPress, AddressOf CheckCell
                AddHandler e.Control.KeyPress, AddressOf CheckCell
            Else

                RemoveHandler e.Control.KeyPress, New KeyPressEventHandler(AddressOf CheckCell)
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' In the settled column only digits, one separator and Backspace are accepted, and any
    ''' accepted key ticks the row so the typed amount will be saved.
    ''' </summary>
    Private Sub CheckCell(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim keyCode As Short = Asc(e.KeyChar)

        If Tabelka.Columns(Tabelka.CurrentCell.ColumnIndex).Name = "rozliczono" Then
            If (e.KeyChar >= "0" And e.KeyChar <= "9") Or (e.KeyChar = mDanePodstawowe.Przecinek) Or Asc(e.KeyChar) = Keys.Back Then
                If InStr(Tabelka.SelectedCells(0).EditedFormattedValue.ToString(), mDanePodstawowe.Przecinek) And (e.KeyChar = mDanePodstawowe.Przecinek) Then e.Handled = True
                Tabelka.Rows(Tabelka.CurrentCell.RowIndex).Cells("id2").Value = True
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Tabelka_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Tabelka.CellContentClick
        If Tabelka.Columns(e.ColumnIndex).Name = "id2" Then

        End If

    End Sub

    ''' <summary>
    ''' Recalculates once editing of a settled cell ends, after CellParsing has applied its cap.
    ''' </summary>
    Private Sub Tabelka_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Tabelka.CellEndEdit
        If Tabelka.Columns(e.ColumnIndex).Name = "rozliczono" Then
            Przelicz(0)
        End If


    End Sub

    ''' <summary>
    ''' Column index 1 is taken as id2, the second column NoweDane adds. Clicking an unticked row
    ''' fills in the smaller of the remaining amount and the row's outstanding amount; remaining 200
    ''' and outstanding 150 give 150, and nothing remaining gives 0.
    ''' </summary>
    Private Sub Tabelka_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Tabelka.CellMouseDown
        If e.ColumnIndex = 1 AndAlso e.RowIndex >= 0 Then
            If Tabelka(1, e.RowIndex).Value = False Then
                Dim da As Decimal = CDec(txtDoRoliczenia.Text)
                Dim db As Decimal = Tabelka.Rows(e.RowIndex).Cells("poz_kwota").Value
                If da > 0 Then
                    If (da > db) Then
                        Tabelka.Rows(e.RowIndex).Cells("rozliczono").Value = db
                    Else
                        Tabelka.Rows(e.RowIndex).Cells("rozliczono").Value = da
                    End If
                Else
                    Tabelka.Rows(e.RowIndex).Cells("rozliczono").Value = 0.0
                End If

                ' Przelicz(2) may tick cbRozliczona when the sum now equals the amount, but never
                ' clears it.
                Przelicz(2)
                Tabelka(1, e.RowIndex).Value = True
            Else
                ' Unticking zeroes the row, and Przelicz(1) clears cbRozliczona because the
                ' document can no longer be fully settled.
                Tabelka.Rows(e.RowIndex).Cells("rozliczono").Value = 0.0

                Przelicz(1)
                Tabelka(1, e.RowIndex).Value = False
            End If

        End If

    End Sub
End Class
