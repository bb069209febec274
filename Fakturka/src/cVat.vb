''' <summary>
''' Maps rows of the vat table, which holds per-rate tax amounts linked to a document by iddok.
''' Property getters read the current row of the inherited recordset rs, while setters only fill
''' private fields. Nowy and Popraw write those fields into SQL, so a value just set is not visible
''' through its getter. Odswierz, Szukaj and both CzyJest overloads reopen rs and replace whatever
''' row was current. Usun, Nowy and Popraw run their statements through mBaza rather than rs.
''' </summary>
Public Class cVat
    Inherits CDane



    ''' <summary>
    ''' Pending values for the next insert or update; no getter returns them.
    ''' </summary>
    Dim mIddok As Long
    Dim mVatW As Decimal
    Dim mVatNazwa As String
    Dim mNetto As Decimal
    Dim mBrutto As Decimal
    Dim mVat As Decimal

    ''' <summary>
    ''' The same amounts for the _waluta columns.
    ''' </summary>
    Dim mVat_Waluta As Decimal
    Dim mNetto_Waluta As Decimal
    Dim mBrutto_Waluta As Decimal

    Property Iddok() As Long
        Get
            Return rs.WartoscI("iddok")
        End Get
        Set(ByVal value As Long)
            mIddok = value
        End Set
    End Property

    Property Vatw() As Decimal
        Get
            Return rs.WartoscS("vatw")
        End Get
        Set(ByVal value As Decimal)
            mVatW = value
        End Set
    End Property


    Property VatNazwa() As String
        Get
            Return rs.Wartosc("vatnazwa")
        End Get
        Set(ByVal value As String)
            ' Only the name goes through KonwersjaSql, because it is the only text value that Nowy
            ' and Popraw place between quotes.
            mVatNazwa = KonwersjaSql(value)
        End Set
    End Property


    Property Netto() As Decimal
        Get
            Return rs.WartoscS("netto")
        End Get
        Set(ByVal value As Decimal)
            mNetto = value
        End Set
    End Property

    Property Brutto() As Decimal
        Get
            Return rs.WartoscS("brutto")
        End Get
        Set(ByVal value As Decimal)
            mBrutto = value
        End Set
    End Property

    Property Vat() As Decimal
        Get
            Return rs.WartoscS("vat")
        End Get
        Set(ByVal value As Decimal)
            mVat = value
        End Set
    End Property


    Property Vat_waluta() As Decimal
        Get
            Return rs.WartoscS("vat_waluta")
        End Get
        Set(ByVal value As Decimal)
            mVat_Waluta = value
        End Set
    End Property

    Property Netto_waluta() As Decimal
        Get
            Return rs.WartoscS("netto_waluta")
        End Get
        Set(ByVal value As Decimal)
            mNetto_Waluta = value
        End Set
    End Property

    Property Brutto_waluta() As Decimal
        Get
            Return rs.WartoscS("brutto_waluta")
        End Get
        Set(ByVal value As Decimal)
            mBrutto_Waluta = value
        End Set
    End Property

    Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub


    Sub Odswierz()
        Dim stSQL As String

        ' Loads every rate row sorted by vatw and replaces the current recordset.
        stSQL = "SELECT * FROM vat order by vatw;"
        rs.otworzRs(stSQL)
    End Sub

    Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String)
        Dim stSQL As String

        ' The column name is concatenated inside brackets, so only letters, digits and underscores
        ' are accepted. Anything else, including an empty name or Nothing, raises
        ' ArgumentException.
        If Not CzyNazwaKolumny(Kolumna) Then
            Throw New ArgumentException("Kolumna")
        End If

        ' The '*' on both sides lets Kryterium match anywhere in the column value. Single quotes
        ' are doubled, so O'B becomes O''B inside the literal.
        stSQL = "select * from  vat where [" + Kolumna + "] like '*" + Replace(Kryterium, "'", "''") + "*' order by vatw"
        rs.otworzRs(stSQL)
    End Sub

    Private Shared Function CzyNazwaKolumny(ByVal nazwa As String) As Boolean
        If String.IsNullOrEmpty(nazwa) Then Return False
        For Each znak As Char In nazwa
            If Not (Char.IsLetterOrDigit(znak) OrElse znak = "_"c) Then Return False
        Next
        Return True
    End Function
    Function CzyJest() As Boolean
        Dim stSQL As String
        Dim zwrot As Boolean = False


        ' Looks up the row by the inherited _mId and leaves rs on that row when it is found, so
        ' the getters then read it.
        stSQL = "SELECT * FROM vat where id=" & _mId & ";"
        rs.otworzRs(stSQL)
        If rs.czyKoniec = False Then
            zwrot = True
        End If
        Return zwrot
    End Function

    Function CzyJest(ByVal iddok As String) As Boolean
        Dim stSQL As String
        Dim zwrot As Boolean = False


        ' Val converts the argument, so text that does not start with digits gives 0 and "12abc"
        ' gives 12.
        stSQL = "SELECT * FROM vat  where iddok=" & Val(iddok) & " "
        rs.otworzRs(stSQL)
        If rs.czyKoniec = False Then
            zwrot = True
        End If
        Return zwrot

    End Function
    Function Usun(ByVal Id As Long) As Boolean
        Dim zwrot As Boolean = False
        Dim stSQL As String

        ' Deletes by iddok, not by row id, so every rate row of that document is removed. The
        ' result is True no matter how many rows matched.
        stSQL = " delete from vat where iddok=" & Id
        mBaza.wykonajSQL(stSQL)

        zwrot = True
        Return zwrot
    End Function

    Sub Nowy()
        Dim stSQL_A As String
        Dim stSQL_B As String

        stSQL_A = "insert into vat ("
        stSQL_B = ") values("

        stSQL_A = stSQL_A & "iddok"
        ' Every value, numbers included, is written as a quoted literal. The Decimal fields turn
        ' into text with the current culture's formatting.
        stSQL_B = stSQL_B & "'" & mIddok & "'"

        stSQL_A = stSQL_A & ",vatw"
        stSQL_B = stSQL_B & ",'" & mVatW & "'"

        stSQL_A = stSQL_A & ",vatnazwa"
        stSQL_B = stSQL_B & ",'" & mVatNazwa & "'"

        stSQL_A = stSQL_A & ",netto"
        stSQL_B = stSQL_B & ",'" & mNetto & "'"

        stSQL_A = stSQL_A & ",vat"
        stSQL_B = stSQL_B & ",'" & mVat & "'"

        stSQL_A = stSQL_A & ",brutto"
        stSQL_B = stSQL_B & ",'" & mBrutto & "'"

        stSQL_A = stSQL_A & ",netto_waluta"
        stSQL_B = stSQL_B & ",'" & mNetto_Waluta & "'"

        stSQL_A = stSQL_A & ",vat_waluta"
        stSQL_B = stSQL_B & ",'" & mVat_Waluta & "'"

        stSQL_A = stSQL_A & ",brutto_waluta"
        stSQL_B = stSQL_B & ",'" & mBrutto_Waluta & "'"

        ' The column list and the value list are built side by side and must keep the same order.
        ' Joining them gives insert into vat (iddok,...) values('...',...).
        stSQL_A = stSQL_A & stSQL_B & ")"

        mBaza.wykonajSQL(stSQL_A)
    End Sub

    Sub Popraw(ByVal Id As Long)
        Dim stSQL As String

        ' Rewrites all nine columns from the pending fields, so a field never set goes in as 0, or
        ' as an empty string for the name.
        stSQL = "update vat set iddok='" & mIddok & "' "

        stSQL = stSQL & ",vatw='" & mVatW & "'"
        stSQL = stSQL & ",vatnazwa='" & mVatNazwa & "'"
        stSQL = stSQL & ",netto='" & mNetto & "'"
        stSQL = stSQL & ",vat='" & mVat & "'"
        stSQL = stSQL & ",brutto='" & mBrutto & "'"
        stSQL = stSQL & ",netto_waluta='" & mNetto_Waluta & "'"
        stSQL = stSQL & ",vat_waluta='" & mVat_Waluta & "'"
        stSQL = stSQL & ",brutto_waluta='" & mBrutto_Waluta & "'"

        ' Unlike Usun, this targets a single row by its id.
        stSQL = stSQL & " where id=" & Id
        mBaza.wykonajSQL(stSQL)
    End Sub


End Class
