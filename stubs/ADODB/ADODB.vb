' Stand-in for Microsoft's ADODB (ActiveX Data Objects) library, which does not exist on Linux.
' The database named by "Data Source" is a SQLite file opened through Mono.Data.Sqlite; every SQL
' string goes through JetSql.Translate first. A recordset reads its whole result into memory.
Imports System.Collections.Generic
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace ADODB
    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum
    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum
    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum
    Public Enum CommandTypeEnum
        adCmdUnspecified = -1
        adCmdText = 1
        adCmdTable = 2
        adCmdStoredProc = 4
        adCmdUnknown = 8
    End Enum
    Public Enum DataTypeEnum
        adSmallInt = 2
        adInteger = 3
        adDouble = 5
        adCurrency = 6
        adDate = 7
        adBoolean = 11
        adVariant = 12
        adUnsignedTinyInt = 17
        adBigInt = 20
        adVarWChar = 202
        adVarBinary = 204
    End Enum
    Public Enum ParameterDirectionEnum
        adParamUnknown = 0
        adParamInput = 1
        adParamOutput = 2
        adParamInputOutput = 3
        adParamReturnValue = 4
    End Enum

    Public Class Connection
        Private m_cn As SqliteConnection
        Private m_connectionString As String = ""
        Private m_provider As String = ""

        Public Property ConnectionString As String
            Get
                Return m_connectionString
            End Get
            Set(value As String)
                m_connectionString = value
            End Set
        End Property

        ' Kept as given; the file is always opened as SQLite.
        Public Property Provider As String
            Get
                Return m_provider
            End Get
            Set(value As String)
                m_provider = value
            End Set
        End Property

        Public ReadOnly Property State As Integer
            Get
                If m_cn Is Nothing Then Return ObjectStateEnum.adStateClosed
                Return ObjectStateEnum.adStateOpen
            End Get
        End Property

        ''' <summary>
        ''' Opens the file named by "Data Source" in the connection string, or the string itself
        ''' when it is a bare path. A missing file fails, as Jet does.
        ''' </summary>
        Public Sub Open(Optional ByVal ConnectionString As String = "")
            If m_cn IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            If ConnectionString <> "" Then m_connectionString = ConnectionString
            Dim path As String = DataSource(m_connectionString)
            If path = "" Then Throw New ArgumentException("The connection string names no data source.")
            JetSql.RegisterFunctions()
            Dim cn As New SqliteConnection("Data Source=" & path & ";Version=3;FailIfMissing=True")
            cn.Open()
            m_cn = cn
        End Sub

        Public Sub Close()
            If m_cn Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            m_cn.Close()
            m_cn = Nothing
        End Sub

        ''' <summary>
        ''' Runs the statement. A query gives an open recordset holding its rows; any other
        ''' statement gives a closed one.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String) As Recordset
            ' ADO's Execute also takes RecordsAffected and Options arguments. This stub takes only
            ' the command text, so no count of affected rows comes back.
            Dim rs As New Recordset
            Query(CommandText, rs)
            Return rs
        End Function

        ' values fill the statement's ? marks in order.
        Friend Sub Query(ByVal sql As String, ByVal rs As Recordset, Optional ByVal values As List(Of Object) = Nothing)
            If m_cn Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Using cmd As SqliteCommand = m_cn.CreateCommand()
                cmd.CommandText = JetSql.Translate(sql, m_cn)
                If values IsNot Nothing Then
                    For Each v As Object In values
                        cmd.Parameters.Add(New SqliteParameter With {.Value = v})
                    Next
                End If
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    If r.FieldCount > 0 Then rs.Load(r)
                    ' Statements after the first result still run.
                    While r.NextResult()
                    End While
                End Using
            End Using
        End Sub

        ' "provider=...;Data Source=<path>" gives <path>; a string without "=" is the path itself.
        Private Shared Function DataSource(ByVal connectionString As String) As String
            If connectionString.IndexOf("="c) < 0 Then Return connectionString.Trim
            For Each part As String In connectionString.Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq > 0 AndAlso String.Equals(part.Substring(0, eq).Trim, "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    Return part.Substring(eq + 1).Trim.Trim(""""c)
                End If
            Next
            Return ""
        End Function
    End Class

    Public Class ConnectionClass
        Inherits Connection
    End Class

    ''' <summary>A statement whose ? marks take the appended parameters' values in order.</summary>
    Public Class Command
        Private m_parameters As New Parameters

        Public Property ActiveConnection As Connection
        Public Property CommandText As String

        Public ReadOnly Property Parameters As Parameters
            Get
                Return m_parameters
            End Get
        End Property

        ''' <summary>
        ''' Name, Type, Direction and Size are dropped here, whereas ADO keeps them on the
        ''' parameter. As a result, no parameter can be looked up by name, and none is written back
        ''' after Execute.
        ''' </summary>
        Public Function CreateParameter(Optional ByVal Name As String = "", Optional ByVal Type As DataTypeEnum = 0,
                                        Optional ByVal Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput,
                                        Optional ByVal Size As Integer = 0, Optional ByVal Value As Object = Nothing) As Parameter
            ' Only input parameters are called for; the value carries its own type.
            Return New Parameter With {.Value = Value}
        End Function

        ''' <summary>
        ''' If ActiveConnection is unset, this stub fails with a NullReferenceException, where ADO
        ''' raises its own error. The RecordsAffected, Parameters and Options arguments that ADO's
        ''' Execute accepts are absent.
        ''' </summary>
        Public Function Execute() As Recordset
            Dim values As New List(Of Object)
            For Each p As Parameter In m_parameters.Items
                values.Add(If(p.Value, DBNull.Value))
            Next
            Dim rs As New Recordset
            ActiveConnection.Query(CommandText, rs, values)
            Return rs
        End Function
    End Class

    Public Class Parameters
        Friend ReadOnly Items As New List(Of Parameter)

        ''' <summary>
        ''' Only Append exists here; ADO's Parameters collection also offers Count, Item, Delete and
        ''' Refresh.
        ''' </summary>
        Public Sub Append(ByVal [Object] As Object)
            Items.Add(CType([Object], Parameter))
        End Sub
    End Class

    Public Class Parameter
        Friend Value As Object
    End Class

    Public Class Recordset
        Private m_open As Boolean
        Private m_names() As String = {}
        Private m_types() As Type = {}
        Private m_rows As New List(Of Object())
        Private m_pos As Integer
        Private m_fields As New Fields(Me)

        ''' <summary>
        ''' CursorType, LockType and Options are ignored. Every recordset here is a read-only copy
        ''' held in memory that can move backward even when opened forward-only, unlike ADO.
        ''' ActiveConnection must be a Connection object and Source a string. ADO also accepts a
        ''' connection string and a Command there, and both fail here on the casts.
        ''' </summary>
        Public Sub Open(ByVal Source As Object, ByVal ActiveConnection As Object,
                        Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified,
                        Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified,
                        Optional ByVal Options As Integer = -1)
            If m_open Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            CType(ActiveConnection, Connection).Query(CStr(Source), Me)
        End Sub

        Public Sub Close()
            If Not m_open Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            m_open = False
            m_names = New String() {}
            m_types = New Type() {}
            m_rows.Clear()
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return m_fields
            End Get
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(m_open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                CheckOpen()
                Return m_rows.Count = 0 OrElse m_pos < 0
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                CheckOpen()
                Return m_rows.Count = 0 OrElse m_pos >= m_rows.Count
            End Get
        End Property

        Public Sub MoveFirst()
            CheckOpen()
            If m_rows.Count = 0 Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            m_pos = 0
        End Sub

        Public Sub MoveLast()
            CheckOpen()
            If m_rows.Count = 0 Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            m_pos = m_rows.Count - 1
        End Sub

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            m_pos += 1
        End Sub

        Public Sub MovePrevious()
            If BOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            m_pos -= 1
        End Sub

        ' Moving past either end stops on EOF or BOF.
        Public Sub Move(ByVal NumRecords As Integer)
            If (NumRecords > 0 AndAlso EOF) OrElse (NumRecords < 0 AndAlso BOF) Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            m_pos = Math.Max(-1, Math.Min(m_rows.Count, m_pos + NumRecords))
        End Sub

        Private Sub CheckOpen()
            If Not m_open Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        End Sub

        Friend ReadOnly Property ColumnCount As Integer
            Get
                Return m_names.Length
            End Get
        End Property

        Friend Function ColumnName(ByVal i As Integer) As String
            Return m_names(i)
        End Function

        Friend Function ColumnType(ByVal i As Integer) As Type
            Return m_types(i)
        End Function

        Friend Function CurrentValue(ByVal i As Integer) As Object
            If BOF OrElse EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return m_rows(m_pos)(i)
        End Function

        ''' <summary>
        ''' Reads every row, then gives each column one .NET type: the one its declared type
        ''' stands for, or for an expression the widest kind of value it holds.
        ''' </summary>
        Friend Sub Load(ByVal r As SqliteDataReader)
            Dim n As Integer = r.FieldCount
            ReDim m_names(n - 1)
            ReDim m_types(n - 1)
            For i As Integer = 0 To n - 1
                m_names(i) = r.GetName(i)
                m_types(i) = DeclaredType(r.GetDataTypeName(i))
            Next
            m_rows.Clear()
            While r.Read()
                Dim row(n - 1) As Object
                For i As Integer = 0 To n - 1
                    row(i) = RawValue(r, i)
                Next
                m_rows.Add(row)
            End While
            For i As Integer = 0 To n - 1
                If m_types(i) Is Nothing Then m_types(i) = WidestType(i)
                For Each row As Object() In m_rows
                    row(i) = ToType(row(i), m_types(i))
                Next
            Next
            m_pos = 0
            m_open = True
        End Sub

        Private Shared Function RawValue(ByVal r As SqliteDataReader, ByVal i As Integer) As Object
            If r.IsDBNull(i) Then Return DBNull.Value
            Try
                Return r.GetValue(i)
            Catch
                ' A stored value the declared type cannot read, such as a date in another form.
            End Try
            Try
                Return r.GetString(i)
            Catch
                Return r.GetDouble(i)
            End Try
        End Function

        Private Shared Function DeclaredType(ByVal decl As String) As Type
            If decl Is Nothing Then Return Nothing
            Dim name As String = decl.ToUpperInvariant
            If name.IndexOf("("c) >= 0 Then name = name.Substring(0, name.IndexOf("("c))
            name = name.Trim
            If name.IndexOf(" "c) >= 0 Then name = name.Substring(0, name.IndexOf(" "c))
            Select Case name
                Case "INTEGER", "INT", "LONG", "COUNTER", "AUTOINCREMENT", "AUTONUMBER", "IDENTITY"
                    Return GetType(Integer)
                Case "SMALLINT", "SHORT"
                    Return GetType(Short)
                Case "TINYINT", "BYTE"
                    Return GetType(Byte)
                Case "BIGINT"
                    Return GetType(Long)
                Case "CURRENCY", "MONEY", "DECIMAL", "NUMERIC"
                    Return GetType(Decimal)
                Case "DOUBLE", "FLOAT", "REAL", "SINGLE", "NUMBER"
                    Return GetType(Double)
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP", "SMALLDATETIME"
                    Return GetType(DateTime)
                Case "BIT", "BOOLEAN", "BOOL", "YESNO", "LOGICAL"
                    Return GetType(Boolean)
                Case "BLOB", "BINARY", "VARBINARY", "IMAGE", "OLEOBJECT", "LONGBINARY"
                    Return GetType(Byte())
                Case ""
                    Return Nothing
                Case Else
                    Return GetType(String)
            End Select
        End Function

        ' Text over numbers, fractions over whole numbers; whole numbers are Integer while they fit.
        ' Text that is all dates in the stored form (as from MIN or MAX of a date) is Date.
        Private Function WidestType(ByVal i As Integer) As Type
            Dim t As Type = Nothing
            Dim big As Boolean
            Dim d As DateTime
            For Each row As Object() In m_rows
                Dim v As Object = row(i)
                If TypeOf v Is DBNull Then Continue For
                If TypeOf v Is String Then
                    If DateTime.TryParseExact(CStr(v), JetSql.DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, d) AndAlso
                       (t Is Nothing OrElse t Is GetType(DateTime)) Then
                        t = GetType(DateTime)
                        Continue For
                    End If
                    Return GetType(String)
                End If
                If t Is GetType(DateTime) Then Return GetType(String)
                If TypeOf v Is Byte() Then Return GetType(Byte())
                If TypeOf v Is Double OrElse TypeOf v Is Decimal Then
                    t = GetType(Double)
                ElseIf TypeOf v Is Long Then
                    Dim l As Long = CLng(v)
                    If l > Integer.MaxValue OrElse l < Integer.MinValue Then big = True
                    If t Is Nothing Then t = GetType(Integer)
                ElseIf t Is Nothing Then
                    t = v.GetType
                End If
            Next
            If t Is GetType(Integer) AndAlso big Then Return GetType(Long)
            If t Is Nothing Then Return GetType(Object)
            Return t
        End Function

        ' A value that does not convert is kept as read.
        Private Shared Function ToType(ByVal v As Object, ByVal t As Type) As Object
            If TypeOf v Is DBNull OrElse t Is GetType(Object) OrElse v.GetType Is t Then Return v
            Try
                If t Is GetType(DateTime) Then
                    If TypeOf v Is String Then
                        Dim d As DateTime
                        If JetSql.ParseDate(CStr(v), d) Then Return d
                        Return v
                    End If
                    ' A number is a Jet day count from 1899-12-30.
                    Return DateTime.FromOADate(Convert.ToDouble(v, CultureInfo.InvariantCulture))
                End If
                If t Is GetType(Boolean) Then
                    If TypeOf v Is String Then Return JetSql.Truth(v)
                    Return Convert.ToDouble(v, CultureInfo.InvariantCulture) <> 0
                End If
                If t Is GetType(String) AndAlso TypeOf v Is Double Then Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
                If TypeOf v Is String AndAlso t IsNot GetType(String) AndAlso t IsNot GetType(Byte()) Then
                    ' Numbers kept as text were written in the current culture, else invariantly.
                    Dim d As Double
                    If Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.CurrentCulture, d) OrElse
                       Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then
                        Return Convert.ChangeType(d, t, CultureInfo.InvariantCulture)
                    End If
                    Return v
                End If
                Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
            Catch
                Return v
            End Try
        End Function
    End Class

    Public Class Fields
        Implements IEnumerable

        Private m_rs As Recordset

        Friend Sub New(ByVal rs As Recordset)
            m_rs = rs
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_rs.ColumnCount
            End Get
        End Property

        ''' <summary>By position from 0, or by name without regard to case.</summary>
        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                If TypeOf Index Is String Then
                    For i As Integer = 0 To m_rs.ColumnCount - 1
                        If String.Equals(m_rs.ColumnName(i), CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return New Field(m_rs, i)
                    Next
                Else
                    Dim i As Integer = CInt(Index)
                    If i >= 0 AndAlso i < m_rs.ColumnCount Then Return New Field(m_rs, i)
                End If
                ' An unknown name or ordinal throws IndexOutOfRangeException here, rather than the
                ' COMException that ADO raises through interop.
                Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of Field)
            For i As Integer = 0 To m_rs.ColumnCount - 1
                l.Add(New Field(m_rs, i))
            Next
            Return l.GetEnumerator
        End Function
    End Class

    ''' <summary>One column of the recordset; Value is read from the current row.</summary>
    Public Class Field
        Private m_rs As Recordset
        Private m_index As Integer

        Friend Sub New(ByVal rs As Recordset, ByVal index As Integer)
            m_rs = rs
            m_index = index
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_rs.ColumnName(m_index)
            End Get
        End Property

        ''' <summary>
        ''' Value is read-only in this stub, while ADO lets it be set on an updatable recordset. The
        ''' stub has no AddNew, Update or Delete either.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                Return m_rs.CurrentValue(m_index)
            End Get
        End Property

        Public ReadOnly Property Type As DataTypeEnum
            Get
                Dim t As Type = m_rs.ColumnType(m_index)
                If t Is GetType(Integer) Then Return DataTypeEnum.adInteger
                If t Is GetType(Short) Then Return DataTypeEnum.adSmallInt
                If t Is GetType(Byte) Then Return DataTypeEnum.adUnsignedTinyInt
                If t Is GetType(Long) Then Return DataTypeEnum.adBigInt
                If t Is GetType(Decimal) Then Return DataTypeEnum.adCurrency
                If t Is GetType(Double) Then Return DataTypeEnum.adDouble
                If t Is GetType(DateTime) Then Return DataTypeEnum.adDate
                If t Is GetType(Boolean) Then Return DataTypeEnum.adBoolean
                If t Is GetType(String) Then Return DataTypeEnum.adVarWChar
                If t Is GetType(Byte()) Then Return DataTypeEnum.adVarBinary
                Return DataTypeEnum.adVariant
            End Get
        End Property
    End Class
End Namespace
