''' <summary>
''' Reads and writes rows of the nota table through the recordset rs and connection mBaza inherited
''' from CDane. Property getters read columns of rs's current row, while setters only fill private
''' fields. Nowy and Popraw turn those fields into insert and update SQL, so a value that has been
''' set is not returned by its getter until it is saved and read again. Odswierz, both CzyJest
''' overloads and Usun move rs, and the getters then read whichever row it is on. Usun also uses
''' cTypDok to lower a document-type counter when the deleted note carries that type's current
''' number.
''' </summary>
Public Class cNota
    Inherits CDane
    ''' <summary>
    ''' mNr through mTresc_k hold the values that Nowy and Popraw write. No getter reads them,
    ''' because the getters read rs instead.
    ''' </summary>
    Private mNr As Long
    Private mTyp As Long
    Private mNabywca As String
    Private mUlica As String
    Private mKod As String
    Private mMiasto As String
    Private mNip As String
    Private mPesel As String
    Private mSprzedawca As String
    Private mUlicaS As String
    Private mKodS As String
    Private mMiastoS As String
    Private mNipS As String
    Private mMiejsce As String
    ''' <summary>
    ''' A date field that is never set keeps DateTime's default value, and Nowy and Popraw still
    ''' write it.
    ''' </summary>
    Private mData As DateTime
    Private mSprzedaz As DateTime
    Private mWystawienie As DateTime
    Private mNumer As String
    Private mTresc_p As String
    Private mTresc_k As String
    ''' <summary>
    ''' Nowy sets this from the result of wykonajSQLinsert, so Id_insert gives the new row's id
    ''' after an insert.
    ''' </summary>
    Private mId_insert As Long


    Public Property Id_insert() As Long
        Get
            Return mId_insert
        End Get
        Set(ByVal value As Long)
            mId_insert = value
        End Set
    End Property

    ''' <summary>
    ''' WartoscI reads the column from rs's current row. Nr therefore reflects the row last opened
    ''' by Odswierz, CzyJest or Usun, not a value just assigned.
    ''' </summary>
    Public Property Nr() As Long
        Get
            Return rs.WartoscI("nr")
        End Get
        Set(ByVal Value As Long)
            mNr = Value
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

    ''' <summary>
    ''' Overloads hides the inherited Nazwa by signature. The setter writes mNazwa, which CzyJest,
    ''' Nowy and Popraw all read, and an empty mNazwa makes Nowy and Popraw do nothing.
    ''' </summary>
    Public Overloads Property Nazwa As Object
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value As Object)
            mNazwa = KonwersjaSql(Value)

        End Set
    End Property

    Public Property Nabywca() As String
        Get
            Return rs.Wartosc("Nabywca")
        End Get
        Set(ByVal Value As String)
            mNabywca = KonwersjaSql(Value)
        End Set
    End Property


    Public Property Ulica() As String
        Get
            Return rs.Wartosc("Ulica")
        End Get
        Set(ByVal Value As String)
            mUlica = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Miejsce As String
        Get
            Return rs.Wartosc("miejsce")
        End Get
        Set(ByVal Value As String)
            mMiejsce = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Kod() As String
        Get
            Return rs.Wartosc("Kod")
        End Get
        Set(ByVal Value As String)
            mKod = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Miasto() As String
        Get
            Return rs.Wartosc("Miasto")
        End Get
        Set(ByVal Value As String)
            mMiasto = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Nip() As String
        Get
            Return rs.Wartosc("Nip")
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

    Public Property Sprzedawca() As String
        Get
            Return rs.Wartosc("Sprzedawca")
        End Get
        Set(ByVal Value As String)
            mSprzedawca = KonwersjaSql(Value)
        End Set
    End Property

    ''' <summary>
    ''' WartoscD reads the date from the current row, and the setter keeps the value only in mData.
    ''' </summary>
    Public Property Data As DateTime
        Get
            Return rs.WartoscD("Data")
        End Get
        Set(ByVal Value As DateTime)
            mData = Value
        End Set
    End Property

    Public Property Sprzedaz As DateTime
        Get
            Return rs.WartoscD("Sprzedaz")
        End Get
        Set(ByVal Value As DateTime)
            mSprzedaz = Value
        End Set
    End Property

    Public Property Wystawienie As DateTime
        Get
            Return rs.WartoscD("Wystawienie")
        End Get
        Set(ByVal Value As DateTime)
            mWystawienie = Value
        End Set
    End Property



    Public Property UlicaS() As String
        Get
            Return rs.Wartosc("UlicaS")
        End Get
        Set(ByVal Value As String)
            mUlicaS = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Numer() As String
        Get
            Return rs.Wartosc("Numer")
        End Get
        Set(ByVal Value As String)
            mNumer = KonwersjaSql(Value)
        End Set
    End Property

    Public Property KodS() As String
        Get
            Return rs.Wartosc("KodS")
        End Get
        Set(ByVal Value As String)
            mKodS = KonwersjaSql(Value)
        End Set
    End Property
    Public Property MiastoS() As String
        Get
            Return rs.Wartosc("MiastoS")
        End Get
        Set(ByVal Value As String)
            mMiastoS = KonwersjaSql(Value)
        End Set
    End Property
    Public Property NipS() As String
        Get
            Return rs.Wartosc("NipS")
        End Get
        Set(ByVal Value As String)
            mNipS = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Tresc_p() As String
        Get
            Return rs.Wartosc("Tresc_p")
        End Get
        Set(ByVal Value As String)
            mTresc_p = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Tresc_k() As String
        Get
            Return rs.Wartosc("Tresc_k")
        End Get
        Set(ByVal Value As String)
            mTresc_k = KonwersjaSql(Value)
        End Set
    End Property
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    ''' <summary>
    ''' Sorting by id descending puts the newest notes first. Poczatek is then called on the rows
    ''' just opened.
    ''' </summary>
    Public Sub Odswierz()
        Dim mSql = "select * from nota order by id desc"
        rs.otworzRs(mSql)
        Poczatek()
    End Sub

    ''' <summary>
    ''' Matches on mNazwa with LIKE, so Nazwa must be set first. If no row matches, 0 is returned.
    ''' Otherwise rs stays on the first match, its id is returned, and the getters then read that
    ''' note.
    ''' </summary>
    Public Function CzyJest() As Long
        Dim mSql = "select * from nota where nazwa like '" & mNazwa & "' "
        rs.otworzRs(mSql)
        If rs.czyKoniec() = True Then Return 0
        Return rs.WartoscI("id")
    End Function
    ''' <summary>
    ''' Opens rs on the note with this id, so getters such as Typ and Nr then read that note. Usun
    ''' relies on this.
    ''' </summary>
    Public Function CzyJest(id As Long) As Long
        Dim mVar As Long
        Dim mSql = "select * from nota where id=" & id
        rs.otworzRs(mSql)
        Return mVar
    End Function

    ''' <summary>
    ''' Loads the note, then loads its document type through cTypDok using the note's Typ. If the
    ''' type's Nr equals the note's Nr, the note is deleted, the type's Nr is lowered by one,
    ''' KolejnyNumer is called and True is returned. Otherwise the note is deleted and False is
    ''' returned. Example: with a type Nr of 7 and a note Nr of 7, the result is True and the type's
    ''' Nr becomes 6. With a note Nr of 5, the result is False and the type's Nr stays 7.
    ''' </summary>
    Public Function Usun(ByVal Id As Long) As Boolean
        ' This call must come first, because Typ and Nr below read rs and this call puts rs on the
        ' note.
        CzyJest(Id)
        Dim mTypDok = New cTypDok(mBaza)
        mTypDok.CzyJest(Typ)
        If mTypDok.Nr = Nr Then
            MyBase.Usun(Id, "nota")
            mTypDok.Nr = mTypDok.Nr - 1
            mTypDok.KolejnyNumer(mTypDok.Id)

            Return True
        End If
        MyBase.Usun(Id, "nota")
        Return False
    End Function

    ''' <summary>
    ''' Returns without inserting if mNazwa is empty. The column list and the value list are built
    ''' side by side, so each column added to mSql needs its value added to mWartosci at the same
    ''' position.
    ''' </summary>
    Public Overloads Sub Nowy()
        If mNazwa = "" Then Exit Sub

        Dim mSql As String
        Dim mWartosci As String
        mSql = "insert into nota("
        mWartosci = ") values("
        mSql &= "nazwa"
        mWartosci &= "'" & mNazwa & "'"
        mSql &= ",nr"
        ' Numbers are quoted like text here. Popraw quotes nr the same way but writes typ
        ' unquoted.
        mWartosci &= ",'" & mNr & "'"
        mSql &= ",typ"
        mWartosci &= ",'" & mTyp & "'"
        mSql &= ",nabywca"
        mWartosci &= ",'" & mNabywca & "'"
        mSql &= ",ulica"
        mWartosci &= ",'" & mUlica & "'"
        mSql &= ",kod"
        mWartosci &= ",'" & mKod & "'"
        mSql &= ",miasto"
        mWartosci &= ",'" & mMiasto & "'"
        mSql &= ",nip"
        mWartosci &= ",'" & mNip & "'"
        mSql &= ",pesel"
        mWartosci &= ",'" & mPesel & "'"
        mSql &= ",sprzedawca"
        mWartosci &= ",'" & mSprzedawca & "'"
        mSql &= ",ulicas"
        mWartosci &= ",'" & mUlicaS & "'"
        mSql &= ",kods"
        mWartosci &= ",'" & mKodS & "'"
        mSql &= ",miastos"
        mWartosci &= ",'" & mMiastoS & "'"
        mSql &= ",nips"
        mWartosci &= ",'" & mNipS & "'"
        mSql &= ",miejsce"
        mWartosci &= ",'" & mMiejsce & "'"
        mSql &= ",data"
        ' Dates become text through implicit conversion, which uses the current culture's date
        ' format.
        mWartosci &= ",'" & mData & "'"
        mSql &= ",numer"
        mWartosci &= ",'" & mNumer & "'"
        mSql &= ",sprzedaz"
        mWartosci &= ",'" & mSprzedaz & "'"
        mSql &= ",wystawienie"
        mWartosci &= ",'" & mWystawienie & "'"
        mSql &= ",tresc_p"
        mWartosci &= ",'" & mTresc_p & "'"
        mSql &= ",tresc_k"
        mWartosci &= ",'" & mTresc_k & "'"
        mSql &= mWartosci & ")"
        ' The id returned by wykonajSQLinsert is stored so that Id_insert can return it.
        mId_insert = mBaza.wykonajSQLinsert(mSql)
    End Sub
    ''' <summary>
    ''' Uses the same empty-name guard as Nowy. Every column is written, so fields never set on this
    ''' object write empty text, zero or DateTime's default value.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        If mNazwa = "" Then Exit Sub
        Dim mSql As String
        mSql = "update nota set nazwa='" & mNazwa & "' "
        mSql &= ",nr='" & mNr & "' "
        mSql &= ",typ=" & mTyp & " "
        mSql &= ",nabywca='" & mNabywca & "'"
        mSql &= ",ulica='" & mUlica & "'"
        mSql &= ",kod='" & mKod & "'"
        mSql &= ",miasto='" & mMiasto & "'"
        mSql &= ",nip='" & mNip & "'"
        mSql &= ",pesel='" & mPesel & "'"
        mSql &= ",sprzedawca='" & mSprzedawca & "'"
        mSql &= ",ulicas='" & mUlicaS & "'"
        mSql &= ",kods='" & mKodS & "'"
        mSql &= ",miastos='" & mMiastoS & "'"
        mSql &= ",nips='" & mNipS & "'"
        mSql &= ",miejsce='" & mMiejsce & "'"
        mSql &= ",data='" & mData & "'"
        mSql &= ",numer='" & mNumer & "'"
        mSql &= ",sprzedaz='" & mSprzedaz & "'"
        mSql &= ",wystawienie='" & mWystawienie & "'"
        mSql &= ",tresc_p='" & mTresc_p & "'"
        mSql &= ",tresc_k='" & mTresc_k & "'"
        ' Only the row with this id is changed.
        mSql &= " where id=" & Id
        mBaza.wykonajSQL(mSql)
    End Sub
End Class
