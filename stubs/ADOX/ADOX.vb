' Stand-in for Microsoft's ADOX (ADO Extensions for DDL and Security) library, which does not exist on Linux.
' Catalog.Create makes the database as an empty SQLite file, which the ADODB stand-in opens.
Imports Mono.Data.Sqlite

Namespace ADOX
    Public Interface _Collection
    End Interface
    Public Class Catalog
        ''' <summary>
        ''' Creates an empty database at the path named by "Data Source" in the connection string.
        ''' An existing file is an error, as with Jet.
        ''' </summary>
        Public Sub Create(ByVal ConnectString As String)
            Dim path As String = ""
            For Each part As String In ConnectString.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(part.Substring(0, eq).Trim, "Data Source", StringComparison.OrdinalIgnoreCase) Then path = part.Substring(eq + 1).Trim.Trim(""""c)
            Next
            If path = "" Then Throw New ArgumentException("The connection string names no data source.")
            If IO.File.Exists(path) Then Throw New IO.IOException("Database already exists: " & path)
            SqliteConnection.CreateFile(path)
        End Sub
    End Class
    Public Class Table
    End Class
    Public Class Column
    End Class
End Namespace
