' Stand-in for Microsoft's JRO (Jet and Replication Objects) library, which does not exist on Linux.
' The databases are SQLite files (see the ADODB stand-in); compacting writes a vacuumed copy.
Imports Mono.Data.Sqlite

Namespace JRO
    Public Class JetEngine
        ''' <summary>
        ''' Writes a compacted copy of the source database to the destination; both are
        ''' connection strings naming the file in "Data Source". The destination must not exist.
        ''' </summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Dim src As String = DataSource(SourceConnection)
            Dim dst As String = DataSource(Destconnection)
            If IO.File.Exists(dst) Then Throw New IO.IOException("Database already exists: " & dst)
            Using cn As New SqliteConnection("Data Source=" & src & ";Version=3;FailIfMissing=True")
                cn.Open()
                Using cmd As SqliteCommand = cn.CreateCommand()
                    cmd.CommandText = "VACUUM INTO @dst"
                    cmd.Parameters.AddWithValue("@dst", dst)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Shared Function DataSource(ByVal connectionString As String) As String
            For Each part As String In connectionString.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(part.Substring(0, eq).Trim, "Data Source", StringComparison.OrdinalIgnoreCase) Then Return part.Substring(eq + 1).Trim.Trim(""""c)
            Next
            Throw New ArgumentException("The connection string names no data source.")
        End Function
    End Class
End Namespace
