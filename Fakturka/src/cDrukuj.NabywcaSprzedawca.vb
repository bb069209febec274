' Draws the seller and buyer blocks of a printed document header onto the current page graphics
' (ee.Graphics). The seller goes in a left column at bodyR.Left + 10; the buyer, with an optional
' recipient, goes in a column shifted right by x2 + 3. Both functions take the column width x2 and
' place each row through getCurrentY, counted from the shared currentLine, writing the running y
' position into the shared currentY field. Neither changes currentLine; each returns how many body
' rows its block spans. Document type ids for WDT, KWDT, FVW and KFVW are looked up in the
' database on every call and decide whether the NIP is prefixed with Nip2.
Imports Fakturka.cDokumentyKwotyBLL
Imports Fakturka.cInfoDodBox
Imports Fakturka.cRejestrVat
Imports System.Drawing.Printing
Imports System.Windows.Forms.PrintDialog
Imports System.Drawing
Imports System.Drawing.Font
Imports Fakturka.cUstawieniaPrinter
Imports Fakturka.cParagony
Imports Fakturka.cInOut


Partial Public Class cDrukuj



    ''' <summary>
    ''' Builds the buyer block in one of two layouts. With a recipient shown, Regon and Krs share
    ''' the tax-id line and the recipient lines follow. Otherwise the address takes two lines, and
    ''' Regon and Krs get lines of their own. For a one-row name with no recipient, Regon or Krs, it
    ''' returns 5.
    ''' </summary>
    Private Function Nabywca( ByVal x2 As Long) As Long

        Dim VFont As Font

        ' If creating the Arial font throws, a second family is tried; an exception from that one
        ' is not caught here. The font is disposed at the end of the function.
        Try
            VFont = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        Catch
            VFont = New System.Drawing.Font("New Currier", 10, FontStyle.Bold)

        End Try

        ' The block starts one row below currentLine. Every later y position is computed afresh
        ' from currentLine plus the rows used so far, rather than by adding to currentY.
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)

        ' Counts the single-line rows under the name box. It starts at 1 so that, added to the
        ' name rows, it points to the first row after the name.
        Dim LicznikLiniInfo As Integer = 1
        Dim licznikWierszyBoxNabywca As Long
        Dim sizeLoc As SizeF
        Dim rec As RectangleF

        ' Both conditions must hold for the recipient layout; a recipient name with the
        ' mDanePodstawowe.Odbiorca setting off falls through to the buyer-only layout.
        If Dok.Odbiorca <> "" And mDanePodstawowe.Odbiorca = True Then

            'ustalanie wysokości boxa

            If Dok.Typ = TypRAC Or Dok.Typ = TypKRA Then

                sizeLoc = ee.Graphics.MeasureString("Nabywca: " & Dok.NazwaK, VFont)


                ' Estimates the wrapped row count from the one-line width of label plus name,
                ' divided by the column width x2 and offset by 0.6 before becoming a whole number.
                ' A text 1.5 column widths wide gives 2.1, so two rows. The same count sizes the
                ' rectangle and sets where the address line starts.
                licznikWierszyBoxNabywca = Val(sizeLoc.Width / x2 + 0.6)
            Else
                sizeLoc = ee.Graphics.MeasureString("Nabywca/płatnik: " & Dok.NazwaK, VFont)


                licznikWierszyBoxNabywca = Val(sizeLoc.Width / x2 + 0.6)
            End If
            ' The rectangle is x2 wide and one bodyFontHeight per estimated row tall, placed in
            ' the right-hand column.
            rec = New RectangleF(bodyR.Left + x2 + 3 + 10, currentY, x2, bodyFontHeight * licznikWierszyBoxNabywca)

            ' TypRAC and TypKRA documents use the plain "Nabywca" label and all others the
            ' buyer/payer label. It is the same choice used for the measurement, so the measured
            ' and drawn text agree.
            If Dok.Typ = TypRAC Or Dok.Typ = TypKRA Then
                LeftText(ee.Graphics, "Nabywca: " & Dok.NazwaK, VFont, _defaultBrush, rec)

            Else
                LeftText(ee.Graphics, "Nabywca/płatnik: " & Dok.NazwaK, VFont, _defaultBrush, rec)
            End If

            currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + LicznikLiniInfo, topMargin, bodyFontHeight)

            ' In this layout street, postcode and city share one line.
            ee.Graphics.DrawString("" & Dok.Ulica & ", " & Dok.KodPoczt & " " & Dok.Miasto, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)

            LicznikLiniInfo = LicznikLiniInfo + 1


            currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + LicznikLiniInfo, topMargin, bodyFontHeight)

            Dim WDT As Long, KWDT As Long, FVW As Long, KFVW As Long, s As String
            ' One cTypDok is reused: each lookup sets Skrot, calls CzyJest and reads Id. The four
            ' ids are only compared with Dok.Typ below.
            Dim mTyp As New cTypDok(mBaza)

            mTyp.Skrot = "WDT"
            mTyp.CzyJest()
            WDT = mTyp.Id

            mTyp.Skrot = "KWDT"
            mTyp.CzyJest()
            KWDT = mTyp.Id

            mTyp.Skrot = "FVW"
            mTyp.CzyJest()
            FVW = mTyp.Id

            mTyp.Skrot = "KFVW"
            mTyp.CzyJest()
            KFVW = mTyp.Id

            ' Regon and Krs are gathered into one suffix, e.g. "Regon: 123 Krs: 456", appended to
            ' whichever tax-id line is drawn. If neither NIP nor Pesel is drawn, the suffix is not
            ' printed either.
            If Dok.Regon <> "" Then
                s = "Regon: " & Dok.Regon
            Else
                s = ""
            End If

            If Dok.Krs <> "" Then
                s = s & " Krs: " & Dok.Krs
            End If

            'wyswietlanie NIP oraz Pesel

            If Dok.Typ = WDT Or Dok.Typ = KWDT Or Dok.Typ = FVW Or Dok.Typ = KFVW Then

                ' For the four EU-related types the NIP is printed with Nip2 and a space in front;
                ' without Nip2 only the NIP shows.
                Dim EU As String = ""
                If Dok.Nip2 <> "" Then EU = Dok.Nip2 & " "

                If Dok.Nip <> "" Then ee.Graphics.DrawString("NIP: " & EU & Dok.Nip & " " & s, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)

            Else
                ' For other types a Pesel takes precedence over the NIP, so at most one of them is
                ' printed.
                If Dok.Pesel <> "" Then

                    ee.Graphics.DrawString("Pesel: " & Dok.Pesel & " " & s, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)
                Else
                    If Dok.Nip <> "" Then
                        ee.Graphics.DrawString("NIP: " & Dok.Nip & " " & s, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)
                    End If
                End If

            End If

            ' The row counter advances even when no tax-id line was drawn, leaving that row blank.
            LicznikLiniInfo = LicznikLiniInfo + 1

            currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + LicznikLiniInfo, topMargin, bodyFontHeight)

            sizeLoc = ee.Graphics.MeasureString("Odbiorca: " & Dok.Odbiorca, VFont)


            ' The recipient box uses the same width estimate as the buyer name.
            Dim licznikWierszyBoxOdbiorca As Long = Val(sizeLoc.Width / x2 + 0.6)
            Dim rec2 As New RectangleF(bodyR.Left + x2 + 3 + 10, currentY, x2, bodyFontHeight * licznikWierszyBoxOdbiorca)

            LeftText(ee.Graphics, "Odbiorca: " & Dok.Odbiorca, VFont, _defaultBrush, rec2)
            ' Rows below the recipient box are counted from both box heights plus the info lines.
            currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + licznikWierszyBoxOdbiorca + LicznikLiniInfo, topMargin, bodyFontHeight)

            ee.Graphics.DrawString("" & Dok.UlicaOd, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)
            LicznikLiniInfo = LicznikLiniInfo + 1
            currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + licznikWierszyBoxOdbiorca + LicznikLiniInfo, topMargin, bodyFontHeight)
            ee.Graphics.DrawString(Dok.KodPocztowyOd & " " & Dok.MiejscowoscOd, _bodySmallFont, _defaultBrush, bodyR.Left + x2 + 3 + 10, currentY)
            ' Folds the recipient box rows and the last line into LicznikLiniInfo so the result
            ' covers the whole block. With one-row names, the postcode line sits at currentLine +
            ' 6, LicznikLiniInfo ends at 6 and the function returns 7.
            LicznikLiniInfo = LicznikLiniInfo + licznikWierszyBoxOdbiorca + 1

        Else

            ' Buyer-only layout: the name box is measured and drawn as in the recipient layout,
            ' then street and postcode/city go on separate lines.
            If Dok.Typ = TypRAC Or Dok.Typ = TypKRA Then

                sizeLoc = ee.Graphics.MeasureString("Nabywca: " & Dok.NazwaK, VFont)


                licznikWierszyBoxNabywca = Val(sizeLoc.Width / x2 + 0.6)
            Else
                sizeLoc = ee.Graphics.MeasureString("Nabywca/płatnik: " & Dok.NazwaK, VFont)


                licznikWierszyBoxNabywca = Val(sizeLoc.Width / x2 + 0.6)
            End If


            rec = New RectangleF(bodyR.Left + x2 + 3 + 10, currentY, x2, bodyFontHeight * licznikWierszyBoxNabywca)
            If Dok.Typ = TypRAC Or Dok.Typ = TypKRA Then
                LeftText(ee.Graphics, "Nabywca: " & Dok.NazwaK, VFont, _defaultBrush, rec)
            Else
                LeftText(ee.Graphics, "Nabywca/płatnik: " & Dok.NazwaK, VFont, _defaultBrush, rec)
            End If


            currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + LicznikLiniInfo, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("" & Dok.Ulica, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)

            LicznikLiniInfo = LicznikLiniInfo + 1
            currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + LicznikLiniInfo, topMargin, bodyFontHeight)
            ee.Graphics.DrawString(Dok.KodPoczt & " " & Dok.Miasto, _bodySmallFont, _defaultBrush, bodyR.Left + x2 + 3 + 10, currentY)

            LicznikLiniInfo = LicznikLiniInfo + 1
            currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + LicznikLiniInfo, topMargin, bodyFontHeight)

            Dim WDT As Long, KWDT As Long, FVW As Long, KFVW As Long
            ' The type ids are looked up again here, in the same way as in the other branch.
            Dim mTyp As New cTypDok(mBaza)

            mTyp.Skrot = "WDT"
            mTyp.CzyJest()
            WDT = mTyp.Id

            mTyp.Skrot = "KWDT"
            mTyp.CzyJest()
            KWDT = mTyp.Id

            mTyp.Skrot = "FVW"
            mTyp.CzyJest()
            FVW = mTyp.Id

            mTyp.Skrot = "KFVW"
            mTyp.CzyJest()
            KFVW = mTyp.Id

            'wyswietlanie NIP oraz Pesel

            If Dok.Typ = WDT Or Dok.Typ = KWDT Or Dok.Typ = FVW Or Dok.Typ = KFVW Then

                Dim EU As String = ""
                If Dok.Nip2 <> "" Then EU = Dok.Nip2 & " "

                ' Here the tax-id line carries no Regon or Krs; those get their own lines below.
                If Dok.Nip <> "" Then ee.Graphics.DrawString("NIP: " & EU & Dok.Nip, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)

            Else
                If Dok.Pesel <> "" Then

                    ee.Graphics.DrawString("Pesel: " & Dok.Pesel, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)
                Else
                    If Dok.Nip <> "" Then
                        ee.Graphics.DrawString("NIP: " & Dok.Nip, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)
                    End If
                End If

            End If

            ' Regon and Krs each take a row only when present, so each one adds one to the
            ' returned count.
            LicznikLiniInfo = LicznikLiniInfo + 1
            currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + LicznikLiniInfo, topMargin, bodyFontHeight)
            If Dok.Regon <> "" Then
                ee.Graphics.DrawString("Regon: " & Dok.Regon, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)

                LicznikLiniInfo = LicznikLiniInfo + 1
                currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + LicznikLiniInfo, topMargin, bodyFontHeight)
            End If

            If Dok.Krs <> "" Then
                ee.Graphics.DrawString("Krs: " & Dok.Krs, _bodySmallFont, _defaultBrush, bodyR.Left + 10 + x2 + 3, currentY)
                LicznikLiniInfo = LicznikLiniInfo + 1
                currentY = getCurrentY(currentLine + licznikWierszyBoxNabywca + LicznikLiniInfo, topMargin, bodyFontHeight)
            End If



        End If

        ' The result is the buyer name rows plus the info lines, which include any recipient rows. The "+ 1" start of
        ' LicznikLiniInfo covers the line the block begins below.
        Nabywca = licznikWierszyBoxNabywca + LicznikLiniInfo
        ' The font is used only for measuring and drawing the name box, so it can be disposed once
        ' the result is set.
        VFont.Dispose()

    End Function

    ''' <summary>
    ''' Builds the seller block in the left column from Firma: a wrapped name box, an address line,
    ''' a NIP line, optional Regon, Krs, Email and WWW lines, and a phone/fax line. It returns the
    ''' phone line's row offset plus one; with a one-row name and no optional lines that is 5.
    ''' </summary>
    Private Function Sprzedawca(ByVal x2 As Long) As Long

        Dim VFont As Font


        Try
            VFont = New System.Drawing.Font("Arial", 10, FontStyle.Bold)
        Catch
            VFont = New System.Drawing.Font("New Currier", 10, FontStyle.Bold)

        End Try

        ' Like the buyer block, the seller block starts one row below currentLine.
        currentY = getCurrentY(currentLine + 1, topMargin, bodyFontHeight)

        Dim licznikWierszyBoxSprzedawca As Long
        Dim rec As RectangleF

        Dim WDT As Long, KWDT As Long, FVW As Long, KFVW As Long, s As String

        ' The type ids are resolved before drawing and are used only for the NIP prefix choice
        ' below.
        Dim mTyp As New cTypDok(mBaza)

        mTyp.Skrot = "WDT"
        mTyp.CzyJest()
        WDT = mTyp.Id

        mTyp.Skrot = "KWDT"
        mTyp.CzyJest()
        KWDT = mTyp.Id

        mTyp.Skrot = "FVW"
        mTyp.CzyJest()
        FVW = mTyp.Id

        mTyp.Skrot = "KFVW"
        mTyp.CzyJest()
        KFVW = mTyp.Id

        Dim sizeLoc As SizeF

        If Dok.Typ = TypRAC Or Dok.Typ = TypKRA Then
            sizeLoc = ee.Graphics.MeasureString("Sprzedawca: " + Firma.Nazwa, VFont)
            ' Uses an offset of 0.5 instead of the buyer's 0.6; a name 1.5 column widths wide
            ' gives 2.0, so two rows.
            licznikWierszyBoxSprzedawca = Val(sizeLoc.Width / x2 + 0.5)
        Else
            sizeLoc = ee.Graphics.MeasureString("Sprzedawca/podatnik: " + Firma.Nazwa, VFont)
            licznikWierszyBoxSprzedawca = Val(sizeLoc.Width / x2 + 0.5)
        End If
        ' Row height in this box is the name font's own height plus 2, unlike the buyer box, which
        ' uses bodyFontHeight. The lines below are still placed in bodyFontHeight rows.
        rec = New RectangleF(bodyR.Left + 10, currentY, x2, Val(VFont.GetHeight(ee.Graphics) + 2) * licznikWierszyBoxSprzedawca)

        If Dok.Typ = TypRAC Or Dok.Typ = TypKRA Then
            LeftText(ee.Graphics, "Sprzedawca: " + Firma.Nazwa, VFont, _defaultBrush, rec)
        Else
            LeftText(ee.Graphics, "Sprzedawca/podatnik: " + Firma.Nazwa, VFont, _defaultBrush, rec)
        End If


        ' From here the counter holds the row offset of the line being drawn: name rows plus 1 is
        ' the address line.
        licznikWierszyBoxSprzedawca = licznikWierszyBoxSprzedawca + 1
        currentY = getCurrentY(currentLine + licznikWierszyBoxSprzedawca, topMargin, bodyFontHeight)

        ee.Graphics.DrawString(Firma.KodPoczt & " " & Firma.Miejscowosc & ", " & Firma.Ulica, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)

        'wyswietlanie NIP oraz Pesel
        licznikWierszyBoxSprzedawca = licznikWierszyBoxSprzedawca + 1
        ' The NIP row is reserved even when Firma.Nip is empty.
        currentY = getCurrentY(currentLine + licznikWierszyBoxSprzedawca, topMargin, bodyFontHeight)

        ' For the four EU-related types, Nip2 and a space prefix the NIP.
        If Dok.Typ = WDT Or Dok.Typ = KWDT Or Dok.Typ = FVW Or Dok.Typ = KFVW Then

            Dim EU As String = ""
            If Firma.Nip2 <> "" Then EU = Firma.Nip2 & " "

            If Firma.Nip <> "" Then ee.Graphics.DrawString("NIP: " & EU & Firma.Nip, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)

        Else
            If Firma.Nip <> "" Then ee.Graphics.DrawString("NIP: " & Firma.Nip, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        End If


        ' Each optional field adds a row only when it is non-empty, so absent fields leave no
        ' gaps.
        If Firma.Regon <> "" Then
            licznikWierszyBoxSprzedawca = licznikWierszyBoxSprzedawca + 1
            currentY = getCurrentY(currentLine + licznikWierszyBoxSprzedawca, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("Regon: " & Firma.Regon, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        End If

        If Firma.Krs <> "" Then
            licznikWierszyBoxSprzedawca = licznikWierszyBoxSprzedawca + 1
            currentY = getCurrentY(currentLine + licznikWierszyBoxSprzedawca, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("Krs: " & Firma.Krs, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)

        End If
        If Firma.Email <> "" Then
            licznikWierszyBoxSprzedawca = licznikWierszyBoxSprzedawca + 1
            currentY = getCurrentY(currentLine + licznikWierszyBoxSprzedawca, topMargin, bodyFontHeight)
            ee.Graphics.DrawString("Email: " & Firma.Email, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)

        End If

        If Firma.WWW <> "" Then
            licznikWierszyBoxSprzedawca = licznikWierszyBoxSprzedawca + 1
            currentY = getCurrentY(currentLine + licznikWierszyBoxSprzedawca, topMargin, bodyFontHeight)

            ee.Graphics.DrawString("WWW: " & Firma.WWW, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        End If

        ' The phone row is always reserved, even if no phone or fax number is set.
        licznikWierszyBoxSprzedawca = licznikWierszyBoxSprzedawca + 1
        currentY = getCurrentY(currentLine + licznikWierszyBoxSprzedawca, topMargin, bodyFontHeight)

        ' Joins the numbers onto one line. With Tel1, Tel2 and Fax set it reads "tel: A , B fax:
        ' C"; with only Tel2, "tel: B"; with only Fax, "fax: C".
        Dim telefon As String
        telefon = ""
        If Firma.Tel1 <> "" Then
            telefon = "tel: " & Firma.Tel1
        End If

        If Firma.Tel2 <> "" Then
            If telefon = "" Then
                telefon = "tel: " & Firma.Tel2
            Else
                telefon = telefon & " , " & Firma.Tel2
            End If
        End If

        If Firma.Fax <> "" Then
            If telefon = "" Then
                telefon = "fax: " & Firma.Fax
            Else
                telefon = telefon & " fax: " & Firma.Fax
            End If
        End If


        ee.Graphics.DrawString(telefon, _bodySmallFont, _defaultBrush, bodyR.Left + 10, currentY)
        ' The extra 1 makes the result point one row past the phone row.
        Sprzedawca = licznikWierszyBoxSprzedawca + 1
        VFont.Dispose()


    End Function


End Class
