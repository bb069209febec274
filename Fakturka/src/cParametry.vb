''' <summary>
''' Stores named settings per user in the parametry table, keyed by name and user number, with 0 as
''' the default user. CzyJest returns a setting's opis text, and Zapisz inserts or updates it. Each
''' of them closes rs before returning.
''' </summary>
Public Class cParametry
    Inherits CDane
    Private mUzytkownik As Long
    Private mOpis As String
    Public Property Uzytkownik() As Long
        Get
            Return rs.WartoscI("uzytkownik")
        End Get
        Set(ByVal Value As Long)
            mUzytkownik = Value
        End Set
    End Property
    Public Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub
    Public Sub Odswierz()
        Dim mSql = "select * from parametry order by id"
        rs.otworzRs(mSql)
        Poczatek()
    End Sub
    ''' <summary>
    ''' Returns Nothing when no row matches the name and user. Otherwise it returns the opis of the
    ''' first matching row.
    ''' </summary>
    Public Overloads Function CzyJest(ByVal nazwa As String, Optional ByVal Uzytkownik As Long = 0) As Object
        Dim mOpis
        Dim mSql As String = "select * from parametry where nazwa like '" & KonwersjaSql(nazwa) & "' and uzytkownik=" & Uzytkownik
        rs.otworzRs(mSql)
        If Not rs.czyKoniec Then mOpis = rs.Wartosc("opis")
        rs.Close()
        ' Print margins (the *mar* names) are stored in tenths of a millimetre, whole millimetres,
        ' which Windows' page setup dialog takes as they are; Mono's takes hundredths of an inch.
        If nazwa.Contains("mar") AndAlso IsNumeric(mOpis) AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then mOpis = CLng(CLng(mOpis / 10) * 3.94)
        ' Example for a margin on Mono: a stored value of 100 becomes CLng(100 / 10) = 10, and 10
        ' * 3.94 = 39.4 is returned as 39.
        Return mOpis
    End Function
    Public Overloads Sub Usun(ByVal Id As Long)
        MyBase.Usun(Id, "parametry")
    End Sub
    ''' <summary>
    ''' KonwersjaSql is applied to the name and text before the lookup, so the same converted name
    ''' is used for the check and for the write. If no row matches, one row is inserted. Otherwise
    ''' opis is updated on every row that matches both the name and the user.
    ''' </summary>
    Public Overloads Sub Zapisz(ByVal nazwa As String, ByVal opis As String, Optional ByVal Uzytkownik As Long = 0)
        nazwa = KonwersjaSql(nazwa)
        opis = KonwersjaSql(opis)
        Dim mSql As String = "select * from parametry where nazwa like '" & nazwa & "' and uzytkownik=" & Uzytkownik
        rs.otworzRs(mSql)
        If rs.czyKoniec Then
            mSql = "insert into parametry("
            Dim mWartosc As String = ") values("
            mSql &= "nazwa"
            mWartosc &= "'" & nazwa & "'"
            mSql &= ",uzytkownik"
            mWartosc &= "," & Uzytkownik & ""
            mSql &= ",opis"
            mWartosc &= ",'" & opis & "'"
            mSql &= mWartosc & ")"
        Else
            mSql = "update parametry set"
            mSql &= " opis='" & opis & "' "

            mSql &= " where nazwa like '" & nazwa & "' and uzytkownik=" & Uzytkownik & ""
        End If
        ' The lookup only decides between insert and update, so rs is closed before the chosen
        ' statement runs.
        rs.Close()
        mBaza.wykonajSQL(mSql)
    End Sub

End Class
