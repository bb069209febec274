Imports System.Data.OleDb

''' <summary>
''' Represents rows of the klienci table. The getters read the current record of rs, while the
''' setters only stage values in the private fields below, which Nowy and Popraw then write as
''' literal SQL. Reading a property right after setting it therefore still shows the database value,
''' not the staged one.
''' </summary>
Public Class cKontrahent
    Inherits CDane
    Private mIndeks As String
    Private mUlica As String
    Private mKodPoczt As String
    Private mMiejscowosc As String
    Private mNip As String
    Private mPesel As String
    Private mNip2 As String
    Private mRegon As String
    Private mOsoba As String
    Private mTel As String
    Private mBank As String
    Private mNr As String
    Private mHandlowiec As Long
    Private mKontakt As String
    Private mEmail As Object
    Private mOdbiorca As String
    Private mOdbiorca2 As String
    Private mUlicaOd As String
    Private mKodPocztowyOd As String
    Private mMiejscowoscOd As String
    Private mOpis As String
    Private mAktualizacja As DateTime
    Private mObcy As Long
    Private mId_insert As Long
    Private mStatus As Long
    Private mKrs As String
    Private mRabat As Decimal
    Private mTermin As String
    ''' <summary>
    ''' Holds the value that mBaza.wykonajSQLinsert returned in the last Nowy call. It stays 0 until
    ''' Nowy runs or the setter assigns it.
    ''' </summary>
    Public Property Id_insert() As Long
        Get
            Return mId_insert
        End Get
        Set(ByVal value As Long)
            mId_insert = value
        End Set
    End Property

    Public Property Termin() As String
        Get
            Return rs.Wartosc("termin")
        End Get
        Set(ByVal value As String)
            mTermin = value
        End Set
    End Property


    Public Property Krs() As String
        Get
            Return rs.Wartosc("krs")
        End Get
        Set(ByVal value As String)
            mKrs = value
        End Set
    End Property

    Public Property Rabat() As Decimal
        Get
            Return rs.WartoscS("rabat")
        End Get
        Set(ByVal value As Decimal)
            mRabat = value
        End Set
    End Property


    ''' <summary>
    ''' Odswierz, both CzyJest overloads and Szukaj only see rows with status 0. Usun sets status 1
    ''' on a client still linked to documents, which hides it. Popraw writes mStatus back, but Nowy
    ''' always inserts 0.
    ''' </summary>
    Public Property Status() As Long
        Get
            Return rs.WartoscI("status")
        End Get
        Set(ByVal value As Long)
            mStatus = value
        End Set
    End Property

    Public Property Obcy() As Long
        Get
            Return rs.WartoscI("obcy")
        End Get
        Set(ByVal value As Long)
            mObcy = value
        End Set
    End Property


    Public Property Opis() As String
        Get
            Return rs.Wartosc("opis")
        End Get
        Set(ByVal value As String)
            mOpis = KonwersjaSql(value)
        End Set
    End Property

    ''' <summary>
    ''' mNazwa gates both Nowy and Popraw: while it is empty, neither one touches the database.
    ''' </summary>
    Public Overloads Property Nazwa As Object
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal value As Object)
            mNazwa = KonwersjaSql(value)
            ' Setting a name also stages status 0 through the Status setter. A following Popraw
            ' therefore stores 0 and makes a hidden client visible again.
            Status = 0
        End Set
    End Property

    Public Property Odbiorca As String
        Get
            Return rs.Wartosc("odbiorca")
        End Get
        Set(ByVal Value As String)
            mOdbiorca = KonwersjaSql(Value)
        End Set
    End Property

    ''' <summary>
    ''' Nothing stamps this automatically. Nowy and Popraw write whatever was last set, and an unset
    ''' field is the DateTime default value turned into text.
    ''' </summary>
    Public Property Aktualizacja As DateTime
        Get
            Return rs.WartoscD("aktualizacja")
        End Get
        Set(ByVal value As DateTime)
            mAktualizacja = value
        End Set
    End Property

    Public Property Odbiorca2 As String
        Get
            Return rs.Wartosc("odbiorca2")
        End Get
        Set(ByVal Value As String)
            mOdbiorca2 = KonwersjaSql(Value)
        End Set
    End Property

    Public Property UlicaOd As String
        Get
            Return rs.Wartosc("ulicaod")
        End Get
        Set(ByVal Value As String)
            mUlicaOd = KonwersjaSql(Value)
        End Set
    End Property

    Public Property KodPocztowyOd As String
        Get
            Return rs.Wartosc("kodpocztowyod")
        End Get
        Set(ByVal Value As String)
            mKodPocztowyOd = KonwersjaSql(Value)
        End Set
    End Property

    Public Property MiejscowoscOd As String
        Get
            Return rs.Wartosc("miejscowoscod")
        End Get
        Set(ByVal Value As String)
            mMiejscowoscOd = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Kontakt As String
        Get
            Return rs.Wartosc("kontakt")
        End Get
        Set(ByVal Value As String)
            mKontakt = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Email As String
        Get
            Return rs.Wartosc("email")
        End Get
        Set(ByVal Value As String)
            mEmail = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Indeks() As String
        Get
            Return rs.Wartosc("indeks")
        End Get
        Set(ByVal Value As String)
            mIndeks = KonwersjaSql(Value)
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

    Public Property Ulica() As String
        Get
            Return rs.Wartosc("ulica")
        End Get
        Set(ByVal Value As String)
            mUlica = KonwersjaSql(Value)
        End Set
    End Property

    Public Property KodPoczt() As String
        Get
            Return rs.Wartosc("kodpoczt")
        End Get
        Set(ByVal Value As String)
            mKodPoczt = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Handlowiec() As Long
        Get
            Return rs.WartoscI("handlowiec")
        End Get
        Set(ByVal Value As Long)
            mHandlowiec = Value
        End Set
    End Property
    Public Property Miejscowosc() As String
        Get
            Return rs.Wartosc("miejscowosc")
        End Get
        Set(ByVal Value As String)
            mMiejscowosc = KonwersjaSql(Value)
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

    Public Property Nip2() As String
        Get
            Return rs.Wartosc("nip2")
        End Get
        Set(ByVal Value As String)
            mNip2 = KonwersjaSql(Value)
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

    Public Property Tel() As String
        Get
            Return rs.Wartosc("tel")
        End Get
        Set(ByVal Value As String)
            mTel = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Bank() As String
        Get
            Return rs.Wartosc("bank")
        End Get
        Set(ByVal Value As String)
            mBank = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Nr() As String
        Get
            Return rs.Wartosc("nr")
        End Get
        Set(ByVal Value As String)
            mNr = KonwersjaSql(Value)
        End Set
    End Property
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub

    ''' <summary>
    ''' Loads every visible client, sorted by nazwa, into rs and then calls Poczatek. The getters
    ''' read from whichever record that leaves current.
    ''' </summary>
    Public Sub Odswierz()
        Dim mSql = "select * from klienci where status=0 order by nazwa"
        rs.otworzRs(mSql)
        Poczatek()
    End Sub

    ''' <summary>
    ''' Looks up the id held in _mId among visible clients. Opening the query replaces rs, so after
    ''' True the getters return that client's columns. For example, _mId 7 builds "select * from
    ''' klienci where status=0 and id=7".
    ''' </summary>
    Public Function CzyJest() As Boolean
        Dim mCzy As Boolean = False
        Dim mSql As String
        mSql = "select * from klienci where status=0 and id=" & _mId
        rs.otworzRs(mSql)
        If Not rs.czyKoniec Then
            mCzy = True
        End If
        Return mCzy
    End Function

    ''' <summary>
    ''' Does the same check keyed on indeks, with kod passed through KonwersjaSql before quoting. A
    ''' status 1 row is not found, so an indeks used only by a hidden client returns False.
    ''' </summary>
    Public Function CzyJest(ByVal kod As String) As Boolean
        Dim mCzy As Boolean = False
        Dim mSql As String
        mSql = "select * from klienci where status=0 and indeks='" & KonwersjaSql(kod) & "'"
        rs.otworzRs(mSql)
        If Not rs.czyKoniec Then
            mCzy = True
        End If
        Return mCzy
    End Function

    ''' <summary>
    ''' Removes a client in two ways. With no dok row whose idkontr equals Id, the client is deleted
    ''' at once without asking. Otherwise the user is asked: Yes sets status 1, and No returns False
    ''' and changes nothing.
    ''' </summary>
    Public Function Usun(ByVal Id As Long) As Boolean
        Dim mSql As String
        mSql = "select id from dok where idkontr=" & Id
        ' From here on, rs holds this dok query, so the property getters no longer read a klienci
        ' row until another query reopens rs.
        rs.otworzRs(mSql)
        If rs.czyKoniec() Then
            mSql = " delete from klienci where id=" & Id
            mBaza.wykonajSQL(mSql)
            Return True
        End If
        If MessageBox.Show("Czy jesteś pewien? Kontrahent jest powiązany z dokumentem.", "Pytanie", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            mSql = " update klienci set status=1 where id=" & Id
            mBaza.wykonajSQL(mSql)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Kolumna goes in brackets with any ] doubled, and Kryterium is passed through KonwersjaSql
    ''' and wrapped in the * wildcard of like. For example, Kryterium "abc" with Kolumna
    ''' "miejscowosc" gives "[miejscowosc] like '*abc*' order by nazwa". Unlike Odswierz, this does
    ''' not call Poczatek.
    ''' </summary>
    Public Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String)
        Dim mSql As String
        mSql = "select * from klienci where status=0 and [" & Kolumna.Replace("]", "]]") & "] like '*" & KonwersjaSql(Kryterium) & "*' order by nazwa"
        rs.otworzRs(mSql)
    End Sub

    ''' <summary>
    ''' Builds the column list and the value list in parallel and joins them at the end, so each
    ''' column must be appended in the same position as its value. Every value, numbers and dates
    ''' included, is sent as quoted text, and string fields never set contribute empty text.
    ''' </summary>
    Public Sub Nowy()
        ' Without a name, no row is inserted and Id_insert keeps its previous value.
        If mNazwa = "" Then Exit Sub
        Dim mSql As String
        Dim mWartosci As String
        mSql = "insert into klienci("
        mWartosci = ") values("

        mSql &= "nazwa"
        mWartosci &= "'" & mNazwa & "'"

        mSql &= ",indeks"
        mWartosci &= ",'" & mIndeks & "'"

        mSql &= ",ulica"
        mWartosci &= ",'" & mUlica & "'"

        mSql &= ",kodpoczt"
        mWartosci &= ",'" & mKodPoczt & "'"

        mSql &= ",miejscowosc"
        mWartosci &= ",'" & mMiejscowosc & "'"

        mSql &= ",nip"
        mWartosci &= ",'" & mNip & "'"

        mSql &= ",pesel"
        mWartosci &= ",'" & mPesel & "'"

        mSql &= ",nip2"
        mWartosci &= ",'" & mNip2 & "'"

        mSql &= ",regon"
        mWartosci &= ",'" & mRegon & "'"

        mSql &= ",osoba"
        mWartosci &= ",'" & mOsoba & "'"

        mSql &= ",tel"
        mWartosci &= ",'" & mTel & "'"

        mSql &= ",email"
        mWartosci += ",'" & mEmail & "'"

        mSql &= ",bank"
        mWartosci &= ",'" & mBank & "'"

        mSql &= ",nr"
        mWartosci &= ",'" & mNr & "'"

        mSql &= ",kontakt"
        mWartosci &= ",'" & mKontakt & "'"

        mSql &= ",odbiorca"
        mWartosci &= ",'" & mOdbiorca & "'"

        mSql &= ",aktualizacja"
        ' This date, and rabat below, are turned into text using the current culture, so what is
        ' sent follows the machine's date and decimal separator settings.
        mWartosci &= ",'" & mAktualizacja & "'"

        mSql &= ",odbiorca2"
        mWartosci &= ",'" & mOdbiorca2 & "'"

        mSql &= ",ulicaod"
        mWartosci &= ",'" & mUlicaOd & "'"

        mSql &= ",kodpocztowyod"
        mWartosci &= ",'" & mKodPocztowyOd & "'"

        ' obcy is listed only when it is positive; with 0 or less the column is left out of the
        ' insert. Popraw never writes obcy.
        If mObcy > 0 Then
            mSql &= ",obcy"
            mWartosci &= ",'" & mObcy & "'"
        End If

        mSql &= ",miejscowoscod"
        mWartosci &= ",'" & mMiejscowoscOd & "'"

        mSql &= ",handlowiec"
        mWartosci &= ",'" & mHandlowiec & "'"

        mSql &= ",opis"
        mWartosci &= ",'" & mOpis & "'"

        mSql &= ",krs"
        mWartosci &= ",'" & mKrs & "'"

        mSql &= ",rabat"
        mWartosci &= ",'" & mRabat & "'"

        mSql &= ",termin"
        mWartosci &= ",'" & mTermin & "'"

        mSql &= ",status"
        ' A new client always starts with status 0, whatever Status was set to.
        mWartosci &= ",'" & 0 & "'"


        ' Produces "insert into klienci(nazwa,...,status) values('...',...,'0')".
        mSql &= mWartosci & ")"
        mId_insert = mBaza.wykonajSQLinsert(mSql)
    End Sub

    ''' <summary>
    ''' Overwrites every staged column of the row whose id is passed in; it does not use _mId.
    ''' Fields not set since construction write empty text, or 0 for numeric fields, so every
    ''' property should be set before calling.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        If mNazwa = "" Then Exit Sub
        Dim mSql As String
        mSql = "update klienci set nazwa='" & mNazwa & "' "

        mSql &= ",indeks='" & mIndeks & "' "

        mSql &= ",ulica='" & mUlica & "' "

        mSql &= ",kodpoczt='" & mKodPoczt & "' "

        mSql &= ",miejscowosc='" & mMiejscowosc & "' "

        mSql &= ",nip='" & mNip & "' "

        mSql &= ",pesel='" & mPesel & "' "

        mSql &= ",nip2='" & mNip2 & "' "

        mSql &= ",regon='" & mRegon & "' "

        mSql &= ",osoba='" & mOsoba & "' "

        mSql &= ",tel='" & mTel & "' "

        mSql += ",email='" & mEmail & "' "

        mSql &= ",bank='" & mBank & "' "

        mSql &= ",nr='" & mNr & "' "

        mSql &= ",kontakt='" & mKontakt & "' "

        mSql &= ",odbiorca='" & mOdbiorca & "' "

        mSql &= ",odbiorca2='" & mOdbiorca2 & "' "

        mSql &= ",ulicaod='" & mUlicaOd & "' "

        mSql &= ",aktualizacja='" & mAktualizacja & "' "

        mSql &= ",opis='" & mOpis & "' "

        mSql &= ",kodpocztowyod='" & mKodPocztowyOd & "' "

        mSql &= ",miejscowoscod='" & mMiejscowoscOd & "' "

        mSql &= ",handlowiec='" & mHandlowiec & "' "

        mSql &= ",krs='" & mKrs & "' "

        mSql &= ",termin='" & mTermin & "' "

        mSql &= ",rabat='" & mRabat & "' "

        ' mStatus is 0 unless Status was set, and setting Nazwa resets it to 0.
        mSql &= ",status='" & mStatus & "' "

        mSql &= " where id=" & Id
        mBaza.wykonajSQL(mSql)
    End Sub
End Class
