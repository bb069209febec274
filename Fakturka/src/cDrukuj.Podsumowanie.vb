' Draws the summary part of a printed invoice: the totals row with its breakdown by VAT rate under
' the item table, then the amount due in figures and in words, and the paid and outstanding
' amounts. Both methods place text by line number: they advance the shared currentLine counter and
' recompute currentY through getCurrentY, so whatever is drawn afterwards depends on currentLine
' having been moved past their output. Amounts come from Dok and from the parallel per-rate arrays
' suma, sumab, sumavat, stawkavat and nazwavat, with Kurs separating the amount shown in the
' document currency from the złoty amount. Which columns and labels appear depends on comparing
' Dok.Typ with the type ids.
Option Explicit On

Imports System.Drawing.Printing

Partial Public Class cDrukuj

    ''' <summary>
    ''' Lays out the totals row left to right from x offset xw, so its last cell ends at pageWidth
    ''' past bodyR.Left, and tmp carries the running x offset from one cell to the next. For RAC,
    ''' KRA, FPV, FM and KFM the row is only a label and one amount. For every other type it is
    ''' label, net, an "X" in the rate column, VAT and gross, followed by one "W tym" row for each
    ''' VAT rate with a nonzero net sum.
    ''' </summary>
    Private Sub WtymVat()
        Dim xxx As Long
        Dim tmp As Decimal = 0
        Dim width As Decimal
        Dim newlinerect As RectangleF
        Dim xw As Decimal

        width = 0
        Dim wartosc As Long

        Dim bodyLineHeight = Me.bodyFontHeight


        currentY = Me.getCurrentY(currentLine, Me.topMargin, Me.bodyFontHeight)

        ' Worked example: pageWidth 700, szWartosc 80 and szVat 40 make the wide layout start at
        ' 700 - 320 - 40 = 340. That gives Razem 340-420, net 420-500, X 500-540, VAT 540-620 and
        ' gross 620-700; the narrow layout starts at 540.
        If TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFPV = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            xw = pageWidth - mDanePodstawowe.szWartosc * 2
        Else
            xw = pageWidth - mDanePodstawowe.szWartosc * 4 - mDanePodstawowe.szVat
        End If


        Dim bFont As Font
        Try
            bFont = New Font("Arial", 18, FontStyle.Bold)
        Catch
            bFont = New Font("New Currier", 18, FontStyle.Bold)
        End Try
        bFont.Dispose()

        newlinerect = New RectangleF(bodyR.Left + Convert.ToSingle(tmp) + 1, Convert.ToSingle(currentY), Convert.ToSingle(width - 2), Convert.ToSingle(bodyLineHeight))

        width = xw
        tmp = width
        width = mDanePodstawowe.szWartosc
        width = mDanePodstawowe.szWartosc
        Ramka("Razem", Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 0, True)
        tmp = tmp + width

        width = mDanePodstawowe.szWartosc
        ' FPV, FM and KFM put the gross total in this cell. Every other type, RAC and KRA
        ' included, puts the net total here, taken from Netto_waluta when Kurs is not 1.
        If TypFPV = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            Ramka(Format(Dok.Brutto, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
        Else
            If Kurs <> 1 Then
                Ramka(Format(Dok.Netto_waluta, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
            Else
                Ramka(Format(Dok.Netto, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
            End If
        End If
        tmp = tmp + width
        If TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFPV = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
        Else
            width = mDanePodstawowe.szVat
            Ramka("X", Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 0, False)
            tmp = tmp + width
            width = mDanePodstawowe.szWartosc
            Ramka(Format(Dok.Vat, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
            tmp = tmp + width
            width = mDanePodstawowe.szWartosc
            If Kurs <> 1 Then
                Ramka(Format(Dok.Brutto_waluta, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
            Else
                Ramka(Format(Dok.Brutto, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
            End If
            tmp = tmp + width
            tmp = tmp + width
            ' currentY moves to the next line while currentLine stays put, so "W tym" is drawn one
            ' line lower. The loop's first increment then lands the first rate row on that same
            ' line, one column right of the label (420 instead of 340 in the example above).
            currentY = Me.getCurrentY(currentLine + 1, Me.topMargin, Me.bodyFontHeight)
        End If

        width = xw
        tmp = width
        If TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFPV = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
        Else
            width = mDanePodstawowe.szWartosc
            Ramka("W tym", Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 0, True)

            ' The rate arrays are read in parallel at indexes 0 to Length - 1. A rate whose suma
            ' entry is zero gets no row, even in gross mode, where the printed figures come from
            ' sumab.
            For xxx = 1 To Me.suma.Length
                If Me.suma(xxx - 1) <> 0 Then
                    currentLine += 1
                    currentY = Me.getCurrentY(currentLine, Me.topMargin, Me.bodyFontHeight)
                    If TypRAC = Dok.Typ Or TypKRA = Dok.Typ Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                        xw = pageWidth - mDanePodstawowe.szWartosc * 1
                    Else
                        xw = pageWidth - mDanePodstawowe.szWartosc * 3 - mDanePodstawowe.szVat
                    End If

                    tmp = xw

                    width = mDanePodstawowe.szWartosc
                    ' Amounts are scaled to hundredths and stored in the Long wartosc, so the
                    ' conversion rounds them to whole hundredths before the division by 100 for
                    ' display: 12.345 becomes 1234.5, which rounds to even as 1234 and prints as
                    ' 12.34. With SumowanieVAT the row prints suma, the rate name and sumavat as
                    ' stored.
                    If mDanePodstawowe.SumowanieVAT Then
                        wartosc = 100 * Me.suma(xxx - 1)

                        Ramka(Format(wartosc / 100, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
                        tmp = tmp + width
                        width = mDanePodstawowe.szVat
                        Ramka(Me.nazwavat(xxx - 1), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
                        tmp = tmp + width
                        width = mDanePodstawowe.szWartosc
                        wartosc = 100 * Me.sumavat(xxx - 1)
                        Ramka(Format(wartosc / 100, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
                        tmp = tmp + width
                        width = mDanePodstawowe.szWartosc
                        ' Gross here is suma plus sumavat divided by Kurs: Kurs 4, suma 100 and
                        ' sumavat 92 give 10000 + 9200 / 4 = 12300 hundredths, printed as 123.00.
                        wartosc = 100 * Me.suma(xxx - 1) + 100 * Me.sumavat(xxx - 1) / Kurs
                        Ramka(Format(wartosc / 100, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
                    Else
                        ' Without SumowanieVAT the VAT is recomputed from stawkavat, which these
                        ' formulas treat as a fraction (0.23 scaled by 100 to 23 percent). In net
                        ' mode the net is suma; in gross mode (cBrutto) it is sumab minus the VAT
                        ' contained in it.
                        If Not mDanePodstawowe.cBrutto Then
                            wartosc = 100 * Me.suma(xxx - 1)
                        Else
                            ' Gross-mode example: sumab 123 and stawkavat 0.23 give 12300 - 12300
                            ' * 23 / 123 = 12300 - 2300 = 10000 hundredths, shown as 100.00 net.
                            wartosc = CLng(100 * Me.sumab(xxx - 1)) - (CLng(100 * Me.sumab(xxx - 1)) * (Me.stawkavat(xxx - 1) * 100)) / (100 + Me.stawkavat(xxx - 1) * 100)
                        End If

                        Ramka(Format(wartosc / 100, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
                        tmp = tmp + width
                        width = mDanePodstawowe.szVat
                        Ramka(Me.nazwavat(xxx - 1), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
                        tmp = tmp + width
                        width = mDanePodstawowe.szWartosc
                        If Not mDanePodstawowe.cBrutto Then
                            ' Net-mode example: suma 100, stawkavat 0.23 and Kurs 1 give 10000 *
                            ' 0.23 = 2300, shown as 23.00. Unlike the net cell, this VAT cell is
                            ' multiplied by Kurs.
                            wartosc = 100 * Me.suma(xxx - 1) * Me.stawkavat(xxx - 1) * Me.Kurs
                        Else
                            wartosc = ((CLng(100 * Me.sumab(xxx - 1)) * (Me.stawkavat(xxx - 1) * 100)) / (100 + Me.stawkavat(xxx - 1) * 100)) * Me.Kurs
                        End If

                        Ramka(Format(wartosc / 100, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
                        tmp = tmp + width
                        width = mDanePodstawowe.szWartosc
                        If Not mDanePodstawowe.cBrutto Then
                            ' Net-mode gross rounds the VAT in hundredths before dividing it by
                            ' Kurs and adding the net, so the example gives 10000 + 2300 = 12300.
                            ' Gross mode prints sumab itself.
                            wartosc = 100 * Me.suma(xxx - 1) + CLng(100 * Me.suma(xxx - 1) * Me.stawkavat(xxx - 1) * Me.Kurs) / Me.Kurs
                        Else
                            wartosc = (100 * (Me.sumab(xxx - 1)))
                        End If

                        Ramka(Format(wartosc / 100, "##,##0.00"), Me._tabelkaFont, Me.bodyR.Left + Convert.ToSingle(tmp), currentY, width, bodyLineHeight, 1, False)
                    End If
                End If
            Next
        End If
        Dim mTypDokFVW As New cTypDok(mBaza)
        mTypDokFVW.Skrot = "FVW"
        mTypDokFVW.CzyJest()
        Dim TypFVW As Long = mTypDokFVW.Id
    End Sub

    ''' <summary>
    ''' Prints the total to pay or refund and the same amount in words in a bold font, then the paid
    ''' and outstanding amounts in a regular font. currentLine advances after each printed line.
    ''' </summary>
    Private Sub Razem()
        Dim rozmiar As RectangleF
        Dim tekst1 As String
        Dim tekst2 As String
        currentLine += 1
        currentY = Me.getCurrentY(currentLine, Me.topMargin, Me.bodyFontHeight)
        ' Each font is tried as Arial and rebuilt as "New Currier" only if the Arial constructor
        ' throws. r is disposed before it is replaced, so only one font is held at a time.
        Dim r As Font
        Try
            r = New Font("Arial", 10)
        Catch
            r = New Font("New Currier", 10)
        End Try


        Dim width As Single

        ' This local TypFPV, looked up through cTypDok by the short code "FPV", shadows any member
        ' of the same name and is the value tested before the paid section below.
        Dim mTypDokFPV As New cTypDok(mBaza)
        mTypDokFPV.Skrot = "FPV"
        mTypDokFPV.CzyJest()
        Dim TypFPV As Long = mTypDokFPV.Id

        r.Dispose()
        Try
            r = New Font("Arial", 10, FontStyle.Bold)
        Catch
            r = New Font("New Currier", 10, FontStyle.Bold)
        End Try

        ' A negative gross switches the wording to refund and negates the amount so it prints
        ' positive. Typ4 and Typ5 show Brutto / Kurs with Dok.Waluta and the złoty amount in
        ' brackets; TypFVW and TypKFVW show only the currency amount; other types show Brutto /
        ' Kurs with "zł".
        If Dok.Brutto >= 0 Then
            If Dok.Typ = Typ4 Or Dok.Typ = Typ5 Then
                ee.Graphics.DrawString("Razem do zapłaty: " & Format(Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format(Dok.Brutto, "##,##0.00 zł") & ")", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
            ElseIf Dok.Typ = Me.TypFVW Or Dok.Typ = Me.TypKFVW Then
                ee.Graphics.DrawString("Razem do zapłaty: " & Format(Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta) & "", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
            Else
                ee.Graphics.DrawString("Razem do zapłaty: " & Format(Dok.Brutto / Kurs, "##,##0.00 zł"), r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
            End If
        Else
            If Dok.Typ = Typ4 Or Dok.Typ = Typ5 Then
                ee.Graphics.DrawString("Razem do zwrotu: " & Format(-Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format(-Dok.Brutto, "##,##0.00 zł") & ")", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
            ElseIf Dok.Typ = Me.TypFVW Or Dok.Typ = Me.TypKFVW Then
                ee.Graphics.DrawString("Razem do zwrotu: " & Format(-Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta) & "", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
            Else
                ee.Graphics.DrawString("Razem do zwrotu: " & Format(-Dok.Brutto / Kurs, "##,##0.00 zł"), r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
            End If

        End If


        currentLine += 1
        currentY = Me.getCurrentY(currentLine, Me.topMargin, Me.bodyFontHeight)

        ee.Graphics.DrawString("Słownie:", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
        ' Slownie receives the amount and a type id, with 0 used for the bracketed złoty words and
        ' for the fallback case. In the fallback branch tekst2 stays Nothing, which the & operator
        ' joins as an empty string.
        If Dok.Typ = Typ4 Then
            tekst1 = Slownie(Dok.Brutto / Kurs, Typ4)
            tekst2 = " (" & Slownie(Dok.Brutto, 0) & ")"
        ElseIf Dok.Typ = Me.TypFVW Then
            tekst1 = Slownie(Dok.Brutto / Kurs, Me.TypFVW)
            tekst2 = ""
        ElseIf Dok.Typ = Typ5 Then
            tekst1 = Slownie(Dok.Brutto / Kurs, Typ5)
            tekst2 = " (" & Slownie(Dok.Brutto, 0) & ")"
        ElseIf Dok.Typ = Me.TypKFVW Then
            tekst1 = Slownie(Dok.Brutto / Kurs, Me.TypKFVW)
            tekst2 = ""
        Else
            tekst1 = Slownie(Dok.Brutto / Kurs, 0)
        End If
        width = ee.Graphics.MeasureString(tekst1 & tekst2, r).Width
        Dim intNumerLini As Long
        ' The number of wrapped lines is the measured width over the space right of the 60-unit
        ' indent after "Słownie:", plus 0.51 and rounded on storing. A ratio of 2.25 gives 2.76,
        ' stored as 3, and 0.75 gives 1.26, stored as 1. Because the ratio is never negative, at
        ' least one line is reserved.
        intNumerLini = width / (Convert.ToSingle(Me.pageWidth) - bodyR.Left - 60) + 0.51
        ' The rectangle is as tall as the reserved lines, and currentLine then moves by the same
        ' count, so the next text starts below the wrapped words.
        rozmiar = New RectangleF(bodyR.Left + 60, Convert.ToSingle(currentY), Convert.ToSingle(Me.pageWidth) - bodyR.Left - 60, Convert.ToSingle(Me.bodyFontHeight * intNumerLini))
        LeftText(ee.Graphics, tekst1 & tekst2, r, _defaultBrush, rozmiar)
        currentLine += intNumerLini
        currentY = Me.getCurrentY(currentLine, Me.topMargin, Me.bodyFontHeight)

        r.Dispose()
        Try
            r = New Font("Arial", 10)
        Catch
            r = New Font("New Currier", 10)
        End Try


        ' FPV documents get no paid or outstanding lines. The sign of Zaplacono picks Zapłacono or
        ' Zwrócono, the same way the sign of Brutto picks the wording of the total.
        If Dok.Typ <> TypFPV Then
            If Dok.Zaplacono >= 0 Then
                If Dok.Typ = Typ4 Or Dok.Typ = Typ5 Then
                    ee.Graphics.DrawString("Zapłacono: " & Format(Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format(Dok.Zaplacono, "##,##0.00 zł") & ")", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                ElseIf Dok.Typ = Me.TypFVW Or Dok.Typ = Me.TypKFVW Then
                    ee.Graphics.DrawString("Zapłacono: " & Format(Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & "", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                Else
                    ee.Graphics.DrawString("Zapłacono: " & Format(Dok.Zaplacono / Kurs, "##,##0.00 zł"), r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                End If
            Else
                If Dok.Typ = Typ4 Or Dok.Typ = Typ5 Then
                    ee.Graphics.DrawString("Zwrócono: " & Format(-Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format(-Dok.Zaplacono, "##,##0.00 zł") & ")", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                ElseIf Dok.Typ = Me.TypFVW Or Dok.Typ = Me.TypKFVW Then
                    ee.Graphics.DrawString("Zwrócono: " & Format(-Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & "", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                Else
                    ee.Graphics.DrawString("Zwrócono: " & Format(-Dok.Zaplacono / Kurs, "##,##0.00 zł"), r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                End If
            End If
            currentLine += 1
            currentY = Me.getCurrentY(currentLine, Me.topMargin, Me.bodyFontHeight)
            ' The sign of the outstanding amount, gross minus paid, decides the wording; it is
            ' negated in the refund case.
            If Dok.Brutto - Dok.Zaplacono >= 0 Then
                ' The currency figure subtracts the converted amounts, Brutto / Kurs - Zaplacono /
                ' Kurs, while the bracketed złoty figure subtracts the unconverted ones.
                If Dok.Typ = Typ4 Or Dok.Typ = Typ5 Then
                    ee.Graphics.DrawString("Pozostało do zapłaty: " & Format(Dok.Brutto / Kurs - Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format(Dok.Brutto - Dok.Zaplacono, "##,##0.00 zł") & ")", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                ElseIf Dok.Typ = Me.TypFVW Or Dok.Typ = Me.TypKFVW Then
                    ee.Graphics.DrawString("Pozostało do zapłaty: " & Format(Dok.Brutto / Kurs - Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & "", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                Else
                    ee.Graphics.DrawString("Pozostało do zapłaty: " & Format(Dok.Brutto / Kurs - Dok.Zaplacono / Kurs, "##,##0.00 zł"), r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                End If
            Else
                If Dok.Typ = Typ4 Or Dok.Typ = Typ5 Then
                    ee.Graphics.DrawString("Pozostało do zwrotu: " & Format(-(Dok.Brutto / Kurs - Dok.Zaplacono / Kurs), "##,##0.00 " & Dok.Waluta) & " (" & Format(-(Dok.Brutto - Dok.Zaplacono), "##,##0.00 zł") & ")", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                ElseIf Dok.Typ = Me.TypFVW Or Dok.Typ = Me.TypKFVW Then
                    ee.Graphics.DrawString("Pozostało do zwrotu: " & Format(-(Dok.Brutto / Kurs - Dok.Zaplacono / Kurs), "##,##0.00 " & Dok.Waluta) & "", r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                Else
                    ee.Graphics.DrawString("Pozostało do zwrotu: " & Format(-(Dok.Brutto / Kurs - Dok.Zaplacono / Kurs), "##,##0.00 zł"), r, _defaultBrush, bodyR.Left, Convert.ToSingle(currentY))
                End If

            End If
            currentLine += 1
            currentY = Me.getCurrentY(currentLine, Me.topMargin, Me.bodyFontHeight)
        End If

        ' currentLine already points at the next free line here, so adding 2 leaves two blank
        ' lines before whatever is drawn next.
        currentLine += 2
        r.Dispose()

    End Sub

End Class
