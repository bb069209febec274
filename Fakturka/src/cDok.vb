''' <summary>
''' Wraps the dok table as one document. Each getter reads a column of the row now open in rs, and
''' each setter only stages a value in an m field that Nowy inserts or Popraw writes, so a value set
''' is not what the getter returns until it has been saved and read back by a query. Odswierz,
''' Odswierz2, both CzyJest overloads, IleDokumentow and Odtatniadata each open a new query in rs,
''' and from then on the getters read that result. The type must be staged before Nowy or Popraw,
''' because both look up the document type by it. Status must be set after Nazwa and Nazwa_dok,
''' whose setters reset it to 0. Usun removes a document together with its positions and VAT rows,
''' adjusts its type's number counter, and, depending on mDanePodstawowe, removes its finance
''' entries and updates the order it belongs to.
''' </summary>
Public Class cDok
    Inherits CDane

        ''' <summary>
        ''' These are the staged values that the setters fill and only Nowy and Popraw read. Nothing
        ''' copies the loaded row into them, so any field left unset goes out as 0, as Date's
        ''' default value, or as an empty string, since a Nothing string concatenates as empty.
        ''' </summary>
        Dim mNr As Long
        Dim mTyp As Long
        Dim mZaplacony As Long
        Dim mIdK As Long
        Dim mNazwaK As String
        Dim mKodK As String
        Dim mUlica As String
        Dim mKodPoczt As String
        Dim mMiasto As String
        Dim mOdbiorca As String
        Dim mOdbiorca2 As String
        Dim mUlicaOd As String
        Dim mKodPocztowyOd As String
        Dim mMiejscowoscOd As String
        Dim mNip As String
        Dim mPesel As String
        Dim mNip2 As String
        Dim mRegon As String
        Dim mPlatnosc As String
        Dim mWyst As Date
        Dim mSprz As Date
        Dim mTermin As Date
        Dim mNetto As Decimal
        Dim mVat As Decimal
        Dim mBrutto As Decimal
        Dim mNetto_waluta As Decimal
        Dim mVat_waluta As Decimal
        Dim mBrutto_waluta As Decimal
        Dim mNetto_cal As Decimal
        Dim mBrutto_cal As Decimal
        Dim mNetto_cal_waluta As Decimal
        Dim mBrutto_cal_waluta As Decimal
        Dim mIsZaliczka As Long
        Dim mIsKoncowa As Long
        Dim mIdZal As Long 'id zaliczki 
        Dim mIdPopZal As Long 'koncowa dla ktorej poprzedzała zaliczka
        Dim mKorekta As Long
        Dim mSkorygowany As Long
        Dim mObcy As Long
        Dim mBank As Long
        Dim mWystawil As String
        Dim mOpis As String
        Dim mOpis_dluga As String
        Dim mOsoba As String
        Dim mMiejsce As String
        Dim mPrzyczyna As String
        Dim mZaplacono As Decimal
        Dim mOtrzymano As Date
        Dim mNrDokDostawcy As String
        Dim mAktualizacja As Date
        Dim mWaluta As String
        Dim mKurs As Decimal
        Dim mZDnia As Date
        ''' <summary>
        ''' mBezTerminu and mBezKursu, like mMc, are Long fields behind Boolean properties. VB turns
        ''' True into -1 and False into 0, and the SQL writes those numbers.
        ''' </summary>
        Dim mBezTerminu As Long
        Dim mBezKursu As Long
        Dim mNrObcy As String 'dla WZ
        Dim mStatus As Long
        Dim mMc As Long
        Dim mNazwa_dok As String
        Dim mMarza As Integer
        Dim mNetto_zakup As Decimal
        Dim mVat_zakup As Decimal
        Dim mBrutto_zakup As Decimal
        Dim mKrs As String
        Dim mIdZam As Long
        Dim mNettoCzyBrutto As Long

    ''' <summary>
    ''' Like every property in this class, the getter reads the current rs row and the setter only
    ''' stages the value, so the two don't see each other until the value is saved and read back.
    ''' </summary>
    Public Property NettoCzyBrutto() As Long
        Get
            Return rs.WartoscI("nettoczybrutto")
        End Get
        Set(ByVal Value As Long)
            mNettoCzyBrutto = Value
        End Set
    End Property

        Public Property NrDokDostawcy() As String
            Get
                ' The column is nrdokdos. Nowy and Popraw write it only for purchase types and for
                ' ZAM.
                NrDokDostawcy = rs.Wartosc("nrdokdos")
            End Get
            Set(ByVal Value As String)
                mNrDokDostawcy = KonwersjaSql(Value)
            End Set
        End Property

    Public Property Krs() As String
        Get
            Return rs.Wartosc("krs")
        End Get
        Set(ByVal Value As String)
            mKrs = KonwersjaSql(Value)
        End Set
    End Property

    ''' <summary>
    ''' The property is untyped. Setting it also resets the staged status to 0. mNazwa gates Nowy
    ''' and Popraw, which both do nothing while it is empty, and CzyJest() matches on it.
    ''' </summary>
    Public Property Nazwa()
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value)
            mNazwa = KonwersjaSql(Value)
            mStatus = 0
        End Set
    End Property

    ''' <summary>
    ''' Like Nazwa, this resets the staged status to 0. Nowy sets mNazwa_dok itself from the
    ''' document type before inserting.
    ''' </summary>
    Public Property Nazwa_dok()
        Get
            Return rs.Wartosc("nazwa_dok")
        End Get
        Set(ByVal Value)
            mNazwa_dok = KonwersjaSql(Value)
            mStatus = 0
        End Set
    End Property

        Public Property Przyczyna() As String
            Get
                Return rs.Wartosc("przyczyna")
            End Get
            Set(ByVal Value As String)
                mPrzyczyna = KonwersjaSql(Value)
            End Set
        End Property

        Public Property NrObcy() As String
            Get
                NrObcy = rs.Wartosc("nrobcy")
            End Get
            Set(ByVal Value As String)
                mNrObcy = KonwersjaSql(Value)
            End Set
        End Property

        Public Property Miejsce() As String
            Get
                Return rs.Wartosc("miejsce")
            End Get
            Set(ByVal Value As String)
                mMiejsce = KonwersjaSql(Value)
            End Set
        End Property

        ''' <summary>
        ''' Nowy writes obcy only when the staged value is above 0, and Popraw never writes it.
        ''' </summary>
        Public Property Obcy() As Long
            Get
                Return rs.WartoscI("obcy")
            End Get
            Set(ByVal Value As Long)
                mObcy = Value
            End Set
        End Property

    ''' <summary>
    ''' Usun reads this idzam from the document it deletes to find the order row it recalculates.
    ''' </summary>
    Public Property IdZam() As Long
        Get
            Return rs.WartoscI("idzam")
        End Get
        Set(ByVal Value As Long)
            mIdZam = Value
        End Set
    End Property


    Public Property Marza() As Integer
        Get
            Return rs.WartoscI("marza")
        End Get
        Set(ByVal Value As Integer)
            mMarza = Value
        End Set
    End Property

    ''' <summary>
    ''' Nowy inserts status 0 whatever is staged here. Popraw writes mStatus, which the Nazwa and
    ''' Nazwa_dok setters reset to 0.
    ''' </summary>
    Public Property Status() As Long
        Get
            Return rs.WartoscI("status")
        End Get
        Set(ByVal Value As Long)
            mStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter turns the stored integer into a Boolean, so any nonzero value reads as True.
    ''' </summary>
    Public Property Mc() As Boolean
        Get
            Return rs.WartoscI("mc")
        End Get
        Set(ByVal Value As Boolean)
            mMc = Value
        End Set
    End Property

    Public Property Bank() As Long
        Get
            Return rs.WartoscI("bank")
        End Get
        Set(ByVal Value As Long)
            mBank = Value
        End Set
    End Property

    Public Property BezTerminu() As Boolean
        Get
            Return rs.WartoscI("bezterminu")
        End Get
        Set(ByVal Value As Boolean)
            mBezTerminu = Value
        End Set
    End Property

    Public Property BezKursu() As Boolean
        Get
            Return rs.WartoscI("bezkursu")
        End Get
        Set(ByVal Value As Boolean)
            mBezKursu = Value
        End Set
    End Property

    Public Property Odbiorca() As String
        Get
            Return rs.Wartosc("odbiorca")
        End Get
        Set(ByVal Value As String)
            mOdbiorca = KonwersjaSql(Value)
        End Set
    End Property

        Public Property Odbiorca2() As String
            Get
                Return rs.Wartosc("odbiorca2")
            End Get
            Set(ByVal Value As String)
                mOdbiorca2 = KonwersjaSql(Value)
            End Set
        End Property

        Public Property UlicaOd() As String
            Get
                Return rs.Wartosc("ulicaod")
            End Get
            Set(ByVal Value As String)
                mUlicaOd = KonwersjaSql(Value)
            End Set
        End Property

        Public Property KodPocztowyOd() As String
            Get
                Return rs.Wartosc("kodpocztowyod")
            End Get
            Set(ByVal Value As String)
                mKodPocztowyOd = KonwersjaSql(Value)
            End Set
        End Property

        Public Property MiejscowoscOd() As String
            Get
                Return rs.Wartosc("miejscowoscod")
            End Get
            Set(ByVal Value As String)
                mMiejscowoscOd = KonwersjaSql(Value)
            End Set
        End Property

    ''' <summary>
    ''' The getter returns the longer of the two columns, and opis on a tie. Example: a
    ''' 300-character text saved through the setter leaves 255 characters in opis and 300 in
    ''' opis_dluga, so the getter returns the 300-character value.
    ''' </summary>
    Public Property Opis() As String
        Get
            Dim pom As String
            Dim pom1 As String
            pom = rs.Wartosc("opis")
            pom1 = rs.Wartosc("opis_dluga")
            If Len(pom) < Len(pom1) Then Return pom1 Else Return pom
        End Get
        Set(ByVal Value As String)
            ' opis keeps at most the first 255 characters of the converted text, and opis_dluga
            ' keeps all of it.
            mOpis = Mid(KonwersjaSql(Value), 1, 255)
            mOpis_dluga = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Wystawil() As String
        Get
            Return rs.Wartosc("wystawil")
        End Get
        Set(ByVal Value As String)
            mWystawil = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Skorygowany() As Long
        Get
            Return rs.WartoscI("skorygowany")
        End Get
        Set(ByVal Value As Long)
            mSkorygowany = Value
        End Set
    End Property

    Public Property Korekta() As Long
        Get
            Return rs.WartoscI("korekta")
        End Get
        Set(ByVal Value As Long)
            mKorekta = Value
        End Set
    End Property

    Public Property Netto_cal() As Decimal
        Get
            Return rs.WartoscS("netto_cal")
        End Get
        Set(ByVal Value As Decimal)
            mNetto_cal = Value
        End Set
    End Property

    Public Property Brutto_cal() As Decimal
        Get
            Return rs.WartoscS("brutto_cal")
        End Get
        Set(ByVal Value As Decimal)
            mBrutto_cal = Value
        End Set
    End Property

    Public Property Netto_cal_waluta() As Decimal
        Get
            Return rs.WartoscS("netto_cal_waluta")
        End Get
        Set(ByVal Value As Decimal)
            mNetto_cal_waluta = Value
        End Set
    End Property

    Public Property Brutto_cal_waluta() As Decimal
        Get
            Return rs.WartoscS("brutto_cal_waluta")
        End Get
        Set(ByVal Value As Decimal)
            mBrutto_cal_waluta = Value
        End Set
    End Property

    Public Property Brutto() As Decimal
        Get
            Return rs.WartoscS("brutto")
        End Get
        Set(ByVal Value As Decimal)
            mBrutto = Value
        End Set
    End Property

    Public Property Brutto_zakup() As Decimal
        Get
            Return rs.WartoscS("brutto_zakup")
        End Get
        Set(ByVal Value As Decimal)
            mBrutto_zakup = Value
        End Set
    End Property

    Public Property Brutto_waluta() As Decimal
        Get
            Return rs.WartoscS("brutto_waluta")
        End Get
        Set(ByVal Value As Decimal)
            mBrutto_waluta = Value
        End Set
    End Property

    Public Property Vat() As Decimal
        Get
            Return rs.WartoscS("vat")
        End Get
        Set(ByVal Value As Decimal)
            mVat = Value
        End Set
    End Property

    Public Property Vat_zakup() As Decimal
        Get
            Return rs.WartoscS("vat_zakup")
        End Get
        Set(ByVal Value As Decimal)
            mVat_zakup = Value
        End Set
    End Property

    Public Property Vat_waluta() As Decimal
        Get
            Return rs.WartoscS("vat_waluta")
        End Get
        Set(ByVal Value As Decimal)
            mVat_waluta = Value
        End Set
    End Property

    ''' <summary>
    ''' A staged rate above 0 makes Nowy and Popraw also write the currency amounts. Popraw writes
    ''' kurs itself only for the currency types and the currency-correction types.
    ''' </summary>
    Public Property Kurs() As Decimal
        Get
            Kurs = rs.WartoscS("kurs")
        End Get
        Set(ByVal Value As Decimal)
            mKurs = Value
        End Set
    End Property

    Public Property Netto() As Decimal
        Get
            Return rs.WartoscS("netto")
        End Get
        Set(ByVal Value As Decimal)
            mNetto = Value
        End Set
    End Property

    Public Property Netto_zakup() As Decimal
        Get
            Return rs.WartoscS("netto_zakup")
        End Get
        Set(ByVal Value As Decimal)
            mNetto_zakup = Value
        End Set
    End Property

    Public Property Netto_waluta() As Decimal
        Get
            Return rs.WartoscS("netto_waluta")
        End Get
        Set(ByVal Value As Decimal)
            mNetto_waluta = Value
        End Set
    End Property

    Public Property Zaplacono() As Decimal
        Get
            Return rs.WartoscS("zaplacono")
        End Get
        Set(ByVal Value As Decimal)
            mZaplacono = Value
        End Set
    End Property

    ''' <summary>
    ''' This reads the column otrz, which Nowy and Popraw write only for purchase types and for ZAM.
    ''' </summary>
    Public Property Otrzymano() As Date
        Get
            Return rs.WartoscD("otrz")
        End Get
        Set(ByVal Value As Date)
            mOtrzymano = Value
        End Set
    End Property

    Public Property Aktualizacja() As Date
        Get
            Return rs.WartoscD("aktualizacja")
        End Get
        Set(ByVal Value As Date)
            mAktualizacja = Value
        End Set
    End Property

    Public Property Termin() As Date
        Get
            Termin = rs.WartoscD("termin")
        End Get
        Set(ByVal Value As Date)
            mTermin = Value
        End Set
    End Property

    Public Property Zdnia() As Date
        Get
            Zdnia = rs.WartoscD("zdnia")
        End Get
        Set(ByVal Value As Date)
            mZDnia = Value
        End Set
    End Property

    Public Property Sprz() As Date
        Get
            Return rs.WartoscD("sprz")
        End Get
        Set(ByVal Value As Date)
            mSprz = Value
        End Set
    End Property

    Public Property Wyst() As Date
        Get
            Return rs.WartoscD("wyst")
        End Get
        Set(ByVal Value As Date)
            mWyst = Value
        End Set
    End Property

    Public Property Platnosc() As String
        Get
            Return rs.Wartosc("platnosc")
        End Get
        Set(ByVal Value As String)
            mPlatnosc = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Nip() As String
        Get
            Return rs.Wartosc("nip")
        End Get
        Set(ByVal Value As String)
            mNip = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Pesel() As String
        Get
            Return rs.Wartosc("pesel")
        End Get
        Set(ByVal Value As String)
            mPesel = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Waluta() As String
        Get
            Return rs.Wartosc("waluta")
        End Get
        Set(ByVal Value As String)
            mWaluta = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Regon() As String
        Get
            Return rs.Wartosc("regon")
        End Get
        Set(ByVal Value As String)
            mRegon = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Nip2() As String
        Get
            Return rs.Wartosc("nip2")
        End Get
        Set(ByVal Value As String)
            mNip2 = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Miasto() As String
        Get
            Return rs.Wartosc("miasto")
        End Get
        Set(ByVal Value As String)
            mMiasto = KonwersjaSql(Value)
        End Set
    End Property

    ''' <summary>
    ''' The postal code is held in the column kod.
    ''' </summary>
    Public Property KodPoczt() As String
        Get
            Return rs.Wartosc("kod")
        End Get
        Set(ByVal Value As String)
            mKodPoczt = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Ulica() As String
        Get
            Return rs.Wartosc("ulica")
        End Get
        Set(ByVal Value As String)
            mUlica = KonwersjaSql(Value)
        End Set
    End Property

    ''' <summary>
    ''' This maps to the column indeks, which Nowy and Popraw also fill from mKodK.
    ''' </summary>
    Public Property KodK() As String
        Get
            Return rs.Wartosc("indeks")
        End Get
        Set(ByVal Value As String)
            mKodK = KonwersjaSql(Value)
        End Set
    End Property

    Public Property NazwaK() As String
        Get
            Return rs.Wartosc("nazwak")
        End Get
        Set(ByVal Value As String)
            mNazwaK = KonwersjaSql(Value)
        End Set
    End Property

    ''' <summary>
    ''' The contractor id is held in the column idkontr.
    ''' </summary>
    Public Property IdK() As Long
        Get
            Return rs.WartoscI("idkontr")
        End Get
        Set(ByVal Value As Long)
            mIdK = Value
        End Set
    End Property

    ''' <summary>
    ''' Unlike Mc, BezTerminu and BezKursu, only a stored 1 reads as True here. The setter stages 1
    ''' for True and 0 for False.
    ''' </summary>
    Public Property Zaplacony() As Boolean
        Get
            If rs.WartoscI("zaplacony") = 1 Then Return True Else Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then mZaplacony = 1 Else mZaplacony = 0
        End Set
    End Property

        Public Property IsZaliczka() As Long
            Get
                Return rs.WartoscI("iszaliczka")
            End Get
            Set(ByVal Value As Long)
                mIsZaliczka = Value
            End Set
        End Property

        Public Property IsKoncowa() As Long
            Get
                Return rs.WartoscI("iskoncowa")
            End Get
            Set(ByVal Value As Long)
                mIsKoncowa = Value
            End Set
        End Property

        Public Property IdZal() As Long
            Get
                Return rs.WartoscI("idzal")
            End Get
            Set(ByVal Value As Long)
                mIdZal = Value
            End Set
        End Property

        Public Property IdPopZal() As Long
            Get
                Return rs.WartoscI("idpopzal")
            End Get
            Set(ByVal Value As Long)
                mIdPopZal = Value
            End Set
        End Property

    ''' <summary>
    ''' Nowy and Popraw look up the document type by the staged mTyp. Usun looks it up by this
    ''' getter, that is, by the type in the loaded row.
    ''' </summary>
    Public Property Typ() As Long
        Get
            Return rs.WartoscI("typ")
        End Get
        Set(ByVal Value As Long)
            mTyp = Value
        End Set
    End Property

    Public Property Nr() As Long
        Get
            Return rs.WartoscI("nr")
        End Get
        Set(ByVal Value As Long)
            mNr = Value
        End Set
    End Property

    Public Property Osoba() As String
        Get
            Return rs.Wartosc("osoba")
        End Get
        Set(ByVal Value As String)
            mOsoba = KonwersjaSql(Value)
        End Set
    End Property

    ''' <summary>
    ''' Nowy and Usun pass mBaza on to every helper they create: cTypDok, cPozycja, cVat,
    ''' cFinansePoz and cRekord.
    ''' </summary>
    Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub

    ''' <summary>
    ''' Replaces rs with every dok row, highest id first, then calls Poczatek. Odswierz2 does the
    ''' same with the lowest id first.
    ''' </summary>
    Overloads Sub Odswierz()
            Dim pom As String
            pom = "select * from dok order by id desc"
            rs.otworzRs(pom)
            Poczatek()
        End Sub

    Public Sub Odswierz2()
        Dim pom As String
        pom = "select * from dok order by id asc"
        rs.otworzRs(pom)
        Poczatek()
    End Sub

    ''' <summary>
    ''' Returns the count from the ile column, or 0 when rs reports no row.
    ''' </summary>
    Overloads Function IleDokumentow() As Long
            Dim pom As String
            pom = "select count(*) as ile from dok  "
            rs.otworzRs(pom)
            If rs.czyKoniec() Then Exit Function
            IleDokumentow = rs.WartoscI("ile")
        End Function

    ''' <summary>
    ''' The match uses LIKE on the staged name, so % and _ inside mNazwa act as wildcards. Returns
    ''' the id of the first matching row, or 0 when none matches. rs stays on this result, so the
    ''' getters then read that row.
    ''' </summary>
    Public Overloads Function CzyJest() As Long
        Dim pom As String
        pom = "select * from dok where nazwa like '" & mNazwa & "' "
        rs.otworzRs(pom)
        If rs.czyKoniec Then Exit Function
        CzyJest = rs.WartoscI("id")
    End Function

    ''' <summary>
    ''' Returns wyst from the first type-1 row sorted by wyst descending, which is the latest issue
    ''' date among type-1 documents.
    ''' </summary>
    Public Function Odtatniadata() As Date
        Dim pom As String
        pom = "SELECT *   FROM dok     WHERE dok.typ = 1 ORDER BY wyst DESC"
        rs.otworzRs(pom)
        Odtatniadata = rs.WartoscD("wyst")
    End Function

    ''' <summary>
    ''' This overload is called for its effect: rs then holds the row with that id and the getters
    ''' read it. It sets no return value, so it yields 0.
    ''' </summary>
    Overloads Function CzyJest(ByVal id As Long) As Long
            Dim pom As String
            pom = "select * from dok where id=" & id
            rs.otworzRs(pom)
        End Function


        ''' <summary>
        ''' Deletes document Id with its positions and VAT rows, then, when Licencja is 1, removes
        ''' its finance entries and, when Zakupy is above 0, updates its order. Returns True on
        ''' every path that completes.
        ''' </summary>
        Overloads Function Usun(ByVal Id As Long) As Boolean
            Dim poz As New cPozycja(mBaza)
            Dim Dok As cDok
            Dim vat As New cVat(mBaza)
            Dim i As Integer
            Dim idZamowienia As Integer
            ' Loads the document into this instance's rs so that Typ and Nr below read the
            ' document being deleted. This has to happen before the delete removes the row.
            CzyJest(Id)
            Dim TypDok As New cTypDok(mBaza)
            idZamowienia = 0
            i = 0
            CzyJest(Id)
            ' A second instance reads IdZam and IsKoncowa of the same row, so this instance's rs
            ' stays on the document for the Typ and Nr reads.
            Dok = New cDok(mBaza)
            Dok.CzyJest(Id)
            idZamowienia = Dok.IdZam
            i = Dok.IsKoncowa
            TypDok.CzyJest(Typ)
            ' When TypDok.Nr equals the document's number, the document holds the last number
            ' given out for its type. Example: with the counter at 15 and document number 15, the
            ' rows are deleted, the counter becomes 14, and it is passed to KolejnyNumer with the
            ' type id. A document numbered 12 leaves the counter at 15.
            If TypDok.Nr = Nr Then
                poz.Usun(Id)
                vat.Usun(Id)
                Usun(Id, "dok")
                TypDok.Nr = TypDok.Nr - 1
                TypDok.KolejnyNumer(TypDok.Id)
            Else
                poz.Usun(Id)
                vat.Usun(Id)
                Usun(Id, "dok")
            End If

            ' Licencja equal to 1 gates both the finance step and the order step, and Zakupy above
            ' 0 further gates the order step.
            If mDanePodstawowe.Licencja = 1 Then
                Dim fin As cFinansePoz
                ' Rodzaj 0 removes the sales finance entries, and any other value removes the
                ' purchase entries.
                If TypDok.Rodzaj = 0 Then
                    fin = New cFinansePoz(mBaza)
                    fin.UsunDokumentSprzedazy(Id)
                Else
                    fin = New cFinansePoz(mBaza)
                    fin.UsunDokumentZakupu(Id)
                End If
                If mDanePodstawowe.Zakupy > 0 Then
                    ' This runs after the dok row is gone, so the sum covers only the order's
                    ' remaining documents. Example: order 7 has documents paid 100 and 50;
                    ' deleting the one paid 50 writes 100 into zaplacono of row 7.
                    If idZamowienia > 0 Then
                        Dim rsp As New cRekord(mBaza)
                        Dim zaplaconoZamowienia As Decimal
                        Dim sql As String
                        rsp.otworzRs("select sum(zaplacono) as zap from dok where idzam=" & idZamowienia & "")
                        zaplaconoZamowienia = rsp.WartoscS("zap")
                        ' The sum goes into the SQL as quoted text produced by Decimal.ToString.
                        sql = "update dok set  zaplacono='" & zaplaconoZamowienia.ToString & "' "
                        sql = sql & " where id = " & idZamowienia
                        mBaza.wykonajSQL(sql)
                    End If
                    ' i holds IsKoncowa of the deleted document. When it was 1, iskoncowa on the
                    ' order row is set back to 0.
                    If i = 1 Then
                        Dim sql As String
                        sql = "update dok set  iskoncowa=0 "
                        sql = sql & " where id = " & idZamowienia
                        mBaza.wykonajSQL(sql)
                    End If
                End If
            End If
            Return True
        End Function

    ''' <summary>
    ''' Inserts a new dok row built from the staged fields, provided mNazwa is not empty.
    ''' </summary>
    Public Sub Nowy()
        Dim pom1 As String
        Dim pom2 As String
            Dim pom3 As String
            Dim nazwadok As String
            Dim typdok As New cTypDok(mBaza)
            Dim skrotdok As String
            ' The document name comes from the type: its own Nazwa when that is set, otherwise a
            ' fixed name chosen by Skrot. An unknown Skrot in that branch falls back to Nazwa,
            ' which is empty there, so nazwa_dok ends up empty. Example: a type with an empty
            ' Nazwa and Skrot KFZ gives "Korekta faktury zakupu".
            typdok.CzyJest(mTyp)
            If typdok.Nazwa = "" Then
                    skrotdok = typdok.Skrot
                Select Case skrotdok
                        Case "FV" : nazwadok = "Faktura"
                        Case "KFV" : nazwadok = "Faktura korygująca"
                        Case "FVW" : nazwadok = "Faktura"
                        Case "KFVW" : nazwadok = "Faktura korygująca"
                        Case "WDT" : nazwadok = "Faktura"
                        Case "KWDT" : nazwadok = "Faktura korygująca"
                        Case "FPV" : nazwadok = "Proforma"
                        Case "PFW" : nazwadok = "Proforma walutowa"
                        Case "PRR" : nazwadok = "Proforma"
                        Case "FVMP" : nazwadok = "Faktura"
                        Case "FKMP" : nazwadok = "Faktura korygująca"
                        Case "PAR" : nazwadok = "Paragon"
                        Case "FZ" : nazwadok = "Faktura zakupu"
                        Case "KFZ" : nazwadok = "Korekta faktury zakupu"
                        Case "GW" : nazwadok = "Gwarancja"
                        Case "KP" : nazwadok = "Kasa przyjmie"
                        Case "NOT" : nazwadok = "Nota korygująca"
                        Case "RUP" : nazwadok = "Rachunek uproszczony"
                        Case "RAC" : nazwadok = "Faktura"
                        Case "KRU" : nazwadok = "Korekta rachunku uproszczonego"
                        Case "KRA" : nazwadok = "Faktura korygująca"
                        Case "FM" : nazwadok = "Faktura"
                        Case "ZAL" : nazwadok = "Faktura zaliczkowa"
                        Case "KZAL" : nazwadok = "Faktura zaliczkowa korygująca"
                        Case "KFM" : nazwadok = "Faktura korygująca"
                        Case "ZAM" : nazwadok = "Zamówienie"
                        Case Else
                            nazwadok = typdok.Nazwa
                    End Select
            Else
                nazwadok = typdok.Nazwa
            End If
            ' This overwrites whatever Nazwa_dok staged. It happens before the mNazwa check, so it
            ' stays set even when no row is inserted.
            mNazwa_dok = nazwadok
            If mNazwa = "" Then Exit Sub
            ' pom1 collects column names and pom2 the matching values, appended in pairs, so
            ' adding a column to one without the other breaks the insert. Every value, numbers and
            ' dates included, is quoted as text from VB's default string conversion, which leaves
            ' the conversion to the database.
            pom1 = "insert into dok("
            pom2 = ") values("
            pom1 = pom1 & "nazwa"
            pom2 = pom2 & "'" & mNazwa & "'"
            pom1 = pom1 & ",nazwa_dok"
            pom2 = pom2 & ",'" & mNazwa_dok & "'"
            pom1 = pom1 & ",nr"
            pom2 = pom2 & ",'" & mNr & "'"
            pom1 = pom1 & ",nettoczybrutto"
            pom2 = pom2 & ",'" & mNettoCzyBrutto & "'"
            pom1 = pom1 & ",typ"
            pom2 = pom2 & ",'" & mTyp & "'"
            pom1 = pom1 & ",marza"
            pom2 = pom2 & ",'" & mMarza & "'"
            pom1 = pom1 & ",zaplacony"
            pom2 = pom2 & ",'" & mZaplacony & "'"
            pom1 = pom1 & ",idkontr"
            pom2 = pom2 & ",'" & mIdK & "'"
            pom1 = pom1 & ",nazwak"
            pom2 = pom2 & ",'" & mNazwaK & "'"
            pom1 = pom1 & ",indeks"
            pom2 = pom2 & ",'" & mKodK & "'"
            pom1 = pom1 & ",ulica"
            pom2 = pom2 & ",'" & mUlica & "'"
            pom1 = pom1 & ",kod"
            pom2 = pom2 & ",'" & mKodPoczt & "'"
            pom1 = pom1 & ",miasto"
            pom2 = pom2 & ",'" & mMiasto & "'"
            pom1 = pom1 & ",nip"
            pom2 = pom2 & ",'" & mNip & "'"
            pom1 = pom1 & ",pesel"
            pom2 = pom2 & ",'" & mPesel & "'"
            pom1 = pom1 & ",regon"
            pom2 = pom2 & ",'" & mRegon & "'"
            pom1 = pom1 & ",krs"
            pom2 = pom2 & ",'" & mKrs & "'"
            pom1 = pom1 & ",nip2"
            pom2 = pom2 & ",'" & mNip2 & "'"
            pom1 = pom1 & ",platnosc"
            pom2 = pom2 & ",'" & mPlatnosc & "'"
            pom1 = pom1 & ",wyst"
            pom2 = pom2 & ",'" & mWyst & "'"
            pom1 = pom1 & ",sprz"
            pom2 = pom2 & ",'" & mSprz & "'"
            pom1 = pom1 & ",termin"
            pom2 = pom2 & ",'" & mTermin & "'"
            pom1 = pom1 & ",netto"
            pom2 = pom2 & ",'" & mNetto & "'"
            pom1 = pom1 & ",vat"
            pom2 = pom2 & ",'" & mVat & "'"
            pom1 = pom1 & ",brutto"
            pom2 = pom2 & ",'" & mBrutto & "'"
            pom1 = pom1 & ",netto_zakup"
            pom2 = pom2 & ",'" & mNetto_zakup & "'"
            pom1 = pom1 & ",vat_zakup"
            pom2 = pom2 & ",'" & mVat_zakup & "'"
            pom1 = pom1 & ",brutto_zakup"
            pom2 = pom2 & ",'" & mBrutto_zakup & "'"
            ' Currency amounts are added only for a rate above 0, which also keeps the division
            ' from dividing by zero. vat_waluta is computed as mVat / mKurs instead of being taken
            ' from the staged Vat_waluta. Example: vat 46 at rate 4.6 gives 10.
            If mKurs > 0 Then
                pom1 = pom1 & ",netto_waluta"
                pom2 = pom2 & ",'" & mNetto_waluta & "'"
                pom1 = pom1 & ",vat_waluta"
                pom2 = pom2 & ",'" & mVat / mKurs & "'"
                pom1 = pom1 & ",brutto_waluta"
                pom2 = pom2 & ",'" & mBrutto_waluta & "'"
            End If
            pom1 = pom1 & ",osoba"
            pom2 = pom2 & ",'" & mOsoba & "'"
            pom1 = pom1 & ",korekta"
            pom2 = pom2 & ",'" & mKorekta & "'"
            pom1 = pom1 & ",skorygowany"
            pom2 = pom2 & ",'" & mSkorygowany & "'"
            pom1 = pom1 & ",opis"
            pom2 = pom2 & ",'" & mOpis & "'"
            pom1 = pom1 & ",opis_dluga"
            pom2 = pom2 & ",'" & mOpis_dluga & "'"
            pom1 = pom1 & ",wystawil"
            pom2 = pom2 & ",'" & mWystawil & "'"
            pom1 = pom1 & ",miejsce"
            pom2 = pom2 & ",'" & mMiejsce & "'"
            pom1 = pom1 & ",przyczyna"
            pom2 = pom2 & ",'" & mPrzyczyna & "'"
            pom1 = pom1 & ",bank"
            pom2 = pom2 & ",'" & mBank & "'"
            pom1 = pom1 & ",odbiorca"
            pom2 = pom2 & ",'" & mOdbiorca & "'"
            pom1 = pom1 & ",odbiorca2"
            pom2 = pom2 & ",'" & mOdbiorca2 & "'"
            pom1 = pom1 & ",ulicaod"
            pom2 = pom2 & ",'" & mUlicaOd & "'"
            ' obcy is added only when it is above 0; otherwise the column is left out of the
            ' insert.
            If mObcy > 0 Then
                pom1 = pom1 & ",obcy"
                pom2 = pom2 & ",'" & mObcy & "'"
            End If
            pom1 = pom1 & ",kodpocztowyod"
            pom2 = pom2 & ",'" & mKodPocztowyOd & "'"
            pom1 = pom1 & ",kurs"
            pom2 = pom2 & ",'" & mKurs & "'"
            pom1 = pom1 & ",waluta"
            pom2 = pom2 & ",'" & mWaluta & "'"
            pom1 = pom1 & ",zdnia"
            pom2 = pom2 & ",'" & mZDnia & "'"
            pom1 = pom1 & ",miejscowoscod"
            pom2 = pom2 & ",'" & mMiejscowoscOd & "'"
            pom1 = pom1 & ",aktualizacja"
            pom2 = pom2 & ",'" & mAktualizacja & "'"
            pom1 = pom1 & ",zaplacono"
            pom2 = pom2 & ",'" & mZaplacono & "'"
            pom1 = pom1 & ",bezterminu"
            pom2 = pom2 & ",'" & mBezTerminu & "'"
            pom1 = pom1 & ",bezkursu"
            pom2 = pom2 & ",'" & mBezKursu & "'"
            pom1 = pom1 & ",nrobcy"
            pom2 = pom2 & ",'" & mNrObcy & "'"
            ' status is inserted as 0 whatever Status staged.
            pom1 = pom1 & ",status"
            pom2 = pom2 & ",'" & 0 & "'"
            pom1 = pom1 & ",mc"
            pom2 = pom2 & ",'" & mMc & "'"
            pom1 = pom1 & ",netto_cal"
            pom2 = pom2 & ",'" & mNetto_cal & "'"
            pom1 = pom1 & ",brutto_cal"
            pom2 = pom2 & ",'" & mBrutto_cal & "'"
            pom1 = pom1 & ",netto_cal_waluta"
            pom2 = pom2 & ",'" & mNetto_cal_waluta & "'"
            pom1 = pom1 & ",brutto_cal_waluta"
            pom2 = pom2 & ",'" & mBrutto_cal_waluta & "'"
            pom1 = pom1 & ",iszaliczka"
            pom2 = pom2 & ",'" & mIsZaliczka & "'"
            pom1 = pom1 & ",iskoncowa"
            pom2 = pom2 & ",'" & mIsKoncowa & "'"
            pom1 = pom1 & ",idzal"
            pom2 = pom2 & ",'" & mIdZal & "'"
            pom1 = pom1 & ",idpopzal"
            pom2 = pom2 & ",'" & mIdPopZal & "'"
            pom1 = pom1 & ",idzam"
            pom2 = pom2 & ",'" & mIdZam & "'"
            ' Looks the type up again. Rodzaj equal to TypFaktury.Zakup, or Skrot equal to ZAM,
            ' adds the received date and the supplier's document number.
            typdok.CzyJest(mTyp)
            If typdok.Rodzaj = TypFaktury.Zakup Or typdok.Skrot = "ZAM" Then
                pom1 = pom1 & ",otrz"
                pom2 = pom2 & ",'" & mOtrzymano & "'"
                pom1 = pom1 & ",nrdokdos"
                pom2 = pom2 & ",'" & mNrDokDostawcy & "'"
            End If
            ' Joins the two lists into one statement of the form insert into
            ' dok(nazwa,nazwa_dok,...) values('A','B',...).
            pom3 = pom1 & pom2 & ")"
            mBaza.wykonajSQL(pom3)
        End Sub

        ''' <summary>
        ''' Writes the staged fields into the dok row with the given id, or does nothing when mNazwa
        ''' is empty. nazwa_dok, obcy, korekta and skorygowany are not in the statement, so they
        ''' keep their stored values.
        ''' </summary>
        Sub Popraw(ByVal Id As Long)
            Dim pom As String
            Dim typdok As New cTypDok(mBaza)
            typdok.CzyJest(mTyp)
            If mNazwa = "" Then Exit Sub
            pom = "update dok set nazwa='" & mNazwa & "' "
            pom = pom & ",nr='" & mNr & "' "
            ' typ is the only value in this statement written without quotes.
            pom = pom & ",typ=" & mTyp & " "
            pom = pom & ",nettoczybrutto='" & mNettoCzyBrutto & "'"
            pom = pom & ",zaplacony='" & mZaplacony & "' "
            pom = pom & ",idkontr='" & mIdK & "' "
            pom = pom & ",nazwak='" & mNazwaK & "' "
            pom = pom & ",indeks='" & mKodK & "' "
            pom = pom & ",ulica='" & mUlica & "' "
            pom = pom & ",kod='" & mKodPoczt & "' "
            pom = pom & ",miasto='" & mMiasto & "' "
            pom = pom & ",nip='" & mNip & "' "
            pom = pom & ",pesel='" & mPesel & "' "
            pom = pom & ",regon='" & mRegon & "' "
            pom = pom & ",krs='" & mKrs & "' "
            pom = pom & ",nip2='" & mNip2 & "' "
            pom = pom & ",platnosc='" & mPlatnosc & "' "
            pom = pom & ",wyst='" & mWyst & "' "
            pom = pom & ",sprz='" & mSprz & "' "
            pom = pom & ",termin='" & mTermin & "' "
            pom = pom & ",netto='" & mNetto & "' "
            pom = pom & ",vat='" & mVat & "' "
            pom = pom & ",brutto='" & mBrutto & "' "
            pom = pom & ",netto_zakup='" & mNetto_zakup & "' "
            pom = pom & ",vat_zakup='" & mVat_zakup & "' "
            pom = pom & ",brutto_zakup='" & mBrutto_zakup & "' "
            pom = pom & ",marza='" & mMarza & "' "
            ' Same rule as in Nowy: currency amounts are written only for a rate above 0, with
            ' vat_waluta computed as mVat / mKurs.
            If mKurs > 0 Then
                pom = pom & ",netto_waluta='" & mNetto_waluta & "' "
                pom = pom & ",vat_waluta='" & mVat / mKurs & "' "
                pom = pom & ",brutto_waluta='" & mBrutto_waluta & "' "
            End If
            pom = pom & ",osoba='" & mOsoba & "' "
            pom = pom & ",bank='" & mBank & "' "
            pom = pom & ",opis='" & mOpis & "' "
            pom = pom & ",opis_dluga='" & mOpis_dluga & "' "
            pom = pom & ",wystawil='" & mWystawil & "' "
            pom = pom & ",miejsce='" & mMiejsce & "' "
            pom = pom & ",odbiorca='" & mOdbiorca & "' "
            pom = pom & ",odbiorca2='" & mOdbiorca2 & "' "
            pom = pom & ",ulicaod='" & mUlicaOd & "' "
            pom = pom & ",kodpocztowyod='" & mKodPocztowyOd & "' "
            pom = pom & ",miejscowoscod='" & mMiejscowoscOd & "' "
            pom = pom & ",zaplacono='" & mZaplacono & "' "
            ' kurs, waluta and zdnia are written only for WDT, FVW, PFW and RAW. The corrections
            ' KWDT, KFVW and KRAW get kurs and zdnia but keep their stored waluta. All other types
            ' keep all three stored values.
            If typdok.Skrot = "WDT" Or typdok.Skrot = "FVW" Or typdok.Skrot = "PFW" Or typdok.Skrot = "RAW" Then
                pom = pom & ",kurs='" & mKurs & "' "
                pom = pom & ",waluta='" & mWaluta & "' "
                pom = pom & ",zdnia='" & mZDnia & "' "
            End If
            If typdok.Skrot = "KWDT" Or typdok.Skrot = "KFVW" Or typdok.Skrot = "KRAW" Then
                pom = pom & ",kurs='" & mKurs & "' "
                pom = pom & ",zdnia='" & mZDnia & "' "
            End If
            pom = pom & ",aktualizacja='" & mAktualizacja & "' "
            pom = pom & ",przyczyna="
            pom = pom & "'" & mPrzyczyna & "'"
            pom = pom & ",bezterminu='" & mBezTerminu & "' "
            pom = pom & ",bezkursu='" & mBezKursu & "' "
            pom = pom & ",nrobcy='" & mNrObcy & "' " 'mc,status,nrobcy
            ' mStatus is written as staged, so a Nazwa or Nazwa_dok set after Status turns it back
            ' to 0.
            pom = pom & ",status='" & mStatus & "' " 'mc,status,nrobcy
            pom = pom & ",mc='" & mMc & "' " 'mc,status,nrobcy
            pom = pom & ",netto_cal='" & mNetto_cal & "'"
            pom = pom & ",brutto_cal='" & mBrutto_cal & "'"
            pom = pom & ",netto_cal_waluta='" & mNetto_cal_waluta & "'"
            pom = pom & ",brutto_cal_waluta='" & mBrutto_cal_waluta & "'"
            pom = pom & ",iszaliczka='" & mIsZaliczka & "'"
            pom = pom & ",iskoncowa='" & mIsKoncowa & "'"
            pom = pom & ",idzal='" & mIdZal & "'"
            pom = pom & ",idpopzal='" & mIdPopZal & "'"
            pom = pom & ",idzam='" & mIdZam & "'"
            ' As in Nowy, otrz and nrdokdos are written only for purchase types and for ZAM.
            If typdok.Rodzaj = TypFaktury.Zakup Or typdok.Skrot = "ZAM" Then
                pom = pom & ",otrz='" & mOtrzymano & "' "
                pom = pom & ",nrdokdos='" & mNrDokDostawcy & "' "
            End If
            pom = pom & " where id=" & Id
            mBaza.wykonajSQL(pom)
        End Sub
End Class
