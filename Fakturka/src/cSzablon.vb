Imports PoleTekstowe

''' <summary>
''' Each template is identified by its typ rather than its id. Zapisz treats typ as the key, and
''' CzyJest(typ) looks a template up by it. Property getters read columns through rs, while setters
''' only fill private fields that Zapisz writes out.
''' </summary>
Public Class cSzablon
    Inherits CDane
    ''' <summary>
    ''' The property is untyped, so it is Object. The setter stores into mNazwa, which this class
    ''' does not declare. The getter never reads mNazwa, so a value that was set is not read back
    ''' until it has been saved and queried again.
    ''' </summary>
    Public Property Nazwa()
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value)
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property
    Private mTresc As String
    Public Property Tresc() As String
        Get
            Return rs.Wartosc("tresc")
        End Get
        Set(ByVal Value As String)
            mTresc = KonwersjaSql(Value)
        End Set
    End Property
    Private mStatus As Long
    Public Property Status() As Long
        Get
            Return rs.WartoscI("status")
        End Get
        Set(ByVal Value As Long)
            mStatus = Value
        End Set
    End Property
    Private mTyp As Long
    Public Property Typ() As Long
        Get
            Return rs.WartoscI("typ")
        End Get
        Set(ByVal Value As Long)
            mTyp = Value
        End Set
    End Property
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    ''' <summary>
    ''' This opens every template ordered by id and then calls Poczatek, so the getters start from
    ''' the first row of the list.
    ''' </summary>
    Public Sub Odswierz()
        Dim sql As String = "select * from szablon order by id"
        rs.otworzRs(sql)
        Poczatek()
    End Sub
    ''' <summary>
    ''' The function is untyped and returns Tresc of the first template with that typ. When no row
    ''' matches, the return value is never assigned, so the caller gets Nothing. The query also
    ''' replaces whatever rs held before, so later getters read this row.
    ''' </summary>
    Public Function CzyJest(ByVal typ As Long)
        Dim sql As String = "select * from szablon where typ=" & typ
        rs.otworzRs(sql)
        If rs.czyKoniec = False Then
            CzyJest = Me.Tresc
        End If
    End Function
    Public Overloads Sub Usun(ByVal Id As Long)
        Usun(Id, "szablon")
    End Sub
    ''' <summary>
    ''' Zapisz is an insert-or-update keyed on mTyp. Typ must be set first, because a Long that was
    ''' never set is 0 and then matches templates of typ 0. If nothing matches, a new row is
    ''' inserted. Otherwise every row with that typ gets the staged nazwa, tresc and status, and typ
    ''' itself is left unchanged.
    ''' </summary>
    Public Sub Zapisz()
        Dim sql As String = "select * from szablon where typ = " & mTyp

        Dim insert As String
        Dim values As String
        rs.otworzRs(sql)
        If rs.czyKoniec Then
            insert = "insert into szablon("
            values = ") values("
            insert += "nazwa"
            values += "'" + mNazwa + "'"

            insert += ",tresc"
            values += ",'" + mTresc + "'"

            insert += ",typ"
            ' Typ and status are quoted in the insert. The update below writes status unquoted.
            values += ",'" & mTyp & "'"

            insert += ",status"
            values += ",'" & mStatus & "'"

            sql = insert + values + ")"
        Else
            sql = "update szablon set"
            sql = sql + " nazwa='" + mNazwa + "' "

            sql = sql + ", tresc='" + mTresc + "' "

            sql = sql & ", status=" & mStatus & " "

            sql = sql & " where typ = " & mTyp
        End If
        mBaza.wykonajSQL(sql)
    End Sub
End Class
