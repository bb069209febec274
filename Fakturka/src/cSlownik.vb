''' <summary>
''' Manages dictionary entries in the slownik table, each instance working on the SubTyp given at
''' construction, such as the VAT rates or payment forms named in the Slownik enum. Getters read the
''' current row of the inherited recordset rs, while setters stage values that Nowy and Popraw
''' write. Odswierz lists the current SubTyp with the default entry first, and the CzyJest overloads
''' look up an id by name, id or code. Saving an entry marked as default first clears the flag on
''' the other entries of its SubTyp.
''' </summary>
Public Class cSlownik

    Inherits CDane

    Private mSubTyp As Long
    Private mKod As String
    Private mWartosc As Decimal

    Private mczyUsunac As Long
    Private mKasa As Long
    Private mDomyslny As Integer

    Public Property Nazwa() As Object
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value As Object)
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property

    Public Property CzyUsunac() As Long
        Get
            Return rs.WartoscI("czyusunac")
        End Get
        Set(ByVal Value As Long)
            mczyUsunac = Value
        End Set
    End Property


    Public Property Domyslny() As Integer
        'Odczytywanie pozycji domyslnej
        Get
            Return rs.WartoscI("domyslny")
        End Get
        Set(ByVal Value As Integer)
            ' Stores the absolute value, so -1 becomes 1 and passes the mDomyslny > 0 test in Nowy
            ' and Popraw.
            mDomyslny = Math.Abs(Value)
        End Set
    End Property

    Public Property Kasa() As Long
        'Odczytywanie stanu kasy
        Get
            Return rs.WartoscI("kasa")
        End Get
        Set(ByVal Value As Long)
            mKasa = Value
        End Set
    End Property

    Public Property SubTyp() As Long
        Get
            Return rs.WartoscI("SubTyp")
        End Get
        Set(ByVal Value As Long)
            mSubTyp = Value
        End Set
    End Property

    Public Property Kod() As String
        Get
            Return rs.Wartosc("kod")
        End Get
        Set(ByVal Value As String)
            mKod = KonwersjaSql(Value)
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

    Public Sub New(ByVal baza As Fakturka.cBaza, ByVal typ As Long)
        MyBase.New(baza)
        ' Goes through the setter so that mSubTyp, used by Odswierz, CzyJest and Nowy, is filled;
        ' for example, New(baza, Slownik.plat) restricts them to SubTyp 2.
        SubTyp = typ

    End Sub


    Public Sub Odswierz()
        Dim SQL As String

        ' The default entry sorts first (domyslny desc), and the rest follow by name.
        SQL = "select * from slownik where subtyp=" & mSubTyp & "  order by domyslny desc, nazwa"
        rs.otworzRs(SQL)

        Poczatek()
    End Sub

    Public Function CzyJest() As Long
        Dim SQL As String

        CzyJest = 0
        ' Matches the exact name within the current SubTyp and returns that row's id, or 0 if
        ' there is none.
        SQL = "select * from slownik where nazwa='" & mNazwa & "' and subtyp=" & mSubTyp
        rs.otworzRs(SQL)
        If rs.czyKoniec = True Then
            Exit Function
        End If
        CzyJest = rs.WartoscI("id")
    End Function


    Public Function CzyJest(ByVal id As Long) As Long

        Dim SQL As String
        SQL = "select * from slownik where id=" & id
        rs.otworzRs(SQL)
        ' Returns the same id when the row exists, otherwise the default 0.
        If rs.czyKoniec = False Then CzyJest = rs.WartoscI("id")
    End Function

    ''' <summary>
    ''' The parameter mSubTyp shadows the field, so this overload filters by the SubTyp passed in,
    ''' not the instance's.
    ''' </summary>
    Public Function CzyJest(ByVal kod As String, ByVal mSubTyp As String) As Long

        Dim SQL As String
        SQL = "select * from slownik where kod='" & KonwersjaSql(kod) & "' and subtyp=" & mSubTyp
        rs.otworzRs(SQL)
        If rs.czyKoniec = False Then CzyJest = rs.WartoscI("id")
    End Function

    Public Overloads Sub Usun(ByVal Id As Long)
        Usun(Id, "slownik")
    End Sub

    Public Sub Nowy()
        Dim SQL, SQL2 As String

        If mNazwa = "" Then
            Exit Sub
        End If
        ' Before the new entry is marked as default, every entry of the same SubTyp is reset to 0,
        ' leaving this one as the only default of that SubTyp.
        If mDomyslny > 0 Then
            'ustawianie domyslnego pola w slowniku
            SQL = "update slownik set domyslny=0 "
            SQL = SQL & " where SubTyp=" & mSubTyp
            mBaza.wykonajSQL(SQL)
        End If

        SQL = "insert into slownik("
        SQL2 = ") values("
        SQL = SQL & "nazwa"
        SQL2 = SQL2 & "'" & mNazwa & "'"

        SQL = SQL & ",SubTyp"
        ' SubTyp is the only value written unquoted.
        SQL2 = SQL2 & "," & mSubTyp

        SQL = SQL & ",kod"
        SQL2 = SQL2 & ",'" & mKod & "'"

        SQL = SQL & ",wartosc"
        SQL2 = SQL2 & ",'" & mWartosc & "'"

        SQL = SQL & ",kasa"
        SQL2 = SQL2 & ",'" & mKasa & "'"
        'dodana czyusunac
        SQL = SQL & ",czyusunac"
        SQL2 = SQL2 & ",'" & mczyUsunac & "'"

        SQL = SQL & ",domyslny"
        SQL2 = SQL2 & ",'" & mDomyslny & "'"

        SQL = SQL & SQL2 & ")"
        mBaza.wykonajSQL(SQL)

    End Sub

    Public Sub Popraw(ByVal Id As Long)
        Dim SQL As String

        If mNazwa = "" Then
            Exit Sub
        End If
        ' Same reset as in Nowy, done before the update, which then sets row Id's own flag from
        ' mDomyslny.
        If mDomyslny > 0 Then
            'ustawianie domyslnego pola w slowniku
            SQL = "update slownik set domyslny=0 "
            SQL = SQL & " where SubTyp=" & mSubTyp
            mBaza.wykonajSQL(SQL)
        End If
        ' Since subtyp is also rewritten from mSubTyp, the update can move the entry to another
        ' SubTyp.
        SQL = "update slownik set nazwa='" & mNazwa & "' "
        SQL = SQL & ",kod='" & mKod & "' "
        SQL = SQL & ",subtyp=" & mSubTyp & " "
        SQL = SQL & ",wartosc='" & mWartosc & "' "
        SQL = SQL & ",kasa='" & mKasa & "' "
        SQL = SQL & ",domyslny='" & mDomyslny & "' "
        SQL = SQL & ",czyusunac"
        SQL = SQL & "='" & mczyUsunac & "'"
        SQL = SQL & " where id=" & Id
        mBaza.wykonajSQL(SQL)
    End Sub

End Class

''' <summary>
''' SubTyp of the slownik entries: 0 holds the VAT rates, 2 the payment forms.
''' </summary>
Public Enum Slownik
    vat = 0
    plat = 2
End Enum
