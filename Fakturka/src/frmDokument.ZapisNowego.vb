' Saves the form's new document. It reserves a free number, builds the header from form controls
' and the customer and company records, inserts it, and reads back its id. It then writes one item
' per grid row and the VAT summary, and may close a linked order or add a salesperson entry. When
' purchases mode is on, it also writes a cash or bank payment document linked to the saved one.
' The numbering object n is reused for both numbers, and o is later repointed from the document
' type to the payment type.
Option Strict Off
Option Explicit On
Partial Public Class frmDokument
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Expects the text boxes to hold amounts with a " zł" or " " &amp; currency suffix, and
    ''' tTabela and grid to have the same row count.
    ''' </summary>
    Public Sub ZapiszNowy()
        Dim o As New cTypDok(mBaza)
        Dim s As New cPozycja(mBaza)
        Dim n As New cNumeracja(mBaza)
        Dim f As New cFirma(mBaza)
        ' Refreshed here because f.Wystawienie and f.Miejscowosc decide the place of issue further
        ' down, for both documents.
        f.Odswierz()
        Dim k As New cKontrahent(mBaza)
        Dim d As New cDok(mBaza)
        Dim nr As String
        ' Each pass asks for the next number for Typ and the issue date and stores it, even when
        ' taken. It repeats until d.CzyJest returns 0 for that name.
        Do
            n.NumerDokumentu(Typ, txtDataWy.Text)
            n.ZapiszNumer()
            d.Nazwa = n.Nazwa
        Loop While d.CzyJest <> 0
        d.Nr = n.Nr
        nr = n.Nazwa
        d.Nazwa = nr
        If mCzyWalutowy = True Then
            ' Currency totals: the suffix is stripped and the amount is multiplied by the rate,
            ' e.g. "100.00 EUR" at rate 4.30 gives Brutto 430 and Brutto_waluta "100.00". Parsing
            ' uses the current culture under Option Strict Off.
            d.Brutto = Replace(txtBrutto.Text, " " & txtWaluta.Text, "") * CDec(txtKurs.Text)
            d.Brutto_waluta = Replace(txtBrutto.Text, " " & txtWaluta.Text, "")
        Else
            ' Domestic totals only drop the " zł" suffix; the remaining text is converted
            ' implicitly.
            d.Brutto = Replace(txtBrutto.Text, " zł", "")
        End If
        d.IdK = idK
        k.Id = idK
        ' The customer's address, tax and registry fields are read from k below, after this call
        ' with Id set.
        k.CzyJest()
        d.KodK = txtKod.Text
        d.KodPoczt = k.KodPoczt
        d.Miasto = k.Miejscowosc
        ' An empty issue place in the company data falls back to the company's town.
        If f.Wystawienie = "" Then
            d.Miejsce = f.Miejscowosc
        Else
            d.Miejsce = f.Wystawienie
        End If
        ' o's Rodzaj, Skrot, Stan, Typ_Dok and Finanse steer the branches below until o is
        ' repointed in the payment block.
        o.CzyJest(Typ)

        ' Received date and supplier number are stored only for purchase types or the "ZAM" code.
        If o.Rodzaj = TypFaktury.Zakup Or (o.Skrot = "ZAM") Then
            d.Otrzymano = txtWplyw.Text
            d.NrDokDostawcy = txtDokDostawcy.Text
        End If
        ' Only these short codes store currency, rate and rate date; other types leave them at
        ' their defaults.
        If o.Skrot = "WDT" Or o.Skrot = "KWDT" Or o.Skrot = "FVW" _
            Or o.Skrot = "KFVW" Or o.Skrot = "PFW" Or o.Skrot = "RAW" _
            Or o.Skrot = "KRAW" Then
            d.Waluta = txtWaluta.Text
            d.Kurs = CDec(txtKurs.Text)
            d.Zdnia = txtZdnia.Text
        End If
        If mCzyMarza = True Then
            ' Stored one-based, so the first combo entry is saved as 1.
            d.Marza = cbMarza.SelectedIndex + 1
        End If

        d.NazwaK = txtNazwa.Text
        If mCzyWalutowy = True Then
            d.Netto = Replace(txtNetto.Text, " " & txtWaluta.Text, "") * CDec(txtKurs.Text)
            d.Netto_waluta = Replace(txtNetto.Text, " " & txtWaluta.Text, "")
        Else
            d.Netto = Replace(txtNetto.Text, " zł", "")
        End If
        d.Nip = txtNip.Text
        d.Pesel = k.Pesel
        d.Regon = k.Regon
        d.Opis = txtOpis.Text
        d.Osoba = txtOsoba.Text
        d.Platnosc = cbPlatnosc.Text
        d.Sprz = txtDataSp.Text
        d.Termin = txtTermin.Text
        d.Typ = Typ
        d.Ulica = k.Ulica
        d.Nip2 = k.Nip2
        d.Vat = Replace(txtVat.Text, " zł", "")
        d.Wyst = txtDataWy.Text
        d.Wystawil = cbWystawiajacy.Text
        ' Paid flag and amount are stored on the document only when Zakupy is 0. With Zakupy 1,
        ' payment goes through the separate payment document at the end.
        If mDanePodstawowe.Zakupy = 0 Then
            d.Zaplacony = cbZaplacone.Checked
            If mCzyWalutowy = True Then
                ' Paid amount is converted at the rate, e.g. 50 × 4.30 gives "215.00".
                d.Zaplacono = Format(CDbl(txtZaplacono.Text) * CDbl(txtKurs.Text), "0.00")
            Else
                d.Zaplacono = txtZaplacono.Text
            End If
        End If

        d.Odbiorca = mOdbiorca
        d.Odbiorca2 = mOdbiorca2
        d.UlicaOd = mUlicaOd
        d.KodPocztowyOd = mKodPocztOd
        d.MiejscowoscOd = mMiejscowoscOd
        d.Krs = k.Krs
        d.Aktualizacja = Now
        d.BezTerminu = chbBezTerminu.Checked
        d.BezKursu = cbBezKursu.Checked
        d.Bank = cbBank.SelectedIndex
        If mCzyMarza = True Then
            d.Brutto_zakup = mBrutto_zakup
            d.Netto_zakup = mNetto_zakup
        Else
            d.Brutto_zakup = 0
            d.Netto_zakup = 0
        End If
        ' A positive order id marks this document as final and records which order it closes.
        If IdZamowienie > 0 Then
            d.IsKoncowa = 1
            d.IdZam = IdZamowienie
        End If
        d.Netto_cal = mNetto_cal
        d.Brutto_cal = mBrutto_cal
        d.Mc = cbxMc.Checked
        d.NettoCzyBrutto = cbCzyBrutto.SelectedIndex
        d.Netto_cal = mNetto_cal
        d.Brutto_cal = mBrutto_cal
        ' The insert is followed by a lookup so d.Id holds the new key. When it stays 0, no items
        ' are written.
        d.Nowy()
        d.CzyJest()
        idD = d.Id
        If idD <> 0 Then
            ' Rows are counted from tTabela but read from grid. Column 1 is a VAT fraction used as
            ' (1 + rate), 7/8 are unit net/gross, and 13/14 are line net/gross.
            For i As Long = 0 To tTabela.Rows.Count - 1
                s.IDTow = grid.Item(i, 0)
                s.Vatw = grid.Item(i, 1)
                s.Nazwa = grid.Item(i, 3)
                s.Indeks = grid.Item(i, 4)
                s.Ilosc = grid.Item(i, 5)
                s.Jm = grid.Item(i, 6)
                s.Rabat = grid.Item(i, 10)
                s.NazwaVat = grid.Item(i, 9)
                If mCzyWalutowy = True Then
                    ' Index 0 means prices were entered net and gross is derived. For example, net
                    ' 100 at rate 0.23 gives 123, and at rate 4 gives Brutto "492.00". Otherwise
                    ' net is derived from gross: 123 / 1.23 gives "100.00".
                    If cbCzyBrutto.SelectedIndex = 0 Then
                        s.Cena_waluta = grid.Item(i, 7)
                        s.Netto_waluta = grid.Item(i, 13)
                        s.Cenab_waluta = grid.Item(i, 7) * (1 + grid.Item(i, 1))
                        s.Brutto_waluta = grid.Item(i, 13) * (1 + grid.Item(i, 1))
                        ' txtKurs.Text is multiplied as text, relying on implicit conversion.
                        s.Cena = Format(grid.Item(i, 7) * txtKurs.Text, "0.00")
                        s.Netto = Format(grid.Item(i, 13) * txtKurs.Text, "0.00")
                        s.Cenab = Format(grid.Item(i, 7) * (1 + grid.Item(i, 1)) * txtKurs.Text, "0.00")
                        s.Brutto = Format(grid.Item(i, 13) * (1 + grid.Item(i, 1)) * txtKurs.Text, "0.00")
                    Else
                        s.Cena_waluta = Format((grid.Item(i, 8)) / (1 + grid.Item(i, 1)), "0.00")
                        s.Netto_waluta = Format((grid.Item(i, 14)) / (1 + grid.Item(i, 1)), "0.00")
                        s.Cenab_waluta = grid.Item(i, 8)
                        s.Brutto_waluta = grid.Item(i, 14)
                        s.Cena = Format((grid.Item(i, 8)) / (1 + grid.Item(i, 1)) * txtKurs.Text, "0.00")
                        s.Netto = Format((grid.Item(i, 14)) / (1 + grid.Item(i, 1)) * txtKurs.Text, "0.00")
                        s.Cenab = Format(grid.Item(i, 8) * txtKurs.Text, "0.00")
                        s.Brutto = Format(grid.Item(i, 14) * txtKurs.Text, "0.00")
                    End If
                Else
                    ' Domestic items always carry zero currency amounts.
                    s.Cena_waluta = 0
                    s.Netto_waluta = 0
                    s.Cenab_waluta = 0
                    s.Brutto_waluta = 0
                    If cbCzyBrutto.SelectedIndex = 0 Then
                        s.Cena = grid.Item(i, 7)
                        s.Netto = grid.Item(i, 13)
                        s.Cenab = grid.Item(i, 7) * (1 + grid.Item(i, 1))
                        s.Brutto = grid.Item(i, 13) * (1 + grid.Item(i, 1))
                    Else
                        s.Cena = Format((grid.Item(i, 8)) / (1 + grid.Item(i, 1)), "0.00")
                        s.Netto = Format((grid.Item(i, 14)) / (1 + grid.Item(i, 1)), "0.00")
                        s.Cenab = grid.Item(i, 8)
                        s.Brutto = grid.Item(i, 14)
                    End If
                    ' Margin purchase prices come from grid columns 17 and 18 and are stored only
                    ' for domestic items. The net purchase price is derived by dividing by (1 +
                    ' rate).
                    If mCzyMarza = True Then
                        s.Brutto_zakup = grid.Item(i, 18)
                        s.Cenab_zakup = grid.Item(i, 17)
                        s.Cena_zakup = Format((grid.Item(i, 17)) / (1 + grid.Item(i, 1)), "0.00")
                    Else
                        s.Brutto_zakup = 0
                        s.Cenab_zakup = 0
                        s.Cena_zakup = 0
                    End If
                End If
                s.NrDok = idD
                s.Pkwiu = grid.Item(i, 15)
                ' Each item is inserted with the document type's Rodzaj and Stan.
                s.Nowy(o.Rodzaj, o.Stan, 0)
            Next i
        End If
        Dim z As New cZapiszVat
        ' The VAT summary runs even when idD is 0.
        z.ZapiszVat(mBaza, idD, Typ)
        ' Errors from the VAT correction for order-based documents are swallowed, and saving
        ' continues.
        Try
            If mCzyWalutowy = False Then
                If IdZamowienie > 0 Then
                    z.PoprawVat(mBaza, idD, idD, txtBrutto.Text.Replace(" zł", ""))
                End If
            End If
        Catch ex As Exception

        End Try
        If IdZamowienie > 0 Then
            ' The order is marked paid in full and final by direct SQL, with its numeric id
            ' concatenated into the statement.
            Dim n_ As String = "update dok set zaplacony=1,zaplacono=brutto, iskoncowa=1 where id=" & IdZamowienie
            mBaza.wykonajSQL(n_)
        End If
        ' A separate type object is needed because o is overwritten with the payment type below,
        ' while ty keeps Finanse for the payment check.
        Dim ty As New cTypDok(mBaza)
        ty.CzyJest(Typ)
        Dim rozlicz As Integer
        ' An empty label becomes 0 so the numeric comparison on the next line does not fail.
        If lblHandlowiec.Text = "" Then lblHandlowiec.Text = 0
        ' A salesperson entry is written only with a salesperson set and a type whose Typ_Dok and
        ' Rodzaj are 0 and Finanse is 1.
        If lblHandlowiec.Text > 0 And o.Typ_Dok = 0 And o.Rodzaj = 0 And o.Finanse = 1 Then
            Dim dh As New cDokHand(mBaza)
            dh.IdDok = d.Id
            dh.Wartosc = d.Netto
            Dim b As Decimal
            If mCzyWalutowy = True Then
                b = Replace(txtBrutto.Text, " " & txtWaluta.Text, "") * CDec(txtKurs.Text)
            Else
                b = Replace(txtBrutto.Text, " zł", "")
            End If
            ' The payment date is set to the sale date only when the paid amount, converted at the
            ' rate, exactly equals gross. Otherwise "00:00:00" is stored.
            If If(mCzyWalutowy, CDec(txtZaplacono.Text) * CDec(txtKurs.Text), CDec(txtZaplacono.Text)) = b Then
                dh.DataZP = txtDataSp.Text
            Else
                dh.DataZP = "00:00:00"
            End If
            dh.DataSP = txtDataSp.Text
            dh.DataRoz = "00:00:00"
            Dim h As New cHandlowiec(mBaza)
            ' The salesperson is loaded to copy its percentage onto the entry.
            h.Id = lblHandlowiec.Text
            h.CzyJest()
            dh.idHand = lblHandlowiec.Text

            dh.Procent = h.Procent
            dh.Koszt = 0
            dh.Nowy()

        End If

        ' Any error in this block is swallowed. The saved document and items stay, but no payment
        ' document is written.
        Try
            ' Runs only in purchases mode, with a positive paid amount, for types flagged Finanse
            ' 1.
            If mDanePodstawowe.Zakupy = 1 And txtZaplacono.Text > 0 And ty.Finanse = 1 Then

                Dim bb As New cDok(mBaza)
                ' The saved document is reloaded so stored Brutto, Zaplacono, Nazwa and
                ' NrDokDostawcy feed the description and settled amounts.
                bb.CzyJest(idD)

                Dim tz As New cTypDok(mBaza)

                Dim skrot As String
                tz.CzyJest(bb.Typ)
                rozlicz = tz.Rodzaj
                ' Rodzaj 0 with a positive payment gives KP (when the method is "gotówka",
                ' case-insensitive) or BP. A nonzero Rodzaj swaps these for KW and BW.
                If tz.Rodzaj = 0 Then
                    If CDec(txtZaplacono.Text) < 0 Then
                        If (cbPlatnosc.Text.ToLower = "gotówka") Then
                            skrot = "KW"
                        Else
                            skrot = "BW"
                        End If
                    Else

                        If (cbPlatnosc.Text.ToLower = "gotówka") Then
                            skrot = "KP"
                        Else
                            skrot = "BP"
                        End If
                    End If
                Else
                    If CDec(txtZaplacono.Text) < 0 Then

                        If (cbPlatnosc.Text.ToLower = "gotówka") Then
                            skrot = "KP"
                        Else
                            skrot = "BP"
                        End If
                    Else
                        If (cbPlatnosc.Text.ToLower = "gotówka") Then
                            skrot = "KW"
                        Else
                            skrot = "BW"
                        End If
                    End If
                End If

                Dim fps As New cFinansePoz(mBaza)
                Dim futf As New cFinanse(mBaza)
                Dim kwota As Decimal
                If mCzyWalutowy = True Then
                    kwota = Format(CDbl(txtZaplacono.Text) * CDbl(txtKurs.Text), "0.00")
                Else
                    kwota = txtZaplacono.Text
                End If
                ' For rozlicz 1 the amount is made positive; the sign is reapplied below for KW
                ' and BW.
                If rozlicz = 1 Then kwota = Math.Abs(kwota)
                ' o now points at the payment type by short code, and its Id drives both the
                ' numbering and futf.Typ.
                o.Skrot = skrot
                o.CzyJest()

                ' The same reserve-and-check loop as for the main document, with the same n
                ' object.
                Do
                    n.NumerDokumentu(o.Id, txtDataWy.Text)
                    n.ZapiszNumer()
                    futf.Nazwa = n.Nazwa
                Loop While futf.CzyJest <> 0

                futf.Nr = n.Nr
                futf.Nazwa = n.Nazwa
                futf.IdK = idK
                k.Id = idK
                k.CzyJest()
                futf.KodK = txtKod.Text
                futf.KodPoczt = k.KodPoczt
                futf.Miasto = k.Miejscowosc
                futf.Nip = txtNip.Text
                futf.Pesel = k.Pesel
                futf.Regon = k.Regon
                futf.Ulica = k.Ulica
                futf.Nip2 = k.Nip2
                futf.Krs = k.Krs
                futf.NazwaK = txtNazwa.Text
                If f.Wystawienie = "" Then
                    futf.Miejsce = f.Miejscowosc
                Else
                    futf.Miejsce = f.Wystawienie
                End If

                futf.Kwota = kwota
                futf.Rozliczono = kwota
                futf.Dorozliczenia = 0
                futf.Rozlicz = -1
                If bb.NrDokDostawcy <> "" Then
                    futf.Opis = bb.NrDokDostawcy & " (" & bb.Nazwa & ")"
                Else
                    futf.Opis = bb.Nazwa
                End If
                ' KW and BW get SubTyp 1. With rozlicz 1 their amounts turn negative, e.g. kwota
                ' 200 gives Kwota and Rozliczono -200.
                If skrot = "KW" Or skrot = "BW" Then
                    futf.SubTyp = 1
                    If rozlicz = 1 Then
                        futf.Kwota = 0 - kwota
                        futf.Rozliczono = 0 - kwota
                        futf.Dorozliczenia = 0
                    End If
                End If
                futf.Data = txtDataWy.Text
                futf.Typ = o.Id
                futf.Wystawil = cbWystawiajacy.Text
                ' Inserted, then looked up, so futf.Id can be linked from the position record.
                futf.Nowy()
                futf.CzyJest()
                Dim fut As Integer
                fut = futf.Id


                fps.Poz_F_id = fut
                ' Rozlicz 1 links the saved document through Koszt_id, and any other value through
                ' Dok_id.
                If rozlicz = 1 Then
                    fps.Koszt_id = bb.Id
                    fps.Dok_id = 0
                Else
                    fps.Dok_id = bb.Id
                    fps.Koszt_id = 0
                End If

                If bb.NrDokDostawcy <> "" Then
                    fps.Nazwa = bb.NrDokDostawcy & " (" & bb.Nazwa & ")"
                Else
                    fps.Nazwa = bb.Nazwa
                End If

                fps.Termin = txtTermin.Text


                ' Kwota is the outstanding balance, with Zaplacono rounded to two places first.
                ' For example, Brutto 500 and Zaplacono 200 give 300 in the else branch, and -300
                ' for KW/BW with rozlicz 1. Brutto -500 gives -300 in the else branch.
                If rozlicz = 1 Then
                    If skrot = "KW" Or skrot = "BW" Then
                        fps.Kwota = -(bb.Brutto - CDec(bb.Zaplacono.ToString("0.00")))
                        fps.Rozliczono = -kwota
                    Else
                        fps.Kwota = Math.Abs(bb.Brutto) + CDec(bb.Zaplacono.ToString("0.00"))
                        fps.Rozliczono = kwota
                    End If

                Else
                    If bb.Brutto >= 0 Then
                        fps.Kwota = bb.Brutto - CDec(bb.Zaplacono.ToString("0.00"))
                    Else
                        fps.Kwota = bb.Brutto + CDec(bb.Zaplacono.ToString("0.00"))

                    End If
                    fps.Rozliczono = kwota
                End If

                fps.Nowy()

            End If
        Catch

        End Try

    End Sub


End Class
