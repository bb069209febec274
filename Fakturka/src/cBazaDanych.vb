' Creates and extends the database structure: Baza makes the .mdb file through ADOX when it is
' missing, or borrows the open cBaza connection, and stores the connection in mBaza. Tabela,
' Kolumna and Indeks then send DDL over mBaza, so Baza has to be called first. Kolumna calls
' Tabela itself, so adding a column to a new table also creates that table with an identity id
' key. Errors go to cBaza.Blad, except in Indeks, which drops them.
Imports System.Data.OleDb
Public Class cBazaDanych
    Private m_nazwaBazy As String
    Private m_user As String
    Private m_pass As String
    Private m_provider As String
    Private zBaza As cBaza
    Private mBaza As ADODB.Connection
    Private strConnect As String

    ''' <summary>
    ''' Copies the name, login and provider out of cBaza and keeps the object for CzyJest, podajBaze
    ''' and error logging.
    ''' </summary>
    Sub New(ByVal baza As cBaza)
        'dowiedz sie o bazie
        m_nazwaBazy = baza.NazwaBazy
        m_user = baza.User
        m_pass = baza.Pass
        m_provider = baza.provider
        zBaza = baza
    End Sub


    ''' <summary>
    ''' Returns False when it had to create a new empty file and True when the file already existed.
    ''' </summary>
    Function Baza() As Boolean
        If zBaza.CzyJest() = False Then
            Dim catalog As New ADOX.Catalog
            strConnect = "Provider=microsoft.jet.oledb.4.0;Data Source=" & m_nazwaBazy
            ' The catalog is always created with Jet 4.0, while the connection opened next uses
            ' the provider taken from cBaza.
            catalog.Create(strConnect)
            mBaza = New ADODB.Connection
            mBaza.ConnectionString = "provider=" & m_provider & ";Data Source=" & m_nazwaBazy
            mBaza.Open()
            Return False
        Else
            ' Uses the cBaza connection object itself, so statements here run on the same
            ' connection as the rest of the program.
            mBaza = zBaza.podajBaze
            Return True
        End If

    End Function

    Sub Tabela(ByVal nazwa As String)
        Dim rs As ADODB.Recordset
        Try
            If mBaza.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                Me.mBaza.Open()
            ' WHERE 1=0 returns no rows, so an existing table is left as it is; when the table is
            ' missing, Execute throws and the Catch block creates it.
            rs = mBaza.Execute("SELECT 1 FROM " & nazwa & " WHERE 1=0;")
            If Not rs.BOF Then
                mBaza.Execute("create table   " & nazwa & " (id INT IDENTITY (1,1) PRIMARY KEY);")
            End If
            rs.Close()
        Catch
            Try
                If mBaza.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                        Me.mBaza.Open()
                ' Each new table starts with only an identity primary key named id; a failure
                ' here, for example from an unopened connection, is logged.
                mBaza.Execute("create table   " & nazwa & " (id INT IDENTITY (1,1) PRIMARY KEY);")
            Catch ex As Exception
                zBaza.Blad(ex.ToString)
            End Try
        End Try
    End Sub

    Sub Indeks(ByVal nazwaTabeli As String, ByVal nazwaIndeksu As String, ByVal Kolumny As String)
        'wykonuj indeks
        Dim sql As String
        Try
            ' For ("faktury", "ix_nr", "nr, data") this builds "CREATE INDEX ix_nr ON faktury (nr,
            ' data) "; any error, such as an index that already exists, is ignored without
            ' logging.
            sql = "CREATE INDEX " & nazwaIndeksu & " ON " & nazwaTabeli & " (" & Kolumny & ") "
            If mBaza.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                      Me.mBaza.Open()
            mBaza.Execute(sql)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Chooses the Jet SQL type that Kolumna writes, for example varchar with a size, memo,
    ''' currency, bit or autonumber.
    ''' </summary>
    Public Enum TypZnaku
        'typ
        calkowity
        znak
        varchar
        data
        memo
        waluta
        bajt
        taknie
        zmiennoporzcinkowa
        automatyczny
    End Enum

    ''' <summary>
    ''' rozmiar is only used by znak and varchar; for other types it is ignored.
    ''' </summary>
    Sub Kolumna(ByVal nazwaTabeli As String, ByVal nazwaKolumny As String, ByVal typ As TypZnaku, Optional ByVal rozmiar As Long = 0)
        Tabela(nazwaTabeli)
        ' jezli jest
        ' jesli nie to dodaj
        Dim rs As ADODB.Recordset
        Dim dt As System.Data.DataTable
        Dim kolumna As Integer
        Dim da As OleDbDataAdapter
        Dim sql As String

        Try
            rs = New ADODB.Recordset
            da = New OleDbDataAdapter
            If mBaza.State <> ADODB.ObjectStateEnum.adStateOpen Then _
                    Me.mBaza.Open()
            ' TOP 1 is enough because only the column list is needed; OleDbDataAdapter.Fill copies
            ' the ADODB recordset into a DataTable so its Columns can be searched by name.
            rs = mBaza.Execute("Select TOP 1 * from " & nazwaTabeli)
            dt = New System.Data.DataTable
            da.Fill(dt, rs)
            kolumna = dt.Columns.IndexOf(nazwaKolumny)
            ' IndexOf gives -1 when the column is absent and 0 for the first column. Any
            ' non-negative index takes the ALTER path, and -1 tries ADD.
            If kolumna >= 0 Then
                rs.Close()
                dt.Clear()
                da = Nothing
                rs = Nothing
                Try
                    ' An existing column has its type changed in place; on this path varchar is
                    ' written as TEXT(n), which Jet treats like varchar(n).
                    sql = "ALTER TABLE " & nazwaTabeli & "  ALTER COLUMN " & nazwaKolumny & " "
                    Select Case typ
                        Case TypZnaku.znak
                            sql = sql & " char(" & rozmiar & ") ;"
                        Case TypZnaku.varchar
                            sql = sql & " TEXT(" & rozmiar & ") ;"
                        Case TypZnaku.data
                            sql = sql & " datetime ;"
                        Case TypZnaku.calkowity
                            sql = sql & " int ;"
                        Case TypZnaku.memo
                            sql = sql & " memo;"
                        Case TypZnaku.waluta
                            sql = sql & " currency ;"
                        Case TypZnaku.bajt
                            sql = sql & " byte ;"
                        Case TypZnaku.taknie
                            sql = sql & " bit ;"
                        Case TypZnaku.zmiennoporzcinkowa
                            sql = sql & " Double ;"
                        Case TypZnaku.automatyczny
                            sql = sql & " autonumber   ;"
                    End Select
                    mBaza.Execute(sql)
                Catch ex As Exception
                    zBaza.Blad(ex.ToString)
                End Try
                ' Leaves without reaching the ADD statement below, which is only for a column that
                ' does not exist.
                Exit Sub
            End If
            rs.Close()
            dt.Clear()
            da = Nothing
            rs = Nothing
            sql = "alter table " & nazwaTabeli & " "
            ' For ("faktury", "nazwa", varchar, 50) with no such column this builds "alter table
            ' faktury add COLUMN nazwa  varchar(50) ;".
            sql = sql & "add COLUMN " & nazwaKolumny & " "
            Select Case typ
                Case TypZnaku.znak
                    sql = sql & " char(" & rozmiar & ") ;"
                Case TypZnaku.varchar
                    sql = sql & " varchar(" & rozmiar & ") ;"
                Case TypZnaku.data
                    sql = sql & " datetime ;"
                Case TypZnaku.calkowity
                    sql = sql & " int ;"
                Case TypZnaku.memo
                    sql = sql & " memo;"
                Case TypZnaku.waluta
                    sql = sql & " currency ;"
                Case TypZnaku.bajt
                    sql = sql & " byte ;"
                Case TypZnaku.taknie
                    sql = sql & " bit ;"
                Case TypZnaku.zmiennoporzcinkowa
                    ' A new floating column is Double, and the ALTER path sets Double too.
                    sql = sql & " Double ;"
                Case TypZnaku.automatyczny
                    ' A column added as autonumber gets generated values; any failure of the ADD
                    ' is logged through the Catch below.
                    sql = sql & " autonumber  ;"
            End Select
            mBaza.Execute(sql)

        Catch ex As Exception
            zBaza.Blad(ex.ToString)
        End Try
    End Sub
End Class
