''' <summary>
''' Manages rows of table handlowiec, each with a name, a short code and a percentage. As with the
''' company record, the getters read the current row of the inherited rs, and the setters stage
''' escaped values that Nowy and Popraw write through mBaza. Odswierz, Szukaj, both CzyJest
''' overloads and Usun each reopen the shared rs, so calling any of them replaces the rows and
''' position that the getters see. Usun refuses to delete a row that is still referenced from
''' dokhand.
''' </summary>
Public Class cHandlowiec
    Inherits Fakturka.CDane
    Private mSkrot As String
    Private mUlica As String
    Private mProcent As Decimal


    Public Property Nazwa
        Get
            Return rs.Wartosc("nazwa")
        End Get

        Set(ByVal Value)
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property
    Public Property Skrot() As String
        Get
            Return rs.Wartosc("skrot")
        End Get

        Set(ByVal Value As String)
            mSkrot = KonwersjaSql(Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter converts through WartoscS, and the setter stores the Decimal as is, without
    ''' escaping.
    ''' </summary>
    Public Property Procent() As Decimal
        Get
            Return rs.WartoscS("procent")
        End Get

        Set(ByVal Value As Decimal)
            mProcent = Value
        End Set
    End Property

    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    Public Sub Odswierz()
        Dim sql As String
        sql = "select * from handlowiec order by nazwa"
        rs.otworzRs(sql)
        Poczatek()
    End Sub
    ''' <summary>
    ''' Looks up the inherited _mId. rs is left on the result, so after a True result the getters
    ''' show that row.
    ''' </summary>
    Public Function CzyJest() As Boolean
        Dim sql As String
        CzyJest = False
        sql = "select * from handlowiec where id=" & _mId
        rs.otworzRs(sql)
        If rs.czyKoniec = False Then CzyJest = True
    End Function

    ''' <summary>
    ''' Looks up the row by skrot. The code is escaped here, because it does not pass through a
    ''' setter.
    ''' </summary>
    Public Function CzyJest(ByVal kod As String) As Boolean
        Dim sql As String
        CzyJest = False
        sql = "select * from handlowiec where skrot='" + KonwersjaSql(kod) + "'"
        rs.otworzRs(sql)
        If rs.czyKoniec = False Then CzyJest = True
    End Function
    ''' <summary>
    ''' Deletes only when no dokhand row has this id in idhand. Otherwise it shows an information
    ''' message and returns False. Either way, rs is left holding the dokhand query rather than the
    ''' handlowiec list.
    ''' </summary>
    Public Function Usun(ByVal Id As Long) As Boolean
        Dim sql As String
        sql = "select id from dokhand where idhand=" & Id
        rs.otworzRs(sql)
        If rs.czyKoniec = True Then
            sql = " delete from handlowiec where id=" & Id
            Me.mBaza.wykonajSQL(sql)
            Usun = True
        Else
            MsgBox("Nie można usunąć tego towaru ponieważ jest on powiązany z dokumentem", MsgBoxStyle.Information)
            Usun = False
        End If
    End Function

    ''' <summary>
    ''' Kolumna is inserted as a bare column name. The criterion is escaped and wrapped in '*' on
    ''' both sides, so "Kow" becomes like '*Kow*' and matches it anywhere in the column wherever '*'
    ''' is the LIKE wildcard.
    ''' </summary>
    Public Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String)
        Dim sql As String
        sql = "select * from handlowiec where " + Kolumna + " like '*" + KonwersjaSql(Kryterium) + "*' order by nazwa"
        rs.otworzRs(sql)
    End Sub
    Public Sub Nowy()
        If mNazwa = "" Then Exit Sub
        Dim sqlOne As String
        Dim sqlTwo As String

        sqlOne = "insert into handlowiec("
        sqlTwo = ") values("

        sqlOne = sqlOne + "nazwa"
        sqlTwo = sqlTwo + "'" + mNazwa + "'"
        sqlOne = sqlOne + ",skrot"
        sqlTwo = sqlTwo + ",'" + mSkrot + "'"
        sqlOne = sqlOne + ",procent"
        ' & formats the Decimal using the current culture, so 12.5 becomes '12,5' under a
        ' comma-decimal culture. The value is quoted like text.
        sqlTwo = sqlTwo & ",'" & mProcent & "'"
        Me.mBaza.wykonajSQL(sqlOne + sqlTwo + ")")
    End Sub
    ''' <summary>
    ''' The Id parameter selects the row to update and takes precedence over the inherited Id. Every
    ''' column is rewritten from the staged fields.
    ''' </summary>
    Public Sub Popraw(ByVal Id As Long)
        If mNazwa = "" Then Exit Sub
        Dim sql As String
        sql = "update handlowiec set nazwa='" + mNazwa + "' "
        sql = sql + ",skrot='" + mSkrot + "' "
        sql = sql & ",procent='" & mProcent & "' "
        sql = sql & " where id=" & Id
        Me.mBaza.wykonajSQL(sql)
    End Sub

End Class
