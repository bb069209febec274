''' <summary>
''' Renders one stored sales document as an HTML page that the user saves through a file dialog. The
''' constructor loads the document (Dok), its positions (Poz) and the seller record (Firma), and
''' resolves document-type ids from their short codes. It scans the positions for discounts and
''' PKWiU codes, which decide the optional table columns, and for correction types it also loads the
''' corrected document (Dokk) and its positions (Pozk). Drukuj then writes the page from top to
''' bottom to file number 1, calling Tabelka for each header row and Pozycje or Pozycjek for each
''' row. Those two fill the shared per-VAT arrays that Drukuj prints as the "W tym" breakdown, and
''' Slownie spells the total in words. Drukuj uses up the position cursors that the constructor
''' rewinds, so each instance prints once.
''' </summary>
Public Class cHtml
    Dim Glo As Object
    Dim mBaza As cBaza
    Dim mTyp As Long
    Dim mId As Long
    Dim _currentPageK As Long
    ''' <summary>
    ''' Five parallel arrays share one index, one slot per distinct VAT name kept in nazwavat. suma
    ''' holds the rounded net sum, sumab the gross sum, sumavat the VAT sum and stawkavat the rate
    ''' copied from Vatw. Pozycje and Pozycjek grow all five together with ReDim Preserve, so they
    ''' must always keep the same length.
    ''' </summary>
    Dim suma(1) As Decimal
    Dim sumab(1) As Decimal
    Dim sumavat(1) As Decimal
    Dim stawkavat(1) As Decimal
    Dim nazwavat(1) As String
    ''' <summary>
    ''' Dok is the document being printed and Dokk the document it corrects; Dokk and Pozk are
    ''' created only for correction types.
    ''' </summary>
    Dim Dok As cDok
    Dim Dokk As cDok
    Dim Poz As cPozycja
    Dim Pozk As cPozycja
    Dim Firma As cFirma
    ''' <summary>
    ''' Row numbers for the after-correction table (Lp) and the before-correction table (Lpk),
    ''' counted up in Drukuj and passed to the row writers.
    ''' </summary>
    Dim Lp As Long = 0
    Dim Lpk As Long = 0
    Dim _Podpis As Boolean
    Dim _Opis As Boolean
    Dim _Razem As Boolean
    Dim _WtymVat As Boolean
    Dim _Oryginal As Long
    Dim _Przesuniecie As Long
    Dim currentLine As Long
    ''' <summary>
    ''' Set by the constructor when any position of Poz has Rabat above zero or a non-empty Pkwiu.
    ''' Pozk rows are not scanned but are printed with the same columns.
    ''' </summary>
    Dim _Rabat As Boolean
    Dim _Pkwiu As Boolean
    ''' <summary>
    ''' Divisor applied to every printed amount. Drukuj sets it to Dok.Kurs for the foreign-currency
    ''' types and to 1 otherwise, and the row writers switch to the Netto_waluta and Brutto_waluta
    ''' sums whenever it is not 1.
    ''' </summary>
    Dim Kurs As Decimal
    ''' <summary>
    ''' Type ids looked up by short code in the constructor and shared by all methods to choose
    ''' labels, columns and totals.
    ''' </summary>
    Dim TypKRA As Long
    Dim TypKRU As Long
    Dim TypKPA As Long
    Dim TypRAC As Long
    Dim TypFM As Long
    Dim TypKFM As Long
    Dim Zapis As SaveFileDialog
    ''' <summary>
    ''' Loads everything Drukuj needs, in dependency order: the document first, because Poz.NrDok
    ''' and Dokk both come from Dok's fields after Dok.CzyJest has run.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza, ByVal id As Long, ByVal gl As Object)

        Glo = gl
        mBaza = baza
        id = id

        Dok = New cDok(mBaza)
        Poz = New cPozycja(mBaza)
        Firma = New cFirma(mBaza)
        ' The seller record is refreshed here because the header and the bank section read it
        ' later.
        Firma.Odswierz()
        Dok.CzyJest(id)

        ' Positions are selected by document id, so this must follow Dok.CzyJest.
        Poz.NrDok = Dok.Id
        Poz.CzyJest()
        Poz.Poczatek()

        ' One cTypDok object is reused for every lookup: setting Skrot and calling CzyJest loads
        ' that type, so each Id has to be read right after its own CzyJest. The ids kept in locals
        ' are used only for the correction test below.
        Dim Typ As cTypDok = New cTypDok(mBaza)
        Typ.Skrot = "KFV"
        Typ.CzyJest()
        Dim TypKV As Long = Typ.Id
        Typ.Skrot = "FKMP"
        Typ.CzyJest()
        Dim TypKVmp As Long = Typ.Id
        Typ.Skrot = "KWDT"
        Typ.CzyJest()
        Dim TypKWDT As Long = Typ.Id
        Typ.Skrot = "KFVW"
        Typ.CzyJest()
        Dim TypKFVW As Long = Typ.Id
        Typ.Skrot = "KRA"
        Typ.CzyJest()
        TypKRA = Typ.Id
        Typ.Skrot = "FM"
        Typ.CzyJest()
        TypFM = Typ.Id
        Typ.Skrot = "KFM"
        Typ.CzyJest()
        TypKFM = Typ.Id
        Typ.Skrot = "KRU"
        Typ.CzyJest()
        TypKRU = Typ.Id
        Typ.Skrot = "RAC"
        Typ.CzyJest()
        TypRAC = Typ.Id
        Typ.Skrot = "KPA"
        Typ.CzyJest()
        TypKPA = Typ.Id


        ' A single pass over all positions sets the two column flags. Either flag stays False when
        ' there are no positions.
        While Not Poz.CzyKoniec
            If Poz.Rabat > 0 Then
                _Rabat = True
            End If
            If Poz.Pkwiu <> "" Then
                _Pkwiu = True
            End If

            Poz.Nastepny()
        End While
        ' Rewinds the cursor so that Drukuj's row loop starts at the first position.
        Poz.Poczatek()
        ' These eight type ids must match the correction lists in Drukuj, since the rows and the
        ' reference line in Drukuj read Dokk and Pozk, which are created only here.
        If Dok.Typ = TypKV Or Dok.Typ = TypKVmp Or Dok.Typ = TypKWDT Or Dok.Typ = TypKFVW Or Dok.Typ = TypKRA Or Dok.Typ = TypKRU Or Dok.Typ = TypKPA Or Dok.Typ = TypKFM Then
            Dokk = New cDok(mBaza)
            Pozk = New cPozycja(mBaza)
            Dokk.CzyJest(Dok.Skorygowany)
            Pozk.NrDok = Dokk.Id
            Pozk.CzyJest()

        End If

    End Sub
    ''' <summary>
    ''' Asks for a file name, then writes the whole HTML document in order: the title and dates, the
    ''' seller and buyer, payment and bank details, the currency row, the position tables with
    ''' totals and the VAT breakdown, the amounts due, the amount in words, notes and signatures.
    ''' Nothing is written if the dialog is cancelled.
    ''' </summary>
    Public Sub Drukuj()
        Zapis = New SaveFileDialog
        Zapis.Filter = "html |*.html|htm |*.htm"
        Try
            ' Builds a default file name from the document number by replacing ".", "/" and "\"
            ' with "_", so "FV/12.A" becomes "FV_12_A". If the replacement throws, the exception
            ' is swallowed and the dialog opens without a proposed name.
            Zapis.FileName = Replace(Replace(Replace(Dok.Nazwa, ".", "_"), "/", "_"), "\", "_")
        Catch
        End Try


        If Zapis.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                ' If opening the file for output throws, the code retries in Append mode, which
                ' adds the page after any content already in the file.
                FileOpen(1, Zapis.FileName, OpenMode.Output, OpenAccess.Write)
            Catch
                FileOpen(1, Zapis.FileName, OpenMode.Append, OpenAccess.Write)
            End Try

            PrintLine(1, "<html>")
            PrintLine(1, "<head>")

            PrintLine(1, "<meta http-equiv=""Content-Language"" content=""pl"">")
            PrintLine(1, "<meta http-equiv=""Content-Type"" content=""text/html; charset=windows-1250"">")
            ' Typ serves the short-code lookups, while TypD is loaded by the document's own type
            ' id so that its Skrot can be compared with "FV", "KFV" and "FPV".
            Dim Typ As cTypDok = New cTypDok(mBaza)
            Dim TypD As cTypDok = New cTypDok(mBaza)
            TypD.CzyJest(Dok.Typ)

            Dim x As String
            ' In this method TypKFVW holds the id looked up by "FVW" and TypfKFVW the one looked
            ' up by "KFVW". The other methods use these names differently.
            Typ.Skrot = "KFV"
            Typ.CzyJest()
            Dim TypKV As Long = Typ.Id
            Typ.Skrot = "FKMP"
            Typ.CzyJest()
            Dim TypKVmp As Long = Typ.Id
            Typ.Skrot = "PAR"
            Typ.CzyJest()
            Dim TypPAR As Long = Typ.Id
            Typ.Skrot = "WDT"
            Typ.CzyJest()
            Dim TypWDT As Long = Typ.Id
            Typ.Skrot = "KWDT"
            Typ.CzyJest()
            Dim TypKWDT As Long = Typ.Id
            Typ.Skrot = "FVW"
            Typ.CzyJest()
            Dim TypKFVW As Long = Typ.Id
            Typ.Skrot = "KFVW"
            Typ.CzyJest()
            Dim TypfKFVW As Long = Typ.Id
            ' Only these four types divide by the stored rate. With Kurs 4.5, a Brutto of 450 is
            ' printed as 100.00 in the document currency, and every other type divides by 1.
            If Dok.Typ = TypWDT Or Dok.Typ = TypKWDT Or Dok.Typ = TypKFVW Or Dok.Typ = TypfKFVW Then
                Kurs = Dok.Kurs
            Else
                Kurs = 1
            End If

            TypD.CzyJest(Dok.Typ)
            PrintLine(1, "<title>" & Dok.Nazwa_dok & "</title>")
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
            PrintLine(1, ".faktura .maly {font-size:8;}")
            PrintLine(1, "--></style>")
            PrintLine(1, "</head>")
            PrintLine(1, "<body bgcolor=""#ffffff"">")
            ' The page is one outer table. Each section is a TR holding a nested table, and the
            ' position tables are opened further down.
            PrintLine(1, "<table class=""faktura"" align=""center"" cellpadding=""0"" hspace=""0"" style=""margin-left:0;margin-right:0;"">")

            PrintLine(1, "<TR class=""tytul"">")
            PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
            PrintLine(1, "<tr>")
            ' With the cash-method setting on, FV and KFV documents get "metoda kasowa" appended
            ' to the title. FPV adds a second bold line after a break, and all other types print
            ' just the name and number.
            If mDanePodstawowe.MetodaKasowa And (TypD.Skrot = "FV" Or TypD.Skrot = "KFV") Then
                PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka"" ><font size=""+1""><b>" & Dok.Nazwa_dok & " Nr " & Dok.Nazwa & " metoda kasowa</b></font></td>")
            ElseIf Typ.Skrot = "WDT" Or Typ.Skrot = "WDT" Then
                If Typ.Nazwa = "" Then

                    Select Case Typ.Skrot
                        Case "WDT"
                            x = "Faktura"
                        Case "KWDT"
                            x = "Faktura korygująca"

                    End Select
                Else
                    x = Typ.Nazwa
                End If
                PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka"" ><font size=""+1""><b>" & x & " Nr " & Dok.Nazwa & "</b></font></td>")
            ElseIf TypD.Skrot = "FPV" Then
                PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka"" ><font size=""+1""><b>" & Dok.Nazwa_dok & " Nr " & Dok.Nazwa & "<br>" & Dok.Nazwa_dok & " nie jest dokumentem księgowym.</b></font></td>")
            Else
                PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka"" ><font size=""+1""><b>" & Dok.Nazwa_dok & " Nr " & Dok.Nazwa & "</b></font></td>")
            End If
            ' The right title cell shows the issue date (Wyst) and the place, above a fixed
            ' caption.
            PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka""> " & Dok.Wyst & " " & Dok.Miejsce & "<br>")
            PrintLine(1, "Data i miejsce wystawienia dokumentu </td>")
            PrintLine(1, "</tr>")
            PrintLine(1, "</table></td>")
            PrintLine(1, "</TR>")

            ' The second header row is written only if the sale date differs from the issue date,
            ' the original/copy label is enabled, the document uses month-of-sale, or DataDostawy
            ' forces the delivery date. The row can therefore hold one or two cells.
            If Dok.Wyst <> Dok.Sprz Or Not (BezOryginal) Or Dok.Mc Or DataDostawy Then
                PrintLine(1, "<TR class=""tytul"">")
                PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
                PrintLine(1, "<tr>")
                '-------Sprzedaż
                If BezOryginal = False Then
                    PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka"">ORYGINAŁ / KOPIA</td>")
                End If
                ' In month-of-sale mode the month is printed as "MMMM yyyy". Otherwise the
                ' delivery date appears only when it differs from the issue date or DataDostawy is
                ' set.
                If Dok.Mc = False Then
                    If Dok.Wyst <> Dok.Sprz Or DataDostawy Then
                        PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka""> Data dostawy/wykonania usługi  " & Dok.Sprz & "</td>")
                    End If
                Else
                    PrintLine(1, "<td width=""50%"" align=""center"" class=""ramka""> Miesiąc sprzedaży   " & Format$(Dok.Sprz, "MMMM yyyy") & "</td>")
                End If
                PrintLine(1, "</tr>")
                PrintLine(1, "</table></td>")
                PrintLine(1, "</TR>")
            End If
            ' Reference to the corrected document. It relies on Dokk, which exists only because
            ' the constructor's list of correction ids is the same.
            If Dok.Typ = TypKV Or Dok.Typ = TypKVmp Or Dok.Typ = TypKWDT Or Dok.Typ = TypfKFVW Or Dok.Typ = TypKRU Or Dok.Typ = TypKPA Or Dok.Typ = TypKRA Or Dok.Typ = TypKFM Then
                PrintLine(1, "<tr >")
                Dim s As String = ""

                ' s is an optional suffix carrying the corrected document's delivery date or
                ' month, built by the same rules as the second header row.
                If Dokk.Wyst <> Dokk.Sprz Or Dokk.Mc Or DataDostawy Then
                    If Dokk.Mc = False Then
                        s = " Data dostawy/wykonania usługi " & Dokk.Sprz
                    Else
                        s = " Miesiąc sprzedaży " & Format$(Dokk.Sprz, "MMMM yyyy")
                    End If
                End If

                ' For a month-of-sale original, the month takes the place of the issue date, and
                ' the suffix can repeat it.
                If Not Dokk.Mc Then
                    PrintLine(1, "<td width=""100%"" class=""ramka"">numer i data dokumentu korygowanego: " & Dokk.Nazwa & ", " & Dokk.Wyst & s & "</td>")
                Else
                    PrintLine(1, "<td width=""100%"" class=""ramka"">numer i data dokumentu korygowanego: " & Dokk.Nazwa & ", " & Format$(Dokk.Sprz, "MMMM yyyy") & s & "</td>")
                End If
                PrintLine(1, "</TR>")
            End If
            PrintLine(1, "<TR class=""tytul"">")
            PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
            PrintLine(1, "<tr>")
            ' RAC and KRA label the seller only "Sprzedawca". The other types add "/podatnik", and
            ' the buyer label below follows the same split.
            If Dok.Typ = TypRAC Or Dok.Typ = TypKRA Then
                PrintLine(1, "<td width=""50%"" class=""ramka"" valign=""top""><b>Sprzedawca: " & Firma.Nazwa & "</b><br>")
            Else
                PrintLine(1, "<td width=""50%"" class=""ramka"" valign=""top""><b>Sprzedawca/podatnik: " & Firma.Nazwa & "</b><br>")
            End If
            PrintLine(1, Firma.KodPoczt & " " & Firma.Miejscowosc & ", " & Firma.Ulica & "<br>")
            ' For KFV, FKMP, KWDT and KFVW, Nip2 is put before the NIP with a space, so Nip2 "AB"
            ' and Nip "123" print as "NIP: AB 123". The NIP line is left out when Nip is empty,
            ' even if Nip2 is set.
            If Dok.Typ = TypKV Or Dok.Typ = TypKVmp Or Dok.Typ = TypKWDT Or Dok.Typ = TypfKFVW Then
                Dim np As String = ""
                If Firma.Nip2 <> "" Then
                    np = Firma.Nip2 & " "
                End If
                If Firma.Nip <> "" Then
                    PrintLine(1, "NIP: " & np & Firma.Nip & "<br> ")
                End If
            Else
                If Firma.Nip <> "" Then
                    PrintLine(1, "NIP: " & Firma.Nip & "<br>")
                End If
            End If

            If Firma.Regon <> "" Then
                PrintLine(1, "Regon: " & Firma.Regon & "<br>")
            End If
            If Firma.Krs <> "" Then
                PrintLine(1, "Krs: " & Firma.Krs & "<br>")
            End If
            ' Telephone and fax are always written, even when empty. The email and WWW lines are
            ' each optional, and the <br> goes between them only when both are present.
            PrintLine(1, "tel: " & Firma.Tel1 & ", " & Firma.Tel2 & " fax:" & Firma.Fax & "<br>")
            If Firma.Email <> "" Then
                PrintLine(1, "Email: " & Firma.Email)
            End If
            If Firma.Email <> "" And Firma.WWW <> "" Then
                PrintLine(1, "<br>")
            End If
            If Firma.WWW <> "" Then
                PrintLine(1, " WWW: " & Firma.WWW)
            End If
            PrintLine(1, "</td>")
            PrintLine(1, "<td width=""50%"" class=""ramka"" valign=""top"">")
            ' PAR documents leave the buyer cell empty.
            If Dok.Typ <> TypPAR Then

                ' The buyer and recipient layout is used only when the document has a recipient
                ' name and the Odbiorca setting is on. krm collects "Regon: …" and " Krs: …" and
                ' is added after the tax id.
                If Dok.Odbiorca <> "" And Odbiorca Then

                    Dim krm As String
                    If Dok.Regon <> "" Then

                        krm = "Regon: " & Dok.Regon
                    Else
                        krm = ""
                    End If
                    If Dok.Krs <> "" Then

                        krm = krm & " Krs: " & Dok.Krs
                    End If

                    If Dok.Typ = TypRAC Or Dok.Typ = TypKRA Then
                        PrintLine(1, "<b>Nabywca: " & Dok.NazwaK & "</b><br>")
                    Else
                        PrintLine(1, "<b>Nabywca/płatnik: " & Dok.NazwaK & "</b><br>")
                    End If
                    PrintLine(1, Dok.Ulica & ", " & Dok.KodPoczt & " " & Dok.Miasto & "<br>")
                    If Dok.Regon <> "" Then

                        krm = "Regon: " & Dok.Regon
                    Else
                        krm = ""
                    End If
                    If Dok.Krs <> "" Then

                        krm = krm & " Krs: " & Dok.Krs
                    End If
                    ' The same four types prefix the buyer's NIP with Nip2. The other types print
                    ' Pesel when present and NIP only when Pesel is empty, and print no id line
                    ' when both are empty.
                    If Dok.Typ = TypKV Or Dok.Typ = TypKVmp Or Dok.Typ = TypKWDT Or Dok.Typ = TypfKFVW Then
                        Dim npk As String = ""
                        If Dok.Nip2 <> "" Then
                            npk = Dok.Nip2 & " "
                        End If
                        If Dok.Nip <> "" Then
                            PrintLine(1, "NIP: " & npk & Dok.Nip & " " & krm)
                        End If
                    Else
                        If Dok.Pesel <> "" Then
                            PrintLine(1, "Pesel: " & Dok.Pesel & " " & krm)
                        ElseIf Dok.Nip <> "" Then
                            PrintLine(1, "NIP: " & Dok.Nip & " " & krm)
                        End If
                    End If
                    ' The recipient name and address come from the document's separate *Od fields.
                    PrintLine(1, "<br><b>Odbiorca: " & Dok.Odbiorca & "</b><br>")
                    PrintLine(1, Dok.UlicaOd & ", " & Dok.KodPocztowyOd & " " & Dok.MiejscowoscOd & "<br>")


                Else
                    ' Without a recipient, the buyer's street and the postal code with city go on
                    ' two separate lines.
                    Dim krm As String
                    If Dok.Regon <> "" Then

                        krm = "Regon: " & Dok.Regon
                    Else
                        krm = ""
                    End If
                    If Dok.Krs <> "" Then

                        krm = krm & " Krs: " & Dok.Krs
                    End If
                    If Dok.Typ = TypRAC Or Dok.Typ = TypKRA Then
                        PrintLine(1, "<b>Nabywca: " & Dok.NazwaK & "</b><br>")
                    Else
                        PrintLine(1, "<b>Nabywca/płatnik: " & Dok.NazwaK & "</b><br>")
                    End If

                    PrintLine(1, Dok.Ulica & "<br>")
                    PrintLine(1, Dok.KodPoczt & " " & Dok.Miasto & "<br>")

                    If Dok.Pesel <> "" Then
                        PrintLine(1, "Pesel: " & Dok.Pesel & " " & krm)
                    ElseIf Dok.Nip <> "" Then
                        PrintLine(1, "NIP: " & Dok.Nip & " " & krm)
                    End If
                End If
            End If
            PrintLine(1, "</td>")

            PrintLine(1, "</tr>")
            PrintLine(1, "</table></td>")
            PrintLine(1, "</TR>")

            PrintLine(1, "<TR class=""tytul"">")
            PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
            PrintLine(1, "<tr>")
            PrintLine(1, "<td width=""100%"" class=""ramka""><table  width=""100%"" cellpadding=""0"" cellspacing=""0""><tr>")
            PrintLine(1, "<td width=""50%"">Płatność: " & Dok.Platnosc & "</td>")
            ' A blank cell takes the place of the due date, so the payment row keeps two columns.
            If Not Dok.BezTerminu Then
                PrintLine(1, "<td width=""50%"">Termin: " & Dok.Termin & "</td>")
            Else
                PrintLine(1, "<td width=""50%""></td>")
            End If

            PrintLine(1, "<tr><td colspan=2>")
            ' Dok.Bank 1 to 4 selects the seller's numbered account. When that account number is
            ' empty, the base account (Nr) is used, so with Bank 2, an empty Nr2 and Nr filled,
            ' the base bank is printed. Any value outside 0 to 4 prints no bank details, and each
            ' address line appears only when non-empty.
            Select Case Dok.Bank
                Case 1
                    If Firma.Nr1 <> "" Then
                        PrintLine(1, "Bank: " & Firma.Bank1 & "<br>")
                        If Firma.Adres1 <> "" Then
                            PrintLine(1, "Adres: " & Firma.Adres1 & "<br>")
                        End If
                        PrintLine(1, "Konto: " & Firma.Nr1 & "<br>")
                    Else
                        If Firma.Nr <> "" Then
                            PrintLine(1, "Bank: " & Firma.Bank & "<br>")
                            If Firma.Adres <> "" Then
                                PrintLine(1, "Adres: " & Firma.Adres & "<br>")
                            End If
                            PrintLine(1, "Konto: " & Firma.Nr & "<br>")
                        End If
                    End If
                Case 2
                    If Firma.Nr2 <> "" Then
                        PrintLine(1, "Bank: " & Firma.Bank2 & "<br>")
                        If Firma.Adres2 <> "" Then
                            PrintLine(1, "Adres: " & Firma.Adres2 & "<br>")
                        End If
                        PrintLine(1, "Konto: " & Firma.Nr2 & "<br>")

                    Else
                        If Firma.Nr <> "" Then
                            PrintLine(1, "Bank: " & Firma.Bank & "<br>")
                            If Firma.Adres <> "" Then
                                PrintLine(1, "Adres: " & Firma.Adres & "<br>")
                            End If
                            PrintLine(1, "Konto: " & Firma.Nr & "<br>")
                        End If
                    End If
                Case 3
                    If Firma.Nr3 <> "" Then
                        PrintLine(1, "Bank: " & Firma.Bank3 & "<br>")
                        If Firma.Adres3 <> "" Then
                            PrintLine(1, "Adres: " & Firma.Adres3 & "<br>")
                        End If
                        PrintLine(1, "Konto: " & Firma.Nr3 & "<br>")

                    Else
                        If Firma.Nr <> "" Then
                            PrintLine(1, "Bank: " & Firma.Bank & "<br>")
                            If Firma.Adres <> "" Then
                                PrintLine(1, "Adres: " & Firma.Adres & "<br>")
                            End If
                            PrintLine(1, "Konto: " & Firma.Nr & "<br>")
                        End If
                    End If

                Case 4
                    If Firma.Nr4 <> "" Then
                        PrintLine(1, "Bank: " & Firma.Bank4 & "<br>")
                        If Firma.Adres4 <> "" Then
                            PrintLine(1, "Adres: " & Firma.Adres4 & "<br>")
                        End If
                        PrintLine(1, "Konto: " & Firma.Nr4 & "<br>")
                    Else
                        If Firma.Nr <> "" Then
                            PrintLine(1, "Bank: " & Firma.Bank & "<br>")
                            If Firma.Adres <> "" Then
                                PrintLine(1, "Adres: " & Firma.Adres & "<br>")
                            End If
                            PrintLine(1, "Konto: " & Firma.Nr & "<br>")
                        End If
                    End If
                Case 0
                    If Firma.Nr <> "" Then
                        PrintLine(1, "Bank: " & Firma.Bank & "<br>")
                        If Firma.Adres <> "" Then
                            PrintLine(1, "Adres: " & Firma.Adres & "<br>")
                        End If
                        PrintLine(1, "Konto: " & Firma.Nr & "<br>")
                    End If
            End Select
            PrintLine(1, "</td></tr></table></td>")
            PrintLine(1, "</tr>")
            PrintLine(1, "</table></td>")
            PrintLine(1, "</TR>")

            ' Currency row for WDT, KWDT, FVW and KFVW. The rate cell is blank whenever
            ' Dok.BezTerminu is set, the same flag that blanks the due date.
            If Dok.Typ = TypWDT Or Dok.Typ = TypKWDT Or Dok.Typ = TypKFVW Or Dok.Typ = TypfKFVW Then
                PrintLine(1, "<TR class=""tytul"">")
                PrintLine(1, "<td width=""100%"" valign=""top""><table class=""tytul"" width=""100%"" cellpadding=""5"">")
                PrintLine(1, "<tr>")
                PrintLine(1, "<td width=""100%"" class=""ramka""><table  width=""100%"" cellpadding=""0"" cellspacing=""0""><tr>")
                PrintLine(1, "<td width=""50%"">Waluta: " & Dok.Waluta & "</td>")
                If Dok.BezTerminu = True Then
                    PrintLine(1, "<td width=""50%""></td>")
                Else

                    PrintLine(1, "<td width=""50%"">Kurs :" & Dok.Kurs & " z dnia: " & Dok.Zdnia & "</td>")
                End If
                PrintLine(1, "</tr></table></td>")
                PrintLine(1, "</tr>")
                PrintLine(1, "</table></td>")
                PrintLine(1, "</TR>")
            End If

            ' Correction layout: the reason row, then the "Przed korektą" table filled from the
            ' corrected document's positions, then the "Po korekcie" table from the current
            ' positions.
            If Dok.Typ = TypKV Or Dok.Typ = TypKVmp Or Dok.Typ = TypKWDT Or Dok.Typ = TypfKFVW Or Dok.Typ = TypKRA Or Dok.Typ = TypKRU Or Dok.Typ = TypKPA Or Dok.Typ = TypKFM Then
                ' When the current document has no positions, the reason row, the header and the
                ' array reset are skipped, and control jumps to the loop over the corrected
                ' positions.
                If Poz.CzyKoniec Then GoTo Koniecpozk
                PrintLine(1, "<tr >")

                PrintLine(1, "<td width=""100%"" class=""ramka"">Powód korekty: " & Dok.Przyczyna & "</td>")
                PrintLine(1, "</TR>")
                PrintLine(1, "<tr valign=""top"">")
                PrintLine(1, "<td colspan=2>")
                PrintLine(1, "Przed korektą</td>")
                PrintLine(1, "</tr>")
                PrintLine(1, "<tr valign=""top"" class=""tytul"">")
                PrintLine(1, "<td width=""100%"" valign=""top""><table width=""100%"" cellpadding=""0"" cellspacing=""0"">")
                Call Tabelka()
                ' Shrinks the five arrays to one zeroed slot with an empty name before
                ' accumulation starts. The first real VAT name is then added at index 1, and slot
                ' 0 stays zero and is skipped by the breakdown.
                ReDim suma(0)
                suma(0) = 0
                ReDim sumab(0)
                sumab(0) = 0
                ReDim stawkavat(0)
                stawkavat(0) = 0
                ReDim sumavat(0)
                sumavat(0) = 0
                ReDim nazwavat(0)
                nazwavat(0) = ""

Koniecpozk:
                ' Pozycjek subtracts each corrected position from the arrays. After the Poz rows
                ' are added below, each slot holds the change, after minus before.
                While Not Pozk.CzyKoniec
                    Lpk = Lpk + 1
                    Call Pozycjek(Lpk)
                    Pozk.Nastepny()
                End While
                currentLine = currentLine + 1
            End If


            ' When there are no current positions, the header and the reset are skipped, and the
            ' empty loop leaves the arrays as they are.
            If Poz.CzyKoniec Then GoTo KoniecPoz
            If Dok.Typ = TypKV Or Dok.Typ = TypKVmp Or Dok.Typ = TypKWDT Or Dok.Typ = TypfKFVW Or Dok.Typ = TypKRA Or Dok.Typ = TypKRU Or Dok.Typ = TypKPA Or Dok.Typ = TypKFM Then
                PrintLine(1, "<tr valign=""top"">")
                PrintLine(1, "<td colspan=2>")
                PrintLine(1, "Po korekcie</td>")
                PrintLine(1, "</tr>")
            Else
                PrintLine(1, "<tr valign=""top"" class=""tytul"">")
                PrintLine(1, "<td width=""100%"" valign=""top""><table width=""100%"" cellpadding=""0"" cellspacing=""0"">")
            End If
            Call Tabelka()
            ' Non-correction documents reset the arrays here. Correction types keep the negative
            ' values from Pozycjek, so their breakdown shows only the net change.
            If Dok.Typ <> TypKV And Dok.Typ <> TypKVmp And Dok.Typ <> TypKWDT And Dok.Typ <> TypfKFVW And Dok.Typ <> TypKRA And Dok.Typ <> TypKRU And Dok.Typ <> TypKPA And Dok.Typ <> TypKFM Then
                ReDim suma(0)
                suma(0) = 0
                ReDim sumab(0)
                sumab(0) = 0
                ReDim stawkavat(0)
                stawkavat(0) = 0
                ReDim sumavat(0)
                sumavat(0) = 0
                ReDim nazwavat(0)
                nazwavat(0) = ""
            End If
KoniecPoz:
            While Not Poz.CzyKoniec
                Lp = Lp + 1
                Call Pozycje(Lp)
                Poz.Nastepny()
            End While

            ' Spans the columns to the left of the price column: Lp, name, unit and quantity make
            ' 4, and each optional column adds one. The "Razem" cell then sits under the price
            ' header and the total under the value column. For example, PKWiU plus a discount
            ' shown with the pre-discount price gives 7.
            Dim Colspan As Long = 4

            If _Rabat And mDanePodstawowe.PrzedRabatem Then
                Colspan = Colspan + 1
            End If

            If _Rabat Then
                Colspan = Colspan + 1
            End If

            If _Pkwiu Then
                Colspan = Colspan + 1
            End If
            PrintLine(1, "<tr>")
            PrintLine(1, "<td colspan=""10"" height=""3""></td>")
            PrintLine(1, "</tr>")
            PrintLine(1, "<tr valign=""top"" >")
            If Dok.Typ = TypKRA Or Dok.Typ = TypRAC Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                PrintLine(1, "<td colspan=" & Colspan & ">&nbsp;</td>")
            Else
                PrintLine(1, "<td colspan=" & Colspan & ">&nbsp;</td>")
            End If

            PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""center"">Razem</td>")
            ' FPV, FM and KFM total the gross amount in the value column, and the other types
            ' total the net amount. Both are divided by Kurs.
            If TypD.Skrot = "FPV" Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Dok.Brutto / Kurs, "##,##0.00") & "</td>")
            Else
                PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Dok.Netto / Kurs, "##,##0.00") & "</td>")
            End If
            ' KRA, RAC, FPV, FM and KFM print no VAT cells in the totals row and no per-rate
            ' breakdown.
            If Dok.Typ = TypKRA Or Dok.Typ = TypRAC Or TypD.Skrot = "FPV" Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then

            Else
                PrintLine(1, "<td width=""7%"" class=""ramka2"" align=""center"">x</td>")

                PrintLine(1, "<td width=""9%"" class=""ramka2"" align=""right"">" & Format$(Dok.Vat / Kurs, "##,##0.00") & "</td>")
                PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format$(Dok.Brutto / Kurs, "##,##0.00") & "</td>")
            End If
            PrintLine(1, " </tr>")
            Dim cnt As Long = 0
            If Dok.Typ = TypKRA Or Dok.Typ = TypRAC Or TypD.Skrot = "FPV" Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            Else
                ' Each non-zero slot becomes one breakdown row, and cnt makes only the first
                ' printed row carry the "W tym" label. Convert.ToInt64 on 100 times a Decimal
                ' rounds to whole cents, to the nearest even on a tie: 123.455 becomes 12345.5 and
                ' then 12346, printed as 123.46.
                For i As Long = 1 To suma.Length
                    If suma(i - 1) <> 0 Then
                        cnt = cnt + 1
                        ' tr ze zwartoscia
                        PrintLine(1, "<tr valign=""top"" >")
                        PrintLine(1, "<td colspan=" & Colspan & ">&nbsp;</td>")
                        Dim s As Decimal
                        ' With SumowanieVAT on, the VAT column sums the VAT already rounded per
                        ' position, and gross is net plus that sum converted back by Kurs to the
                        ' net's currency.
                        If mDanePodstawowe.SumowanieVAT Then

                            s = Convert.ToInt64(100 * suma(i - 1))
                            PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""center"">")
                            If cnt = 1 Then
                                PrintLine(1, "W tym")
                            Else
                                PrintLine(1, "&nbsp;")

                            End If
                            PrintLine(1, "</td>")
                            PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(s / 100, "##,##0.00") & "</td>")
                            PrintLine(1, "<td width=""7%"" class=""ramka2"" align=""center"">" & nazwavat(i - 1) & "</td>")
                            s = Convert.ToInt64(100 * sumavat(i - 1))
                            PrintLine(1, "<td width=""9%"" class=""ramka2"" align=""right"">" & Format$(s / 100, "##,##0.00") & "</td>")
                            ' For example, with Kurs 1, a net of 100.00 and summed VAT of 23.00
                            ' give 12300, printed as 123.00.
                            s = Convert.ToInt64(100 * suma(i - 1) + 100 * sumavat(i - 1) / Kurs)
                        Else
                            ' In gross-price mode the net amount is taken out of the gross sum as
                            ' gross minus gross × rate / (1 + rate), computed in cents. A gross of
                            ' 123.00 at rate 0.23 gives 12300 − 12300 × 23 / 123 = 10000, printed
                            ' as 100.00.
                            If Not cBrutto Then
                                s = Convert.ToInt64(100 * suma(i - 1))
                            Else
                                s = (Convert.ToInt64(100 * sumab(i - 1)) - Convert.ToInt64(100 * sumab(i - 1)) * (stawkavat(i - 1) * 100) / (100 + (stawkavat(i - 1) * 100)))
                            End If

                            PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""center"">")
                            If cnt = 1 Then
                                PrintLine(1, "W tym")
                            Else
                                PrintLine(1, "&nbsp;")

                            End If
                            PrintLine(1, "</td>")
                            PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(s / 100, "##,##0.00") & "</td>")
                            PrintLine(1, "<td width=""7%"" class=""ramka2"" align=""center"">" & nazwavat(i - 1) & "</td>")
                            If Not cBrutto Then
                                ' The VAT comes from the net sum times the rate times Kurs,
                                ' rounded to cents: 100.00 × 0.23 × 1 gives 2300, printed as
                                ' 23.00. In gross mode it is gross × rate / (1 + rate) × Kurs,
                                ' left unrounded until Format$.
                                s = Convert.ToInt64(100 * suma(i - 1) * stawkavat(i - 1) * Kurs)

                            Else
                                s = ((Convert.ToInt64(100 * sumab(i - 1)) * (stawkavat(i - 1) * 100)) / (100 + (stawkavat(i - 1) * 100))) * Kurs
                            End If
                            PrintLine(1, "<td width=""9%"" class=""ramka2"" align=""right"">" & Format$(s / 100, "##,##0.00") & "</td>")

                            If Not cBrutto Then
                                ' The gross amount is the net plus the rounded VAT converted back
                                ' by Kurs. With Kurs 4, a net of 100 and rate 0.23, the VAT is
                                ' 9200 cents, 9200 / 4 = 2300, and the total is 12300, printed as
                                ' 123.00. In gross mode the gross sum is printed directly.
                                s = Convert.ToInt64(100 * suma(i - 1) + Convert.ToInt64(100 * suma(i - 1) * stawkavat(i - 1) * Kurs) / Kurs)
                            Else
                                s = Convert.ToInt64(100 * sumab(i - 1))

                            End If
                        End If

                        PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format$(s / 100, "##,##0.00") & "</td>")
                        PrintLine(1, " </tr>")

                    End If
                Next
            End If
            PrintLine(1, "</table>")
            PrintLine(1, "</td>")
            PrintLine(1, "</tr>")

            PrintLine(1, "<tr class=""stopka"">")
            PrintLine(1, "<td width=""100%"" valign=""top"">")
            PrintLine(1, "<table cellpadding=""0"" cellspacing=""0"" width=""100%"" valign=""top"">")
            PrintLine(1, "<tr>")
            PrintLine(1, "<td colspan=""2""><font class=""text_opis"">")
            ' The sign of Brutto selects "do zapłaty" or "do zwrotu", and the amount is always
            ' printed positive. WDT and KWDT add the undivided amount in złoty in parentheses, and
            ' FVW and KFVW show only the document currency, whose Waluta text is appended through
            ' the format string.
            If Dok.Brutto >= 0 Then

                If Dok.Typ = TypWDT Or Dok.Typ = TypKWDT Then
                    PrintLine(1, "Razem do zapłaty: " & Format$(Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format$(Dok.Brutto, "##,##0.00 zł") & ")")
                ElseIf Dok.Typ = TypKFVW Or Dok.Typ = TypfKFVW Then
                    PrintLine(1, "Razem do zapłaty: " & Format$(Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta))
                Else
                    PrintLine(1, "Razem do zapłaty: " & Format$(Dok.Brutto / Kurs, "##,##0.00 zł"))
                End If
            Else
                If Dok.Typ = TypWDT Or Dok.Typ = TypKWDT Then
                    PrintLine(1, "Razem do zwrotu: " & Format$(-Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format$(-Dok.Brutto, "##,##0.00 zł") & ")")
                ElseIf Dok.Typ = TypKFVW Or Dok.Typ = TypfKFVW Then
                    PrintLine(1, "Razem do zwrotu: " & Format$(-Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta))
                Else
                    PrintLine(1, "Razem do zwrotu: " & Format$(-Dok.Brutto / Kurs, "##,##0.00 zł"))
                End If
            End If

            PrintLine(1, "</font></td>")
            PrintLine(1, "</tr>")
            PrintLine(1, "<tr>")
            ' Foreign-currency types pass their own type id, so Slownie finds Dok.Typ equal to typ
            ' and words the amount with Dok.Waluta. Passing 0 selects złoty and grosze wording,
            ' and WDT and KWDT add that złoty version in parentheses.
            If Dok.Typ = TypWDT Then
                PrintLine(1, "<td colspan=""2""><font class=""text_opis"">Słownie : </font>" & Slownie(Dok.Brutto / Kurs, TypWDT) & " ")
                PrintLine(1, "(" & Slownie(Dok.Brutto, 0) & ")<BR>")
            ElseIf Dok.Typ = TypKFVW Then
                PrintLine(1, "<td colspan=""2""><font class=""text_opis"">Słownie : </font>" & Slownie(Dok.Brutto / Kurs, TypKFVW) & " ")

            ElseIf Dok.Typ = TypKWDT Then
                PrintLine(1, "<td colspan=""2""><font class=""text_opis"">Słownie : </font>" & Slownie(Dok.Brutto / Kurs, TypKWDT) & " ")
                PrintLine(1, "(" & Slownie(Dok.Brutto, 0) & ")<BR>")

            ElseIf Dok.Typ = TypfKFVW Then
                PrintLine(1, "<td colspan=""2""><font class=""text_opis"">Słownie : </font>" & Slownie(Dok.Brutto / Kurs, TypfKFVW) & " ")
            Else
                PrintLine(1, "<td colspan=""2""><font class=""text_opis"">Słownie : </font>" & Slownie(Dok.Brutto / Kurs, 0) & "<BR>")
            End If
            PrintLine(1, "<BR>")
            PrintLine(1, "</td>")
            PrintLine(1, "</tr>")
            ' Paid and remaining lines are written for every type except WDT.
            If Dok.Typ <> TypWDT Then
                PrintLine(1, "<tr>")
                PrintLine(1, "<td colspan=""2""><font class=""text_opis"">")
                ' The sign of the paid amount chooses between "Zapłacono" and "Zwrócono". The
                ' amount is printed as a positive number.
                If Dok.Zaplacono >= 0 Then

                    If Dok.Typ = TypWDT Or Dok.Typ = TypKWDT Then
                        PrintLine(1, "Zapłacono: </font>" & Format$(Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format$(Dok.Zaplacono, "##,##0.00 zł") & ")")
                    ElseIf Dok.Typ = TypKFVW Or Dok.Typ = TypfKFVW Then
                        PrintLine(1, "Zapłacono: </font>" & Format$(Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta))
                    Else
                        PrintLine(1, "Zapłacono: </font>" & Format$(Dok.Zaplacono / Kurs, "##,##0.00 zł"))
                    End If
                Else
                    If Dok.Typ = TypWDT Or Dok.Typ = TypKWDT Then
                        PrintLine(1, "Zwrócono: </font>" & Format$(-Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format$(-Dok.Zaplacono, "##,##0.00 zł") & ")")
                    ElseIf Dok.Typ = TypKFVW Or Dok.Typ = TypfKFVW Then
                        PrintLine(1, "Zwrócono: </font>" & Format$(-Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta))
                    Else
                        PrintLine(1, "Zwrócono: </font>" & Format$(-Dok.Zaplacono / Kurs, "##,##0.00 zł"))
                    End If
                End If

                PrintLine(1, "</td>")
                PrintLine(1, "</tr>")
                PrintLine(1, "<tr>")
                PrintLine(1, "<td colspan=""2""><font class=""text_opis"">")
                ' The remaining amount is gross minus paid, both in the document currency. The
                ' wording follows the sign of that difference.
                If Dok.Brutto - Dok.Zaplacono >= 0 Then

                    ' For example, a Brutto of 123.00 with 150.00 paid gives a negative
                    ' difference, printed as "Pozostało do zwrotu: 27,00" in the local format.
                    If Dok.Typ = TypWDT Or Dok.Typ = TypKWDT Then
                        PrintLine(1, "Pozostało do zapłaty: " & Format$((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs), "##,##0.00 " & Dok.Waluta) & " (" & Format$(Dok.Brutto - Dok.Zaplacono, "##,##0.00 zł") & ")")
                    ElseIf Dok.Typ = TypKFVW Or Dok.Typ = TypfKFVW Then
                        PrintLine(1, "Pozostało do zapłaty: " & Format$((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs), "##,##0.00 " & Dok.Waluta))
                    Else
                        PrintLine(1, "Pozostało do zapłaty: " & Format$((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs), "##,##0.00 zł"))
                    End If
                Else
                    If Dok.Typ = TypWDT Or Dok.Typ = TypKWDT Then
                        PrintLine(1, "Pozostało do zwrotu: " & Format$(-((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs)), "##,##0.00 " & Dok.Waluta) & " (" & Format$(-(Dok.Brutto - Dok.Zaplacono), "##,##0.00 zł") & ")")
                    ElseIf Dok.Typ = TypKFVW Or Dok.Typ = TypfKFVW Then
                        PrintLine(1, "Pozostało do zwrotu: " & Format$(-((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs)), "##,##0.00 " & Dok.Waluta))
                    Else
                        PrintLine(1, "Pozostało do zwrotu: " & Format$(-((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs)), "##,##0.00 zł"))
                    End If
                End If

                PrintLine(1, "</td>")
                PrintLine(1, "</tr>")

            End If
            PrintLine(1, "<tr >")
            PrintLine(1, "<td colspan=""2"">")
            PrintLine(1, "<BR>")
            PrintLine(1, "<BR>")
            ' The document's own notes come first, prefixed "Uwagi:", and the seller's standing
            ' text follows. Each is printed only when non-empty.
            If Dok.Opis <> "" Then
                PrintLine(1, "Uwagi: " & Dok.Opis)
            End If
            If Firma.Opis <> "" Then
                PrintLine(1, Firma.Opis)
            End If
            PrintLine(1, "<BR>")
            PrintLine(1, "<BR>")
            PrintLine(1, "<BR>")
            PrintLine(1, "</td>")
            PrintLine(1, "</tr>")
            PrintLine(1, "<tr>")
            ' The FPV and PAR ids are looked up only now, because only the signature block needs
            ' them.
            Typ.Skrot = "FPV"
            Typ.CzyJest()
            Dim TypFPV As Long = Typ.Id
            Typ.Skrot = "PAR"
            Typ.CzyJest()
            Dim TypPARr As Long = Typ.Id
            PrintLine(1, "<td colspan=""2"">")
            PrintLine(1, "<table width=""100%""> <tr><td align=""center"" width=""50%"">")
            ' FPV and PAR leave the receiving person's name out.
            If Dok.Typ <> TypFPV And Dok.Typ <> TypPARr Then
                PrintLine(1, Dok.Osoba)

            End If
            PrintLine(1, "</td>")
            PrintLine(1, "<td align=""center"" width=""50%"">")
            PrintLine(1, Dok.Wystawil)
            PrintLine(1, "</td>")
            PrintLine(1, "</tr>")

            PrintLine(1, "<tr><td align=""center"" class=""maly"">")
            ' The receiver's dotted line and caption are dropped for FPV, PAR and KPA, or whenever
            ' the VatBezPodpisu setting is on. The issuer's signature line is always printed.
            If Dok.Typ <> TypFPV And Dok.Typ <> TypPARr And Dok.Typ <> TypKPA And Not (mDanePodstawowe.VatBezPodpisu) Then
                PrintLine(1, "....................................")
            End If
            PrintLine(1, "</td>")
            PrintLine(1, "<td align=""center"" class=""maly"">")
            PrintLine(1, "....................................")
            PrintLine(1, "</td></tr>")

            PrintLine(1, "<tr><td align=""center"" class=""maly"">")
            If Dok.Typ <> TypFPV And Dok.Typ <> TypPARr And Dok.Typ <> TypKPA And Not (mDanePodstawowe.VatBezPodpisu) Then
                PrintLine(1, "(osoba upoważniona do odbioru dokumentu)")
            End If

            PrintLine(1, "</td><td align=""center""  class=""maly"">")
            PrintLine(1, "(osoba upoważniona do wystawienia dokumentu)")

            PrintLine(1, "</td></tr></table></td>")
            PrintLine(1, "</tr>")
            PrintLine(1, "<tr>")
            PrintLine(1, "</tr>")
            PrintLine(1, "</table>")
            PrintLine(1, "</td>")
            PrintLine(1, "</tr>")
            PrintLine(1, "</table>")
            PrintLine(1, "</body>")
            PrintLine(1, "</html>")
            ' Closes file number 1, which every helper writes to, so no helper may be called after
            ' this line.
            FileClose(1)
            MsgBox("Dokument został zapisany", MsgBoxStyle.Information, "Mega Fakturka")
        End If
    End Sub

    ''' <summary>
    ''' Writes one table row for the current Poz record and adds its rounded amounts to the per-VAT
    ''' arrays. The cell order must follow Tabelka's header: PKWiU only with _Pkwiu, the
    ''' pre-discount price only with _Rabat and PrzedRabatem, the discount only with _Rabat, and the
    ''' VAT cells only for types other than KRA, RAC, FM and KFM.
    ''' </summary>
    Private Sub Pozycje(ByVal i As Long)
        Dim k As Long
        Dim Nas As Boolean

        Dim W As Decimal

        PrintLine(1, "<tr valign=""top"" >")
        PrintLine(1, "<td width=""4%"" class=""ramka2"">" & i & "</td>")
        PrintLine(1, "<td class=""ramka2"">" & Poz.Nazwa & "</td>")
        If _Pkwiu Then
            PrintLine(1, "<td width=""4%"" class=""ramka2"">" & Poz.Pkwiu & "&nbsp;</td>")
        End If
        PrintLine(1, "<td width=""3%"" class=""ramka2"" align=""center"">" & Poz.Jm & "</td>")
        PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""right"">" & Poz.Ilosc & "</td>")
        ' FM and KFM always show the gross price Cenab. Other types show Cena or Cenab depending
        ' on cBrutto. PrzecinkiNaWydruku switches the format to "##,##" followed by Maska instead
        ' of two fixed decimals.
        If _Rabat And mDanePodstawowe.PrzedRabatem Then


            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                If Not PrzecinkiNaWydruku Then
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cenab / Kurs, "##,##0.00") & "</td>")
                Else
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cenab / Kurs, "##,##" & Maska) & "</td>")
                End If
            Else
                If Not cBrutto Then
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cena / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cena / Kurs, "##,##" & Maska) & "</td>")

                    End If
                Else
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cenab / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cenab / Kurs, "##,##" & Maska) & "</td>")
                    End If
                End If

            End If
        End If
        ' The discounted price is price − price × Rabat / 100, divided by Kurs. Cena 200 with
        ' Rabat 15 prints 170.00.
        If _Rabat Then
            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                If Not PrzecinkiNaWydruku Then
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Poz.Cenab - (Poz.Cenab * Poz.Rabat) / 100) / Kurs, "##,##0.00") & "</td>")
                Else
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Poz.Cenab - (Poz.Cenab * Poz.Rabat) / 100) / Kurs, "##,##" & Maska) & "</td>")
                End If
            Else
                If Not cBrutto Then
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Poz.Cena - (Poz.Cena * Poz.Rabat) / 100) / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Poz.Cena - (Poz.Cena * Poz.Rabat) / 100) / Kurs, "##,##" & Maska) & "</td>")
                    End If
                Else
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Poz.Cenab - (Poz.Cenab * Poz.Rabat) / 100) / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Poz.Cenab - (Poz.Cenab * Poz.Rabat) / 100) / Kurs, "##,##" & Maska) & "</td>")
                    End If
                End If
            End If
        Else
            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                If Not PrzecinkiNaWydruku Then
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cenab / Kurs, "##,##0.00") & "</td>")
                Else
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cenab / Kurs, "##,##" & Maska) & "</td>")
                End If
            Else
                If Not cBrutto Then
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cena / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cena / Kurs, "##,##" & Maska) & "</td>")
                    End If
                Else
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cenab / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Cenab / Kurs, "##,##" & Maska) & "</td>")
                    End If
                End If
            End If

        End If

        If _Rabat Then
            ' Rabat is stored in percent: 15 / 100 = 0.15, which the "0.00%" format prints as
            ' 15.00%.
            PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""right"">" & Format$(Poz.Rabat / 100, "0.00%") & "</td>")

        End If
        If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Brutto / Kurs, "##,##0.00") & "</td>")
        Else
            PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Poz.Netto / Kurs, "##,##0.00") & "</td>")
        End If
        If Dok.Typ = TypKRA Or Dok.Typ = TypRAC Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
        Else
            PrintLine(1, "<td width=""7%"" class=""ramka2"" align=""center"">" & Poz.NazwaVat & "</td>")
            If Not cBrutto Then

                ' W is the VAT rounded through a "0.00" string. Netto 100 with Vatw 0.23 gives
                ' "23.00", stored as 23. In gross mode it is Brutto / Kurs − Netto / Kurs.
                W = Format$((Poz.Vatw * Poz.Netto) / Kurs, "0.00")


            Else

                W = Format$((Poz.Brutto / Kurs) - (Poz.Netto / Kurs), "0.00")
            End If
            PrintLine(1, "<td width=""9%"" class=""ramka2"" align=""right"">" & Format$(W, "##,##0.00") & " </td>")
            If Not cBrutto Then
                ' The gross cell adds the VAT rounded in złoty before dividing by Kurs. Netto
                ' 99.99 at 0.23 gives 22.9977, which rounds to 23.00, so the cell prints 122.99.
                PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format$((Poz.Netto + CDec(Format$(Poz.Vatw * Poz.Netto, "0.00"))) / Kurs, "##,##0.00") & "</td>")
            Else
                PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format$(Poz.Brutto / Kurs, "##,##0.00") & "</td>")
            End If
        End If

        ' Linear search for the position's VAT name. On a match, the amounts are added after each
        ' one is rounded to cents, so two VAT amounts of 0.333 add up to 0.66, not 0.67.
        ' Foreign-currency documents sum the *_waluta amounts, and their VAT is multiplied back by
        ' Kurs.
        For k = 1 To suma.Length
            If Poz.NazwaVat = nazwavat(k - 1) Then
                If Kurs <> 1 Then
                    suma(k - 1) = suma(k - 1) + CDec(Format$(Poz.Netto_waluta, "0.00"))
                    sumab(k - 1) = sumab(k - 1) + CDec(Format$(Poz.Brutto_waluta, "0.00"))

                Else
                    suma(k - 1) = suma(k - 1) + CDec(Format$(Poz.Netto, "0.00"))
                    sumab(k - 1) = sumab(k - 1) + CDec(Format$(Poz.Brutto, "0.00"))
                End If

                If Not cBrutto Then
                    If Kurs <> 1 Then

                        sumavat(k - 1) = sumavat(k - 1) + CDec(Format$((Poz.Vatw * Poz.Netto_waluta) * Kurs, "0.00"))
                    Else
                        sumavat(k - 1) = sumavat(k - 1) + CDec(Format$(Poz.Vatw * Poz.Netto, "0.00"))

                    End If
                Else
                    If Kurs <> 1 Then
                        sumavat(k - 1) = sumavat(k - 1) + CDec(Format$(((Poz.Brutto_waluta * Poz.Vatw) / (1 + Poz.Vatw)) * Kurs, "0.00"))
                    Else
                        sumavat(k - 1) = sumavat(k - 1) + CDec(Format$((Poz.Brutto * Poz.Vatw) / (1 + Poz.Vatw), "0.00"))
                    End If


                End If

                Nas = True
                Exit For
            End If
        Next
        ' When no name matched, the For loop has finished with k = suma.Length + 1. ReDim Preserve
        ' to k − 1 therefore adds exactly one slot at index k − 1: with a length of 2, k is 3 and
        ' the new slot is index 2. The new slot is then filled with this position's name, rate and
        ' rounded amounts.
        If Nas = False Then
            ReDim Preserve suma(k - 1)
            ReDim Preserve sumab(k - 1)
            ReDim Preserve sumavat(k - 1)
            ReDim Preserve nazwavat(k - 1)
            ReDim Preserve stawkavat(k - 1)
            nazwavat(k - 1) = Poz.NazwaVat
            stawkavat(k - 1) = Poz.Vatw
            If Kurs <> 1 Then

                suma(k - 1) = Format$(Poz.Netto_waluta, "0.00")
                sumab(k - 1) = Format$(Poz.Brutto_waluta, "0.00")
            Else
                suma(k - 1) = Format$(Poz.Netto, "0.00")
                sumab(k - 1) = Format$(Poz.Brutto, "0.00")
            End If

            If Not cBrutto Then
                If Kurs <> 1 Then
                    sumavat(k - 1) = Format$((Poz.Vatw * Poz.Netto_waluta) * Kurs, "0.00")
                Else
                    sumavat(k - 1) = Format$((Poz.Vatw * Poz.Netto), "0.00")

                End If

            Else
                If Kurs <> 1 Then
                    sumavat(k - 1) = Format$(((Poz.Brutto_waluta * Poz.Vatw) / (1 + Poz.Vatw)) * Kurs, "0.00")

                Else
                    sumavat(k - 1) = Format$((Poz.Brutto * Poz.Vatw) / (1 + Poz.Vatw), "0.00")


                End If
            End If

        End If

        PrintLine(1, "</tr>")

    End Sub
    ''' <summary>
    ''' Writes a row for the current Pozk record of the corrected document, with columns chosen by
    ''' Dok.Typ so both tables share one layout. It subtracts the amounts from the arrays where
    ''' Pozycje adds them. The row itself shows positive values.
    ''' </summary>
    Private Sub Pozycjek(ByVal i As Long)
        Dim k As Long
        Dim Nas As Boolean

        Dim W As Decimal

        PrintLine(1, "<tr valign=""top"" >")
        PrintLine(1, "<td width=""4%"" class=""ramka2"">" & i & "</td>")
        PrintLine(1, "<td class=""ramka2"">" & Pozk.Nazwa & "</td>")
        If _Pkwiu Then
            PrintLine(1, "<td width=""4%"" class=""ramka2"">" & Pozk.Pkwiu & "&nbsp;</td>")
        End If
        PrintLine(1, "<td width=""3%"" class=""ramka2"" align=""center"">" & Pozk.Jm & "</td>")
        PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""right"">" & Pozk.Ilosc & "</td>")
        If _Rabat And mDanePodstawowe.PrzedRabatem Then


            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                If Not PrzecinkiNaWydruku Then
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cenab / Kurs, "##,##0.00") & "</td>")
                Else
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cenab / Kurs, "##,##" & Maska) & "</td>")
                End If
            Else
                If Not cBrutto Then
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cena / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cena / Kurs, "##,##" & Maska) & "</td>")

                    End If
                Else
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cenab / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cenab / Kurs, "##,##" & Maska) & "</td>")
                    End If
                End If

            End If
        End If
        If _Rabat Then
            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                If Not PrzecinkiNaWydruku Then
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Pozk.Cenab - (Pozk.Cenab * Pozk.Rabat) / 100) / Kurs, "##,##0.00") & "</td>")
                Else
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Pozk.Cenab - (Pozk.Cenab * Pozk.Rabat) / 100) / Kurs, "##,##" & Maska) & "</td>")
                End If
            Else
                If Not cBrutto Then
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Pozk.Cena - (Pozk.Cena * Pozk.Rabat) / 100) / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Pozk.Cena - (Pozk.Cena * Pozk.Rabat) / 100) / Kurs, "##,##" & Maska) & "</td>")
                    End If
                Else
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Pozk.Cenab - (Pozk.Cenab * Pozk.Rabat) / 100) / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$((Pozk.Cenab - (Pozk.Cenab * Pozk.Rabat) / 100) / Kurs, "##,##" & Maska) & "</td>")
                    End If
                End If
            End If
        Else
            If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
                If Not PrzecinkiNaWydruku Then
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cenab / Kurs, "##,##0.00") & "</td>")
                Else
                    PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cenab / Kurs, "##,##" & Maska) & "</td>")
                End If
            Else
                If Not cBrutto Then
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cena / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cena / Kurs, "##,##" & Maska) & "</td>")
                    End If
                Else
                    If Not PrzecinkiNaWydruku Then
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cenab / Kurs, "##,##0.00") & "</td>")
                    Else
                        PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Cenab / Kurs, "##,##" & Maska) & "</td>")
                    End If
                End If
            End If

        End If

        If _Rabat Then
            PrintLine(1, "<td width=""6%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Rabat / 100, "0.00%") & "</td>")

        End If
        If TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Brutto / Kurs, "##,##0.00") & "</td>")
        Else
            PrintLine(1, "<td width=""11%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Netto / Kurs, "##,##0.00") & "</td>")
        End If
        If Dok.Typ = TypKRA Or Dok.Typ = TypRAC Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
        Else
            PrintLine(1, "<td width=""7%"" class=""ramka2"" align=""center"">" & Pozk.NazwaVat & "</td>")
            If Not cBrutto Then
                W = Format$((Pozk.Vatw * Pozk.Netto) / Kurs, "0.00")
            Else

                W = Format$((Pozk.Brutto / Kurs) - (Pozk.Netto / Kurs), "0.00")
            End If
            PrintLine(1, "<td width=""9%"" class=""ramka2"" align=""right"">" & Format$(W, "##,##0.00") & " </td>")
            If Not cBrutto Then
                PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format$((Pozk.Netto + CDec(Format$(Pozk.Vatw * Pozk.Netto, "0.00"))) / Kurs, "##,##0.00") & "</td>")
            Else
                PrintLine(1, "<td width=""10%"" class=""ramka2"" align=""right"">" & Format$(Pozk.Brutto / Kurs, "##,##0.00") & "</td>")
            End If
        End If

        ' Each match subtracts the rounded net and gross and adds the negated rounded VAT, by the
        ' same rules as Pozycje.
        For k = 1 To suma.Length
            If Pozk.NazwaVat = nazwavat(k - 1) Then
                If Kurs <> 1 Then
                    suma(k - 1) = suma(k - 1) - CDec(Format$(Pozk.Netto_waluta, "0.00"))
                    sumab(k - 1) = sumab(k - 1) - CDec(Format$(Pozk.Brutto_waluta, "0.00"))

                Else
                    suma(k - 1) = suma(k - 1) - CDec(Format$(Pozk.Netto, "0.00"))
                    sumab(k - 1) = sumab(k - 1) - CDec(Format$(Pozk.Brutto, "0.00"))
                End If

                If Not cBrutto Then
                    If Kurs <> 1 Then

                        sumavat(k - 1) = sumavat(k - 1) + CDec(Format$((-(Pozk.Vatw) * Pozk.Netto_waluta) * Kurs, "0.00"))
                    Else
                        sumavat(k - 1) = sumavat(k - 1) + CDec(Format$(-Pozk.Vatw * Pozk.Netto, "0.00"))

                    End If
                Else
                    If Kurs <> 1 Then
                        sumavat(k - 1) = sumavat(k - 1) + CDec(Format$(-((Pozk.Brutto_waluta * Pozk.Vatw) / (1 + Pozk.Vatw)) * Kurs, "0.00"))
                    Else
                        sumavat(k - 1) = sumavat(k - 1) + CDec(Format$(-(Pozk.Brutto * Pozk.Vatw) / (1 + Pozk.Vatw), "0.00"))
                    End If


                End If

                Nas = True
                Exit For
            End If
        Next
        ' A VAT name found only in the corrected document starts its slot with negative values. If
        ' the correction removes it, the breakdown shows a negative line.
        If Nas = False Then
            ReDim Preserve suma(k - 1)
            ReDim Preserve sumab(k - 1)
            ReDim Preserve sumavat(k - 1)
            ReDim Preserve nazwavat(k - 1)
            ReDim Preserve stawkavat(k - 1)
            nazwavat(k - 1) = Pozk.NazwaVat
            stawkavat(k - 1) = Pozk.Vatw
            If Kurs <> 1 Then

                suma(k - 1) = Format$(-Pozk.Netto_waluta, "0.00")
                sumab(k - 1) = Format$(-Pozk.Brutto_waluta, "0.00")
            Else
                suma(k - 1) = Format$(-Pozk.Netto, "0.00")
                sumab(k - 1) = Format$(-Pozk.Brutto, "0.00")
            End If

            If Not cBrutto Then
                If Kurs <> 1 Then
                    sumavat(k - 1) = Format$((-Pozk.Vatw * Pozk.Netto_waluta) * Kurs, "0.00")
                Else
                    sumavat(k - 1) = Format$(-Pozk.Vatw * Pozk.Netto, "0.00")

                End If

            Else
                If Kurs <> 1 Then
                    sumavat(k - 1) = Format$(-((Pozk.Brutto_waluta * Pozk.Vatw) / (1 + Pozk.Vatw)) * Kurs, "0.00")

                Else
                    sumavat(k - 1) = Format$(-(Pozk.Brutto * Pozk.Vatw) / (1 + Pozk.Vatw), "0.00")


                End If
            End If

        End If

        PrintLine(1, "</tr>")

    End Sub
    ''' <summary>
    ''' Writes the column header row and the spacer row that follows it. The column set must match
    ''' the cells written by Pozycje and Pozycjek.
    ''' </summary>
    Private Sub Tabelka()
        ' Column count for the spacer's colspan: 8 for the layout with VAT columns, plus one for
        ' each optional column. PKWiU plus a discount without the pre-discount price gives 10.
        Dim Ile As Long = 8
        PrintLine(1, "<tr valign=""top"">")
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""4%"">")
        PrintLine(1, "Lp</td>")
        PrintLine(1, "<td align=""center"" class=""ramka"" >")
        PrintLine(1, "Nazwa usługi</th>")
        If _Pkwiu Then
            PrintLine(1, "<td align=""center"" class=""ramka"" width=""4%"">")
            ' The PKWiU header text can be replaced by the "pkwiuo" parameter. When that parameter
            ' is empty, "PKWiU" is used.
            If mParametry.CzyJest("pkwiuo", 0) <> "" Then
                PrintLine(1, (mParametry.CzyJest("pkwiuo", 0)) & "</th>")
            Else
                PrintLine(1, "PKWiU</th>")
            End If
            Ile = Ile + 1
        End If

        PrintLine(1, "<td align=""center"" class=""ramka"" width=""3%"">")
        PrintLine(1, "Jm</td>")
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""6%"">")
        PrintLine(1, "Ilość</td>")
        If _Rabat And mDanePodstawowe.PrzedRabatem Then

            PrintLine(1, "<td align=""center"" class=""ramka"" width=""11%"">")
            PrintLine(1, "Cena przed rabatem<BR>")
            PrintLine(1, "%</td>")
            Ile = Ile + 1
        End If
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""11%"">")
        ' KRA, RAC, FM and KFM get a plain "Cena" header and no VAT columns. Other types label the
        ' price net or gross according to cBrutto.
        If Dok.Typ = TypKRA Or Dok.Typ = TypRAC Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then

            PrintLine(1, "Cena</td>")
        Else

            If Not cBrutto Then
                PrintLine(1, "Cena netto</td>")
            Else
                PrintLine(1, "Cena brutto</td>")
            End If
        End If
        If _Rabat Then
            PrintLine(1, "<td align=""center"" class=""ramka"" width=""6%"">")
            PrintLine(1, "Rabat<BR>")
            PrintLine(1, "%</td>")
            Ile = Ile + 1
        End If
        PrintLine(1, "<td align=""center"" class=""ramka"" width=""11%"">")
        If Dok.Typ = TypKRA Or Dok.Typ = TypRAC Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
            PrintLine(1, "Wartość</td>")
        Else
            PrintLine(1, "Wartość<br>")
            PrintLine(1, "netto</td>")
        End If
        If Dok.Typ = TypKRA Or Dok.Typ = TypRAC Or TypFM = Dok.Typ Or TypKFM = Dok.Typ Then
        Else
            PrintLine(1, "<td align=""center"" class=""ramka"" width=""7%"">")
            PrintLine(1, "VAT</td>")
            PrintLine(1, "<td align=""center"" class=""ramka"" width=""9%"">")
            PrintLine(1, "Wartość<br>")
            PrintLine(1, "VAT</td>")
            PrintLine(1, "<td align=""center"" class=""ramka"" width=""10%"">")
            PrintLine(1, "Wartość<br>")
            PrintLine(1, "brutto</td>")
        End If
        PrintLine(1, "</tr>")
        PrintLine(1, "<tr>")

        PrintLine(1, vbTab & "<td colspan=""" & Ile & """ height=""3""></td>")
        PrintLine(1, "</tr>")

    End Sub
    ''' <summary>
    ''' Spells a non-negative amount with two decimals in Polish words. When Dok.Typ equals typ, the
    ''' number words are followed by Dok.Waluta and the fraction gets no unit word. Otherwise the
    ''' words are złoty and grosze with their plural forms. Each digit group goes into its own slot
    ''' of Slowa, and the slots are joined from highest to lowest.
    ''' </summary>
    Private Function Slownie(ByVal r As Decimal, ByVal typ As Long) As String
        Dim Slowa(10) As String
        Dim Jednosci(10) As String
        Dim Nascie(10) As String
        Dim Dziesiatki(10) As String
        Dim Zlote(10) As String
        Dim Nastki(10) As String
        Dim Setki(10) As String
        Dim Tysiace(10) As String
        Dim Miliony(10) As String
        Dim d As Long
        Dim Liczba As Object
        Dim Dlugosc As Object
        Dim Calkowita As Decimal
        Dim GrJ, GrD, ZlJ, ZlD, ZlS, TysJ, TysD, TysS, MlnJ, MlnD As Long

        ' Rounds to cents and drops the sign, so −12.345 is worded as 12.35. The callers choose
        ' "zapłaty" or "zwrotu" themselves.
        r = CDec(Format(r, "0.00"))
        If r < 0 Then
            r = -r
        End If
        ' Slowa slots 1 to 10 hold the grosze units, grosze tens, units, tens, hundreds,
        ' thousands, tens of thousands, hundreds of thousands, millions and tens of millions. Slot
        ' 0 is never used.
        For d = 1 To 10
            Slowa(d) = ""
        Next
        Jednosci(0) = ""
        If Dok.Typ = typ Then
            Jednosci(1) = "jeden "
            Jednosci(2) = "dwa "
            Jednosci(3) = "trzy "
            Jednosci(4) = "cztery "
            Jednosci(5) = "pięć "
            Jednosci(6) = "sześć "
            Jednosci(7) = "siedem "
            Jednosci(8) = "osiem "
            Jednosci(9) = "dziewięć "
            Nascie(0) = "dziesięć "
            Nascie(1) = "jedenaście "
            Nascie(2) = "dwanaście "
            Nascie(3) = "trzynaście "
            Nascie(4) = "czternaście "
            Nascie(5) = "piętnaście "
            Nascie(6) = "szesnaście "
            Nascie(7) = "siedemnaście "
            Nascie(8) = "osiemnaście "
            Nascie(9) = "dziewiętnaście "
            Zlote(0) = ""
            Zlote(1) = "jeden " & Dok.Waluta & " "
            Zlote(2) = "dwa " & Dok.Waluta & " "
            Zlote(3) = "trzy " & Dok.Waluta & " "
            Zlote(4) = "cztery " & Dok.Waluta & " "
            Zlote(5) = "pięć " & Dok.Waluta & " "
            Zlote(6) = "sześć " & Dok.Waluta & " "
            Zlote(7) = "siedem " & Dok.Waluta & " "
            Zlote(8) = "osiem " & Dok.Waluta & " "
            Zlote(9) = "dziewięć " & Dok.Waluta & " "
        Else
            Jednosci(1) = "jeden grosz"
            Jednosci(2) = "dwa grosze"
            Jednosci(3) = "trzy grosze"
            Jednosci(4) = "cztery grosze"
            Jednosci(5) = "pięć groszy"
            Jednosci(6) = "sześć groszy"
            Jednosci(7) = "siedem groszy"
            Jednosci(8) = "osiem groszy"
            Jednosci(9) = "dziewięć groszy"
            Nascie(0) = "dziesięć groszy"
            Nascie(1) = "jedenaście groszy"
            Nascie(2) = "dwanaście groszy"
            Nascie(3) = "trzynaście groszy"
            Nascie(4) = "czternaście groszy"
            Nascie(5) = "piętnaście groszy"
            Nascie(6) = "szesnaście groszy"
            Nascie(7) = "siedemnaście groszy"
            Nascie(8) = "osiemnaście groszy"
            Nascie(9) = "dziewiętnaście groszy"
            Zlote(0) = ""
            Zlote(1) = "jeden złoty "
            Zlote(2) = "dwa złote "
            Zlote(3) = "trzy złote "
            Zlote(4) = "cztery złote "
            Zlote(5) = "pięć złotych "
            Zlote(6) = "sześć złotych "
            Zlote(7) = "siedem złotych "
            Zlote(8) = "osiem złotych "
            Zlote(9) = "dziewięć złotych "
        End If
        Dziesiatki(0) = ""
        Dziesiatki(1) = ""
        Dziesiatki(2) = "dwadzieścia "
        Dziesiatki(3) = "trzydzieści "
        Dziesiatki(4) = "czterdzieści "
        Dziesiatki(5) = "pięćdziesiąt "
        Dziesiatki(6) = "sześćdziesiąt "
        Dziesiatki(7) = "siedemdziesiąt "
        Dziesiatki(8) = "osiemdziesiąt "
        Dziesiatki(9) = "dziewięćdziesiąt "
        Nastki(0) = "dziesięć "
        Nastki(1) = "jedenaście "
        Nastki(2) = "dwanaście "
        Nastki(3) = "trzynaście "
        Nastki(4) = "czternaście "
        Nastki(5) = "piętnaście "
        Nastki(6) = "szesnaście "
        Nastki(7) = "siedemnaście "
        Nastki(8) = "osiemnaście "
        Nastki(9) = "dziewiętnaście "
        Setki(0) = ""
        Setki(1) = "sto "
        Setki(2) = "dwieście "
        Setki(3) = "trzysta "
        Setki(4) = "czterysta "
        Setki(5) = "pięćset "
        Setki(6) = "sześćset "
        Setki(7) = "siedemset "
        Setki(8) = "osiemset "
        Setki(9) = "dziewięćset "
        Tysiace(0) = ""
        Tysiace(1) = "jeden tysiąc "
        Tysiace(2) = "dwa tysiące "
        Tysiace(3) = "trzy tysiące "
        Tysiace(4) = "cztery tysiące "
        Tysiace(5) = "pięć tysięcy "
        Tysiace(6) = "sześć tysięcy "
        Tysiace(7) = "siedem tysięcy "
        Tysiace(8) = "osiem tysięcy "
        Tysiace(9) = "dziewięć tysięcy "
        Miliony(0) = ""
        Miliony(1) = "jeden milion "
        Miliony(2) = "dwa miliony "
        Miliony(3) = "trzy miliony "
        Miliony(4) = "cztery miliony "
        Miliony(5) = "pięć milionów "
        Miliony(6) = "sześć milionów "
        Miliony(7) = "siedem milionów "
        Miliony(8) = "osiem milionów "
        Miliony(9) = "dziewięć milionów "

        ' Adding 100000000.0001 fixes the digit positions and forces two decimals. Str adds a
        ' leading space, so 1234.56 becomes " 100001234.5601", cut to " 100001234.56". Position 13
        ' is then the grosze units, 12 the grosze tens, 10 down to 3 the integer digits, and tens
        ' of millions is the highest digit read.
        Liczba = Str(CDbl(r) + 100000000.0001)
        Liczba = Left(CStr(Liczba), 13)
        ' Integer part: 100001234 − 100000000 gives 1234.
        Calkowita = Val(Liczba) \ 1 - 100000000
        ' Dlugosc is the number of integer digits plus 4: Str(1234) is " 1234", 5 characters, so
        ' 8. An integer part of 0 gives 5. The nested Dlugosc checks below stop once the highest
        ' digit has been handled.
        Dlugosc = Len(Str(Calkowita)) + 3
        GrJ = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 13, 1))
        GrD = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 12, 1))
        ZlJ = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 10, 1))
        ZlD = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 9, 1))
        ZlS = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 8, 1))
        TysJ = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 7, 1))
        TysD = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 6, 1))
        TysS = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 5, 1))
        MlnJ = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 4, 1))
        MlnD = CLng(Microsoft.VisualBasic.Mid(CStr(Liczba), 3, 1))

        GrJ = CLng(Val(GrJ))
        Slowa(1) = Jednosci(GrJ)
        GrD = CLng(Val(GrD))
        ' A tens digit of 1 uses the teen words. If both grosze digits are 0, "zero groszy" is
        ' written, or just "zero" in currency mode.
        If GrD = 1 Then
            Slowa(1) = Nascie(GrJ)
        ElseIf GrJ = 0 Then
            If GrD = 0 Then
                If Dok.Typ = typ Then
                    Slowa(2) = "zero "
                Else
                    Slowa(2) = "zero groszy"
                End If
            Else
                Slowa(2) = Dziesiatki(GrD)
            End If
        ElseIf GrD <> 0 Then
            Slowa(2) = Dziesiatki(GrD)
        End If
        If Dok.Typ = typ Then
            If GrJ = 0 Then
                If GrD > 1 Then
                    Slowa(2) = Dziesiatki(GrD) & " "
                End If
            End If
        ElseIf GrJ = 0 AndAlso GrD > 1 Then
            Slowa(2) = Dziesiatki(GrD) & "groszy"
        ElseIf GrJ = 1 And GrD > 1 Then
            ' "jeden grosz" takes "y" after tens of 2 to 9: 0.21 gives "dwadzieścia jeden groszy".
            Slowa(1) = Slowa(1) & "y"
        End If

        ZlJ = CLng(Val(ZlJ))
        ' The złoty units word also carries the currency: 4 gives "cztery złote".
        Slowa(3) = Zlote(ZlJ)
        If Dok.Typ = typ Then
            If ZlJ = 1 And Val(ZlS) > 0 Then
                Slowa(3) = Left(Slowa(3), Len(Slowa(3)) - Len(Dok.Waluta) - 1) & Dok.Waluta & " "
            End If
        ElseIf ZlJ = 1 And Int(r) > 1 Then
            Slowa(3) = Left(Slowa(3), Len(Slowa(3)) - 6) & "złotych "
        End If

        If Dlugosc <> 5 Then
            ZlD = CLng(Val(ZlD))
            ' A tens digit of 1 replaces the units slot with a teen plus the plural currency: 15
            ' gives "piętnaście złotych".
            If ZlD = 1 Then
                If Dok.Typ = typ Then
                    Slowa(3) = Nastki(ZlJ) & Dok.Waluta & " "
                Else
                    Slowa(3) = Nastki(ZlJ) & "złotych "
                End If
            Else
                Slowa(4) = Dziesiatki(ZlD)
            End If
            If Dok.Typ = typ Then
                If ZlJ = 0 Then
                    If ZlD > 1 Then
                        Slowa(4) = Dziesiatki(ZlD) & Dok.Waluta & " "
                    End If
                End If
            ElseIf ZlJ = 0 AndAlso ZlD > 1 Then
                Slowa(4) = Dziesiatki(ZlD) & "złotych "
            End If

            If Dlugosc <> 6 Then
                ZlS = CLng(Val(ZlS))
                If Dok.Typ = typ Then
                    ' When both the units and the tens are 0, the tens slot carries only the
                    ' currency word, so 300 reads "trzysta złotych".
                    If ZlJ = 0 And ZlD = 0 Then
                        Slowa(4) = Dok.Waluta & " "
                    End If
                ElseIf ZlJ = 0 And ZlD = 0 Then
                    Slowa(4) = "złotych "
                End If
                Slowa(5) = Setki(ZlS)

                If Dlugosc <> 7 Then
                    TysJ = CLng(Val(TysJ))
                    Slowa(6) = Tysiace(TysJ)
                    ' "jeden tysiąc " loses its last seven characters, "tysiąc ". For example,
                    ' 21000 gives "dwadzieścia jeden tysięcy".
                    If TysJ = 1 And Val(TysS & TysD) > 0 Then
                        Slowa(6) = Left(Slowa(6), Len(Slowa(6)) - 7) & "tysięcy "
                    End If

                    If Dlugosc <> 8 Then
                        TysD = CLng(Val(TysD))
                        ' A tens-of-thousands digit of 1 gives the teen plus "tysięcy": 15000
                        ' gives "piętnaście tysięcy".
                        If TysD = 1 Then
                            Slowa(6) = Nastki(TysJ) & "tysięcy "
                        Else
                            Slowa(7) = Dziesiatki(TysD)
                        End If
                        If TysJ = 0 AndAlso TysD > 1 Then
                            Slowa(7) = Dziesiatki(TysD) & "tysięcy "
                        End If

                        If Dlugosc <> 9 Then
                            TysS = CLng(Val(TysS))
                            ' Round hundreds of thousands need "tysięcy" on their own, so 500000
                            ' gives "pięćset tysięcy złotych zero groszy".
                            If TysD = 0 And TysJ = 0 And TysS <> 0 Then
                                Slowa(7) = "tysięcy "
                            End If
                            Slowa(8) = Setki(TysS)

                            If Dlugosc <> 10 Then
                                MlnJ = CLng(Val(MlnJ))
                                Slowa(9) = Miliony(MlnJ)

                                If Dlugosc <> 11 Then
                                    MlnD = CLng(Val(MlnD))
                                    ' Millions follow the same teen and round-tens rules as
                                    ' thousands, with "milionów".
                                    If MlnD = 1 Then
                                        Slowa(9) = Nastki(MlnJ) & "milionów "
                                    Else
                                        Slowa(10) = Dziesiatki(MlnD)
                                    End If
                                    If MlnJ = 0 Then
                                        Slowa(10) = Dziesiatki(MlnD) & "milionów "
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' The slots are joined from highest to lowest. For 1234.56 in złoty mode this gives "jeden
        ' tysiąc dwieście trzydzieści cztery złote pięćdziesiąt sześć groszy".
        Slownie = Slowa(10) & Slowa(9) & Slowa(8) & Slowa(7) & Slowa(6) & Slowa(5) & Slowa(4) & Slowa(3) & Slowa(2) & Slowa(1)
    End Function
End Class
