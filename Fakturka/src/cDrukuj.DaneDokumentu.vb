' Draws the framed boxes of a printed invoice on the shared ee.Graphics: payment and bank details,
' currency and rate, the corrected document and reason, the original or copy mark, the sale date,
' and the issue date with place. Each routine turns a line number into a position with
' getCurrentY, keeps it in the shared currentY field, starts its frame 6 below that line and
' writes text one line lower. Boxes at bodyR.Left + x2 + 3 form a right column beside a left box
' of width x2. Routines ending in 2 take the line number as an argument instead of the shared
' currentLine. Platnosc sizes its frame from the rows it printed and returns their count; the
' others use height y2 less 3.
Partial Public Class cDrukuj

    ''' <summary>
    ''' Prints the payment method, an optional due date and one bank block, then frames them all.
    ''' currentLine is only read here, never advanced, so the returned count is the only record of
    ''' how many rows the block used.
    ''' </summary>
    Private Function Platnosc(ByVal x2 As Long, ByVal y2 As Long) As Integer
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ' The top line's position is kept in y1 because currentY is overwritten by every row drawn
        ' below, and the frame drawn at the end must start from this line.
        Dim y1 As Decimal = currentY

        ' The payment row is at offset 1 from currentLine, matching the starting value of 2 for
        ' nrLinii below.
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("Płatność:  " & Dok.Platnosc, _bodyFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
        ' The due date goes on the same row as the payment method, shifted right by half the box
        ' width, so it adds no row. When BezTerminu is set, nothing is drawn there and the left
        ' text stands alone.
        If Not Dok.BezTerminu Then ee.Graphics.DrawString("Termin:  " & CStr(Dok.Termin), _bodyFont, _defaultBrush, bodyR.Left + 10 + (x2 / 2), Convert.ToSingle(currentY))

        ' nrLinii is the line offset from currentLine for the next row. It starts at 2 because
        ' offset 1 holds the payment line. Each drawn row adds one, so it also sizes the frame
        ' below.
        Dim nrLinii As Long = 2
        ' Dok.Bank() picks one of the numbered account sets 1 to 5 or the main set 0. Any other
        ' value matches no case, so no bank rows are drawn and nrLinii stays at 2. Bank rows use
        ' the small font but are still spaced by bodyFontHeight, the same step as the payment row.
        Select Case Dok.Bank()
            Case 1
                ' The numbered account prints only when its number is non-empty. The bank name row
                ' is drawn even when the name is empty, and the address row is skipped when empty.
                ' Example: Nr1 set and Adres1 empty puts the bank at offset 2 and the account at
                ' offset 3, leaving nrLinii at 4.
                If Firma.Nr1 <> "" Then
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Bank:  " & Firma.Bank1, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                    If Firma.Adres1 <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Adres:  " & Firma.Adres1, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Konto:  " & Firma.Nr1, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                Else
                    ' When the chosen numbered account has no number, the main Bank, Adres and Nr
                    ' fields are printed in its place. If the main number is empty too, the block
                    ' prints no bank rows.
                    If Firma.Nr <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Bank:  " & Firma.Bank, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii = nrLinii + 1
                        If Firma.Adres <> "" Then
                            currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                            ee.Graphics.DrawString("Adres:  " & Firma.Adres, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                            nrLinii += 1
                        End If
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Konto:  " & Firma.Nr, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                End If

            ' Same layout as set 1, reading the second set of fields and falling back to the main
            ' set the same way.
            Case 2
                If Firma.Nr2 <> "" Then
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Bank:  " & Firma.Bank2, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                    If Firma.Adres2 <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Adres:  " & Firma.Adres2, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Konto:  " & Firma.Nr2, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                Else
                    If Firma.Nr <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Bank:  " & Firma.Bank, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                        If Firma.Adres <> "" Then
                            currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                            ee.Graphics.DrawString("Adres:  " & Firma.Adres, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                            nrLinii += 1
                        End If
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Konto:  " & Firma.Nr, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                End If
            ' Same layout as set 1, using the third set of fields.
            Case 3
                If Firma.Nr3 <> "" Then
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Bank:  " & Firma.Bank3, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                    If Firma.Adres3 <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Adres:  " & Firma.Adres3, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Konto:  " & Firma.Nr3, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                Else
                    If Firma.Nr <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Bank:  " & Firma.Bank, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                        If Firma.Adres <> "" Then
                            currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                            ee.Graphics.DrawString("Adres:  " & Firma.Adres, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                            nrLinii += 1
                        End If
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Konto:  " & Firma.Nr, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                End If
            ' Same layout as set 1, using the fourth set of fields.
            Case 4
                If Firma.Nr4 <> "" Then
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Bank:  " & Firma.Bank4, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                    If Firma.Adres4 <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Adres:  " & Firma.Adres4, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Konto:  " & Firma.Nr4, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                Else
                    If Firma.Nr <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Bank:  " & Firma.Bank, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                        If Firma.Adres <> "" Then
                            currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                            ee.Graphics.DrawString("Adres:  " & Firma.Adres, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                            nrLinii += 1
                        End If
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Konto:  " & Firma.Nr, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                End If
            ' Same layout as set 1, using the fifth set of fields.
            Case 5
                If Firma.Nr5 <> "" Then
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Bank:  " & Firma.Bank5, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                    If Firma.Adres5 <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Adres:  " & Firma.Adres5, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Konto:  " & Firma.Nr5, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                Else
                    If Firma.Nr <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Bank:  " & Firma.Bank, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                        If Firma.Adres <> "" Then
                            currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                            ee.Graphics.DrawString("Adres:  " & Firma.Adres, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                            nrLinii += 1
                        End If
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Konto:  " & Firma.Nr, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                End If
            ' The main set is used directly here, with no further fallback; an empty main number
            ' leaves the block with the payment row only.
            Case 0
                If Firma.Nr <> "" Then
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Bank:  " & Firma.Bank, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                    If Firma.Adres <> "" Then
                        currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                        ee.Graphics.DrawString("Adres:  " & Firma.Adres, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                        nrLinii += 1
                    End If
                    currentY = getCurrentY(currentLine + nrLinii, topMargin, bodyFontHeight)
                    ee.Graphics.DrawString("Konto:  " & Firma.Nr, _bodySmallFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
                    nrLinii += 1
                End If
        End Select

        ' The frame is drawn after the text because its height depends on how many bank rows were
        ' printed. The height is getCurrentY for nrLinii lines with zero top margin, less 3. The top
        ' sits 6 below the line above the box.
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, y1 + 6, x2, getCurrentY(nrLinii, 0, bodyFontHeight) - 3, False)

        ' Returns the count of lines drawn below the top line. Payment only gives nrLinii 2 and
        ' returns 1. Payment plus bank, address and account gives nrLinii 5 and returns 4.
        Platnosc = nrLinii - 1
    End Function

    ''' <summary>
    ''' Draws the currency box: the frame first, with the caller's height, then one text row at
    ''' offset 1.
    ''' </summary>
    Private Sub Waluta(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ' The frame starts 6 below the top line and is y2 - 3 tall. The other fixed-height boxes
        ' use the same offsets, so boxes on the same line match in height.
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3, False)
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        ' With BezKursu set, only the currency code is shown. Otherwise the rate and its date are
        ' appended through CStr, so their format follows the current culture.
        If Dok.BezKursu Then
            ee.Graphics.DrawString("Waluta " & Dok.Waluta, _bodyFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
        Else
            ee.Graphics.DrawString("Waluta " & Dok.Waluta & "  Kurs:" & CStr(Dok.Kurs) & " z dnia: " & CStr(Dok.Zdnia), _bodyFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
        End If
    End Sub

    ''' <summary>
    ''' Draws the box naming the corrected document. Its date details come from Dokk, while the
    ''' shared DataDostawy flag can force the delivery-date suffix.
    ''' </summary>
    Private Sub DokKor(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3, False)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim Temp As String = ""
        ' The suffix is added when the sale date differs from the issue date, when the month flag
        ' Mc is set, or when DataDostawy is True. If none of these holds, the issue date alone
        ' stands for both dates.
        If Dokk.Wyst <> Dokk.Sprz Or Dokk.Mc Or DataDostawy = True Then
            If Dokk.Mc = False Then
                Temp = " Data dostawy/wykonania usługi " & CStr(Dokk.Sprz)
            Else
                Temp = " Miesiąc sprzedaży " & Format(Dokk.Sprz, "MMMM yyyy")
            End If
        End If
        ' Without the month flag, the number is followed by the issue date. With it, the sale
        ' month in "MMMM yyyy" form takes that place.
        If Dokk.Mc = False Then
            ee.Graphics.DrawString("Numer i data dokumentu korygowanego:  " & Dokk.Nazwa & ", " & CStr(Dokk.Wyst) & Temp, _bodyFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
        Else
            ee.Graphics.DrawString("Numer i data dokumentu korygowanego:  " & Dokk.Nazwa & ", " & Format(Dokk.Sprz, "MMMM yyyy") & Temp, _bodyFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
        End If
    End Sub

    ''' <summary>
    ''' Draws a one-row box with the correction reason from Dok.Przyczyna, framed with the caller's
    ''' height.
    ''' </summary>
    Private Sub Powod(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3, False)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        ee.Graphics.DrawString("Powód korekty: " & Dok.Przyczyna, _bodyFont, _defaultBrush, bodyR.Left + 10, Convert.ToSingle(currentY))
    End Sub

    ''' <summary>
    ''' Draws the original or copy mark centred in a left-column box, chosen by _Oryginal, with
    ''' BezOryginal suppressing most labels.
    ''' </summary>
    Private Sub Oryginal(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        ' When BezOryginal is set, modes 1 to 3 print no label and get no frame. Modes 4 and 5
        ' always print a duplicate label, so they always keep their frame.
        If Not (BezOryginal) Or _Oryginal = 4 Or _Oryginal = 5 Then
            drawRect(ee.Graphics, _defaultPen, bodyR.Left, currentY + 6, x2, y2 - 3, False)
        End If
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)

        ' The rectangle is one body-font row tall and spans the box width, so centerText centres
        ' the label across the whole box.
        Dim rect As New RectangleF(bodyR.Left, Convert.ToSingle(currentY), CType(x2, Single), CType(bodyFontHeight, Single))

        ' Values of _Oryginal outside 1 to 5 print no label, yet when BezOryginal is clear the
        ' frame above is still drawn, empty.
        Select Case _Oryginal
            Case 1
                If Not BezOryginal Then
                    centerText(ee.Graphics, "ORYGINAŁ", _bodySmallFont, _defaultBrush, rect)
                End If
            Case 2
                If Not BezOryginal Then
                    centerText(ee.Graphics, "KOPIA", _bodySmallFont, _defaultBrush, rect)
                End If
            Case 3
                If Not BezOryginal Then
                    centerText(ee.Graphics, "ORYGINAŁ/KOPIA/DUPLIKAT", _bodySmallFont, _defaultBrush, rect)
                End If
            ' Duplicate labels carry today's date from Now.Date, so a reprint shows the day it was
            ' printed, not a date stored with the document. With BezOryginal set, the word
            ' "ORYGINAŁ" follows the duplicate label.
            Case 4
                If Not BezOryginal Then
                    centerText(ee.Graphics, "DUPLIKAT" & " data:" & CStr(Now.Date), _bodySmallFont, _defaultBrush, rect)
                Else
                    centerText(ee.Graphics, "DUPLIKAT ORYGINAŁ" & " data:" & CStr(Now.Date), _bodySmallFont, _defaultBrush, rect)
                End If
            ' Same as mode 4, except that with BezOryginal set the word "KOPIA" follows the
            ' duplicate label.
            Case 5
                If Not BezOryginal Then
                    centerText(ee.Graphics, "DUPLIKAT" & " data:" & CStr(Now.Date), _bodySmallFont, _defaultBrush, rect)
                Else
                    centerText(ee.Graphics, "DUPLIKAT KOPIA" & " data:" & CStr(Now.Date), _bodySmallFont, _defaultBrush, rect)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Gives the same labels and the same framing rules as Oryginal, but in the right column and at
    ''' the line passed in. The parameter shadows the shared currentLine field for this routine
    ''' only, while currentY is still the shared field and is overwritten.
    ''' </summary>
    Private Sub Oryginal2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        If (Not (BezOryginal)) Or (_Oryginal = 4) Or (_Oryginal = 5) Then
            drawRect(ee.Graphics, _defaultPen, bodyR.Left + 3 + x2, currentY + 6, x2, y2 - 3, False)
        End If
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)

        Dim rect As New RectangleF(bodyR.Left + x2 + 3, Convert.ToSingle(currentY), CType(x2, Single), CType(bodyFontHeight, Single))

        Select Case _Oryginal
            Case 1
                If Not (BezOryginal) Then centerText(ee.Graphics, "ORYGINAŁ", _bodySmallFont, _defaultBrush, rect)
            Case 2
                If Not (BezOryginal) Then centerText(ee.Graphics, "KOPIA", _bodySmallFont, _defaultBrush, rect)
            Case 3
                If Not (BezOryginal) Then centerText(ee.Graphics, "ORYGINAŁ/KOPIA/DUPLIKAT", _bodySmallFont, _defaultBrush, rect)
            Case 4
                If Not (BezOryginal) Then
                    centerText(ee.Graphics, "DUPLIKAT" & " data:" & CStr(Now.Date), _bodySmallFont, _defaultBrush, rect)
                Else
                    centerText(ee.Graphics, "DUPLIKAT ORYGINAŁ" & " data:" & CStr(Now.Date), _bodySmallFont, _defaultBrush, rect)
                End If
            Case 5
                If Not (BezOryginal) Then
                    centerText(ee.Graphics, "DUPLIKAT" & " data:" & CStr(Now.Date), _bodySmallFont, _defaultBrush, rect)
                Else
                    centerText(ee.Graphics, "DUPLIKAT KOPIA" & " data:" & CStr(Now.Date), _bodySmallFont, _defaultBrush, rect)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Draws the sale date in the right column, in the body font, at the shared current line.
    ''' </summary>
    Private Sub DataSp(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3, False)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, Convert.ToSingle(currentY), CType(x2, Single), CType(bodyFontHeight, Single))
        ' Mc selects either the full delivery date through CStr, or only the month name and
        ' four-digit year through the "MMMM yyyy" format. Both follow the current culture.
        If Dok.Mc = False Then
            centerText(ee.Graphics, "Data dostawy/wykonania usługi " + CStr(Dok.Sprz), _bodyFont, _defaultBrush, rect)
        Else
            centerText(ee.Graphics, "Miesiąc sprzedaży " & Format(Dok.Sprz, "MMMM yyyy"), _bodyFont, _defaultBrush, rect)
        End If
    End Sub

    ''' <summary>
    ''' Differs from DataSp only in taking the line as an argument and using the small font, so the
    ''' same text takes less width in the box.
    ''' </summary>
    Private Sub DataSp2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3, False)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, Convert.ToSingle(currentY), CType(x2, Single), CType(bodyFontHeight, Single))
        If Dok.Mc = False Then
            centerText(ee.Graphics, "Data dostawy/wykonania usługi " + CStr(Dok.Sprz), _bodySmallFont, _defaultBrush, rect)
        Else
            centerText(ee.Graphics, "Miesiąc sprzedaży " & Format(Dok.Sprz, "MMMM yyyy"), _bodySmallFont, _defaultBrush, rect)
        End If
    End Sub

    ''' <summary>
    ''' Draws the issue date and place in the right column, with a small caption on the row beneath.
    ''' </summary>
    Private Sub DataWy(ByVal x2 As Long, ByVal y2 As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3, False)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, Convert.ToSingle(currentY), CType(x2, Single), CType(bodyFontHeight, Single))
        ' The date comes from CStr and the place is appended after one space. An empty place
        ' leaves only the date and a trailing space, which centring barely moves.
        centerText(ee.Graphics, CStr(Dok.Wyst) & " " & Dok.Miejsce, _bodyFont, _defaultBrush, rect)

        ' The caption is drawn at offset 2, one row below the value. The frame still takes its
        ' height from y2 alone, not from these two rows.
        currentY = getCurrentY(currentLine + 2, topMargin, bodyFontHeight)
        rect = New RectangleF(bodyR.Left + x2 + 3, Convert.ToSingle(currentY), CType(x2, Single), CType(bodyFontHeight, Single))
        centerText(ee.Graphics, "Data i miejsce wystawienia dokumentu", _bodySmallFont, _defaultBrush, rect)
    End Sub

    ''' <summary>
    ''' Same two-row layout as DataWy, but at the line passed in, which shadows the shared
    ''' currentLine.
    ''' </summary>
    Private Sub DataWy2(ByVal x2 As Long, ByVal y2 As Long, ByVal currentLine As Long)
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        drawRect(ee.Graphics, _defaultPen, bodyR.Left + x2 + 3, currentY + 6, x2, y2 - 3, False)

        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)
        Dim rect As New RectangleF(bodyR.Left + x2 + 3, Convert.ToSingle(currentY), CType(x2, Single), CType(bodyFontHeight, Single))
        centerText(ee.Graphics, CStr(Dok.Wyst) & " " & Dok.Miejsce, _bodyFont, _defaultBrush, rect)

        currentY = getCurrentY(currentLine + 2, topMargin, bodyFontHeight)
        rect = New RectangleF(bodyR.Left + x2 + 3, Convert.ToSingle(currentY), CType(x2, Single), CType(bodyFontHeight, Single))
        centerText(ee.Graphics, "Data i miejsce wystawienia dokumentu", _bodySmallFont, _defaultBrush, rect)
    End Sub

End Class
