''' <summary>
''' Keeps the car register in the samochod table, covering listing, column search, existence checks,
''' insert, update and a guarded delete. Getters read the current row of the inherited recordset rs,
''' with Wartosc mapped to the cena column, while setters only stage values in private fields that
''' Nowy and Popraw turn into SQL. Every query method reopens rs, so after any of them the getters
''' reflect that query's rows, not the previous listing. Deletion is refused while the kilometry
''' table still refers to the car.
''' </summary>
Public Class cSamochod
    Inherits CDane

    Private mNrRej As String
    Private mPojemnosc As Long
    Private mWartosc As Decimal
    Private mTyp, mWlasciciel As Long
    Private mMarka As String

    'Nazwa samochodu
    Public Property Nazwa() As String
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value As String)
            ' Text setters pass through KonwersjaSql before being staged, while numeric setters
            ' store the value as given.
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property

    'NrRej samochodu
    Public Property NrRej() As String
        Get
            Return rs.Wartosc("nrrej")
        End Get
        Set(ByVal Value As String)
            mNrRej = KonwersjaSql(Value)
        End Set
    End Property

    'Pojemnosc samochodu
    Public Property Pojemnosc() As Long
        Get
            Return rs.WartoscI("pojemnosc")
        End Get
        Set(ByVal Value As Long)
            mPojemnosc = Value
        End Set
    End Property

    'Typ samochodu
    Public Property Typ() As Long
        Get
            Return rs.WartoscI("typ")
        End Get
        Set(ByVal Value As Long)
            mTyp = Value
        End Set
    End Property

    'Marka samochodu
    Public Property Marka() As String
        Get
            Return rs.Wartosc("marka")
        End Get
        Set(ByVal Value As String)
            mMarka = KonwersjaSql(Value)
        End Set
    End Property

    'Cena samochodu
    Public Property Wartosc() As Decimal
        Get
            ' The property is named Wartosc but reads and writes the cena column, here and in Nowy
            ' and Popraw.
            Return rs.WartoscS("cena")
        End Get
        Set(ByVal Value As Decimal)
            mWartosc = Value
        End Set
    End Property

    'Wlasciciel samochodu
    Public Property Wlasciciel() As Long
        Get
            Return rs.WartoscI("wlasciciel")
        End Get
        Set(ByVal Value As Long)
            mWlasciciel = Value
        End Set
    End Property

    'Konstruktor samochodu
    Public Sub New(ByVal baza As Fakturka.cBaza)
        MyBase.New(baza)
    End Sub


    'Metoda odswiezajaca zawartosc rekordesetu tabeli samochod
    Public Sub Odswierz()
        Dim SQL As String

        ' Cars are listed by registration number.
        SQL = "SELECT * FROM samochod order by nrrej;"
        rs.otworzRs(SQL)
    End Sub


    'Metoda odswiezajaca zawartosc rekordesetu tabeli samochod szukajaca kryterium w kolumnie
    'samochodu.
    Public Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String)
        Dim SQL As String

        ' Kolumna is spliced into the SQL as a column name, so it must match a real column of
        ' samochod; otherwise the search is skipped and rs is left on CzyKolumna's zero-row probe
        ' result instead of the previous listing.
        If Not CzyKolumna(Kolumna) Then
            Exit Sub
        End If
        ' The criterion is converted with KonwersjaSql and wrapped in * on both sides; results are
        ' ordered by nrrej, as in Odswierz.
        SQL = "select * from  samochod where " & Kolumna & " like '*" & KonwersjaSql(Kryterium) & "*' order by nrrej"
        rs.otworzRs(SQL)
    End Sub

    'sprawdzenie czy podana nazwa jest kolumna tabeli samochod
    Private Function CzyKolumna(ByVal Kolumna As String) As Boolean
        ' The where 1=0 query returns no rows but still carries the table's field list, which is
        ' all this check needs; if the open yields Nothing the check answers False.
        Dim pola As ADODB.Recordset = rs.otworzRs("select * from samochod where 1=0")
        If pola Is Nothing Then
            Return False
        End If
        For Each pole As ADODB.Field In pola.Fields
            ' Names are compared ignoring case, so NRREJ matches the nrrej column.
            If String.Equals(pole.Name, Kolumna, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function


    'metoda sprawdzajaca czy samochod istnieje w tabeli samochod
    Public Function CzyJest() As Boolean
        CzyJest = False
        Dim SQL As String

        ' Looks up the inherited _mId, so it must be set before calling; the result is True when
        ' at least one row comes back.
        SQL = "SELECT * FROM samochod where id=" & _mId & ";"
        rs.otworzRs(SQL)
        If rs.czyKoniec = False Then
            CzyJest = True
        End If
    End Function


    'metoda sprawdzajaca czy samochod o danym numerze rejestracyjnym istnieje w tabeli samochod
    Public Function CzyJest(ByVal Kod As String) As Boolean
        CzyJest = False
        Dim SQL As String

        ' Checks by registration number, with the key converted by KonwersjaSql in the same way
        ' NrRej converts it before storing.
        SQL = "SELECT * FROM samochod  where nrrej='" & KonwersjaSql(Kod) & "' ;"
        rs.otworzRs(SQL)
        If rs.czyKoniec = False Then
            CzyJest = True
        End If
    End Function

    'Usuniecie samochodu
    Public Function Usun(ByVal Id As Long) As Boolean
        Dim SQL As String
        ' Any kilometry row whose idsam equals Id blocks the delete; only an empty result lets the
        ' samochod row be removed.
        SQL = "select id from kilometry where idsam=" & Id

        rs.otworzRs(SQL)
        If rs.czyKoniec = True Then
            SQL = " delete from samochod where id=" & Id
            mBaza.wykonajSQL(SQL)
            Usun = True
        Else
            ' The refusal is shown to the user and False is returned, with no row touched.
            MsgBox("Nie można usunąć tego samochodu ponieważ jest on powiązany z dokumentami", vbInformation)
            Usun = False
        End If
    End Function

    'Dodanie nowego samochodu
    Public Sub Nowy()
        Dim SQL, SQL2 As String

        ' Nowy and Popraw both do nothing when no name has been staged.
        If mNazwa = "" Then
            Exit Sub
        End If

        SQL = "insert into samochod ("
        SQL2 = ") values("

        SQL = SQL & "nazwa"
        SQL2 = SQL2 & "'" & mNazwa & "'"

        SQL = SQL & ",nrrej"
        SQL2 = SQL2 & ",'" & mNrRej & "'"

        SQL = SQL & ",pojemnosc"
        ' Numbers are quoted like text, and mWartosc is formatted by the current culture when
        ' concatenated.
        SQL2 = SQL2 & ",'" & mPojemnosc & "'"

        SQL = SQL & ",cena"
        SQL2 = SQL2 & ",'" & mWartosc & "'"

        SQL = SQL & ",typ"
        SQL2 = SQL2 & ",'" & mTyp & "'"

        SQL = SQL & ",wlasciciel"
        SQL2 = SQL2 & ",'" & mWlasciciel & "'"

        SQL = SQL & ",marka"
        SQL2 = SQL2 & ",'" & mMarka & "'"

        SQL = SQL & SQL2 & ")"
        mBaza.wykonajSQL(SQL)

    End Sub

    'Poprawienie istniejacego samochodu
    Public Sub Popraw(ByVal Id As Long)
        Dim SQL As String

        If mNazwa = "" Then
            Exit Sub
        End If

        SQL = "update samochod set nazwa='" & mNazwa & "' "

        SQL = SQL & ",nrrej='" & mNrRej & "' "

        SQL = SQL & ",pojemnosc='" & mPojemnosc & "' "

        SQL = SQL & ",cena='" & mWartosc & "' "

        SQL = SQL & ",typ='" & mTyp & "' "

        SQL = SQL & ",wlasciciel='" & mWlasciciel & "' "

        SQL = SQL & ",marka='" & mMarka & "' "

        ' All seven columns are rewritten from the staged fields, so any setter not called since
        ' construction writes its field's default value.
        SQL = SQL & " where id=" & Id
        mBaza.wykonajSQL(SQL)

    End Sub
End Class
