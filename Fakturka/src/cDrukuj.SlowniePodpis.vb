' Draws the lower and framing parts of a printed document and spells amounts out in Polish words.
' Slownie turns a Decimal into words digit by digit, using either złoty and grosz wording or the
' document's Waluta followed by grosze given as a bare number. The other methods draw the remarks
' block, the signature lines, the page header and the page footer. The drawing methods share the
' class's currentLine counter and currentY position: each advances currentLine and converts it
' with getCurrentY before drawing, so the order of calls sets the vertical layout. Data comes from
' Dok, Firma and mDanePodstawowe, and drawing goes through ee.Graphics.
Imports System.Drawing.Font
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class cDrukuj

#Region "Właściwości odpowiedzialne za drukowanie wydruków graficzny"
    ' właściwosci drukowania:

#End Region

    ''' <summary>
    ''' Builds the words in the wrt slots from lookup tables and joins them at Koniec. When Dok.Typ
    ''' equals typ, the integer part ends with Dok.Waluta and the grosze carry no unit word;
    ''' otherwise złoty and grosz forms are used. Example: 25.15 in the złoty mode gives
    ''' "dwadzieścia pięć złotych piętnaście groszy".
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal, ByVal typ As Long) As String
        Dim Temp As Object
        Dim eb(10) As String
        Dim ej As Long
        ' Inside this function, ee names this local array of thousands words and hides the ee
        ' member used for drawing by the other methods.
        Dim ee(10) As String
        Dim LiczbaCyfr As Object
        Dim b(10) As String
        Dim c(10) As String
        ' Holds one slot per digit position: 1 and 2 for grosz units and tens, and 3 to 10 for
        ' integer units up to ten-millions. Slots start empty, so positions that are never reached
        ' add nothing to the result.
        Dim wrt(10) As String
        Dim rs As Decimal
        Dim d(10) As String
        Dim Gr As Long
        Dim I1 As Long
        Dim I2 As Long
        Dim I3 As Long
        Dim I4 As Long
        Dim I5 As Long
        Dim I6 As Long
        Dim I7 As Long
        Dim I8 As Long
        Dim I9 As Long
        Dim I10 As Long
        Dim I11 As Long
        Dim I12 As Long
        Dim ax(10) As String
        Dim dx(10) As String
        Dim ex(10) As String
        Dim ujemna As Boolean
        ujemna = False

        ' Rounds to two decimals through a formatted string, so the grosz digits read below are
        ' the rounded ones.
        r = Format(r, "0.00")
        If r < 0 Then
            ujemna = True
            r = -r
        End If

        For Gr = 1 To 10
            wrt(Gr) = ""
        Next
        eb(0) = ""
        ' Only the grosz tables eb and c and the units-with-unit table ax differ between the two
        ' modes; b, d, dx, ee and ex below are shared.
        If Dok.Typ = typ Then
            eb(1) = "jeden "
            eb(2) = "dwa "
            eb(3) = "trzy "
            eb(4) = "cztery "
            eb(5) = "pięć "
            eb(6) = "sześć "
            eb(7) = "siedem "
            eb(8) = "osiem "
            eb(9) = "dziewięć "

            c(0) = "dziesięć "
            c(1) = "jedenaście "
            c(2) = "dwanaście "
            c(3) = "trzynaście "
            c(4) = "czternaście "
            c(5) = "piętnaście "
            c(6) = "szesnaście "
            c(7) = "siedemnaście "
            c(8) = "osiemnaście "
            c(9) = "dziewiętnaście "

            ax(0) = ""
            ax(1) = "jeden " & Dok.Waluta & " "
            ax(2) = "dwa " & Dok.Waluta & " "
            ax(3) = "trzy " & Dok.Waluta & " "
            ax(4) = "cztery " & Dok.Waluta & " "
            ax(5) = "pięć " & Dok.Waluta & " "
            ax(6) = "sześć " & Dok.Waluta & " "
            ax(7) = "siedem " & Dok.Waluta & " "
            ax(8) = "osiem " & Dok.Waluta & " "
            ax(9) = "dziewięć " & Dok.Waluta & " "
        Else
            eb(1) = "jeden grosz"
            eb(2) = "dwa grosze"
            eb(3) = "trzy grosze"
            eb(4) = "cztery grosze"
            eb(5) = "pięć groszy"
            eb(6) = "sześć groszy"
            eb(7) = "siedem groszy"
            eb(8) = "osiem groszy"
            eb(9) = "dziewięć groszy"

            c(0) = "dziesięć groszy"
            c(1) = "jedenaście groszy"
            c(2) = "dwanaście groszy"
            c(3) = "trzynaście groszy"
            c(4) = "czternaście groszy"
            c(5) = "piętnaście groszy"
            c(6) = "szesnaście groszy"
            c(7) = "siedemnaście groszy"
            c(8) = "osiemnaście groszy"
            c(9) = "dziewiętnaście groszy"

            ax(0) = ""
            ax(1) = "jeden złoty "
            ax(2) = "dwa złote "
            ax(3) = "trzy złote "
            ax(4) = "cztery złote "
            ax(5) = "pięć złotych "
            ax(6) = "sześć złotych "
            ax(7) = "siedem złotych "
            ax(8) = "osiem złotych "
            ax(9) = "dziewięć złotych "
        End If
        b(0) = ""
        b(1) = ""
        b(2) = "dwadzieścia "
        b(3) = "trzydzieści "
        b(4) = "czterdzieści "
        b(5) = "pięćdziesiąt "
        b(6) = "sześćdziesiąt "
        b(7) = "siedemdziesiąt "
        b(8) = "osiemdziesiąt "
        b(9) = "dziewięćdziesiąt "

        d(0) = "dziesięć "
        d(1) = "jedenaście "
        d(2) = "dwanaście "
        d(3) = "trzynaście "
        d(4) = "czternaście "
        d(5) = "piętnaście "
        d(6) = "szesnaście "
        d(7) = "siedemnaście "
        d(8) = "osiemnaście "
        d(9) = "dziewiętnaście "

        dx(0) = ""
        dx(1) = "sto "
        dx(2) = "dwieście "
        dx(3) = "trzysta "
        dx(4) = "czterysta "
        dx(5) = "pięćset "
        dx(6) = "sześćset "
        dx(7) = "siedemset "
        dx(8) = "osiemset "
        dx(9) = "dziewięćset "

        ee(0) = ""
        ee(1) = "jeden tysiąc "
        ee(2) = "dwa tysiące "
        ee(3) = "trzy tysiące "
        ee(4) = "cztery tysiące "
        ee(5) = "pięć tysięcy "
        ee(6) = "sześć tysięcy "
        ee(7) = "siedem tysięcy "
        ee(8) = "osiem tysięcy "
        ee(9) = "dziewięć tysięcy "

        ex(0) = ""
        ex(1) = "jeden milion "
        ex(2) = "dwa miliony "
        ex(3) = "trzy miliony "
        ex(4) = "cztery miliony "
        ex(5) = "pięć milionów "
        ex(6) = "sześć milionów "
        ex(7) = "siedem milionów "
        ex(8) = "osiem milionów "
        ex(9) = "dziewięć milionów "

        ' Adding 100000000 pads the integer part to nine digits, and adding 0.0001 forces a
        ' fractional part, so Str yields a fixed layout. For example, 1234.56 becomes "
        ' 100001234.5601" and is cut to " 100001234.56", with the point at position 11.
        Temp = Str(r + 100000000.0001)
        Temp = Left(CStr(Temp), 13) 'jak wczesniej przed przecinkiem wszystko na str jak mniej to bys uciela i byly bledy
        rs = CLng(Val(Temp)) \ 1 - 100000000 'konwersja na decimal

        ' rs is used only to count integer digits. Str adds a leading space, so LiczbaCyfr is the
        ' digit count plus four: 1234 gives " 1234", which is 5 + 3 = 8. The GoTo Koniec checks
        ' below stop once every present digit has been spelled.
        LiczbaCyfr = Len(Str(rs)) + 3
        ' Reads digits by fixed position in that layout: I1 and I2 are the grosz units and tens,
        ' and I3 to I10 are the integer units up to ten-millions, skipping the point.
        I1 = CLng(Mid(Temp, 13, 1))
        I2 = CLng(Mid(Temp, 12, 1))
        I3 = CLng(Mid(Temp, 10, 1))
        I4 = CLng(Mid(Temp, 9, 1))
        I5 = CLng(Mid(Temp, 8, 1))
        I6 = CLng(Mid(Temp, 7, 1))
        I7 = CLng(Mid(Temp, 6, 1))
        I8 = CLng(Mid(Temp, 5, 1))
        I9 = CLng(Mid(Temp, 4, 1))
        I10 = CLng(Mid(Temp, 3, 1))
        I1 = Val(I1)
        wrt(1) = eb(CInt(I1))
        I2 = Val(I2)
        ' A tens digit of 1 means a teen, so the whole pair comes from c and the tens slot stays
        ' empty.
        If I2 = 1 Then
            wrt(1) = c(I1)
        Else
            If I1 = 0 Then
                ' When both grosz digits are zero an explicit zero is written, so 5.00 in the
                ' złoty mode ends "pięć złotych zero groszy".
                If I2 = 0 Then
                    If Dok.Typ = typ Then
                        wrt(2) = "zero "
                    Else
                        wrt(2) = "zero groszy"
                    End If
                Else
                    wrt(2) = b(I2)
                End If
            Else
                If I2 <> 0 Then wrt(2) = b(I2)
            End If
        End If
        ' With a zero units digit there is no units word, so the tens word has to carry the unit
        ' itself: 0.30 gives "trzydzieści groszy".
        If Dok.Typ = typ Then
            If I1 = 0 Then
                If I2 > 1 Then wrt(2) = b(I2) & " "
            End If
        Else
            If I1 = 0 Then
                If I2 > 1 Then wrt(2) = b(I2) & "groszy"
            End If
            ' "jeden grosz" takes "y" after tens of 2 to 9: 0.21 gives "dwadzieścia jeden groszy".
            If I1 = 1 And I2 > 1 Then wrt(1) = wrt(1) & "y"
        End If

        I3 = Val(I3)
        wrt(3) = ax(CInt(I3))
        If Dok.Typ = typ Then
            If I3 = 1 And Val(I5) > 0 Then wrt(3) = Left(wrt(3), Len(wrt(3)) - Len(Dok.Waluta) - 1) & Dok.Waluta & " "
        Else
            ' Left(..., Len - 6) cuts the six characters "złoty " in a whole amount above 1, so 21
            ' reads "dwadzieścia jeden złotych".
            If I3 = 1 And Int(r) > 1 Then wrt(3) = Left(wrt(3), Len(wrt(3)) - 6) & "złotych "
        End If
        ' A single integer digit has been spelled, so the function stops here.
        If LiczbaCyfr = 5 Then
            GoTo Koniec
        End If

        I4 = Val(I4)
        ' An integer tens digit of 1 replaces the units slot with the teen word and its unit, so
        ' 15 gives "piętnaście złotych".
        If I4 = 1 Then
            If Dok.Typ = typ Then
                wrt(3) = d(I3) & Dok.Waluta & " "
            Else
                wrt(3) = d(I3) & "złotych "
            End If
        Else
            wrt(4) = b(I4)
        End If

        ' Round tens such as 20 have no units word, so the tens slot takes the unit word.
        If Dok.Typ = typ Then
            If I3 = 0 Then
                If I4 > 1 Then wrt(4) = b(I4) & Dok.Waluta & " "
            End If
        Else
            If I3 = 0 Then
                If I4 > 1 Then wrt(4) = b(I4) & "złotych "
            End If
        End If

        If LiczbaCyfr = 6 Then
            GoTo Koniec
        End If

        I5 = Val(I5)
        ' A number such as 300 has neither tens nor units words, so the unit word alone goes into
        ' slot 4, after "trzysta".
        If Dok.Typ = typ Then
            If I3 = 0 And I4 = 0 Then
                wrt(4) = Dok.Waluta & " "
            End If
        Else
            If I3 = 0 And I4 = 0 Then
                wrt(4) = "złotych "
            End If
        End If


        wrt(5) = dx(CInt(I5))

        If LiczbaCyfr = 7 Then
            GoTo Koniec
        End If


        I6 = Val(I6)
        wrt(6) = ee(CInt(I6))
        ' Cuts the seven characters "tysiąc " when a ten- or hundred-thousands digit is present:
        ' 21000 gives "dwadzieścia jeden tysięcy".
        If I6 = 1 And Val(I8 & I7) > 0 Then wrt(6) = Left(wrt(6), Len(wrt(6)) - 7) & "tysięcy "
        If LiczbaCyfr = 8 Then GoTo Koniec

        I7 = Val(I7)
        If I7 = 1 Then
            ' A ten-thousands digit of 1 makes the thousands a teen, so 15000 gives "piętnaście
            ' tysięcy".
            wrt(6) = d(CInt(I6)) & "tysięcy "
        Else
            wrt(7) = b(CInt(I7))
        End If
        ' For 20000 there is no thousands word, so the tens word carries "tysięcy".
        If I6 = 0 AndAlso I7 > 1 Then wrt(7) = b(CInt(I7)) & "tysięcy "

        If LiczbaCyfr = 9 Then GoTo Koniec
        I8 = Val(I8)
        ' For 300000 only the hundreds word is present, so "tysięcy" goes into slot 7, after
        ' "trzysta".
        If I7 = 0 And I6 = 0 And I8 <> 0 Then
            wrt(7) = "tysięcy "
        End If
        wrt(8) = dx(CInt(I8))

        If LiczbaCyfr = 10 Then GoTo Koniec
        I9 = Val(I9)
        wrt(9) = ex(CInt(I9))

        If LiczbaCyfr = 11 Then GoTo Koniec
        I10 = Val(I10)
        ' Millions follow the same teen rule, so 12000000 gives "dwanaście milionów złotych zero
        ' groszy" in the złoty mode.
        If I10 = 1 Then

            wrt(9) = d(CInt(I9)) & "milionów "
        Else
            wrt(10) = b(CInt(I10))

        End If
        If I9 = 0 Then wrt(10) = b(CInt(I10)) & "milionów "

Koniec:
        ' Joins the slots from the highest position to the lowest; each word carries its own
        ' trailing space.
        Slownie = wrt(10) & wrt(9) & wrt(8) & wrt(7) & wrt(6) & wrt(5) & wrt(4) & wrt(3) & wrt(2) & wrt(1)

    End Function

    ''' <summary>
    ''' Prints the document's remarks wrapped to the page width, then the company's description in a
    ''' framed box, and moves currentLine past what it drew.
    ''' </summary>
    Private Sub Opis()

        'drukuje opis
        If Dok.Opis <> "" Then
            Dim rec As RectangleF
            Dim length As Single
            currentLine += 1
            currentLine += 1
            currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
            length = ee.Graphics.MeasureString("Uwagi: " & Dok.Opis, _bodyFont).Width
            Dim length2 As Long
            ' Estimates the number of wrapped lines from the measured width. For example, a width
            ' of 900 against 400 available gives 2.25 + 0.51 = 2.76, which CLng rounds to 3 lines,
            ' setting the rectangle height.
            length2 = CLng((length / (Convert.ToSingle(pageWidth) - bodyR.Left - 10) + 0.51))
            rec = New RectangleF(bodyR.Left + 10.0F, currentY, Convert.ToSingle(pageWidth) - bodyR.Left - 10.0F, bodyFontHeight * length2)
            LeftText(ee.Graphics, "Uwagi: " & Dok.Opis, _bodyFont, _defaultBrush, rec)
            ' One line was already counted before drawing, so only the extra wrapped lines are
            ' added.
            currentLine += (length2 - 1)
        End If

        If Firma.Opis <> "" Then
            currentLine += 1
            currentLine += 2
            Dim czcionka As Drawing.Font
            ' Falls back to a second font name if creating Arial throws.
            Try
                czcionka = New Drawing.Font("Arial", 8)
            Catch
                czcionka = New Drawing.Font("New Currier", 8)
            End Try
            currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

            ' Makes the box four body-font lines high; Convert.ToInt64 rounds the height to a
            ' whole number.
            Dim i As Decimal = Convert.ToInt64(bodyFontHeight * 4)

            Ramka2(Firma.Opis, czcionka, bodyR.Left + 10, currentY, pageWidth - 20, i, -1, False)
        End If
    End Sub

    ''' <summary>
    ''' Advances currentLine by two and looks up the ids of six document types by abbreviation. It
    ''' reuses one cTypDok object: for each type, Skrot is set and CzyJest is called before Id is
    ''' read.
    ''' </summary>
    Private Sub BezPodpisu()

        currentLine += 2
        Dim czcionka As Drawing.Font
        Try
            czcionka = New Drawing.Font("Arial", 7)
        Catch
            czcionka = New Drawing.Font("New Currier", 7)
        End Try
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        Dim i As Decimal = Convert.ToInt64(bodyFontHeight * 4)

        Dim VAT As Long
        Dim MPP As Long
        Dim WDT As Long
        Dim FVW As Long
        Dim RU As Long
        Dim RA As Long
        Dim TypDok As cTypDok
        TypDok = New cTypDok(mBaza)
        TypDok.Skrot = "KFV"
        TypDok.CzyJest()
        VAT = TypDok.Id
        TypDok.Skrot = "FKMP"
        TypDok.CzyJest()
        MPP = TypDok.Id
        TypDok.Skrot = "KWDT"
        TypDok.CzyJest()
        WDT = TypDok.Id
        TypDok.Skrot = "KFVW"
        TypDok.CzyJest()
        FVW = TypDok.Id
        TypDok.Skrot = "KRU"
        TypDok.CzyJest()
        RU = TypDok.Id
        TypDok.Skrot = "KRA"
        TypDok.CzyJest()
        RA = TypDok.Id
        If Dok.Typ = VAT Or Dok.Typ = MPP Or Dok.Typ = WDT Or Dok.Typ = FVW Or Dok.Typ = RU Or Dok.Typ = RA Then

        End If
    End Sub

    ''' <summary>
    ''' Draws the signature area: an optional paid stamp, the receiver's and issuer's names, dotted
    ''' signature lines and captions. The receiver's side is left out for the FPV, TypPAR and TypKPA
    ''' types.
    ''' </summary>
    Private Sub Podpis()
        Dim Osoba As String
        currentLine += 1
        currentLine += 1

        ' Draws the stamp only when the gross amount is fully paid and mDanePodstawowe.Zaplacono
        ' is False. The stamp is placed two lines lower, raised by 50, near the middle of the
        ' page.
        If Dok.Brutto - Dok.Zaplacono = 0 And mDanePodstawowe.Zaplacono = False Then
            Dim pic As System.Drawing.Image = My.Resources.zaplacono
            currentY = getCurrentY(currentLine + 2, topMargin, bodyFontHeight)
            Dim pp As Point = New Point(CInt(bodyR.Left + (pageWidth / 2) - 100), currentY - 50)
            ee.Graphics.DrawImage(pic, pp)
        End If

        'sprawdzam id-ki dwoch typow po to jezeli to tylko  na jeden typ to zadziala jak dojdzie drugi z tej listy to tez wejdzie
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)

        ' Looks up the FPV id from mBaza on each call; together with TypPAR and TypKPA it selects
        ' the documents printed without the receiver's side.
        Dim typ As cTypDok
        Dim idFPV As Long
        typ = New cTypDok(mBaza)
        typ.Skrot = "FPV"
        typ.CzyJest()
        idFPV = typ.Id

        If Dok.Typ <> idFPV And Dok.Typ <> TypPAR And Dok.Typ <> TypKPA Then
            ee.Graphics.DrawString(Dok.Osoba, _bodyFont, _defaultBrush, bodyR.Left + 100, currentY)
        End If
        ee.Graphics.DrawString(Dok.Wystawil, _bodyFont, _defaultBrush, bodyR.Left + (pageWidth / 2) + 100, currentY)

        currentLine += 1
        currentLine += 1
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        ' The receiver's dotted line and caption also require VatBezPodpisu to be False, while the
        ' receiver's name above does not.
        If Dok.Typ <> idFPV And Dok.Typ <> TypPAR And Dok.Typ <> TypKPA And mDanePodstawowe.VatBezPodpisu = False Then
            ee.Graphics.DrawString("....................................", _bodyFont, _defaultBrush, bodyR.Left + 100, currentY)
        End If
        ee.Graphics.DrawString("....................................", _bodyFont, _defaultBrush, bodyR.Left + (pageWidth / 2) + 100, currentY)
        currentLine += 1
        currentY = getCurrentY(currentLine, topMargin, bodyFontHeight)
        If Dok.Typ <> idFPV And Dok.Typ <> TypPAR And Dok.Typ <> TypKPA And mDanePodstawowe.VatBezPodpisu = False Then
            ee.Graphics.DrawString("(osoba upoważniona do odbioru dokumentu)", _SmallFont, _defaultBrush, bodyR.Left + 100, currentY)
        End If
        ee.Graphics.DrawString("(osoba upoważniona do wystawienia dokumentu)", _SmallFont, _defaultBrush, bodyR.Left + (pageWidth / 2) + 90, currentY)
        ' Reserves two extra lines when VatBezPodpisu is set.
        If mDanePodstawowe.VatBezPodpisu = 1 Then
            currentLine += 2
        End If
    End Sub

    ''' <summary>
    ''' Draws the page header: a rule under the header area, the page number at right, and at left
    ''' the document name, number, sale date and an original/copy marker.
    ''' </summary>
    Private Sub Naglowek()

        ee.Graphics.DrawLine(_defaultPen, ReportheaderR.Left, ReportheaderR.Bottom + 1, ReportheaderR.Right, ReportheaderR.Bottom + 1)
        RightText(ee.Graphics, "Strona " & _currentPage.ToString, _headerFont, _defaultBrush, ReportheaderR)

        Dim ORG As String
        ' Cases 1 to 3 leave ORG unset when BezOryginal is on, and so does any value outside 1 to
        ' 5; the unset string concatenates as empty, so no marker is printed. Cases 4 and 5 mark a
        ' duplicate with today's date, adding the original or copy word only when BezOryginal is
        ' on.
        Select Case _Oryginal
            Case 1
                If mDanePodstawowe.BezOryginal Then Exit Select
                ORG = "ORYGINAŁ"
            Case 2
                If mDanePodstawowe.BezOryginal Then Exit Select
                ORG = "KOPIA"
            Case 3
                If mDanePodstawowe.BezOryginal Then Exit Select
                ORG = "ORYGINAŁ/KOPIA/DUPLIKAT"
            Case 4
                If Not mDanePodstawowe.BezOryginal Then
                    ORG = "DUPLIKAT dnia:" & Now.Date
                Else
                    ORG = "DUPLIKAT ORYGINAŁ dnia:" & Now.Date
                End If
            Case 5
                If Not mDanePodstawowe.BezOryginal Then
                    ORG = "DUPLIKAT dnia:" & Now.Date
                Else
                    ORG = "DUPLIKAT KOPIA dnia:" & Now.Date
                End If
        End Select
        ' When Dok.Mc is True, the sale date prints as month and year only.
        If Dok.Mc = True Then
            LeftText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa & " z dnia " & Format(Dok.Sprz, "MMMM yyyy") & "          " & ORG, _headerFont, _defaultBrush, ReportheaderR)
        Else
            LeftText(ee.Graphics, Dok.Nazwa_dok & " Nr " & Dok.Nazwa & " z dnia " & Dok.Sprz & "          " & ORG, _headerFont, _defaultBrush, ReportheaderR)
        End If


    End Sub

    ''' <summary>
    ''' Draws the footer rule at the bottom of the body area, the page number marked "ostatnia" on
    ''' the final page, and a print credit that is shorter when Licencja is 1. ee.HasMorePages must
    ''' already be decided for this page when this runs, because the last-page mark is read from it.
    ''' </summary>
    Private Sub Stopka()
        Dim last As String = ""
        If Not ee.HasMorePages Then last = "ostatnia"
        ee.Graphics.DrawLine(_defaultPen, bodyR.Left, bodyR.Bottom, bodyR.Right, bodyR.Bottom)
        RightText(ee.Graphics, "Strona " & _currentPage.ToString & " " & last, _SmallFont, _defaultBrush, ReportFooterR)
        If mDanePodstawowe.Licencja = 1 Then
            LeftText(ee.Graphics, "DRUK: Mega Fakturka ", _SmallFont, _defaultBrush, ReportFooterR)
        Else
            LeftText(ee.Graphics, "DRUK: Mega Fakturka - program do fakturowania  www.invoice-app.example", _SmallFont, _defaultBrush, ReportFooterR)
        End If

    End Sub

End Class
