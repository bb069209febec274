' Saves the edited document and its line items to the database, and handles the form's input
' events: removing a grid row, finding a customer while the user types, checking date fields,
' moving focus on Enter, storing the window size, and working out how much is left to pay. Zapisz
' rewrites the document header through cDok.Popraw. It then deletes every saved line item for
' m_Id, inserts one cPozycja for each row of tTabela, and finally rebuilds the VAT summary with
' cZapiszVat. The header, the line items and the payment fields all read m_Id, mCzyWalutowy,
' mCzyMarza, txtKurs and the grid. ZaplaconoLicz fills txtPozostalo, and that box's change
' handlers tick or untick cbZaplacone.
Imports PoleTekstowe

Partial Public Class frmDokument

    'zapisz do bazy dokument o typie Typ
    'mNumeracja-numeracja do nowego

    Sub Zapisz()

        Dim c As Long
        ' This object is used only for the Usun call after the header is saved; the loop creates a
        ' fresh cPozycja for each row.
        Dim pozycja As New Fakturka.cPozycja(mBaza)
        Dim Dokument As New cDok(mBaza)


        Dokument.Id = m_Id
        '

        Dokument.Nr = mNumeracja
        Dokument.Nazwa = txtNrDok.Text
        If mCzyWalutowy Then
            ' The text box shows the amount followed by a space and the currency code, so the code
            ' strips that suffix, converts to złoty with the rate and keeps the foreign amount as
            ' well, e.g. "100,00 EUR" at rate 4,30 gives Brutto 430 and Brutto_waluta 100.
            Dokument.Brutto = Replace(txtBrutto.Text, " " + txtWaluta.Text, "") * CDec(txtKurs.Text)
            Dokument.Brutto_waluta = Replace(txtBrutto.Text, " " + txtWaluta.Text, "")
        Else
            ' Złoty amounts are shown with a " zł" suffix, which is removed before the text is
            ' converted to a number.
            Dokument.Brutto = Replace(txtBrutto.Text, " zł", "")
        End If

        Dokument.IdK = idK
        Dokument.KodK = txtKod.Text
        Dokument.KodPoczt = mKodPoczt
        Dokument.Miasto = mMiejscowosc

        Dim Typ_dokument As New cTypDok(mBaza)
        ' Loads the document type record, so Rodzaj, Skrot and Stan can be used below for the
        ' purchase fields, the currency fields and every pozycja.Nowy call.
        Typ_dokument.CzyJest(Typ)
        ' Purchase documents and ZAM orders also store the receipt date and the supplier's
        ' document number.
        If Typ_dokument.Rodzaj = TypFaktury.Zakup Or Typ_dokument.Skrot = "ZAM" Then ' jezeli zakupowy ...
            Dokument.Otrzymano = txtWplyw.Text
            Dokument.NrDokDostawcy = txtDokDostawcy.Text
        End If

        If Typ_dokument.Skrot = "WDT" Or Typ_dokument.Skrot = "KWDT" Or _
            Typ_dokument.Skrot = "FVW" Or Typ_dokument.Skrot = "KFVW" Or _
            Typ_dokument.Skrot = "PFW" Or Typ_dokument.Skrot = "RAW" Or Typ_dokument.Skrot = "KRAW" Then

            ' Only the listed type abbreviations keep the currency, rate and rate date; other
            ' types leave these fields as the object set them.
            Dokument.Waluta = txtWaluta.Text
            Dokument.Kurs = txtKurs.Text
            Dokument.Zdnia = txtZdnia.Text
        End If
        ' The combobox index is zero-based and is stored plus one, so the first item is saved as
        ' 1.
        If mCzyMarza Then Dokument.Marza = cbMarza.SelectedIndex + 1
        Dokument.Miejsce = mFirmaMiejscowosc
        Dokument.NazwaK = txtNazwa.Text
        If mCzyWalutowy Then
            Dokument.Netto = Replace(txtNetto.Text, " " + txtWaluta.Text, "") * CDec(txtKurs.Text)
            Dokument.Netto_waluta = Replace(txtNetto.Text, " " + txtWaluta.Text, "")
        Else
            Dokument.Netto = Replace(txtNetto.Text, " zł", "")
        End If


        Dokument.Nip = txtNip.Text
        Dokument.Nip2 = mNIp2
        Dokument.Pesel = mPesel
        Dokument.Regon = mRegon
        Dokument.Opis = txtOpis.Text
        Dokument.Osoba = txtOsoba.Text
        Dokument.Platnosc = cbPlatnosc.Text
        Dokument.Sprz = txtDataSp.Text
        Dokument.Termin = txtTermin.Text
        Dokument.Typ = Typ

        Dokument.Ulica = mUlica
        Dokument.Vat = Replace(txtVat.Text, " zł", "")
        Dokument.Wyst = txtDataWy.Text
        Dokument.Odbiorca = mOdbiorca
        Dokument.Odbiorca2 = mOdbiorca2
        Dokument.UlicaOd = mUlicaOd
        Dokument.Krs = mKrs
        Dokument.KodPocztowyOd = mKodPocztOd
        Dokument.MiejscowoscOd = mMiejscowoscOd
        Dokument.Wystawil = cbWystawiajacy.Text
        Dokument.Zaplacony = cbZaplacone.Checked
        Dim zapl As Decimal
        Decimal.TryParse(txtZaplacono.Text, zapl)
        If mCzyWalutowy Then
            ' TryParse leaves 0 when the text is not a number. In currency mode the paid amount is
            ' converted to złoty and rounded to two decimals, e.g. 50 at rate 4,30 gives 215,00.
            Dokument.Zaplacono = CDec(Format(CDbl(zapl) * CDbl(txtKurs.Text), "0.00"))
        Else
            Dokument.Zaplacono = zapl
        End If
        Dokument.Aktualizacja = Now
        ' Stores the selected index, which is -1 when no bank is selected.
        Dokument.Bank = cbBank.SelectedIndex
        Dokument.BezTerminu = chbBezTerminu.Checked
        Dokument.BezKursu = cbBezKursu.Checked
        Dokument.Mc = cbxMc.Checked
        Dokument.NettoCzyBrutto = cbCzyBrutto.SelectedIndex
        ' Purchase totals only mean something for margin documents, so other documents store
        ' zeros.
        If mCzyMarza Then
            Dokument.Brutto_zakup = mBrutto_zakup
            Dokument.Netto_zakup = mNetto_zakup
        Else
            Dokument.Brutto_zakup = 0
            Dokument.Netto_zakup = 0
        End If
        Dokument.Netto_cal = mNetto_cal
        Dokument.Brutto_cal = mBrutto_cal

        ' A positive IdZamowienie marks this document as the final one and links it to that order.
        If IdZamowienie > 0 Then
            Dokument.IsKoncowa = 1
            Dokument.IdZam = IdZamowienie
        End If

        Dokument.Popraw(m_Id)
        Dokument.Close()

        ' The old line items are removed after the header is saved and before the rows are written
        ' again; doing this after the loop would delete the rows just inserted.
        pozycja.Usun(m_Id)

        ' Reads each row through grid.Item(row, column): column 1 is the VAT rate as a fraction, 7
        ' and 8 are the net and gross unit prices, 13 and 14 the net and gross values, and 17 and
        ' 18 the purchase gross price and value.
        For c = 0 To tTabela.Rows.Count - 1 '
            pozycja = New Fakturka.cPozycja(mBaza)
            pozycja.IDTow = grid.Item(c, 0)
            pozycja.Vatw = grid.Item(c, 1)
            pozycja.Nazwa = grid.Item(c, 3)
            pozycja.Indeks = grid.Item(c, 4)
            pozycja.Ilosc = grid.Item(c, 5)
            pozycja.Jm = grid.Item(c, 6)
            pozycja.Rabat = grid.Item(c, 10)
            pozycja.NazwaVat = grid.Item(c, 9)

            If mCzyWalutowy Then
                ' Index 0 means prices were entered net, so gross is net times (1 + rate), e.g.
                ' price 100 at rate 0,23 gives 123, and at exchange rate 4 gives Cena 400,00 and
                ' Cenab 492,00.
                If cbCzyBrutto.SelectedIndex = 0 Then ' netto
                    pozycja.Cena_waluta = grid.Item(c, 7)
                    pozycja.Netto_waluta = grid.Item(c, 13)
                    pozycja.Cenab_waluta = grid.Item(c, 7) * (1 + grid.Item(c, 1))
                    pozycja.Brutto_waluta = grid.Item(c, 13) * (1 + grid.Item(c, 1))

                    pozycja.Cena = Format(grid.Item(c, 7) * txtKurs.Text, "0.00")
                    pozycja.Netto = Format(grid.Item(c, 13) * txtKurs.Text, "0.00")
                    pozycja.Cenab = Format((grid.Item(c, 7) * (1 + grid.Item(c, 1))) * txtKurs.Text, "0.00")
                    pozycja.Brutto = Format((grid.Item(c, 13) * (1 + grid.Item(c, 1))) * txtKurs.Text, "0.00")

                Else
                    ' In gross mode, net is gross divided by (1 + rate) and rounded to two
                    ' decimals, e.g. 123 / 1,23 = 100,00.
                    pozycja.Cena_waluta = Format(grid.Item(c, 8) / (1 + grid.Item(c, 1)), "0.00")
                    pozycja.Netto_waluta = Format(grid.Item(c, 14) / (1 + grid.Item(c, 1)), "0.00")
                    pozycja.Cenab_waluta = grid.Item(c, 8)
                    pozycja.Brutto_waluta = grid.Item(c, 14)

                    pozycja.Cena = Format((grid.Item(c, 8) / (1 + grid.Item(c, 1))) * txtKurs.Text, "0.00")
                    pozycja.Netto = Format((grid.Item(c, 14) / (1 + grid.Item(c, 1))) * txtKurs.Text, "0.00")
                    pozycja.Cenab = Format(grid.Item(c, 8) * txtKurs.Text, "0.00")
                    pozycja.Brutto = Format(grid.Item(c, 14) * txtKurs.Text, "0.00")
                End If

            Else ' zl
                ' Złoty documents keep no foreign-currency values on their line items.
                pozycja.Cena_waluta = 0
                pozycja.Netto_waluta = 0
                pozycja.Cenab_waluta = 0
                pozycja.Brutto_waluta = 0
                If cbCzyBrutto.SelectedIndex = 0 Then
                    ' In net mode the złoty values go straight from the grid, without the
                    ' two-decimal Format used in the gross branch.
                    pozycja.Cena = (grid.Item(c, 7))
                    pozycja.Netto = (grid.Item(c, 13))
                    pozycja.Cenab = (grid.Item(c, 7) * (1 + grid.Item(c, 1)))
                    pozycja.Brutto = (grid.Item(c, 13) * (1 + grid.Item(c, 1)))
                Else
                    pozycja.Cena = Format((grid.Item(c, 8) / (1 + grid.Item(c, 1))), "0.00")
                    pozycja.Netto = Format((grid.Item(c, 14) / (1 + grid.Item(c, 1))), "0.00")
                    pozycja.Cenab = (grid.Item(c, 8))
                    pozycja.Brutto = (grid.Item(c, 14))
                End If

                ' Purchase prices for margin documents are set only in this złoty branch; the net
                ' purchase price comes from the gross one, e.g. 246 / 1,23 = 200,00.
                If mCzyMarza Then
                    pozycja.Brutto_zakup = grid.Item(c, 18)
                    pozycja.Cenab_zakup = grid.Item(c, 17)
                    pozycja.Cena_zakup = Format(grid.Item(c, 17) / (1 + grid.Item(c, 1)), "0.00")
                Else
                    pozycja.Brutto_zakup = 0
                    pozycja.Cenab_zakup = 0
                    pozycja.Cena_zakup = 0

                End If

            End If

            pozycja.NrDok = m_Id
            pozycja.Pkwiu = grid.Item(c, 15)
            ' Passes the type's Rodzaj and Stan, which were loaded earlier by CzyJest.
            pozycja.Nowy(Typ_dokument.Rodzaj, Typ_dokument.Stan, 0) 'jezeli dla id=0 to bedzie nowy
            pozycja.Close()

        Next

        ' The VAT summary is built only after all line items for m_Id have been inserted.
        Dim vAt As New cZapiszVat
        vAt.ZapiszVat(mBaza, m_Id, Typ)

        Try

            ' Currency documents end here without PoprawVat, and any exception raised in this
            ' block is ignored.
            If mCzyWalutowy Then Exit Sub

            If IdZamowienie > 0 Then
                ' Passes the złoty gross amount, after removing its suffix, for documents that
                ' close an order.
                vAt.PoprawVat(mBaza, m_Id, m_Id, Convert.ToDecimal(txtBrutto.Text.Replace(" zł", "")))

            End If
        Catch ex As Exception

        End Try


    End Sub

    Protected Sub btUsun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUsun.Click
        UsunC()

    End Sub
    ''' <summary>
    ''' Does nothing when no row is current. After the user confirms, it removes that row from
    ''' tTabela and calls Przelicz to work out the totals again.
    ''' </summary>
    Private Sub UsunC()

        If grid.CurrentRowIndex < 0 Then Exit Sub
        If MessageBox.Show("Czy jesteś pewien, że chcesz usunąć ten towar z listy towarów dokumentu?", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            tTabela.Rows.RemoveAt(Me.grid.CurrentRowIndex)
            Przelicz()
        End If

    End Sub

    Protected Sub txtNip_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNip.KeyUp

        ' Backspace is skipped so the lookup does not fill the field again while the user is
        ' deleting from it.
        If e.KeyCode = Windows.Forms.Keys.Back Then Exit Sub
        ZnajdzKontrahenta(0)
    End Sub

    Protected Sub txtNazwa_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNazwa.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Back Then Exit Sub
        ZnajdzKontrahenta(2)

    End Sub

    Protected Sub txtKod_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKod.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Back Then Exit Sub
        ZnajdzKontrahenta(1)

    End Sub

    ''' <summary>
    ''' Fills in the customer while the user types. Records whose chosen field starts with the typed
    ''' text are read in sorted order, and the first one is used if it really starts with that text,
    ''' ignoring case. The matching field then keeps the typed part and selects the rest, e.g. "Kow"
    ''' filled to "Kowalski" gives SelectionStart 3 and SelectionLength 5, so the next key press
    ''' replaces the filled-in tail. With no match, the fields and idK are cleared and btDodaj is
    ''' disabled.
    ''' </summary>
    Protected Sub ZnajdzKontrahenta(ByVal PoCzym As Long)
        '0-nip 1 - indeks 2-nazwa
        Dim sql As String, pole As PoleTekstowe.PoleTekstowe, szuk As String, Dlug As Long
        Dim wk As String, Dl As Long

        Dim rs As New cRekord(mBaza)
        Select Case PoCzym
            Case 1
                ' The typed text goes through KonwersjaSql before it is placed in the query, and
                ' the trailing '*' acts as the wildcard in LIKE.
                sql = "select id,indeks,nazwa,nip,osoba from Klienci  WHERE indeks like '" & rs.KonwersjaSql(Me.txtKod.Text) & "*' order by indeks ; "
                szuk = txtKod.Text
                pole = Me.txtKod
            Case 2
                sql = "select id,indeks,nazwa,nip,osoba from Klienci where nazwa like '" & rs.KonwersjaSql(Me.txtNazwa.Text) & "*' order by nazwa;"
                szuk = txtNazwa.Text
                pole = txtNazwa
            Case 0
                sql = "select id,indeks,nazwa,nip,osoba from Klienci where nip like'" & rs.KonwersjaSql(Me.txtNip.Text) & "*' order by nip;"
                szuk = txtNip.Text
                pole = txtNip
        End Select

        rs.otworzRs(sql)
        rs.Poczatek()
        ' The typed length is taken before the fields are overwritten, because it marks where the
        ' selected tail starts.
        Dlug = Len(pole.Text)
        If Not rs.czyKoniec() Then
            Select Case PoCzym
                Case 1
                    wk = rs.Wartosc("indeks")
                Case 2
                    wk = rs.Wartosc("nazwa")
                Case 0
                    wk = rs.Wartosc("nip")
            End Select
            ' Compares only the first Dlug characters of the found value with the typed text.
            If LCase(Mid(wk, 1, Dlug)) = LCase(pole.Text) Then
                Me.txtNazwa.Text = rs.Wartosc("nazwa")
                txtNip.Text = rs.Wartosc("nip")
                txtKod.Text = rs.Wartosc("indeks")
                Me.txtOsoba.Text = rs.Wartosc("Osoba")
                idK = rs.WartoscI("id")
                Dl = 0
                pole.SelectionStart = Dlug
                Dl = Len(pole.Text)
                pole.SelectionLength = Dl - Dlug
                btDodaj.Enabled = True
            Else
                ' Unlike the branch with no records, this branch leaves txtOsoba as it was.
                txtNazwa.Text = ""
                txtKod.Text = ""
                txtNip.Text = ""
                idK = 0
                ' The field being typed in is one of the three just cleared, so the typed text is
                ' put back and the caret goes to its end.
                pole.Text = szuk
                pole.SelectionStart = Dlug
                btDodaj.Enabled = False
            End If

        Else
            txtNazwa.Text = ""
            txtKod.Text = ""
            txtNip.Text = ""
            txtOsoba.Text = ""
            pole.Text = szuk
            idK = 0
            pole.SelectionStart = Dlug
            btDodaj.Enabled = False
        End If
    End Sub

    Protected Sub grid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid.DoubleClick
        ZmienKlik()
    End Sub


    Protected Sub grid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grid.CurrentCellChanged
        ' Selects the whole current row whenever the current cell changes.
        grid.Select(grid.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' Reformats the issue date, or sets today's date if the text is not a valid date. It then sets
    ''' the due date to the issue date plus the days stored in Slownik for the chosen payment
    ''' method, e.g. a value of 14 gives a due date 14 days later. If that step fails, txtTermin is
    ''' left unchanged.
    ''' </summary>
    Protected Sub txtDataWy_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim d As Date
        Try
            d = CDate(txtDataWy.Text)
            txtDataWy.Text = CStr(d)
            Try
                Slownik.CzyJest(CLng(Me.cbPlatnosc.SelectedValue))
                d = CDate(Me.txtDataWy.Text)
                d = DateAdd(DateInterval.Day, CDbl(Slownik.Wartosc), d)
                txtTermin.Text = d.ToShortDateString
            Catch

            End Try

        Catch
            txtDataWy.Text = CStr(Now.Date)
            Try
                Slownik.CzyJest(CLng(Me.cbPlatnosc.SelectedValue))
                d = CDate(Me.txtDataWy.Text)
                d = DateAdd(DateInterval.Day, CDbl(Slownik.Wartosc), d)
                txtTermin.Text = d.ToShortDateString
            Catch
            End Try

        End Try
    End Sub

    ''' <summary>
    ''' Reformats the due date, or sets today's date if the text is not a valid date.
    ''' </summary>
    Protected Sub txtTermin_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim d As Date

        Try
            d = CDate(txtTermin.Text)
            txtTermin.Text = CStr(d)
        Catch
            txtTermin.Text = CStr(Now.Date)
        End Try
    End Sub

    Protected Sub cbWystawiajacy_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbWystawiajacy.KeyPress
        ' Enter moves focus to the paid-amount box and is swallowed instead of going to the
        ' combobox.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            txtZaplacono.Focus()
            e.KeyChar = ""
        End If
    End Sub

    ''' <summary>
    ''' Keeps the first or last row selected when the arrow keys reach an edge of the table.
    ''' </summary>
    Protected Sub grid_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grid.KeyUp
        If tTabela.Rows.Count < 1 Then Exit Sub
        If e.KeyCode = Windows.Forms.Keys.Up AndAlso grid.CurrentRowIndex = 0 Then grid.Select(0)
        If e.KeyCode = Windows.Forms.Keys.Down AndAlso grid.CurrentRowIndex = tTabela.Rows.Count - 1 Then grid.Select(tTabela.Rows.Count - 1)

    End Sub

    Protected Sub grid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grid.KeyPress
        If Asc(e.KeyChar) = 13 Then grid.Select(grid.CurrentRowIndex)


    End Sub

    Private Sub frmDokument_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Saves the size and position for this user only in the Normal window state, so a
        ' maximized or minimized size does not overwrite the stored values.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        With Me
            mParametry.Zapisz("heightDok", .Height, idUzytkownik)
            mParametry.Zapisz("widthDok", .Width, idUzytkownik)
            mParametry.Zapisz("leftDok", .Left, idUzytkownik)
            mParametry.Zapisz("topDok", .Top, idUzytkownik)
        End With
    End Sub


    Private Sub cbPlatnosc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbPlatnosc.KeyPress
        If Asc(e.KeyChar) = 13 Then Me.txtTermin.Focus()
    End Sub

    Private Sub txtZaplacono_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZaplacono.KeyPress
        ' Allows digits, the decimal separator from mDanePodstawowe, backspace (8) and minus. All
        ' other keys are blocked, except Enter, which moves focus to btZapisz.
        If e.KeyChar >= "0" And e.KeyChar <= "9" Or e.KeyChar = mDanePodstawowe.Przecinek Or _
                        Asc(e.KeyChar) = 8 Or e.KeyChar = "-" Then
            ' Not applies after the comparison, so the key is blocked only when the text already
            ' has a separator (InStr is non-zero) and the key is a separator too, which allows
            ' only one.
            If Not (InStr(txtZaplacono.Text, mDanePodstawowe.Przecinek) And (e.KeyChar = mDanePodstawowe.Przecinek)) = 0 Then
                e.Handled = True
            End If
        ElseIf Asc(e.KeyChar) = 13 Then
            e.Handled = True
            btZapisz.Focus()
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The amount left is the gross total minus the paid amount, with text that cannot be converted
    ''' counted as 0, e.g. "123,00 zł" with 100 paid gives 23,00. In currency mode both amounts stay
    ''' in the foreign currency here, while Zapisz converts the paid amount to złoty.
    ''' </summary>
    Private Sub ZaplaconoLicz()
        Dim m As Decimal, g As Decimal
        Try
            g = CDec(Me.txtZaplacono.Text)
        Catch
            g = 0
        End Try

        Try
            If mCzyWalutowy Then
                m = Replace(Me.txtBrutto.Text, " " + txtWaluta.Text, "")

            Else
                m = Replace(Me.txtBrutto.Text, " zł", "")

            End If


        Catch
            m = 0
        End Try

        Me.txtPozostalo.Text = Format(m - g, "0.00")

    End Sub

    Private Sub txtZaplacono_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.Leave
        ZaplaconoLicz()
    End Sub

    Private Sub txtZaplacono_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZaplacono.TextChanged
        ZaplaconoLicz()
    End Sub

    Private Sub txtPozostalo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPozostalo.TextChanged
        ' The text is converted to a number for this comparison, so "0,00" counts as zero and
        ' ticks the paid box; this handler and ModifiedChanged apply the same rule.
        If txtPozostalo.Text = 0 Then
            cbZaplacone.Checked = True
        Else
            cbZaplacone.Checked = False
        End If
    End Sub

    Private Sub txtPozostalo_ModifiedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPozostalo.ModifiedChanged
        If txtPozostalo.Text = 0 Then
            cbZaplacone.Checked = True
        Else
            cbZaplacone.Checked = False
        End If
    End Sub


End Class
