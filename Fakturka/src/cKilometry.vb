''' <summary>
''' Keeps a log of trips in table kilometry: route, purpose, value, day, distance and a link to
''' idsam. The getters read the current row of the inherited rs through the typed readers WartoscS,
''' WartoscD and WartoscI. The setters stage values that Nowy and Popraw write through mBaza.
''' Odswierz, Szukaj and both CzyJest overloads each reopen the shared rs, replacing what the
''' getters read. Unlike the other classes, Nowy and Popraw have no name check, so they always run.
''' </summary>
Public Class cKilometry
    Inherits Fakturka.CDane
    Private mTrasa As String
    Private mCel As String
    Private mWartosc As Decimal
    ''' <summary>
    ''' Dates, numbers and the amount are kept in their own types and turned into text only when the
    ''' SQL is built.
    ''' </summary>
    Private mDzien As Date
    Private mKm As Long
    Private mIdsam As Long

    Public Property Trasa() As String
        Get
            Return rs.Wartosc("trasa")
        End Get

        Set(ByVal Value As String)
            mTrasa = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Cel() As String
        Get
            Return rs.Wartosc("cel")
        End Get

        Set(ByVal Value As String)
            mCel = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Dzien() As Date
        Get
            Return rs.WartoscD("dzien")
        End Get

        Set(ByVal Value As Date)
            mDzien = Value
        End Set
    End Property
    ''' <summary>
    ''' Read back through WartoscI although the field is a Long. CzyJest(Kod) compares this column
    ''' with a quoted string.
    ''' </summary>
    Public Property Idsam() As Long
        Get
            Return rs.WartoscI("idsam")
        End Get

        Set(ByVal Value As Long)
            mIdsam = Value
        End Set
    End Property
    Public Property Km() As Long
        Get
            Return rs.WartoscI("km")
        End Get

        Set(ByVal Value As Long)
            mKm = Value
        End Set
    End Property
    Public Property Wartosc() As Decimal
        Get
            Return rs.WartoscS("wartosc")
        End Get

        Set(ByVal Value As Decimal)
            mWartosc = Value
        End Set
    End Property

    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    ''' <summary>
    ''' Loads every trip ordered by dzien, oldest first. Unlike the other classes, it does not call
    ''' Poczatek afterwards.
    ''' </summary>
    Public Sub Odswierz()
        Dim sql As String
        sql = "SELECT * FROM kilometry order by dzien;"
        rs.otworzRs(sql)
    End Sub
    ''' <summary>
    ''' Same search pattern as handlowiec: Kolumna goes in unescaped, and the criterion is escaped
    ''' and wrapped in '*' on both sides, with the results ordered by dzien.
    ''' </summary>
    Public Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String)
        Dim sql As String
        sql = "select * from  kilometry where " + Kolumna + " like '*" & KonwersjaSql(Kryterium) & "*' order by dzien"
        rs.otworzRs(sql)
    End Sub
    Public Function CzyJest() As Boolean
        Dim sql As String
        CzyJest = False
        sql = "SELECT * FROM kilometry where id=" & _mId & ";"
        rs.otworzRs(sql)
        If rs.czyKoniec = False Then
            CzyJest = True
        End If
    End Function
    ''' <summary>
    ''' Tests whether any trip refers to the given idsam. Kod is escaped and compared as a quoted
    ''' value.
    ''' </summary>
    Public Function CzyJest(ByVal Kod As String) As Boolean
        Dim sql As String
        CzyJest = False
        sql = "SELECT * FROM kilometry  where idsam='" + KonwersjaSql(Kod) + "' ;"
        rs.otworzRs(sql)
        If rs.czyKoniec = False Then
            CzyJest = True
        End If
    End Function
    ''' <summary>
    ''' Deletes unconditionally, because no other table is checked first, and always returns True.
    ''' </summary>
    Public Function Usun(ByVal Id As Long) As Boolean
        Dim sql As String
        sql = " delete from kilometry where id=" & Id
        Me.mBaza.wykonajSQL(sql)
        Usun = True
    End Function
    ''' <summary>
    ''' Every value, including numbers and the date, is sent in quotes. &amp; formats mDzien and
    ''' mWartosc with the current culture. An unset mDzien is Date's default value and is written as
    ''' such, and unset numbers are written as '0'.
    ''' </summary>
    Public Sub Nowy()
        Dim sqlOne As String
        Dim sqlTwo As String
        sqlOne = "insert into kilometry ("
        sqlTwo = ") values("
        sqlOne = sqlOne + "trasa"
        sqlTwo = sqlTwo + "'" + mTrasa + "'"
        sqlOne = sqlOne + ",wartosc"
        sqlTwo = sqlTwo & ",'" & mWartosc & "'"
        sqlOne = sqlOne + ",cel"
        sqlTwo = sqlTwo + ",'" + mCel + "'"
        sqlOne = sqlOne + ",dzien"
        sqlTwo = sqlTwo & ",'" & mDzien & "'"
        sqlOne = sqlOne + ",km"
        sqlTwo = sqlTwo & ",'" & mKm & "'"
        sqlOne = sqlOne + ",idsam"
        sqlTwo = sqlTwo & ",'" & mIdsam & "'"
        Me.mBaza.wykonajSQL(sqlOne + sqlTwo + ")")
    End Sub
    ''' <summary>
    ''' Rewrites all six columns of the row with the given Id from the staged fields. Any that were
    ''' not set carry their defaults: empty text, 0 or the default Date.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        Dim sql As String
        sql = "update kilometry set trasa='" + mTrasa + "' "
        sql = sql & ",wartosc='" & mWartosc & "' "
        sql = sql + ",cel='" + mCel + "' "
        sql = sql & ",dzien='" & mDzien & "' "
        sql = sql & ",km='" & mKm & "' "
        sql = sql & ",idsam='" & mIdsam & "' "
        sql = sql & " where id=" & Id
        Me.mBaza.wykonajSQL(sql)
    End Sub

End Class
