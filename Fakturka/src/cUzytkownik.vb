Imports PoleTekstowe

''' <summary>
''' User accounts are stored in uzytkownik. Lookups go by name through the staged mNazwa or by id.
''' Nowy records the new id in IdInsert, and Usun honours the per-row czyusunac flag.
''' </summary>
Public Class cUzytkownik
    Inherits CDane
    Public Property Nazwa()
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value)
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property
    ''' <summary>
    ''' czyusunac is written only by Nowy. Popraw leaves it unchanged, so through this class the
    ''' flag is fixed when the user is created.
    ''' </summary>
    Private mczyUsunac As Long

    Public Property CzyUsunac() As Long
        Get
            Return rs.WartoscI("czyusunac")
        End Get
        Set(ByVal Value As Long)
            mczyUsunac = Value
        End Set
    End Property
    ''' <summary>
    ''' These twelve values are passed through unchanged to columns p1 to p12, both by Nowy and by
    ''' Popraw.
    ''' </summary>
    Private mP1 As Long
    Private mP2 As Long
    Private mP3 As Long
    Private mP4 As Long
    Private mP5 As Long
    Private mP6 As Long
    Private mP7 As Long
    Private mP8 As Long
    Private mP9 As Long
    Private mP10 As Long
    Private mP11 As Long
    Private mP12 As Long

    Public Property P1() As Long
        Get
            Return rs.WartoscI("p1")
        End Get
        Set(ByVal Value As Long)
            mP1 = Value
        End Set
    End Property
    Public Property P2() As Long
        Get
            Return rs.WartoscI("p2")
        End Get
        Set(ByVal Value As Long)
            mP2 = Value
        End Set
    End Property
    Public Property P3() As Long
        Get
            Return rs.WartoscI("p3")
        End Get
        Set(ByVal Value As Long)
            mP3 = Value
        End Set
    End Property
    Public Property P4() As Long
        Get
            Return rs.WartoscI("p4")
        End Get
        Set(ByVal Value As Long)
            mP4 = Value
        End Set
    End Property
    Public Property P5() As Long
        Get
            Return rs.WartoscI("p5")
        End Get
        Set(ByVal Value As Long)
            mP5 = Value
        End Set
    End Property
    Public Property P6() As Long
        Get
            Return rs.WartoscI("p6")
        End Get
        Set(ByVal Value As Long)
            mP6 = Value
        End Set
    End Property
    Public Property P7() As Long
        Get
            Return rs.WartoscI("p7")
        End Get
        Set(ByVal Value As Long)
            mP7 = Value
        End Set
    End Property
    Public Property P8() As Long
        Get
            Return rs.WartoscI("p8")
        End Get
        Set(ByVal Value As Long)
            mP8 = Value
        End Set
    End Property
    Public Property P9() As Long
        Get
            Return rs.WartoscI("p9")
        End Get
        Set(ByVal Value As Long)
            mP9 = Value
        End Set
    End Property
    Public Property P10() As Long
        Get
            Return rs.WartoscI("p10")
        End Get
        Set(ByVal Value As Long)
            mP10 = Value
        End Set
    End Property
    Public Property P11() As Long
        Get
            Return rs.WartoscI("p11")
        End Get
        Set(ByVal Value As Long)
            mP11 = Value
        End Set
    End Property
    Public Property P12() As Long
        Get
            Return rs.WartoscI("p12")
        End Get
        Set(ByVal Value As Long)
            mP12 = Value
        End Set
    End Property
    Private mHaslo As String
    ''' <summary>
    ''' Both Popraw and PoprawHaslo write mHaslo. If Haslo has not been set, Popraw stores '' in
    ''' haslo, so set it to the current value before editing other fields.
    ''' </summary>
    Public Property Haslo() As String
        Get
            Return rs.Wartosc("haslo")
        End Get
        Set(ByVal Value As String)
            mHaslo = KonwersjaSql(Value)
        End Set
    End Property
    Private mNazwisko As String
    Public Property Nazwisko() As String
        Get
            Return rs.Wartosc("nazwisko")
        End Get
        Set(ByVal Value As String)
            mNazwisko = KonwersjaSql(Value)
        End Set
    End Property
    Private mAdmin As Long
    Public Property Admin() As Long
        Get
            Return rs.WartoscI("admin")
        End Get
        Set(ByVal Value As Long)
            mAdmin = Value
        End Set
    End Property
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    ''' <summary>
    ''' Odswierz loads the user whose name was last staged through Nazwa and then calls Poczatek.
    ''' Without that staging, mNazwa stays empty and the query looks for nazwa = ''.
    ''' </summary>
    Public Sub Odswierz()
        Dim sql As String = "select * from uzytkownik where nazwa='" & mNazwa & "'"
        rs.otworzRs(sql)
        Poczatek()
    End Sub
    ''' <summary>
    ''' This returns the id of the first user with the staged name, or 0 when there is none. Because
    ''' of that, an id of 0 cannot be told apart from not found. rs stays on that user's row.
    ''' </summary>
    Public Function CzyJest() As Long
        Dim sql As String = "select * from uzytkownik where nazwa='" + mNazwa + "' "
        rs.otworzRs(sql)
        If rs.czyKoniec Then
            Return 0
        Else
            Return rs.WartoscI("id")
        End If
    End Function
    ''' <summary>
    ''' This returns the id passed in when that user exists and 0 otherwise, so it works as an
    ''' existence check by id.
    ''' </summary>
    Public Function CzyJest(ByVal id As Long) As Long
        Dim sql As String = "select * from uzytkownik where id=" & id
        rs.otworzRs(sql)
        If rs.czyKoniec Then
            Return 0
        Else
            Return rs.WartoscI("id")
        End If
    End Function
    ''' <summary>
    ''' First the row is loaded so that the CzyUsunac getter can read that user's czyusunac. The
    ''' delete through the base Usun happens only when the flag is greater than 0, and False is
    ''' returned otherwise.
    ''' </summary>
    Public Overloads Function Usun(ByVal Id As Long) As Boolean
        Dim sql As String = "select * from uzytkownik where id=" & Id
        rs.otworzRs(sql)
        If CzyUsunac > 0 Then
            Usun(Id, "uzytkownik")
            Usun = True
        Else
            Usun = False
        End If
    End Function
    ''' <summary>
    ''' IdInsert holds the value returned by wykonajSQLinsert in the last Nowy call that actually
    ''' inserted. When Nowy exits early because the name is empty, the previous id is left in place.
    ''' </summary>
    Private mIDinsert As Long
    Public Property IdInsert() As Long
        Get
            Return mIDinsert
        End Get
        Set(ByVal Value As Long)
            mIDinsert = Value
        End Set
    End Property
    Public Sub Nowy()
        If mNazwa = "" Then Exit Sub
        Dim insert As String
        Dim values As String

        insert = "insert into uzytkownik("
        values = ") values("

        insert += "nazwa"
        values += "'" + mNazwa + "'"


        insert += ",nazwisko"
        values += ",'" + mNazwisko + "'"

        insert += ",haslo"
        values += ",'" + mHaslo + "'"

        insert += ",admin"
        values += ",'" & mAdmin & "'"

        insert += ",czyusunac"
        values += ",'" & mczyUsunac & "'"
        insert += ",p1"
        values += ",'" & mP1 & "'"
        insert += ",p2"
        values += ",'" & mP2 & "'"
        insert += ",p3"
        values += ",'" & mP3 & "'"
        insert += ",p4"
        values += ",'" & mP4 & "'"
        insert += ",p5"
        values += ",'" & mP5 & "'"
        insert += ",p6"
        values += ",'" & mP6 & "'"
        insert += ",p7"
        values += ",'" & mP7 & "'"
        insert += ",p8"
        values += ",'" & mP8 & "'"
        insert += ",p9"
        values += ",'" & mP9 & "'"
        insert += ",p10"
        values += ",'" & mP10 & "'"
        insert += ",p11"
        values += ",'" & mP11 & "'"
        insert += ",p12"
        values += ",'" & mP12 & "'"

        Dim sql As String
        sql = insert + values + ")"
        mIDinsert = mBaza.wykonajSQLinsert(sql)
    End Sub
    ''' <summary>
    ''' All columns except czyusunac are rewritten, including haslo, and p1 to p12 take 0 when they
    ''' were never set.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        If mNazwa = "" Then Exit Sub
        Dim sql As String

        sql = "update uzytkownik set nazwa='" + mNazwa + "' "
        sql = sql + ",haslo='" + mHaslo + "' "
        sql = sql + ",nazwisko='" + mNazwisko + "' "
        sql = sql & ",admin='" & mAdmin & "' "

        sql = sql & ",p1='" & mP1 & "' "
        sql = sql & ",p2='" & mP2 & "' "
        sql = sql & ",p3='" & mP3 & "' "
        sql = sql & ",p4='" & mP4 & "' "
        sql = sql & ",p5='" & mP5 & "' "
        sql = sql & ",p6='" & mP6 & "' "
        sql = sql & ",p7='" & mP7 & "' "
        sql = sql & ",p8='" & mP8 & "' "
        sql = sql & ",p9='" & mP9 & "' "
        sql = sql & ",p10='" & mP10 & "' "
        sql = sql & ",p11='" & mP11 & "' "
        sql = sql & ",p12='" & mP12 & "' "

        sql = sql & " where id=" & Id
        mBaza.wykonajSQL(sql)
    End Sub
    ''' <summary>
    ''' Only haslo is updated, so a password can be changed without staging any other field. There
    ''' is no name guard here.
    ''' </summary>
    Public Sub PoprawHaslo(ByVal Id As Long)
        Dim sql As String
        sql = "update uzytkownik set haslo='" + mHaslo + "' "
        sql = sql & " where id=" & Id
        mBaza.wykonajSQL(sql)
    End Sub
End Class
