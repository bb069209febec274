' Recalculates a document's net, VAT and gross totals from its item grid, and loads a contractor
' chosen from a list dialog into the form. Przelicz walks every grid row once to fill each row's
' net (column 13) and gross (column 14) and add up per-row VAT. It can then redo the totals
' grouped by VAT rate, subtract totals of related dok records, and write the results to
' mNetto_cal, mVat_cal, mBrutto_cal and the summary boxes. WybierzKontrahenta shows the contractor
' list, stores the chosen id in idK and calls Przepisz, which copies that contractor's data into
' controls and fields and ends with Ustawienia.
Imports ADODB, System.Windows.Forms.DataGridTableStyle, System.Windows.Forms.DataGridColumnStyle, System.Drawing.SystemIcons, System.IO.StreamReader, System.IO.StreamWriter
Partial Public Class frmDokument
    Inherits System.Windows.Forms.Form

    Protected Overridable Sub Przelicz()
        ' mNowyVat is cleared on every recalculation and set to 1 only by a row whose rate text
        ' matches one of the three listed values once the date check passes.
        mNowyVat = 0
        Dim ind, i As Integer
        Dim Brutto, Netto, NettoMarza, BruttoBezVATNaGrid, BruttoZVATNaGrid As Decimal
        Dim ZmienneLong As Long
        Dim TablicaVat(), TablicaNetto(), TablicaVatDouble() As Decimal
        Dim TablicaTekstowa(), VatTest As String
        Dim Vat, VatTempWDouble, NettoWybranaVatWaluta, BruttoWybranaVatWaluta, Zaplacono As Decimal
        Dim VatTemp As Decimal = 0
        Dim NettoTemp As Decimal = 0
        Dim NettoMarzaTemp As Decimal = 0
        Dim WartoscTemp As Boolean
        Dim mRs As cRekord, mSql As String
        Brutto = 0
        Netto = 0
        Vat = 0
        NettoMarza = 0
        ' In currency mode the amount masks show the currency code typed in txtWaluta; otherwise
        ' they show zł.
        If mCzyWalutowy = True Then
            txtNetto.Maska = "0.00 " & txtWaluta.Text
            txtBrutto.Maska = "0.00 " & txtWaluta.Text
        Else
            txtNetto.Maska = "0.00 zł"
            txtBrutto.Maska = "0.00 zł"
        End If
        For ZmienneLong = 0 To tTabela.Rows.Count - 1
            If Now >= "#1/1/2011#" Then
                ' Rates in column 1 are compared as comma-decimal text, while the arithmetic below
                ' uses the same cell as the fraction added to 1.
                If grid.Item(ZmienneLong, 1) = "0,22" Or grid.Item(ZmienneLong, 1) = "0,07" Or grid.Item(ZmienneLong, 1) = "0,03" Then
                    mNowyVat = 1
                End If
            End If
            ' Column 2 is renumbered 1, 2, 3… on every pass, so removing a row leaves no gap.
            grid.Item(ZmienneLong, 2) = ZmienneLong + 1
            If mCzyWalutowy = True Then
                ' Gross entry in currency: row gross = column 12 × column 5. VAT is extracted in
                ' local money through txtKurs, and row net is gross minus that VAT divided back by
                ' the rate. For example, gross 123.00, kurs 4 and rate 0.23 give 492 − 400 = 92.00
                ' local VAT, 92 / 4 = 23.00, and net 100.00.
                If cbCzyBrutto.SelectedIndex = 1 Then
                    grid.Item(ZmienneLong, 14) = CDec(Format(grid.Item(ZmienneLong, 12) * grid.Item(ZmienneLong, 5), "0.00"))
                    VatTemp = VatTemp + CDec(Format(grid.Item(ZmienneLong, 14) * CDec(txtKurs.Text) - grid.Item(ZmienneLong, 14) * CDec(txtKurs.Text) / (1 + grid.Item(ZmienneLong, 1)), "0.00"))
                    NettoTemp = NettoTemp + (grid.Item(ZmienneLong, 14) - CDec(Format(CDec(Format(grid.Item(ZmienneLong, 14) * CDec(txtKurs.Text) - grid.Item(ZmienneLong, 14) * CDec(txtKurs.Text) / (1 + grid.Item(ZmienneLong, 1)), "0.00")) / CDec(txtKurs.Text), "0.00")))
                    Brutto = Brutto + grid.Item(ZmienneLong, 14)
                    grid.Item(ZmienneLong, 13) = (grid.Item(ZmienneLong, 14) - CDec(Format(CDec(Format(grid.Item(ZmienneLong, 14) * CDec(txtKurs.Text) - grid.Item(ZmienneLong, 14) * CDec(txtKurs.Text) / (1 + grid.Item(ZmienneLong, 1)), "0.00")) / CDec(txtKurs.Text), "0.00")))
                Else
                    ' Net entry in currency: row net = column 11 × column 5, and VAT = net × rate
                    ' × kurs in local money. For example, net 100.00, rate 0.23 and kurs 4 give
                    ' VAT 92.00 and gross 100 + 23.00 = 123.00.
                    grid.Item(ZmienneLong, 13) = CDec(Format(grid.Item(ZmienneLong, 11) * grid.Item(ZmienneLong, 5), "0.00"))
                    VatTemp = VatTemp + CDec(Format(grid.Item(ZmienneLong, 13) * grid.Item(ZmienneLong, 1) * CDec(txtKurs.Text), "0.00"))
                    NettoTemp = NettoTemp + grid.Item(ZmienneLong, 13)
                    Brutto = Brutto + (grid.Item(ZmienneLong, 13) + CDec(Format(CDec(Format(grid.Item(ZmienneLong, 13) * grid.Item(ZmienneLong, 1) * CDec(txtKurs.Text), "0.00")) / CDec(txtKurs.Text), "0.00")))
                    grid.Item(ZmienneLong, 14) = grid.Item(ZmienneLong, 13) + CDec(Format(CDec(Format(grid.Item(ZmienneLong, 13) * grid.Item(ZmienneLong, 1) * CDec(txtKurs.Text), "0.00")) / CDec(txtKurs.Text), "0.00"))

                End If
            Else
                ' Domestic gross entry: VAT = gross − gross / (1 + rate), rounded per row, and net
                ' = gross − VAT. For example, 123.00 at 0.23 gives VAT 23.00 and net 100.00.
                If cbCzyBrutto.SelectedIndex = 1 Then
                    grid.Item(ZmienneLong, 14) = CDec(Format(grid.Item(ZmienneLong, 12) * grid.Item(ZmienneLong, 5), "0.00"))
                    ' Z grid.Item(ZmienneLong, 14) wyciagnac tylko vata, bez wartosci netto, netto dla wiersza bedzie brutto-vat

                    VatTemp = VatTemp + CDec(Format((grid.Item(ZmienneLong, 14) - (grid.Item(ZmienneLong, 14) / (1 + grid.Item(ZmienneLong, 1)))), "0.00"))

                    NettoTemp = NettoTemp + (grid.Item(ZmienneLong, 14) - CDec(Format((grid.Item(ZmienneLong, 14) - (grid.Item(ZmienneLong, 14) / (1 + grid.Item(ZmienneLong, 1)))), "0.00")))

                    Brutto = Brutto + grid.Item(ZmienneLong, 14)

                    grid.Item(ZmienneLong, 13) = (grid.Item(ZmienneLong, 14) - CDec(Format((grid.Item(ZmienneLong, 14) - (grid.Item(ZmienneLong, 14) / (1 + grid.Item(ZmienneLong, 1)))), "0.00")))
                Else
                    ' Domestic net entry: VAT = net × rate, rounded per row, and gross = net +
                    ' VAT. For example, 10.00 at 0.08 gives 0.80 and 10.80.
                    grid.Item(ZmienneLong, 13) = CDec(Format(grid.Item(ZmienneLong, 11) * grid.Item(ZmienneLong, 5), "0.00"))

                    ' Oblicz Vat, Netto, Brutto
                    VatTemp = VatTemp + CDec(Format(grid.Item(ZmienneLong, 13) * grid.Item(ZmienneLong, 1), "0.00"))
                    NettoTemp = NettoTemp + grid.Item(ZmienneLong, 13)
                    Brutto = Brutto + (grid.Item(ZmienneLong, 13) + CDec(Format(grid.Item(ZmienneLong, 13) * grid.Item(ZmienneLong, 1), "0.00")))

                    ' Pokaż to w grid
                    grid.Item(ZmienneLong, 14) = grid.Item(ZmienneLong, 13) + CDec(Format(grid.Item(ZmienneLong, 13) * grid.Item(ZmienneLong, 1), "0.00"))
                End If
            End If

            ' In margin mode, column 18 is summed as is into NettoMarzaTemp and, with its VAT
            ' extracted as in gross entry, into NettoMarza; these become mBrutto_zakup and
            ' mNetto_zakup.
            If mCzyMarza Then
                NettoMarzaTemp = NettoMarzaTemp + grid.Item(ZmienneLong, 18)
                NettoMarza = NettoMarza + (grid.Item(ZmienneLong, 18) - CDec(Format(grid.Item(ZmienneLong, 18) - (grid.Item(ZmienneLong, 18) / (1 + grid.Item(ZmienneLong, 1))), "0.00")))

            End If

        Next ZmienneLong
        If mCzyMarza Then
            mBrutto_zakup = NettoMarzaTemp
            mNetto_zakup = NettoMarza
        End If

        ' VatTemp is the sum of per-row rounded VAT, held in local money when mCzyWalutowy is set.
        VatTemp = Format(VatTemp, "0.00")
        ' Only the entered side is kept from the row sums; the other total is rebuilt from it and
        ' VatTemp, so net + VAT = gross holds for the document. In currency mode VAT is first
        ' divided by kurs.
        If cbCzyBrutto.SelectedIndex = 1 Then 'wiersze TU WPISYWANE są BRUTTO z VAT
            If mCzyWalutowy Then
                NettoTemp = (Brutto - CDec(Format(VatTemp / CDec(txtKurs.Text), "0.00")))
            Else
                NettoTemp = (Brutto - VatTemp)
            End If
            NettoTemp = Format(NettoTemp, "0.00")
        Else
            If mCzyWalutowy Then
                Brutto = NettoTemp + CDec(Format(VatTemp / CDec(txtKurs.Text), "0.00"))
            Else : Brutto = NettoTemp + VatTemp
            End If
            Brutto = Format(Brutto, "0.00")
        End If
        ' Each buffer starts with two slots, and the first row's rate seeds TablicaTekstowa(0).
        ReDim TablicaVat(1)
        ReDim TablicaNetto(1)
        ReDim TablicaTekstowa(1)
        ' When SumowanieVAT is off, the first-pass totals are discarded. Rows are grouped by rate
        ' text, their entered values (gross or net) are summed per group, and VAT is rounded once
        ' per rate instead of once per row.
        If Not mDanePodstawowe.SumowanieVAT Then
            Brutto = 0
            NettoTemp = 0
            VatTemp = 0
            For ZmienneLong = 0 To tTabela.Rows.Count - 1
                WartoscTemp = False
                If ZmienneLong = 0 Then
                    TablicaTekstowa(0) = grid.Item(ZmienneLong, 1)
                End If
                ' This is a linear search over the rates already seen. When it ends without a
                ' match, i equals Length + 1, so the ReDim Preserve to i − 1 adds exactly one slot
                ' at index i − 1 for the new rate.
                For i = 1 To TablicaVat.Length
                    If grid.Item(ZmienneLong, 1) = TablicaTekstowa(i - 1) Then
                        ' mamy juz ten VAT i trzeba tam dopisac
                        If cbCzyBrutto.SelectedIndex = 1 Then

                            TablicaVat(i - 1) = TablicaVat(i - 1) + grid.Item(ZmienneLong, 14)
                        Else
                            TablicaVat(i - 1) = TablicaVat(i - 1) + grid.Item(ZmienneLong, 13)
                        End If
                        WartoscTemp = True
                        Exit For
                    End If
                Next i
                If WartoscTemp = False Then
                    ReDim Preserve TablicaVat(i - 1), TablicaNetto(i - 1), TablicaTekstowa(i - 1)
                    TablicaTekstowa(i - 1) = grid.Item(ZmienneLong, 1)
                    If cbCzyBrutto.SelectedIndex = 1 Then
                        TablicaVat(i - 1) = grid.Item(ZmienneLong, 14)
                    Else : TablicaVat(i - 1) = grid.Item(ZmienneLong, 13)
                    End If
                End If
            Next ZmienneLong
            ' Per-group VAT is computed in Double and rounded to two places. For example, two net
            ' rows of 0.10 at 0.23 give 0.02 + 0.02 = 0.04 row by row, but 0.20 × 0.23 = 0.046,
            ' which rounds to 0.05 when grouped.
            For i = 1 To TablicaVat.Length
                If cbCzyBrutto.SelectedIndex = 1 Then
                    Brutto = Brutto + TablicaVat(i - 1)
                Else
                    NettoTemp = NettoTemp + TablicaVat(i - 1)
                End If

                If mCzyWalutowy = True Then
                    If cbCzyBrutto.SelectedIndex = 1 Then
                        VatTemp = VatTemp + CDec(Format((Convert.ToDouble(TablicaVat(i - 1) * CDec(txtKurs.Text)) - Convert.ToDouble(TablicaVat(i - 1) * CDec(txtKurs.Text)) / (1 + CDbl(TablicaTekstowa(i - 1)))), "0.00"))
                    Else
                        VatTemp = VatTemp + CDec(Format(((Convert.ToDouble(TablicaVat(i - 1)) * CDbl(TablicaTekstowa(i - 1))) * Convert.ToDouble(CDec(txtKurs.Text))), "0.00"))
                    End If
                Else
                    If cbCzyBrutto.SelectedIndex = 1 Then
                        VatTemp = VatTemp + CDec(Format(Convert.ToDouble(TablicaVat(i - 1)) - (Convert.ToDouble(TablicaVat(i - 1)) / (1 + CDbl(TablicaTekstowa(i - 1)))), "0.00"))
                    Else
                        VatTemp = VatTemp + CDec(Format(Convert.ToDouble(TablicaVat(i - 1)) * CDbl(TablicaTekstowa(i - 1)), "0.00"))
                    End If
                End If
            Next i
            ' As in the first pass, the total that was not entered is derived from the entered
            ' total and the group VAT, converted through kurs in currency mode.
            If cbCzyBrutto.SelectedIndex = 1 Then
                If mCzyWalutowy = True Then
                    NettoTemp = Convert.ToDouble(Brutto) - Format(VatTemp / CDec(txtKurs.Text), "0.00")
                Else
                    NettoTemp = (Brutto - VatTemp)
                End If
            Else
                If mCzyWalutowy = True Then
                    Brutto = Convert.ToDouble(NettoTemp) + Format(VatTemp / CDec(txtKurs.Text), "0.00")
                Else : Brutto = NettoTemp + VatTemp
                End If
            End If
        End If
        'Zapis sumy do TXbox

        If (IdZamowienie > 0) Then
            ' For a document tied to an order, the summed netto, vat and brutto of dok records
            ' with iszaliczka=1 and the same idzam are subtracted from all three totals.
            mSql = "select sum(netto) as cnetto, sum(vat) as cvat, sum(brutto) as cbrutto from dok where iszaliczka=1 and idzam=" & IdZamowienie & ""
            mRs = New cRekord(mBaza)
            mRs.otworzRs(mSql)
            NettoTemp = NettoTemp - mRs.WartoscS("cnetto")
            VatTemp = VatTemp - mRs.WartoscS("cvat")
            Brutto = Brutto - mRs.WartoscS("cbrutto")
        End If


        ' The fields keep the totals for other code on the form, and the text boxes show the same
        ' values.
        Me.mNetto_cal = NettoTemp
        Me.mVat_cal = VatTemp
        Me.mBrutto_cal = Brutto
        txtNetto.Text = NettoTemp
        txtVat.Text = VatTemp
        txtBrutto.Text = Brutto
        ' A paid amount that does not convert counts as 0. For example, Brutto 123.00 with paid
        ' text "abc" leaves 123.00 remaining.
        Try
            Zaplacono = CDec(txtZaplacono.Text)
        Catch
            Zaplacono = 0
        End Try
        txtPozostalo.Text = Format(Brutto - Zaplacono, "0.00")
        ' With no rows, the delete and edit buttons are disabled; nothing here enables them again.
        If tTabela.Rows.Count <= 0 Then
            btUsun.Enabled = False
            btZmien.Enabled = False
        End If
    End Sub

    Public Sub WybierzKontrahenta()
        Try
            ' The list form is reused and refreshed through NoweDane while alive, or rebuilt once
            ' disposed. If Lista is Nothing, IsDisposed throws and the Catch path creates and
            ' shows a new instance.
            If Lista.IsDisposed Then
                Lista = Nothing
                Lista = New frmListKontrahentow(mBaza, Glo)
            Else : Lista.NoweDane()
            End If
            ' Uzyj is set before the modal ShowDialog, and the choice is read from mId_ after it
            ' closes.
            Lista.Uzyj = True
            Lista.ShowDialog(Me)
            Lista.Focus()
        Catch
            Lista = New frmListKontrahentow(mBaza, Glo)
            Lista.Uzyj = True
            Lista.ShowDialog(Me)
        End Try
        idK = Lista.mId_
        ' An id of 0 means nothing was chosen, so the form is left as it was and btDodaj is not
        ' enabled.
        If idK = 0 Then Exit Sub
        Przepisz()
        btDodaj.Enabled = True
        txtDataSp.Focus()
    End Sub

    ''' <summary>
    ''' The button only delegates to WybierzKontrahenta, so picking from the button and from code
    ''' behave the same.
    ''' </summary>
    Protected Sub btLista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLista.Click
        WybierzKontrahenta()
        Exit Sub
    End Sub
    Protected Sub Przepisz()
        Dim mSlownik As cSlownik
        Dim licz As Integer
        Dim mKontrahent As cKontrahent
        ' The contractor is loaded by idK through CzyJest before any property is read, so
        ' WybierzKontrahenta must set idK first.
        mKontrahent = New cKontrahent(mBaza)
        mKontrahent.Id = idK
        mKontrahent.CzyJest()
        txtNip.Text = mKontrahent.Nip
        mNIp2 = mKontrahent.Nip2
        mPesel = mKontrahent.Pesel
        mRegon = mKontrahent.Regon
        txtKod.Text = mKontrahent.Indeks
        txtNazwa.Text = mKontrahent.Nazwa
        txtOsoba.Text = mKontrahent.Osoba
        mMiejscowosc = mKontrahent.Miejscowosc
        mUlica = mKontrahent.Ulica
        mKodPoczt = mKontrahent.KodPoczt
        lblHandlowiec.Text = mKontrahent.Handlowiec
        mOdbiorca = mKontrahent.Odbiorca
        mOdbiorca2 = mKontrahent.Odbiorca2
        mUlicaOd = mKontrahent.UlicaOd
        mKodPocztOd = mKontrahent.KodPocztowyOd
        mMiejscowoscOd = mKontrahent.MiejscowoscOd
        mRabat = mKontrahent.Rabat

        mKrs = mKontrahent.Krs

        ' Dictionary 2 is walked in its stored order, and the matching position is used as the
        ' cbPlatnosc index. This only selects the right entry if the combo lists the same entries
        ' in the same order.
        mSlownik = New cSlownik(mBaza, 2)
        Try
            mSlownik.Odswierz()
            mSlownik.Poczatek()
            licz = 1
            Do While Not mSlownik.CzyKoniec
                If mSlownik.Nazwa = mKontrahent.Termin Then
                    cbPlatnosc.SelectedIndex = licz - 1
                    Exit Do
                End If
                licz = licz + 1
                mSlownik.Nastepny()
            Loop
        Catch

        End Try

        ' The contractor description is copied only with Licencja > 0 and an empty txtOpis, so
        ' text already typed is never overwritten.
        If mDanePodstawowe.Licencja > 0 AndAlso txtOpis.Text = "" Then
            txtOpis.Text = mKontrahent.Opis
        End If

        ' Ustawienia runs after every contractor field has been filled.
        Ustawienia()
        Exit Sub
    End Sub
End Class
