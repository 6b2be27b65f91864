' Deletes BatchProductTemplate rows inside a transaction the caller supplies, filters rows already
' loaded into a clsDtBatchProductTemplate, and builds one typed SqlParameter per column. Each
' builder names its parameter "@" plus the column name. The parameterized Delete and both lookup
' functions rely on that naming: they strip the "@" to get the column to match and join every
' condition with AND. Delete runs on the server, while the lookups only run DataTable.Select
' against the in-memory table. Any failure other than a thread abort is rethrown as an
' ApplicationException carrying the method name and the original message.
Partial Friend NotInheritable Class clsDbBatchProductTemplate

    ''' <summary>
    ''' Execute a DELETE statement on table "BatchProductTemplate".
    ''' </summary>
    ''' <param name="scConnection">Connection to database [in]</param>
    ''' <param name="stTransaction">Transaction for database connection [in]</param>
    ''' <param name="lngfldBatchProductTemplateID">SQL 'bigint'; .NET type 'System.Int64' [in]</param> 
    Friend Shared Sub Delete( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal lngfldBatchProductTemplateID As Int64 _
)

        Try

            Dim strSQL As String = "DELETE FROM [BatchProductTemplate] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' The command is enlisted in stTransaction, so scConnection must be open and own that
            ' transaction. The delete then commits or rolls back together with the caller's other
            ' work.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds.
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                ' The affected-row count is discarded, so an ID that matches no row completes
                ' without error.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped. This catch must stay above
            ' the general one, or the abort would be caught there first.
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Delete: Error deleting data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the rows that match every supplied parameter, with the column for each condition
    ''' taken from the parameter's name.
    ''' </summary>
    Friend Shared Sub Delete( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter() _
)

        Try

            Dim alsWheres As New List(Of String)
            Dim strSQL As String = "DELETE FROM [BatchProductTemplate]"

            ' Every parameter is checked before any SQL runs, so one bad name aborts the whole
            ' delete with nothing removed.
            For Each param As SqlClient.SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                Else
                    ' For a parameter named "@fldBatchProductTemplateActive", this adds
                    ' "[fldBatchProductTemplateActive] = @fldBatchProductTemplateActive". Trim
                    ' also strips any trailing "@".
                    alsWheres.Add("[" & param.ParameterName.Trim(New Char() {"@"c}) & "] = " & param.ParameterName)
                End If
            Next

            ' With no parameters, no WHERE clause is added and every row in BatchProductTemplate
            ' is deleted.
            If alsWheres.Count > 0 Then
                strSQL &= " WHERE " & Join(alsWheres.ToArray(), " AND ")
            End If

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The caller's own parameter objects are attached, so their names are exactly the
                ' placeholders written into strSQL above.
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.Delete: Error deleting data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Sub

#Region " LookupDataTableFromTable and LookupDataRowFromTable "

    ''' <summary>
    ''' Returns the first row of dtTable whose columns equal every parameter value, or Nothing when
    ''' no row matches. The filter is built as a DataTable expression, not as SQL.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable( _
    ByVal dtTable As clsDtBatchProductTemplate, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter() _
) As clsDrBatchProductTemplate

        Dim strFilters As New List(Of String)

        Try

            For Each param As SqlClient.SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Each value is turned into an expression literal by type. String checks come
                ' first, so a numeric-looking string still compares as text.
                If TypeOf param.Value Is String Then
                    ' Single quotes are doubled, so a value of it's becomes the literal 'it''s'.
                    strFilters.Add(param.ParameterName.Substring(1) & " = '" & CType(param.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf param.Value Is Boolean Then
                    ' Concatenating a Boolean gives True or False, which the expression parser
                    ' accepts as a literal.
                    strFilters.Add(param.ParameterName.Substring(1) & " = " & CType(param.Value, Boolean))
                ElseIf TypeOf param.Value Is DateTime Then
                    ' The invariant culture keeps "/" and ":" as separators whatever the thread
                    ' culture is. The value is wrapped in # so Select reads it as a date.
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat(), param.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", param.Value))
                ElseIf IsNumeric(param.Value) Then
                    ' Invariant formatting keeps "." as the decimal point, so 12.5 is written as
                    ' 12.5 rather than 12,5.
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat(), param.ParameterName.Substring(1) & " = {0}", param.Value))
                ElseIf TypeOf param.Value Is Guid Then
                    strFilters.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString() & "'")
                Else
                    ' A DBNull value, such as one from the nullable parameter builders, lands here
                    ' and is rejected. A Nothing value makes GetType throw, and the general catch
                    ' wraps that.
                    Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType.ToString & "' on field [" & param.ParameterName.Substring(1) & "]")
                End If
            Next

            ' When there are no parameters, the filter string is empty and Select returns every
            ' row.
            Dim drFilteredRows() As clsDrBatchProductTemplate = CType(dtTable.Select(String.Join(" AND ", strFilters.ToArray())), clsDrBatchProductTemplate())

            If drFilteredRows Is Nothing OrElse drFilteredRows.Length = 0 Then
                Return Nothing
            Else
                ' Select is given no sort order, so "first" is whatever order Select returns the
                ' matching rows in.
                Return drFilteredRows(0)
            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.LookupDataRowFromTable: Error filtering data in table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same filter rules as LookupDataRowFromTable, but all matching rows are returned as copies in
    ''' a new table.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable( _
    ByVal dtTable As clsDtBatchProductTemplate, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter() _
) As clsDtBatchProductTemplate

        Dim strFilters As New List(Of String)

        Try

            ' The new table gets its columns from the parameterless constructor, so it has the
            ' same schema as dtTable.
            Dim dtNewTable As New clsDtBatchProductTemplate

            For Each param As SqlClient.SqlParameter In aspParams
                If param.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                If TypeOf param.Value Is String Then
                    strFilters.Add(param.ParameterName.Substring(1) & " = '" & CType(param.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf param.Value Is Boolean Then
                    strFilters.Add(param.ParameterName.Substring(1) & " = " & CType(param.Value, Boolean))
                ElseIf TypeOf param.Value Is DateTime Then
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat(), param.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", param.Value))
                ElseIf IsNumeric(param.Value) Then
                    strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat(), param.ParameterName.Substring(1) & " = {0}", param.Value))
                ElseIf TypeOf param.Value Is Guid Then
                    strFilters.Add(param.ParameterName.Substring(1) & " = '" & param.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & param.Value.GetType.ToString & "' on field [" & param.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drFilteredRows() As clsDrBatchProductTemplate = CType(dtTable.Select(String.Join(" AND ", strFilters.ToArray())), clsDrBatchProductTemplate())

            If drFilteredRows IsNot Nothing Then
                For Each dr As clsDrBatchProductTemplate In drFilteredRows
                    ' ImportRow copies values and row state into dtNewTable. Edits to the returned
                    ' rows do not reach dtTable.
                    dtNewTable.ImportRow(dr)
                Next
            End If

            ' When nothing matches, an empty table with the full schema is returned, not Nothing.
            Return dtNewTable

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.LookupDataTableFromTable: Error filtering data in table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region " Paramater Functions "

    ''' <summary>
    ''' The parameter name is "@" plus the column name, which Delete and the lookups need in order
    ''' to find the column.
    ''' </summary>
    Friend Shared Function ParamfldBatchProductTemplateID(ByVal lngfldBatchProductTemplateID As Int64) As SqlClient.SqlParameter

        Dim prmParam As SqlClient.SqlParameter

        prmParam = New SqlClient.SqlParameter()
        prmParam.ParameterName = "@fldBatchProductTemplateID"
        prmParam.SqlDbType = SqlDbType.BigInt
        prmParam.Value = lngfldBatchProductTemplateID

        Return prmParam

    End Function

    Friend Shared Function ParamfldBatchProductTemplateName(ByVal strfldBatchProductTemplateName As String) As SqlClient.SqlParameter

        Dim prmParam As SqlClient.SqlParameter

        prmParam = New SqlClient.SqlParameter()
        prmParam.ParameterName = "@fldBatchProductTemplateName"
        prmParam.SqlDbType = SqlDbType.VarChar
        prmParam.Value = strfldBatchProductTemplateName

        Return prmParam

    End Function

    ''' <summary>
    ''' Meant for SQL LIKE matching. Passed to Delete or the lookups, it is compared with "="
    ''' against the %-wrapped text.
    ''' </summary>
    Friend Shared Function LikeParamfldBatchProductTemplateName(ByVal strfldBatchProductTemplateName As String) As SqlClient.SqlParameter

        Dim prmParam As SqlClient.SqlParameter

        prmParam = New SqlClient.SqlParameter()
        prmParam.ParameterName = "@fldBatchProductTemplateName"
        prmParam.SqlDbType = SqlDbType.VarChar
        ' The value is wrapped in % for a contains-match, and each literal %, _ or [ is escaped
        ' as [%], [_] or [[]. For example "10%" becomes "%10[%]%". A Nothing argument throws on
        ' Replace.
        prmParam.Value = "%" & EscapeLikeWildcards(strfldBatchProductTemplateName) & "%"

        Return prmParam

    End Function

    Friend Shared Function ParamfldBatchProductTemplateActive(ByVal blnfldBatchProductTemplateActive As Boolean) As SqlClient.SqlParameter

        Dim prmParam As SqlClient.SqlParameter

        prmParam = New SqlClient.SqlParameter()
        prmParam.ParameterName = "@fldBatchProductTemplateActive"
        prmParam.SqlDbType = SqlDbType.Bit
        prmParam.Value = blnfldBatchProductTemplateActive

        Return prmParam

    End Function

    Friend Shared Function ParamfldBatchProductTemplateProductCode(ByVal strfldBatchProductTemplateProductCode As String) As SqlClient.SqlParameter

        Dim prmParam As SqlClient.SqlParameter

        prmParam = New SqlClient.SqlParameter()
        prmParam.ParameterName = "@fldBatchProductTemplateProductCode"
        prmParam.SqlDbType = SqlDbType.VarChar
        prmParam.Value = strfldBatchProductTemplateProductCode

        Return prmParam

    End Function

    Friend Shared Function LikeParamfldBatchProductTemplateProductCode(ByVal strfldBatchProductTemplateProductCode As String) As SqlClient.SqlParameter

        Dim prmParam As SqlClient.SqlParameter

        prmParam = New SqlClient.SqlParameter()
        prmParam.ParameterName = "@fldBatchProductTemplateProductCode"
        prmParam.SqlDbType = SqlDbType.VarChar
        ' Wrapped and escaped the same way as the name pattern above.
        prmParam.Value = "%" & EscapeLikeWildcards(strfldBatchProductTemplateProductCode) & "%"

        Return prmParam

    End Function

    ''' <summary>
    ''' This parameter name has no "fld" prefix, matching its column's name.
    ''' </summary>
    Friend Shared Function ParamBatchProductTemplateButtonOrder(ByVal intBatchProductTemplateButtonOrder As Nullable(Of Int32)) As SqlClient.SqlParameter

        Dim prmParam As New SqlClient.SqlParameter

        prmParam.ParameterName = "@BatchProductTemplateButtonOrder"
        prmParam.SqlDbType = SqlDbType.Int
        ' DBNull.Value is sent so the server receives SQL NULL. A parameter whose Value is Nothing
        ' would not be sent as NULL.
        If intBatchProductTemplateButtonOrder Is Nothing OrElse Not intBatchProductTemplateButtonOrder.HasValue Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = intBatchProductTemplateButtonOrder
        End If

        Return prmParam

    End Function

    Friend Shared Function ParamBatchProductTemplateTotal(ByVal decBatchProductTemplateTotal As Nullable(Of Decimal)) As SqlClient.SqlParameter

        Dim prmParam As New SqlClient.SqlParameter

        prmParam.ParameterName = "@BatchProductTemplateTotal"
        prmParam.SqlDbType = SqlDbType.Decimal
        If decBatchProductTemplateTotal Is Nothing OrElse Not decBatchProductTemplateTotal.HasValue Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = decBatchProductTemplateTotal
        End If

        Return prmParam

    End Function

    Friend Shared Function ParamBatchProductTemplatePerKilo(ByVal decBatchProductTemplatePerKilo As Nullable(Of Decimal)) As SqlClient.SqlParameter

        Dim prmParam As New SqlClient.SqlParameter

        prmParam.ParameterName = "@BatchProductTemplatePerKilo"
        prmParam.SqlDbType = SqlDbType.Decimal
        If decBatchProductTemplatePerKilo Is Nothing OrElse Not decBatchProductTemplatePerKilo.HasValue Then
            prmParam.Value = DBNull.Value
        Else
            prmParam.Value = decBatchProductTemplatePerKilo
        End If

        Return prmParam

    End Function

#End Region

End Class
