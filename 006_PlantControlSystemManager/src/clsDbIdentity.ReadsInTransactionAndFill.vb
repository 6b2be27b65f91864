Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbIdentity

#Region "   GetDataTable"
    ''' <summary>
    ''' Fills and returns a clsDtIdentity typed datatable containing matching records in table "Identity"
    ''' All values matching the given parameters must be Equal (=) to the parameters given
    ''' </summary>
    ''' <param name="strOrderBy">Zero or more comma separated fields with optional DESC parameter</param>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="aspParams">One or more SqlParameters</param>
    ''' <returns>Returns clsDtIdentity datatable containing the records</returns>
    ''' <remarks>
    ''' Multiple parameters will be considered AND conditions for the query
    ''' Only the parameters supplied will be considered for the where clause
    ''' Therefore, full table scans will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dtIdentity As clsDsIdentity.clsDtIdentity = clsDbIdentity.GetDataTableSort("SomeKey DESC", Connection, Nothing, _
    '''     New SqlParameter("@Lastname", "Smith"), _
    '''     New SqlParameter("@Firstname", "Mary"), _
    '''     New SqlParameter("@Email", DBNull.Value)
    ''' )
    ''' Returns dtIdentity filled with a datarow for each person with lastname "Smith", firstname "Mary" and null Email
    ''' </example>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtIdentity
        ' Builds an equality filter from the parameters, validates the sort expression and fills a
        ' new typed table. No state is kept between calls.
        Dim dtIdentity As clsDtIdentity

        Try
            ' Build select query
            Dim strSql As String
            Dim lstWhereParams As New List(Of String)

            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
            ' With no parameters the loop adds nothing, no WHERE is written and every row is
            ' returned.
            For Each spParam As SqlParameter In aspParams
                ' Check for correct parameter naming
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only letters, digits and underscores may follow the @. The name without its @ is
                ' written into the SQL text as a bracketed column name, so no other character may
                ' reach it. The StartsWith check above only gives a clearer message for a missing
                ' @. An unnamed SqlParameter has an empty name and fails there.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Add to where clause
                If TypeOf spParam.Value Is DBNull Then
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Example: @fldIdentityTable and @fldIdentityNumber give "WHERE [fldIdentityTable] =
            ' @fldIdentityTable AND [fldIdentityNumber] = @fldIdentityNumber". Each parameter name
            ' must therefore also be a column of Identity.
            If lstWhereParams.Count > 0 Then strSql &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            ' ORDER BY has to come after WHERE. A bad sort expression throws here, before any
            ' command reaches the server.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' If the connection has an open local transaction, it must be passed here, or
            ' executing the command throws. Pass Nothing only when no transaction is pending.
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' In seconds. A longer query raises a SqlException, which reaches the caller
                ' wrapped as shown below.
                cmCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are added as they are, not copied. A parameter
                ' already held by another command's collection makes AddRange throw. A Value of
                ' Nothing, rather than DBNull.Value, is not sent, and the server rejects the query
                ' for a missing parameter.
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtIdentity = New clsDtIdentity
                    ' Fill opens a closed connection and closes it again afterwards. A connection
                    ' that is already open is left open, so the caller keeps ownership of it
                    ' either way.
                    daAdapter.Fill(dtIdentity)
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            ' This catch must stay above the general one, because the first matching Catch wins.
            ' It keeps an aborting thread from being reported as a data error.
            Throw
        Catch ex As System.Exception
            ' This also wraps the ApplicationExceptions thrown above for bad names and sort
            ' expressions. Callers always get ApplicationException, with the original exception as
            ' InnerException.
            Throw New System.ApplicationException("clsDbIdentity.GetDataTable: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        ' Reached only after Fill succeeded, since every Catch throws. No match yields an empty
        ' table, never Nothing.
        Return dtIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDtIdentity typed datatable containing matching records in table "Identity"
    ''' LIKE matches will be used when the parameter's value is a String
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="aspParams">One or more SqlParameters</param>
    ''' <returns>Returns clsDtIdentity datatable containing the records</returns>
    ''' <remarks>
    ''' Multiple parameters will be considered AND conditions for the query
    ''' Only the parameters supplied will be considered for the where clause
    ''' Therefore, full table scans will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dtIdentity As clsDsIdentity.clsDtIdentity = clsDbIdentity.GetDataTableLike(Connection, Nothing, _
    '''     New SqlParameter("@Lastname", "Smith"), _
    '''     New SqlParameter("@Firstname", "Mary"), _
    '''     New SqlParameter("@Email", DBNull.Value)
    ''' )
    ''' Returns dtIdentity filled with a datarow for each person with lastname which begins with "Smith", firstname which begins with "Mary" and null Email
    ''' </example>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtIdentity
        ' Same as the equality filter, except that String values are matched with LIKE. With no
        ' ORDER BY, SQL Server guarantees no row order.
        Dim dtIdentity As clsDtIdentity

        Try
            ' Build select query
            Dim strSql As String
            Dim lstWhereParams As New List(Of String)

            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
            For Each spParam As SqlParameter In aspParams
                ' Check for correct parameter naming
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Add to where clause
                If TypeOf spParam.Value Is String Then
                    ' The string is the whole pattern, and % and _ in it act as wildcards.
                    ' "Orders" matches only "Orders"; "Ord%" matches every value that begins with
                    ' "Ord".
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is DBNull Then
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    ' Numbers, Nothing and SqlString values are not String, so they are compared
                    ' with = instead.
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Example: @fldIdentityTable = "Ord%" and @fldIdentityNumber = 5 give "WHERE
            ' [fldIdentityTable] LIKE @fldIdentityTable AND [fldIdentityNumber] =
            ' @fldIdentityNumber".
            If lstWhereParams.Count > 0 Then strSql &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtIdentity = New clsDtIdentity
                    daAdapter.Fill(dtIdentity)
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataTable: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dtIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDtIdentity typed datatable containing matching records in table "Identity"
    ''' LIKE matches will be used when the parameter's value is a String
    ''' </summary>
    ''' <param name="strOrderBy">Zero or more comma separated fields with optional DESC parameter</param>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="aspParams">One or more SqlParameters</param>
    ''' <returns>Returns clsDtIdentity datatable containing the records</returns>
    ''' <remarks>
    ''' Multiple parameters will be considered AND conditions for the query
    ''' Only the parameters supplied will be considered for the where clause
    ''' Therefore, full table scans will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dtIdentity As clsDsIdentity.clsDtIdentity = clsDbIdentity.GetDataTableLikeSort("SomeKey DESC", Connection, Nothing, _
    '''     New SqlParameter("@Lastname", "Smith"), _
    '''     New SqlParameter("@Firstname", "Mary"), _
    '''     New SqlParameter("@Email", DBNull.Value)
    ''' )
    ''' Returns dtIdentity filled with a datarow for each person with lastname which begins with "Smith", firstname which begins with "Mary" and null Email
    ''' </example>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtIdentity
        ' The LIKE filter of GetDataTableLike, followed by the validated sort.
        Dim dtIdentity As clsDtIdentity

        Try
            ' Build select query
            Dim strSql As String
            Dim lstWhereParams As New List(Of String)

            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
            For Each spParam As SqlParameter In aspParams
                ' Check for correct parameter naming
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Add to where clause
                If TypeOf spParam.Value Is String Then
                    ' Wildcards are not escaped. To match a literal % or _, the caller must write
                    ' it as [%] or [_] in the value.
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is DBNull Then
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereParams.Count > 0 Then strSql &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            ' Appended after the WHERE clause, so the filtered rows are sorted.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtIdentity = New clsDtIdentity
                    daAdapter.Fill(dtIdentity)
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataTable: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dtIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDtIdentity typed datatable containing records in table "Identity"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="strfldIdentityTable">(Primary key)</param>
    ''' <returns>Returns clsDtIdentity datatable containing the records</returns>
    ''' <remarks>
    ''' </remarks>
    ''' <example>
    ''' Dim dtIdentity As clsDsIdentity.clsDtIdentity = clsDbIdentity.GetDataTable(Connection, Nothing, ...)
    ''' </example>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldIdentityTable As String) As clsDtIdentity
        ' Filters on fldIdentityTable with =, so wildcard characters in the key are compared
        ' literally.
        Dim dtIdentity As clsDtIdentity

        Try
            Dim strSql As String
            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the String. A key of Nothing leaves the
                ' value unset, and the query fails with a wrapped exception.
                cmCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtIdentity = New clsDtIdentity
                    daAdapter.Fill(dtIdentity)
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataTable: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        ' An unknown key gives an empty table. If fldIdentityTable is unique, at most one row is
        ' returned.
        Return dtIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDtIdentity typed datatable containing records in table "Identity"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="strOrderBy">Zero or more comma separated fields with optional DESC parameter</param>
    ''' <param name="strfldIdentityTable">(Primary key)</param>
    ''' <returns>Returns clsDtIdentity datatable containing the records</returns>
    ''' <remarks>
    ''' </remarks>
    ''' <example>
    ''' Dim dtIdentity As clsDsIdentity.clsDtIdentity = clsDbIdentity.GetDataTableSort("fldName", Connection, Nothing, ...)
    ''' </example>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldIdentityTable As String) As clsDtIdentity
        Dim dtIdentity As clsDtIdentity

        Try
            Dim strSql As String
            ' The sort expression is validated even though the key filter leaves few rows. An
            ' empty expression still throws.
            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable" & " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dtIdentity = New clsDtIdentity
                    daAdapter.Fill(dtIdentity)
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataTable: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dtIdentity
    End Function
#End Region

#Region "   GetDataSet"
    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing all records in table "Identity"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <returns>Returns clsDsIdentity dataset containing records</returns>
    ''' <remarks>
    ''' Full table scan will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetDataSet(Connection, Nothing)
    ''' </example>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsIdentity
        ' Reads the whole table, with no filter and no parameters.
        Dim dsIdentity As clsDsIdentity

        Try
            Dim strSql As String
            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    ' "Identity" selects which DataTable of the dataset receives the rows. If no
                    ' table of that name exists, Fill adds a new untyped one.
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dsIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing all records in table "Identity"
    ''' </summary>
    ''' <param name="strOrderBy">Zero or more comma separated fields with optional DESC parameter</param>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <returns>Returns clsDsIdentity dataset containing records</returns>
    ''' <remarks>
    ''' Full table scan will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetDataSetSort("SomeKey DESC", Connection, Nothing)
    ''' </example>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsIdentity
        Dim dsIdentity As clsDsIdentity

        Try
            Dim strSql As String
            ' Same as GetDataSet, with the validated sort; there is no WHERE clause.
            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dsIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing matching records in table "Identity"
    ''' All values matching the given parameters must be Equal (=) to the parameters given
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="aspParams">One or more SqlParameters</param>
    ''' <returns>Returns clsDsIdentity dataset containing the records</returns>
    ''' <remarks>
    ''' Multiple parameters will be considered AND conditions for the query
    ''' Only the parameters supplied will be considered for the where clause
    ''' Therefore, full table scans will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetDataSet(Connection, Nothing, _
    '''     New SqlParameter("@Lastname", "Smith"), _
    '''     New SqlParameter("@Firstname", "Mary"), _
    '''     New SqlParameter("@Email", DBNull.Value)
    ''' )
    ''' Returns dsIdentity filled with a datarow for each person with lastname "Smith", firstname "Mary" and null Email
    ''' </example>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' The equality filter of GetDataTableSort without a sort, returned as a new typed dataset.
        Dim dsIdentity As clsDsIdentity

        Try
            ' Build select query
            Dim strSql As String
            Dim lstWhereParams As New List(Of String)

            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
            For Each spParam As SqlParameter In aspParams
                ' Check for correct parameter naming
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Add to where clause
                If TypeOf spParam.Value Is DBNull Then
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereParams.Count > 0 Then strSql &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' A name given twice adds the same parameter name twice, and the command fails.
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    ' A new dataset on every call, so no earlier rows are mixed in.
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dsIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing matching records in table "Identity"
    ''' All values matching the given parameters must be Equal (=) to the parameters given
    ''' </summary>
    ''' <param name="strOrderBy">Zero or more comma separated fields with optional DESC parameter</param>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="aspParams">One or more SqlParameters</param>
    ''' <returns>Returns clsDsIdentity dataset containing the records</returns>
    ''' <remarks>
    ''' Multiple parameters will be considered AND conditions for the query
    ''' Only the parameters supplied will be considered for the where clause
    ''' Therefore, full table scans will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetDataSetSort("SomeKey DESC", Connection, Nothing, _
    '''     New SqlParameter("@Lastname", "Smith"), _
    '''     New SqlParameter("@Firstname", "Mary"), _
    '''     New SqlParameter("@Email", DBNull.Value)
    ''' )
    ''' Returns dsIdentity filled with a datarow for each person with lastname "Smith", firstname "Mary" and null Email
    ''' </example>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' Equality filter plus sort, returned as a dataset.
        Dim dsIdentity As clsDsIdentity

        Try
            ' Build select query
            Dim strSql As String
            Dim lstWhereParams As New List(Of String)

            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
            For Each spParam As SqlParameter In aspParams
                ' Check for correct parameter naming
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Add to where clause
                If TypeOf spParam.Value Is DBNull Then
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereParams.Count > 0 Then strSql &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            ' Must follow the WHERE clause built just above.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dsIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing matching records in table "Identity"
    ''' LIKE matches will be used when the parameter's value is a String
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="aspParams">One or more SqlParameters</param>
    ''' <returns>Returns clsDsIdentity dataset containing the records</returns>
    ''' <remarks>
    ''' Multiple parameters will be considered AND conditions for the query
    ''' Only the parameters supplied will be considered for the where clause
    ''' Therefore, full table scans will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetDataSetLike(Connection, Nothing, _
    '''     New SqlParameter("@Lastname", "Smith"), _
    '''     New SqlParameter("@Firstname", "Mary"), _
    '''     New SqlParameter("@Email", DBNull.Value)
    ''' )
    ''' Returns dsIdentity filled with a datarow for each person with lastname which begins with "Smith", firstname which begins with "Mary" and null Email
    ''' </example>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' LIKE filter for String values and = for all others, unsorted, returned as a dataset.
        Dim dsIdentity As clsDsIdentity

        Try
            ' Build select query
            Dim strSql As String
            Dim lstWhereParams As New List(Of String)

            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
            For Each spParam As SqlParameter In aspParams
                ' Check for correct parameter naming
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Add to where clause
                If TypeOf spParam.Value Is String Then
                    ' As in GetDataTableLike, the value is the complete pattern. Add % for a
                    ' prefix match.
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is DBNull Then
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereParams.Count > 0 Then strSql &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dsIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing matching records in table "Identity"
    ''' LIKE matches will be used when the parameter's value is a String
    ''' </summary>
    ''' <param name="strOrderBy">Zero or more comma separated fields with optional DESC parameter</param>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="aspParams">One or more SqlParameters</param>
    ''' <returns>Returns clsDsIdentity dataset containing the records</returns>
    ''' <remarks>
    ''' Multiple parameters will be considered AND conditions for the query
    ''' Only the parameters supplied will be considered for the where clause
    ''' Therefore, full table scans will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetDataSetLikeSort("SomeKey DESC", Connection, Nothing, _
    '''     New SqlParameter("@Lastname", "Smith"), _
    '''     New SqlParameter("@Firstname", "Mary"), _
    '''     New SqlParameter("@Email", DBNull.Value)
    ''' )
    ''' Returns dsIdentity filled with a datarow for each person with lastname which begins with "Smith", firstname which begins with "Mary" and null Email
    ''' </example>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' LIKE filter plus sort, returned as a dataset.
        Dim dsIdentity As clsDsIdentity

        Try
            ' Build select query
            Dim strSql As String
            Dim lstWhereParams As New List(Of String)

            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
            For Each spParam As SqlParameter In aspParams
                ' Check for correct parameter naming
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Add to where clause
                If TypeOf spParam.Value Is String Then
                    ' String values only; wildcards in them are not escaped.
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is DBNull Then
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereParams.Count > 0 Then strSql &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")
            ' Validated before the command is built, so a bad expression never reaches the server.
            strSql &= " ORDER BY " & SafeOrderBy(strOrderBy)

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dsIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing records in table "Identity"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="strfldIdentityTable">(Primary key)</param>
    ''' <returns>Returns clsDsIdentity dataset containing the records</returns>
    ''' <remarks>
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetDataSet(Connection, Nothing, ...)
    ''' </example>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldIdentityTable As String) As clsDsIdentity
        ' The key lookup of GetDataTable, returned as a dataset.
        Dim dsIdentity As clsDsIdentity

        Try
            Dim strSql As String
            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' A Nothing key is not sent, and the query fails. Pass a String to get a match or
                ' an empty table.
                cmCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetDataSet: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dsIdentity
    End Function
#End Region

#Region "   GetRecord"
    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing record(s) in table "Identity"
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="strfldIdentityTable">(Primary key)</param>
    ''' <returns>Returns clsDsIdentity dataset containing the records</returns>
    ''' <remarks>
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetRecord(Connection, Nothing, ...)
    ''' </example>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldIdentityTable As String) As clsDsIdentity
        ' Identical query to the key overload of GetDataSet. An unknown key returns an empty
        ' table, not Nothing.
        Dim dsIdentity As clsDsIdentity

        Try
            Dim strSql As String
            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] WHERE [fldIdentityTable] = @fldIdentityTable"

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddWithValue("@fldIdentityTable", strfldIdentityTable)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetRecord: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        ' Callers must check the row count; no row is not reported as an error.
        Return dsIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing matching record(s) in table "Identity"
    ''' All values matching the given parameters must be Equal (=) to the parameters given
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="aspParams">One or more SqlParameters</param>
    ''' <returns>Returns clsDsIdentity dataset containing the records</returns>
    ''' <remarks>
    ''' Multiple parameters will be considered AND conditions for the query
    ''' Only the parameters supplied will be considered for the where clause
    ''' Therefore, full table scans will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetRecord(Connection, Nothing, _
    '''     New SqlParameter("@Lastname", "Smith"), _
    '''     New SqlParameter("@Firstname", "Mary"), _
    '''     New SqlParameter("@Email", DBNull.Value)
    ''' )
    ''' Returns dsIdentity filled with a datarow for each person with lastname "Smith", firstname "Mary" and null Email
    ''' </example>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' Despite the name, any number of rows can match. With no parameters the whole table is
        ' returned.
        Dim dsIdentity As clsDsIdentity

        Try
            ' Build select query
            Dim strSql As String
            Dim lstWhereParams As New List(Of String)

            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
            For Each spParam As SqlParameter In aspParams
                ' Check for correct parameter naming
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Add to where clause
                If TypeOf spParam.Value Is DBNull Then
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Column names come from the parameter names, as in the other filtered reads.
            If lstWhereParams.Count > 0 Then strSql &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetRecord: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dsIdentity
    End Function


    ''' <summary>
    ''' Fills and returns a clsDsIdentity typed dataset containing matching record(s) in table "Identity"
    ''' LIKE matches will be used when the parameter's value is a String
    ''' </summary>
    ''' <param name="scConnection">SqlConnection to be used</param>
    ''' <param name="stTransaction">SqlTransaction to be used (or Nothing)</param>
    ''' <param name="aspParams">One or more SqlParameters</param>
    ''' <returns>Returns clsDsIdentity dataset containing the records</returns>
    ''' <remarks>
    ''' Multiple parameters will be considered AND conditions for the query
    ''' Only the parameters supplied will be considered for the where clause
    ''' Therefore, full table scans will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As clsDsIdentity = clsDbIdentity.GetRecordLike(Connection, Nothing, _
    '''     New SqlParameter("@Lastname", "Smith"), _
    '''     New SqlParameter("@Firstname", "Mary"), _
    '''     New SqlParameter("@Email", DBNull.Value)
    ''' )
    ''' Returns dsIdentity filled with a datarow for each person with lastname which begins with "Smith", firstname which begins with "Mary" and null Email
    ''' </example>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsIdentity
        ' LIKE filter for String values; several records can come back.
        Dim dsIdentity As clsDsIdentity

        Try
            ' Build select query
            Dim strSql As String
            Dim lstWhereParams As New List(Of String)

            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"
            For Each spParam As SqlParameter In aspParams
                ' Check for correct parameter naming
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then Throw New ApplicationException("Invalid parameter name. Parameter: " & spParam.ParameterName)

                ' Add to where clause
                If TypeOf spParam.Value Is String Then
                    ' "Ord%" matches every table name beginning with "Ord", not one record.
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is DBNull Then
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] IS NULL")
                Else
                    lstWhereParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereParams.Count > 0 Then strSql &= " WHERE " & Join(lstWhereParams.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                cmCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmCommand)
                    dsIdentity = New clsDsIdentity
                    daAdapter.Fill(dsIdentity, "Identity")
                End Using
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.GetRecord: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try

        Return dsIdentity
    End Function
#End Region


#Region "   Fill"
    ''' <summary>
    ''' Fills a clsDsIdentity typed dataset containing all records in table "Identity"
    ''' </summary>
    ''' <param name="dsDataSet">The clsDsIdentity typed dataset to fill</param>
    ''' <remarks>
    ''' Full table scan will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As New clsDsIdentity
    ''' clsDbIdentity.Fill(dsIdentity)
    ''' </example>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens its own connection from the global connection string and uses no transaction. It
        ' does not see uncommitted changes made through another connection, and it may wait on
        ' their locks until the timeout.
        Try
            Dim strSql As String
            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity]"

            ' Using closes the connection even when Fill throws. The Close below only covers the
            ' normal path.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' Rows go into the caller's dataset under the table name "Identity". If
                        ' that table has a primary key, rows already present with the same key are
                        ' refreshed instead of added again.
                        daAdapter.Fill(dsDataSet, "Identity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            ' Kept ahead of the general Catch so the abort is not wrapped.
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Fills a clsDsIdentity typed dataset containing all records in table "Identity"
    ''' </summary>
    ''' <param name="dsDataSet">The clsDsIdentity typed dataset to fill</param>
    ''' <param name="strOrderBy">Zero or more comma separated fields with optional DESC parameter</param>
    ''' <remarks>
    ''' Full table scan will occur
    ''' </remarks>
    ''' <example>
    ''' Dim dsIdentity As New clsDsIdentity
    ''' clsDbIdentity.FillSort(dsIdentity, "SomeKey DESC")
    ''' </example>
    Friend Overloads Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSql As String
            ' Validated before any connection is opened, so a bad expression costs no connection.
            strSql = "SELECT [fldIdentityTable], [fldIdentityNumber] FROM [Identity] ORDER BY " & SafeOrderBy(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    Using daAdapter As New SqlDataAdapter(cmCommand)
                        ' The sort only decides the order in which new rows are added. Rows
                        ' already in the table keep their place.
                        daAdapter.Fill(dsDataSet, "Identity")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thr As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsDbIdentity.Fill: Error retrieving data from table ""Identity"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

#Region "   Helpers"
    ''' <summary>
    ''' Returns the sort expression when it only holds comma separated field names, each with optional ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">Comma separated fields with optional ASC or DESC parameter</param>
    ''' <returns>Returns the unchanged sort expression</returns>
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Accepts only field names, plain or in square brackets, each optionally followed by ASC
        ' or DESC (any case), separated by commas. Nothing, an empty string or a blank string
        ' throws, so every Sort variant needs at least one field. Example: "fldIdentityNumber
        ' desc, [fldIdentityTable]" passes; "fldIdentityNumber; x" or "LEN(fldIdentityTable)"
        ' throws.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[\w+\]|\w+)(\s+(ASC|DESC))?(\s*,\s*(\[\w+\]|\w+)(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If
        ' Returned unchanged and pasted into the SQL text. Digits count as word characters, so "2
        ' DESC" passes and SQL Server sorts by the second selected column. A field the table lacks
        ' passes here and fails on the server.
        Return strOrderBy
    End Function
#End Region

End Class
