''' <summary>
''' Base for data classes that query through a cRekord cursor and change rows through cBaza SQL. The
''' constructor ties both to one cBaza, and the navigation methods and Id read straight from that
''' shared cursor.
''' </summary>
Public MustInherit Class CDane
    Protected mBaza As cBaza
    Protected rs As cRekord

    Friend _mId As Long
    Friend mNazwa As String

    Sub Close()
        rs.Close()
    End Sub

    'konwersja sql
    Function KonwersjaSql(ByVal tekst As String) As String
        'w tekscie ma byc '
        If InStr(1, tekst, "'") > 0 Then
            Dim i As Long
            Dim w As String
            Dim tmp As String
            ' Keeps the text before the first apostrophe, then walks from there to the end and
            ' turns every ' into a backtick, so "O'Neil" becomes "O`Neil".
            tmp = Mid$(tekst, 1, InStr(1, tekst, "'") - 1)
            For i = InStr(1, tekst, "'") To Len(tekst)
                w = Mid$(tekst, i, 1)
                If w = "'" Then w = "`"
                tmp = tmp & w
            Next i
            Return tmp
        Else
            Return tekst
        End If
    End Function

    'kazda klasa bedzie miala pole id
    Property Id() As Long
        Get
            Id = rs.WartoscI("id")
        End Get
        Set(value As Long)
            _mId = value
        End Set
    End Property

    Sub Poczatek()
        rs.Poczatek()
    End Sub

    Sub Koniec()
        rs.Koniec()
    End Sub

    Sub Nastepny()
        rs.Nastepny()
    End Sub

    Sub Poprzedni()
        rs.Poprzedni()
    End Sub

    Function CzyKoniec() As Boolean
        CzyKoniec = rs.czyKoniec()
    End Function


    Sub New(ByVal baza As cBaza)
        mBaza = baza
        rs = New cRekord(baza)
    End Sub
    'usun
    Protected Sub Usun(ByVal nrId As Long, ByVal nazwaTabeli As String)
        ' For nrId 5 and table "faktury" this runs "delete from faktury where id=5"; the result of
        ' wykonajSQL is not passed back.
        Dim s As String = "delete from " & nazwaTabeli & " where id=" & nrId
        mBaza.wykonajSQL(s)
    End Sub
End Class
