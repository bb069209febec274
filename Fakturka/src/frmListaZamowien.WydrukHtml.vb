' Writes an invoice-style document as an HTML page into the tmp folder beside the executable. It
' uses the form's current document dok, the corrected document Dokk, the seller data Firma and the
' item cursors Poz and Pozk. Drukuj first resolves document-type ids from short codes through
' cTypDok. It then writes the head, title, parties, payment, optional currency, item tables,
' per-rate totals, amounts due and footer, in that fixed order, all through file number 1. The
' item table parts come from calls to Tabelkahtml, Pozycje and Pozycjek while the cursors are
' advanced to their end. The suma, sumavat and nazwavat arrays reset beforehand are read
' afterwards as the breakdown by VAT rate, and for WDT and KWDT every amount is divided by the
' document's rate.
Imports ADODB
Imports FastReport
Partial Public Class frmListaZamowien
    Inherits Form

    ''' <summary>
    ''' Only the file name is passed in, and every write here uses file number 1 until FileClose at
    ''' the end. Poz and Pozk are read from wherever they stand to their end and are left there, so
    ''' a second call prints no items unless they are repositioned first.
    ''' </summary>
    Public Sub Drukuj(ByVal plikNazwa As String)
        Try
            ' If opening in Output mode, which truncates the file, raises, the same path is
            ' reopened in Append mode and the page is written after whatever the file already
            ' holds.
            FileOpen(1, Application.StartupPath & "/tmp/" & plikNazwa, OpenMode.Output, OpenAccess.Write)
        Catch

            FileOpen(1, Application.StartupPath & "/tmp/" & plikNazwa, OpenMode.Append, OpenAccess.Write)
        End Try
        PrintLine(1, "<html>")
        PrintLine(1, "<head>")
        PrintLine(1, "<meta http-equiv=""Content-Language"" content=""pl"">")
        ' The page declares the Windows-1250 Central European code page for the Polish text
        ' written below.
        PrintLine(1, "<meta http-equiv=""Content-Type"" content=""text/html; charset=windows-1250"">")

        Dim liczpoz, liczsuma, i As Long
        Dim tyt As String

        ' Ids of the document types the layout branches on, each found from its short code, so
        ' comparisons with dok.Typ follow whatever ids the database holds.
        Dim KFV, KFVMP, PAR, FPV, WDT, KWDT As Long
        Dim stmp1, stmp As cTypDok
        ' stmp1 is reused for every code lookup, while stmp separately holds the type of the
        ' document being printed.
        stmp1 = New cTypDok(mBaza)
        stmp = New cTypDok(mBaza)

        ' Each lookup sets Skrot, calls CzyJest and only then reads Id, keeping whatever Id holds
        ' after that call.
        stmp1.Skrot = "KFV"
        stmp1.CzyJest()
        KFV = stmp1.Id
        stmp1.Skrot = "FKMP"
        stmp1.CzyJest()
        KFVMP = stmp1.Id
        stmp1.Skrot = "PAR" '' paragon
        stmp1.CzyJest()
        PAR = stmp1.Id
        stmp1.Skrot = "FPV" '' faktura proforma
        stmp1.CzyJest()
        FPV = stmp1.Id

        ' Called with the printed document's type id; stmp.Nazwa and stmp.Skrot are read
        ' afterwards to build the title.
        stmp.CzyJest(dok.Typ)

        stmp1.Skrot = "WDT" '' faktura wdt
        stmp1.CzyJest()
        WDT = stmp1.Id

        stmp1.Skrot = "KWDT" '' faktura KWDT
        stmp1.CzyJest()
        KWDT = stmp1.Id

        ' Kurs divides every printed amount below. Only WDT and KWDT use the document's rate, so
        ' for other types amounts print unchanged. Example: Brutto 450 with Kurs 4.5 prints 100.00
        ' in the document currency.
        If dok.Typ = WDT Or dok.Typ = KWDT Then Kurs = dok.Kurs Else Kurs = 1

        ' A non-empty type name always wins; only when it is empty is the short code mapped to a
        ' fixed Polish title.
        Select Case stmp.Nazwa
            Case "" '' nie podano nazwy poprawnego skrótu
                Select Case stmp.Skrot
                    Case "FV" : tyt = "Faktura VAT"
                    Case "KFV" : tyt = "Faktura korygująca VAT"
                    Case "WDT" : tyt = "Wewnątrzwspólnotowa dostawa towaru"
                    Case "KWDT" : tyt = "Wewnątrzwspólnotowa korekta dostawy towaru"
                    Case "FPV" : tyt = "Faktura proforma"
                    Case "FVMP" : tyt = "Faktura VAT MP"
                    Case "FKMP" : tyt = "Faktura korygująca VAT MP"
                    Case "PAR" : tyt = "Paragon"
                    Case "FZ" : tyt = "Faktura zakupu"
                    Case "KFZ" : tyt = "Korekta faktury zakupu"
                    Case "GW" : tyt = "Gwarancja"
                    Case "KP" : tyt = "Kasa przyjmie"
                    Case "NOT" : tyt = "Nota korygująca"
                    ' An unlisted code with an empty name leaves the title as that empty name.
                    Case Else : tyt = stmp.Nazwa
                End Select

            Case Else
                tyt = stmp.Nazwa
        End Select

        ' The title goes into the page head; the same text is built again below for the visible
        ' heading.
        PrintLine(1, "<title>" & tyt & "</title>")
        PrintLine(1, "<style type=""text/css"">")
        PrintLine(1, "<!--")
        PrintLine(1, ".tmp{}")
        PrintLine(1, "")
        PrintLine(1, ".faktura {width:600;height:695;background-color:#ffffff;}")
        PrintLine(1, ".faktura td{color:black;font-size:10px;}")
        PrintLine(1, ".faktura th{color:black;font-size:10;font-weight:bold;border:1px solid black;}")
        PrintLine(1, "")
        PrintLine(1, ".faktura .naglowek{height:60;font-size:10px;}")
        PrintLine(1, ".faktura .tytul {height:20;}")
        PrintLine(1, ".ramka{ border:1px solid black;}")
        PrintLine(1, ".ramka2{ border:1px solid black; padding:1px}")
        PrintLine(1, ".faktura .tytul hr{height:8; color:#E5E5E5;}")
        PrintLine(1, ".faktura .dane{height:130;font-size:10px;}")
        PrintLine(1, ".faktura .podsumowanie{height:130;font-size:10px;}")
        PrintLine(1, "")
        PrintLine(1, ".faktura .bordered {border:1px solid black;}")
        PrintLine(1, ".faktura .text_opis {font-size:11;font-weight:bold;}")
        PrintLine(1, ".faktura .text_wartosc {font-size:10;}")
        PrintLine(1, "" & "-->" & "</style>")
        PrintLine(1, "</head>")
        PrintLine(1, "<body bgcolor=""#ffffff"">")
        ' Outer single-column table; each section below is one row of it, most holding their own
        ' nested table.
        PrintLine(1, "<table class=""faktura"" align=""center"" cellpadding=""0"" hspace=""0"" style=""margin-left:0;margin-right:0;"">")

        'nazwa dokumentu
        PrintLine(1, "<TR class=""tytul"">")
        PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
        PrintLine(1, "<tr>")

        ' Repeats the mapping above with the same inputs, so the visible heading matches the page
        ' title; a change to one list needs the same change in the other.
        Select Case stmp.Nazwa
            Case "" '' nie podano nazwy poprawnego skrótu
                Select Case stmp.Skrot
                    Case "FV" : tyt = "Faktura VAT"
                    Case "KFV" : tyt = "Faktura korygująca VAT"
                    Case "WDT" : tyt = "Wewnątrzwspólnotowa dostawa towaru"
                    Case "KWDT" : tyt = "Wewnątrzwspólnotowa korekta dostawy towaru"
                    Case "FPV" : tyt = "Faktura proforma"
                    Case "FVMP" : tyt = "Faktura VAT MP"
                    Case "FKMP" : tyt = "Faktura korygująca VAT MP"
                    Case "PAR" : tyt = "Paragon"
                    Case "FZ" : tyt = "Faktura zakupu"
                    Case "KFZ" : tyt = "Korekta faktury zakupu"
                    Case "GW" : tyt = "Gwarancja"
                    Case "KP" : tyt = "Kasa przyjmie"
                    Case "NOT" : tyt = "Nota korygująca"
                    Case Else : tyt = stmp.Nazwa
                End Select

            Case Else
                tyt = stmp.Nazwa
        End Select

        ' The heading joins the type title and the document number, e.g. "Faktura VAT Nr "
        ' followed by dok.Nazwa.
        PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka"" ><font size=""+1""><b>" & tyt & " Nr " & dok.Nazwa & "</b></font></td>")
        PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka""> " & dok.Wyst & " " & dok.Miejsce & "<br>")
        PrintLine(1, "Data i miejsce wystawienia dokumentu </td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "</table></td>")
        PrintLine(1, "</TR>")

        'oryginal
        PrintLine(1, "<TR class=""tytul"">")
        PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
        PrintLine(1, "<tr>")
        ' "ORYGINAŁ / KOPIA" is fixed text; nothing here chooses one of the two.
        PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka"">ORYGINAŁ / KOPIA</td>")
        PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka""> Data sprzedaży   " & dok.Sprz & "</td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "</table></td>")
        PrintLine(1, "</TR>")

        'Daty korekty
        If dok.Typ = KFV Or dok.Typ = KFVMP Or dok.Typ = KWDT Then
            PrintLine(1, "<tr >")
            ' Printed only for the correction types KFV, FKMP and KWDT, and shows the corrected
            ' document's number and sale date from Dokk, so Dokk must already be loaded.
            PrintLine(1, "<td width=""100%"" class=""ramka"">numer i data dokumentu korygowanego: " & Dokk.Nazwa & ", " & Dokk.Sprz & "</td>")
            PrintLine(1, "</TR>")
        End If

        'sprzedawca i nabywca
        PrintLine(1, "<TR class=""tytul"">")
        PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
        PrintLine(1, "<tr>")
        PrintLine(1, "<td width=""50%"" class=""ramka"" valign=""top""><b>Sprzedawca: " & Firma.Nazwa & "</b><br>")
        PrintLine(1, Firma.KodPoczt & " " & Firma.Miejscowosc & ", " & Firma.Ulica & "<br>")
        Dim NIP1 As String
        ' For WDT and KWDT the seller's second NIP field, when not empty, is printed with a
        ' trailing space before the main NIP.
        If dok.Typ = WDT Or dok.Typ = KWDT Then
            NIP1 = ""
            If Firma.Nip2 <> "" Then NIP1 = Firma.Nip2 & " "
            PrintLine(1, "NIP: " & NIP1 & Firma.Nip & "<br> ")
        Else
            PrintLine(1, "NIP: " & Firma.Nip & "<br>")
        End If
        ' Optional fields print only when not empty, while the phone and fax line always prints,
        ' even when blank.
        If Firma.Regon <> "" Then PrintLine(1, "Regon: " & Firma.Regon & "<br>")
        PrintLine(1, "tel: " & Firma.Tel1 & ", " & Firma.Tel2 & " fax:" & Firma.Fax & "<br>")
        If Firma.Email <> "" Then PrintLine(1, "Email: " & Firma.Email)
        ' A line break goes between Email and WWW only when both exist.
        If Firma.Email <> "" And Firma.WWW <> "" Then PrintLine(1, "<br>")
        If Firma.WWW <> "" Then PrintLine(1, " WWW: " & Firma.WWW)

        PrintLine(1, "</td>")

        PrintLine(1, "<td width=""50%"" class=""ramka"" valign=""top"">")
        ' Receipts (PAR) leave the buyer cell empty.
        If dok.Typ <> PAR Then
            ' A separate recipient block is printed only when the document has a recipient and
            ' mDanePodstawowe.Odbiorca is on; otherwise only the buyer's address, NIP and REGON
            ' appear.
            If dok.Odbiorca <> "" And mDanePodstawowe.Odbiorca = True Then
                Dim regon1, NIP2 As String
                ' The REGON text is either a labelled value or empty, so the NIP line has no stray
                ' label when REGON is missing.
                If dok.Regon <> "" Then regon1 = "Regon: " & dok.Regon Else regon1 = ""

                PrintLine(1, "<b>Nabywca: " & dok.NazwaK & "</b><br>")
                PrintLine(1, dok.Ulica & ", " & dok.KodPoczt & " " & dok.Miasto & "<br>")
                If dok.Regon <> "" Then regon1 = "Regon: " & dok.Regon Else regon1 = ""
                If dok.Typ = WDT Or dok.Typ = KWDT Then
                    NIP2 = ""
                    If dok.Nip2 <> "" Then NIP2 = dok.Nip2 & " "
                    ' Same second-NIP prefix rule as for the seller on WDT and KWDT.
                    PrintLine(1, "NIP: " & NIP2 & dok.Nip & " " & regon1)
                Else
                    PrintLine(1, "NIP: " & dok.Nip & " " & regon1)
                End If
                PrintLine(1, "<br><b>Odbiorca: " & dok.Odbiorca & "</b><br>")
                PrintLine(1, dok.UlicaOd & ", " & dok.KodPocztowyOd & " " & dok.MiejscowoscOd & "<br>")
            Else
                Dim regon2 As String
                If dok.Regon <> "" Then regon2 = "Regon: " & dok.Regon Else regon2 = ""
                PrintLine(1, "<b>Nabywca: " & dok.NazwaK & "</b><br>")
                PrintLine(1, dok.Ulica & "<br>")
                PrintLine(1, dok.KodPoczt & " " & dok.Miasto & "<br>")
                PrintLine(1, "NIP: " & dok.Nip & " " & regon2)
            End If
        End If
        PrintLine(1, "</td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "</table></td>")
        PrintLine(1, "</TR>")

        'platnosc termin bank
        PrintLine(1, "<TR class=""tytul"">")
        PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
        PrintLine(1, "<tr>")
        PrintLine(1, "<td width=""100%"" class=""ramka""><table  width=""100%"" cellpadding=""0"" cellspacing=""0""><tr>")
        PrintLine(1, "<td width=""50%"">Płatność: " & dok.Platnosc & "</td>")
        ' Without a term the due-date cell is written empty, which keeps the two-column layout.
        If dok.BezTerminu = False Then
            PrintLine(1, "<td width=""50%"">Termin: " & dok.Termin & "</td>")
        Else
            PrintLine(1, "<td width=""50%""></td>")
        End If

        PrintLine(1, "<tr><td colspan=2>")
        ' dok.Bank picks one of four seller accounts, 0 to 3, and for 1 to 3 an empty account
        ' number falls back to account 0. Nothing prints when both the chosen and fallback numbers
        ' are empty, or when dok.Bank is outside 0 to 3.
        Select Case dok.Bank
            Case 0
                If Firma.Nr <> "" Then
                    PrintLine(1, "Bank: " & Firma.Bank & "<br>")
                    If Firma.Adres <> "" Then PrintLine(1, "Adres: " & Firma.Adres & "<br>")
                    PrintLine(1, "Konto: " & Firma.Nr & "<br>")
                End If
            Case 1
                If Firma.Nr1 <> "" Then
                    PrintLine(1, "Bank: " & Firma.Bank1 & "<br>")
                    If Firma.Adres1 <> "" Then PrintLine(1, "Adres: " & Firma.Adres1 & "<br>")
                    PrintLine(1, "Konto: " & Firma.Nr1 & "<br>")
                ElseIf Firma.Nr <> "" Then
                    PrintLine(1, "Bank: " & Firma.Bank & "<br>")
                    If Firma.Adres <> "" Then PrintLine(1, "Adres: " & Firma.Adres & "<br>")
                    PrintLine(1, "Konto: " & Firma.Nr & "<br>")
                End If
            Case 2
                If Firma.Nr2 <> "" Then
                    PrintLine(1, "Bank: " & Firma.Bank2 & "<br>")
                    If Firma.Adres2 <> "" Then PrintLine(1, "Adres: " & Firma.Adres2 & "<br>")
                    PrintLine(1, "Konto: " & Firma.Nr2 & "<br>")
                ElseIf Firma.Nr <> "" Then
                    PrintLine(1, "Bank: " & Firma.Bank & "<br>")
                    If Firma.Adres <> "" Then PrintLine(1, "Adres: " & Firma.Adres & "<br>")
                    PrintLine(1, "Konto: " & Firma.Nr & "<br>")
                End If
            Case 3
                If Firma.Nr3 <> "" Then
                    PrintLine(1, "Bank: " & Firma.Bank3 & "<br>")
                    If Firma.Adres3 <> "" Then PrintLine(1, "Adres: " & Firma.Adres3 & "<br>")
                    PrintLine(1, "Konto: " & Firma.Nr3 & "<br>")
                ElseIf Firma.Nr <> "" Then
                    PrintLine(1, "Bank: " & Firma.Bank & "<br>")
                    If Firma.Adres <> "" Then PrintLine(1, "Adres: " & Firma.Adres & "<br>")
                    PrintLine(1, "Konto: " & Firma.Nr & "<br>")
                End If
        End Select

        ' Closes the inner account table, the framed cell and the nested section table.
        PrintLine(1, "</td></tr></table></td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "</table></td>")
        PrintLine(1, "</TR>")


        'waluta i kurs
        If dok.Typ = WDT Or dok.Typ = KWDT Then
            PrintLine(1, "<TR class=""tytul"">")
            PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
            PrintLine(1, "<tr>")
            PrintLine(1, "<td width=""100%"" class=""ramka""><table  width=""100%"" cellpadding=""0"" cellspacing=""0""><tr>")
            PrintLine(1, "<td width=""50%"">Waluta: " & dok.Waluta & "</td>")
            ' When there is no rate the cell stays empty, though Kurs set above still divides the
            ' amounts.
            If dok.BezKursu = False Then
                PrintLine(1, "<td width=""50%"">Kurs: " & dok.Kurs & " z dnia: " & dok.Zdnia & "</td>")
            Else
                PrintLine(1, "<td width=""50%""></td>")
            End If
            PrintLine(1, "</tr></table></td>")
            PrintLine(1, "</tr>")
            PrintLine(1, "</table></td>")
            PrintLine(1, "</TR>")
        End If


        'dla faktur korygujących
        If dok.Typ = KFV Or dok.Typ = KFVMP Or dok.Typ = KWDT Then
            ' This checks Poz, the lines after correction, and Pozk. When both are empty, no
            ' heading, table or reset is written.
            If Not Poz.CzyKoniec OrElse Not Pozk.CzyKoniec Then
                ' The reason for the correction is taken from Dokk.Przyczyna.
                PrintLine(1, "<tr >")
                PrintLine(1, "<td width=""100%"" class=""ramka"">Powód korekty: " & Dokk.Przyczyna & "</td>")
                PrintLine(1, "</TR>")


                PrintLine(1, "<tr valign=""top"">")
                PrintLine(1, "<td colspan=2>")
                PrintLine(1, "Przed korektą</td>")
                PrintLine(1, "</tr>")
                PrintLine(1, "<tr valign=""top"" class=""tytul"">")
                ' Opens the nested item table; for corrections it stays open through the "Po
                ' korekcie" part and is closed after the totals.
                PrintLine(1, "<td width=""100%"" valign=""top""><table width=""100%"" cellpadding=""0"" cellspacing=""0"">")

                'Dla początku przerywamy tabelę
                Tabelkahtml()
                ' Per-rate totals restart as one zero entry each. For correction types this is the
                ' only reset, so nothing clears the arrays between the "before" and "after"
                ' tables.
                ReDim suma(0) 'Zerowanie podsumowania
                suma(0) = 0
                ReDim sumavat(0)
                sumavat(0) = 0
                ReDim nazwavat(0)
                nazwavat(0) = ""
            End If

            ' Pozk is run to its end even when the heading above was skipped; Lpk is incremented
            ' before each call, so numbering continues from its value on entry.
            While (Not Pozk.CzyKoniec)

                Lpk = Lpk + 1
                Pozycjek(Lpk)
                Pozk.Nastepny()
            End While
            ' currentLine advances once after the loop, not once per item.
            currentLine += 1

        End If


        ' The item part is written only if Poz still has items. For correction types the "Po
        ' korekcie" heading goes into the table opened above; otherwise the nested table is opened
        ' here.
        If Not Poz.CzyKoniec Then

            If dok.Typ = KFV Or dok.Typ = KFVMP Or dok.Typ = KWDT Then

                PrintLine(1, "<tr valign=""top"">")
                PrintLine(1, "<td colspan=2>")

                PrintLine(1, "Po korekcie</td>")
                PrintLine(1, "</tr>")
            Else
                PrintLine(1, "<tr valign=""top"" class=""tytul"">")
                PrintLine(1, "<td width=""100%"" valign=""top""><table width=""100%"" cellpadding=""0"" cellspacing=""0"">")

            End If

            Tabelkahtml()
            ' Non-correction documents reset the per-rate totals here, right before their single
            ' item loop.
            If dok.Typ <> KFV And dok.Typ <> KFVMP And dok.Typ <> KWDT Then

                ReDim suma(0) 'Zerowanie podsumowania
                suma(0) = 0
                ReDim sumavat(0)
                sumavat(0) = 0
                ReDim nazwavat(0)
                nazwavat(0) = ""
            End If
        End If


        ' Same pattern as the Pozk loop: Lp is incremented before each Pozycje call, and Poz is
        ' left at its end.
        While (Not Poz.CzyKoniec)
            Lp = Lp + 1
            Pozycje(Lp)
            Poz.Nastepny()
        End While
        ' liczpoz is the colspan of the blank leading cell in every totals row, placed before the
        ' Razem cell and four amount cells. The base is 4, plus one for a discount with the
        ' before-discount setting, one for any discount and one for PKWiU, so with all three on it
        ' is 7.
        liczpoz = 4
        If _Rabat = True And mDanePodstawowe.PrzedRabatem = True Then liczpoz = liczpoz + 1
        'brutto każde
        If _Rabat = True Then liczpoz = liczpoz + 1
        'pkwiu
        If _Pkwiu = True Then liczpoz = liczpoz + 1

        PrintLine(1, "<tr>")
        PrintLine(1, "<td colspan=""10"" height=""3""></td>")
        PrintLine(1, "</tr>")

        'ipodsumowanie
        PrintLine(1, "<tr valign=""top"" >")

        PrintLine(1, "<td colspan=" & liczpoz & ">&nbsp;</td>")
        PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""center"">Razem</td>")
        ' The totals row divides the document's net, VAT and gross by Kurs, and "x" fills the rate
        ' column.
        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format(dok.Netto / Kurs, "##,##0.00") & "</td>")
        PrintLine(1, "<td width=""7%"" class=""ramka2"" align=""center"">x</td>")
        PrintLine(1, "<td width=""9%"" class=""ramka2"" align=""right"">" & Format(dok.Vat / Kurs, "##,##0.00") & "</td>")
        PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format(dok.Brutto / Kurs, "##,##0.00") & "</td>")
        PrintLine(1, " </tr>")

        liczsuma = 0
        ' suma, sumavat and nazwavat are read as parallel arrays with the same index. Each entry
        ' with a non-zero net sum gets its own row, and zero entries, including the one made by
        ' the reset, are skipped.
        For i = 1 To suma.Length
            If suma(i - 1) <> 0 Then
                liczsuma = liczsuma + 1
                PrintLine(1, "<tr valign=""top"" >")
                PrintLine(1, "<td colspan=" & liczpoz & ">&nbsp;</td>")
                PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""center"">")
                ' Only the first printed rate row carries "W tym" and later rows get a blank, so
                ' skipped zero entries do not move the label.
                If liczsuma = 1 Then PrintLine(1, "W tym") Else PrintLine(1, "&nbsp;")
                PrintLine(1, "</td>")
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format(suma(i - 1) / Kurs, "##,##0.00") & "</td>")
                PrintLine(1, "<td width=""7%"" class=""ramka2"" align=""center"">" & nazwavat(i - 1) & "</td>")
                PrintLine(1, "<td width=""9%"" class=""ramka2"" align=""right"">" & Format(sumavat(i - 1) / Kurs, "##,##0.00") & "</td>")
                ' Gross per rate is net plus VAT, e.g. 100.00 and 23.00 give 123.00, then divided
                ' by Kurs like the other amounts.
                PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format((suma(i - 1) + sumavat(i - 1)) / Kurs, "##,##0.00") & "</td>")
                PrintLine(1, " </tr>")
            End If

        Next

        PrintLine(1, "</table>")
        PrintLine(1, "</td>")
        PrintLine(1, "</tr>")

        'kwota
        PrintLine(1, "<tr class=""stopka"">")
        PrintLine(1, "<td width=""100%"" valign=""top"">")
        PrintLine(1, "<table cellpadding=""0"" cellspacing=""0"" width=""100%"" valign=""top"">")
        PrintLine(1, "<tr>")
        PrintLine(1, "<td colspan=""2""><font class=""text_opis"">")

        ' The sign of dok.Brutto picks between amount to pay and amount to refund; a refund is
        ' negated so it prints as a positive number.
        If dok.Brutto >= 0 Then
            If dok.Typ = WDT Or dok.Typ = KWDT Then
                ' For WDT and KWDT the currency amount is followed by the undivided zloty amount
                ' in brackets, e.g. 100.00 EUR (450.00 zł) at rate 4.5.
                PrintLine(1, "Razem do zapłaty: " & Format((dok.Brutto) / Kurs, "##,##0.00 " & dok.Waluta) & " (" & Format((dok.Brutto), "##,##0.00 zł") & ")")
            Else
                PrintLine(1, "Razem do zapłaty: " & Format((dok.Brutto) / Kurs, "##,##0.00 zł"))
            End If
        Else
            If dok.Typ = WDT Or dok.Typ = KWDT Then
                PrintLine(1, "Razem do zwrotu: " & Format((-dok.Brutto) / Kurs, "##,##0.00 " & dok.Waluta) & " (" & Format((-dok.Brutto), "##,##0.00 zł") & ")")
            Else
                PrintLine(1, "Razem do zwrotu: " & Format((-dok.Brutto) / Kurs, "##,##0.00 zł"))
            End If
        End If
        PrintLine(1, "</font></td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "<tr>")
        If dok.Typ = WDT Or dok.Typ = KWDT Then
            ' For WDT and KWDT the currency amount is passed with dok.Typ and the zloty amount
            ' with 0; other types pass only the amount, with 0.
            PrintLine(1, "<td colspan=""2""><font class=""text_opis"">Słownie : </font>" & Slownie(dok.Brutto / Kurs, dok.Typ) & " ")
            PrintLine(1, "(" & Slownie(dok.Brutto, 0) & ")<BR>")
        Else
            PrintLine(1, "<td colspan=""2""><font class=""text_opis"">Słownie : </font>" & Slownie(dok.Brutto / Kurs, 0) & "" & "<BR>")
        End If
        PrintLine(1, "<BR>")

        PrintLine(1, "</td>")
        PrintLine(1, "</tr>")

        ' Proforma invoices (FPV) skip the paid and remaining rows.
        If dok.Typ <> FPV Then
            PrintLine(1, "<tr>")
            PrintLine(1, "<td colspan=""2""><font class=""text_opis"">")

            ' The sign of dok.Zaplacono picks the label "Zapłacono" or "Zwrócono".
            If dok.Zaplacono >= 0 Then
                If dok.Typ = WDT Or dok.Typ = KWDT Then
                    PrintLine(1, "Zapłacono: </font>" & Format((dok.Zaplacono) / Kurs, "##,##0.00 " & dok.Waluta) & " (" & Format((dok.Zaplacono), "##,##0.00 zł") & ")")
                Else
                    PrintLine(1, "Zapłacono: </font>" & Format((dok.Zaplacono) / Kurs, "##,##0.00 zł"))
                End If
            Else
                If dok.Typ = WDT Or dok.Typ = KWDT Then
                    PrintLine(1, "Zwrócono: </font>" & Format((dok.Zaplacono) / Kurs, "##,##0.00 " & dok.Waluta) & " (" & Format((dok.Zaplacono), "##,##0.00 zł") & ")")
                Else
                    PrintLine(1, "Zwrócono: </font>" & Format((dok.Zaplacono) / Kurs, "##,##0.00 zł"))
                End If
            End If

            PrintLine(1, "</td>")
            PrintLine(1, "</tr>")

            PrintLine(1, "<tr>")
            PrintLine(1, "<td colspan=""2""><font class=""text_opis"">")

            ' The wording follows the sign of the difference between Brutto and Zaplacono. Example:
            ' Brutto 100.00 and Zaplacono 30.00 give 70.00 to pay.
            If dok.Brutto - dok.Zaplacono >= 0 Then
                If dok.Typ = WDT Or dok.Typ = KWDT Then
                    ' Brutto and Zaplacono are each divided by Kurs before subtracting, while the
                    ' bracketed zloty amount uses the undivided values.
                    PrintLine(1, "Pozostało do zapłaty: " & Format((dok.Brutto / Kurs - dok.Zaplacono / Kurs), "##,##0.00 " & dok.Waluta) & " (" & Format((dok.Brutto - dok.Zaplacono), "##,##0.00 zł") & ")")
                Else
                    PrintLine(1, "Pozostało do zapłaty: " & Format((dok.Brutto / Kurs - dok.Zaplacono / Kurs), "##,##0.00 zł"))
                End If
            Else
                If dok.Typ = WDT Or dok.Typ = KWDT Then
                    PrintLine(1, "Pozostało do zwrotu: " & Format(-(dok.Brutto / Kurs - dok.Zaplacono / Kurs), "##,##0.00 " & dok.Waluta) & " (" & Format(-(dok.Brutto - dok.Zaplacono), "##,##0.00 zł") & ")")
                Else
                    PrintLine(1, "Pozostało do zwrotu: " & Format(-(dok.Brutto / Kurs - dok.Zaplacono / Kurs), "##,##0.00 zł"))
                End If
            End If
            PrintLine(1, "</td>")
            PrintLine(1, "</tr>")
        End If
        PrintLine(1, "<tr >")
        PrintLine(1, "<td colspan=""2"">")

        PrintLine(1, "<BR>")
        PrintLine(1, "<BR>")
        ' The document's remarks come first, then the seller's fixed note, each only if not empty.
        If dok.Opis <> "" Then PrintLine(1, "Uwagi: " & dok.Opis)
        If Firma.Opis <> "" Then PrintLine(1, Firma.Opis)
        PrintLine(1, "<BR>")
        PrintLine(1, "<BR>")
        PrintLine(1, "<BR>")
        PrintLine(1, "</td>")
        PrintLine(1, "</tr>")

        PrintLine(1, "<tr>")
        PrintLine(1, "<td align=""left"" width=""20%""><font class=""text_opis"">wystawił:</font>&nbsp;&nbsp;" & dok.Wystawil & "</td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "<tr>")

        ' Correction types get an empty row here; other types get the no-signature note unless
        ' mDanePodstawowe.VatBezPodpisu is on.
        If dok.Typ = KFV Or dok.Typ = KFVMP Or dok.Typ = KWDT Then
        Else
            If mDanePodstawowe.VatBezPodpisu = False Then
                PrintLine(1, "<td colspan=""2""><br><br>zgodnie z Rozporządzeniem Ministra Finansów z dnia 27-04-2004r. (Dz. U. Nr 97, Poz 971 z dnia 01-05-2004 Rozdz. 4 paragraf 12), dostosowującym polskie przepisy do regulacji VI Dyrektywy Unii Europejskiej, nie ma wymogu podpisywania faktur VAT zarówno przez sprzedawcę jak i nabywcę.</td>")

            End If
        End If
        PrintLine(1, "</tr>")

        PrintLine(1, "</table>")
        PrintLine(1, "</td>")
        PrintLine(1, "</tr>")
        PrintLine(1, "</table>")
        PrintLine(1, "</body>")
        PrintLine(1, "</html>")

        ' Closing file number 1 writes out the page and frees that number for the next call.
        FileClose(1)

    End Sub


End Class
