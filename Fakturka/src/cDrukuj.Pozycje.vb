' Draws one item row (Poz) of a printed table as a series of boxed cells through Ramka, and adds
' that item's amounts to running per-VAT totals. The name column gets whatever width is left after
' the fixed columns. Which fixed columns exist depends on Dok.Typ and on the _Rabat, PrzedRabatem
' and _Pkwiu flags. The text is then measured to find the row height, and the cells are drawn left
' to right. Each cell's x position builds up in Odstep. The method shares state with the rest of
' the class: it reads ee, Poz and Kurs, writes currentY and currentLine, and grows the parallel
' arrays suma, sumab, sumavat, nazwavat and stawkavat.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class cDrukuj


    'kolejna linia na ktora bedzie drukowana tabelka
    'szerokosc strony po odjeciu lewego i prawego marginesu

    'koordynaty do tabelek

    'czcionka do tabelki

    Private Sub Pozycje(ByVal i As Long)
        Dim Dluzsza As Object
        Dim Dluga As Boolean
        Dim k As Long

        Dim Wysokosc As Decimal
        Dim SzerokoscNazwy As Decimal
        Dim Szerokosc As Decimal = 0
        Dim Odstep As Decimal = 0

        Dim WartoscDoWyswietlania As Decimal

        ' Starts at one text line and is later replaced by the measured row height. Every cell in
        ' the row is drawn with this same height.
        Dim DodatkowaPrzestrzen As Decimal = bodyFontHeight

        ' For these four document types the row has no VAT rate, VAT amount or gross cells. That
        ' leaves only two value columns (price and value), so fewer widths are subtracted here
        ' than in the Else branch, which has four.
        If TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then

            SzerokoscNazwy = _
               pageWidth _
             - szLp _
             - szJm _
             - 2 * szWartosc _
             - szIlosc

        Else

            SzerokoscNazwy = _
               pageWidth _
             - szLp _
             - szVat _
             - szJm _
             - 4 * szWartosc _
             - szIlosc
        End If

        ' Each optional column takes its width from the name column. With both _Rabat and
        ' PrzedRabatem set, the name loses szRabat plus one more szWartosc.
        If _Rabat Then SzerokoscNazwy = SzerokoscNazwy - szRabat
        If _Rabat And PrzedRabatem Then SzerokoscNazwy = SzerokoscNazwy - szWartosc
        If _Pkwiu Then SzerokoscNazwy = SzerokoscNazwy - szPkwiu

        Dluga = False

        'obliczam wysokosc i szerokosc lini
        Wysokosc = 0
        ' Any exception while measuring is swallowed. Wysokosc then stays 0 and Dluga stays False,
        ' so drawing still goes ahead.
        Try
            ' Measuring with a maximum width wraps the name, so this height already covers every
            ' wrapped line.
            Wysokosc = ee.Graphics.MeasureString(Poz.Nazwa, _tabelkaFont, SzerokoscNazwy).Height
            'sprawdzam czy jest za szeroka
            If ee.Graphics.MeasureString(Poz.Nazwa, _tabelkaFont).Width > SzerokoscNazwy Then
                Dluzsza = ee.Graphics.MeasureString(Poz.Nazwa, _tabelkaFont).Width
                Dluga = True
            Else
                ' Zero marks a name that fits. Later the Dluzsza > 0 tests tell an overlong name
                ' apart from a row made long only by the value or Pkwiu cell.
                Dluzsza = 0
            End If
        Catch
        End Try

        Try
            ' The gross value divided by Kurs and the Pkwiu text are measured the same way as the
            ' name. The row height becomes the tallest of the three wrapped heights, and any text
            ' wider than its column sets Dluga.
            If Wysokosc < ee.Graphics.MeasureString(Format(Poz.Brutto / Kurs, "##,##0.00"), _tabelkaFont, szWartosc).Height Then
                Wysokosc = ee.Graphics.MeasureString(Format(Poz.Brutto / Kurs, "##,##0.00"), _tabelkaFont, szWartosc).Height
            End If
            If ee.Graphics.MeasureString(Format(Poz.Brutto / Kurs, "##,##0.00"), _tabelkaFont).Width > szWartosc Then
                Dluga = True
            End If
            'Pkwiu
            If Wysokosc < ee.Graphics.MeasureString(Poz.Pkwiu, _tabelkaFont, szPkwiu).Height Then
                Wysokosc = ee.Graphics.MeasureString(Poz.Pkwiu, _tabelkaFont, szPkwiu).Height
            End If
            If ee.Graphics.MeasureString(Poz.Pkwiu, _tabelkaFont).Width > szPkwiu Then
                Dluga = True
            End If

        Catch
        End Try

        'sprawdzam czy jest dluga nazwa
        If Dluga Then

            If Dluzsza > 0 Then
                ' Estimated line count, rounded by CLng. For example, a name 250 wide in a
                ' 100-wide column gives 2.5 + 0.51 = 3.01, so 3 lines; a ratio of 1.2 gives 1.71,
                ' so 2.
                DodatkowaPrzestrzen = bodyFontHeight * CLng((Dluzsza / SzerokoscNazwy) + 0.51)
            Else
                DodatkowaPrzestrzen = bodyFontHeight * 2
            End If

        End If

        ' This value is the row height actually passed to Ramka. It snaps the measured height up
        ' to whole text lines: Wysokosc 31 with bodyFontHeight 14 gives Ceiling(2.21) = 3, so 42.
        ' If every measurement failed, Wysokosc is 0 and so is the height.
        DodatkowaPrzestrzen = Math.Ceiling(Wysokosc / bodyFontHeight) * bodyFontHeight

        'obliczam aktualna linijke
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        'numerowanie
        Szerokosc = szLp
        ' The first cell shows i, the row number passed in by the caller. Text cells pass -1 as
        ' the alignment argument; numeric cells further on pass 1.
        Ramka(i, _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, -1, False)
        Odstep = Odstep + Szerokosc

        'nazwa
        Szerokosc = CLng(SzerokoscNazwy)
        Ramka(Poz.Nazwa, _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, -1, False)
        Odstep = Odstep + Szerokosc

        If _Pkwiu Then
            Szerokosc = szPkwiu
            Ramka(Poz.Pkwiu, _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, -1, False)
            Odstep = Odstep + Szerokosc
        End If

        'jm
        Szerokosc = szJm
        Ramka(Poz.Jm, _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, -1, False)
        Odstep = Odstep + Szerokosc

        'ilosc
        Szerokosc = szIlosc
        Ramka(Poz.Ilosc, _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
        Odstep = Odstep + Szerokosc

        'przed rabatem
        If _Rabat And PrzedRabatem Then

            Szerokosc = szWartosc
            ' The price before discount comes from the same source the unit-price column uses. FM
            ' and KFM always take Cenab. Otherwise cBrutto chooses net or gross, and Kurs <> 1
            ' chooses the _waluta variant.
            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                WartoscDoWyswietlania = Poz.Cenab
            ElseIf Not cBrutto Then
                If Kurs <> 1 Then
                    WartoscDoWyswietlania = Poz.Cena_waluta
                Else
                    WartoscDoWyswietlania = Poz.Cena
                End If
            Else
                If Kurs <> 1 Then
                    WartoscDoWyswietlania = Poz.Cenab_waluta
                Else
                    WartoscDoWyswietlania = Poz.Cenab
                End If
            End If
            ' With PrzecinkiNaWydruku set, the decimal part of the pattern comes from Maska
            ' instead of the fixed two places.
            If PrzecinkiNaWydruku = False Then
                Ramka(Format(WartoscDoWyswietlania, "##,##0.00"), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
            Else
                Ramka(Format(WartoscDoWyswietlania, "##,##" & Maska), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
            End If
            Odstep = Odstep + Szerokosc
        End If

        'cena netto
        Szerokosc = szWartosc
        If _Rabat Then

            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                ' The discounted price is price minus price times Rabat / 100. For example, Cenab
                ' 200 with Rabat 15 gives 200 - 30 = 170.
                WartoscDoWyswietlania = Poz.Cenab - (Poz.Cenab * Poz.Rabat) / 100
            Else
                If Not cBrutto Then
                    If Kurs <> 1 Then
                        WartoscDoWyswietlania = Poz.Cena_waluta - (Poz.Cena_waluta * Poz.Rabat) / 100
                    Else
                        WartoscDoWyswietlania = Poz.Cena - (Poz.Cena * Poz.Rabat) / 100
                    End If
                Else
                    If Kurs <> 1 Then
                        WartoscDoWyswietlania = Poz.Cenab_waluta - (Poz.Cenab_waluta * Poz.Rabat) / 100
                    Else
                        WartoscDoWyswietlania = Poz.Cenab - (Poz.Cenab * Poz.Rabat) / 100
                    End If
                End If
            End If
        Else
            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                WartoscDoWyswietlania = Poz.Cenab
            Else
                If Not cBrutto Then
                    If Kurs <> 1 Then
                        WartoscDoWyswietlania = Poz.Cena_waluta
                    Else
                        WartoscDoWyswietlania = Poz.Cena
                    End If
                Else
                    If Kurs <> 1 Then
                        WartoscDoWyswietlania = Poz.Cenab_waluta
                    Else
                        WartoscDoWyswietlania = Poz.Cenab
                    End If
                End If
            End If
        End If
        If PrzecinkiNaWydruku = False Then
            Ramka(Format(WartoscDoWyswietlania, "##,##0.00"), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
        Else
            Ramka(Format(WartoscDoWyswietlania, "##,##" & Maska), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
        End If
        Odstep = Odstep + Szerokosc


        If _Rabat Then
            'rabat
            Szerokosc = szRabat
            ' Rabat is held as a percentage number. 15 becomes 0.15 and prints as 15.00%, using
            ' the current culture's decimal separator.
            Ramka(Format(Poz.Rabat / 100, "0.00%"), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
            Odstep = Odstep + Szerokosc
        End If

        'wartosc netto
        Szerokosc = szWartosc
        If Kurs <> 1 Then
            WartoscDoWyswietlania = CLng((Poz.Netto / Kurs) * 100)
        Else
            WartoscDoWyswietlania = CLng((Poz.Netto / Kurs) * 100)
        End If

        ' For FM and KFM the value column shows the gross amount. Other types show the net amount,
        ' in the _waluta field when Kurs <> 1.
        If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            Ramka(Format(Poz.Brutto, "##,##0.00"), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
        Else
            If Kurs <> 1 Then
                Ramka(Format(Poz.Netto_waluta, "##,##0.00"), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
            Else
                Ramka(Format(Poz.Netto, "##,##0.00"), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
            End If
        End If
        Odstep = Odstep + Szerokosc

        'vat
        If Not (TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ) Then

            Szerokosc = szVat
            ' NazwaVat is printed as text. The rate used for arithmetic is Vatw, a fraction such
            ' as 0.23.
            Ramka(Poz.NazwaVat, _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
            Odstep = Odstep + Szerokosc

            'kwota vatu
            Szerokosc = szWartosc
            ' The VAT amount is computed from net or gross depending on cBrutto. Net 100 at Vatw
            ' 0.23 gives 23.00, and gross 123 gives 123 × 0.23 / 1.23 = 23.00. The _waluta amounts
            ' are multiplied by Kurs. The result is rounded to two places by Format and converted
            ' back to Decimal.
            If Not cBrutto Then
                If Kurs <> 1 Then
                    WartoscDoWyswietlania = Format(Poz.Vatw * Poz.Netto_waluta * Kurs, "0.00")
                Else
                    WartoscDoWyswietlania = Format(Poz.Vatw * Poz.Netto, "0.00")
                End If
            Else
                If Kurs <> 1 Then
                    WartoscDoWyswietlania = Format(((Poz.Brutto_waluta * Poz.Vatw) / (1 + Poz.Vatw)) * Kurs, "0.00")
                Else
                    WartoscDoWyswietlania = Format(((Poz.Brutto * Poz.Vatw) / (1 + Poz.Vatw)), "0.00")
                End If
            End If
            Ramka(Format(WartoscDoWyswietlania, "##,##0.00"), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
            Odstep = Odstep + Szerokosc

            'brutto
            Szerokosc = szWartosc
            If Kurs <> 1 Then
                Ramka(Format(Poz.Brutto_waluta, "##,##0.00"), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
            Else
                Ramka(Format(Poz.Brutto, "##,##0.00"), _tabelkaFont, bodyR.Left + Odstep, currentY, Szerokosc, DodatkowaPrzestrzen, 1, False)
            End If
        End If

        Odstep = Odstep + Szerokosc

        Dim sss As Boolean

        ' Looks for an existing total whose nazwavat matches this row's NazwaVat. The five arrays
        ' are parallel, so one index k - 1 addresses the same VAT group in each. Every amount is
        ' rounded to two places before it is added, so a total equals the sum of the rounded row
        ' amounts. The loop reads suma.Length, so suma must already exist as an array, even an
        ' empty one.
        For k = 1 To suma.Length

            If Poz.NazwaVat = nazwavat(k - 1) Then
                If Kurs <> 1 Then
                    suma(k - 1) += CDec(Format(Poz.Netto_waluta, "0.00"))
                    sumab(k - 1) += CDec(Format(Poz.Brutto_waluta, "0.00"))
                Else
                    suma(k - 1) += CDec(Format(Poz.Netto, "0.00"))
                    sumab(k - 1) += CDec(Format(Poz.Brutto, "0.00"))
                End If

                If Not cBrutto Then
                    If Kurs <> 1 Then
                        sumavat(k - 1) += CDec(Format(Poz.Vatw * Poz.Netto_waluta * Kurs, "0.00"))
                    Else
                        sumavat(k - 1) += CDec(Format(Poz.Vatw * Poz.Netto, "0.00"))
                    End If
                Else
                    If Kurs <> 1 Then
                        sumavat(k - 1) += CDec(Format((((Poz.Brutto_waluta * Poz.Vatw) / (1 + Poz.Vatw))) * Kurs, "0.00"))
                    Else
                        sumavat(k - 1) += CDec(Format((((Poz.Brutto * Poz.Vatw) / (1 + Poz.Vatw))), "0.00"))
                    End If
                End If
                sss = True
                Exit For
            End If

        Next

        ' No matching group was found, so the loop ran to completion and left k = suma.Length + 1.
        ' ReDim Preserve to k - 1 adds exactly one slot at the old length. For example, two
        ' existing groups (indexes 0 and 1) give k = 3, and the new group goes in index 2.
        If Not sss Then

            ReDim Preserve suma(k - 1)
            ReDim Preserve sumab(k - 1)
            ReDim Preserve sumavat(k - 1)
            ReDim Preserve nazwavat(k - 1)
            ReDim Preserve stawkavat(k - 1)

            nazwavat(k - 1) = Poz.NazwaVat
            stawkavat(k - 1) = Poz.Vatw

            'podsumuje
            If Kurs <> 1 Then
                ' A new group starts from this row's own rounded amounts, computed the same way as
                ' the additions above.
                suma(k - 1) = Format(Poz.Netto_waluta, "0.00")
                sumab(k - 1) = Format(Poz.Brutto_waluta, "0.00")
            Else
                suma(k - 1) = Format(Poz.Netto, "0.00")
                sumab(k - 1) = Format(Poz.Brutto, "0.00")
            End If

            If Not cBrutto Then
                If Kurs <> 1 Then
                    sumavat(k - 1) = Format(Poz.Vatw * Poz.Netto_waluta * Kurs, "0.00")
                Else
                    sumavat(k - 1) = Format(Poz.Vatw * Poz.Netto, "0.00")
                End If
            Else
                If Kurs <> 1 Then
                    sumavat(k - 1) = Format((((Poz.Brutto_waluta * Poz.Vatw) / (1 + Poz.Vatw))) * Kurs, "0.00")
                Else
                    sumavat(k - 1) = Format((((Poz.Brutto * Poz.Vatw) / (1 + Poz.Vatw))), "0.00")
                End If
            End If

        End If

        ' Moves currentLine down by the extra lines this row takes beyond its first. It uses the
        ' larger of the name's estimated line count and the row height in lines. When the overflow
        ' came from the value or Pkwiu cell rather than the name, at least one extra line is
        ' added.
        If Dluga Then

            If Dluzsza > 0 Then
                currentLine = currentLine + (Math.Max(CLng((Dluzsza / SzerokoscNazwy) + 0.51), CLng(DodatkowaPrzestrzen / bodyFontHeight)) - 1)
            Else
                currentLine = currentLine + Math.Max(1, CLng(DodatkowaPrzestrzen / bodyFontHeight) - 1)
            End If

        End If
    End Sub


End Class
