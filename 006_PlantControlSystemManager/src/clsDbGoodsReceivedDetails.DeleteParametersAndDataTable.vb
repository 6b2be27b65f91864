Option Explicit On

Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbGoodsReceivedDetails

    Inherits Object

    ''' <summary>
    ''' Populates a DataSet with records matching the provided WHERE clause
    ''' </summary>
    ''' <param name="dsDataSet">Receives the typed DataSet containing the retrieved data</param>
    ''' <param name="strOrderBy">Specifies the sort orders for the retrieved data. NULL or an empty value leaves the rows unsorted</param>
    ''' <param name="scConnection">An existing SqlConnection object to use when retrieving data</param>
    ''' <param name="stTransaction">An existing SqlTransaction object to use when retrieving data</param>
    ''' <param name="aspParams">The parameter(s) to apply in the SQL WHERE clause. Each may specify NULL values where necessary</param>
    ''' <remarks>String parameters are bound to LIKE clauses, meaning that partial matches can be returned, as well as exact matches</remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            'Prepare the base SQL statement
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], " & _
                "[fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                "FROM [GoodsReceivedDetails]"

            'Construct the WHERE clause
            Dim arrClauses As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The column name is the parameter name with its '@' trimmed, e.g.
                ' "@fldProductCode" filters on [fldProductCode], so parameter names must match
                ' column names exactly. Only names go into the SQL text; values travel as
                ' parameters.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' String values are always bound with LIKE, including those from the plain
                    ' Param builders. Those match the whole value, but any % or _ they contain
                    ' still act as wildcards.
                    arrClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, DBNull included, take the equality branch.
                    arrClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters every row is returned.
            If arrClauses.Count > 0 Then strSQL &= " WHERE " & Join(arrClauses.ToArray, " AND ")

            'Sort order
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the command object
            Using comSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Timeout is in seconds. The parameters are added to this command's collection
                ' below, and a SqlParameter already held by one command cannot be added to
                ' another, so each call needs newly built parameters.
                comSelect.CommandTimeout = 30

                'Assign the parameters
                comSelect.Parameters.AddRange(aspParams)

                'Execute the query
                Using daAdapter As New SqlClient.SqlDataAdapter(comSelect)
                    ' Rows go into the DataSet table named GoodsReceivedDetails, which is created
                    ' if absent. Where that table has a primary key, rows with matching keys are
                    ' refreshed rather than added again.
                    daAdapter.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' Rethrown unwrapped so a thread abort keeps its own type instead of becoming an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' The original exception is kept as InnerException so the SQL error number and stack
            ' survive the wrapping.
            Throw New ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Populates a DataSet with the record matching the provided primary key values
    ''' </summary>
    ''' <param name="dsDataSet">Receives the typed DataSet containing the retrieved data</param>
    ''' <param name="scConnection">An existing SqlConnection object to use when retrieving data</param>
    ''' <param name="stTransaction">An existing SqlTransaction object to use when retrieving data</param>
    ''' <param name="lngfldGoodsReceivedID">This type of parameter is used to specifiy records to retrieve. This cannot be NULL as it is a primary key value</param>
    ''' <param name="strfldProductCode">This type of parameter is used to specifiy records to retrieve. This cannot be NULL as it is a primary key value</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String)

        Try

            'Prepare the SQL statement
            Dim strSQL As String = "SELECT [fldGoodsReceivedID], [fldProductCode], [fldGoodsReceivedWeight], [fldGoodsReceivedQty], [fldGoodsReceivedType], " & _
                "[fldGoodsReceivedItemProcessed], [fldGoodsReceivedBatchNo], [fldGoodsReceivedUsedBy], [fldGoodsReceivedTemp], [fldGoodsReceivedItemNote] " & _
                "FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND [fldProductCode] = @fldProductCode"

            'Create the command object
            Using comSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                comSelect.CommandTimeout = 30

                'Assign the parameters
                comSelect.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                ' AddWithValue infers the type from the value: Long becomes BigInt and String
                ' becomes NVarChar. A Nothing product code leaves the parameter without a value,
                ' and execution fails with a "not supplied" error.
                comSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                'Execute the query
                Using daAdapter As New SqlDataAdapter(comSelect)
                    daAdapter.Fill(dsDataSet, "GoodsReceivedDetails")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Fill: Error retrieving data from table ""GoodsReceived" & _
                                           "Details"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the row with this composite key on its own connection, outside any caller
    ''' transaction, so it is committed at once and cannot be rolled back with other work. No
    ''' matching row is not an error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String)

        Try

            Dim strSQL As String = "DELETE FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND " & _
                                    "[fldProductCode] = @fldProductCode"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmTemp As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmTemp.CommandTimeout = 30
                    cmTemp.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    cmTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                    cmTemp.ExecuteNonQuery()
                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Delete: Error deleting data from table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' Deletes records from the database that match the provided WHERE clause
    ''' </summary>
    ''' <param name="aspParams">The parameter(s) to apply in the SQL WHERE clause. Each may specify NULL values where necessary</param>
    ''' <remarks>Deletes records directly from the database. No DataSet involved</remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            'Prepare the starting SQL statement
            Dim strSQL As String = "DELETE FROM [GoodsReceivedDetails]"

            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cnConnection.Open()

                'Construct the WHERE clause
                Dim arrClauses As New List(Of String)
                For Each spParam As SqlClient.SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    ' Deletes always compare with "=", even for string values, so a value from a
                    ' LikeParam builder is compared as the literal text '%...%', brackets and
                    ' percent signs included.
                    arrClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next

                ' With no parameters the WHERE clause is left off and the statement deletes every
                ' row in GoodsReceivedDetails.
                If arrClauses.Count > 0 Then strSQL &= " WHERE " & Join(arrClauses.ToArray, " AND ")

                'Create the command object
                Using cmTemp As New SqlClient.SqlCommand(strSQL, cnConnection)

                    ' Timeout is in seconds. The same ownership rule applies: parameters added
                    ' here cannot be passed to another command afterwards.
                    cmTemp.CommandTimeout = 30

                    'Assign the parameters
                    cmTemp.Parameters.AddRange(aspParams)

                    'Execute the query
                    cmTemp.ExecuteNonQuery()

                End Using

                cnConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Delete: Error deleting data from table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The caller owns scConnection: it must already be open and is left open here. If it has a
    ''' pending local transaction, SqlClient refuses a command without that transaction, so use the
    ''' transaction overload then.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String)

        Try

            Dim strSQL As String = "DELETE FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND " & _
                                    "[fldProductCode] = @fldProductCode"

            Using cmTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                cmTemp.CommandTimeout = 30
                cmTemp.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                cmTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmTemp.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Delete: Error deleting data from table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes records from the database that match the provided WHERE clause
    ''' </summary>
    ''' <param name="aspParams">The parameter(s) to apply in the SQL WHERE clause. Each may specify NULL values where necessary</param>
    ''' <remarks>Deletes records directly from the database. No DataSet involved</remarks>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            'Prepare the starting SQL statement
            Dim strSQL As String = "DELETE FROM [GoodsReceivedDetails]"

            'Construct the WHERE clause
            Dim arrClauses As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                arrClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the WHERE clause is left off and every row in
            ' GoodsReceivedDetails is deleted on this connection.
            If arrClauses.Count > 0 Then strSQL &= " WHERE " & Join(arrClauses.ToArray, " AND ")

            'Create the command object
            Using cmTemp As New SqlClient.SqlCommand(strSQL, scConnection)

                cmTemp.CommandTimeout = 30

                'Assign the parameters
                cmTemp.Parameters.AddRange(aspParams)

                'Execute the query
                cmTemp.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Delete: Error deleting data from table ""GoodsReceivedDetails" & _
                                           """: " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' stTransaction must belong to scConnection. Commit or rollback stays with the caller.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldGoodsReceivedID As Long, ByVal strfldProductCode As String)

        Try

            Dim strSQL As String = "DELETE FROM [GoodsReceivedDetails] WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID AND " & _
                                    "[fldProductCode] = @fldProductCode"

            Using cmTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmTemp.CommandTimeout = 30
                cmTemp.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                cmTemp.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                cmTemp.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Delete: Error deleting data from table ""GoodsReceivedDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same ownership rules as the keyed overload with a transaction; the deletes are undone if the
    ''' caller rolls back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try

            'Prepare the starting SQL statement
            Dim strSQL As String = "DELETE FROM [GoodsReceivedDetails]"

            'Construct the WHERE clause
            Dim arrClauses As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                arrClauses.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters the WHERE clause is left off and every row in
            ' GoodsReceivedDetails is deleted within the transaction.
            If arrClauses.Count > 0 Then strSQL &= " WHERE " & Join(arrClauses.ToArray, " AND ")

            'Create the command object
            Using cmTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                cmTemp.CommandTimeout = 30

                'Assign the parameters
                cmTemp.Parameters.AddRange(aspParams)

                'Execute the query
                cmTemp.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceivedDetails.Delete: Error deleting data from table ""GoodsReceivedDetails""" & _
                                           ": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves a data row from the provided data table, filtered by the provided WHERE clause paramaters
    ''' </summary>
    ''' <param name="aspParams">The parameter(s) to apply in the WHERE clause used to filter the data. Must not be NULL</param>
    ''' <returns>Returns the first matching dtGoodsReceivedDetails data row, or NULL if no match is found</returns>
    ''' <remarks>Only use Equals parameters with this method - "fld = @fld"</remarks>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtGoodsReceivedDetails, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrGoodsReceivedDetails

        Dim arrClauses As New List(Of String)

        Try

            'Construct the WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' This builds a DataTable.Select expression, not SQL, so values are inlined as
                    ' literals. Single quotes are doubled, e.g. O'Brien becomes 'O''Brien'.
                    arrClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr gives "True" or "False", which the expression parser reads as Boolean
                    ' literals.
                    arrClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    arrClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant formatting keeps '.' as the decimal separator, e.g. 12.5 rather
                    ' than 12,5 under a comma culture, which the expression parser requires.
                    arrClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    arrClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' DBNull and any other unsupported value land here and throw, so a null column
                    ' value cannot be looked up through this method.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            'Returns the first matching row, or nothing at all if none is found
            Dim drSelection() As clsDrGoodsReceivedDetails = CType(dtTable.Select(String.Join(" AND ", arrClauses.ToArray)), clsDrGoodsReceivedDetails())
            ' With no parameters the filter is empty and Select returns every row, so the first
            ' row of the table comes back. "First" follows the order Select returns, not any sort.
            If drSelection Is Nothing OrElse drSelection.Length = 0 Then
                Return Nothing
            Else
                Return drSelection(0)
            End If

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceivedDetails.LookupDataRowFromTable: Error filtering data in table ""GoodsReceiv" & _
                                           "edDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a data sub-table from the provided data table, filtered by the provided WHERE clause paramaters
    ''' </summary>
    ''' <param name="aspParams">The parameter(s) to apply in the WHERE clause use to filter the data. Must not be NULL</param>
    ''' <returns>Returns a newly created dtGoodsReceivedDetails data table</returns>
    ''' <remarks>If used with a GreaterThan or LessThan parameter clause, the result set will need to be sorted thereafter. Use Array.Sort()</remarks>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtGoodsReceivedDetails, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGoodsReceivedDetails

        Dim arrClauses As New List(Of String)

        Try

            'Construct the result Data Table
            Dim dtResult As New clsDtGoodsReceivedDetails

            'Construct the WHERE clause
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Same literal rules as LookupDataRowFromTable: quotes doubled, Booleans as
                    ' True/False, numbers in invariant format.
                    arrClauses.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    arrClauses.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    arrClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    arrClauses.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    arrClauses.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            'Copies only the matching rows to the result table
            Dim drSelection() As clsDrGoodsReceivedDetails = CType(dtTable.Select(String.Join(" AND ", arrClauses.ToArray)), clsDrGoodsReceivedDetails())
            If drSelection IsNot Nothing Then
                For Each drTemp As clsDrGoodsReceivedDetails In drSelection
                    ' ImportRow copies values and RowState into the new table, so later edits to
                    ' the result do not change dtTable.
                    dtResult.ImportRow(drTemp)
                Next
            End If

            'Returns the filtered Data Table
            Return dtResult

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbGoodsReceivedDetails.LookupDataTableFromTable: Error filtering data in table ""GoodsRecei" & _
                                           "vedDetails"": " & ex.Message, ex)

        End Try

    End Function

#Region " Public Shared Functions to Construct Database Parameters "

    ' ==============================================================================================
    ' Public Shared Functions to Construct Database Parameters
    ' ==============================================================================================

    ''' <summary>
    ''' Create a parameter for the [fldGoodsReceivedID] field
    ''' </summary>
    ''' <param name="lngfldGoodsReceivedID">Value to assign to the parameter</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldGoodsReceivedID(ByVal lngfldGoodsReceivedID As Long) As SqlClient.SqlParameter
        ' BigInt matches the 64-bit Long.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGoodsReceivedID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldGoodsReceivedID}
    End Function

    ''' <summary>
    ''' Create a parameter for the [fldProductCode] field
    ''' </summary>
    ''' <param name="strfldProductCode">Value to assign to the parameter. Must not be NULL</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
        ' No Size is set, so SqlClient sizes the VarChar from the value.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = strfldProductCode}
    End Function

    ''' <summary>
    ''' Create a LIKE parameter for the [fldProductCode] field
    ''' </summary>
    ''' <param name="strfldProductCode">Value to assign to the parameter. Must not be NULL</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function LikeParamfldProductCode(ByVal strfldProductCode As String) As SqlClient.SqlParameter
        ' Wraps the value in % for a contains match and escapes %, _ and [ as [%], [_] and
        ' [[] so each matches itself, e.g. "10%" becomes "%10[%]%". A Nothing argument throws
        ' at Replace.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldProductCode", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldProductCode) & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for the [fldGoodsReceivedWeight] field
    ''' </summary>
    ''' <param name="decfldGoodsReceivedWeight">Value to assign to the parameter</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldGoodsReceivedWeight(ByVal decfldGoodsReceivedWeight As Decimal) As SqlClient.SqlParameter
        ' Money keeps four decimal places, so a weight with more decimals is rounded, e.g. 1.23456
        ' becomes 1.2346.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGoodsReceivedWeight", .SqlDbType = SqlDbType.Money, .Value = decfldGoodsReceivedWeight}
    End Function

    ''' <summary>
    ''' Create a parameter for the [fldGoodsReceivedQty] field
    ''' </summary>
    ''' <param name="decfldGoodsReceivedQty">Value to assign to the parameter</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldGoodsReceivedQty(ByVal decfldGoodsReceivedQty As Decimal) As SqlClient.SqlParameter
        ' Money rounds the quantity to four decimal places, as for the weight.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGoodsReceivedQty", .SqlDbType = SqlDbType.Money, .Value = decfldGoodsReceivedQty}
    End Function

    ''' <summary>
    ''' Create a parameter for the [fldGoodsReceivedType] field
    ''' </summary>
    ''' <param name="strfldGoodsReceivedType">Value to assign to the parameter. Must not be NULL</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldGoodsReceivedType(ByVal strfldGoodsReceivedType As String) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGoodsReceivedType", .SqlDbType = SqlDbType.VarChar, .Value = strfldGoodsReceivedType}
    End Function

    ''' <summary>
    ''' Create a LIKE parameter for the [fldGoodsReceivedType] field
    ''' </summary>
    ''' <param name="strfldGoodsReceivedType">Value to assign to the parameter. Must not be NULL</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function LikeParamfldGoodsReceivedType(ByVal strfldGoodsReceivedType As String) As SqlClient.SqlParameter
        ' Contains match with %, _ and [ escaped as [%], [_] and [[], as for the product code. A
        ' Nothing argument throws at Replace.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGoodsReceivedType", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldGoodsReceivedType) & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for the [fldGoodsReceivedItemProcessed] field
    ''' </summary>
    ''' <param name="blnfldGoodsReceivedItemProcessed">Value to assign to the parameter</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldGoodsReceivedItemProcessed(ByVal blnfldGoodsReceivedItemProcessed As Boolean) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGoodsReceivedItemProcessed", .SqlDbType = SqlDbType.Bit, .Value = blnfldGoodsReceivedItemProcessed}
    End Function

    ''' <summary>
    ''' Create a parameter for the [fldGoodsReceivedBatchNo] field
    ''' </summary>
    ''' <param name="strfldGoodsReceivedBatchNo">Value to assign to the parameter. Will be set to DBNull.Value if it is NULL</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldGoodsReceivedBatchNo(ByVal strfldGoodsReceivedBatchNo As String) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@fldGoodsReceivedBatchNo"
        spParam.SqlDbType = SqlDbType.VarChar
        ' Only Nothing becomes DBNull; an empty string is sent as an empty string, not as NULL.
        If strfldGoodsReceivedBatchNo Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldGoodsReceivedBatchNo
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Create a LIKE parameter for the [fldGoodsReceivedBatchNo] field
    ''' </summary>
    ''' <param name="strfldGoodsReceivedBatchNo">Value to assign to the parameter. Must not be NULL</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function LikeParamfldGoodsReceivedBatchNo(ByVal strfldGoodsReceivedBatchNo As String) As SqlClient.SqlParameter
        ' Contains match with %, _ and [ escaped as [%], [_] and [[]. A Nothing argument
        ' throws at Replace, so use ParamfldGoodsReceivedBatchNo for DBNull.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGoodsReceivedBatchNo", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldGoodsReceivedBatchNo) & "%"}
    End Function

    ''' <summary>
    ''' Create a parameter for the [fldGoodsReceivedUsedBy] field
    ''' </summary>
    ''' <param name="dtfldGoodsReceivedUsedBy">Value to assign to the parameter, which may be NULL</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldGoodsReceivedUsedBy(ByVal dtfldGoodsReceivedUsedBy As System.Nullable(Of Date)) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@fldGoodsReceivedUsedBy"
        spParam.SqlDbType = SqlDbType.DateTime
        ' An unset Nullable maps to DBNull; otherwise the value is stored boxed as a Date.
        If Not dtfldGoodsReceivedUsedBy.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = dtfldGoodsReceivedUsedBy
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Create a parameter for the [fldGoodsReceivedTemp] field
    ''' </summary>
    ''' <param name="decfldGoodsReceivedTemp">Value to assign to the parameter, which may be NULL. Will be set to DBNull.Value if it has no value</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldGoodsReceivedTemp(ByVal decfldGoodsReceivedTemp As System.Nullable(Of Decimal)) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@fldGoodsReceivedTemp"
        ' Money rounds the temperature to four decimal places.
        spParam.SqlDbType = SqlDbType.Money
        If Not decfldGoodsReceivedTemp.HasValue Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = decfldGoodsReceivedTemp
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Create a parameter for the [fldGoodsReceivedItemNote] field
    ''' </summary>
    ''' <param name="strfldGoodsReceivedItemNote">Value to assign to the parameter. Will be set to DBNull.Value if it is NULL</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function ParamfldGoodsReceivedItemNote(ByVal strfldGoodsReceivedItemNote As String) As SqlClient.SqlParameter
        Dim spParam As New SqlClient.SqlParameter
        spParam.ParameterName = "@fldGoodsReceivedItemNote"
        spParam.SqlDbType = SqlDbType.VarChar
        If strfldGoodsReceivedItemNote Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strfldGoodsReceivedItemNote
        End If
        Return spParam
    End Function

    ''' <summary>
    ''' Create a LIKE parameter for the [fldGoodsReceivedItemNote] field
    ''' </summary>
    ''' <param name="strfldGoodsReceivedItemNote">Value to assign to the parameter. Must not be NULL</param>
    ''' <returns>Returns a SqlParameter object</returns>
    Friend Shared Function LikeParamfldGoodsReceivedItemNote(ByVal strfldGoodsReceivedItemNote As String) As SqlClient.SqlParameter
        ' Contains match with %, _ and [ escaped as [%], [_] and [[]. A Nothing
        ' argument throws at Replace.
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldGoodsReceivedItemNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strfldGoodsReceivedItemNote) & "%"}
    End Function

#End Region

    Partial Friend Class clsDtGoodsReceivedDetails

        Inherits TypedTableBase(Of clsDrGoodsReceivedDetails)

#Region " Class Member Declarations "

        Private m_dcfldGoodsReceivedID As DataColumn
        Private m_dcfldProductCode As DataColumn
        Private m_dcfldGoodsReceivedWeight As DataColumn
        Private m_dcfldGoodsReceivedQty As DataColumn
        Private m_dcfldGoodsReceivedType As DataColumn
        Private m_dcfldGoodsReceivedItemProcessed As DataColumn
        Private m_dcfldGoodsReceivedBatchNo As DataColumn
        Private m_dcfldGoodsReceivedUsedBy As DataColumn
        Private m_dcfldGoodsReceivedTemp As DataColumn
        Private m_dcfldGoodsReceivedItemNote As DataColumn

#End Region

#Region " Class Property Declarations "

        ''' <summary>
        ''' DebuggerNonUserCode makes the debugger step over these accessors.
        ''' </summary>
        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldGoodsReceivedIDColumn() As DataColumn
            Get
                Return m_dcfldGoodsReceivedID
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldProductCodeColumn() As DataColumn
            Get
                Return m_dcfldProductCode
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldGoodsReceivedWeightColumn() As DataColumn
            Get
                Return m_dcfldGoodsReceivedWeight
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldGoodsReceivedQtyColumn() As DataColumn
            Get
                Return m_dcfldGoodsReceivedQty
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldGoodsReceivedTypeColumn() As DataColumn
            Get
                Return m_dcfldGoodsReceivedType
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldGoodsReceivedItemProcessedColumn() As DataColumn
            Get
                Return m_dcfldGoodsReceivedItemProcessed
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldGoodsReceivedBatchNoColumn() As DataColumn
            Get
                Return m_dcfldGoodsReceivedBatchNo
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldGoodsReceivedUsedByColumn() As DataColumn
            Get
                Return m_dcfldGoodsReceivedUsedBy
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldGoodsReceivedTempColumn() As DataColumn
            Get
                Return m_dcfldGoodsReceivedTemp
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public ReadOnly Property fldGoodsReceivedItemNoteColumn() As DataColumn
            Get
                Return m_dcfldGoodsReceivedItemNote
            End Get
        End Property

#End Region

#Region " Class Method Declarations "

        <System.Diagnostics.DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            ' The name must stay "GoodsReceivedDetails": the adapter fills the DataSet table with
            ' this name, so a renamed table would be bypassed and a plain one created beside it.
            Me.TableName = "GoodsReceivedDetails"
            ' BeginInit and EndInit wrap the column setup so it is applied once all columns exist.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Settings are copied only where they differ from the owning DataSet's, so the rest
            ' keep following the DataSet. The table must belong to a DataSet; otherwise
            ' table.DataSet is Nothing and this line throws.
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
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The base constructor restores the columns from the serialized data, so InitVars runs
            ' here instead of InitClass.
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

#End Region

#Region " Inner Declarations "

        ' ==============================================================================================
        ' Public Inner Declarations
        ' ==============================================================================================

        Public Event GoodsReceivedDetailsRowChanging As GoodsReceivedDetailsRowChangeEventHandler
        Public Event GoodsReceivedDetailsRowChanged As GoodsReceivedDetailsRowChangeEventHandler
        Public Event GoodsReceivedDetailsRowDeleting As GoodsReceivedDetailsRowChangeEventHandler
        Public Event GoodsReceivedDetailsRowDeleted As GoodsReceivedDetailsRowChangeEventHandler

#End Region

#Region " Class Method Declarations "

        Public ReadOnly Property Count() As Integer
            <System.Diagnostics.DebuggerNonUserCode()> _
            Get
                ' Rows.Count includes rows marked Deleted until AcceptChanges removes them.
                Return Me.Rows.Count
            End Get
        End Property

#End Region

    End Class

End Class
