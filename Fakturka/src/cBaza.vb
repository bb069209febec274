''' <summary>
''' Wraps one ADODB connection to a Jet database file and gives callers small SQL helpers that open
''' the connection when it is not open, run a statement and read the first field of the first row.
''' Every helper catches its own errors, writes them to bledy.log through Blad and returns a
''' fallback (False, 0 or Nothing) rather than throwing. otworzBaze must run before any helper,
''' because m_db is only created there. Kompakt closes the connection, compacts and archives the
''' file, then reopens it on both the success and the failure path.
''' </summary>
Public Class cBaza
    Private m_db As ADODB.Connection
    Private m_nazwaBazy As String
    Private m_user As String
    Private m_pass As String
    Private m_provider As String

    ''' <summary>
    ''' Appends to bledy.log in the startup folder using file number 1, which is closed again before
    ''' returning. If opening in Append mode throws, the write is retried once in Binary mode, and
    ''' a failure there is dropped.
    ''' </summary>
    Public Sub Blad(ByVal b As String)
        Try
            FileOpen(1, Application.StartupPath & "/bledy.log", OpenMode.Append)
            WriteLine(1, vbCr & Now & ":" & b)
            FileClose(1)
        Catch
            Try
                FileOpen(1, Application.StartupPath & "/bledy.log", OpenMode.Binary)
                Try
                    WriteLine(1, vbCr & Now & ":" & b)
                Finally
                    FileClose(1)
                End Try
            Catch
            End Try
        End Try
    End Sub

    ReadOnly Property NazwaBazy()
        Get
            Return m_nazwaBazy
        End Get
    End Property
    ReadOnly Property Pass()
        Get
            Return m_pass
        End Get
    End Property
    ReadOnly Property User()
        Get
            Return m_user
        End Get
    End Property
    Public Property provider As String
        Get
            Return m_provider
        End Get
        Set(value As String)
            m_provider = value
        End Set
    End Property



    ''' <summary>
    ''' Returns True only when Execute finishes; on any error the exception, Err.Description and the
    ''' statement are logged together and False comes back.
    ''' </summary>
    Public Function wykonajSQL(ByVal sql As String) As Boolean
        Try
            If m_db.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                    m_db.Open()
            m_db.Execute(sql)

        Catch ex As Exception
            Blad(ex.ToString & " " & Err.Description & " " & sql)
            Return False
        End Try
        Return True
    End Function
    Public Function wykonajSQLinsert(ByVal sql As String) As Long
        Try
            If m_db.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                    m_db.Open()
            m_db.Execute(sql)

        Catch ex As Exception
            Blad(ex.ToString & " " & Err.Description & " " & sql)
            Return 0
        End Try
        'pobierz ostatni wstawiony  numer
        Try
            ' @@identity is read on the same connection right after the insert, so it gives the
            ' key just created there; a failure at this step also returns 0.
            wykonajSQLinsert = m_db.Execute("SELECT @@identity").Fields(0).Value
        Catch ex As Exception
            Blad(ex.ToString & " " & Err.Description & " " & sql)
            Return 0
        End Try
    End Function
    Public Function otworzBaze() As Boolean
        'open db
        Try
            m_db = New ADODB.Connection
            ' Built only from the provider and the file path at open time, so changing provider
            ' takes effect at the next otworzBaze.
            m_db.ConnectionString = "provider=" & m_provider & ";Data Source=" & m_nazwaBazy
            m_db.Open()
            Return True
        Catch ex As Exception
            Blad(ex.ToString)
            Return False
        End Try
    End Function

    Sub zamknijBaze()
        'zamknij baze
        Try
            If m_db IsNot Nothing Then
                ' Close is only called when a connection was ever created; an error here is logged
                ' and not passed on.
                m_db.Close()
            End If

        Catch ex As Exception
            Blad(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' True when Dir finds a file at the stored path, so a wildcard in the name would also match.
    ''' </summary>
    Function CzyJest() As Boolean
        'czy jest baza
        Dim s As String = Dir(m_nazwaBazy)
        If s = "" Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function podajBaze() As ADODB.Connection
        'podaj baze
        Return m_db
    End Function

    Sub New(ByVal nazwaBazy As String, ByVal user As String, ByVal pass As String)
        m_nazwaBazy = nazwaBazy
        m_user = user
        m_pass = pass
        ' Jet 4.0 is the default; Kompakt and cBazaDanych.Baza always use Jet 4.0 no matter what
        ' is set here.
        m_provider = "microsoft.jet.oledb.4.0"
    End Sub
    Function Rozmiar(Tabela As String) As Long
        'rozmiar tabeli
        Dim sql = "select count(*) from " & Tabela
        Dim rs As ADODB.Recordset
        Try
            If m_db.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                    m_db.Open()
            rs = m_db.Execute(sql)
            If Not rs.BOF Then
                Rozmiar = rs.Fields(0).Value
            Else
                Rozmiar = 0
            End If

        Catch ex As Exception
            Blad(ex.ToString)
            Rozmiar = 0
        End Try

    End Function
    Function Suma(ByVal Pole As String, ByVal Tabela As String) As String
        'suma pola w tabeli
        Dim sql = "select sum(" & Pole & ") from " & Tabela
        Dim rs As ADODB.Recordset
        Try
            If m_db.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                    m_db.Open()
            rs = m_db.Execute(sql)
            If Not rs.BOF Then
                Suma = rs.Fields(0).Value
            Else
                Suma = Nothing
            End If

        Catch ex As Exception
            Blad(ex.ToString)
            Suma = Nothing
        End Try
    End Function
    Function Srednia(ByVal Pole As String, ByVal Tabela As String) As String
        'wartosc srednia
        Dim sql = "select avg(" & Pole & ") from " & Tabela
        Dim rs As ADODB.Recordset
        Try
            If m_db.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                    m_db.Open()
            rs = m_db.Execute(sql)
            If Not rs.BOF Then
                Srednia = rs.Fields(0).Value
            Else
                Srednia = Nothing
            End If

        Catch ex As Exception
            Blad(ex.ToString)
            Srednia = Nothing
        End Try


    End Function
    Function Wartosc(ByVal Pole As String, ByVal Tabela As String, ByVal Warunek As String)
        'wartosc
        Dim sql = "select " & Pole & " from " & Tabela & " " & Warunek
        Dim rs As ADODB.Recordset
        Try
            If m_db.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                    m_db.Open()
            rs = m_db.Execute(sql)
            If Not rs.BOF Then
                Wartosc = rs.Fields(0).Value
            Else
                Wartosc = Nothing
            End If

        Catch ex As Exception
            Blad(ex.ToString)
            Wartosc = Nothing
        End Try
    End Function
    Function Maksymalny(ByVal Pole As String, ByVal Tabela As String) As Long
        ' Returns the largest value as a Long; no row or any error gives 0, the same value an
        ' empty result or a real zero would show.
        Dim sql = "select max(" & Pole & ") from " & Tabela
        Dim rs As ADODB.Recordset
        Try
            If m_db.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                    m_db.Open()
            rs = m_db.Execute(sql)
            If Not rs.BOF Then
                Maksymalny = rs.Fields(0).Value
            Else
                Maksymalny = 0
            End If

        Catch ex As Exception
            Blad(ex.ToString)
            Maksymalny = 0
        End Try

    End Function


    Function Minimalny(ByVal Pole As String, ByVal Tabela As String) As Long

        ' Mirror of Maksymalny using min, with 0 on no row or on error.
        Dim sql = "select min(" & Pole & ") from " & Tabela
        Dim rs As ADODB.Recordset
        Try
            If m_db.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                    m_db.Open()
            rs = m_db.Execute(sql)
            If Not rs.BOF Then
                Minimalny = rs.Fields(0).Value
            Else
                Minimalny = 0
            End If

        Catch ex As Exception
            Blad(ex.ToString)
            Minimalny = 0
        End Try

    End Function


#Region "OSZCZEDZANIE MIEJSCA NA DYSKU"

    ' w wyniku oszczedzamu miejsce na dysku
    ' mniejszy plik
    Sub Kompakt()
        Try
            ' The file must not be held open during compaction, so the connection is closed first
            ' and an error from closing is ignored.
            m_db.Close()
        Catch
        End Try
        Try
            'Create an instance of the Jet Replication Object.
            Dim JRO As JRO.JetEngine = New JRO.JetEngine()
            ' Replace ignores case here, so c:\dane\f.mdb becomes c:\dane\f_new.mdb. A leftover
            ' target is removed because CompactDatabase needs a destination that does not exist.
            Dim nowaBaza As String = Replace(m_nazwaBazy, ".mdb", "_new.mdb", , , CompareMethod.Text)
            If Dir(nowaBaza) <> "" Then
                Kill(nowaBaza)
            End If
            ' Compacts into the _new file as Jet engine type 5, leaving the original untouched
            ' until the steps below.
            JRO.CompactDatabase("Provider=microsoft.jet.oledb.4.0;Data Source=" & m_nazwaBazy, "Provider=microsoft.jet.oledb.4.0;Data Source=" & nowaBaza & ";Jet OLEDB:Engine Type=5")

            If Not IO.Directory.Exists(Application.StartupPath & "/archiwum") Then
                IO.Directory.CreateDirectory(Application.StartupPath & "/archiwum")
            End If
            ' The original file is archived with a yyyyMMdd HHmmss timestamp before it is
            ' overwritten, so a copy survives if the next copy fails.
            IO.File.Copy(m_nazwaBazy, Application.StartupPath & "/archiwum/fakturka " & Format(Now, "yyyyMMdd HHmmss") & ".mdb", overwrite:=True)
            If Dir(nowaBaza) <> "" Then
                ' Only when the compacted file exists does it replace the original; afterwards the
                ' temporary file is deleted.
                My.Computer.FileSystem.CopyFile(nowaBaza, m_nazwaBazy, True)
            End If
            If Dir(nowaBaza) <> "" Then
                Kill(nowaBaza)
            End If
            otworzBaze()
        Catch ex As Exception
            ' Whatever step failed, the connection is reopened so callers can continue; the error
            ' itself is not logged.
            otworzBaze()
        End Try
    End Sub

#End Region

End Class
