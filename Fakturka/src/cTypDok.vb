Imports PoleTekstowe

''' <summary>
''' Document types are kept in typdok. Each row holds a numbering counter nr, which KolejnyNumer
''' stores on its own.
''' </summary>
Public Class cTypDok
    Inherits CDane
    Private mFormat As String
    ''' <summary>
    ''' The property is untyped, so it is Object. The getter reads the saved nazwa, and the setter
    ''' stages mNazwa for Nowy and Popraw.
    ''' </summary>
    Public Property Nazwa()
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value)
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property
    Private mNr As Long
    Private mSkrot As String
    Private mRodzaj As Long
    Private mTyp_dok As Long
    Private mRejestr As Long
    Private mFinanse As Long
    Private mStan As Long
    Public Property Skrot() As String
        Get
            Return rs.Wartosc("skrot")
        End Get
        Set(ByVal Value As String)
            mSkrot = KonwersjaSql(Value)
        End Set
    End Property

    Public Property Rejestr() As Long
        Get
            Return rs.WartoscI("rejestr")
        End Get
        Set(ByVal Value As Long)
            mRejestr = Value
        End Set
    End Property

    Public Property Finanse() As Long
        Get
            Return rs.WartoscI("finanse")
        End Get
        Set(ByVal Value As Long)
            mFinanse = Value
        End Set
    End Property
    Public Property Typ_Dok() As Long
        Get
            Return rs.WartoscI("typ_dok")
        End Get
        Set(ByVal Value As Long)
            mTyp_dok = Value
        End Set
    End Property
    Public Property Stan() As Long
        Get
            Return rs.WartoscI("stan")
        End Get
        Set(ByVal Value As Long)
            mStan = Value
        End Set
    End Property
    Public Property Rodzaj() As Long
        Get
            Return rs.WartoscI("rodzaj")
        End Get
        Set(ByVal Value As Long)
            mRodzaj = Value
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
    Public Property Format() As String
        Get
            Return rs.Wartosc("format")
        End Get
        Set(ByVal Value As String)
            mFormat = KonwersjaSql(Value)
        End Set
    End Property
    ''' <summary>
    ''' Assigning Nr goes through the setter, so this only sets mNr to 0 and does not touch any row.
    ''' </summary>
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
        Nr = 0
    End Sub
    ''' <summary>
    ''' When mDanePodstawowe.Zakupy = 0, only types with rodzaj 0, 3 or 4 are listed, which hides
    ''' rodzaj 1 (TypFaktury.Zakup). For any other Zakupy value, filtr stays Nothing, concatenates
    ''' as empty, and every type is returned.
    ''' </summary>
    Public Sub Odswierz()
        Dim sql As String
        Dim filtr As String
        If mDanePodstawowe.Zakupy = 0 Then
            filtr = " where rodzaj in (0,3,4)"
        End If
        sql = "select * from typdok " + filtr + "order by id"
        rs.otworzRs(sql)
        Poczatek()

    End Sub
    ''' <summary>
    ''' This overload compares against the staged mSkrot, which means Skrot must be set first.
    ''' Unlike the string overload, it is not passed through KonwersjaSql here.
    ''' </summary>
    Public Function CzyJest() As Boolean
        Dim czy As Boolean = False
        Dim sql As String
        sql = "select * from typdok where skrot='" + mSkrot + "'"
        rs.otworzRs(sql)
        'odczyt szukania znaleziony wpis
        If rs.czyKoniec() = False Then
            czy = True
        End If
        Return czy
    End Function
    Public Function CzyJest(ByVal id As Long) As Boolean
        Dim czy As Boolean = False
        Dim sql As String
        sql = "select * from typdok where id=" & id
        rs.otworzRs(sql)
        'odczyt szukania znaleziony wpis
        If rs.czyKoniec() = False Then
            czy = True
        End If
        Return czy
    End Function
    ''' <summary>
    ''' The comparison uses like without adding wildcards, so it behaves as an equality test unless
    ''' skrot itself contains wildcard characters.
    ''' </summary>
    Public Function CzyJest(ByVal skrot As String) As Boolean
        Dim czy As Boolean = False
        Dim sql As String
        sql = "select * from typdok where skrot like '" & KonwersjaSql(skrot) & "'"
        rs.otworzRs(sql)
        'odczyt szukania znaleziony wpis
        If rs.czyKoniec() = False Then
            czy = True
        End If
        Return czy
    End Function
    Public Overloads Sub Usun(ByVal Id As Long)
        Usun(Id, "typdok")
    End Sub
    ''' <summary>
    ''' Nothing is inserted when mNazwa is empty. All nine staged fields go into the new row.
    ''' </summary>
    Public Sub Nowy()
        If mNazwa = "" Then Exit Sub
        Dim insert As String
        Dim values As String

        insert = "insert into typdok("
        values = ") values("

        insert += "nazwa"
        values += "'" + mNazwa + "'"
        insert += ",format"
        values += ",'" + mFormat + "'"
        insert += ",nr"
        values += ",'" & mNr & "'"
        insert += ",skrot"
        values += ",'" + mSkrot + "'"
        insert += ",rodzaj"
        values += ",'" & mRodzaj & "'"
        insert += ",typ_dok"
        values += ",'" & mTyp_dok & "'"
        insert += ",rejestr"
        values += ",'" & mRejestr & "'"
        insert += ",finanse"
        values += ",'" & mFinanse & "'"
        insert += ",stan"
        values += ",'" & mStan & "'"

        Dim sql As String
        sql = insert + values + ")"
        mBaza.wykonajSQL(sql)
    End Sub

    ''' <summary>
    ''' Only nr is written, and it comes from mNr. Because the getter reads the row and the setter
    ''' stages, Nr = Nr + 1 on a row whose nr is 41 stages 42, and this call then stores 42.
    ''' </summary>
    Public Sub KolejnyNumer(ByVal id As Long)
        Dim sql As String
        sql = "update typdok set"
        sql = sql & " nr=" & mNr & " "
        sql = sql & " where id=" & id
        mBaza.wykonajSQL(sql)
    End Sub
    ''' <summary>
    ''' Only format, nazwa and nr change. The other columns of the type, such as skrot, rodzaj and
    ''' rejestr, stay as they were inserted. There is no empty-name guard here.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        Dim sql As String
        sql = "update typdok set"
        sql = sql + " format='" + mFormat + "' "
        sql = sql + ",nazwa='" + mNazwa + "' "
        sql = sql & ",nr=" & mNr & " "
        sql = sql & " where id=" & Id
        mBaza.wykonajSQL(sql)
    End Sub
    ''' <summary>
    ''' The statement is passed to wykonajSQL exactly as the caller built it.
    ''' </summary>
    Public Sub Zmien(ByVal sql As String)
        mBaza.wykonajSQL(sql)
    End Sub
End Class

''' <summary>
''' Rodzaj of a document type: 1 marks the purchase documents.
''' </summary>
Public Enum TypFaktury
    Zakup = 1
End Enum
