' Reads rows from the GradeFed table over a caller-supplied SqlConnection and optional
' SqlTransaction, and returns them as a single typed row, a typed table or a typed data set. Every
' method selects the same three columns. They differ in how they filter (by one code, or by any
' number of SqlParameters matched with "=" or, in the Like variants, with LIKE for string values)
' and in whether they append an ORDER BY term built by OrderByTerm. In the parameter-driven
' filters, each parameter name must start with '@', and the name without its '@' is used as the
' column name. No method opens, commits or closes the connection or transaction itself, and any
' failure other than a thread abort reaches the caller as an ApplicationException wrapping the
' original.
Partial Friend NotInheritable Class clsDbGradeFed
#Region "Shared Functions (scConnection, stTransaction, aspParams)"
    ''' <summary>
    ''' Retrieves all of the values in the table "GradeFed" filtered by (LIKE) the values of 0 or more specified fields.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to be used for this data retrieval.</param>
    ''' <param name="stTransaction">The SqlTransaction to be used for this data retrieval (may be null if there is no transaction scope).</param>
    ''' <param name="aspParams">Parameter name/value pairs for filtering by.</param>
    ''' <returns>An instance of the strongly-typed clsDrGradeFed class containing the first row of data retrieved.</returns>
    ''' <remarks>This method uses the parameter name and type to determine the field to filter on and string values will be filtered using LIKE.</remarks>
    Friend Overloads Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrGradeFed
        ' Stays Nothing unless the query returns at least one row, so a filter that matches
        ' nothing gives the caller Nothing rather than an exception.
        Dim drGradeFed As clsDrGradeFed = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            'build the SQL statement
            strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            ' Builds one predicate per parameter. An empty ParamArray adds none, so no WHERE is
            ' appended and the first row of the whole table is returned.
            For Each spParam In aspParams
                ' This exception is thrown inside the Try, so the general Catch below wraps it
                ' again, and callers see it as the InnerException of the outer
                ' ApplicationException.
                If spParam.ParameterName.StartsWith("@") = False Then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a String value gets LIKE. A parameter whose Value is Nothing, DBNull.Value,
                ' a number or a Boolean is not a String and falls through to "=".
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, and the result is bracketed as
                    ' the column. For example, "@fldGradeFedDescription" with value "Mix%" becomes
                    ' "[fldGradeFedDescription] LIKE @fldGradeFedDescription". Any wildcards must
                    ' be in the value itself.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' For example, "@fldGradeFedActive" with the Boolean True becomes
                    ' "[fldGradeFedActive] = @fldGradeFedActive". Under standard SQL null
                    ' comparison, a DBNull value here matches no rows.
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the WHERE clause
            If strWhere.Count > 0 Then
                ' Joining with AND means every supplied filter must hold. Two parameters give
                ' "WHERE [a] LIKE @a AND [b] = @b", and the placeholders are the unchanged
                ' parameter names.
                strSQL &= " WHERE " & String.Join(" AND ", strWhere.ToArray())
            End If

            'run the query
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Passing the caller's transaction lets the read see that transaction's
                ' uncommitted changes. SqlClient requires it to belong to scConnection whenever
                ' that connection has a pending transaction. The timeout is in seconds.
                cmdSelect.CommandTimeout = 30
                ' The same parameter objects are attached, so their names must match the
                ' placeholders written into the WHERE text above. A parameter object already held
                ' by another command's collection cannot be added here.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtGradeFed As New clsDtGradeFed()
                        ' SqlDataAdapter.Fill opens the connection if it is closed and restores
                        ' that closed state afterwards. A connection the caller opened is left
                        ' open.
                        daSelect.Fill(dtGradeFed)
                        If dtGradeFed.Rows.Count > 0 Then
                            ' Only the first row is kept, and no ORDER BY is sent, so which row
                            ' comes first when several match is left to the server.
                            drGradeFed = dtGradeFed.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            ' Rethrown as-is so a thread abort passes through without being wrapped by the general
            ' Catch below.
            Throw
        Catch exp As Exception
            ' The original exception is kept as InnerException and its message is copied into the
            ' new one, so callers can inspect the underlying SqlException.
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return drGradeFed
    End Function

    Friend Overloads Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, strfldGradeFedCode As String) As clsDrGradeFed
        Dim drGradeFed As clsDrGradeFed = Nothing
        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the String. A Nothing code leaves the
                ' parameter without a value, which SqlClient reports as a parameter that was not
                ' supplied, and that surfaces here wrapped in ApplicationException.
                cmdSelect.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtGradeFed As New clsDtGradeFed()
                        daSelect.Fill(dtGradeFed)
                        If dtGradeFed.Rows.Count > 0 Then
                            ' Any further rows with the same code are discarded along with the
                            ' table when its Using block ends.
                            drGradeFed = dtGradeFed.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataRow: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return drGradeFed
    End Function

    ''' <summary>
    ''' Returns every row of GradeFed in a new typed table. An empty table yields an empty
    ''' clsDtGradeFed, never Nothing, because a failure throws instead of returning.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDtGradeFed
        Dim dtGradeFed As clsDtGradeFed
        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' The table is created inside the adapter's Using block but is not itself
                    ' disposed, because it is the return value. The caller takes ownership of it.
                    dtGradeFed = New clsDtGradeFed()
                    daSelect.Fill(dtGradeFed)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dtGradeFed
    End Function

    ''' <summary>
    ''' strOrderBy is appended to the SQL text exactly as written, so it must be a valid ORDER BY
    ''' list such as "[fldGradeFedDescription] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDtGradeFed
        ' Assigned only inside the Try. Every failure path throws, so the Return below always sees
        ' an assigned table.
        Dim dtGradeFed As clsDtGradeFed
        Try
            ' Unlike the filter values, the sort term becomes part of the command text itself
            ' rather than a parameter, so whatever OrderByTerm returns reaches the server as SQL.
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtGradeFed = New clsDtGradeFed()
                    daSelect.Fill(dtGradeFed)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dtGradeFed
    End Function

    ''' <summary>
    ''' Equality-only counterpart of GetDataTableLike. Even a String value is compared with "=", so
    ''' "Mix%" matches only a value that literally contains the percent sign.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtGradeFed
        Dim dtGradeFed As clsDtGradeFed
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            'build the SQL statement
            strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            For Each spParam In aspParams
                ' The same '@' precondition as in the Like methods. A name such as
                ' "fldGradeFedCode" without the prefix fails before any SQL is sent.
                If spParam.ParameterName.StartsWith("@") = False Then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "@fldGradeFedCode" with "A1" becomes "[fldGradeFedCode] =
                ' @fldGradeFedCode", regardless of the value's type.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add the WHERE clause
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", strWhere.ToArray())
            End If

            'run the query
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' AddRange attaches every supplied parameter, one for each predicate, so the
                ' command text and the parameter collection always correspond one-to-one.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtGradeFed = New clsDtGradeFed()
                    ' An empty ParamArray produces no WHERE clause, so this fills the table with
                    ' every row, just as the parameterless GetDataTable does.
                    daSelect.Fill(dtGradeFed)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dtGradeFed
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable with a sort term. Zero parameters give every
    ''' row, sorted.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtGradeFed
        Dim dtGradeFed As clsDtGradeFed
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            'build the SQL statement
            strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each predicate is "=", whatever the value type. Two parameters are joined as
                ' "[x] = @x AND [y] = @y".
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add the WHERE clause
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", strWhere.ToArray())
            End If
            ' The ORDER BY is appended only after the optional WHERE clause, because SQL requires
            ' WHERE to come before ORDER BY. Swapping these steps would produce invalid SQL
            ' whenever a filter is present.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'run the query
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The sort term takes no parameters, so only the filter parameters are attached.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtGradeFed = New clsDtGradeFed()
                    daSelect.Fill(dtGradeFed)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dtGradeFed
    End Function

    ''' <summary>
    ''' Same filter construction as GetDataRowLike, but every matching row is returned in a new
    ''' typed table instead of only the first.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtGradeFed
        Dim dtGradeFed As clsDtGradeFed
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            'build the SQL statement
            strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The LIKE or "=" choice is made per parameter. A single call can therefore mix
                ' pattern matches on string columns with exact matches on other columns.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the WHERE clause
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", strWhere.ToArray())
            End If

            'run the query
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Fill can run for up to this many seconds before the command times out. The
                ' timeout error is then wrapped by the Catch below.
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtGradeFed = New clsDtGradeFed()
                    ' When no rows match, the result is an empty table rather than Nothing.
                    daSelect.Fill(dtGradeFed)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dtGradeFed
    End Function

    ''' <summary>
    ''' The most general table query here, combining LIKE for string values, "=" for all others, and
    ''' a sort term appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtGradeFed
        Dim dtGradeFed As clsDtGradeFed
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            'build the SQL statement
            strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            For Each spParam In aspParams
                ' Checked before any SQL is built, so a badly named parameter fails without
                ' reaching the server.
                If spParam.ParameterName.StartsWith("@") = False Then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' Strings use LIKE, so '%' and '_' in the value act as wildcards. For example,
                    ' "A_" matches "A1" and "AB".
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the WHERE clause
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", strWhere.ToArray())
            End If
            ' As in the other sort variants, the ORDER BY follows the WHERE clause, or follows the
            ' table name directly when no parameters were given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'run the query
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtGradeFed = New clsDtGradeFed()
                    ' A typed table is returned. The rows' order follows the ORDER BY, because
                    ' Fill adds them in the order the server returns them.
                    daSelect.Fill(dtGradeFed)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dtGradeFed
    End Function
#End Region

#Region "Shared Functions (scConnection, stTransaction, strfldGradeFedCode)"
    ''' <summary>
    ''' Table form of GetDataRow. It returns every row whose code equals strfldGradeFedCode, which
    ''' may be none, and never Nothing on success.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, strfldGradeFedCode As String) As clsDtGradeFed
        Dim dtGradeFed As clsDtGradeFed
        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The code is always sent as a parameter, so its text never becomes part of the
                ' SQL.
                cmdSelect.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtGradeFed = New clsDtGradeFed()
                    ' Here the typed table is created and returned without a Using block, unlike
                    ' GetDataRow, where the table is disposed after its first row is read.
                    daSelect.Fill(dtGradeFed)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dtGradeFed
    End Function

    ''' <summary>
    ''' Same code lookup as the GetDataTable overload above, with the sort term appended after the
    ''' fixed WHERE clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, strfldGradeFedCode As String) As clsDtGradeFed
        Dim dtGradeFed As clsDtGradeFed
        Try
            ' The WHERE clause is fixed here, so only the sort term varies between calls.
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] WHERE [fldGradeFedCode] = @fldGradeFedCode ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' A Nothing code fails as it does in GetDataRow, with a missing-parameter error
                ' that is then wrapped.
                cmdSelect.Parameters.AddWithValue("@fldGradeFedCode", strfldGradeFedCode)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtGradeFed = New clsDtGradeFed()
                    daSelect.Fill(dtGradeFed)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataTable: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dtGradeFed
    End Function

#End Region

#Region "Shared Functions - DataSet"
    ''' <summary>
    ''' Data-set counterpart of the parameterless GetDataTable. It loads every row into the table
    ''' named "GradeFed" in a new clsDsGradeFed.
    ''' </summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDsGradeFed
        Dim dsGradeFed As clsDsGradeFed
        Try
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsGradeFed = New clsDsGradeFed()
                    ' Fill with a table name loads into the data set's table of that name if it
                    ' has one, and creates a table with that name otherwise. Renaming the table in
                    ' clsDsGradeFed would send the rows to a separate, untyped table.
                    daSelect.Fill(dsGradeFed, "GradeFed")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dsGradeFed
    End Function

    ''' <summary>
    ''' Sorted form of GetDataSet. The sort term is built by OrderByTerm, and there is no WHERE
    ''' clause, so every row is loaded in the requested order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction) As clsDsGradeFed
        Dim dsGradeFed As clsDsGradeFed
        Try
            ' The sort term is the only variable part of this command text.
            Dim strSQL As String = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsGradeFed = New clsDsGradeFed()
                    daSelect.Fill(dsGradeFed, "GradeFed")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dsGradeFed
    End Function

    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsGradeFed
        Dim dsGradeFed As clsDsGradeFed
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            'build the SQL statement
            strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The name without its '@' is used directly as the column. A name that matches no
                ' GradeFed column fails at the server and comes back wrapped.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add the WHERE clause
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", strWhere.ToArray())
            End If

            'run the query
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsGradeFed = New clsDsGradeFed()
                    ' A new data set is created on every call, so rows from earlier calls are
                    ' never merged into the result.
                    daSelect.Fill(dsGradeFed, "GradeFed")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dsGradeFed
    End Function

    ''' <summary>
    ''' Equality filter plus sort, loaded into the data set's "GradeFed" table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsGradeFed
        Dim dsGradeFed As clsDsGradeFed
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            'build the SQL statement
            strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            'Add the WHERE clause
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", strWhere.ToArray())
            End If
            ' Placed after the optional WHERE clause, so an empty ParamArray produces "FROM
            ' [GradeFed] ORDER BY ..." directly.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'run the query
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The parameter names written into the WHERE text must be the names of these
                ' attached objects, and that holds because both come from the same array.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsGradeFed = New clsDsGradeFed()
                    daSelect.Fill(dsGradeFed, "GradeFed")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dsGradeFed
    End Function

    ''' <summary>
    ''' Data-set form of GetDataTableLike. String values are matched with LIKE and all others with
    ''' "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsGradeFed
        Dim dsGradeFed As clsDsGradeFed
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            'build the SQL statement
            strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For a string, a value without wildcards still goes through LIKE, so "A1" matches
                ' only "A1", except for trailing-space and collation rules on the server.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the WHERE clause
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", strWhere.ToArray())
            End If

            'run the query
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsGradeFed = New clsDsGradeFed()
                    ' Rows that match are loaded into the "GradeFed" table of the new data set,
                    ' which is returned even when it is empty.
                    daSelect.Fill(dsGradeFed, "GradeFed")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dsGradeFed
    End Function

    ''' <summary>
    ''' Data-set form of GetDataTableLikeSort. It combines the per-type LIKE or "=" filter with a
    ''' sort term after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsGradeFed
        Dim dsGradeFed As clsDsGradeFed
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim strWhere As New List(Of String)

            'build the SQL statement
            strSQL = "SELECT [fldGradeFedCode], [fldGradeFedDescription], [fldGradeFedActive] FROM [GradeFed]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then throw new ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value is matched with LIKE, and every other value type with "=", as in
                ' the other Like variants.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            'Add the WHERE clause
            If strWhere.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", strWhere.ToArray())
            End If
            ' The sort text must be a valid ORDER BY list; an empty value leaves the rows unsorted,
            ' and a malformed value fails at the server and comes back wrapped.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'run the query
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsGradeFed = New clsDsGradeFed()
                    ' The caller receives a new data set whose "GradeFed" table holds the matching
                    ' rows in the sorted order.
                    daSelect.Fill(dsGradeFed, "GradeFed")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            ' Thread aborts bypass the wrapping Catch, as they do in every method here.
            Throw
        Catch exp As Exception
            ' This message names GetDataSet even though the call was GetDataSetLikeSort, so
            ' callers should match on the table name in the message rather than the method name.
            Throw New ApplicationException("clsDbGradeFed.GetDataSet: Error retrieving data from table ""GradeFed"": " & exp.Message, exp)
        End Try
        Return dsGradeFed
    End Function
#End Region
End Class
