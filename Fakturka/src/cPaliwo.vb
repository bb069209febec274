''' <summary>
''' Manages rows of the Paliwo table through rs and mBaza. Odswierz and Szukaj load rows ordered by
''' datazak, and the CzyJest overloads look for a row by id or by nrfak, leaving rs on the match so
''' the getters read its columns. The setters only stage values in private fields, which Nowy
''' inserts and Popraw writes to a given id as quoted SQL text. Usun deletes without any check and
''' always returns True.
''' </summary>
Public Class cPaliwo
    Inherits CDane
    Private mOpis As String
    Private mNrfakt As String
    Private mCena As Decimal
    Private mDatazak As DateTime
    Private mIdsam As Long

    Public Property Opis() As String
        Get
            Return rs.Wartosc("opis")
        End Get
        Set(ByVal Value As String)
            mOpis = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Nrfakt() As String
        Get
            ' The property is named Nrfakt, but the column it reads, and that Nowy and Popraw
            ' write, is nrfak.
            Return rs.Wartosc("nrfak")
        End Get
        Set(ByVal Value As String)
            mNrfakt = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Datazak As DateTime
        Get
            Return rs.WartoscD("datazak")
        End Get
        Set(ByVal Value As DateTime)
            mDatazak = Value
        End Set
    End Property
    Public Property Idsam() As Long
        Get
            Return rs.WartoscI("idsam")
        End Get
        Set(ByVal Value As Long)
            mIdsam = Value
        End Set
    End Property

    Public Property Cena() As Decimal
        Get
            Return rs.WartoscS("cena")
        End Get
        Set(ByVal Value As Decimal)
            mCena = Value
        End Set
    End Property
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    Public Sub Odswierz()
        Dim mSql = "SELECT * FROM Paliwo order by datazak;"
        rs.otworzRs(mSql)
    End Sub
    Public Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String)
        Dim mSql As String
        ' Uses the same bracket-and-wildcard pattern as the client search, with no status filter.
        mSql = "select * from  Paliwo where [" & Kolumna.Replace("]", "]]") & "] like '*" & KonwersjaSql(Kryterium) & "*' order by datazak"
        rs.otworzRs(mSql)
    End Sub

    Public Overloads Function CzyJest() As Boolean
        Dim mCzy As Boolean = False
        Dim mSql As String
        mSql = "SELECT * FROM Paliwo where id=" & _mId & ";"
        rs.otworzRs(mSql)
        If Not rs.czyKoniec Then
            mCzy = True
        End If
        Return mCzy
    End Function

    Public Overloads Function CzyJest(ByVal Kod As String) As Boolean
        Dim mCzy As Boolean = False
        Dim mSql As String
        mSql = "SELECT * FROM Paliwo  where nrfak='" & KonwersjaSql(Kod) & "' ;"
        rs.otworzRs(mSql)
        If Not rs.czyKoniec Then
            mCzy = True
        End If
        Return mCzy
    End Function
    Public Overloads Function Usun(ByVal Id As Long) As Boolean
        Dim mSql As String
        mSql = " delete from Paliwo where id=" & Id
        mBaza.wykonajSQL(mSql)
        Return True
    End Function

    ''' <summary>
    ''' Inserts a row on every call, with no check on empty fields: unset strings go in as empty
    ''' text and unset cena or idsam as 0. It uses wykonajSQL, so no new id is kept.
    ''' </summary>
    Public Overloads Sub Nowy()

        Dim mSql As String
        Dim mWartosci As String
        mSql = "insert into Paliwo ("
        mWartosci = ") values("
        mSql &= "Opis"
        mWartosci &= "'" & mOpis & "'"
        mSql &= ",cena"
        mWartosci &= ",'" & mCena & "'"

        mSql &= ",nrfak"
        mWartosci &= ",'" & mNrfakt & "'"
        mSql &= ",datazak"
        ' The date here, and cena above, are turned into text by the current culture before
        ' quoting.
        mWartosci &= ",'" & mDatazak & "'"

        mSql &= ",idsam"
        mWartosci &= ",'" & mIdsam & "'"

        mSql &= mWartosci & ")"
        mBaza.wykonajSQL(mSql)
    End Sub
    ''' <summary>
    ''' Overwrites all five staged columns of the row with the given Id, so every property should be
    ''' set first.
    ''' </summary>
    Public Overloads Sub Popraw(ByVal Id As Long)
        Dim mSql As String
        mSql = "update Paliwo set Opis='" & mOpis & "' "

        mSql &= ",cena='" & mCena & "' "

        mSql &= ",nrfak='" & mNrfakt & "' "

        mSql &= ",datazak='" & mDatazak & "' "

        mSql &= ",idsam='" & mIdsam & "' "

        mSql &= " where id=" & Id
        mBaza.wykonajSQL(mSql)
    End Sub
End Class
