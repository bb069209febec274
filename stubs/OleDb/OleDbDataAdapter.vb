' Stand-in for System.Data.OleDb.OleDbDataAdapter's filling from an ADO recordset, which Mono does
' not implement. Compiled into Fakturka, so it is the OleDbDataAdapter the program uses.
Namespace Global.System.Data.OleDb
    Public Class OleDbDataAdapter

        ''' <summary>
        ''' Adds the recordset's rows, from its current one to the end, to the table srcTable of
        ''' the DataSet, creating it when missing. Returns the number of rows added.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal ADODBRecordSet As Object, ByVal srcTable As String) As Integer
            Dim table As DataTable
            If dataSet.Tables.Contains(srcTable) Then
                table = dataSet.Tables(srcTable)
            Else
                table = dataSet.Tables.Add(srcTable)
            End If
            Return Fill(table, ADODBRecordSet)
        End Function

        ''' <summary>
        ''' Adds the columns the table lacks and the recordset's rows, from its current one to the
        ''' end. The recordset stays open, on EOF. Returns the number of rows added.
        ''' </summary>
        Public Function Fill(ByVal dataTable As DataTable, ByVal ADODBRecordSet As Object) As Integer
            Dim rs As ADODB.Recordset = CType(ADODBRecordSet, ADODB.Recordset)
            Dim n As Integer = rs.Fields.Count
            Dim cols(n - 1) As DataColumn
            For i As Integer = 0 To n - 1
                Dim f As ADODB.Field = rs.Fields(i)
                ' A name the recordset repeats gets a number: id, id1, id2.
                Dim name As String = f.Name
                Dim k As Integer = 0
                While dataTable.Columns(name) IsNot Nothing AndAlso Array.IndexOf(cols, dataTable.Columns(name)) >= 0
                    k += 1
                    name = f.Name & k
                End While
                If dataTable.Columns.Contains(name) Then
                    cols(i) = dataTable.Columns(name)
                Else
                    cols(i) = dataTable.Columns.Add(name, ColumnType(f.Type))
                End If
            Next
            Dim count As Integer = 0
            While Not rs.EOF
                Dim row As DataRow = dataTable.NewRow()
                For i As Integer = 0 To n - 1
                    row(cols(i)) = rs.Fields(i).Value
                Next
                dataTable.Rows.Add(row)
                count += 1
                rs.MoveNext()
            End While
            Return count
        End Function

        Private Shared Function ColumnType(ByVal t As ADODB.DataTypeEnum) As Type
            Select Case t
                Case ADODB.DataTypeEnum.adInteger : Return GetType(Integer)
                Case ADODB.DataTypeEnum.adSmallInt : Return GetType(Short)
                Case ADODB.DataTypeEnum.adUnsignedTinyInt : Return GetType(Byte)
                Case ADODB.DataTypeEnum.adBigInt : Return GetType(Long)
                Case ADODB.DataTypeEnum.adCurrency : Return GetType(Decimal)
                Case ADODB.DataTypeEnum.adDouble : Return GetType(Double)
                Case ADODB.DataTypeEnum.adDate : Return GetType(DateTime)
                Case ADODB.DataTypeEnum.adBoolean : Return GetType(Boolean)
                Case ADODB.DataTypeEnum.adVarWChar : Return GetType(String)
                Case ADODB.DataTypeEnum.adVarBinary : Return GetType(Byte())
                Case Else : Return GetType(Object)
            End Select
        End Function
    End Class
End Namespace
