''' <summary>
''' Wraps the wer table through its nazwa column. Nazwa reads the current row of rs, and its setter
''' stores a KonwersjaSql-converted value in the inherited mNazwa. Nowy and Popraw write mNazwa into
''' SQL, and both do nothing while the name is empty. Usun passes the id and the table name to the
''' base method.
''' </summary>
Public Class cWer
    Inherits CDane

    Sub New(ByVal baza As cBaza)
        MyBase.New(baza)
    End Sub

    Public Property Nazwa()
        Get
            Return rs.Wartosc("nazwa")
        End Get
        Set(ByVal value)
            mNazwa = KonwersjaSql(value)
        End Set
    End Property

    Sub Odswierz()
        Dim stSQL As String

        stSQL = "select * from wer "

        rs.otworzRs(stSQL)

        Poczatek()
    End Sub

    Overloads Sub Usun(ByVal Id As Long)
        Me.Usun(Id, "wer")
    End Sub

    Sub Nowy()
        Dim stSQL_A As String
        Dim stSQL_B As String

        If mNazwa = "" Then Exit Sub

        stSQL_A = "insert into wer("
        stSQL_B = ") values("

        stSQL_A = stSQL_A & "nazwa"
        stSQL_B = stSQL_B & "'" & mNazwa & "'"

        stSQL_A = stSQL_A & stSQL_B + ")"

        mBaza.wykonajSQL(stSQL_A)
    End Sub

    Sub Popraw(ByVal Id As Long)
        Dim stSQL As String

        If mNazwa = "" Then Exit Sub

        stSQL = "update wer set nazwa='" & mNazwa & "' "

        stSQL = stSQL & " where id=" & Id
        mBaza.wykonajSQL(stSQL)
    End Sub
End Class
