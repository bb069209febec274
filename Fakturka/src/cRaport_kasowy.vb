''' <summary>
''' Reads and writes cash-report rows of the raport_kasowy table through the inherited recordset rs
''' and the database object mBaza. The property getters read the current row of rs, while the
''' setters only fill private fields, so a value just set is not what its getter returns; Nowy and
''' Popraw build their SQL from those fields. Odswierz, Odswierz2 and CzyJest reopen rs, which moves
''' the row the getters read. Usun removes a report together with its financial positions.
''' </summary>
Public Class cRaport_kasowy

    Inherits CDane

    Private mData As Date
    ''' <summary>
    ''' Staging values for Nowy and Popraw; each is filled only by its property setter and otherwise
    ''' keeps its default, so an amount never set is written as 0.
    ''' </summary>
    Private mSaldo, mOtwarcia, mZamkniecia, mWplaty, mWyplaty As Decimal
    Private mTyp As Integer

    Public Property Nazwa() As Object
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value As Object)
            ' The converted name stored in mNazwa is what Nowy, Popraw and CzyJest embed in their
            ' SQL.
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property


    Public Property Data() As Date
        Get
            Return rs.WartoscD("data")
        End Get
        Set(ByVal Value As Date)
            mData = Value
        End Set
    End Property

    Public Property Typ() As Integer
        Get
            Return rs.WartoscI("typ")
        End Get
        Set(ByVal Value As Integer)
            mTyp = Value
        End Set
    End Property

    Public Property Saldo() As Decimal
        Get
            Return rs.WartoscS("saldo")
        End Get
        Set(ByVal Value As Decimal)
            mSaldo = Value
        End Set
    End Property

    Public Property Otwarcia() As Decimal
        Get
            Return rs.WartoscS("otwarcia")
        End Get
        Set(ByVal Value As Decimal)
            mOtwarcia = Value
        End Set
    End Property

    Public Property Zamkniecia() As Decimal
        Get
            Return rs.WartoscS("zamkniecia")
        End Get
        Set(ByVal Value As Decimal)
            mZamkniecia = Value
        End Set
    End Property

    Public Property Wplaty() As Decimal
        Get
            Return rs.WartoscS("wplaty")
        End Get
        Set(ByVal Value As Decimal)
            mWplaty = Value
        End Set
    End Property

    Public Property Wyplaty() As Decimal
        Get
            Return rs.WartoscS("wyplaty")
        End Get
        Set(ByVal Value As Decimal)
            mWyplaty = Value
        End Set
    End Property


    Public Sub New(ByVal baza As Fakturka.cBaza)
        MyBase.New(baza)


    End Sub


    Public Sub Odswierz()
        Dim SQL As String

        ' Sorted by id descending, so the most recently inserted report is the first row.
        SQL = "select * from raport_kasowy order by id desc"
        rs.otworzRs(SQL)

        Poczatek()
    End Sub

    Public Sub Odswierz2()
        Dim SQL As String

        ' Filters on mTyp, which only the Typ setter fills, so Typ must be assigned before
        ' calling; rows come with the latest date first.
        SQL = "select * from raport_kasowy where typ=" & mTyp & " order by data desc"
        rs.otworzRs(SQL)

        Poczatek()
    End Sub

    Public Function CzyJest() As Long
        Dim SQL As String

        ' Returns 0 when no row matches, otherwise the id of the first matching row; matching uses
        ' LIKE, so a name without wildcard characters acts as an equality test.
        CzyJest = 0
        SQL = "select * from raport_kasowy where nazwa like '" & mNazwa & "' "
        rs.otworzRs(SQL)
        If rs.czyKoniec = True Then
            Exit Function
        End If
        CzyJest = rs.WartoscI("id")
    End Function


    Public Function CzyJest(ByVal id As Long) As Long

        Dim SQL As String
        SQL = "select * from raport_kasowy where id=" & id
        rs.otworzRs(SQL)
    End Function

    Public Overloads Function Usun(ByVal Id As Long) As Boolean
        Dim Finanse As cFinansePoz
        ' The report's Id is passed to cFinansePoz.Usun first, and then the raport_kasowy row with
        ' that Id is removed through the inherited Usun(Id, table) overload.
        Finanse = New cFinansePoz(mBaza)

        'usuwanie pozycji finansowych
        Finanse.Usun(Id)

        'usuwanie raportu kasowego
        Usun(Id, "raport_kasowy")
    End Function

    Public Sub Nowy()
        Dim SQL, SQL2 As String

        ' A report with an empty name is never inserted.
        If mNazwa = "" Then
            Exit Sub
        End If
        SQL = "insert into raport_kasowy("
        SQL2 = ") values("
        SQL = SQL & "nazwa"
        SQL2 = SQL2 & "'" & mNazwa & "'"

        SQL = SQL & ",typ"
        ' Every value, numbers and the date included, is written as a quoted string built with &,
        ' so mData and the Decimal amounts take the text form of the current culture.
        SQL2 = SQL2 & ",'" & mTyp & "'"

        SQL = SQL & ",data"
        SQL2 = SQL2 & ",'" & mData & "'"



        SQL = SQL & ",saldo"
        SQL2 = SQL2 & ",'" & mSaldo & "'"

        SQL = SQL & ",otwarcia"
        SQL2 = SQL2 & ",'" & mOtwarcia & "'"

        SQL = SQL & ",zamkniecia"
        SQL2 = SQL2 & ",'" & mZamkniecia & "'"

        SQL = SQL & ",wplaty"
        SQL2 = SQL2 & ",'" & mWplaty & "'"

        SQL = SQL & ",wyplaty"
        SQL2 = SQL2 & ",'" & mWyplaty & "'"


        SQL = SQL & SQL2 & ")"
        mBaza.wykonajSQL(SQL)

    End Sub

    Public Sub Popraw(ByVal Id As Long)
        Dim SQL As String

        ' Unlike Nowy, the update runs even when mNazwa is empty, overwriting all eight columns of
        ' row Id with the staged fields.
        SQL = "update raport_kasowy set nazwa='" & mNazwa & "' "

        SQL = SQL & ",typ='" & mTyp & "'"

        SQL = SQL & ",data='" & mData & "'"

        SQL = SQL & ",saldo='" & mSaldo & "'"

        SQL = SQL & ",otwarcia='" & mOtwarcia & "'"

        SQL = SQL & ",zamkniecia='" & mZamkniecia & "'"

        SQL = SQL & ",wplaty='" & mWplaty & "'"

        SQL = SQL & ",wyplaty='" & mWyplaty & "'"

        SQL = SQL & " where id=" & Id
        mBaza.wykonajSQL(SQL)
    End Sub

End Class
