' Draws one item row of a correction document's table on the print page and adds that item to the
' per-VAT-rate totals. The row height is estimated first, from how wide the name, gross value and
' Pkwiu texts measure against their columns. Ramka then draws every cell from left to right, with
' sX holding the running horizontal offset and sY the width of the current cell. Which columns
' appear and which price is shown depend on the document type, _Rabat, PrzedRabatem, _Pkwiu,
' cBrutto and whether Kurs differs from 1. The row's amounts go negated into the parallel arrays
' suma, sumab and sumavat, keyed by the VAT name in nazwavat, and currentLine is advanced past any
' extra wrapped lines.
Partial Public Class cDrukuj
    Private Sub Pozycjek(ByVal j As Long)
        Dim dlugoscNazwy As Object, cWysokoscKomorki As Boolean, wRow As Boolean
        Dim sX As Decimal, sY As Decimal
        sX = 0
        sY = 0
        Dim wysokoscKom As Decimal
        wysokoscKom = bodyFontHeight
        Dim szerLacznaKolumn As Decimal
        ' The name column gets whatever page width the other columns leave. RAC, KRA, FM and KFM
        ' rows have two value columns, price and value. Other types have four value columns
        ' (price, net, VAT amount, gross) plus a VAT-name column.
        If TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            szerLacznaKolumn = pageWidth - szLp - szJm - szWartosc * 2 - szIlosc
        Else
            szerLacznaKolumn = pageWidth - szLp - szVat - szJm - szWartosc * 4 - szIlosc
        End If
        If _Rabat Then
            szerLacznaKolumn = szerLacznaKolumn - szRabat
        End If
        ' With both switches on, a price-before-discount column is also drawn, so one more value
        ' width is taken from the name column.
        If _Rabat And PrzedRabatem Then
            szerLacznaKolumn = szerLacznaKolumn - szWartosc
        End If
        If _Pkwiu Then
            szerLacznaKolumn = szerLacznaKolumn - szPkwiu
        End If
        cWysokoscKomorki = False
        Dim wysoszerNazwaTowar As Decimal 'wysokosc Nazwy towaru
        wysoszerNazwaTowar = 0
        Try
            ' The wrapped height of the name comes from its column width. Its unwrapped width is
            ' kept only when it overflows the column, so dlugoscNazwy > 0 later means that the
            ' name itself needs more than one line.
            wysoszerNazwaTowar = ee.Graphics.MeasureString(Pozk.Nazwa, _tabelkaFont, CInt(szerLacznaKolumn)).Height '21/07/2017
            If ee.Graphics.MeasureString(Pozk.Nazwa, _tabelkaFont).Width > CSng(szerLacznaKolumn) Then '21/07/2017
                dlugoscNazwy = ee.Graphics.MeasureString(Pozk.Nazwa, _tabelkaFont).Width '21/07/2017
                cWysokoscKomorki = True '21/07/2017
            Else '21/07/2017
                dlugoscNazwy = 0 '21/07/2017
            End If '21/07/2017
        Catch
        End Try
        Try

            ' The gross value, converted by Kurs, and the Pkwiu text can also wrap. Their taller
            ' heights raise the measured height, and their overflow sets the flag, but they leave
            ' dlugoscNazwy alone.
            If CSng(wysoszerNazwaTowar) < ee.Graphics.MeasureString(Format(Pozk.Brutto / Kurs, "##,##0.00"), _tabelkaFont, szWartosc).Height Then
                wysoszerNazwaTowar = ee.Graphics.MeasureString(Format(Pozk.Brutto / Kurs, "##,##0.00"), _tabelkaFont, szWartosc).Height
            End If
            If ee.Graphics.MeasureString(Format(Pozk.Brutto / Kurs, "##,##0.00"), _tabelkaFont).Width > szWartosc Then
                cWysokoscKomorki = True
            End If
            If CSng(wysoszerNazwaTowar) < ee.Graphics.MeasureString(Pozk.Pkwiu, _tabelkaFont, szPkwiu).Height Then
                wysoszerNazwaTowar = ee.Graphics.MeasureString(Pozk.Pkwiu, _tabelkaFont, szPkwiu).Height
            End If
            If ee.Graphics.MeasureString(Pozk.Pkwiu, _tabelkaFont).Width > szPkwiu Then
                cWysokoscKomorki = True
            End If
        Catch
        End Try
        If cWysokoscKomorki = True Then '21/07/2017
            If dlugoscNazwy > 0 Then '21/07/2017
                ' Lines are the overflow ratio plus 0.51, rounded by CLng. A 250-wide name in a
                ' 100-wide column gives 2.5 + 0.51 = 3.01, so 3 lines. A 150-wide name gives 2.01,
                ' so 2 lines.
                wysokoscKom = bodyFontHeight * CLng((dlugoscNazwy / szerLacznaKolumn) + 0.51)
            Else
                ' When only the value or Pkwiu text overflows, the row is two lines high.
                wysokoscKom = bodyFontHeight * 2
            End If
        End If
        ' The row height is the larger of the estimate above and the measured height rounded up
        ' to whole body lines, e.g. 30 with a font height of 12 gives 3 lines, so 36.
        If Math.Ceiling(wysoszerNazwaTowar / bodyFontHeight) * bodyFontHeight > wysokoscKom Then
            wysokoscKom = Math.Ceiling(wysoszerNazwaTowar / bodyFontHeight) * bodyFontHeight
        End If
        ' The row's top edge is computed from currentLine, which rows before this one have
        ' advanced.
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        sY = szLp
        ' Text columns pass -1 as the sixth argument to Ramka and numeric columns pass 1. Each
        ' cell uses the same currentY and wysokoscKom, so the frames line up.
        Ramka(CStr(j), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, -1, False)
        sX = sX + sY
        ' CLng rounds the name column width to a whole number, so later cells start at a whole
        ' offset.
        sY = CLng(szerLacznaKolumn)
        Ramka(Pozk.Nazwa, _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, -1, False)
        sX = sX + sY
        If _Pkwiu Then
            sY = szPkwiu
            Ramka(Pozk.Pkwiu, _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, -1, False)
            sX = sX + sY
        End If
        sY = szJm
        Ramka(Pozk.Jm, _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, -1, False)
        sX = sX + sY
        sY = szIlosc
        Ramka(CStr(Pozk.Ilosc), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
        sX = sX + sY
        If _Rabat And PrzedRabatem Then
            sY = szWartosc
            Dim cena As Decimal
            ' The undiscounted price is Cenab for FM and KFM. Otherwise it is the net price, or
            ' the gross price when cBrutto is set, taken in the currency variant whenever Kurs is
            ' not 1.
            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                cena = Pozk.Cenab
            Else
                If cBrutto = False Then
                    If Kurs <> 1 Then
                        cena = Pozk.Cena_waluta
                    Else
                        cena = Pozk.Cena
                    End If
                Else
                    If Kurs <> 1 Then
                        cena = Pozk.Cenab_waluta
                    Else
                        cena = Pozk.Cenab
                    End If
                End If
            End If
            If PrzecinkiNaWydruku = False Then
                Ramka(Format(cena, "##,##0.00"), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
            Else
                ' With PrzecinkiNaWydruku set, Maska sets the decimal part of the price format in
                ' place of a fixed two places.
                Ramka(Format(cena, "##,##" & Maska), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
            End If
            sX = sX + sY
        End If
        sY = szWartosc
        Dim cena2 As Decimal
        If _Rabat Then
            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                ' The discounted price is price minus price times Rabat/100, so a price of 200
                ' with Rabat 15 prints 170.
                cena2 = Pozk.Cenab - Pozk.Cenab * Pozk.Rabat / 100
            Else
                If cBrutto = False Then
                    If Kurs <> 1 Then
                        cena2 = Pozk.Cena_waluta - Pozk.Cena_waluta * Pozk.Rabat / 100
                    Else
                        cena2 = Pozk.Cena - Pozk.Cena * Pozk.Rabat / 100
                    End If
                Else
                    If Kurs <> 1 Then
                        cena2 = Pozk.Cenab_waluta - Pozk.Cenab_waluta * Pozk.Rabat / 100
                    Else
                        cena2 = Pozk.Cenab - Pozk.Cenab * Pozk.Rabat / 100
                    End If
                End If
            End If
        Else
            ' Without a discount, the same price choice as above is printed unchanged.
            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                cena2 = Pozk.Cenab
            Else
                If cBrutto = False Then
                    If Kurs <> 1 Then
                        cena2 = Pozk.Cena_waluta
                    Else
                        cena2 = Pozk.Cena
                    End If
                Else
                    If Kurs <> 1 Then
                        cena2 = Pozk.Cenab_waluta
                    Else
                        cena2 = Pozk.Cenab
                    End If
                End If
            End If
        End If
        If PrzecinkiNaWydruku = False Then
            Ramka(Format(cena2, "##,##0.00"), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
        Else
            Ramka(Format(cena2, "##,##" & Maska), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
        End If
        sX = sX + sY
        If _Rabat Then
            sY = szRabat
            ' Rabat is stored in percent, so it is divided by 100 for the percent format, and 15
            ' prints as 15.00%.
            Ramka(Format(Pozk.Rabat / 100, "0.00%"), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
            sX = sX + sY
        End If
        sY = szWartosc
        Dim ss As Decimal
        ss = Pozk.Netto / Kurs * 100
        ' FM and KFM rows show Brutto in their only value column, with no currency variant. Other
        ' types show the net value, in currency when Kurs is not 1.
        If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            Ramka(Format(Pozk.Brutto, "##,##0.00"), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
        Else
            If Kurs <> 1 Then
                Ramka(Format(Pozk.Netto_waluta, "##,##0.00"), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
            Else
                Ramka(Format(Pozk.Netto, "##,##0.00"), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
            End If
        End If
        sX = sX + sY
        ' The VAT name, VAT amount and gross columns are drawn only for types outside RAC, KRA, FM
        ' and KFM, which matches the width sum at the top.
        If TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
        Else
            sY = szVat
            Ramka(Pozk.NazwaVat, _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, -1, False)
            sX = sX + sY
            sY = szWartosc
            Dim sV As Decimal
            If cBrutto = False Then
                If Kurs <> 1 Then
                    ' The currency net is multiplied by Kurs, so the VAT amount is in the base
                    ' currency even though the value columns show currency.
                    sV = Format(Pozk.Vatw * Pozk.Netto_waluta * Kurs, "0.00")
                Else
                    sV = Format(Pozk.Vatw * Pozk.Netto, "0.00")
                End If
            Else
                If Kurs <> 1 Then
                    sV = Format(Pozk.Brutto_waluta * Pozk.Vatw / (1 + Pozk.Vatw) * Kurs, "0.00")
                Else
                    ' On gross prices the VAT is taken out of the gross amount. A gross of 123 at
                    ' Vatw 0.23 gives 123 × 0.23 / 1.23 = 23.00.
                    sV = Format(Pozk.Brutto * Pozk.Vatw / (1 + Pozk.Vatw), "0.00")
                End If
            End If
            Ramka(Format(sV, "##,##0.00"), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
            sX = sX + sY
            sY = szWartosc
            ss = CLng(Pozk.Brutto / Kurs * 100)
            If Kurs <> 1 Then
                Ramka(Format(Pozk.Brutto_waluta, "##,##0.00"), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
            Else
                Ramka(Format(Pozk.Brutto, "##,##0.00"), _tabelkaFont, bodyR.Left + sX, currentY, sY, wysokoscKom, 1, False)
            End If
            sX = sX + sY
        End If
        Dim ll As Long
        ' The loop looks for this item's VAT name among the rates already collected. Index ll - 1
        ' addresses the same rate in all five parallel arrays, so nazwavat must be at least as
        ' long as suma.
        For ll = 1 To suma.Length
            If Pozk.NazwaVat = nazwavat(ll - 1) Then
                ss = CLng(Pozk.Netto / Kurs * 100)

                If Kurs <> 1 Then
                    ' Each amount is rounded to two places before it is subtracted, so the totals
                    ' add up the printed row values and not unrounded ones.
                    suma(ll - 1) = suma(ll - 1) - CDec(Format(Pozk.Netto_waluta, "0.00"))
                    sumab(ll - 1) = sumab(ll - 1) - CDec(Format(Pozk.Brutto_waluta, "0.00"))
                Else
                    suma(ll - 1) = suma(ll - 1) - CDec(Format(Pozk.Netto, "0.00"))
                    sumab(ll - 1) = sumab(ll - 1) - CDec(Format(Pozk.Brutto, "0.00"))
                End If
                ss = CLng(Pozk.Vatw * Pozk.Netto / Kurs * 100)
                If cBrutto = False Then
                    If Kurs <> 1 Then
                        ' VAT is added as a negated amount, which keeps it on the same sign as the
                        ' subtracted net and gross.
                        sumavat(ll - 1) = sumavat(ll - 1) + CDec(Format(-Pozk.Vatw * Pozk.Netto_waluta * Kurs, "0.00"))
                    Else
                        sumavat(ll - 1) = sumavat(ll - 1) + CDec(Format(-Pozk.Vatw * Pozk.Netto, "0.00"))
                    End If
                Else
                    If Kurs <> 1 Then
                        sumavat(ll - 1) = sumavat(ll - 1) + CDec(Format(-(Pozk.Brutto_waluta * Pozk.Vatw / (1 + Pozk.Vatw) * Kurs), "0.00"))
                    Else
                        sumavat(ll - 1) = sumavat(ll - 1) + CDec(Format(-(Pozk.Brutto * Pozk.Vatw / (1 + Pozk.Vatw)), "0.00"))
                    End If
                End If
                wRow = True
                Exit For
            End If
        Next
        ' If no rate matched, the loop ran to its end and left ll at suma.Length + 1. The arrays
        ' therefore grow by one, and the new rate goes at index suma.Length. With two rates
        ' stored, ll ends at 3 and the new entry lands at index 2. An empty suma gives index 0.
        If wRow = False Then
            ReDim Preserve suma(ll - 1)
            ReDim Preserve sumab(ll - 1)
            ReDim Preserve sumavat(ll - 1)
            ReDim Preserve nazwavat(ll - 1)
            ReDim Preserve stawkavat(ll - 1)
            stawkavat(ll - 1) = Pozk.Vatw '13/07/2017
            nazwavat(ll - 1) = Pozk.NazwaVat '13/07/2017
            ss = CLng(-Pozk.Netto / Kurs * 100)
            If Kurs <> 1 Then
                ' A new slot starts at the negated rounded amounts themselves, not at a running
                ' total.
                suma(ll - 1) = Format(-Pozk.Netto_waluta, "0.00")
                sumab(ll - 1) = Format(-Pozk.Brutto_waluta, "0.00")
            Else
                suma(ll - 1) = Format(-Pozk.Netto, "0.00")
                sumab(ll - 1) = Format(-Pozk.Brutto, "0.00")
            End If
            ss = CLng(Pozk.Vatw * Pozk.Netto / Kurs * 100)
            If cBrutto = False Then
                If Kurs <> 1 Then
                    sumavat(ll - 1) = Format(-Pozk.Vatw * Pozk.Netto_waluta * Kurs, "0.00")
                Else
                    sumavat(ll - 1) = Format(-Pozk.Vatw * Pozk.Netto, "0.00")
                End If
            Else
                If Kurs <> 1 Then
                    sumavat(ll - 1) = Format(-(Pozk.Brutto_waluta * Pozk.Vatw / (1 + Pozk.Vatw) * Kurs), "0.00")
                Else
                    sumavat(ll - 1) = Format(-(Pozk.Brutto * Pozk.Vatw / (1 + Pozk.Vatw)), "0.00")
                End If
            End If
        End If
        ' Only the wrapped lines beyond the first are added, taken from the row height above,
        ' e.g. 3 lines adds 2.
        If cWysokoscKomorki = True Then '21/07/2017
            If dlugoscNazwy > 0 Then '21/07/2017
                currentLine = currentLine + (CLng(wysokoscKom / bodyFontHeight) - 1) '21/07/2017
            Else
                currentLine = currentLine + (CLng(wysokoscKom / bodyFontHeight) - 1)
            End If
        End If
    End Sub
End Class
