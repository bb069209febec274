''' <summary>
''' Holds transfer records of one type in table przelew. The type passed to the constructor filters
''' Odswierz and is written by Nowy and Popraw. The getters read the current row of the inherited
''' record set rs. The setters stage values in private fields that Nowy inserts as a new row,
''' keeping the new id in Id_insert, or that Popraw writes over an existing row.
''' </summary>
Public Class cPrzelew
    Inherits CDane
    Private mTyp As Long
    Private mRachunek As String
    Private mKwota As Decimal
    Private mPrzelew As Long
    Private mZlecenidawca As String
    Private mRachunekZleceniodawcy As String
    Private mTytulem As String
    Private mData As Date
    Private mNip As String
    Private mPesel As String
    Private mIdentyfikator As String
    Private mUzupelnienie As String
    Private mRok As Long
    Private mOkres As String
    Private mNr As Long
    Private mSymbol As String
    ''' <summary>
    ''' Id of the last row inserted by Nowy, as returned by wykonajSQLinsert; it is unchanged when
    ''' Nowy exits early.
    ''' </summary>
    Private mID_insert As Long
    Property Id_insert() As Long
        Get
            Return mID_insert
        End Get
        Set(ByVal value As Long)
            mID_insert = value
        End Set
    End Property
    ''' <summary>
    ''' Untyped property: the setter passes whatever it receives through KonwersjaSql into the
    ''' staged name that Nowy and Popraw check for emptiness.
    ''' </summary>
    Property Nazwa()
        Get
            Return rs.Wartosc("nazwa")

        End Get
        Set(ByVal value)
            mNazwa = KonwersjaSql(value)
        End Set
    End Property
    Property Kwota() As Decimal
        Get
            Return rs.WartoscS("kwota")
        End Get
        Set(ByVal value As Decimal)
            mKwota = value
        End Set
    End Property
    Property Przelew() As Long
        Get
            Return rs.WartoscI("przelew")
        End Get
        Set(ByVal value As Long)
            mPrzelew = value
        End Set
    End Property
    Property Zleceniodawca() As String
        Get
            Return rs.Wartosc("zleceniodawca")
        End Get
        Set(ByVal value As String)
            mZlecenidawca = KonwersjaSql(value)
        End Set
    End Property
    Property RachunekZleceniodawcy() As String
        Get
            Return rs.Wartosc("rachunekzleceniodawcy")
        End Get
        Set(ByVal value As String)
            mRachunekZleceniodawcy = KonwersjaSql(value)
        End Set
    End Property
    Property Tytulem() As String
        Get
            Return rs.Wartosc("tytulem")
        End Get
        Set(ByVal value As String)
            mTytulem = KonwersjaSql(value)
        End Set
    End Property
    Property Data() As Date
        Get
            ' The date is converted to text with CStr and implicitly back to Date, so it
            ' round-trips through the current culture's date format.
            Return CStr(rs.WartoscD("data"))
        End Get
        Set(ByVal value As Date)
            mData = value
        End Set
    End Property
    Property Nip() As String
        Get
            Return rs.Wartosc("nip")
        End Get
        Set(ByVal value As String)
            mNip = KonwersjaSql(value)
        End Set
    End Property
    Property Pesel() As String
        Get
            Return rs.Wartosc("Pesel")
        End Get
        Set(ByVal value As String)
            mPesel = KonwersjaSql(value)
        End Set
    End Property
    Property Identyfikator() As String
        Get
            Return rs.Wartosc("identyfikator")
        End Get
        Set(ByVal value As String)
            mIdentyfikator = KonwersjaSql(value)
        End Set
    End Property
    Property Uzupelnienie() As String
        Get
            Return rs.Wartosc("uzupelnienie")
        End Get
        Set(ByVal value As String)
            mUzupelnienie = KonwersjaSql(value)
        End Set
    End Property
    Property Rachunek() As String
        Get
            Return rs.Wartosc("rachunek")
        End Get
        Set(ByVal value As String)
            mRachunek = KonwersjaSql(value)
        End Set
    End Property
    Property Rok() As Long
        Get
            Return rs.WartoscI("rok")
        End Get
        Set(ByVal value As Long)
            mRok = value
        End Set
    End Property
    Property Okres() As String
        Get
            Return rs.Wartosc("okres")
        End Get
        Set(ByVal value As String)
            mOkres = KonwersjaSql(value)
        End Set
    End Property
    Property Nr() As Long
        Get
            Return rs.WartoscI("nr")
        End Get
        Set(ByVal value As Long)
            mNr = value
        End Set
    End Property
    Property Symbol() As String
        Get
            Return rs.Wartosc("symbol")
        End Get
        Set(ByVal value As String)
            mSymbol = KonwersjaSql(value)
        End Set
    End Property
    Property Typ() As Long
        Get
            Return rs.WartoscI("typ")
        End Get
        Set(ByVal value As Long)
            mTyp = value
        End Set
    End Property
    ''' <summary>
    ''' Setting Typ only stages mTyp, which becomes the filter for Odswierz and the typ value
    ''' written by Nowy and Popraw.
    ''' </summary>
    Sub New(ByVal baza As cBaza, ByVal _typ As Long)
        MyBase.New(baza)
        Typ = _typ
    End Sub
    Sub Odswierz()
        ' Lists only transfers of this instance's type, oldest first by data.
        Dim sql As String = "select * from przelew where typ=" & mTyp & " order by data"
        rs.otworzRs(sql)
        Poczatek()
    End Sub

    Function CzyJest(id As Long) As Long
        ' Leaves rs on the transfer with this id, so the getters read that row afterwards.
        Dim sql As String = "select * from przelew where id=" & id
        rs.otworzRs(sql)
    End Function
    Public Overloads Sub Usun(Id As Long)
        ' Hands the id to the base-class overload together with the table name przelew.
        Usun(Id, "przelew")
    End Sub
    Sub Nowy()
        Dim sql As String
        ' An empty staged name means nothing is inserted and Id_insert keeps its previous value.
        If mNazwa = "" Then Exit Sub
        sql = "insert into przelew("
        Dim Wart As String = ") values("

        sql = sql & "nazwa"
        Wart = Wart & "'" & mNazwa & "'"

        sql = sql & ",Typ"
        ' Typ is the one value inserted without quotes.
        Wart = Wart & "," & mTyp

        sql = sql & ",rachunek"
        Wart = Wart & ",'" & mRachunek & "'"

        sql = sql & ",przelew"
        Wart = Wart & ",'" & mPrzelew & "'"

        sql = sql & ",kwota"
        Wart = Wart & ",'" & mKwota & "'"

        sql = sql & ",zleceniodawca"
        Wart = Wart & ",'" & mZlecenidawca & "'"

        sql = sql & ",rachunekzleceniodawcy"
        Wart = Wart & ",'" & mRachunekZleceniodawcy & "'"

        sql = sql & ",tytulem"
        Wart = Wart & ",'" & mTytulem & "'"

        sql = sql & ",data"
        ' The date is inserted as text in the current culture's format, so the database must
        ' accept that format.
        Wart = Wart & ",'" & mData & "'"

        sql = sql & ",nip"
        Wart = Wart & ",'" & mNip & "'"

        sql = sql & ",pesel"
        Wart = Wart & ",'" & mPesel & "'"

        sql = sql & ",identyfikator"
        Wart = Wart & ",'" & mIdentyfikator & "'"

        sql = sql & ",uzupelnienie"
        Wart = Wart & ",'" & mUzupelnienie & "'"

        sql = sql & ",rok"
        Wart = Wart & ",'" & mRok & "'"

        sql = sql & ",okres"
        Wart = Wart & ",'" & mOkres & "'"

        sql = sql & ",nr"
        Wart = Wart & ",'" & mNr & "'"

        sql = sql & ",symbol"
        Wart = Wart & ",'" & mSymbol & "'"

        sql = sql & Wart & ")"
        ' The id of the new row is kept so the caller can read it through Id_insert.
        mID_insert = mBaza.wykonajSQLinsert(sql)
    End Sub
    ''' <summary>
    ''' Overwrites every column of the transfer with this id from the staged fields, including typ.
    ''' Fields never set are written as empty text, 0 or the default date. Nothing happens when the
    ''' staged name is empty.
    ''' </summary>
    Sub Popraw(Id As Long)
        Dim sql As String
        If mNazwa = "" Then Exit Sub
        sql = "update przelew set nazwa='" & mNazwa & "' "

        sql = sql & ",rachunek='" & mRachunek & "' "

        sql = sql & ",typ='" & mTyp & "' "

        sql = sql & ",kwota='" & mKwota & "' "

        sql = sql & ",przelew='" & mPrzelew & "' "

        sql = sql & ",zleceniodawca='" & mZlecenidawca & "' "

        sql = sql & ",rachunekzleceniodawcy='" & mRachunekZleceniodawcy & "' "

        sql = sql & ",tytulem='" & mTytulem & "' "

        sql = sql & ",data='" & mData & "' "

        sql = sql & ",nip='" & mNip & "' "

        sql = sql & ",pesel='" & mPesel & "' "

        sql = sql & ",identyfikator='" & mIdentyfikator & "' "

        sql = sql & ",uzupelnienie='" & mUzupelnienie & "' "

        sql = sql & ",rok='" & mRok & "' "

        sql = sql & ",okres='" & mOkres & "' "

        sql = sql & ",nr='" & mNr & "' "

        sql = sql & ",symbol='" & mSymbol & "' "

        sql = sql & " where id=" & Id

        mBaza.wykonajSQL(sql)
    End Sub

End Class
