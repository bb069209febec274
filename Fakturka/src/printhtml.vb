''' <summary>
''' Builds and prints an HTML version of one sales document by filling a stored template with the
''' document's data. The constructor loads the template, the document, its positions and the company
''' data, and flags whether any position has a discount or a PKWiU code. For correction types it
''' also loads the corrected document and its positions. Wydruk then replaces the template's
''' placeholders and expands the row block once per position through Pozycje and Pozycjek. Those two
''' methods build per-VAT-rate totals in the shared arrays suma, sumavat and nazwavat, which Wydruk
''' reads afterwards, so the row loops must run before the totals are filled in. Slownie supplies
''' the amount in Polish words.
''' </summary>
Public Class printhtml

  ''' <summary>
  ''' Data access object passed to every helper object created here; all loads go through it.
  ''' </summary>
  Private mBaza As cBaza
  Private Id As Long
  ''' <summary>
  ''' Template record; its Status decides whether printing happens and its Tresc is the HTML text
  ''' with {placeholders}.
  ''' </summary>
  Private mSzablon As cSzablon
  ''' <summary>
  ''' Print mode returned by Wydruk: 1 prints the template, any other value skips printing.
  ''' </summary>
  Private mWydruk As Long

  ''' <summary>
  ''' Parallel arrays keyed by position: nazwavat(k) is a VAT rate name, suma(k) its net total and
  ''' sumavat(k) its VAT total. Wydruk shrinks them to one empty zero slot before the row loops, and
  ''' Pozycje and Pozycjek append a slot for each new rate.
  ''' </summary>
  Private suma(1) As Decimal, sumavat(1) As Decimal, nazwavat(1) As String

  ''' <summary>
  ''' Dok and Poz hold the printed document and its positions; Dokk and Pozk are only created for
  ''' correction types and hold the corrected document and its positions.
  ''' </summary>
  Private Dok, Dokk As cDok, Poz, Pozk As cPozycja, Firma As cFirma
  Private _Rabat As Boolean, _Pkwiu As Boolean
  ''' <summary>
  ''' Divisor applied to every printed amount: the document's exchange rate for WDT documents,
  ''' otherwise 1.
  ''' </summary>
  Private Kurs As Decimal

  ''' <summary>
  ''' Running row numbers written into {plp}; each starts at 0 and is incremented before a row is
  ''' built, so the first row is 1.
  ''' </summary>
  Private Lp As Long = 0, Lpk As Long = 0


  Sub New(ByVal Baza As cBaza, ByVal IdD As Long)
    mBaza = Baza
    Id = IdD
    mSzablon = New cSzablon(mBaza)
    ' Loads template record 1; whatever Status it then holds becomes the print mode.
    mSzablon.CzyJest(1)
    mWydruk = mSzablon.Status
    ' An empty template body forces mode 0, so Wydruk returns without printing anything.
    If (mWydruk = 1 AndAlso mSzablon.Tresc = "") Then
      mWydruk = 0
    End If

    Dok = New cDok(mBaza)

    Poz = New cPozycja(mBaza)

    Firma = New cFirma(mBaza)
    ' Company data is loaded here once and later fills the seller {s...} placeholders.
    Firma.Odswierz()

    ' Loads the document by the id given to the constructor; every later lookup is keyed on Dok.Id
    ' or Dok.Typ.
    Dok.CzyJest(Id)

    'Rabat 
    Poz.NrDok = Dok.Id
    ' Loads the positions of this document into Poz's cursor.
    Poz.CzyJest()

    ' Rewinds the cursor before the scan below, because the scan walks it to the end.
    Poz.Poczatek()

    ' Document type ids are found by short code, so they depend on the codes KFV and FKMP existing
    ' in the type table.
    Dim TypKFV As Long, TypKFMP As Long
    Dim rTyp As cTypDok = New cTypDok(mBaza)
    rTyp.Skrot = "KFV"
    rTyp.CzyJest()
    TypKFV = rTyp.Id
    rTyp.Skrot = "FKMP"
    rTyp.CzyJest()
    TypKFMP = rTyp.Id

    ' One pass over all positions sets _Rabat if any discount is positive and _Pkwiu if any PKWiU
    ' code is non-empty.
    While Not (Poz.CzyKoniec())
      If Poz.Rabat > 0 Then
        _Rabat = True
      End If

      If (Poz.Pkwiu <> "") Then
        _Pkwiu = True
      End If
      Poz.Nastepny()

    End While

    ' Rewinds again so Wydruk's row loop sees every position.
    Poz.Poczatek()

    'Korygująca
    If Dok.Typ = TypKFV Or Dok.Typ = TypKFMP Then
      ' Only correction documents get Dokk and Pozk; any later use of them is guarded by the same
      ' type test.
      Dokk = New cDok(mBaza)
      Pozk = New cPozycja(mBaza)

      ' The corrected document is found through Dok.Skorygowany, and its positions are then loaded
      ' by its id.
      Dokk.CzyJest(Dok.Skorygowany)

      Pozk.NrDok = Dokk.Id
      Pozk.CzyJest()

    End If


  End Sub

  ''' <summary>
  ''' Returns the print mode; when it is 1, the filled template is sent to HtmlPrinter before
  ''' returning.
  ''' </summary>
  Public Function Wydruk() As Long
    If mWydruk = 1 Then
      Dim Hp As New HtmlPrinter()

      ' posort and posortt hold the inner row template, pozk and pozkk the whole block including
      ' its tags, and wiersze and wierszek collect the built rows.
      Dim tresc, posort, pozk, wiersze, posortt, pozkk, wierszek As String
      Dim i As Long


      Dim rTyp As cTypDok = New cTypDok(mBaza)
      Dim rTypDok As cTypDok = New cTypDok(mBaza)

      ' Loads the document's own type so its name can fill {typdok}.
      rTypDok.CzyJest(Dok.Typ)

      Dim TypKFV As Long, TypKFMP As Long, TypPAR As Long, TypFPV As Long, TypWDT As Long
      Dim Slo As cSlownik
      rTyp.Skrot = "KFV"
      rTyp.CzyJest()
      TypKFV = rTyp.Id      'faktura korekta
      rTyp.Skrot = "FKMP"
      rTyp.CzyJest()
      TypKFMP = rTyp.Id     'faktura korekta metodą param

      rTyp.Skrot = "PAR"
      rTyp.CzyJest()
      TypPAR = rTyp.Id      'paragon
      rTyp.Skrot = "FPV"
      rTyp.CzyJest()
      TypFPV = rTyp.Id      'faktura bez vatu
      rTyp.Skrot = "WDT"
      rTyp.CzyJest()
      TypWDT = rTyp.Id      'faktura WDT


      'kurs jesli wdt przyjmuje kurs zależny od faktury
      If (Dok.Typ = TypWDT) Then
        ' Amounts below are divided by this rate, so a WDT document prints in its own currency,
        ' while the unconverted amount is shown in parentheses as złoty.
        Kurs = Dok.Kurs
      Else
        Kurs = 1
      End If

      tresc = mSzablon.Tresc
      ' Uses the last {pozycja} and {/pozycja} tags. For example, with the opening tag at 11 and
      ' the closing tag at 31, the inner text starts at 20 and is 31-11-9=11 characters long, and
      ' the whole block runs from 11 for 31+10-11=30 characters, ending with the closing tag.
      If InStrRev(tresc, "{pozycja}") > 0 Then
        posort = Mid(tresc, InStrRev(tresc, "{pozycja}") + 9, InStrRev(tresc, "{/pozycja}") - InStrRev(tresc, "{pozycja}") - 9)
        pozk = Mid(tresc, InStrRev(tresc, "{pozycja}"), InStrRev(tresc, "{/pozycja}") + 10 - InStrRev(tresc, "{pozycja}"))
      End If
      ' Same extraction for the correction row block; the offsets are 10 and 11 because the tags
      ' are one character longer.
      If InStrRev(tresc, "{pozycjak}") > 0 Then
        posortt = Mid(tresc, InStrRev(tresc, "{pozycjak}") + 10, InStrRev(tresc, "{/pozycjak}") - InStrRev(tresc, "{pozycjak}") - 10)
        pozkk = Mid(tresc, InStrRev(tresc, "{pozycjak}"), InStrRev(tresc, "{/pozycjak}") + 11 - InStrRev(tresc, "{pozycjak}"))
      End If


      ' Header placeholders take the stored values as they are, with no formatting.
      tresc = Replace(tresc, "{typdok}", rTypDok.Nazwa)
      tresc = Replace(tresc, "{numer}", Dok.Nazwa)
      tresc = Replace(tresc, "{datawystawienia}", Dok.Wyst)
      tresc = Replace(tresc, "{miejscewystawienia}", Dok.Miejsce)
      tresc = Replace(tresc, "{datasprzedazy}", Dok.Sprz)

      tresc = Replace(tresc, "{snazwa}", Firma.Nazwa)
      tresc = Replace(tresc, "{skodpocztowy}", Firma.KodPoczt)
      tresc = Replace(tresc, "{smiasto}", Firma.Miejscowosc)
      tresc = Replace(tresc, "{sulica}", Firma.Ulica)
      tresc = Replace(tresc, "{stel1}", Firma.Tel1)
      tresc = Replace(tresc, "{stel2}", Firma.Tel2)
      tresc = Replace(tresc, "{sfax}", Firma.Fax)
      tresc = Replace(tresc, "{sbank}", Firma.Bank)
      tresc = Replace(tresc, "{skonto}", Firma.Nr)
      tresc = Replace(tresc, "{semail}", Firma.Email)
      tresc = Replace(tresc, "{swww}", Firma.WWW)


      ' For WDT documents a non-empty Nip2 is put in front of the NIP with one space, for example
      ' Nip2 followed by a space and then Nip.
      If Dok.Typ = TypWDT Then
        'rozdziela nip na wstępny(nip2) np. dla niemiec: DE Nr niemiecki
        Dim Nip2 As String
        Nip2 = ""

        If Not Firma.Nip2 = "" Then
          Nip2 = Firma.Nip2 & " "
        End If
        tresc = Replace(tresc, "{snip}", Nip2 & Firma.Nip)
        tresc = Replace(tresc, "{sregon}", Firma.Regon)
      Else
        tresc = Replace(tresc, "{snip}", Firma.Nip)
        tresc = Replace(tresc, "{sregon}", Firma.Regon)
      End If


      'uwzględnienie odbiorcy
      If Dok.Typ <> 0 Then
        ' Reached only when Dok.Typ is not 0. The delivery address {o...} is filled only when the
        ' document has a recipient and mDanePodstawowe.Odbiorca is set; otherwise those
        ' placeholders are cleared. The buyer {n...} fields are filled in both branches.
        If Not Dok.Odbiorca = "" And mDanePodstawowe.Odbiorca Then
          tresc = Replace(tresc, "{nnazwa}", Dok.NazwaK)
          tresc = Replace(tresc, "{nulica}", Dok.Ulica)
          tresc = Replace(tresc, "{nkodpocztowy}", Dok.KodPoczt)
          tresc = Replace(tresc, "{nmiasto}", Dok.Miasto)
          tresc = Replace(tresc, "{nregon}", Dok.Regon)

          If Dok.Typ = TypWDT Then
            Dim Nip2 As String
            Nip2 = ""
            tresc = Replace(tresc, "{nnip}", Nip2 & Dok.Nip)
          Else
            tresc = Replace(tresc, "{nnip}", Dok.Nip)
          End If



          tresc = Replace(tresc, "{omazwa}", Dok.Odbiorca)
          tresc = Replace(tresc, "{oulica}", Dok.UlicaOd)
          tresc = Replace(tresc, "{okodpocztowy}", Dok.KodPocztowyOd)
          tresc = Replace(tresc, "{omiasto}", Dok.MiejscowoscOd)
        Else
          tresc = Replace(tresc, "{nnazwa}", Dok.NazwaK)
          tresc = Replace(tresc, "{nulica}", Dok.Ulica)
          tresc = Replace(tresc, "{nkodpocztowy}", Dok.KodPoczt)
          tresc = Replace(tresc, "{nmiasto}", Dok.Miasto)
          tresc = Replace(tresc, "{nregon}", Dok.Regon)
          tresc = Replace(tresc, "{omazwa}", "")
          tresc = Replace(tresc, "{oulica}", "")
          tresc = Replace(tresc, "{okodpocztowy}", "")
          tresc = Replace(tresc, "{omiasto}", "")

          If Dok.Typ = TypWDT Then
            Dim Nip2 As String
            Nip2 = ""
            tresc = Replace(tresc, "{nnip}", Nip2 & Dok.Nip)
          Else
            tresc = Replace(tresc, "{nnip}", Dok.Nip)
          End If

        End If
      End If


      tresc = Replace(tresc, "{platnosc}", Dok.Platnosc)
      ' A document marked as having no payment term prints an empty {termin}.
      If Dok.BezTerminu = False Then
        tresc = Replace(tresc, "{termin}", Dok.Termin)
      Else
        tresc = Replace(tresc, "{termin}", "")
      End If

      ' Correction documents show the corrected document's number and sale date; all other types
      ' clear these placeholders.
      If Dok.Typ = TypKFV Or Dok.Typ = TypKFMP Then
        tresc = Replace(tresc, "{knumer}", Dokk.Nazwa)
        tresc = Replace(tresc, "{kdatasprzedazy}", Dokk.Sprz)
      Else
        tresc = Replace(tresc, "{knumer}", "")
        tresc = Replace(tresc, "{kdatasprzedazy}", "")
      End If

      If Dok.Typ = TypWDT Then
        tresc = Replace(tresc, "{waluta}", Dok.Waluta)
        tresc = Replace(tresc, "{kurs}", Dok.Kurs)
        tresc = Replace(tresc, "{zdnia}", Dok.Zdnia)
      Else
        tresc = Replace(tresc, "{waluta}", "")
        tresc = Replace(tresc, "{kurs}", "")
        tresc = Replace(tresc, "{zdnia}", "")
      End If

      'faktura korekta
      If Dok.Typ = TypKFV Or Dok.Typ = TypKFMP Then

        ' Resets the rate arrays to one empty zero slot only when the document has positions;
        ' otherwise they keep the values they already hold.
        If Not Poz.CzyKoniec() Then
          ReDim suma(0)
          suma(0) = 0
          ReDim sumavat(0)
          sumavat(0) = 0
          ReDim nazwavat(0)
          nazwavat(0) = ""
        End If

        ' The corrected document's rows run first, and Pozycjek subtracts their amounts, so after
        ' the current rows are added each rate total is new minus old.
        While Not Me.Pozk.CzyKoniec()
          Lpk += 1
          wierszek += Pozycjek(Lpk, posortt)
          Me.Pozk.Nastepny()
        End While

      End If

      If Not Poz.CzyKoniec() Then
        ' Correction documents are not reset again here, which keeps the negative amounts Pozycjek
        ' left in the arrays.
        If Not Dok.Typ = TypKFV And Not Dok.Typ = TypKFMP Then
          ReDim suma(0)
          suma(0) = 0
          ReDim sumavat(0)
          sumavat(0) = 0
          ReDim nazwavat(0)
          nazwavat(0) = ""
        End If


        While Not Poz.CzyKoniec()
          Lp += 1
          wiersze += Pozycje(Lp, posort)
          Poz.Nastepny()
        End While

      End If

      ' The whole tagged block, including its tags, is replaced by the concatenated rows.
      tresc = Replace(tresc, pozk, wiersze)
      tresc = Replace(tresc, pozkk, wierszek)

      i = 4
      If _Rabat = True Then
        i += 1
      End If

      If _Pkwiu = True Then
        i += 1
      End If

      ' Whole-document totals come from Dok, not from the arrays, and are formatted with thousands
      ' separators and two decimals.
      tresc = Replace(tresc, "{netto}", Format(Dok.Netto / Kurs, "##,##0.00"))
      tresc = Replace(tresc, "{vat}", Format(Dok.Vat / Kurs, "##,##0.00"))
      tresc = Replace(tresc, "{brutto}", Format(Dok.Brutto / Kurs, "##,##0.00"))

      Dim il As Long = 0
      ' Only rates with a non-zero net total are filled; a rate whose NazwaVat is X fills
      ' {netto-X}, {vat-X} and {brutto-X}. The empty slot 0 is always skipped, and unfilled
      ' placeholders are cleared by the dictionary loop below.
      For i = 1 To suma.Length
        If suma(i - 1) <> 0 Then
          il = il + 1
          tresc = Replace(tresc, "{netto-" & nazwavat(i - 1) & "}", Format(suma(i - 1) / Kurs, "##,##0.00"))
          tresc = Replace(tresc, "{vat-" & nazwavat(i - 1) & "}", Format(sumavat(i - 1) / Kurs, "##,##0.00"))
          tresc = Replace(tresc, "{brutto-" & nazwavat(i - 1) & "}", Format((suma(i - 1) + sumavat(i - 1)) / Kurs, "##,##0.00"))
        End If
      Next

      ' The sign of Brutto picks the placeholder: a negative total is printed as a positive number
      ' under {dozwrotu}.
      If Dok.Brutto >= 0 Then
        If Dok.Typ = TypWDT Then
          tresc = Replace(tresc, "{dozaplaty}", Format(Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format(Dok.Brutto, "##,##0.00 zł") & ")")
        Else
          tresc = Replace(tresc, "{dozaplaty}", Format(Dok.Brutto / Kurs, "##,##0.00 zł"))
        End If
      Else
        If Dok.Typ = TypWDT Then
          tresc = Replace(tresc, "{dozwrotu}", Format(-Dok.Brutto / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format(-Dok.Brutto, "##,##0.00 zł") & ")")
        Else
          tresc = Replace(tresc, "{dozwrotu}", Format(-Dok.Brutto / Kurs, "##,##0.00 zł"))
        End If
      End If


      ' Passing TypWDT as typ makes Slownie use the document's currency name, while typ 0 makes it
      ' use złoty and grosze (unless Dok.Typ itself is 0). {slowniew} repeats the amount
      ' unconverted.
      If Dok.Typ = TypWDT Then
        tresc = Replace(tresc, "{slownie}", Slownie(Dok.Brutto / Kurs, TypWDT))
        tresc = Replace(tresc, "{slowniew}", Slownie(Dok.Brutto, 0))
      Else
        tresc = Replace(tresc, "{slownie}", Slownie(Dok.Brutto / Kurs, 0))
        tresc = Replace(tresc, "{slowniew}", "")
      End If

      ' Documents of type FPV get no paid or remaining placeholders at all.
      If Not Dok.Typ = TypFPV Then
        If Dok.Zaplacono >= 0 Then
          If Dok.Typ = TypWDT Then
            tresc = Replace(tresc, "{zaplacono}", Format(Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format(Dok.Zaplacono, "##,##0.00 zł") & ")")
          Else
            tresc = Replace(tresc, "{zaplacono}", Format(Dok.Zaplacono / Kurs, "##,##0.00 zł"))
          End If
        Else
          If Dok.Typ = TypWDT Then
            tresc = Replace(tresc, "{zwrocono}", Format(-Dok.Zaplacono / Kurs, "##,##0.00 " & Dok.Waluta) & " (" & Format(-Dok.Zaplacono, "##,##0.00 zł") & ")")
          Else
            tresc = Replace(tresc, "{zwrocono}", Format(-Dok.Zaplacono / Kurs, "##,##0.00 zł"))
          End If
        End If
        ' The remaining amount is Brutto minus Zaplacono; when Zaplacono is negative, its negated
        ' value goes to {pozostaloz} instead.
        If Dok.Zaplacono >= 0 Then
          If Dok.Typ = TypWDT Then
            tresc = Replace(tresc, "{pozostalo}", Format((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs), "##,##0.00 " & Dok.Waluta) & " (" & Format(Dok.Brutto - Dok.Zaplacono, "##,##0.00 zł") & ")")
          Else
            tresc = Replace(tresc, "{pozostalo}", Format((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs), "##,##0.00 zł"))
          End If
        Else
          If Dok.Typ = TypWDT Then
            tresc = Replace(tresc, "{pozostaloz}", Format(-((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs)), "##,##0.00 " & Dok.Waluta) & " (" & Format(-(Dok.Brutto - Dok.Zaplacono), "##,##0.00 zł") & ")")
          Else
            tresc = Replace(tresc, "{pozostaloz}", Format(-((Dok.Brutto / Kurs) - (Dok.Zaplacono / Kurs)), "##,##0.00 zł"))
          End If
        End If
      End If


      If Not Dok.Opis = "" Then
        tresc = Replace(tresc, "{uwaga}", Dok.Opis)
      Else
        tresc = Replace(tresc, "{uwaga}", "")
      End If

      If Not Firma.Opis = "" Then
        tresc = Replace(tresc, "{opis}", Firma.Opis)
      Else
        tresc = Replace(tresc, "{opis}", "")
      End If


      tresc = Replace(tresc, "{wystawil}", Dok.Wystawil)

      'usuwamy jesli nie ma
      Slo = New cSlownik(mBaza, 0)
      ' Walks every entry of the dictionary loaded with key 0 and removes any per-rate placeholder
      ' still left, so rates absent from the document print as blanks.
      Slo.Odswierz()
      Slo.Poczatek()

      i = 1
      While Not Slo.CzyKoniec()
        tresc = Replace(tresc, "{netto-" & Slo.Kod & "}", "")
        tresc = Replace(tresc, "{vat-" & Slo.Kod & "}", "")
        tresc = Replace(tresc, "{brutto-" & Slo.Kod & "}", "")
        i = i + 1
        Slo.Nastepny()
      End While

      Hp.PrintHtml(tresc, 0)

    End If
    Return mWydruk
  End Function

  ''' <summary>
  ''' Spells an amount in Polish words by reading it digit by digit. Each digit position fills one
  ''' slot of Uj, from Uj(1) for grosze units up to Uj(10) for tens of millions. When Dok.Typ equals
  ''' typ, currency words come from Dok.Waluta and the grosze digits carry no unit word.
  ''' </summary>
  Private Function Slownie(ByVal r As Decimal, ByVal typ As Long) As String
    'typ: waluta typ dokumentu

    ' zadeklarowanie zmiennch wykorzystywanych w funkcji
    Dim b(10) As String, d(10) As String, i(10) As String, j(10) As String
    Dim zl(10) As String, mil(10) As String

    Dim Uj(10) As String
    Dim Tys As Object, DlugTys As Decimal
    Dim WartosTys As Long, JednoTys As Long, DziesiatkiTys As Long, SetkiTys As Long
    Dim Wart As Long, Jed As Long
    Dim WartMil As Long, JednoMil As Long, DziesiatkiMil As Long, SetkiMil As Long
    Dim mn(10) As String, t(10) As String
    Dim ujemna As Boolean = False

    ' zachowuje zapisanie kwoty z dokladnoscia do dwoch miejsc po przecinku
    r = Format(r, "0.00")
    If r < 0 Then
      ujemna = True
      r = -r
    End If
    Dim g As Long
    For g = 1 To 10
      Uj(g) = ""
    Next


    d(0) = ""


    If Dok.Typ = typ Then
      d(1) = "jeden "
      d(2) = "dwa "
      d(3) = "trzy "
      d(4) = "cztery "
      d(5) = "pięć "
      d(6) = "sześć "
      d(7) = "siedem "
      d(8) = "osiem "
      d(9) = "dziewięć "

      i(0) = "dziesięć "
      i(1) = "jedenaście "
      i(2) = "dwanaście "
      i(3) = "trzynaście "
      i(4) = "czternaście "
      i(5) = "piętnaście "
      i(6) = "szesnaście "
      i(7) = "siedemnaście "
      i(8) = "osiemnaście "
      i(9) = "dziewiętnaście "

      zl(0) = ""
      zl(1) = "jeden " & Dok.Waluta & " "
      zl(2) = "dwa " & Dok.Waluta & " "
      zl(3) = "trzy " & Dok.Waluta & " "
      zl(4) = "cztery " & Dok.Waluta & " "
      zl(5) = "pięć " & Dok.Waluta & " "
      zl(6) = "sześć " & Dok.Waluta & " "
      zl(7) = "siedem " & Dok.Waluta & " "
      zl(8) = "osiem " & Dok.Waluta & " "
      zl(9) = "dziewięć " & Dok.Waluta & " "
    Else
      d(1) = "jeden grosz"
      d(2) = "dwa grosze"
      d(3) = "trzy grosze"
      d(4) = "cztery grosze"
      d(5) = "pięć groszy"
      d(6) = "sześć groszy"
      d(7) = "siedem groszy"
      d(8) = "osiem groszy"
      d(9) = "dziewięć groszy"

      i(0) = "dziesięć groszy"
      i(1) = "jedenaście groszy"
      i(2) = "dwanaście groszy"
      i(3) = "trzynaście groszy"
      i(4) = "czternaście groszy"
      i(5) = "piętnaście groszy"
      i(6) = "szesnaście groszy"
      i(7) = "siedemnaście groszy"
      i(8) = "osiemnaście groszy"
      i(9) = "dziewiętnaście groszy"

      zl(0) = ""
      zl(1) = "jeden złoty "
      zl(2) = "dwa złote "
      zl(3) = "trzy złote "
      zl(4) = "cztery złote "
      zl(5) = "pięć złotych "
      zl(6) = "sześć złotych "
      zl(7) = "siedem złotych "
      zl(8) = "osiem złotych "
      zl(9) = "dziewięć złotych "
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

    j(0) = "dziesięć "
    j(1) = "jedenaście "
    j(2) = "dwanaście "
    j(3) = "trzynaście "
    j(4) = "czternaście "
    j(5) = "piętnaście "
    j(6) = "szesnaście "
    j(7) = "siedemnaście "
    j(8) = "osiemnaście "
    j(9) = "dziewiętnaście "

    'setki
    mn(0) = ""
    mn(1) = "sto "
    mn(2) = "dwieście "
    mn(3) = "trzysta "
    mn(4) = "czterysta "
    mn(5) = "pięćset "
    mn(6) = "sześćset "
    mn(7) = "siedemset "
    mn(8) = "osiemset "
    mn(9) = "dziewięćset "

    'tys
    t(0) = ""
    t(1) = "jeden tysiąc "
    t(2) = "dwa tysiące "
    t(3) = "trzy tysiące "
    t(4) = "cztery tysiące "
    t(5) = "pięć tysięcy "
    t(6) = "sześć tysięcy "
    t(7) = "siedem tysięcy "
    t(8) = "osiem tysięcy "
    t(9) = "dziewięć tysięcy "

    'mil
    mil(0) = ""
    mil(1) = "jeden milion "
    mil(2) = "dwa miliony "
    mil(3) = "trzy miliony "
    mil(4) = "cztery miliony "
    mil(5) = "pięć milionów "
    mil(6) = "sześć milionów "
    mil(7) = "siedem milionów "
    mil(8) = "osiem milionów "
    mil(9) = "dziewięć milionów "

    'liczba calkowita
    Tys = Str(CDbl(r) + 100000000.0001) ' liczba calkowita+100 000 000 zl(dla kwoty 1)
    Tys = Left(Tys, 13)
    ' powiekszona kwota
    DlugTys = Val(Tys) \ 1 - 100000000 ' dlugosc Tys (miejsc na gr + zlote)

    Dim StrLen As Object
    ' Number of whole digits plus 4. For 1234, Str gives " 1234", so the value is 8. A one-digit
    ' amount, including 0, gives 5, and each deeper nested level below runs only when more digits
    ' exist.
    StrLen = Len(Str(DlugTys)) + 3

    ' With " 100001234.05", position 13 gives grosze units 5, position 12 grosze tens 0, positions
    ' 10, 9 and 8 give 4, 3 and 2, and position 7 gives thousands 1.
    WartMil = Mid(Tys, 13, 1)
    JednoMil = Mid(Tys, 12, 1)
    DziesiatkiMil = Mid(Tys, 10, 1)
    SetkiMil = Mid(Tys, 9, 1)
    WartosTys = Mid(Tys, 8, 1)
    JednoTys = Mid(Tys, 7, 1)
    DziesiatkiTys = Mid(Tys, 6, 1)
    SetkiTys = Mid(Tys, 5, 1)

    Wart = Mid(Tys, 4, 1)
    Jed = Mid(Tys, 3, 1)

    ' utracenie spacji w liczbie
    WartMil = Val(WartMil)
    ' wstawienie z tablicy KWOTA nazwy odpowiedniej liczby
    Uj(1) = d(WartMil)

    JednoMil = Val(JednoMil)
    ' Grosze 10 to 19 use the teen words, for example 0.15 gives "piętnaście groszy". Zero grosze
    ' are spelled as "zero groszy", or just "zero " in currency mode.
    If JednoMil = 1 Then
      Uj(1) = i(WartMil)
    ElseIf WartMil = 0 Then
      If JednoMil = 0 Then
        If Dok.Typ = typ Then
          Uj(2) = "zero "
        Else
          Uj(2) = "zero groszy"
        End If

      Else
        Uj(2) = b(JednoMil) ' obsluga pojedynczej dziesiatki 
      End If
    ElseIf JednoMil <> 0 Then
      Uj(2) = b(JednoMil) ' obsluga dziesiatki i "wiecej niz dziesiatki"
    End If

    ' Exact tens of grosze, such as 0.30, have no units word, so the tens slot gets the unit word
    ' itself ("trzydzieści groszy").
    If Dok.Typ = typ Then
      If WartMil = 0 Then
        If JednoMil > 1 Then
          Uj(2) = b(JednoMil) & " "
        End If
      End If
    Else
      If WartMil = 0 Then
        If JednoMil > 1 Then
          Uj(2) = b(JednoMil) & "groszy"
        End If
      End If
      ' "jeden grosz" takes "y" after tens of 2 to 9: 0.21 gives "dwadzieścia jeden groszy".
      If WartMil = 1 And JednoMil > 1 Then Uj(1) = Uj(1) & "y"
    End If


    DziesiatkiMil = Val(DziesiatkiMil)

    ' Units of złoty take the form that matches the digit, for example 4 gives "cztery złote ".
    Uj(3) = zl(DziesiatkiMil) & ""
    ' zamiana na odmiane liczby na zl, zlote, zlotych
    If Dok.Typ = typ Then
      If DziesiatkiMil = 1 And Val(WartosTys) > 0 Then
        Uj(3) = Left(Uj(3), Len(Uj(3)) - Len(Dok.Waluta) - 1) & Dok.Waluta & " "
      End If
    Else
      ' Cuts the 6 characters of "złoty ", so "jeden złoty " becomes "jeden złotych" in a whole
      ' amount above 1; for example, 21 reads "dwadzieścia jeden złotych".
      If DziesiatkiMil = 1 And Int(r) > 1 Then
        Uj(3) = Left(Uj(3), Len(Uj(3)) - 6) & "złotych "
      End If
    End If

    ' One whole digit: nothing above the units is written.
    If (5 = StrLen) Then

    Else

      SetkiMil = Val(SetkiMil)

      ' A tens digit of 1 replaces the units slot with a teen word followed by "złotych" or the
      ' currency.
      If SetkiMil = 1 Then
        ' obsluga "liczba 10-19 zl"
        If Dok.Typ = typ Then
          Uj(3) = j(DziesiatkiMil) & Dok.Waluta & " "
        Else
          Uj(3) = j(DziesiatkiMil) & "złotych "
        End If

      Else

        Uj(4) = b(SetkiMil) ' obsluga dziesiatki i wiecej niz dziesiatki
      End If

      ' obsluga wartosci 20-99 zlotych
      If Dok.Typ = typ Then
        ' Exact tens, such as 20, have an empty units slot, so the tens slot carries the currency
        ' word.
        If DziesiatkiMil = 0 Then
          If SetkiMil > 1 Then
            Uj(4) = b(SetkiMil) & Dok.Waluta & " "
          End If
        End If
      Else
        If DziesiatkiMil = 0 Then
          If SetkiMil > 1 Then
            Uj(4) = b(SetkiMil) & "złotych "
          End If
        End If
      End If


      If 6 = StrLen Then

      Else

        'obsluga wartosci 100-999 zlotych
        WartosTys = Val(WartosTys)
        If Dok.Typ = typ Then
          If DziesiatkiMil = 0 And SetkiMil = 0 Then
            Uj(4) = Dok.Waluta & " "
          End If
        Else
          If DziesiatkiMil = 0 And SetkiMil = 0 Then
            Uj(4) = "złotych "
          End If
        End If

        Uj(5) = mn(WartosTys)

        If 7 = StrLen Then


        Else

          JednoTys = Val(JednoTys)


          Uj(6) = t(JednoTys) 'wstawienie tysiecy
          ' The singular thousand form is replaced when higher thousand digits are non-zero.
          If JednoTys = 1 And Val(SetkiTys & DziesiatkiTys) > 0 Then
            ' Cuts the 7 characters of "tysiąc ", so 21 000 reads "dwadzieścia jeden tysięcy".
            Uj(6) = Left(Uj(6), Len(Uj(6)) - 7) & "tysięcy "
          End If

          If 8 = StrLen Then


          Else


            DziesiatkiTys = Val(DziesiatkiTys)
            ' 10 to 19 thousand use the teen word followed by "tysięcy", in place of the thousands
            ' slot.
            If DziesiatkiTys = 1 Then    ' obsluga tysiecy Jedno/Dziesiatki
              Uj(6) = j(JednoTys) & "tysięcy "
            Else
              Uj(7) = b(DziesiatkiTys)
            End If

            If JednoTys = 0 AndAlso DziesiatkiTys > 1 Then       ' obsluga tysiecy Jedno/Dziesiatki
              Uj(7) = b(DziesiatkiTys) & "tysięcy "
            End If

            If 9 = StrLen Then

            Else


              SetkiTys = Val(SetkiTys)
              ' Round hundreds of thousands, such as 300 000, have empty tens and units slots, so
              ' "tysięcy" is added here.
              If DziesiatkiTys = 0 And JednoTys = 0 And Not SetkiTys = 0 Then
                Uj(7) = "tysięcy "
              End If

              Uj(8) = mn(SetkiTys)

              If 10 = StrLen Then

              Else

                Wart = Val(Wart)

                Uj(9) = mil(Wart) & "" ' wstawienie milionow

                If 11 = StrLen Then

                Else


                  Jed = Val(Jed)

                  ' 10 to 19 million use the teen word followed by "milionów"; an exact tens of
                  ' millions gets "milionów" on the tens slot.
                  If Jed = 1 Then    ' obsluga liczby 10-19 milionow
                    Uj(9) = j(Wart) & "milionów "
                  Else
                    Uj(10) = b(Jed)
                  End If
                  If Wart = 0 Then ' obsluga liczby 20-99 milionow
                    Uj(10) = b(Jed) & "milionów "
                  End If

                End If

              End If

            End If

          End If
        End If
      End If
    End If

    ' Slots are joined from highest to lowest. For 1234.05 this gives "jeden tysiąc dwieście
    ' trzydzieści cztery złote pięć groszy"; Uj(7) to Uj(10) stay empty because the nesting stops
    ' at StrLen 8.
    Slownie = Uj(10) + Uj(9) + Uj(8) + Uj(7) + Uj(6) + _
          Uj(5) + Uj(4) + Uj(3) + Uj(2) + Uj(1)


  End Function

  ''' <summary>
  ''' Fills one row of the template for the current Poz position and adds its net and VAT amounts to
  ''' the rate arrays; Wydruk advances the cursor.
  ''' </summary>
  Private Function Pozycje(ByVal i As Long, ByVal w As String) As String
    Dim j As Long
    Dim f As Boolean

    w = Replace(w, "{plp}", i)
    w = Replace(w, "{pnazwa}", Poz.Nazwa)
    w = Replace(w, "{ppkwiu}", Poz.Pkwiu)
    w = Replace(w, "{pjm}", Poz.Jm)
    w = Replace(w, "{pilosc}", Poz.Ilosc)
    ' The mDanePodstawowe.cBrutto flag picks the gross unit price (Cenab) instead of the net one
    ' (Cena).
    If mDanePodstawowe.cBrutto = False Then
      w = Replace(w, "{pcena}", Format(Poz.Cena / Kurs, "##,##0.00"))
    Else
      w = Replace(w, "{pcena}", Format(Poz.Cenab / Kurs, "##,##0.00"))
    End If
    ' Rabat is held as a percentage number: 5 becomes 0.05 and prints as "5.00%".
    w = Replace(w, "{prabat}", Format(Poz.Rabat / 100, "0.00%"))
    w = Replace(w, "{pnetto}", Format(Poz.Netto / Kurs, "##,##0.00"))
    w = Replace(w, "{pvat}", Poz.NazwaVat)
    ' Row VAT is Vatw times Netto. The gross value below uses the same product rounded to two
    ' decimals, added to net in Single precision.
    w = Replace(w, "{pwvat}", Format((Poz.Vatw * Poz.Netto) / Kurs, "##,##0.00"))
    If mDanePodstawowe.cBrutto = False Then
      w = Replace(w, "{pbrutto}", Format((CSng(Poz.Netto) + CSng(Format(Poz.Vatw * Poz.Netto, "0.00"))) / CSng(Kurs), "##,##0.00"))
    Else
      w = Replace(w, "{pbrutto}", Format(Poz.Brutto / Kurs, "##,##0.00"))
    End If

    ' Linear search for the row's rate name; the first match gets the amounts and ends the loop.
    For j = 1 To suma.Length
      If Poz.NazwaVat = nazwavat(j - 1) Then
        suma(j - 1) += Poz.Netto
        ' VAT is rounded to two decimals through a string before it is added, so rate totals are
        ' sums of rounded row amounts.
        sumavat(j - 1) += Format(Poz.Vatw * Poz.Netto, "0.00")
        f = True
        Exit For
      End If
    Next

    If f = False Then

      ' With no match, the loop leaves j at Length+1, so j-1 is the old Length: from a length of
      ' 1, the arrays grow to 2 and the new rate fills slot 1.
      ReDim Preserve suma(j - 1), sumavat(j - 1), nazwavat(j - 1)
      nazwavat(j - 1) = Poz.NazwaVat
      suma(j - 1) = Poz.Netto
      sumavat(j - 1) = Format(Poz.Vatw * Poz.Netto, "0.00")
    End If

    Return w

  End Function


  ''' <summary>
  ''' Mirror of Pozycje for the corrected document's positions. It reads Pozk, fills {pkwiu} rather
  ''' than {ppkwiu}, and subtracts its amounts from the rate totals.
  ''' </summary>
  Private Function Pozycjek(ByVal i As Long, ByVal w As String) As String
    Dim j As Long
    Dim f As Boolean
    w = Replace(w, "{plp}", i)
    w = Replace(w, "{pnazwa}", Pozk.Nazwa)
    w = Replace(w, "{pkwiu}", Pozk.Pkwiu)
    w = Replace(w, "{pjm}", Pozk.Jm)
    w = Replace(w, "{pilosc}", Pozk.Ilosc)
    If mDanePodstawowe.cBrutto = False Then
      w = Replace(w, "{pcena}", Format(Pozk.Cena / Kurs, "##,##0.00"))
    Else
      w = Replace(w, "{pcena}", Format(Pozk.Cenab / Kurs, "##,##0.00"))
    End If
    w = Replace(w, "{prabat}", Format(Pozk.Rabat / 100, "0.00%"))
    w = Replace(w, "{pnetto}", Format(Pozk.Netto / Kurs, "##,##0.00"))
    w = Replace(w, "{pvat}", Pozk.NazwaVat)
    w = Replace(w, "{pwvat}", Format((Pozk.Vatw * Pozk.Netto) / Kurs, "##,##0.00"))
    If mDanePodstawowe.cBrutto = False Then
      w = Replace(w, "{pbrutto}", Format((CSng(Pozk.Netto) + CSng(Format(Pozk.Vatw * Pozk.Netto, "0.00"))) / CSng(Kurs), "##,##0.00"))
    Else
      w = Replace(w, "{pbrutto}", Format(Pozk.Brutto / Kurs, "##,##0.00"))
    End If

    For j = 1 To suma.Length
      If Pozk.NazwaVat = nazwavat(j - 1) Then
        suma(j - 1) -= Pozk.Netto
        sumavat(j - 1) -= Format(Pozk.Vatw * Pozk.Netto, "0.00")
        f = True
        Exit For
      End If
    Next

    If f = False Then
      ReDim Preserve suma(j - 1), sumavat(j - 1), nazwavat(j - 1)
      nazwavat(j - 1) = Pozk.NazwaVat
      ' A rate that appears only in the corrected document starts with negative net and VAT
      ' totals.
      suma(j - 1) = -Pozk.Netto
      sumavat(j - 1) = -Format(Pozk.Vatw * Pozk.Netto, "0.00")
    End If

    Return w

  End Function


End Class
