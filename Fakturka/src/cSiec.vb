''' <summary>
''' Maintains the siec table, whose rows carry two names, nazwa and nazwa2. Getters read the current
''' row of the inherited recordset rs, while setters stage KonwersjaSql-converted text in mNazwa and
''' mNazwa2 for Nowy and Popraw. Lookups reopen rs and answer by whether any row came back, matching
''' by id, by nazwa or by nazwa2.
''' </summary>
Public Class cSiec
    Inherits CDane
    Private mNazwa2 As String

    'Nazwa2 sieci
    Public Property Nazwa2() As String
        Get
            Return rs.Wartosc("nazwa2")
        End Get
        Set(ByVal Value As String)
            mNazwa2 = KonwersjaSql(Value)
        End Set
    End Property

    'Nazwa sieci
    Public Property Nazwa() As String
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal Value As String)
            mNazwa = KonwersjaSql(Value)
        End Set
    End Property

    'Konstruktor sieci
    Public Sub New(ByVal baza As Fakturka.cBaza)
        MyBase.New(baza)
    End Sub

    Public Sub Odswierz()
        Dim SQL As String

        ' There is no ORDER BY, so rows come in whatever order the database returns them.
        SQL = "SELECT * FROM siec"
        rs.otworzRs(SQL)
    End Sub


    'Metoda odswiezajaca zawartosc rekordesetu tabeli siec szukajaca kryterium w kolumnie
    'sieci.
    Public Sub Szukaj(ByVal Kryterium As String, ByVal Kolumna As String)
        Dim SQL As String

        ' Kolumna goes into the SQL unquoted, so it is first checked against the real columns of
        ' siec; if it is not found the search is skipped.
        If Not CzyKolumna(Kolumna) Then
            Exit Sub
        End If
        SQL = "select * from  siec where " & Kolumna & " like '*" & KonwersjaSql(Kryterium) & "*' "
        rs.otworzRs(SQL)
    End Sub

    'sprawdzenie czy podana nazwa jest kolumna tabeli siec
    Private Function CzyKolumna(ByVal Kolumna As String) As Boolean
        ' The zero-row query exposes only the field list, and column names are compared ignoring
        ' case.
        Dim pola As ADODB.Recordset = rs.otworzRs("select * from siec where 1=0")
        If pola Is Nothing Then
            Return False
        End If
        For Each pole As ADODB.Field In pola.Fields
            If String.Equals(pole.Name, Kolumna, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next
        Return False
    End Function

    'sprawdzenie czy istnieje siec po danym Id
    Public Function CzyJest() As Boolean
        CzyJest = False
        Dim SQL As String

        ' Uses the inherited _mId, which must be set beforehand.
        SQL = "SELECT * FROM siec where id=" & _mId & ";"
        rs.otworzRs(SQL)
        If rs.czyKoniec = False Then
            CzyJest = True
        End If
    End Function

    'sprawdzenie czy istnieje siec o danej nazwie
    Public Function CzyJest(ByVal Kod As String) As Boolean
        CzyJest = False
        Dim SQL As String

        SQL = "SELECT * FROM siec  where nazwa='" & KonwersjaSql(Kod) & "' ;"
        rs.otworzRs(SQL)
        If rs.czyKoniec = False Then
            CzyJest = True
        End If
    End Function

    'sprawdzenie czy istnieje siec o danej Nazwie2
    Public Function CzyJestKod(ByVal Kod As String) As Boolean
        CzyJestKod = False
        Dim SQL As String

        ' Same check as CzyJest(Kod), but against nazwa2.
        SQL = "SELECT * FROM siec  where nazwa2='" & KonwersjaSql(Kod) & "' ;"
        rs.otworzRs(SQL)
        If rs.czyKoniec = False Then
            CzyJestKod = True
        End If
    End Function

    'usuniecie firmy z sieci
    Public Function Usun(ByVal Id As Long) As Boolean
        Dim SQL As String
        SQL = " delete from siec where id=" & Id
        mBaza.wykonajSQL(SQL)
        ' Returns True in every case once the delete has been issued.
        Usun = True
    End Function

    'Dodanie nowej sieci
    Public Sub Nowy()
        Dim SQL, SQL2 As String

        ' Unlike cSamochod.Nowy, this inserts even when no name has been staged.
        SQL = "insert into Siec ("
        SQL2 = ") values("

        SQL = SQL & "nazwa"
        SQL2 = SQL2 & "'" & mNazwa & "'"

        SQL = SQL & ",nazwa2"
        SQL2 = SQL2 & ",'" & mNazwa2 & "'"

        SQL = SQL & SQL2 & ")"
        mBaza.wykonajSQL(SQL)

    End Sub

    'poprawienie istniejacych danych o sieci
    Public Sub Popraw(ByVal Id As Long)
        Dim SQL As String

        SQL = "update siec set nazwa='" & mNazwa & "' "

        SQL = SQL & ",nazwa2='" & mNazwa2 & "' "

        SQL = SQL & " where id=" & Id
        mBaza.wykonajSQL(SQL)

    End Sub
End Class
