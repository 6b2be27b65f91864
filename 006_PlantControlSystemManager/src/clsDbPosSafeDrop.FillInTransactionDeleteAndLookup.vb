' Reads, deletes, filters and totals rows of the PosSafeDrop table for the shared clsDbPosSafeDrop
' class, and declares the typed clsDtPosSafeDrop table those rows are held in. The SQL methods
' build their WHERE clauses from SqlParameter objects: each parameter's name without its leading @
' is taken as a column name, so the Param* factories below produce parameters whose names match
' the columns. Fill methods load query results into a DataSet table named PosSafeDrop. Lookup
' methods filter an already loaded clsDtPosSafeDrop in memory. Delete and total methods either
' open their own connection or run on a caller's connection and transaction. Fill, Delete and
' Lookup failures are rethrown as ApplicationException with the original as the inner exception.
Imports System.Data.SqlClient
Imports System.Globalization

Partial Friend NotInheritable Class clsDbPosSafeDrop

#Region "Fill Functions"

    ' FillLike Function
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter())

        ' Run Query
        Try
            ' Build select query
            Dim strSelect As String = "SELECT " & _
                    "[SafeDropGuid], " & _
                    "[SafeDropDate], " & _
                    "[SafeDropShiftID], " & _
                    "[SafeDropUser], " & _
                    "[SafeDropTerminal], " & _
                    "[SafeDropAmount] " & _
                    "FROM [PosSafeDrop]"

            ' Add WHERE clauses
            Dim aryWhere As New List(Of String)
            ' Each parameter adds one condition, and the conditions are joined with AND, so every
            ' one must hold. The column name is the parameter name with @ trimmed from both ends,
            ' so it must equal a real column of PosSafeDrop or SQL Server rejects the query.
            ' Example: ParamSafeDropUser("ann") plus ParamSafeDropShiftID(7) gives WHERE
            ' [SafeDropUser] LIKE @SafeDropUser AND [SafeDropShiftID] = @SafeDropShiftID.
            For Each prmParameter As SqlParameter In aspParams
                ' A name without @ would not bind to the placeholder written into the SQL, so it
                ' is refused before any query is sent.
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                prmParameter.ParameterName)
                ' The choice depends on the runtime type of Value. Any String value is compared
                ' with LIKE, so %, _ and [ inside it act as pattern characters. A string without
                ' them matches much like equality, and the LikeParam* factories give a contains
                ' match.
                If TypeOf prmParameter.Value Is String Then
                    aryWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] LIKE " & _
                            prmParameter.ParameterName)
                Else
                    ' Every other value type, including Guid, DateTime, numbers and DBNull, is
                    ' compared with =.
                    aryWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & _
                            prmParameter.ParameterName)
                End If
            Next prmParameter
            ' With no parameters the WHERE clause is left out and every row of the table is read.
            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' stTransaction must be Nothing or a transaction on scConnection. SqlDataAdapter.Fill
            ' opens a closed connection itself and closes it again afterwards. AddRange attaches
            ' the caller's own parameter objects to this command, and SqlClient refuses to add an
            ' instance that already belongs to another command's collection.
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set command timeout
                cmdSelect.CommandTimeout = 30

                ' Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill data set
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Rows go into the DataSet table named PosSafeDrop, which Fill creates if the
                    ' DataSet lacks it. Existing rows are kept, so repeated calls accumulate rows,
                    ' and if the table has a primary key, rows with a matching key are refreshed
                    ' rather than duplicated.
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using ' daAdapter

            End Using ' cmdSelect

        Catch excAbort As Threading.ThreadAbortException
            ' Rethrown as is, so that aborting the thread is not reported as a data error by the
            ' wrapping below.
            Throw

        Catch excEx As Exception
            ' Every other failure, including the missing-@ check above, is wrapped with the table
            ' name and the inner message, and the original is kept as InnerException.
            Throw New ApplicationException( _
                    "clsDbPosSafeDrop.Fill: Error retrieving data from table """ & _
                    "PosSafeDrop" & """: " & _
                    excEx.Message, excEx)
        End Try

    End Sub ' FillLike

    ' FillLikeSort Function
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams As SqlParameter())

        ' Run Query
        Try
            ' Build select query
            Dim strSelect As String = "SELECT " & _
                    "[SafeDropGuid], " & _
                    "[SafeDropDate], " & _
                    "[SafeDropShiftID], " & _
                    "[SafeDropUser], " & _
                    "[SafeDropTerminal], " & _
                    "[SafeDropAmount] " & _
                    "FROM [PosSafeDrop]"

            ' Add WHERE clauses
            Dim aryWhere As New List(Of String)
            ' The WHERE clause is built as in FillLike: one condition per parameter joined with
            ' AND, LIKE for String values and = for all others.
            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                prmParameter.ParameterName)
                If TypeOf prmParameter.Value Is String Then
                    aryWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] LIKE " & _
                            prmParameter.ParameterName)
                Else
                    aryWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & _
                            prmParameter.ParameterName)
                End If
            Next prmParameter
            ' An empty parameter list leaves out WHERE, so all rows come back in the requested
            ' order.
            If aryWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            ' strOrderBy is placed into the SQL text exactly as given, after any WHERE clause.
            strSelect &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set command timeout
                cmdSelect.CommandTimeout = 30

                ' Add parameters
                cmdSelect.Parameters.AddRange(aspParams)

                ' Fill data set
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' Rows new to the table are appended after any it already held, so the sort
                    ' holds only within this call's result.
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using ' daAdapter

            End Using ' cmdSelect

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            Throw New ApplicationException( _
                    "clsDbPosSafeDrop.Fill: Error retrieving data from table """ & _
                    "PosSafeDrop" & """: " & _
                    excEx.Message, excEx)
        End Try

    End Sub ' FillLikeSort

    ' Fill Function
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSafeDropGuid As System.Guid)

        ' Run Query
        Try
            ' Build select query
            Dim strSelect As String = "SELECT " & _
                    "[SafeDropGuid], " & _
                    "[SafeDropDate], " & _
                    "[SafeDropShiftID], " & _
                    "[SafeDropUser], " & _
                    "[SafeDropTerminal], " & _
                    "[SafeDropAmount] " & _
                    "FROM [PosSafeDrop] WHERE [SafeDropGuid] = @SafeDropGuid"

            ' Fetches the rows whose SafeDropGuid equals guidSafeDropGuid. AddWithValue infers
            ' UniqueIdentifier from the Guid argument. A Guid with no match adds no rows, but Fill
            ' still creates the PosSafeDrop table if it is missing.
            Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set command timeout
                cmdSelect.CommandTimeout = 30

                ' Add parameters
                cmdSelect.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                ' Fill data set
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "PosSafeDrop")
                End Using ' daAdapter

            End Using ' cmdSelect

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            Throw New ApplicationException( _
                    "clsDbPosSafeDrop.Fill: Error retrieving data from table """ & _
                    "PosSafeDrop" & """: " & _
                    excEx.Message, excEx)
        End Try

    End Sub ' Fill

#End Region

#Region "Delete Functions"

    ' Delete Function
    Friend Shared Sub Delete(ByVal guidSafeDropGuid As System.Guid)

        ' Run Query
        Try
            ' Build delete query
            Dim strDelete As String = "DELETE FROM [PosSafeDrop] WHERE [SafeDropGuid] = @SafeDropGuid"

            ' Opens a connection of its own, so the delete runs outside any transaction the caller
            ' holds and takes effect at once. Inside a transaction, use the overload that takes a
            ' connection and a transaction.
            Using cnDelete As New SqlConnection(Connection.PcsConnectionString)
                cnDelete.Open()
                Using cmdDelete As New SqlCommand(strDelete, cnDelete)

                    ' Set command timeout
                    cmdDelete.CommandTimeout = 30

                    ' Add parameters
                    cmdDelete.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                    ' Deletes every row with this SafeDropGuid. A Guid with no match affects
                    ' nothing and raises no error, because the returned row count is discarded.
                    cmdDelete.ExecuteNonQuery()
                End Using ' cmdDelete
                cnDelete.Close()
            End Using ' cnDelete

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' Connection and command errors are wrapped with the Delete label. The Using blocks
            ' have already disposed both objects by the time this runs.
            Throw New ApplicationException( _
                    "clsDbPosSafeDrop.Delete: Error deleting data from table """ & _
                    "PosSafeDrop" & """: " & _
                    excEx.Message, excEx)
        End Try

    End Sub ' Delete

    ' Delete Function
    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

        ' Run Query
        Try
            ' Build delete query
            Dim strDelete As String = "DELETE FROM [PosSafeDrop]"

            ' Add WHERE clauses
            Dim aryWhere As New List(Of String)
            ' The connection is opened before the parameters are checked, so a name without @ is
            ' refused only after the connection is made. The Using block still disposes the
            ' connection when that throw happens.
            Using cnDelete As New SqlConnection(Connection.PcsConnectionString)
                cnDelete.Open()
                For Each prmParameter As SqlParameter In aspParams
                    If Not prmParameter.ParameterName.StartsWith("@") Then _
                            Throw New ApplicationException( _
                                    "Parameter name missing leading '@'. Parameter: " & _
                                    prmParameter.ParameterName)
                    ' Every condition uses =, even for String values, so unlike FillLike a % in a
                    ' value is matched literally here and not as a wildcard.
                    aryWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & _
                            prmParameter.ParameterName)
                Next prmParameter
                ' With no parameters the DELETE has no WHERE clause and removes every row of
                ' PosSafeDrop.
                If aryWhere.Count > 0 Then
                    strDelete &= " WHERE " & Join(aryWhere.ToArray, " AND ")
                End If

                Using cmdDelete As New SqlCommand(strDelete, cnDelete)
                    ' Set command timeout
                    cmdDelete.CommandTimeout = 30

                    ' Add parameters
                    cmdDelete.Parameters.AddRange(aspParams)

                    ' The conditions are joined with AND, so only rows matching every given column
                    ' value are deleted.
                    cmdDelete.ExecuteNonQuery()
                End Using 'cmdDelete
                cnDelete.Close()
            End Using ' cnDelete

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            Throw New ApplicationException( _
                    "clsDbPosSafeDrop.Delete: Error deleting data from table """ & _
                    "PosSafeDrop" & """: " & _
                    excEx.Message, excEx)
        End Try

    End Sub ' Delete

    ' Delete Function
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal guidSafeDropGuid As System.Guid)

        ' Run Query
        Try
            ' Build delete query
            Dim strDelete As String = "DELETE FROM [PosSafeDrop] WHERE [SafeDropGuid] = @SafeDropGuid"

            ' Runs on the caller's connection, which must already be open because ExecuteNonQuery
            ' does not open it. No transaction is set, so SqlClient refuses this command if
            ' scConnection has a local transaction pending.
            Using cmdDelete As New SqlCommand(strDelete, scConnection)

                ' Set command timeout
                cmdDelete.CommandTimeout = 30

                ' Add parameters
                cmdDelete.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                ' The connection stays open afterwards; the caller owns it and closes it.
                cmdDelete.ExecuteNonQuery()
            End Using ' cmdDelete

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            Throw New ApplicationException( _
                    "clsDbPosSafeDrop.Delete: Error deleting data from table """ & _
                    "PosSafeDrop" & """: " & _
                    excEx.Message, excEx)
        End Try

    End Sub ' Delete

    ' Delete Function
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())

        ' Run Query
        Try
            ' Build delete query
            Dim strDelete As String = "DELETE FROM [PosSafeDrop]"

            ' Add WHERE clauses
            Dim aryWhere As New List(Of String)
            ' Builds one = condition per parameter, joined with AND. As in the other ParamArray
            ' Delete, an empty list removes every row.
            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                prmParameter.ParameterName)
                aryWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & _
                        prmParameter.ParameterName)
            Next prmParameter
            If aryWhere.Count > 0 Then
                strDelete &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmdDelete As New SqlCommand(strDelete, scConnection)

                ' Set command timeout
                cmdDelete.CommandTimeout = 30

                ' Add parameters
                cmdDelete.Parameters.AddRange(aspParams)

                cmdDelete.ExecuteNonQuery()
            End Using ' cmdDelete

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            Throw New ApplicationException( _
                    "clsDbPosSafeDrop.Delete: Error deleting data from table """ & _
                    "PosSafeDrop" & """: " & _
                    excEx.Message, excEx)
        End Try

    End Sub ' Delete

    ' Delete Function
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidSafeDropGuid As System.Guid)

        ' Run Query
        Try
            ' Build delete query
            Dim strDelete As String = "DELETE FROM [PosSafeDrop] WHERE [SafeDropGuid] = @SafeDropGuid"

            ' The command enlists in stTransaction, so the delete is undone if the caller rolls
            ' back. stTransaction must belong to scConnection, and the connection must be open.
            Using cmdDelete As New SqlCommand(strDelete, scConnection, stTransaction)

                ' Set command timeout
                cmdDelete.CommandTimeout = 30

                ' Add parameters
                cmdDelete.Parameters.AddWithValue("@SafeDropGuid", guidSafeDropGuid)

                cmdDelete.ExecuteNonQuery()
            End Using ' cmdDelete

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            Throw New ApplicationException( _
                    "clsDbPosSafeDrop.Delete: Error deleting data from table """ & _
                    "PosSafeDrop" & """: " & _
                    excEx.Message, excEx)
        End Try

    End Sub ' Delete

    ' Delete Function
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())

        ' Run Query
        Try
            ' Build delete query
            Dim strDelete As String = "DELETE FROM [PosSafeDrop]"

            ' Add WHERE clauses
            Dim aryWhere As New List(Of String)
            ' Combines the transaction handling of the Guid overload above with a WHERE clause
            ' built from parameters. String values are compared with =, not LIKE.
            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException( _
                                "Parameter name missing leading '@'. Parameter: " & _
                                prmParameter.ParameterName)
                aryWhere.Add("[" & prmParameter.ParameterName.Trim("@"c) & "] = " & _
                        prmParameter.ParameterName)
            Next prmParameter
            ' No parameters means no WHERE clause, so every row is deleted within the transaction.
            If aryWhere.Count > 0 Then
                strDelete &= " WHERE " & Join(aryWhere.ToArray, " AND ")
            End If

            Using cmdDelete As New SqlCommand(strDelete, scConnection, stTransaction)

                ' Set command timeout
                cmdDelete.CommandTimeout = 30

                ' Add parameters
                cmdDelete.Parameters.AddRange(aspParams)

                cmdDelete.ExecuteNonQuery()
            End Using ' cmdDelete

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            Throw New ApplicationException( _
                    "clsDbPosSafeDrop.Delete: Error deleting data from table """ & _
                    "PosSafeDrop" & """: " & _
                    excEx.Message, excEx)
        End Try

    End Sub ' Delete

#End Region

#Region "Lookup Functions"

    ' LookupDataRowFromTable Function
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosSafeDrop, ByVal ParamArray aspParams As SqlParameter()) As clsDrPosSafeDrop
        ' Filters the rows already in dtTable in memory, without contacting the database. The
        ' filter is a DataColumn expression, not SQL, so values are written into the text as
        ' literals instead of being bound as parameters.
        Dim drPosSafeDrop As clsDrPosSafeDrop ' Return value

        Dim aryWhere As New List(Of String)
        Try
            ' Build WHERE clause
            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If

                ' The column name is the parameter name with only its first character removed,
                ' which the check above guarantees is @. Example: ParamSafeDropShiftID(7) plus
                ' ParamSafeDropUser("O'Neil") gives SafeDropShiftID = 7 AND SafeDropUser =
                ' 'O''Neil'. Doubling the quote keeps it inside the string literal. Strings use =,
                ' so % has no special meaning here.
                If TypeOf prmParameter.Value Is String Then
                    ' Value is string data type
                    aryWhere.Add(prmParameter.ParameterName.Substring(1) & " = '" & _
                            CStr(prmParameter.Value).Replace("'", "''") & "'")
                ElseIf TypeOf prmParameter.Value Is Boolean Then
                    ' Value is boolean data type
                    aryWhere.Add(prmParameter.ParameterName.Substring(1) & " = " & _
                            CBool(prmParameter.Value))
                ElseIf TypeOf prmParameter.Value Is DateTime Then
                    ' Value is Date data type
                    aryWhere.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                            prmParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmParameter.Value))
                ElseIf IsNumeric(prmParameter.Value) Then
                    ' Value is numeric data type
                    aryWhere.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                            prmParameter.ParameterName.Substring(1) & " = {0}", prmParameter.Value))
                ElseIf TypeOf prmParameter.Value Is System.Guid Then
                    ' Value is Guid
                    aryWhere.Add(prmParameter.ParameterName.Substring(1) & " = '" & _
                            prmParameter.Value.ToString & "'")
                Else
                    ' A Nothing value also ends up here. Calling GetType on it raises a
                    ' NullReferenceException, which the outer Catch wraps like this error.
                    Throw New ApplicationException("Cannot select by data type '" & _
                            prmParameter.Value.GetType.ToString & "' on field [" & _
                            prmParameter.ParameterName.Substring(1) & "]")
                End If
            Next prmParameter

            ' Select data row from data table
            Dim aDataRows() As clsDrPosSafeDrop = dtTable.Select(String.Join(" AND ", aryWhere.ToArray))
            ' When no row matches, the method returns Nothing rather than raising an error, so
            ' callers must check for it.
            If aDataRows Is Nothing OrElse aDataRows.Length = 0 Then
                Return Nothing
            End If
            ' When several rows match, the first one in the array returned by Select is used and
            ' the rest are ignored. An empty parameter list gives an empty filter, which matches
            ' every row, so the table's first row comes back.
            drPosSafeDrop = CType(aDataRows(0), clsDrPosSafeDrop)

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            ' Filter errors raised by Select also arrive here and are wrapped, for example a
            ' parameter naming a column the table lacks.
            Throw New ApplicationException("clsDbPosSafeDrop.LookupDataRowFromTable: Error filtering data in table """ & "PosSafeDrop" & """: " & excEx.Message, excEx)
        End Try

        Return drPosSafeDrop
    End Function ' LookupDataRowFromTable

    ' LookupDataTableFromTable Function
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosSafeDrop, ByVal ParamArray aspParams As SqlParameter()) As clsDtPosSafeDrop
        ' Uses the same filter rules as LookupDataRowFromTable. Dates are written with the
        ' invariant pattern as #MM/dd/yyyy HH:mm:ss.fffffff#. Numbers use a '.' decimal point
        ' whatever the current culture, so 12.5 gives "SafeDropAmount = 12.5".
        Dim aryWhere As New List(Of String) ' Array to store WHERE filters
        Dim dtReturn As clsDtPosSafeDrop ' Return value

        Try
            ' A new, empty typed table is created on each call, so the result never shares row
            ' objects with dtTable.
            dtReturn = New clsDtPosSafeDrop

            ' Build WHERE clause
            For Each prmParameter As SqlParameter In aspParams
                If Not prmParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParameter.ParameterName)
                End If

                ' The order of type tests matters. String is tested before IsNumeric, so a
                ' numeric-looking string such as "12" stays quoted instead of being written as a
                ' number.
                If TypeOf prmParameter.Value Is String Then
                    ' Value is string data type
                    aryWhere.Add(prmParameter.ParameterName.Substring(1) & " = '" & _
                            CStr(prmParameter.Value).Replace("'", "''") & "'")
                ElseIf TypeOf prmParameter.Value Is Boolean Then
                    ' Value is boolean data type
                    aryWhere.Add(prmParameter.ParameterName.Substring(1) & " = " & _
                            CBool(prmParameter.Value))
                ElseIf TypeOf prmParameter.Value Is DateTime Then
                    ' Value is Date data type
                    aryWhere.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, _
                            prmParameter.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", prmParameter.Value))
                ElseIf IsNumeric(prmParameter.Value) Then
                    ' Value is numeric data type
                    aryWhere.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, _
                            prmParameter.ParameterName.Substring(1) & " = {0}", prmParameter.Value))
                ElseIf TypeOf prmParameter.Value Is System.Guid Then
                    ' Value is Guid
                    aryWhere.Add(prmParameter.ParameterName.Substring(1) & " = '" & _
                            prmParameter.Value.ToString & "'")
                Else
                    ' Unsupported types and Nothing values stop the whole lookup with an error
                    ' instead of being skipped.
                    Throw New ApplicationException("Cannot select by data type '" & _
                            prmParameter.Value.GetType.ToString & "' on field [" & _
                            prmParameter.ParameterName.Substring(1) & "]")
                End If
            Next prmParameter

            ' Select data row from data table
            Dim aDataRows() As clsDrPosSafeDrop = CType(dtTable.Select(String.Join(" AND ", aryWhere.ToArray)), clsDrPosSafeDrop())
            If Not aDataRows Is Nothing Then
                For Each drDataRow As clsDrPosSafeDrop In aDataRows
                    ' ImportRow copies each matching row into dtReturn with its current and
                    ' original values and its row state. The rows in dtTable stay where they are,
                    ' unchanged.
                    dtReturn.ImportRow(drDataRow)
                Next drDataRow
            End If

        Catch excAbort As Threading.ThreadAbortException
            Throw

        Catch excEx As Exception
            Throw New ApplicationException("clsDbPosSafeDrop.LookupDataTableFromTable: Error filtering data in table """ & "PosSafeDrop" & """: " & excEx.Message, excEx)

        End Try

        ' When nothing matches, the returned table is empty, never Nothing.
        Return dtReturn
    End Function ' LookupDataTableFromTable

#End Region

#Region "Parameter Functions"

    ' ParamSafeDropGuid Function
    Friend Shared Function ParamSafeDropGuid(ByVal guidSafeDropGuid As System.Guid) As SqlParameter
        ' Each Param* factory names its parameter after the column it targets, so the WHERE
        ' builders above turn it into a condition on that column. The explicit SqlDbType stops the
        ' type from being inferred from the .NET value.
        Return New SqlParameter With {.ParameterName = "@SafeDropGuid", .SqlDbType = SqlDbType.UniqueIdentifier, .Value = guidSafeDropGuid}
    End Function ' ParamSafeDropGuid

    ' ParamSafeDropDate Function
    Friend Shared Function ParamSafeDropDate(ByVal dtSafeDropDate As DateTime) As SqlParameter
        ' SqlDbType.DateTime maps to the SQL Server datetime type, whose range begins far later
        ' than DateTime.MinValue. An unset DateTime therefore fails when the command runs.
        Return New SqlParameter With {.ParameterName = "@SafeDropDate", .SqlDbType = SqlDbType.DateTime, .Value = dtSafeDropDate}
    End Function ' ParamSafeDropDate

    ' ParamSafeDropShiftID Function
    Friend Shared Function ParamSafeDropShiftID(ByVal lngSafeDropShiftID As Long) As SqlParameter
        ' A Long value is never a String, so FillLike compares this parameter with = and the
        ' Lookup methods write it as an unquoted invariant number.
        Return New SqlParameter With {.ParameterName = "@SafeDropShiftID", .SqlDbType = SqlDbType.BigInt, .Value = lngSafeDropShiftID}
    End Function ' ParamSafeDropShiftID

    ' ParamSafeDropUser Function
    Friend Shared Function ParamSafeDropUser(ByVal strSafeDropUser As String) As SqlParameter
        ' The value is passed as given. In FillLike it is compared with LIKE, so any % or _ it
        ' holds act as wildcards; use LikeParamSafeDropUser for a contains match.
        Return New SqlParameter With {.ParameterName = "@SafeDropUser", .SqlDbType = SqlDbType.VarChar, .Value = strSafeDropUser}
    End Function ' ParamSafeDropUser

    ' LikeParamSafeDropUser Function
    Friend Shared Function LikeParamSafeDropUser(ByVal strSafeDropUser As String) As SqlParameter
        ' Wraps the value in % so it matches anywhere in the column, and escapes any %, _ or
        ' [ in the value as [%], [_] or [[] so it matches literally. For example, "50%"
        ' becomes "%50[%]%". A Nothing argument throws a NullReferenceException from Replace.
        Return New SqlParameter With {.ParameterName = "@SafeDropUser", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSafeDropUser) & "%"}
    End Function ' LikeParamSafeDropUser

    ' ParamSafeDropTerminal Function
    Friend Shared Function ParamSafeDropTerminal(ByVal strSafeDropTerminal As String) As SqlParameter
        ' As with ParamSafeDropUser, FillLike compares this plain value with LIKE, while the
        ' Delete methods compare it with =.
        Return New SqlParameter With {.ParameterName = "@SafeDropTerminal", .SqlDbType = SqlDbType.VarChar, .Value = strSafeDropTerminal}
    End Function ' ParamSafeDropTerminal

    ' LikeParamSafeDropTerminal Function
    Friend Shared Function LikeParamSafeDropTerminal(ByVal strSafeDropTerminal As String) As SqlParameter
        ' Same contains-match wrapping and %, _ and [ escaping as
        ' LikeParamSafeDropUser.
        Return New SqlParameter With {.ParameterName = "@SafeDropTerminal", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSafeDropTerminal) & "%"}
    End Function ' LikeParamSafeDropTerminal

    ' ParamSafeDropAmount Function
    Friend Shared Function ParamSafeDropAmount(ByVal decSafeDropAmount As Decimal) As SqlParameter
        ' The SQL Server money type keeps four decimal places.
        Return New SqlParameter With {.ParameterName = "@SafeDropAmount", .SqlDbType = SqlDbType.Money, .Value = decSafeDropAmount}
    End Function ' ParamSafeDropAmount

#End Region

#Region "Total Functions"

    ' GetShiftSafeDropTotal Function
    Friend Shared Function GetShiftSafeDropTotal(ByVal lngShiftID As Long) As Decimal
        ' Adds up SafeDropAmount for one shift on a connection of its own. Unlike the Fill and
        ' Delete methods, errors here are not wrapped and propagate as SqlClient raises them.
        Dim decTotal As Decimal ' Return value
        Dim objResult As Object
        Dim strSelect As String = "SELECT SUM([SafeDropAmount]) FROM [PosSafeDrop] WHERE [SafeDropShiftID] = @SafeDropShiftID"

        Using cnSelect As New SqlConnection(Connection.PcsConnectionString)
            cnSelect.Open()
            ' No CommandTimeout is set, so the SqlCommand default of 30 seconds applies, the same
            ' value the other methods set explicitly.
            Using cmdSelect As New SqlCommand(strSelect, cnSelect)

                ' Add parameters
                cmdSelect.Parameters.AddWithValue("@SafeDropShiftID", lngShiftID)

                ' SUM over no rows returns NULL, which arrives as DBNull.
                objResult = cmdSelect.ExecuteScalar()
                ' A shift with no drops, or an unknown shift ID, therefore returns 0. Example:
                ' drops of 100.00 and 25.50 for shift 7 return 125.50.
                If objResult IsNot Nothing AndAlso Not TypeOf objResult Is DBNull Then
                    Try
                        ' If CDec cannot convert the result, the exception is ignored and the
                        ' total stays 0.
                        decTotal = CDec(objResult)
                    Catch
                    End Try
                End If
            End Using ' cmdSelect
            cnSelect.Close()
        End Using ' cnSelect

        Return decTotal
    End Function ' GetShiftSafeDropTotal

    ' GetShiftSafeDropTotal Function
    Friend Shared Function GetShiftSafeDropTotal(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngShiftID As Long) As Decimal
        ' Gives the same total as the overload above, but runs on the caller's connection inside
        ' stTransaction. It therefore counts drops inserted or deleted earlier in that transaction
        ' before commit.
        Dim decTotal As Decimal ' Return value
        Dim objResult As Object
        Dim strSelect As String = "SELECT SUM([SafeDropAmount]) FROM [PosSafeDrop] WHERE [SafeDropShiftID] = @SafeDropShiftID"

        Using cmdSelect As New SqlCommand(strSelect, scConnection, stTransaction)

            ' Add parameters
            cmdSelect.Parameters.AddWithValue("@SafeDropShiftID", lngShiftID)

            objResult = cmdSelect.ExecuteScalar()
            If objResult IsNot Nothing AndAlso Not TypeOf objResult Is DBNull Then
                Try
                    decTotal = CDec(objResult)
                Catch
                End Try
            End If
        End Using ' cmdSelect

        ' Returns 0 for no rows or a NULL sum, as above.
        Return decTotal
    End Function ' GetShiftSafeDropTotal

#End Region

    ' DataTable
    Partial Friend Class clsDtPosSafeDrop
        Inherits TypedTableBase(Of clsDrPosSafeDrop)

        ''' <summary>
        ''' Typed DataTable for PosSafeDrop rows. Each of these fields holds one of its six columns
        ''' and is returned by the matching read-only *Column property.
        ''' </summary>
        Private m_dcSafeDropGuid As DataColumn
        Private m_dcSafeDropDate As DataColumn
        Private m_dcSafeDropShiftID As DataColumn
        Private m_dcSafeDropUser As DataColumn
        Private m_dcSafeDropTerminal As DataColumn
        Private m_dcSafeDropAmount As DataColumn

        ' Construction/Destruction Routines
        Public Sub New()
            MyBase.New()
            ' The name matches the table name the Fill methods pass to SqlDataAdapter.Fill, so a
            ' DataSet holding this table receives the fetched rows in it.
            TableName = "PosSafeDrop"
            ' BeginInit and EndInit bracket InitClass, so the table treats the setup as one
            ' initialization.
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies settings from an existing table, which must belong to a DataSet because its
        ''' settings are compared against table.DataSet. No columns or rows are copied here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            ' CaseSensitive, Locale and Namespace are set only where the source table differs from
            ' its DataSet. Otherwise this table keeps following the values of whatever DataSet it
            ' is added to.
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then CaseSensitive = table.CaseSensitive
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then Locale = table.Locale
            If table.Namespace <> table.DataSet.Namespace Then Me.Namespace = table.Namespace
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Used when a serialized table is restored. The base constructor rebuilds the table from
        ''' info before InitVars runs.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ' Properties
        Public ReadOnly Property SafeDropGuidColumn() As DataColumn
            Get
                Return m_dcSafeDropGuid
            End Get
        End Property

        Public ReadOnly Property SafeDropDateColumn() As DataColumn
            Get
                Return m_dcSafeDropDate
            End Get
        End Property

        Public ReadOnly Property SafeDropShiftIDColumn() As DataColumn
            Get
                Return m_dcSafeDropShiftID
            End Get
        End Property

        Public ReadOnly Property SafeDropUserColumn() As DataColumn
            Get
                Return m_dcSafeDropUser
            End Get
        End Property

        Public ReadOnly Property SafeDropTerminalColumn() As DataColumn
            Get
                Return m_dcSafeDropTerminal
            End Get
        End Property

        Public ReadOnly Property SafeDropAmountColumn() As DataColumn
            Get
                Return m_dcSafeDropAmount
            End Get
        End Property

        ''' <summary>
        ''' Returns Rows.Count, which includes rows marked Deleted that have not yet been accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return MyBase.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the row at index to the typed row. An index outside 0 to Count - 1 throws from the
        ''' Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPosSafeDrop
            Get
                Return CType(Rows(index), clsDrPosSafeDrop)
            End Get
        End Property

        ' Events
        Public Event PosSafeDropRowChanging As PosSafeDropRowChangeEventHandler
        Public Event PosSafeDropRowChanged As PosSafeDropRowChangeEventHandler
        Public Event PosSafeDropRowDeleting As PosSafeDropRowChangeEventHandler
        Public Event PosSafeDropRowDeleted As PosSafeDropRowChangeEventHandler

    End Class ' clsDtPosSafeDrop

End Class ' clsDbPosSafeDrop
