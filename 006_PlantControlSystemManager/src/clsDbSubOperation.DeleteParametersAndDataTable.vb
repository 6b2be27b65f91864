Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbSubOperation

#Region "Select"
    ''' <summary>
    ''' Fills the specified data set by selecting table data using the specified primary key values
    ''' </summary>
    ''' <param name="dsDataSet">The data set to fill</param>
    ''' <param name="scConnection">The connection to perform the select from</param>
    ''' <param name="stTransaction">The transaction to use for the select</param>
    ''' <param name="lngfldSubOperationID">SubOperation ID</param>
    ''' <remarks>clsDbSubOperation.Fill: Error retrieving data from table "SubOperation": {0}</remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSubOperationID As Int64)
        Try
            Const clsSql As String = "SELECT [fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName] FROM [SubOperation] WHERE " &
                                     "[fldSubOperationID] = @fldSubOperationID"
            ' The transaction must belong to scConnection, otherwise the command fails when it
            ' runs.
            Using scSelect As New SqlCommand(clsSql, scConnection, stTransaction)
                scSelect.CommandTimeout = 30 'Setup command
                scSelect.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
                Using scAdapter As New SqlDataAdapter(scSelect)
                    ' The rows go into the table named "SubOperation" in the data set, and that
                    ' table is created if it is not already there. If the connection is closed,
                    ' the adapter opens it and closes it again.
                    scAdapter.Fill(dsDataSet, "SubOperation")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' The abort is rethrown unwrapped so that callers still see a ThreadAbortException.
            ' This catch must stay ahead of the general Exception catch.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, and its message is added to the
            ' text.
            Throw New ApplicationException("clsDbSubOperation.Fill: Error retrieving data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub 'Fill

#End Region

#Region "Delete"
    ''' <summary>
    ''' Deletes from the specified table using the specified parameters
    ''' </summary>
    ''' <param name="lngfldSubOperationID">SubOperation ID</param>
    ''' <remarks>clsDbSubOperation.Delete: Error deleting data from table "SubOperation": {0}</remarks>
    Friend Overloads Shared Sub Delete(ByVal lngfldSubOperationID As Int64)
        Try
            Const clsSql As String = "DELETE FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID"
            ' This overload owns its connection, so each call opens and closes its own and runs
            ' outside any caller transaction.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString) 'Setup connection
                scConnection.Open()
                Using scDelete As New SqlCommand(clsSql, scConnection) 'Setup command
                    scDelete.CommandTimeout = 30
                    scDelete.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
                    ' Deleting an ID that does not exist affects no rows and raises no error.
                    scDelete.ExecuteNonQuery() 'ExecuteNonQuery
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.Delete: Error deleting data from table ""SubOperation"": " & ex.Message, ex)
        End Try

    End Sub 'Delete

    ''' <summary>
    ''' Deletes from the table
    ''' </summary>
    ''' <param name="aspParams">Array of parameters to delete by</param>
    ''' <remarks>clsDbSubOperation.Delete: Error deleting data from table "SubOperation": {0}</remarks>
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim clsSql As String
            Dim spParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            clsSql = "DELETE FROM [SubOperation]"

            ' This overload owns its connection, so each call opens and closes its own.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString) 'Setup connection
                scConnection.Open()

                For Each spParam In aspParams
                    ' The check runs before the command is built, so a badly named parameter stops
                    ' the delete before anything is sent.
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    ' The column name comes from the parameter name, so "@fldOperatorCode" becomes
                    ' "[fldOperatorCode] = @fldOperatorCode". Parameter names must equal column
                    ' names, as the Param helpers produce them.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                ' With no parameters the WHERE clause is left off, so the statement deletes every
                ' row in SubOperation.
                If lstrWhere.Count > 0 Then clsSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")

                Using scDelete As New SqlCommand(clsSql, scConnection) 'Setup command
                    scDelete.CommandTimeout = 30
                    ' AddRange attaches the caller's own SqlParameter objects to this command, so
                    ' the same objects cannot then be added to a different command.
                    scDelete.Parameters.AddRange(aspParams)
                    scDelete.ExecuteNonQuery() 'ExecuteNonQuery
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.Delete: Error deleting data from table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub 'Delete

    ''' <summary>
    ''' Deletes from the table using the specified connection
    ''' </summary>
    ''' <param name="scConnection">The connection to perform the delete from</param>
    ''' <param name="lngfldSubOperationID">SubOperation ID</param>
    ''' <remarks>clsDbSubOperation.Delete: Error deleting data from table "SubOperation": {0}</remarks>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldSubOperationID As Int64)
        Try
            Const clsSql As String = "DELETE FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID"
            ' The caller owns scConnection. It must already be open, and it is left open here.
            Using scDelete As New SqlCommand(clsSql, scConnection) 'Setup command
                scDelete.CommandTimeout = 30
                scDelete.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
                scDelete.ExecuteNonQuery() 'ExecuteNonQuery
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.Delete: Error deleting data from table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub 'Delete

    ''' <summary>
    ''' Deletes from the table 
    ''' </summary>
    ''' <param name="scConnection">The connection to perform the delete from</param>
    ''' <param name="aspParams">Array of parameters to delete by</param>
    ''' <remarks>clsDbSubOperation.Delete: Error deleting data from table "SubOperation": {0}</remarks>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim clsSql As String
            Dim spParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            clsSql = "DELETE FROM [SubOperation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left off, so the statement deletes every row
            ' in SubOperation.
            If lstrWhere.Count > 0 Then clsSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")
            ' The caller owns scConnection. It must already be open, and it is left open here.
            Using scDelete As New SqlCommand(clsSql, scConnection) 'Setup command
                scDelete.CommandTimeout = 30
                scDelete.Parameters.AddRange(aspParams)
                scDelete.ExecuteNonQuery() 'ExecuteNonQuery
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.Delete: Error deleting data from table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub 'Delete

    ''' <summary>
    ''' Deletes from the table using the specified connection and transaction
    ''' </summary>
    ''' <param name="scConnection">The connection to perform the delete from</param>
    ''' <param name="stTransaction">The transaction to perform the delete from</param>
    ''' <param name="lngfldSubOperationID">SubOperation ID</param>
    ''' <remarks>clsDbSubOperation.Delete: Error deleting data from table "SubOperation": {0}</remarks>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSubOperationID As Int64)
        Try
            Const clsSql As String = "DELETE FROM [SubOperation] WHERE [fldSubOperationID] = @fldSubOperationID"
            ' The transaction must belong to scConnection. The delete commits or rolls back with
            ' it, and this method does neither.
            Using scDelete As New SqlCommand(clsSql, scConnection, stTransaction) 'Setup command
                scDelete.CommandTimeout = 30
                scDelete.Parameters.AddWithValue("@fldSubOperationID", lngfldSubOperationID)
                scDelete.ExecuteNonQuery() 'ExecuteNonQuery
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.Delete: Error deleting data from table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub 'Delete

    ''' <summary>
    ''' Deletes from the table 
    ''' </summary>
    ''' <param name="scConnection">The connection to perform the delete from</param>
    ''' <param name="stTransaction">The transaction to use</param>
    ''' <param name="aspParams">Array of parameters to delete by</param>
    ''' <remarks>clsDbSubOperation.Delete: Error deleting data from table "SubOperation": {0}</remarks>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim clsSql As String
            Dim spParam As SqlParameter
            Dim lstrWhere As New List(Of String)

            clsSql = "DELETE FROM [SubOperation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left off, so every row in SubOperation is
            ' deleted inside the given transaction.
            If lstrWhere.Count > 0 Then clsSql &= " WHERE " & Join(lstrWhere.ToArray(), " AND ")

            ' The transaction must belong to scConnection. The delete commits or rolls back with
            ' it.
            Using scDelete As New SqlCommand(clsSql, scConnection, stTransaction) 'Setup command
                scDelete.CommandTimeout = 30
                scDelete.Parameters.AddRange(aspParams)
                scDelete.ExecuteNonQuery() 'ExecuteNonQuery
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.Delete: Error deleting data from table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub 'Delete

#End Region

#Region "Filtered Return"

    ''' <summary>
    ''' Builds and performs a Select filtering against the DataTable and returning matching rows using the specified parameters
    ''' </summary>
    ''' <param name="dtTable">The filtered datatable</param>
    ''' <param name="aspParams">Array of parameters to filter by</param>
    ''' <remarks>clsDbSubOperation.LookupDataRowFromTable: Error filtering data in table "SubOperation": {0}</remarks>
    Friend Overloads Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtSubOperation, ByVal ParamArray aspParams As SqlParameter()) As clsDrSubOperation


        Dim lstrFilters As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' Substring(1) below relies on this check, since it strips exactly the leading '@'
                ' to get the column name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String is tested before IsNumeric so that text such as "123" stays a quoted
                ' literal and is not written as a number.
                If TypeOf (spParam.Value) Is String Then
                    ' Single quotes are doubled for the DataTable expression syntax, so the value
                    ' a'b becomes 'a''b'.
                    lstrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    ' Boolean.ToString gives True or False, which the DataTable expression syntax
                    ' reads as boolean literals.
                    lstrFilters.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value).ToString)
                ElseIf TypeOf (spParam.Value) Is Date Then
                    lstrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant culture keeps the decimal point a dot whatever the machine
                    ' culture, so 12.5 never becomes 12,5 in the expression.
                    lstrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is Guid Then
                    lstrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, Guid).ToString() & "'")
                Else
                    ' DBNull and Nothing values fall through to here and are rejected, so
                    ' parameters from the nullable Param helpers built with Nothing cannot be used
                    ' to filter.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter string is empty and Select returns every row.
            Dim drReturn() As clsDrSubOperation = CType(dtTable.Select(String.Join(" AND ", lstrFilters.ToArray())), clsDrSubOperation())
            ' No match gives Nothing rather than an exception.
            If drReturn Is Nothing OrElse drReturn.Length = 0 Then Return Nothing
            ' Only the first match is returned, even if several rows meet the filter.
            Return drReturn(0)
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.LookupDataRowFromTable: Error filtering data in table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds and performs a Select filtering against the DataTable and returning matching DataTable
    ''' </summary>
    ''' <param name="dtTable">The filtered datatable</param>
    ''' <param name="aspParams">Array of parameters to filter by</param>
    ''' <remarks>clsDbSubOperation.LookupDataTableFromTable: Error filtering data in table "SubOperation": {0}</remarks>
    Friend Overloads Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtSubOperation, ByVal ParamArray aspParams As SqlParameter()) As clsDtSubOperation
        Dim lstrFilters As New List(Of String)
        Try
            Dim dtReturn As New clsDtSubOperation
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    ' Single quotes are doubled for the DataTable expression syntax, so the value
                    ' a'b becomes 'a''b'.
                    lstrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    lstrFilters.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value).ToString)
                ElseIf TypeOf (spParam.Value) Is Date Then
                    lstrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant culture keeps the decimal point a dot whatever the machine
                    ' culture.
                    lstrFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is Guid Then
                    lstrFilters.Add(spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, Guid).ToString() & "'")
                Else
                    ' DBNull and Nothing values are rejected here, so nullable parameters built
                    ' with Nothing cannot be used to filter.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter string is empty and every row is copied.
            Dim ldrReturn() As clsDbSubOperation.clsDrSubOperation = DirectCast(dtTable.Select(String.Join(" AND ", lstrFilters.ToArray())), clsDbSubOperation.clsDrSubOperation())
            If Not ldrReturn Is Nothing Then
                For Each drSubOperation As clsDbSubOperation.clsDrSubOperation In ldrReturn
                    ' ImportRow copies the row's values and row state into the new table and
                    ' leaves the source table unchanged.
                    dtReturn.ImportRow(drSubOperation)
                Next
            End If

            ' The result is always a new table, empty when nothing matches; it is never Nothing.
            Return dtReturn
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.LookupDataTableFromTable: Error filtering data in table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region "Helper Parameter Return"

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationID(ByVal lngfldSubOperationID As Int64) As SqlParameter
        ' Each helper names its parameter "@" plus the exact column name, which the Delete and
        ' Lookup methods use to derive the column.
        Return New SqlParameter With {.ParameterName = "@fldSubOperationID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldSubOperationID}
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationDate(ByVal dtfldSubOperationDate As Date) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldSubOperationDate", .SqlDbType = SqlDbType.DateTime, .Value = dtfldSubOperationDate}
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationWeight(ByVal decfldSubOperationWeight As Decimal) As SqlParameter
        ' Money holds four decimal places, so a weight with more places is rounded on the way to
        ' the server.
        Return New SqlParameter With {.ParameterName = "@fldSubOperationWeight", .SqlDbType = SqlDbType.Money, .Value = decfldSubOperationWeight}
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Int16) As SqlParameter
        ' The Int16 argument limits operator codes to -32768 through 32767.
        Return New SqlParameter With {.ParameterName = "@fldOperatorCode", .SqlDbType = SqlDbType.SmallInt, .Value = shtfldOperatorCode}
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldProductTypeID(ByVal intfldProductTypeID As Int32) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@fldProductTypeID", .SqlDbType = SqlDbType.Int, .Value = intfldProductTypeID}
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationTransactionID(ByVal lngfldSubOperationTransactionID As System.Nullable(Of Int64)) As SqlParameter
        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldSubOperationTransactionID"
        prmReturn.SqlDbType = SqlDbType.BigInt
        If lngfldSubOperationTransactionID Is Nothing Then
            ' Nothing is sent as DBNull so the column receives SQL NULL. In the Delete overloads
            ' this yields "= NULL", which matches no rows under ANSI_NULLS.
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = CType(lngfldSubOperationTransactionID, Int64)
        End If
        Return prmReturn
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationKillNumber(ByVal lngfldSubOperationKillNumber As System.Nullable(Of Int64)) As SqlParameter
        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldSubOperationKillNumber"
        prmReturn.SqlDbType = SqlDbType.BigInt
        If lngfldSubOperationKillNumber Is Nothing Then
            ' Nothing is sent as DBNull so the column receives SQL NULL. It cannot be used to
            ' match NULL rows through "=".
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = CType(lngfldSubOperationKillNumber, Int64)
        End If
        Return prmReturn
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationProductEAN(ByVal lngfldSubOperationProductEAN As System.Nullable(Of Int64)) As SqlParameter
        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldSubOperationProductEAN"
        prmReturn.SqlDbType = SqlDbType.BigInt
        If lngfldSubOperationProductEAN Is Nothing Then
            ' Nothing is sent as DBNull so the column receives SQL NULL.
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = CType(lngfldSubOperationProductEAN, Int64)
        End If
        Return prmReturn
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationProcessed(ByVal blnfldSubOperationProcessed As System.Nullable(Of Boolean)) As SqlParameter
        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldSubOperationProcessed"
        prmReturn.SqlDbType = SqlDbType.Bit
        If blnfldSubOperationProcessed Is Nothing Then
            ' Nothing is sent as DBNull so the column receives SQL NULL.
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = CType(blnfldSubOperationProcessed, Boolean)
        End If
        Return prmReturn
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationCount(ByVal intfldSubOperationCount As System.Nullable(Of Int32)) As SqlParameter
        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldSubOperationCount"
        prmReturn.SqlDbType = SqlDbType.Int
        If intfldSubOperationCount Is Nothing Then
            ' Nothing is sent as DBNull so the column receives SQL NULL.
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = CType(intfldSubOperationCount, Int32)
        End If
        Return prmReturn
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationExported(ByVal blnfldSubOperationExported As System.Nullable(Of Boolean)) As SqlParameter
        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldSubOperationExported"
        prmReturn.SqlDbType = SqlDbType.Bit
        If blnfldSubOperationExported Is Nothing Then
            ' Nothing is sent as DBNull so the column receives SQL NULL.
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = CType(blnfldSubOperationExported, Boolean)
        End If
        Return prmReturn
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamfldSubOperationProductCode(ByVal strfldSubOperationProductCode As String) As SqlParameter
        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@fldSubOperationProductCode"
        prmReturn.SqlDbType = SqlDbType.VarChar
        If strfldSubOperationProductCode Is Nothing Then
            ' Nothing is sent as DBNull so the column receives SQL NULL. An empty string is kept
            ' as an empty string.
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = strfldSubOperationProductCode
        End If
        Return prmReturn
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field, value, and wildcard to search 
    ''' strings from the beginning
    ''' </summary>
    Friend Shared Function LikeParamfldSubOperationProductCode(ByVal strfldSubOperationProductCode As String) As SqlParameter
        ' The value gets % on both sides, so it matches anywhere in the column, and a literal %, _
        ' or [ is escaped as [%], [_] or [[]. For example, "5%" becomes "%5[%]%". A Nothing
        ' argument throws here instead of mapping to DBNull.
        Return New SqlParameter With {.ParameterName = "@fldSubOperationProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldSubOperationProductCode) & "%"}
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field and value provided
    ''' </summary>
    Friend Shared Function ParamSubOperationMachineName(ByVal strSubOperationMachineName As String) As SqlParameter
        Dim prmReturn As New SqlParameter
        prmReturn.ParameterName = "@SubOperationMachineName"
        prmReturn.SqlDbType = SqlDbType.NVarChar
        If strSubOperationMachineName Is Nothing Then
            ' Nothing is sent as DBNull so the column receives SQL NULL. NVarChar keeps non-ASCII
            ' machine names intact, unlike the VarChar product code.
            prmReturn.Value = DBNull.Value
        Else
            prmReturn.Value = strSubOperationMachineName
        End If
        Return prmReturn
    End Function

    ''' <summary>
    ''' Returns a sqlparameter using the field, value, and wildcard to search 
    ''' strings from the beginning
    ''' </summary>
    Friend Shared Function LikeParamSubOperationMachineName(ByVal strSubOperationMachineName As String) As SqlParameter
        ' The value gets % on both sides, so it matches anywhere in the column, and a literal %, _
        ' or [ is escaped as [%], [_] or [[]. A Nothing argument throws here instead of mapping to
        ' DBNull.
        Return New SqlParameter With {.ParameterName = "@SubOperationMachineName", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & EscapeLikeWildcards(strSubOperationMachineName) & "%"}
    End Function

#End Region

#Region "Table"
    Partial Friend Class clsDtSubOperation
        Inherits TypedTableBase(Of clsDbSubOperation.clsDrSubOperation)

#Region "Columns"
        Private m_dcfldSubOperationID As DataColumn         'SubOperation ID
        Private m_dcfldSubOperationDate As DataColumn       'SubOperation Date
        Private m_dcfldSubOperationWeight As DataColumn     'SubOperation Weight
        Private m_dcfldOperatorCode As DataColumn           'Operator Code
        Private m_dcfldProductTypeID As DataColumn          'Product Type ID
        Private m_dcfldSubOperationTransactionID As DataColumn
        Private m_dcfldSubOperationKillNumber As DataColumn
        Private m_dcfldSubOperationProductEAN As DataColumn
        Private m_dcfldSubOperationProcessed As DataColumn
        Private m_dcfldSubOperationCount As DataColumn
        Private m_dcfldSubOperationExported As DataColumn
        Private m_dcfldSubOperationProductCode As DataColumn
        Private m_dcSubOperationMachineName As DataColumn
#End Region

#Region "Ctors"
        ''' <summary>
        ''' Default constructor
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' The name matches the one Fill uses, so a data set holding this table is filled into
            ' it.
            Me.TableName = "SubOperation"
            ' BeginInit and EndInit bracket InitClass so that the schema is set up as a single
            ' initialisation.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Ctor for use with dataset designer
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            ' Properties are copied only when they differ from the data set's, so in all other
            ' cases the table keeps following the data set. The source table must belong to a
            ' DataSet, or these comparisons throw.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            ' Columns are not created in this constructor; only table-level settings are copied.
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' ISerializable constructor for web services
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#End Region

#Region "Properties"
        Public ReadOnly Property fldSubOperationIDColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationID
            End Get
        End Property

        Public ReadOnly Property fldSubOperationDateColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationDate
            End Get
        End Property

        Public ReadOnly Property fldSubOperationWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationWeight
            End Get
        End Property

        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldOperatorCode
            End Get
        End Property

        Public ReadOnly Property fldProductTypeIDColumn() As DataColumn
            Get
                Return Me.m_dcfldProductTypeID
            End Get
        End Property

        Public ReadOnly Property fldSubOperationTransactionIDColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationTransactionID
            End Get
        End Property

        Public ReadOnly Property fldSubOperationKillNumberColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationKillNumber
            End Get
        End Property

        Public ReadOnly Property fldSubOperationProductEANColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationProductEAN
            End Get
        End Property

        Public ReadOnly Property fldSubOperationProcessedColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationProcessed
            End Get
        End Property

        Public ReadOnly Property fldSubOperationCountColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationCount
            End Get
        End Property

        Public ReadOnly Property fldSubOperationExportedColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationExported
            End Get
        End Property

        Public ReadOnly Property fldSubOperationProductCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldSubOperationProductCode
            End Get
        End Property

        Public ReadOnly Property SubOperationMachineNameColumn() As DataColumn
            Get
                Return Me.m_dcSubOperationMachineName
            End Get
        End Property

#End Region

#Region "Methods"

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDbSubOperation.clsDrSubOperation
            Get
                ' An index outside 0 to Count - 1 throws from the Rows collection.
                Return CType(Me.Rows(index), clsDbSubOperation.clsDrSubOperation)
            End Get
        End Property

        Public Event SubOperationRowChanging As SubOperationRowChangeEventHandler

#End Region

    End Class

#End Region

End Class
