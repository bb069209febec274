''' <summary>
''' Links a document from the dok table to a handler. Getters read the current record of rs, while
''' setters only fill private fields that Nowy and Popraw write. A value just set is not returned by
''' its getter until the record set is reopened.
''' </summary>
Public Class cDokHand
    Inherits CDane
    Dim mIdDok As Long
    Dim mWartosc As Decimal
    Dim mDataSP As Date
    Dim mDataZP As Date
    Dim mDataRoz As Date
    Dim mProcent As Decimal
    Dim midHand As Long
    Dim mKoszt As Decimal
    Public Property IdDok() As Long
        Get
            Return rs.WartoscI("IdDok")
        End Get
        Set(ByVal Value As Long)
            mIdDok = Value
        End Set
    End Property
    Public Property idHand() As Long
        Get
            Return rs.WartoscI("idHand")
        End Get
        Set(ByVal Value As Long)
            midHand = Value
        End Set
    End Property
    Public Property Nazwa() As String
        Get
            Return rs.Wartosc("Nazwa")
        End Get
        Set(ByVal Value As String)
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Wartosc() As Decimal
        Get
            Return rs.WartoscS("Wartosc")
        End Get
        Set(ByVal Value As Decimal)
            mWartosc = Value
        End Set
    End Property
    Public Property DataSP() As Date
        Get
            Return rs.WartoscD("DataSP")
        End Get
        Set(ByVal Value As Date)
            mDataSP = Value
        End Set
    End Property
    Public Property DataZP() As Date
        Get
            Return rs.WartoscD("DataZP")
        End Get
        Set(ByVal Value As Date)
            mDataZP = Value
        End Set
    End Property
    Public Property DataRoz() As Date
        Get
            Return rs.WartoscD("DataRoz")
        End Get
        Set(ByVal Value As Date)
            mDataRoz = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposed as a whole number although the value passes through Decimal, so a stored fraction is
    ''' rounded on read; 12.5 becomes 12 under round-half-to-even.
    ''' </summary>
    Public Property Procent() As Long
        Get
            Return rs.WartoscS("Procent")
        End Get
        Set(ByVal Value As Long)
            mProcent = Value
        End Set
    End Property
    Public Property Koszt() As Decimal
        Get
            Return rs.WartoscS("Koszt")
        End Get
        Set(ByVal Value As Decimal)
            mKoszt = Value
        End Set
    End Property
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    Public Sub Odswierz()
        ' The LEFT JOIN keeps links whose document row is missing; they are still listed, with an
        ' empty nazwa.
        Dim skladnia As String = "SELECT dokHand.*, dok.nazwa FROM dokhand LEFT JOIN dok ON dokhand.iddok = dok.id order by dok.nazwa;"
        rs.otworzRs(skladnia)
    End Sub
    Public Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String)
        Dim skladnia As String
        ' "]" is removed from the column name so it cannot close the bracketed identifier, and
        ' single quotes in the criterion are doubled so it stays inside the literal. The criterion
        ' is matched anywhere in the value, and only columns of dok can be searched.
        skladnia = "SELECT dokHand.*, dok.nazwa FROM dokhand LEFT JOIN dok ON dokhand.iddok = dok.id " _
        & "where dok.[" & Replace(Kolumna, "]", "") & "] like '*" & Replace(Kryterium, "'", "''") & "*' order by dok.nazwa"
        rs.otworzRs(skladnia)
    End Sub
    ''' <summary>
    ''' Looks up the link whose id is _mId and leaves rs on it, so after a True result the getters
    ''' read that row.
    ''' </summary>
    Public Function CzyJest() As Boolean
        Dim wynik As Boolean = False
        Dim poleczenie As String
        poleczenie = "SELECT dokHand.*, dok.nazwa FROM dokhand LEFT JOIN dok ON dokhand.iddok = dok.id " _
        & "where dokhand.id=" & _mId
        rs.otworzRs(poleczenie)
        If rs.czyKoniec = False Then
            wynik = True
        End If
        Return wynik
    End Function
    ''' <summary>
    ''' True when handler Kod has at least one linked document; rs is left on the first one by
    ''' document name.
    ''' </summary>
    Public Function CzyJest(ByVal Kod As Long) As Boolean
        Dim wynik As Boolean = False
        Dim poleczenie As String
        poleczenie = "SELECT dokHand.*, dok.nazwa FROM dokhand LEFT JOIN dok ON dokhand.iddok = dok.id " _
        & "where dokhand.idhand=" & Kod & " order by dok.nazwa;"
        rs.otworzRs(poleczenie)
        If rs.czyKoniec = False Then
            wynik = True
        End If
        Return wynik
    End Function
    ''' <summary>
    ''' The result is True whatever the delete affected, including an id that does not exist.
    ''' </summary>
    Public Function Usun(ByVal Id As Long) As Boolean

        Dim skladnia As String
        skladnia = " delete from dokhand where id=" & Id
        mBaza.wykonajSQL(skladnia)

        Return True
    End Function
    ''' <summary>
    ''' Column names go into sql and values into sql2 in pairs, so both lists must change together.
    ''' Every value, numbers and dates included, is sent as a quoted literal in its default string
    ''' form.
    ''' </summary>
    Public Sub Nowy()
        Dim sql As String
        Dim sql2 As String
        sql = "insert into dokhand("
        sql2 = ") values("
        sql = sql & "iddok"
        sql2 = sql2 & "'" & mIdDok & "'"
        sql = sql & ",wartosc"
        sql2 = sql2 & ",'" & mWartosc & "'"
        sql = sql & ",datasp"
        sql2 = sql2 & ",'" & mDataSP & "'"
        sql = sql & ",datazp"
        sql2 = sql2 & ",'" & mDataZP & "'"
        sql = sql & ",dataroz"
        sql2 = sql2 & ",'" & mDataRoz & "'"
        sql = sql & ",procent"
        sql2 = sql2 & ",'" & mProcent & "'"
        sql = sql & ",idhand"
        sql2 = sql2 & ",'" & midHand & "'"
        sql = sql & ",koszt"
        sql2 = sql2 & ",'" & mKoszt & "'"
        sql = sql & sql2 & ")"

        mBaza.wykonajSQL(sql)


    End Sub
    ''' <summary>
    ''' All columns are overwritten. A field never set on this object goes out as its default, for
    ''' example 0 for Wartosc.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        'aktualizacja pojedynczego rekordu 
        Dim sql As String
        sql = "update dokhand set iddok='" & mIdDok & "' "
        sql = sql & ",wartosc='" & mWartosc & "' "
        sql = sql & ",datasp='" & mDataSP & "' "
        sql = sql & ",datazp='" & mDataZP & "' "
        sql = sql & ",dataroz='" & mDataRoz & "' "
        sql = sql & ",procent='" & mProcent & "' "
        sql = sql & ",idhand='" & midHand & "' "
        sql = sql & ",koszt='" & mKoszt & "' "
        sql = sql & " where id=" & Id

        mBaza.wykonajSQL(sql)

    End Sub
End Class
''' <summary>
''' A cash or bank finance document. Getters read the current rs record; setters fill private fields
''' that Nowy and Popraw splice into SQL text, which is why text setters convert or escape their
''' value first.
''' </summary>
Public Class cFinanse
    Inherits CDane

    Dim mNr As Long
    Dim mTyp As Long
    Dim mSubTyp As Long
    Dim mIdK As Long
    Dim mKlient_id2 As Long
    Dim mData As Date
    Dim mKwota As Decimal
    Dim mKwota_waluta As Decimal
    Dim mRozliczono As Decimal
    Dim mRozliczono_waluta As Decimal
    Dim mDorozliczenia As Decimal
    Dim mDorozliczenia_waluta As Decimal
    Dim mNazwa_dok As String
    Dim mRozlicz As Long
    Dim mWplacil As String
    Dim mWystawil As String
    Dim mOpis As String
    Dim mKasa As Long
    Dim mBank As Long
    Dim mMiejsce As String

    Dim mWaluta As String
    Dim mKurs As Single
    Dim mZDnia As Date

    Dim mkodK As String
    Dim mNazwaK As String
    Dim mUlica As String
    Dim mKodPoczt As String
    Dim mMiasto As String
    Dim mKrs As String
    Dim mNip As String
    Dim mPesel As String
    Dim mRegon As String
    Dim mNip2 As String

    Public Property Krs() As String
        Get
            Return rs.Wartosc("krs")
        End Get
        Set(ByVal Value As String)
            mKrs = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Nip() As String
        Get
            Return rs.Wartosc("nip")
        End Get
        Set(ByVal Value As String)
            ' Single quotes are doubled so the value can sit inside a quoted SQL literal.
            mNip = Replace(Value, "'", "''")
        End Set
    End Property

    Public Property Pesel() As String
        Get
            Return rs.Wartosc("pesel")
        End Get
        Set(ByVal Value As String)
            mPesel = Replace(Value, "'", "''")
        End Set
    End Property

    Public Property Regon() As String
        Get
            Return rs.Wartosc("regon")
        End Get
        Set(ByVal Value As String)
            mRegon = Replace(Value, "'", "''")
        End Set
    End Property

    Public Property Nip2() As String
        Get
            Return rs.Wartosc("nip2")
        End Get
        Set(ByVal Value As String)
            mNip2 = Replace(Value, "'", "''")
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
    Public Property KodPoczt() As String
        Get
            Return rs.Wartosc("kod")
        End Get
        Set(ByVal Value As String)
            mKodPoczt = Replace(Value, "'", "''")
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
    Public Property KodK() As String
        Get
            Return rs.Wartosc("indeks")
        End Get
        Set(ByVal Value As String)
            mkodK = KonwersjaSql(Value)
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
    Public Property IdK() As Long
        Get
            Return rs.WartoscI("idkontr")
        End Get
        Set(ByVal Value As Long)
            mIdK = Value
        End Set
    End Property
    Public Property Nazwa()
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value)
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Nazwa_dok()
        Get
            Return rs.Wartosc("nazwa_dok")
        End Get
        Set(ByVal Value)
            mNazwa_dok = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Data() As Date
        Get
            Return rs.WartoscD("data")
        End Get
        Set(ByVal Value As Date)
            mData = KonwersjaSql(Value)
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
    Public Property Bank() As Long
        Get
            Return rs.WartoscI("bank")
        End Get
        Set(ByVal Value As Long)
            mBank = Value
        End Set
    End Property
    Public Property Opis() As String
        Get
            Dim wynik As String
            Dim temp As String
            temp = rs.Wartosc("opis")
            If Len(temp) < Len(wynik) Then
                Return wynik
            End If
            Return temp
        End Get
        Set(ByVal Value As String)
            ' Stored text is cut to the first 255 characters after conversion, so doubled quotes
            ' count toward the limit.
            mOpis = Mid(KonwersjaSql(Value), 1, 255)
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

    Public Property Kwota() As Decimal
        Get
            Return rs.WartoscS("kwota")
        End Get
        Set(ByVal Value As Decimal)
            mKwota = Value
        End Set
    End Property

    Public Property Kwota_waluta() As Decimal
        Get
            Return rs.WartoscS("kwota_waluta")
        End Get
        Set(ByVal Value As Decimal)
            mKwota_waluta = Value
        End Set
    End Property

    Public Property Rozliczono() As Decimal
        Get
            Return rs.WartoscS("rozliczono")
        End Get
        Set(ByVal Value As Decimal)
            mRozliczono = Value
        End Set
    End Property
    Public Property Rozliczono_wauta() As Decimal
        Get
            Return rs.WartoscS("rozliczono_waluta")
        End Get
        Set(ByVal Value As Decimal)
            mRozliczono_waluta = Value
        End Set
    End Property
    Public Property Dorozliczenia() As Decimal
        Get
            Return rs.WartoscS("dorozliczenia")
        End Get
        Set(ByVal Value As Decimal)
            mDorozliczenia = Value
        End Set
    End Property
    Public Property Dorozliczenia_Waluta() As Decimal
        Get
            Return rs.WartoscS("dorozliczenia_waluta")
        End Get
        Set(ByVal Value As Decimal)
            mDorozliczenia_waluta = Value
        End Set
    End Property
    Public Property Rozlicz() As Decimal
        Get
            Return rs.WartoscS("rozlicz")
        End Get
        Set(ByVal Value As Decimal)
            ' The stored value is a whole number; CLng rounds half to even, so 2.5 becomes 2 and
            ' 3.5 becomes 4.
            mRozlicz = CLng(Value)
        End Set
    End Property
    Public Property Kurs() As Decimal
        Get
            Return rs.WartoscS("kurs")
        End Get
        Set(ByVal Value As Decimal)
            ' Held as Single, so only about seven significant digits survive; 4.12345678 is kept
            ' as roughly 4.123457.
            mKurs = CSng(Value)
        End Set
    End Property
    Public Property Zdnia() As Date
        Get
            Return rs.WartoscD("zdnia")
        End Get
        Set(ByVal Value As Date)
            mZDnia = Value
        End Set
    End Property
    Public Property Waluta() As String
        Get
            Return rs.Wartosc("waluta")
        End Get
        Set(ByVal Value As String)
            mWaluta = Replace(Value, "'", "''")
        End Set
    End Property
    Public Property Typ() As Long
        Get
            Return rs.WartoscI("typ")
        End Get
        Set(ByVal Value As Long)
            mTyp = Value
        End Set
    End Property
    Public Property SubTyp() As Long
        Get
            Return rs.WartoscI("subtyp")
        End Get
        Set(ByVal Value As Long)
            mSubTyp = Value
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
            Return rs.Wartosc("wplacil")
        End Get
        Set(ByVal Value As String)
            mWplacil = KonwersjaSql(Value)
        End Set
    End Property

    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    ''' <summary>
    ''' Newest document first; Odswierz2 gives the oldest first.
    ''' </summary>
    Public Sub Odswierz()
        Dim poleczenie As String
        poleczenie = "select * from finanse order by id desc"
        rs.otworzRs(poleczenie)
        Poczatek()

    End Sub

    Public Sub Odswierz2()
        Dim poleczenie As String
        poleczenie = "select * from finanse order by id asc"
        rs.otworzRs(poleczenie)
        Poczatek()

    End Sub

    Public Function IleDokumentow() As Long
        Dim poleczenie As String


        poleczenie = "select count(*) as ile from finanse  "
        rs.otworzRs(poleczenie)
        If rs.czyKoniec = True Then
            Return 0
        End If
        Return rs.WartoscI("ile")
    End Function

    ''' <summary>
    ''' Matches on the name set through Nazwa, and LIKE wildcards in that name act as patterns.
    ''' Returns the id of the first match, or 0 when there is none.
    ''' </summary>
    Public Function CzyJest() As Long
        Dim poleczenie As String
        poleczenie = "select * from finanse where nazwa like '" & mNazwa & "' "
        rs.otworzRs(poleczenie)
        If rs.czyKoniec = True Then
            Return 0
        End If
        Return rs.WartoscI("id")
    End Function
    ''' <summary>
    ''' Positions rs on the document with this id so the getters read it.
    ''' </summary>
    Public Function CzyJest(ByVal id As Long) As Long
        Dim poleczenie As String
        poleczenie = "select * from finanse where id=" & id
        rs.otworzRs(poleczenie)
    End Function
    ''' <summary>
    ''' Recalculates the cash report for mData (typ 0 in raport_kasowy) and then every later cash
    ''' report, carrying each closing balance forward as the next opening balance.
    ''' </summary>
    Public Sub Raport_kasowy(ByVal mData As Date)
        ' This local rs hides the inherited one, so the record the property getters read stays
        ' where it was.
        Dim rs As New cRekord(mBaza)
        Dim rs1 As cRekord
        Dim poleczenie As String
        Dim polecz As String
        ' Subquery selecting the cash document types; the bank version uses typ_dok=5. Receipts
        ' are subtyp 0 and payouts subtyp 1.
        poleczenie = "select id from typdok where rodzaj=3 and typ_dok=4"
        'licz otwarcia
        Dim otwarcia As Decimal
        'licz wplaty z dnia
        Dim wplaty As Date
        Dim wplatadzis As Decimal
        polecz = "SELECT sum(kwota) as wplata FROM  finanse " _
        & " where subtyp=0 and (data=#" & mData & "#) " _
        & " and finanse.typ in (" & poleczenie & ") " _
        & " ;"
        rs.otworzRs(polecz)
        wplatadzis = rs.WartoscS("wplata")
        'licz wyplaty z dnia
        Dim wyplaty As Decimal
        polecz = "SELECT sum(kwota) as wyplata FROM  finanse " _
        & " where subtyp=1 and  (data=#" & mData & "#) " _
        & " and finanse.typ in (" & poleczenie & ") " _
        & " ;"
        rs.otworzRs(polecz)
        ' The payout sum is negated, so payouts recorded as negative amounts become a positive
        ' outflow. Example: opening 1000, receipts 300 and payouts summing to -120 give wyplaty
        ' 120 and a closing of 1180.
        wyplaty = -(rs.WartoscS("wyplata"))

        ' The opening balance is the closing balance of the latest cash report dated on or before
        ' the previous day, or 0 when there is none, so days without a report are bridged.
        wplaty = DateAdd(DateInterval.Day, -1, mData)
        polecz = "SELECT top 1 data, zamkniecia FROM  raport_kasowy " _
        & " where typ=0 and data<=#" & wplaty & "# " _
        & "  order by data desc;"
        rs.otworzRs(polecz)
        otwarcia = 0
        If rs.czyKoniec = False Then
            otwarcia = rs.WartoscS("zamkniecia")

        End If

        polecz = "SELECT id FROM  raport_kasowy " _
        & " where typ=0 and data=#" & mData & "# " & " ;"
        rs.otworzRs(polecz)
        Dim resk As New cRaport_kasowy(mBaza)
        resk.Data = mData
        ' The number is the day offset from 1 January (1 January gives 0, 2 January gives 1),
        ' followed by the year without its first two digits.
        resk.Nazwa = "RK " & DateDiff(DateInterval.Day, CDate(mData.Year & "/01/01"), mData) & "/" & (Mid(mData.Year, 3))
        resk.Saldo = wplatadzis - wyplaty
        resk.Typ = 0
        resk.Otwarcia = otwarcia
        resk.Zamkniecia = otwarcia + wplatadzis - wyplaty
        resk.Wplaty = wplatadzis
        resk.Wyplaty = wyplaty
        ' One report per type and day: an existing row for mData is updated, otherwise a new one
        ' is inserted.
        If rs.czyKoniec = False Then
            resk.Popraw(rs.WartoscI("id"))
        Else
            resk.Nowy()
        End If
        rs.Close()
        'przelicza raporty kasowe z dni po tej dacie
        polecz = "SELECT * FROM  raport_kasowy " _
        & " where typ=0 and data>#" & mData & "# " _
        & "order by data  ;"
        ' Later reports are read in ascending date order, which the running balance below depends
        ' on.
        rs.otworzRs(polecz)
        'licz otwarcia
        otwarcia = otwarcia + wplatadzis - wyplaty

        'licz wplaty z dnia

        rs1 = New cRekord(mBaza)
        ' Each pass takes the previous closing as its opening, recomputes Saldo and Zamkniecia
        ' from that day's documents, and saves the row under its own id.
        While rs.czyKoniec = False
            polecz = "SELECT sum(kwota) as wplata FROM  finanse " _
            & " where subtyp=0 and (data=#" & rs.WartoscD("data") & "#) " _
            & " and finanse.typ in (" & poleczenie & ") " _
            & " ;"
            rs1.otworzRs(polecz)
            wplatadzis = rs1.WartoscS("wplata")
            'licz wyplaty z dnia
            polecz = "SELECT sum(kwota) as wyplata FROM  finanse " _
            & " where subtyp=1 and  (data=#" & rs.WartoscD("data") & "#) " _
            & " and finanse.typ in (" & poleczenie & ") " _
            & " ;"
            rs1.otworzRs(polecz)
            wyplaty = -(rs1.WartoscS("wyplata"))
            rs1.Close()
            resk = New cRaport_kasowy(mBaza)
            resk.Data = rs.WartoscD("data")
            resk.Nazwa = rs.Wartosc("nazwa")
            resk.Saldo = wplatadzis - wyplaty
            resk.Otwarcia = otwarcia
            resk.Typ = CInt(rs.WartoscI("typ"))
            otwarcia = otwarcia + wplatadzis - wyplaty
            resk.Zamkniecia = otwarcia
            ' Wplaty and Wyplaty keep the values already stored in the report; only Saldo,
            ' Otwarcia and Zamkniecia come from the fresh sums.
            resk.Wplaty = rs.WartoscS("wplaty")
            resk.Wyplaty = rs.WartoscS("wyplaty")
            resk.Popraw(rs.WartoscI("id"))
            resk.Close()
            rs.Nastepny()
        End While
        rs.Close()
    End Sub
    ''' <summary>
    ''' Same calculation as Raport_kasowy for bank documents, stored in raport_kasowy with typ 1 and
    ''' named with "RB".
    ''' </summary>
    Public Sub Raport_bankowy(ByVal mData As Date)
        Dim rs As New cRekord(mBaza)
        Dim rs1 As cRekord
        Dim poleczenie As String
        Dim polecz As String
        poleczenie = "select id from typdok where rodzaj=3 and typ_dok=5"
        'licz otwarcia
        Dim otwarcia As Decimal
        'licz wplaty z dnia
        Dim wplaty As Date
        Dim wplatadzis As Decimal
        polecz = "SELECT sum(kwota) as wplata FROM  finanse " _
        & " where subtyp=0 and (data=#" & mData & "#) " _
        & " and finanse.typ in (" & poleczenie & ") " _
        & " ;"
        rs.otworzRs(polecz)
        wplatadzis = rs.WartoscS("wplata")
        'licz wyplaty z dnia
        Dim wyplaty As Decimal
        polecz = "SELECT sum(kwota) as wyplata FROM  finanse " _
        & " where subtyp=1 and  (data=#" & mData & "#) " _
        & " and finanse.typ in (" & poleczenie & ") " _
        & " ;"
        rs.otworzRs(polecz)
        wyplaty = -(rs.WartoscS("wyplata"))

        wplaty = DateAdd(DateInterval.Day, -1, mData)
        ' Cash and bank reports share the raport_kasowy table and are told apart only by typ.
        polecz = "SELECT top 1 data, zamkniecia FROM  raport_kasowy " _
        & " where typ=1 and data<=#" & wplaty & "# " _
        & "  order by data desc;"
        rs.otworzRs(polecz)
        otwarcia = 0
        If rs.czyKoniec = False Then
            otwarcia = rs.WartoscS("zamkniecia")

        End If

        polecz = "SELECT id FROM  raport_kasowy " _
        & " where typ=1 and data=#" & mData & "# " & " ;"
        rs.otworzRs(polecz)
        Dim resk As New cRaport_kasowy(mBaza)
        resk.Data = mData
        resk.Nazwa = "RB " & DateDiff(DateInterval.Day, CDate(mData.Year & "/01/01"), mData) & "/" & (Mid(mData.Year, 3))
        resk.Saldo = wplatadzis - wyplaty
        resk.Otwarcia = otwarcia
        resk.Typ = 1
        resk.Zamkniecia = otwarcia + wplatadzis - wyplaty
        resk.Wplaty = wplatadzis
        resk.Wyplaty = wyplaty

        If rs.czyKoniec = False Then
            resk.Popraw(rs.WartoscI("id"))
        Else
            resk.Nowy()
        End If

        rs.Close()
        'przelicza raporty bankowe z dni po tej dacie
        polecz = "SELECT * FROM  raport_kasowy " _
        & " where typ=1 and data>#" & mData & "# " _
        & "order by data  ;"
        rs.otworzRs(polecz)
        'licz otwarcia
        otwarcia = otwarcia + wplatadzis - wyplaty

        'licz wplaty z dnia

        rs1 = New cRekord(mBaza)
        While rs.czyKoniec = False
            polecz = "SELECT sum(kwota) as wplata FROM  finanse " _
            & " where subtyp=0 and (data=#" & rs.WartoscD("data") & "#) " _
            & " and finanse.typ in (" & poleczenie & ") " _
            & " ;"
            rs1.otworzRs(polecz)
            wplatadzis = rs1.WartoscS("wplata")
            'licz wyplaty z dnia
            polecz = "SELECT sum(kwota) as wyplata FROM  finanse " _
            & " where subtyp=1 and  (data=#" & rs.WartoscD("data") & "#) " _
            & " and finanse.typ in (" & poleczenie & ") " _
            & " ;"
            rs1.otworzRs(polecz)
            wyplaty = -(rs1.WartoscS("wyplata"))
            rs1.Close()
            resk = New cRaport_kasowy(mBaza)
            resk.Data = rs.WartoscD("data")
            resk.Nazwa = rs.Wartosc("nazwa")
            resk.Saldo = wplatadzis - wyplaty
            resk.Otwarcia = otwarcia
            resk.Typ = CInt(rs.WartoscI("typ"))
            otwarcia = otwarcia + wplatadzis - wyplaty
            resk.Zamkniecia = otwarcia
            resk.Wplaty = rs.WartoscS("wplaty")
            resk.Wyplaty = rs.WartoscS("wyplaty")
            resk.Popraw(rs.WartoscI("id"))
            resk.Close()
            rs.Nastepny()
        End While
        rs.Close()
    End Sub
    ''' <summary>
    ''' Date and type are read before anything is removed, because the report recalculation at the
    ''' end needs them once the document is gone. Positions are deleted before the document itself.
    ''' </summary>
    Public Overloads Function Usun(ByVal Id As Long) As Boolean
        Dim poz As New cFinansePoz(mBaza)
        Dim mData As Date
        Dim mTyp As Integer

        Dim rs As New cRekord(mBaza)
        'sprawdz data
        Dim poleczenie As String = "SELECT data,typ FROM  finanse where id= " & Id
        rs.otworzRs(poleczenie)
        mData = rs.WartoscD("data")
        mTyp = CInt(rs.WartoscI("typ"))
        CzyJest(Id)
        poz.Usun(Id)
        Usun(Id, "finanse")

        Dim ktyp As New cTypDok(mBaza)
        ktyp.CzyJest(Typ)
        ktyp.CzyJest(Typ)
        If ktyp.Nr = Nr Then
            ktyp.Nr -= 1
            ktyp.KolejnyNumer(ktyp.Id)
        End If
        'do raportu kasowego/bankowego
        If mTyp = JakiTyp("KW") Or mTyp = JakiTyp("KP") Then
            Raport_kasowy(mData)
        Else
            Raport_bankowy(mData)
        End If
        Return True
    End Function
    Public Sub Nowy()
        Dim sql As String
        Dim sql2 As String
        'sprawdzam czy jest taki rodzaj

        Dim ktyp As New cTypDok(mBaza)
        ' The type is looked up first so its name can be copied into nazwa_dok.
        ktyp.CzyJest(mTyp)

        ' A document without a rate is stored with rate 1.
        If mKurs = 0 Then
            mKurs = 1
        End If

        mNazwa_dok = KonwersjaSql(ktyp.Nazwa)
        ' Without a name nothing is inserted and no report is recalculated, and the caller gets no
        ' signal of this.
        If mNazwa = "" Then

            Exit Sub
        End If
        ' As in cDokHand, columns and values are appended in pairs and must stay in step.
        sql = "insert into finanse("
        sql2 = ") values("
        sql = sql & "typ"
        sql2 = sql2 & "'" & mTyp & "'"
        sql = sql & ",subtyp"
        sql2 = sql2 & ",'" & mSubTyp & "'"
        sql = sql & ",idkontr"
        sql2 = sql2 & ",'" & mIdK & "'"
        'klient 1
        sql = sql & ",nazwak"
        sql2 = sql2 & ",'" & mNazwaK & "'"
        sql = sql & ",indeks"
        sql2 = sql2 & ",'" & mkodK & "'"
        sql = sql & ",ulica"
        sql2 = sql2 & ",'" & mUlica & "'"
        sql = sql & ",kod"
        sql2 = sql2 & ",'" & mKodPoczt & "'"
        sql = sql & ",miasto"
        sql2 = sql2 & ",'" & mMiasto & "'"
        sql = sql & ",nip"
        sql2 = sql2 & ",'" & mNip & "'"
        sql = sql & ",pesel"
        sql2 = sql2 & ",'" & mPesel & "'"
        sql = sql & ",regon"
        sql2 = sql2 & ",'" & mRegon & "'"
        sql = sql & ",krs"
        sql2 = sql2 & ",'" & mKrs & "'"
        sql = sql & ",nip2"
        sql2 = sql2 & ",'" & mNip2 & "'"
        sql = sql & ",nazwa"
        sql2 = sql2 & ",'" & mNazwa & "'"
        sql = sql & ",nazwa_dok"
        sql2 = sql2 & ",'" & mNazwa_dok & "'"
        sql = sql & ",nr"
        sql2 = sql2 & ",'" & mNr & "'"
        sql = sql & ",data"
        sql2 = sql2 & ",'" & mData & "'"
        sql = sql & ",kwota"
        sql2 = sql2 & ",'" & mKwota & "'"
        sql = sql & ",kwota_waluta"
        sql2 = sql2 & ",'" & mKwota_waluta & "'"
        sql = sql & ",rozliczono"
        sql2 = sql2 & ",'" & mRozliczono & "'"
        sql = sql & ",rozliczono_waluta"
        sql2 = sql2 & ",'" & mRozliczono_waluta & "'"
        sql = sql & ",dorozliczenia"
        sql2 = sql2 & ",'" & mDorozliczenia & "'"
        sql = sql & ",dorozliczenia_waluta"
        sql2 = sql2 & ",'" & mDorozliczenia_waluta & "'"
        sql = sql & ",rozlicz"
        sql2 = sql2 & ",'" & mRozlicz & "'"
        sql = sql & ",wystawil"
        sql2 = sql2 & ",'" & mWystawil & "'"
        sql = sql & ",wplacil"
        sql2 = sql2 & ",'" & mWplacil & "'"
        sql = sql & ",opis"
        sql2 = sql2 & ",'" & mOpis & "'"
        sql = sql & ",kasa_id"
        sql2 = sql2 & ",'" & mKasa & "'"
        sql = sql & ",banki_id"
        sql2 = sql2 & ",'" & mBank & "'"
        sql = sql & ",miejsce"
        sql2 = sql2 & ",'" & mMiejsce & "'"

        sql = sql & ",waluta"
        sql2 = sql2 & ",'" & mWaluta & "'"
        sql = sql & ",kurs"
        sql2 = sql2 & ",'" & mKurs & "'"
        sql = sql & ",zdnia"
        sql2 = sql2 & ",'" & mZDnia & "'"
        sql = sql & sql2 & ")"

        mBaza.wykonajSQL(sql)
        If mTyp = JakiTyp("KW") Or mTyp = JakiTyp("KP") Then
            Raport_kasowy(mData)
        Else
            Raport_bankowy(mData)
        End If

    End Sub
    ''' <summary>
    ''' Looks up a document type by its abbreviation and returns its id. Each call creates a new
    ''' cTypDok and queries again.
    ''' </summary>
    Public Function JakiTyp(ByVal typ As String) As Long
        Dim ktyp As New cTypDok(mBaza)
        ktyp.Skrot = typ
        ktyp.CzyJest()
        Return ktyp.Id
    End Function
    Public Sub Popraw(ByVal Id As Long)
        'sprawdzam czy jest taki rodzaj

        Dim ktyp As New cTypDok(mBaza)
        ktyp.CzyJest(mTyp)
        ' Same rule as Nowy: with an empty name there is no update and no recalculation.
        If mNazwa = "" Then
            Exit Sub
        End If
        If mKurs = 0 Then
            mKurs = 1
        End If


        mNazwa_dok = KonwersjaSql(ktyp.Nazwa)
        Dim sql As String

        sql = "update finanse set nazwa='" & mNazwa & "' "
        sql = sql & ",nr='" & mNr & "' "
        sql = sql & ",typ=" & mTyp & " "
        sql = sql & ",subtyp='" & mSubTyp & "'"
        sql = sql & ",idkontr='" & mIdK & "' "
        'klient
        sql = sql & ",nazwak='" & mNazwaK & "' "
        sql = sql & ",indeks='" & mkodK & "' "
        sql = sql & ",ulica='" & mUlica & "' "
        sql = sql & ",kod='" & mKodPoczt & "' "
        sql = sql & ",miasto='" & mMiasto & "' "
        sql = sql & ",nip='" & mNip & "' "
        sql = sql & ",pesel='" & mPesel & "' "
        sql = sql & ",regon='" & mRegon & "' "
        sql = sql & ",krs='" & mKrs & "' "
        sql = sql & ",nip2='" & mNip2 & "' "

        sql = sql & ",nazwa_dok='" & mNazwa_dok & "'"

        sql = sql & ",data='" & mData & "'"
        sql = sql & ",kwota='" & mKwota & "'"
        sql = sql & ",kwota_waluta='" & mKwota_waluta & "'"
        sql = sql & ",rozliczono='" & mRozliczono & "'"
        sql = sql & ",rozliczono_waluta='" & mRozliczono_waluta & "'"
        sql = sql & ",dorozliczenia='" & mDorozliczenia & "'"
        sql = sql & ",dorozliczenia_waluta='" & mDorozliczenia_waluta & "'"
        sql = sql & ",rozlicz='" & mRozlicz & "'"
        sql = sql & ",wystawil='" & mWystawil & "'"
        sql = sql & ",wplacil='" & mWplacil & "'"
        sql = sql & ",opis='" & mOpis & "'"
        sql = sql & ",kasa_id='" & mKasa & "'"
        sql = sql & ",banki_id='" & mBank & "'"
        sql = sql & ",miejsce='" & mMiejsce & "'"

        sql = sql & ",waluta='" & mWaluta & "'"
        sql = sql & ",kurs='" & mKurs & "'"
        sql = sql & ",zdnia='" & mZDnia & "'"
        sql = sql & " where id=" & Id

        ' The date and type the document had are read before the update, as Usun reads them, so
        ' the report it leaves is recalculated too.
        CzyJest(Id)
        Dim staraData As Date = Data
        Dim staryTyp As Long = Typ
        mBaza.wykonajSQL(sql)
        ' The report for the new mData and type and the later reports of that type are
        ' recalculated, then, where the edit moved the document, the same for the old date and type.
        If mTyp = JakiTyp("KW") Or mTyp = JakiTyp("KP") Then
            Raport_kasowy(mData)
        Else
            Raport_bankowy(mData)
        End If
        If staraData <> mData Or staryTyp <> mTyp Then
            If staryTyp = JakiTyp("KW") Or staryTyp = JakiTyp("KP") Then
                Raport_kasowy(staraData)
            Else
                Raport_bankowy(staraData)
            End If
        End If

    End Sub
End Class
