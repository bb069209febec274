''' <summary>
''' Builds a document's per-rate VAT summary rows in the vat table. ZapiszVat groups the document's
''' dane lines by rate name and sums net, tax and gross for each rate. It converts foreign-currency
''' lines by the document's kurs and subtracts the lines of a corrected document, then replaces the
''' document's vat rows with one row per rate. PoprawVat splits an advance amount, Zaliczka, over an
''' order's rates in proportion to the gross still left after the order's other linked documents,
''' writes the totals to the advance's dok row and replaces its vat rows. Both methods delete before
''' inserting, so calling either again rebuilds the rows instead of adding to them.
''' </summary>
Public Class cZapiszVat

    ''' <summary>
    ''' Rebuilds the vat rows of document id from its dane lines, one array slot per rate. nettoT
    ''' holds the net, bruttoT the tax amount and vzatT the gross, all in base currency; netto1 and
    ''' brutto1 hold the currency net and gross. Typ gives the document type whose Skrot decides the
    ''' FM handling.
    ''' </summary>
    Public Sub ZapiszVat(ByVal mBaza As cBaza, ByVal id As Long, ByVal Typ As Long)

        Dim Zmienna As Integer
        Dim licznik As Integer
        Dim zmienna2 As Integer
        Dim mRekord As cRekord
        Dim mRekord2 As cRekord
        Dim mRekord3 As cRekord
        Dim f As String
        Dim mVat(10) As String
        Dim nettoT(10), bruttoT(10), vzatT(10), netto1(10), brutto1(10) As Decimal
        Dim vatw(10) As Decimal

        licznik = 0

        mRekord = New cRekord(mBaza)
        mRekord2 = New cRekord(mBaza)
        mRekord3 = New cRekord(mBaza)

        Dim TypDok As New cTypDok(mBaza)
        ' CzyJest is called with Typ before TypDok.Skrot is read by the FM checks below.
        TypDok.CzyJest(Typ)

        ' Distinct rate name and rate pairs, highest rate first, fill slots from 1 up, and slot 0
        ' stays empty in this method. vatw is used as a fraction in the 1 + vatw divisors below,
        ' so 0.23 gives 1.23.
        f = "select vat,vatw from dane where nrdok =" & id & " group by vat,vatw order by vatw desc  "
        mRekord3.otworzRs(f)
        Zmienna = 1
        Do Until mRekord3.czyKoniec
            licznik = licznik + 1
            mVat(Zmienna) = mRekord3.Wartosc("vat")
            vatw(Zmienna) = mRekord3.WartoscS("vatw")
            mRekord3.Nastepny()
            Zmienna = Zmienna + 1
        Loop

        mRekord.otworzRs("SELECT * FROM  Dok where id = " & id)
        ' When no Dok row exists for id, nothing is computed or written, so the old vat rows are
        ' left as they are.
        If mRekord.czyKoniec = False Then
            zmienna2 = zmienna2 + 1

            ' Only slots 1 to 8 are summed and later written, and each slot sums the lines whose
            ' vat name matches.
            For Zmienna = 1 To 8

                If mVat(Zmienna) <> "" Then
                    f = "select netto , brutto, netto_waluta,brutto_waluta,brutto_zakup,vatw from dane where nrdok=" & mRekord.WartoscI("id") & " and vat='" & Replace(mVat(Zmienna), "'", "''") & "'"
                    mRekord3.otworzRs(f)
                    Dim tvatw As Decimal = 0

                    Do Until mRekord3.czyKoniec

                        ' A kurs other than 0 or 1 marks a foreign-currency document. Currency
                        ' amounts go unchanged into netto1 and brutto1, and base amounts are each
                        ' line's currency amount times kurs, rounded per line to two places.
                        If mRekord.WartoscS("kurs") <> 1 And mRekord.WartoscS("kurs") <> 0 Then
                            ' nettoczybrutto 0 means lines are priced by net, so tax and gross
                            ' come from netto_waluta; otherwise net is brutto_waluta over 1 +
                            ' rate. Example with kurs 4 at 0.23: netto_waluta 10.00 gives net
                            ' 40.00, tax 9.20 and gross 49.20.
                            If mRekord.WartoscI("nettoczybrutto") = 0 Then

                                netto1(Zmienna) = netto1(Zmienna) + mRekord3.WartoscS("netto_waluta")
                                brutto1(Zmienna) = brutto1(Zmienna) + mRekord3.WartoscS("netto_waluta") * (1 + vatw(Zmienna))
                                nettoT(Zmienna) = CDbl(nettoT(Zmienna)) + Format(mRekord3.WartoscS("netto_waluta") * mRekord.WartoscS("kurs"), "0.00")
                                bruttoT(Zmienna) = CDbl(bruttoT(Zmienna)) + Format((mRekord3.WartoscS("netto_waluta") * mRekord.WartoscS("kurs")) * vatw(Zmienna), "0.00")
                                vzatT(Zmienna) = CDbl(vzatT(Zmienna)) + Format((mRekord3.WartoscS("netto_waluta") * (1 + vatw(Zmienna))) * mRekord.WartoscS("kurs"), "0.00")
                            Else
                                netto1(Zmienna) = CDbl(netto1(Zmienna)) + Format(mRekord3.WartoscS("brutto_waluta") / (1 + vatw(Zmienna)), "0.00")
                                brutto1(Zmienna) = brutto1(Zmienna) + mRekord3.WartoscS("brutto_waluta")
                                nettoT(Zmienna) = CDbl(nettoT(Zmienna)) + Format((mRekord3.WartoscS("brutto_waluta") / (1 + vatw(Zmienna))) * mRekord.WartoscS("kurs"), "0.00")
                                ' The tax is gross minus gross over 1 + rate, converted by kurs:
                                ' brutto_waluta 12.30 at 0.23 and kurs 4 gives (12.30 - 10.00) * 4
                                ' = 9.20.
                                bruttoT(Zmienna) = CDbl(bruttoT(Zmienna)) + Format((-(-mRekord3.WartoscS("brutto_waluta") + (mRekord3.WartoscS("brutto_waluta") / (1 + vatw(Zmienna))))) * mRekord.WartoscS("kurs"), "0.00")
                                vzatT(Zmienna) = CDbl(vzatT(Zmienna)) + Format(mRekord3.WartoscS("brutto_waluta") * mRekord.WartoscS("kurs"), "0.00")
                            End If
                        Else
                            ' In base currency each line's net, tax and gross are rounded to two
                            ' places before being added. Example at 0.23 on an FM document with
                            ' netto 100.00 and brutto_zakup 61.50: the purchase net is 50.00, so
                            ' net is 50.00, tax is 23.00 - 11.50 = 11.50 and gross is 123.00 -
                            ' 61.50 = 61.50.
                            If mRekord.WartoscI("nettoczybrutto") = 0 Then
                                ' On FM documents the purchase net, worked out from brutto_zakup,
                                ' is taken off the net and its VAT off the VAT.
                                nettoT(Zmienna) = CDbl(nettoT(Zmienna)) + Format(mRekord3.WartoscS("netto") - IIf(TypDok.Skrot = "FM", CDec(Format(mRekord3.WartoscS("brutto_zakup") / (1 + vatw(Zmienna)), "0.00")), 0), "0.00")
                                bruttoT(Zmienna) = CDbl(bruttoT(Zmienna)) + Format((mRekord3.WartoscS("netto") * vatw(Zmienna) - IIf(TypDok.Skrot = "FM", CDec(Format((CDec(Format(mRekord3.WartoscS("brutto_zakup") / (1 + vatw(Zmienna)), "0.00")) * vatw(Zmienna)), "0.00")), 0)), "0.00")
                                'sumujemy cala sprzedaz
                                vzatT(Zmienna) = CDbl(vzatT(Zmienna)) + Format((mRekord3.WartoscS("netto")) * (1 + vatw(Zmienna)) - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0), "0.00")

                            Else
                                ' For gross-priced lines, FM documents first take brutto_zakup off
                                ' the gross. The rest is split into net (rest over 1 + rate) and
                                ' tax (rest minus that unrounded net), each rounded.
                                nettoT(Zmienna) = nettoT(Zmienna) + CDec(Format(((mRekord3.WartoscS("brutto") - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0)) / (1 + vatw(Zmienna))), "0.00"))
                                bruttoT(Zmienna) = bruttoT(Zmienna) + CDec(Format(-(-(mRekord3.WartoscS("brutto") - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0)) + (mRekord3.WartoscS("brutto") - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0)) / (1 + vatw(Zmienna))), "0.00"))
                                'sumujemy cala sprzedaz
                                vzatT(Zmienna) = CDbl(vzatT(Zmienna)) + Format((mRekord3.WartoscS("brutto") - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0)), "0.00")

                            End If
                        End If
                        ' The last line's rate is kept for the total-based recalculation below,
                        ' and it stays 0 when no line matched.
                        tvatw = mRekord3.WartoscS("vatw")
                        mRekord3.Nastepny()

                    Loop
                    ' When SumowanieVAT is False, the per-line sums are replaced by values worked
                    ' out once from the rate total. Gross-priced documents keep the gross and
                    ' split it, and net-priced ones keep the net and derive tax and gross.
                    ' Example: three lines of net 0.02 at 0.23 each round their tax to 0.00, but
                    ' from the total, 0.06 * 0.23 = 0.0138 gives 0.01.
                    If mDanePodstawowe.SumowanieVAT = False Then
                        If mRekord.WartoscI("nettoczybrutto") = 1 Then
                            nettoT(Zmienna) = Format(vzatT(Zmienna) / (1 + tvatw), "0.00")
                            bruttoT(Zmienna) = vzatT(Zmienna) - CDec(Format(vzatT(Zmienna) / (1 + tvatw), "0.00"))
                        Else
                            bruttoT(Zmienna) = Format(nettoT(Zmienna) * tvatw, "0.00")
                            vzatT(Zmienna) = bruttoT(Zmienna) + nettoT(Zmienna)
                        End If
                    End If
                End If
            Next

            ' A positive skorygowany is the id of the document this one corrects. That document's
            ' lines for the same rate names are subtracted, so the stored rows hold the
            ' difference, and only rate names found on this document are corrected.
            If mRekord.WartoscI("skorygowany") > 0 Then

                For Zmienna = 1 To 8
                    If mVat(Zmienna) <> "" Then
                        f = "select (netto),(brutto),netto_waluta,brutto_waluta,brutto_zakup,vatw  from dane where nrdok=" & mRekord.WartoscI("skorygowany") & " and vat='" & Replace(mVat(Zmienna), "'", "''") & "'"
                        mRekord3.otworzRs(f)
                        Dim tvatw As Decimal = 0
                        Dim mRekordKurs As New cRekord(mBaza)
                        ' The corrected document's own kurs converts its currency lines, while
                        ' nettoczybrutto and the FM check still come from this document.
                        mRekordKurs.otworzRs("SELECT kurs FROM  Dok where id = " & mRekord.WartoscI("skorygowany"))
                        Do Until mRekord3.czyKoniec
                            If mRekordKurs.WartoscS("kurs") <> 1 And mRekordKurs.WartoscS("kurs") <> 0 Then
                                If mRekord.WartoscI("nettoczybrutto") = 0 Then
                                    netto1(Zmienna) = netto1(Zmienna) - mRekord3.WartoscS("netto_waluta")
                                    brutto1(Zmienna) = brutto1(Zmienna) - mRekord3.WartoscS("netto_waluta") * (1 + vatw(Zmienna))

                                    nettoT(Zmienna) = CDbl(nettoT(Zmienna)) - Format(mRekord3.WartoscS("netto_waluta") * mRekordKurs.WartoscS("kurs"), "0.00")
                                    bruttoT(Zmienna) = CDbl(bruttoT(Zmienna)) - Format((mRekord3.WartoscS("netto_waluta") * mRekordKurs.WartoscS("kurs")) * vatw(Zmienna), "0.00")
                                    vzatT(Zmienna) = CDbl(vzatT(Zmienna)) - Format((mRekord3.WartoscS("netto_waluta") * (1 + vatw(Zmienna))) * mRekordKurs.WartoscS("kurs"), "0.00")
                                Else
                                    netto1(Zmienna) = CDbl(netto1(Zmienna)) - Format(mRekord3.WartoscS("brutto_waluta") / (1 + vatw(Zmienna)), "0.00")
                                    brutto1(Zmienna) = brutto1(Zmienna) - mRekord3.WartoscS("brutto_waluta")
                                    nettoT(Zmienna) = CDbl(nettoT(Zmienna)) - Format((mRekord3.WartoscS("brutto_waluta") / (1 + vatw(Zmienna))) * mRekordKurs.WartoscS("kurs"), "0.00")
                                    bruttoT(Zmienna) = CDbl(bruttoT(Zmienna)) - Format((-(-mRekord3.WartoscS("brutto_waluta") + (mRekord3.WartoscS("brutto_waluta") / (1 + vatw(Zmienna))))) * mRekordKurs.WartoscS("kurs"), "0.00")
                                    vzatT(Zmienna) = CDbl(vzatT(Zmienna)) - Format(mRekord3.WartoscS("brutto_waluta") * mRekordKurs.WartoscS("kurs"), "0.00")
                                End If
                            Else
                                If mRekord.WartoscI("nettoczybrutto") = 0 Then
                                    nettoT(Zmienna) = CDbl(nettoT(Zmienna)) - Format(mRekord3.WartoscS("netto") - IIf(TypDok.Skrot = "FM", CDec(Format(mRekord3.WartoscS("brutto_zakup") / (1 + vatw(Zmienna)), "0.00")), 0), "0.00")
                                    bruttoT(Zmienna) = CDbl(bruttoT(Zmienna)) - Format((mRekord3.WartoscS("netto") * vatw(Zmienna) - IIf(TypDok.Skrot = "FM", CDec(Format((CDec(Format(mRekord3.WartoscS("brutto_zakup") / (1 + vatw(Zmienna)), "0.00")) * vatw(Zmienna)), "0.00")), 0)), "0.00")
                                    'sumujemy cala sprzedaz
                                    vzatT(Zmienna) = CDbl(vzatT(Zmienna)) - Format((mRekord3.WartoscS("netto")) * (1 + vatw(Zmienna)) - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0), "0.00")

                                Else
                                    nettoT(Zmienna) = nettoT(Zmienna) - CDec(Format(((mRekord3.WartoscS("brutto") - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0)) / (1 + vatw(Zmienna))), "0.00"))
                                    bruttoT(Zmienna) = bruttoT(Zmienna) - CDec(Format(-(-(mRekord3.WartoscS("brutto") - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0)) + (mRekord3.WartoscS("brutto") - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0)) / (1 + vatw(Zmienna))), "0.00"))
                                    'sumujemy cala sprzedaz
                                    vzatT(Zmienna) = CDbl(vzatT(Zmienna)) - Format((mRekord3.WartoscS("brutto") - IIf(TypDok.Skrot = "FM", mRekord3.WartoscS("brutto_zakup"), 0)), "0.00")

                                End If
                            End If
                            tvatw = mRekord3.WartoscS("vatw")
                            mRekord3.Nastepny()

                        Loop
                        ' The total-based recalculation runs again on the difference, so with
                        ' SumowanieVAT off the stored tax is worked out from the net difference,
                        ' not from each document separately.
                        If mDanePodstawowe.SumowanieVAT = False Then
                            If mRekord.WartoscI("nettoczybrutto") = 1 Then
                                nettoT(Zmienna) = Format(vzatT(Zmienna) / (1 + tvatw), "0.00")
                                bruttoT(Zmienna) = vzatT(Zmienna) - CDec(Format(vzatT(Zmienna) / (1 + tvatw), "0.00"))
                            Else
                                bruttoT(Zmienna) = Format(nettoT(Zmienna) * tvatw, "0.00")
                                vzatT(Zmienna) = bruttoT(Zmienna) + nettoT(Zmienna)
                            End If
                        End If
                    End If
                Next
            End If

            ' Every vat row of the document is removed, including rows for rates no longer on its
            ' lines.
            mBaza.wykonajSQL("delete from vat where iddok=" & id)
            For Zmienna = 1 To 8
                If mVat(Zmienna) <> "" Then
                    ' The column list in f and the values in wykonaj are built side by side, so a
                    ' new column needs matching additions to both in the same order.
                    f = "insert into vat ("
                    Dim wykonaj As String = ") values("

                    f += "iddok"
                    wykonaj = wykonaj & "'" & id & "'"

                    f += ",vatw"
                    wykonaj = wykonaj & ",'" & vatw(Zmienna) & "'"

                    f += ",vatnazwa"
                    wykonaj = wykonaj & ",'" & Replace(mVat(Zmienna), "'", "''") & "'"

                    f += ",netto"
                    wykonaj = wykonaj & ",'" & nettoT(Zmienna) & "'"


                    f += ",brutto"
                    wykonaj = wykonaj & ",'" & vzatT(Zmienna) & "'"

                    f += ",netto_waluta"
                    wykonaj = wykonaj & ",'" & netto1(Zmienna) & "'"

                    f += ",brutto_waluta"
                    wykonaj = wykonaj & ",'" & brutto1(Zmienna) & "'"

                    ' The vat column receives bruttoT, the tax amount, while brutto above received
                    ' vzatT, the gross.
                    f += ",vat"
                    wykonaj = wykonaj & ",'" & bruttoT(Zmienna) & "'"

                    f = f & wykonaj & ")"

                    mBaza.wykonajSQL(f)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Splits the advance Zaliczka for document id over the rates of order iddok. The gross still
    ''' open per rate is the order's stored vat rows minus those of every other document whose idzam
    ''' is iddok, and Zaliczka is divided in those proportions. Here bruttoZ holds gross, vzat1 tax
    ''' and netto1 net, while nettoT and vzatT hold the currency net and gross.
    ''' </summary>
    Public Sub PoprawVat(ByVal mBaza As cBaza, ByVal id As Integer, ByVal iddok As Integer, ByVal Zaliczka As Decimal)
        Dim Zmienna As Integer
        Dim licznik As Integer
        Dim mRekord As cRekord
        Dim f As String
        Dim mVat(10) As String
        Dim vatw(10) As Decimal

        Dim suma, vatdok, nettodok, vatsuma As Decimal
        Dim nettoT(10), bruttoT(10), vzatT(10), bruttoZ(10), netto1(10), vzat1(10), netto(10) As Decimal

        licznik = 0
        nettodok = 0
        vatdok = 0
        vatsuma = 0
        suma = 0
        licznik = 0
        mRekord = New cRekord(mBaza)

        Zmienna = 0
        ' Unlike ZapiszVat, slots start at 0 here, and the rounding fix below relies on slot 0
        ' holding the highest rate.
        f = "select vat,vatw from dane where nrdok =" & iddok & " group by vat,vatw order by vatw desc  "
        mRekord.otworzRs(f)
        Do Until mRekord.czyKoniec
            licznik = licznik + 1
            mVat(Zmienna) = mRekord.Wartosc("vat")
            vatw(Zmienna) = mRekord.WartoscS("vatw")
            mRekord.Nastepny()
            Zmienna = Zmienna + 1
        Loop


        For Zmienna = 0 To 7

            If Not String.IsNullOrEmpty(mVat(Zmienna)) Then
                ' These sums come from the order's vat rows, as ZapiszVat writes them, not from
                ' its lines; with no rows every sum stays 0.
                f = "select * from vat where iddok=" & iddok.ToString & " and vatnazwa='" & Replace(mVat(Zmienna), "'", "''") & "' "
                mRekord.otworzRs(f)

                Do Until mRekord.czyKoniec
                    vzat1(Zmienna) = vzat1(Zmienna) + mRekord.WartoscS("vat")
                    bruttoZ(Zmienna) = bruttoZ(Zmienna) + mRekord.WartoscS("brutto")
                    bruttoT(Zmienna) = bruttoT(Zmienna) + mRekord.WartoscS("brutto")
                    netto1(Zmienna) = netto1(Zmienna) + mRekord.WartoscS("netto")
                    nettoT(Zmienna) = nettoT(Zmienna) + mRekord.WartoscS("netto_waluta")
                    vzatT(Zmienna) = vzatT(Zmienna) + mRekord.WartoscS("brutto_waluta")
                    mRekord.Nastepny()
                Loop

                ' Rows of other documents attached to the order are subtracted to leave what is
                ' still open. id itself is excluded, so re-running for the same advance does not
                ' count its own earlier rows.
                f = "select * from vat where iddok in (select id from dok where idzam=" & iddok.ToString & " )  and iddok<>" & id.ToString & " and vatnazwa='" & Replace(mVat(Zmienna), "'", "''") & "'  "
                mRekord.otworzRs(f)
                Do Until mRekord.czyKoniec
                    vzat1(Zmienna) = vzat1(Zmienna) - mRekord.WartoscS("vat")
                    bruttoZ(Zmienna) = bruttoZ(Zmienna) - mRekord.WartoscS("brutto")
                    bruttoT(Zmienna) = bruttoT(Zmienna) - mRekord.WartoscS("brutto")
                    netto1(Zmienna) = netto1(Zmienna) - mRekord.WartoscS("netto")
                    nettoT(Zmienna) = nettoT(Zmienna) - mRekord.WartoscS("netto_waluta")
                    vzatT(Zmienna) = vzatT(Zmienna) - mRekord.WartoscS("brutto_waluta")
                    mRekord.Nastepny()
                Loop
                ' nettodok collects the remaining gross of all rates here.
                nettodok = nettodok + bruttoZ(Zmienna)

            End If

        Next


        ' vatdok keeps the remaining gross total because nettodok is reset below and reused for
        ' the sum of the split.
        vatdok = nettodok

        For Zmienna = 0 To vatw.Length - 1
            If Not String.IsNullOrEmpty(mVat(Zmienna)) Then
                ' Each rate's share of the remaining gross goes into netto; with a zero total it
                ' stays 0, which also zeroes the currency amounts in the else branch below.
                If nettodok <> 0 Then
                    netto(Zmienna) = bruttoZ(Zmienna) / nettodok
                End If
            End If
        Next

        nettodok = 0

        For Zmienna = 0 To vatw.Length - 1
            If Not String.IsNullOrEmpty(mVat(Zmienna)) Then
                ' Example: remaining gross of 800.00 at 0.23 and 200.00 at 0.08 with Zaliczka
                ' 500.00 gives shares 0.8 and 0.2, so gross is 400.00 and 100.00, net is 325.20
                ' and 92.59, and tax is 74.80 and 7.41. Tax is gross minus rounded net, so each
                ' slot's net and tax add back to its gross.
                bruttoZ(Zmienna) = Math.Round(Zaliczka * netto(Zmienna), 2)
                vzat1(Zmienna) = bruttoZ(Zmienna) - Math.Round(bruttoZ(Zmienna) / (1 + vatw(Zmienna)), 2)
                netto1(Zmienna) = Math.Round(bruttoZ(Zmienna) / (1 + vatw(Zmienna)), 2)

                ' The currency amounts are the remaining order amounts scaled by the advance's part
                ' of the remaining gross.
                If vatdok <> 0 Then
                    nettoT(Zmienna) = nettoT(Zmienna) * Zaliczka / vatdok
                    vzatT(Zmienna) = vzatT(Zmienna) * Zaliczka / vatdok
                Else
                    nettoT(Zmienna) = nettoT(Zmienna) * netto(Zmienna)
                    vzatT(Zmienna) = vzatT(Zmienna) * netto(Zmienna)
                End If

                nettodok = nettodok + bruttoZ(Zmienna)

            End If

        Next

        ' Rounding each rate can leave the split a few cents off Zaliczka. The difference goes to
        ' slot 0, which holds the highest rate because of the vatw desc order. Example: three
        ' equal shares of 100.00 round to 33.33 each, so slot 0 becomes 33.34. A sum above
        ' Zaliczka is reduced in slot 0 the same way.
        If Zaliczka <> nettodok Then
            bruttoZ(0) = bruttoZ(0) + Zaliczka - nettodok
            vzat1(0) = bruttoZ(0) - Math.Round(bruttoZ(0) / (1 + vatw(0)), 2)
            netto1(0) = Math.Round(bruttoZ(0) / (1 + vatw(0)), 2)
        End If

        For Zmienna = 0 To vatw.Length - 1
            If Not String.IsNullOrEmpty(mVat(Zmienna)) Then
                ' The dok totals are summed after the slot 0 correction, so they match the rows
                ' inserted below.
                suma = suma + netto1(Zmienna)
                vatsuma = vatsuma + vzat1(Zmienna)

            End If
        Next

        ' Values are written as quoted text produced by ToString.
        mBaza.wykonajSQL("Update  dok set netto='" & suma.ToString & "'  where id=" & id)
        mBaza.wykonajSQL("Update  dok set vat='" & vatsuma.ToString & "' where id=" & id)

        ' The advance's vat rows are replaced wholesale with the same column order as in
        ' ZapiszVat, with brutto getting bruttoZ and vat getting vzat1.
        mBaza.wykonajSQL("delete from vat where iddok=" & id)

        For Zmienna = 0 To vatw.Length - 1
            If Not String.IsNullOrEmpty(mVat(Zmienna)) Then

                Dim wykonaj As String = Nothing
                f = "insert into vat ("

                wykonaj = ") values("

                f += "iddok"
                wykonaj = wykonaj & "'" & id & "'"

                f += ",vatw"
                wykonaj = wykonaj & ",'" & vatw(Zmienna).ToString & "'"

                f += ",vatnazwa"
                wykonaj = wykonaj & ",'" & Replace(mVat(Zmienna), "'", "''") & "'"

                f += ",netto"
                wykonaj = wykonaj & ",'" & netto1(Zmienna).ToString & "'"


                f += ",brutto"
                wykonaj = wykonaj & ",'" & bruttoZ(Zmienna).ToString & "'"

                f += ",netto_waluta"
                wykonaj = wykonaj & ",'" & nettoT(Zmienna).ToString & "'"

                f += ",brutto_waluta"
                wykonaj = wykonaj & ",'" & vzatT(Zmienna).ToString & "'"

                f += ",vat"
                wykonaj = wykonaj & ",'" & vzat1(Zmienna).ToString & "'"

                f = f & wykonaj & ")"

                mBaza.wykonajSQL(f)
            End If
        Next

    End Sub

End Class
