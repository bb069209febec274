' Loads a saved document and its line items into this form, sets the form up when it opens, and
' turns the form's contents into a new invoice, pro forma or order. WpiszDokument reads the header
' by m_Id and sets two flags from the type's short code: mCzyWalutowy for currency documents and
' mCzyMarza for margin documents. It fills the controls, then copies each line item into tTabela,
' and the flags decide which price fields each row receives. The load handler restores window
' geometry and fills the issuer, bank and margin combo boxes, whose positions WpiszDokument later
' selects by index. The three Dok_na_* methods share one sequence: look up a type by short code,
' number it for today, call Przepisz, then compute the payment deadline.
Imports System.Data.OleDb
Partial Public Class frmDokument
    Inherits System.Windows.Forms.Form

    Public Property Wywolanie() As Object
        Get
            Return mWywolanie
        End Get
        Set(ByVal value As Object)
            mWywolanie = value
        End Set
    End Property

    ''' <summary>
    ''' Set either from the loaded header or from a type id looked up by short code in the Dok_na_*
    ''' methods; that id is what numbering is requested for.
    ''' </summary>
    Public Property Typ() As Long
        Get
            Return mTyp
        End Get
        Set(ByVal value As Long)
            mTyp = value
        End Set
    End Property

    Public Property idK() As Long
        Get
            Return midK
        End Get
        Set(ByVal value As Long)
            midK = value
        End Set
    End Property

    Public Property Zapisane() As Boolean
        Get
            Return mZapisane
        End Get
        Set(ByVal value As Boolean)
            mZapisane = value
        End Set
    End Property

    ''' <summary>
    ''' The document key; WpiszDokument uses it both to load the header and as NrDok when loading
    ''' the line items.
    ''' </summary>
    Public Property ID() As Long
        Get
            Return m_Id
        End Get
        Set(ByVal value As Long)
            m_Id = value
        End Set
    End Property
    ''' <summary>
    ''' StylTabeli and NoweDane run first, and everything after them is read from the header and
    ''' item objects for m_Id; Przelicz runs only after every item row has been added to tTabela.
    ''' </summary>
    Protected Overridable Sub WpiszDokument()
        StylTabeli()
        NoweDane()
        Dim Brutto As Decimal
        Dim dok As New cDok(mBaza)
        dok.CzyJest(m_Id)
        Dim lp As Long
        Dim dataGridTableStyle1 As DataGridTableStyle
        Dim nRow As DataRow
        Dim poz As cPozycja
        Dim sl As cSlownik
        Dim typDok As New cTypDok(mBaza)
        typDok.CzyJest(dok.Typ)
        ' Both flags are set again on every load, so values left over from a previous document do
        ' not carry over.
        mCzyWalutowy = False

        ' Margin mode decides, further down, whether purchase price columns are filled and whether
        ' cbMarza is selected from the stored value.
        If typDok.Skrot = "FM" Or typDok.Skrot = "KFM" Then
            mCzyMarza = True
        Else
            mCzyMarza = False
        End If
        ' This branch shows the currency fields but leaves cbBezKursu's visibility as it already
        ' was, while the next branch shows it and the last branch hides it.
        If typDok.Skrot = "WDT" Or typDok.Skrot = "KWDT" Then
            mCzyWalutowy = True
            lblWaluta.Visible = True
            txtWaluta.Visible = True
            lblkurs.Visible = True
            txtKurs.Visible = True
            lblZDnia.Visible = True
            txtZdnia.Visible = True

        ElseIf typDok.Skrot = "FVW" Or typDok.Skrot = "KFVW" Or typDok.Skrot = "PFW" Or typDok.Skrot = "RAW" Or typDok.Skrot = "KRAW" Then
            mCzyWalutowy = True
            lblWaluta.Visible = True
            txtWaluta.Visible = True
            lblkurs.Visible = True
            txtKurs.Visible = True
            lblZDnia.Visible = True
            txtZdnia.Visible = True
            cbBezKursu.Visible = True

        Else
            lblWaluta.Visible = False
            txtWaluta.Visible = False
            lblkurs.Visible = False
            txtKurs.Visible = False
            lblZDnia.Visible = False
            txtZdnia.Visible = False
            cbBezKursu.Visible = False

        End If

        txtNrDok.Text = dok.Nazwa
        mNumeracja = dok.Nr
        ' In currency mode the totals are shown in the document currency rather than in the base
        ' amounts.
        If mCzyWalutowy = False Then
            txtBrutto.Text = dok.Brutto
        Else
            txtBrutto.Text = dok.Brutto_waluta
        End If
        idK = dok.IdK
        txtKod.Text = dok.KodK
        mKodPoczt = dok.KodPoczt
        mMiejscowosc = dok.Miasto
        mFirmaMiejscowosc = dok.Miejsce
        mOdbiorca = dok.Odbiorca
        mOdbiorca2 = dok.Odbiorca2
        mUlicaOd = dok.UlicaOd
        mKodPocztOd = dok.KodPocztowyOd
        mMiejscowoscOd = dok.MiejscowoscOd

        txtNazwa.Text = dok.NazwaK
        If mCzyWalutowy = False Then
            txtNetto.Text = dok.Netto
        Else
            txtNetto.Text = dok.Netto_waluta
        End If
        txtNip.Text = dok.Nip

        mNIp2 = dok.Nip2
        mPesel = dok.Pesel
        mRegon = dok.Regon
        mKrs = dok.Krs

        txtOpis.Text = dok.Opis
        txtOsoba.Text = dok.Osoba
        ' The stored bank value is used directly as a list position; if it is outside the list,
        ' setting SelectedIndex throws and the first entry, the company's main bank, is chosen
        ' instead.
        Try
            cbBank.SelectedIndex = dok.Bank
        Catch
            cbBank.SelectedIndex = 0
        End Try
        ' Walks dictionary 2 in order, with lp counting 1-based positions, and selects the
        ' cbPlatnosc row at the same position as the entry whose name matches; this relies on
        ' cbPlatnosc listing the same entries in the same order. If nothing matches, or an
        ' exception is thrown, the selection is left unchanged.
        sl = New cSlownik(mBaza, 2)
        Try
            sl.Odswierz()
            sl.Poczatek()
            lp = 1
            While sl.CzyKoniec = False
                If sl.Nazwa = dok.Platnosc Then
                    cbPlatnosc.SelectedIndex = lp - 1
                    Exit While
                End If
                lp = lp + 1
                sl.Nastepny()
            End While
        Catch
        End Try

        txtDataSp.Text = dok.Sprz
        txtTermin.Text = dok.Termin
        Typ = dok.Typ
        mUlica = dok.Ulica
        txtVat.Text = dok.Vat
        txtDataWy.Text = dok.Wyst
        cbWystawiajacy.Text = dok.Wystawil
        cbZaplacone.Checked = dok.Zaplacony
        cbCzyBrutto.SelectedIndex = dok.NettoCzyBrutto

        ' Column pairs 11/12 and 7/8 are toggled so that only one column of each pair is visible:
        ' index 0 shows 11 (width 100) and 7 (width 65), and any other index shows 12 and 8 at the
        ' same widths.
        dataGridTableStyle1 = grid.TableStyles(0)
        If cbCzyBrutto.SelectedIndex = 0 Then
            Dim dataGridLabelColumn As New DataGridLabelColumn
            dataGridLabelColumn = dataGridTableStyle1.GridColumnStyles(11)
            dataGridLabelColumn.Width = 100
            Dim dataGridLabelColumn7 As New DataGridLabelColumn
            dataGridLabelColumn7 = dataGridTableStyle1.GridColumnStyles(12)
            dataGridLabelColumn7.Width = 0
            Dim dataGridLabelColumn5 As New DataGridLabelColumn
            dataGridLabelColumn5 = dataGridTableStyle1.GridColumnStyles(7)
            dataGridLabelColumn5.Width = 65
            Dim dataGridLabelColumn6 As New DataGridLabelColumn
            dataGridLabelColumn6 = dataGridTableStyle1.GridColumnStyles(8)
            dataGridLabelColumn6.Width = 0
        Else
            Dim dataGridLabelColumn As New DataGridLabelColumn
            dataGridLabelColumn = dataGridTableStyle1.GridColumnStyles(11)
            dataGridLabelColumn.Width = 0
            Dim dataGridLabelColumn7 As New DataGridLabelColumn
            dataGridLabelColumn7 = dataGridTableStyle1.GridColumnStyles(12)
            dataGridLabelColumn7.Width = 100
            Dim dataGridLabelColumn5 As New DataGridLabelColumn
            dataGridLabelColumn5 = dataGridTableStyle1.GridColumnStyles(7)
            dataGridLabelColumn5.Width = 0
            Dim dataGridLabelColumn6 As New DataGridLabelColumn
            dataGridLabelColumn6 = dataGridTableStyle1.GridColumnStyles(8)
            dataGridLabelColumn6.Width = 65
        End If
        If mCzyWalutowy = True Then
            ' The paid amount is divided by the rate so that it can be subtracted from the
            ' currency-mode gross total below. For example, 430.00 paid at a rate of 4.30 is shown
            ' as 100.00.
            txtZaplacono.Text = Format(dok.Zaplacono / dok.Kurs, "0.00")
        Else
            txtZaplacono.Text = dok.Zaplacono
        End If


        chbBezTerminu.Checked = dok.BezTerminu
        cbBezKursu.Checked = dok.BezKursu
        cbxMc.Checked = dok.Mc
        Dim dZaplacono As Decimal
        ' Reads the paid amount back from the text box; any text that does not convert counts as
        ' 0.
        Try
            dZaplacono = txtZaplacono.Text
        Catch
            dZaplacono = 0
        End Try
        Try

            ' Removes the currency suffix before converting the total. For example, "150.00 zł"
            ' becomes 150.00, and with 50.00 paid the remaining amount is 100.00. A failed
            ' conversion makes the total 0, so the remaining amount then shows as minus the paid
            ' amount.
            If mCzyWalutowy Then
                Brutto = Format(Replace(txtBrutto.Text, " " & txtWaluta.Text, ""), "0.00")
            Else
                Brutto = Format(Replace(txtBrutto.Text, " zł", ""), "0.00")
            End If

        Catch
            Brutto = 0
        End Try
        txtPozostalo.Text = Format(Brutto - dZaplacono, "0.00")

        ' Only purchase documents and orders show the receipt date and the supplier's document
        ' number.
        If ((typDok.Rodzaj = TypFaktury.Zakup) Or (typDok.Skrot = "ZAM")) Then
            txtWplyw.Text = dok.Otrzymano
            txtDokDostawcy.Text = dok.NrDokDostawcy
        End If

        ' Exchange-rate fields are filled only for the same seven currency type codes whose fields
        ' were made visible above.
        If typDok.Skrot = "WDT" Or typDok.Skrot = "KWDT" Or
            typDok.Skrot = "FVW" Or typDok.Skrot = "KFVW" Or typDok.Skrot = "PFW" Or typDok.Skrot = "RAW" Or typDok.Skrot = "KRAW" Then
            ' Kursy walutowe
            txtWaluta.Text = dok.Waluta
            txtKurs.Text = dok.Kurs
            txtZdnia.Text = dok.Zdnia

        End If

        If mCzyMarza Then
            ' cbMarza holds values 1 to 4 at positions 0 to 3, which is why the stored value is
            ' reduced by one.
            cbMarza.SelectedIndex = dok.Marza - 1
        End If

        ' A value of 1 links this document to an order, whose id is kept in IdZamowienie.
        If dok.IsKoncowa = 1 Then
            ' czy jest zwiazane z zamówieniem
            IdZamowienie = dok.IdZam
        End If
        ' Items are loaded by document number and read until CzyKoniec; lp numbers the grid rows
        ' from 1 in the order they are read.
        poz = New cPozycja(mBaza)
        poz.NrDok = m_Id
        poz.CzyJest()
        lp = 1
        While poz.CzyKoniec() = False
            nRow = tTabela.NewRow()
            nRow.Item("lp") = lp
            nRow.Item("id") = poz.IDTow
            nRow.Item("v") = poz.Vatw
            nRow.Item("nazwa") = poz.Nazwa
            nRow.Item("kod") = poz.Indeks
            nRow.Item("ilosc") = poz.Ilosc
            ' Both branches fill the same columns with the same values and differ only in the
            ' order of the sprz and sprzb assignments.
            If cbCzyBrutto.SelectedIndex = 0 Then
                If mCzyWalutowy = False Then
                    nRow.Item("cena") = Format(poz.Cena, mDanePodstawowe.Maska)
                    nRow.Item("cenab") = Format(poz.Cenab, mDanePodstawowe.Maska)
                Else
                    nRow.Item("cena") = Format(poz.Cena_waluta, mDanePodstawowe.Maska)
                    nRow.Item("cenab") = Format(poz.Cenab_waluta, mDanePodstawowe.Maska)
                End If
                nRow.Item("jm") = poz.Jm
                nRow.Item("rabat") = Format(poz.Rabat, "0.0000")
                nRow.Item("vat") = poz.NazwaVat
                ' The sale price is the list price reduced by the percentage discount. For
                ' example, a price of 200 with Rabat 15 gives 200 × 0.85 = 170, formatted with
                ' Maska. A discount of 0 copies the price unchanged.
                If poz.Rabat <> 0 Then
                    If mCzyWalutowy = False Then
                        nRow.Item("sprz") = Format(poz.Cena * (1 - poz.Rabat / 100), mDanePodstawowe.Maska)
                        nRow.Item("sprzb") = Format(poz.Cenab * (1 - poz.Rabat / 100), mDanePodstawowe.Maska)
                    Else
                        nRow.Item("sprz") = Format(poz.Cena_waluta * (1 - poz.Rabat / 100), mDanePodstawowe.Maska)
                        nRow.Item("sprzb") = Format(poz.Cenab_waluta * (1 - poz.Rabat / 100), mDanePodstawowe.Maska)
                    End If
                Else
                    If mCzyWalutowy = False Then
                        nRow.Item("sprz") = Format(poz.Cena, mDanePodstawowe.Maska)
                        nRow.Item("sprzb") = Format(poz.Cenab, mDanePodstawowe.Maska)
                    Else
                        nRow.Item("sprz") = Format(poz.Cena_waluta, mDanePodstawowe.Maska)
                        nRow.Item("sprzb") = Format(poz.Cenab_waluta, mDanePodstawowe.Maska)
                    End If
                End If
            Else
                If mCzyWalutowy = False Then
                    nRow.Item("cena") = Format(poz.Cena, mDanePodstawowe.Maska)
                    nRow.Item("cenab") = Format(poz.Cenab, mDanePodstawowe.Maska)
                Else
                    nRow.Item("cena") = Format(poz.Cena_waluta, mDanePodstawowe.Maska)
                    nRow.Item("cenab") = Format(poz.Cenab_waluta, mDanePodstawowe.Maska)
                End If
                nRow.Item("jm") = poz.Jm
                nRow.Item("rabat") = Format(poz.Rabat, "0.0000")
                nRow.Item("vat") = poz.NazwaVat
                If poz.Rabat <> 0 Then
                    If mCzyWalutowy = False Then
                        nRow.Item("sprzb") = Format(poz.Cenab * (1 - poz.Rabat / 100), mDanePodstawowe.Maska)
                        nRow.Item("sprz") = Format(poz.Cena * (1 - poz.Rabat / 100), mDanePodstawowe.Maska)
                    Else
                        nRow.Item("sprz") = Format(poz.Cena_waluta * (1 - poz.Rabat / 100), mDanePodstawowe.Maska)
                        nRow.Item("sprzb") = Format(poz.Cenab_waluta * (1 - poz.Rabat / 100), mDanePodstawowe.Maska)
                    End If

                Else
                    If mCzyWalutowy = False Then
                        nRow.Item("sprzb") = Format(poz.Cenab, mDanePodstawowe.Maska)
                        nRow.Item("sprz") = Format(poz.Cena, mDanePodstawowe.Maska)
                    Else
                        nRow.Item("sprzb") = Format(poz.Cenab_waluta, mDanePodstawowe.Maska)
                        nRow.Item("sprz") = Format(poz.Cena_waluta, mDanePodstawowe.Maska)
                    End If

                End If
            End If
            ' Line values follow the same rule as the header totals: currency amounts in currency
            ' mode, base amounts otherwise.
            If mCzyWalutowy = False Then
                nRow.Item("wartosc") = Format(poz.Netto, mDanePodstawowe.Maska)
                nRow.Item("wartoscb") = Format(poz.Brutto, mDanePodstawowe.Maska)
            Else
                nRow.Item("wartosc") = Format(poz.Netto_waluta, mDanePodstawowe.Maska)
                nRow.Item("wartoscb") = Format(poz.Brutto_waluta, mDanePodstawowe.Maska)
            End If
            ' Purchase prices matter only for margin documents; every other document gets 0 in
            ' these columns.
            If mCzyMarza = True Then
                nRow.Item("cenab_zakup") = Format(poz.Cenab_zakup, mDanePodstawowe.Maska)
                nRow.Item("brutto_zakup") = Format(poz.Brutto_zakup, mDanePodstawowe.Maska)
            Else
                nRow.Item("cenab_zakup") = 0
                nRow.Item("brutto_zakup") = 0
            End If
            nRow.Item("pkwiu") = poz.Pkwiu
            tTabela.Rows.Add(nRow)

            poz.Nastepny()
            lp = lp + 1
        End While

        ' Editing buttons are enabled only after the document and all of its items have been
        ' loaded.
        btUsun.Enabled = True
        btZmien.Enabled = True
        btDodaj.Enabled = True

        Przelicz()
        txtDataSp.Focus()

    End Sub

    ''' <summary>
    ''' Restores the form's size and position from parameters saved for the current user, then fills
    ''' the combo boxes whose positions WpiszDokument relies on.
    ''' </summary>
    Protected Sub frmDokument_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim f As New cFirma(mBaza)


        With Me
            .Height = mDanePodstawowe.mParametry.CzyJest("heightDok", mDanePodstawowe.idUzytkownik)
            .Width = mDanePodstawowe.mParametry.CzyJest("widthDok", mDanePodstawowe.idUzytkownik)
            .Left = mDanePodstawowe.mParametry.CzyJest("leftDok", mDanePodstawowe.idUzytkownik)
            .Top = mDanePodstawowe.mParametry.CzyJest("topDok", mDanePodstawowe.idUzytkownik)
            ' Unlike the geometry, this parameter is read with 0 in place of the user id.
            czyBrutto = mDanePodstawowe.mParametry.CzyJest("brutto", 0)

            ' A width of 200 or less becomes 760, and a height of 50 or less becomes 456. Left and
            ' Top are used as read, with no check.
            If .Width <= 200 Then .Width = 760
            If .Height <= 50 Then .Height = 456
        End With
        If mDanePodstawowe.Licencja = 1 Then
            chbBezTerminu.Visible = True
        Else
            chbBezTerminu.Visible = False
        End If
        Dim i As Long
        Dim Osoba As String
        Dim sWystawiajacy As String
        f.Odswierz()
        Osoba = f.Osoba
        If cbWystawiajacy.Text <> "" Then sWystawiajacy = cbWystawiajacy.Text
        Try
            Dim listValue As New ArrayList
            ' Splits the comma-separated person list into entries, so "A,B,C" gives "A", "B" and
            ' "C". Spaces after commas are kept, every value is "0", and an empty list still
            ' produces one empty entry.
            While InStr(Osoba, ",") > 0
                i = InStr(Osoba, ",")
                listValue.Add(New ListValues(Mid(Osoba, 1, i - 1), CStr(0)))
                Osoba = Mid(Osoba, (i + 1))
            End While
            listValue.Add(New ListValues(Osoba, CStr(0)))
            With cbWystawiajacy
                .DataSource = listValue
                .DisplayMember = "LongName"
                .ValueMember = "ShortName"
            End With
        Catch
        End Try
        'bank
        Try
            ' The main bank is always at position 0. Extra banks are appended only when they are
            ' not empty, carrying values 1 to 5, so positions and values stay equal only while no
            ' earlier slot is empty.
            Dim listValue As New ArrayList
            listValue.Add(New ListValues(f.Bank, CStr(0)))
            If f.Bank1 <> "" Then listValue.Add(New ListValues(f.Bank1, CStr(1)))
            If f.Bank2 <> "" Then listValue.Add(New ListValues(f.Bank2, CStr(2)))
            If f.Bank3 <> "" Then listValue.Add(New ListValues(f.Bank3, CStr(3)))
            If f.Bank4 <> "" Then listValue.Add(New ListValues(f.Bank4, CStr(4)))
            If f.Bank5 <> "" Then listValue.Add(New ListValues(f.Bank5, CStr(5)))
            With cbBank
                .DataSource = listValue
                .DisplayMember = "LongName"
                .ValueMember = "ShortName"
            End With
        Catch
        End Try
        Try
            Dim listValue As New ArrayList
            ' The values 1 to 4 match the stored Marza value, which WpiszDokument converts to a
            ' position by subtracting one.
            listValue.Add(New ListValues("towar używany", CStr(1)))
            listValue.Add(New ListValues("dla biur podróży", CStr(2)))
            listValue.Add(New ListValues("dzieła sztuki", CStr(3)))
            listValue.Add(New ListValues("przedmioty kolekcjonerskie i antyki", CStr(4)))

            With cbMarza
                .DataSource = listValue
                .DisplayMember = "LongName"
                .ValueMember = "ShortName"
            End With
        Catch
        End Try
        ' When Zakupy is 1, the paid amount cannot be edited on this form.
        If mDanePodstawowe.Zakupy = 1 Then
            lblHandlowiec.Visible = False
            Me.txtZaplacono.Enabled = False
        Else
            Me.txtZaplacono.Enabled = True
            txtPozostalo.ShortcutsEnabled = False
        End If
        ' A true cBrutto selects index 1, the gross layout; false selects index 0.
        cbCzyBrutto.SelectedIndex = IIf(mDanePodstawowe.cBrutto, 1, 0)

    End Sub
    ''' <summary>
    ''' Turns the form's contents into a new FV invoice. A positive order id links the invoice to
    ''' that order and triggers Przelicz at the end; the default of 0 leaves it unlinked.
    ''' </summary>
    Public Sub Dok_na_FV(Optional ByVal zamowinie As Integer = 0)
        IdZamowienie = zamowinie
        m_Faktura = 1
        Dim n As New cTypDok(mBaza)
        n.Skrot = "FV"
        n.CzyJest()
        Me.Typ = n.Id
        Dim Dzien
        Dim nu As New cNumeracja(mBaza)
        ' Asks for the next number for the chosen type on today's date; all three dates start as
        ' today.
        nu.NumerDokumentu(Me.Typ, Now.Date)
        txtNrDok.Text = nu.Nazwa
        txtDataSp.Text = Now.Date
        txtDataWy.Text = Now.Date
        txtTermin.Text = Now.Date
        Przepisz()
        'Platnosc
        Slownik.CzyJest(cbPlatnosc.SelectedValue)
        Dzien = CDate(txtDataWy.Text)
        Dzien = DateAdd(DateInterval.Day, Slownik.Wartosc, CDate(Dzien))
        txtTermin.Text = Dzien.ToShortDateString
        ' The paid amount is reset to 0 before ZaplaconoLicz runs, so the new invoice starts as
        ' unpaid.
        txtZaplacono.Text = 0
        ZaplaconoLicz()
        If zamowinie > 0 Then
            Przelicz()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same sequence for an FPV document, but does not change IdZamowienie or reset the
    ''' paid amount before ZaplaconoLicz.
    ''' </summary>
    Public Sub Dok_na_PRO()
        m_Faktura = 1
        Dim n As New cTypDok(mBaza)
        n.Skrot = "FPV"
        n.CzyJest()
        Me.Typ = n.Id
        Dim Dzien
        Dim nu As New cNumeracja(mBaza)
        nu.NumerDokumentu(Me.Typ, Now.Date)
        txtNrDok.Text = nu.Nazwa
        txtDataSp.Text = Now.Date
        txtDataWy.Text = Now.Date
        txtTermin.Text = Now.Date
        Przepisz()
        'Platnosc
        Slownik.CzyJest(cbPlatnosc.SelectedValue)
        Dzien = CDate(txtDataWy.Text)
        Dzien = DateAdd(DateInterval.Day, Slownik.Wartosc, CDate(Dzien))
        txtTermin.Text = Dzien.ToShortDateString
        ZaplaconoLicz()
    End Sub
    ''' <summary>
    ''' Follows the same sequence as Dok_na_PRO for a ZAM document; its deadline also comes from the
    ''' payment entry's day count.
    ''' </summary>
    Public Sub Dok_na_ZAM()
        m_Faktura = 1
        Dim n As New cTypDok(mBaza)
        n.Skrot = "ZAM"
        n.CzyJest()
        Me.Typ = n.Id
        Dim Dzien
        Dim nu As New cNumeracja(mBaza)
        nu.NumerDokumentu(Me.Typ, Now.Date)
        txtNrDok.Text = nu.Nazwa
        txtDataSp.Text = Now.Date
        txtDataWy.Text = Now.Date
        txtTermin.Text = Now.Date
        Przepisz()
        'Platnosc
        Slownik.CzyJest(cbPlatnosc.SelectedValue)
        Dzien = CDate(txtDataWy.Text)
        Dzien = DateAdd(DateInterval.Day, Slownik.Wartosc, CDate(Dzien))
        txtTermin.Text = Dzien.ToShortDateString
        ZaplaconoLicz()
    End Sub
End Class
