Imports ADODB

''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
'Definicja klasy cRekord
'zawiera rs oraz metody do niej odnoszące się, czyli przesuwania się, odczytu
'plik: cRekord.vb
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
Public Class cRekord

    Private m_rs As ADODB.Recordset
    Private mBaza As cBaza
    'Metoda zwraca czy polozenie recordsetu jest na koncu
    Public Function czyKoniec() As Boolean

        czyKoniec = True
        Try
            czyKoniec = m_rs.EOF
        Catch ex As Exception

            czyKoniec = True
        End Try

    End Function

    Public Function SqlKonwersja(ByVal tekst As String) As String

        Dim i As Long
        Dim dopisek As String
        Dim tekst2 As String
        If InStr(1, tekst, "`") > 0 Then
            tekst2 = Mid(tekst, 1, InStr(1, tekst, "`") - 1)
            For i = InStr(1, tekst, "`") To Len(tekst)
                dopisek = Mid(tekst, i, 1)
                If dopisek = "`" Then
                    dopisek = "'"
                End If
                tekst2 = tekst2 & dopisek
            Next i
            SqlKonwersja = tekst2
            Exit Function
        End If
        SqlKonwersja = tekst

    End Function


    Public Function KonwersjaSql(ByVal tekst As String) As String

        Dim i As Long
        Dim dopisek As String
        Dim tekst2 As String
        If InStr(1, tekst, "'") > 0 Then
            tekst2 = Mid(tekst, 1, InStr(1, tekst, "'") - 1)
            For i = InStr(1, tekst, "'") To Len(tekst)
                dopisek = Mid(tekst, i, 1)
                If dopisek = "'" Then
                    dopisek = "`"
                End If
                tekst2 = tekst2 & dopisek
            Next i
            KonwersjaSql = tekst2
            Exit Function
        End If
        KonwersjaSql = tekst

    End Function


    'Metoda zwraca czy polozenie recordsetu jest na poczatku
    Public Function czyPoczatek() As Boolean

        czyPoczatek = True
        Try
            czyPoczatek = m_rs.BOF
        Catch ex As Exception

            czyPoczatek = True
        End Try

    End Function


    'Metoda przesuwa pozycje recordsetu na pierwszy rekord
    Public Sub Poczatek()
        Try
            With m_rs
                If .Fields.Count > 0 Then
                    m_rs.MoveFirst()
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub


    Public Sub Koniec()
        Try
            With m_rs
                If .Fields.Count > 0 Then
                    m_rs.MoveLast()
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub


    'Metoda przesuwa pozycje recordsetu o jeden rekord w przód
    Public Sub Nastepny()
        Try
            With m_rs
                If .Fields.Count > 0 Then
                    m_rs.MoveNext()
                End If
            End With
        Catch ex As Exception
            mBaza.Blad(ex.ToString)
        End Try
    End Sub


    'Metoda przesuwa pozycje recordsetu o jeden rekord wstecz
    Public Sub Poprzedni()
        Try
            With m_rs
                If .Fields.Count > 0 Then
                    m_rs.MovePrevious()
                End If
            End With
        Catch ex As Exception
            mBaza.Blad(ex.ToString)
        End Try
    End Sub


    'Metoda przesuwa pozycje recordsetu o podana ilosc rekordow
    Public Sub Przesun(ByVal iloscRekordow As Long)
        Try
            With m_rs
                If .Fields.Count > 0 Then
                    m_rs.Move(iloscRekordow)
                End If
            End With
        Catch ex As Exception
            mBaza.Blad(ex.ToString)
        End Try
    End Sub


    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą nazwie pola
    'w postaci napisu.

    Public Function Wartosc(ByVal pole As String) As String
        Wartosc = ""
        Try
            If m_rs.Fields(pole).Value IsNot System.DBNull.Value Then
                Wartosc = SqlKonwersja(m_rs.Fields(pole).Value)
            End If
        Catch ex As Exception
        End Try
    End Function

    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą kolumnie o numerze
    'w postaci napisu.


    Public Function Wartosc(ByVal pole As Long) As String
        Wartosc = ""
        Try
            If m_rs.Fields(pole).Value IsNot System.DBNull.Value Then
                Wartosc = SqlKonwersja(m_rs.Fields(pole).Value)
            End If
        Catch ex As Exception
        End Try
    End Function


    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą nazwie pola
    'w postaci wartosc logicznej (boolean)

    Public Function WartoscB(ByVal pole As String) As Boolean
        WartoscB = False
        Try
            If m_rs.Fields(pole) IsNot System.DBNull.Value Then
                WartoscB = m_rs.Fields(pole).Value
            End If
        Catch ex As Exception
        End Try
    End Function


    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą kolumnie o numerze
    'w postaci wartosc logicznej (boolean)

    Public Function WartoscB(ByVal pole As Long) As Boolean
        WartoscB = False
        Try
            If m_rs.Fields(pole) IsNot System.DBNull.Value Then
                WartoscB = m_rs.Fields(pole).Value
            End If
        Catch ex As Exception
        End Try
    End Function


    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą nazwie pola
    'w postaci liczby calkowitej (long)

    Public Function WartoscI(ByVal pole As String) As Long
        WartoscI = 0
        Try
            If m_rs.Fields(pole) IsNot System.DBNull.Value Then
                WartoscI = m_rs.Fields(pole).Value
            End If
        Catch ex As Exception
        End Try
    End Function


    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą kolumnie o numerze
    'w postaci liczby calkowitej (long)

    Public Function WartoscI(ByVal pole As Long) As Long
        WartoscI = 0
        Try
            If m_rs.Fields(pole) IsNot System.DBNull.Value Then
                WartoscI = m_rs.Fields(pole).Value
            End If
        Catch ex As Exception
        End Try
    End Function


    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą nazwie pola
    'w postaci daty (date)

    Public Function WartoscD(ByVal pole As String) As Date
        WartoscD = "00:00:00"
        Try
            If m_rs.Fields(pole) IsNot System.DBNull.Value Then
                WartoscD = m_rs.Fields(pole).Value
            End If
        Catch ex As Exception
        End Try
    End Function


    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą kolumnie o numerze
    'w postaci daty (date)

    Public Function WartoscD(ByVal pole As Long) As Date
        WartoscD = "00:00:00"
        Try
            If m_rs.Fields(pole) IsNot System.DBNull.Value Then
                WartoscD = m_rs.Fields(pole).Value
            End If
        Catch ex As Exception
        End Try
    End Function


    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą nazwie pola
    'w postaci liczby (decimal)

    Public Function WartoscS(ByVal pole As String) As Decimal
        WartoscS = 0.0#
        Try
            If m_rs.Fields(pole) IsNot System.DBNull.Value Then
                WartoscS = m_rs.Fields(pole).Value
            End If
        Catch ex As Exception
        End Try
    End Function


    'Funkcja zwraca wartosc pola recordsetu odpowiadajacą kolumnie o numerze
    'w postaci liczby (decimal)

    Public Function WartoscS(ByVal pole As Long) As Decimal
        WartoscS = 0.0#
        Try
            If m_rs.Fields(pole) IsNot System.DBNull.Value Then
                WartoscS = m_rs.Fields(pole).Value
            End If
        Catch ex As Exception
        End Try
    End Function

    Public Function Count() As Integer
        Try
            Count = m_rs.Fields.Count
        Catch ex As Exception
            Count = 0
        End Try
    End Function

    'Funkcja tworzy recordset poprzez wykonanie zapytania SQL
    'i otworzenia utworzonego wczesniej polaczenia.
    Public Function otworzRs(ByVal sql As String) As ADODB.Recordset

        Try
            If (mBaza.podajBaze().State <> ADODB.ObjectStateEnum.adStateOpen) Then
                mBaza.podajBaze().Open()

            End If
            If m_rs IsNot Nothing AndAlso m_rs.State <> 0 Then
                m_rs.Close()
            End If
            m_rs = mBaza.podajBaze().Execute(sql)
            Return m_rs
        Catch ex As Exception
            mBaza.Blad(ex.ToString)
            otworzRs = Nothing
        End Try
    End Function

    Public Sub New(ByVal baza As cBaza)
        mBaza = baza
    End Sub

    Public Sub Close()
        Try
            If IsNothing(m_rs) = False Then
                m_rs.Close()
            End If

        Catch ex As Exception
            mBaza.Blad(ex.ToString)
        End Try
    End Sub

End Class
