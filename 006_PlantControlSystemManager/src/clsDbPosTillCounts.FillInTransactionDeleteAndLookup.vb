' Reads and deletes PosTillCounts rows in SQL Server and filters rows that are already held in
' memory. The Fill variants build a SELECT of the six columns and turn each '@'-named SqlParameter
' into an equality or LIKE test on the column of the same name. A SqlDataAdapter then adds the
' resulting rows to the DataSet's PosTillCounts table. The Delete variants build the same kind of
' WHERE clause for a DELETE, either on a connection they open themselves or on the caller's
' connection and transaction. The Param helpers create parameters whose names match the columns,
' which is what the criteria builders depend on, and the Lookup functions turn those parameters
' into a DataTable.Select filter over a clsDtPosTillCounts. The Fill, Delete and Lookup methods
' wrap failures in an ApplicationException but pass ThreadAbortException on unchanged.
Partial Friend NotInheritable Class clsDbPosTillCounts

#Region "Fill Methods"

    ''' <summary>
    ''' Fill a PosTillCounts DataTable via a DataSet.  The dataset must have a table called "PosTillCounts".
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to receive the data from the database.  The dataset must have a table called "PosTillCounts".
    ''' </param>
    ''' <param name="scConnection">The SqlConnection object that will connect to the database. Make sure it is open when passed to this function.
    ''' </param>
    ''' <param name="stTransaction">The SqlTransaction object that will allow this function to participate in a database transaction. 
    ''' </param>
    ''' <param name="aspParams">SqlParameters taken as method arguments that contain both the column name and the selected value. Each parameter
    ''' is ANDed to the criteria. Conditions other than equality cannot be used on them, they are all straight equality. No parameters may also be used.
    ''' </param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Builds the query text from the parameters and runs it on the caller's connection inside
        ' stTransaction, then lets the adapter add the result rows; the connection is not closed
        ' here.
        Try
            Dim strSql As String
            Dim lscolCriteria As New List(Of String)

            strSql = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"
            ' Each parameter name serves as both the column and the placeholder:
            ' ParamDenominationID(3) gives "[DenominationID] = @DenominationID". A name that is
            ' not a real column therefore fails only when SQL Server runs the query.
            For Each spCur As SqlClient.SqlParameter In aspParams
                ' The '@' check runs before any SQL is sent, so a bad name throws here and the
                ' catch below wraps it like any other error.
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                End If
                lscolCriteria.Add("[" & spCur.ParameterName.Trim("@"c) & "] = " & spCur.ParameterName)
            Next
            ' With no parameters the WHERE clause is skipped and every row is read. With two
            ' parameters the tests are joined, e.g. " WHERE [fldSalesShiftID] = @fldSalesShiftID
            ' AND [DenominationID] = @DenominationID".
            If lscolCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lscolCriteria.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds; every command in this class sets the same 30-second
                ' limit.
                scmCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached to the command itself. A
                ' SqlParameter can belong to only one command's collection at a time, so fresh
                ' parameters, such as those from the Param helpers, are needed for each call.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Rows are added to the table named PosTillCounts, which the adapter creates
                    ' if the DataSet lacks it. Rows already in that table are not cleared before
                    ' the fill.
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as is, so it is not hidden inside the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Other errors, including a failed '@' check, are wrapped with the table name, and the
            ' original is kept as InnerException.
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same criteria as Fill with an ORDER BY appended. The term comes from
    ''' OrderByTerm(strOrderBy) and is placed into the SQL text itself, not bound as a parameter.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim lscolCriteria As New List(Of String)

            strSql = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"
            For Each spCur As SqlClient.SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                End If
                lscolCriteria.Add("[" & spCur.ParameterName.Trim("@"c) & "] = " & spCur.ParameterName)
            Next
            If lscolCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lscolCriteria.ToArray, " AND ")
            End If

            ' The ORDER BY goes after the optional WHERE clause, as SQL requires, and is added
            ' even when no parameters were given.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Differs from Fill only in the test it builds. A parameter whose Value is a String is
    ''' compared with LIKE, so the caller supplies any wildcards ("12%" matches text starting with
    ''' 12). All other values use equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim lscolCriteria As New List(Of String)

            strSql = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"
            For Each spCur As SqlClient.SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                End If
                ' The branch checks the runtime type of Value, not SqlDbType, so a number passed
                ' as a string is still compared with LIKE.
                If TypeOf spCur.Value Is String Then
                    lscolCriteria.Add("[" & spCur.ParameterName.Trim("@"c) & "] LIKE " & spCur.ParameterName)
                Else
                    lscolCriteria.Add("[" & spCur.ParameterName.Trim("@"c) & "] = " & spCur.ParameterName)
                End If
            Next
            If lscolCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lscolCriteria.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Combines FillLike's LIKE/equality criteria with FillSort's ORDER BY term.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim lscolCriteria As New List(Of String)

            strSql = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts]"
            For Each spCur As SqlClient.SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                End If
                If TypeOf spCur.Value Is String Then
                    lscolCriteria.Add("[" & spCur.ParameterName.Trim("@"c) & "] LIKE " & spCur.ParameterName)
                Else
                    lscolCriteria.Add("[" & spCur.ParameterName.Trim("@"c) & "] = " & spCur.ParameterName)
                End If
            Next
            If lscolCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lscolCriteria.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows whose TillCountID equals the key. The value is bound through a fixed
    ''' placeholder, so this overload needs no '@' name checks.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intTillCountID As Integer)
        Try
            Dim strSql As String

            strSql = "SELECT [TillCountID], [fldSalesShiftID], [DenominationID], [Count], [Value], [TotalValue] " & _
                "FROM [PosTillCounts] " & _
                "WHERE [TillCountID] = @TillCountID"
            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer argument, which gives int.
                scmCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    sdaAdapter.Fill(dsDataSet, "PosTillCounts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Fill: Error retrieving data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Delete Methods"

    ''' <summary>
    ''' Delete one PosTillCounts row from the database based on its key.
    ''' </summary>
    ''' <param name="intTillCountID">Identifier for record to be deleted
    ''' </param>
    Friend Shared Sub Delete(ByVal intTillCountID As Integer)
        Try
            Dim strSql As String

            strSql = "DELETE FROM [PosTillCounts] " & _
                "WHERE [TillCountID] = @TillCountID"

            ' Opens its own connection, so this delete runs outside any transaction of the caller
            ' and is committed as soon as ExecuteNonQuery returns.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)
                    ' The affected-row count from ExecuteNonQuery is discarded, so deleting a key
                    ' that does not exist raises no error.
                    scmCommand.ExecuteNonQuery()
                End Using

                ' Closes the connection explicitly before End Using; disposal also closes it if an
                ' exception skips this line.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Delete: Error deleting data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Delete PosTillCounts rows from the database based on parameter values.
    ''' </summary>
    ''' <param name="aspParams">SqlParameters taken as method arguments that
    ''' contain both the column name and the selected value. Each parameter
    ''' is ANDed to the criteria. Conditions other than equality cannot be 
    ''' used on them, they are all straight equality. One or more parameters
    ''' must be used.
    ''' </param>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim lscolCriteria As New List(Of String)

            strSql = "DELETE FROM [PosTillCounts]"

            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Names are checked after the connection has been opened. A bad name throws from
                ' inside the Using block, which still disposes the connection.
                For Each spCur As SqlClient.SqlParameter In aspParams
                    If Not spCur.ParameterName.StartsWith("@") Then
                        Throw New System.ApplicationException( _
                            "Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                    End If
                    lscolCriteria.Add("[" & spCur.ParameterName.Trim("@"c) & "] = " & spCur.ParameterName)
                Next
                ' If no parameters are passed, no WHERE clause is added and the statement removes
                ' every row of the table.
                If lscolCriteria.Count > 0 Then
                    strSql &= " WHERE " & Join(lscolCriteria.ToArray, " AND ")
                End If

                Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    scmCommand.CommandTimeout = 30
                    scmCommand.Parameters.AddRange(aspParams)
                    scmCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Delete: Error deleting data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's open connection without a transaction. If that connection has a pending
    ''' local transaction, SqlCommand refuses to execute, so the overload that takes stTransaction
    ''' is needed in that case.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intTillCountID As Integer)
        Try
            Dim strSql As String

            strSql = "DELETE FROM [PosTillCounts] " & _
                "WHERE [TillCountID] = @TillCountID"

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Delete: Error deleting data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds its criteria like the parameter Delete above, but on the caller's connection and
    ''' without a transaction. An empty parameter list again deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSql As String
            Dim lscolCriteria As New List(Of String)

            strSql = "DELETE FROM [PosTillCounts]"

            For Each spCur As SqlClient.SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                End If
                lscolCriteria.Add("[" & spCur.ParameterName.Trim("@"c) & "] = " & spCur.ParameterName)
            Next
            If lscolCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lscolCriteria.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Delete: Error deleting data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the caller's transaction, so this delete is undone if the caller rolls back; nothing
    ''' here commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal intTillCountID As Integer)
        Try
            Dim strSql As String

            strSql = "DELETE FROM [PosTillCounts] " & _
                "WHERE [TillCountID] = @TillCountID"

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@TillCountID", intTillCountID)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Delete: Error deleting data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes by parameter criteria inside the caller's transaction. Committing or rolling back is
    ''' left entirely to the caller.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSql As String
            Dim lscolCriteria As New List(Of String)

            strSql = "DELETE FROM [PosTillCounts]"

            For Each spCur As SqlClient.SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                End If
                lscolCriteria.Add("[" & spCur.ParameterName.Trim("@"c) & "] = " & spCur.ParameterName)
            Next
            If lscolCriteria.Count > 0 Then
                strSql &= " WHERE " & Join(lscolCriteria.ToArray, " AND ")
            End If

            Using scmCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                scmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.Delete: Error deleting data from table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "LookupRowFromTable Methods"
    ''' <summary>
    ''' Filters rows already loaded into dtTable, not the database, and returns the first match or
    ''' Nothing. Each parameter becomes a DataColumn expression test instead of a SQL placeholder,
    ''' so its value is written into the filter text in a form the expression syntax accepts.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosTillCounts, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrPosTillCounts
        Dim lscolCriteria As New List(Of String)
        Dim adrResults() As clsDrPosTillCounts

        Try

            For Each spCur As SqlClient.SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                End If
                ' The order of the branches matters. String comes before IsNumeric, so "12" is
                ' compared as the text '12'. Embedded quotes are doubled, so it's becomes 'it''s'.
                If TypeOf spCur.Value Is String Then
                    ' Substring(1) removes only the leading '@'. The column name is not bracketed,
                    ' so it has to be a plain column name.
                    lscolCriteria.Add(spCur.ParameterName.Substring(1) & " = '" & _
                        CStr(spCur.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spCur.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the expression syntax reads as
                    ' boolean literals.
                    lscolCriteria.Add(spCur.ParameterName.Substring(1) & " = " & _
                        CStr(CBool(spCur.Value)))
                ElseIf TypeOf spCur.Value Is Date Then
                    ' Dates are written between # signs in invariant month/day/year order with
                    ' seven fractional digits, so the filter does not depend on the current
                    ' culture.
                    lscolCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spCur.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCur.Value))
                ElseIf IsNumeric(spCur.Value) Then
                    ' Invariant number formatting keeps '.' as the decimal point: ParamValue(0.5D)
                    ' gives "Value = 0.5" whatever the thread's culture.
                    lscolCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spCur.ParameterName.Substring(1) & " = {0}", spCur.Value))
                ElseIf TypeOf spCur.Value Is Guid Then
                    ' A Guid is compared as its quoted string form. This branch sits after
                    ' IsNumeric, which does not treat a Guid as numeric.
                    lscolCriteria.Add(spCur.ParameterName.Substring(1) & " = '" & spCur.Value.ToString & "'")
                Else
                    ' Any other type, DBNull included, throws with the type name. A Nothing Value
                    ' matches no branch and also ends in the catch below.
                    Throw New System.ApplicationException( _
                        "Cannot select by data type '" & spCur.Value.GetType.ToString & _
                        "' on field [" & spCur.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the filter is an empty string, which Select treats as no filter,
            ' so the first row of the table is returned. Two parameters give a filter like
            ' "fldSalesShiftID = 7 AND DenominationID = 3".
            adrResults = CType(dtTable.Select(String.Join(" AND ", lscolCriteria.ToArray)), clsDrPosTillCounts())

            ' Only the first match in Select's order is returned; any further matches are ignored.
            If adrResults Is Nothing OrElse adrResults.Length = 0 Then
                Return Nothing
            Else
                Return adrResults(0)
            End If

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.LookupDataRowFromTable: Error filtering data in table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same filter as LookupDataRowFromTable, but copies every match into a new
    ''' clsDtPosTillCounts. The source table and its rows are left unchanged.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosTillCounts, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtPosTillCounts
        Dim lscolCriteria As New List(Of String)
        Try
            ' The new table comes from the parameterless constructor, so it already has the
            ' PosTillCounts name and has run InitClass before any rows are imported.
            Dim dtNewTable As New clsDtPosTillCounts
            For Each spCur As SqlClient.SqlParameter In aspParams
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                End If
                If TypeOf spCur.Value Is String Then
                    lscolCriteria.Add(spCur.ParameterName.Substring(1) & " = '" & _
                        CStr(spCur.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spCur.Value Is Boolean Then
                    lscolCriteria.Add(spCur.ParameterName.Substring(1) & " = " & _
                        CStr(CBool(spCur.Value)))
                ElseIf TypeOf spCur.Value Is Date Then
                    lscolCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        spCur.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spCur.Value))
                ElseIf IsNumeric(spCur.Value) Then
                    lscolCriteria.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        spCur.ParameterName.Substring(1) & " = {0}", spCur.Value))
                ElseIf TypeOf spCur.Value Is Guid Then
                    lscolCriteria.Add(spCur.ParameterName.Substring(1) & " = '" & spCur.Value.ToString & "'")
                Else
                    Throw New System.ApplicationException( _
                        "Cannot select by data type '" & spCur.Value.GetType.ToString & _
                        "' on field [" & spCur.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim adrResults() As clsDrPosTillCounts = CType(dtTable.Select(String.Join(" AND ", lscolCriteria.ToArray)), clsDrPosTillCounts())

            If adrResults IsNot Nothing Then
                For Each drCur As clsDrPosTillCounts In adrResults
                    ' ImportRow copies values and row state, so each row stays Added, Modified or
                    ' Unchanged as it was in dtTable.
                    dtNewTable.ImportRow(drCur)
                Next
            End If

            ' When nothing matches, the result is an empty table, not Nothing.
            Return dtNewTable

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbPosTillCounts.LookupDataTableFromTable: Error filtering data in table ""PosTillCounts"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "SqlParam Methods"
    ''' <summary>
    ''' Each helper fixes the name and SqlDbType for one column. The name without '@' is what the
    ''' Fill, Delete and Lookup methods use as the column name, so these helpers always produce
    ''' valid criteria.
    ''' </summary>
    Friend Shared Function ParamTillCountID(ByVal intTillCountID As Integer) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@TillCountID", .SqlDbType = SqlDbType.Int, .Value = intTillCountID}
    End Function
    ''' <summary>
    ''' fldSalesShiftID is the only BigInt column, which is why this helper takes a Long.
    ''' </summary>
    Friend Shared Function ParamfldSalesShiftID(ByVal lngfldSalesShiftID As Long) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@fldSalesShiftID", .SqlDbType = SqlDbType.BigInt, .Value = lngfldSalesShiftID}
    End Function
    Friend Shared Function ParamDenominationID(ByVal intDenominationID As Integer) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@DenominationID", .SqlDbType = SqlDbType.Int, .Value = intDenominationID}
    End Function
    Friend Shared Function ParamCount(ByVal intCount As Integer) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Count", .SqlDbType = SqlDbType.Int, .Value = intCount}
    End Function
    Friend Shared Function ParamValue(ByVal decValue As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@Value", .SqlDbType = SqlDbType.Decimal, .Value = decValue}
    End Function
    Friend Shared Function ParamTotalValue(ByVal decTotalValue As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter() With {.ParameterName = "@TotalValue", .SqlDbType = SqlDbType.Decimal, .Value = decTotalValue}
    End Function
#End Region

#Region "DataTable"

    Partial Friend Class clsDtPosTillCounts
        Inherits System.Data.TypedTableBase(Of clsDrPosTillCounts)

        Private m_dcTillCountID As System.Data.DataColumn
        Private m_dcfldSalesShiftID As System.Data.DataColumn
        Private m_dcDenominationID As System.Data.DataColumn
        Private m_dcCount As System.Data.DataColumn
        Private m_dcValue As System.Data.DataColumn
        Private m_dcTotalValue As System.Data.DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket InitClass, so the table's setup is applied as one
        ''' initialization step.
        ''' </summary>
        Public Sub New()
            Me.TableName = "PosTillCounts"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from an existing table. CaseSensitive, Locale and Namespace
        ''' are set only where the table differs from its DataSet, so table.DataSet must not be
        ''' Nothing. This constructor does not run InitClass or InitVars.
        ''' </summary>
        Friend Sub New(ByVal table As System.Data.DataTable)
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString <> table.DataSet.Locale.ToString Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' Used during deserialization: the base constructor restores the table from info, and only
        ''' then does InitVars run on the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

        ''' <summary>
        ''' Returns the stored column field. A table built by the DataTable-copy constructor above
        ''' gets no assignment to these fields there.
        ''' </summary>
        Public ReadOnly Property TillCountIDColumn() As System.Data.DataColumn
            Get
                Return m_dcTillCountID
            End Get
        End Property

        Public ReadOnly Property fldSalesShiftIDColumn() As System.Data.DataColumn
            Get
                Return m_dcfldSalesShiftID
            End Get
        End Property

        Public ReadOnly Property DenominationIDColumn() As System.Data.DataColumn
            Get
                Return m_dcDenominationID
            End Get
        End Property

        Public ReadOnly Property CountColumn() As System.Data.DataColumn
            Get
                Return m_dcCount
            End Get
        End Property

        Public ReadOnly Property ValueColumn() As System.Data.DataColumn
            Get
                Return m_dcValue
            End Get
        End Property

        Public ReadOnly Property TotalValueColumn() As System.Data.DataColumn
            Get
                Return m_dcTotalValue
            End Get
        End Property

        ''' <summary>
        ''' Gives the number of rows as a property directly on the typed table.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows and casts the row to the typed row. An index outside 0 to Count - 1 throws
        ''' from the Rows collection.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrPosTillCounts
            Get
                Return CType(Me.Rows(index), clsDrPosTillCounts)
            End Get
        End Property

    End Class

#End Region

End Class
