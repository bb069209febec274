Imports PoleTekstowe

''' <summary>
''' Route records with opis, km and cel follow the same split as the other wrappers. Getters read
''' through rs from the last query, and setters stage values for Nowy and Popraw.
''' </summary>
Public Class cTrasy
    Inherits CDane

    Private mOpis As String
    Private mKm As Long
    Private mCel As String

    Public Property Opis() As String
        Get
            Return rs.Wartosc("opis")
        End Get
        Set(ByVal Value As String)
            mOpis = KonwersjaSql(Value)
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
    Public Property Km() As Long
        Get
            Return rs.WartoscI("km")
        End Get
        Set(ByVal Value As Long)
            mKm = Value
        End Set
    End Property
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    Public Sub Odswierz()
        Dim sql As String = "SELECT * FROM trasy order by opis;"
        rs.otworzRs(sql)
    End Sub
    ''' <summary>
    ''' Kolumna is placed into the where clause as it stands. Kryterium is wrapped in * on both
    ''' sides, and the results are ordered by opis.
    ''' </summary>
    Public Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String)
        Dim sql As String
        sql = "select * from  trasy where " & Kolumna & " like '*" & KonwersjaSql(Kryterium) & "*' order by opis"
        rs.otworzRs(sql)
    End Sub
    ''' <summary>
    ''' This looks the route up by the inherited _mId. When a route is found, rs keeps its row for
    ''' the getters.
    ''' </summary>
    Public Function CzyJest() As Boolean
        Dim czy As Boolean = False
        Dim sql As String
        sql = "SELECT * FROM trasy where id=" & _mId & ";"
        rs.otworzRs(sql)
        'odczyt szukania znaleziony wpis
        If rs.czyKoniec() = False Then
            czy = True
        End If
        Return czy
    End Function
    ''' <summary>
    ''' This overload matches opis exactly, so it can tell whether a description is already in use.
    ''' </summary>
    Public Function CzyJest(ByVal Kod As String) As Boolean
        Dim czy As Boolean = False
        Dim sql As String
        sql = "SELECT * FROM trasy  where opis='" + KonwersjaSql(Kod) + "' ;"
        rs.otworzRs(sql)
        'odczyt szukania znaleziony wpis
        If rs.czyKoniec() = False Then
            czy = True
        End If
        Return czy
    End Function
    ''' <summary>
    ''' The route is deleted without any check, and the function always returns True, including when
    ''' no row had that id.
    ''' </summary>
    Public Function Usun(ByVal Id As Long) As Boolean
        Dim sql As String = " delete from trasy where id=" & Id
        mBaza.wykonajSQL(sql)
        Usun = True
    End Function
    ''' <summary>
    ''' Unlike the other Nowy methods, this one has no empty-name guard, so a route with an empty
    ''' opis can be inserted. km is written unquoted as a number.
    ''' </summary>
    Public Sub Nowy()
        Dim insert As String
        Dim values As String
        insert = "insert into trasy ("
        values = ") values("
        insert += "opis"
        values += "'" + mOpis + "'"
        insert += ",km"
        values += "," & mKm & ""

        insert += ",cel"
        values += ",'" + mCel + "'"
        Dim sql As String
        sql = insert + values + ")"
        mBaza.wykonajSQL(sql)
    End Sub
    ''' <summary>
    ''' All three columns are overwritten, so each of Opis, Km and Cel has to be set before calling.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        Dim sql As String
        sql = "update trasy set opis='" + mOpis + "' "
        sql = sql & ",km=" & mKm & " "
        sql = sql + ",cel='" + mCel + "' "

        sql = sql & " where id=" & Id
        mBaza.wykonajSQL(sql)
    End Sub
End Class
