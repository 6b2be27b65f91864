' Reads rows of the ProductLevels table over a caller-supplied SqlConnection and returns them as
' disconnected clsDtProductLevels or clsDsProductLevels objects. Each method selects the same five
' columns. It may add a WHERE clause, built either from the two key values or from caller
' SqlParameters whose names, minus the '@', name the columns. It may then append ORDER BY text
' produced by OrderByTerm, and it lets a SqlDataAdapter fill a new result object. The caller owns
' the connection, which may be open or closed when passed in. Failures other than a thread abort
' reach the caller as an ApplicationException wrapping the original exception.
Partial Friend NotInheritable Class clsDbProductLevels

#Region " Methods - Get A Datatable "

    ' Gets A clsDtProductLevels 
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As System.Data.SqlClient.SqlConnection _
                                            ) As clsDtProductLevels
        ' Returns every row, sorted by strOrderBy. That text is added verbatim after ORDER BY, so
        ' it must be valid SQL Server sort syntax over the selected columns, e.g.
        ' "[fldProductCode], [fldProductLevelsDate] DESC".
        Try
            ' The five-column list is written out again in every method of this file, so a column
            ' added or renamed here has to be changed in each copy to keep all methods returning
            ' the same columns. The sort text reaches the statement only through OrderByTerm, and
            ' with no WHERE clause every row of the table is returned.
            Dim strSQL As String = "SELECT " & _
                                    "[fldProductLevelsDate], " & _
                                    "[fldProductCode], " & _
                                    "[fldProductLevelsQty], " & _
                                    "[fldProductLevelsWeight], " & _
                                    "[fldProductValue] " & _
                                    "FROM [ProductLevels] " & _
                                    "ORDER BY " & OrderByTerm(strOrderBy)
            ' The command and the adapter are disposed when the Return inside these Using blocks
            ' runs. The filled result holds its rows in memory, so it stays usable after they are
            ' gone and after the connection is closed.
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Thirty seconds. A query that runs longer fails with a SqlException, which the
                ' general Catch below wraps like any other database error.
                cmdAny.CommandTimeout = 30
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDtProductLevels = New clsDtProductLevels
                    ' Fill opens scConnection if it is closed and closes it again afterwards; a
                    ' connection the caller already opened is left open, so the caller keeps
                    ' control of its lifetime. A query matching nothing gives an empty result, not
                    ' Nothing.
                    myAdapter.Fill(dsAny)
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            ' Wrapping keeps the database error reachable through InnerException, with its stack
            ' trace, while the message puts a fixed prefix naming the class and table in front of
            ' the original text. For example, a timeout reads as that prefix followed by the
            ' SqlException message.
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Filters by equality on columns named by the parameters. Each SqlParameter's name, stripped
    ''' of '@', becomes the column name, and the conditions are joined with AND. With no extra
    ''' arguments the ParamArray is an empty array, the loop adds nothing, and every row is
    ''' returned.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                        ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
                                        ) As clsDtProductLevels
        Try
            Dim strSQL As String
            Dim spCurrent As System.Data.SqlClient.SqlParameter

            ' One condition string per parameter, kept in the order the parameters were passed,
            ' which is the order they appear in the WHERE clause.
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldProductLevelsDate], " & _
                     "[fldProductCode], " & _
                     "[fldProductLevelsQty], " & _
                     "[fldProductLevelsWeight], " & _
                     "[fldProductValue] " & _
                     "FROM [ProductLevels]"
            ' Example: parameters @fldProductCode = 'A1' and @fldProductLevelsQty = 5 yield '
            ' WHERE [fldProductCode] = @fldProductCode AND [fldProductLevelsQty] =
            ' @fldProductLevelsQty'. The values themselves are sent separately as parameters and
            ' never become part of the SQL text.
            For Each spCurrent In aspParams
                ' A name without '@' would put a bare word where the placeholder belongs, so it is
                ' refused before any SQL is sent. This exception is raised inside the Try, so the
                ' general Catch below rewraps it and the caller receives an ApplicationException
                ' whose InnerException carries this message.
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ' Trim removes '@' from both ends of the name, so '@fldProductCode' becomes the
                ' column [fldProductCode]. The untrimmed name stays on the right as the
                ' placeholder that AddRange binds to its value further down.
                lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If lstParams.Count > 0 Then    ' Append filter criteria
                strSQL &= " WHERE " & String.Join(" AND ", lstParams.ToArray)
            End If
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                ' The same SqlParameter objects whose names built the WHERE clause are attached
                ' here, so each placeholder has exactly one value. A SqlParameter can belong to
                ' only one parameter collection at a time, so callers should build new parameter
                ' objects for each call rather than pass ones already used.
                cmdAny.Parameters.AddRange(aspParams)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDtProductLevels = New clsDtProductLevels
                    myAdapter.Fill(dsAny)
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            ' Every table-returning method here uses this same prefix, so the message alone does
            ' not say which overload ran; the stack trace kept in InnerException does.
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of the parameter overload of GetDataTable with a sort. The
    ''' WHERE clause is built from the parameters in the same way, and ORDER BY is placed after it,
    ''' the position SQL requires.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
                                            ) As clsDtProductLevels
        Try
            Dim strSQL As String
            Dim spCurrent As System.Data.SqlClient.SqlParameter

            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldProductLevelsDate], " & _
                     "[fldProductCode], " & _
                     "[fldProductLevelsQty], " & _
                     "[fldProductLevelsWeight], " & _
                     "[fldProductValue] " & _
                     "FROM [ProductLevels]"
            ' Each parameter contributes one '[column] = @name' term; the names decide the
            ' columns, so a parameter must be named after a real column of ProductLevels for the
            ' query to run.
            For Each spCurrent In aspParams
                ' Checked before any SQL is built, so a single badly named parameter stops the
                ' whole call; the caller sees it wrapped by the general Catch of this method.
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If lstParams.Count > 0 Then    ' Append filter criteria
                strSQL &= " WHERE " & String.Join(" AND ", lstParams.ToArray)
            End If
            ' Appended only after the optional WHERE, because ORDER BY must follow it. Example:
            ' one @fldProductCode parameter gives '... FROM [ProductLevels] WHERE [fldProductCode]
            ' = @fldProductCode ORDER BY ' followed by OrderByTerm's text.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                cmdAny.Parameters.AddRange(aspParams)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDtProductLevels = New clsDtProductLevels
                    myAdapter.Fill(dsAny)
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Works like GetDataTable, but each parameter's current Value decides the operator: a String
    ''' value gives a LIKE test, any other value an equality test. No wildcards are added here, so a
    ''' caller wanting a prefix match passes a value such as 'AB%', while a plain 'AB' matches only
    ''' that code.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                            ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
                                            ) As clsDtProductLevels
        Try
            Dim strSQL As String
            Dim spCurrent As System.Data.SqlClient.SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldProductLevelsDate], " & _
                     "[fldProductCode], " & _
                     "[fldProductLevelsQty], " & _
                     "[fldProductLevelsWeight], " & _
                     "[fldProductValue] " & _
                     "FROM [ProductLevels]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ' The test looks at Value, not at the parameter's declared DbType. A parameter
                ' holding DBNull.Value or Nothing is not a String, so it falls to the '=' branch
                ' even when it targets a text column.
                If TypeOf spCurrent.Value Is String Then
                    ' Example: @fldProductCode with value 'AB%' gives '[fldProductCode] LIKE
                    ' @fldProductCode', matching codes that start with AB. An underscore or '['
                    ' inside the value is also read by the server as a LIKE pattern character.
                    lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    ' Dates and numbers keep the exact-match form. For example,
                    ' @fldProductLevelsQty = 5 gives '[fldProductLevelsQty] =
                    ' @fldProductLevelsQty'.
                    lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then    ' Append filter criteria
                strSQL &= " WHERE " & String.Join(" AND ", lstParams.ToArray)
            End If
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                ' String values go to the server unchanged, so any pattern characters they contain
                ' are interpreted there by LIKE.
                cmdAny.Parameters.AddRange(aspParams)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDtProductLevels = New clsDtProductLevels
                    myAdapter.Fill(dsAny)
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function


    ''' <summary>
    ''' Applies the mixed LIKE and equality filter of GetDataTableLike, then ORDER BY. With no
    ''' parameters it returns every row in the requested order.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter _
                                                ) As clsDtProductLevels
        Try
            Dim strSQL As String
            Dim spCurrent As System.Data.SqlClient.SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldProductLevelsDate], " & _
                     "[fldProductCode], " & _
                     "[fldProductLevelsQty], " & _
                     "[fldProductLevelsWeight], " & _
                     "[fldProductValue] " & _
                     "FROM [ProductLevels]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ' The operator is chosen per parameter, so one call can combine a pattern with an
                ' exact match. For example, passing the date parameter first gives
                ' '[fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] LIKE
                ' @fldProductCode'.
                If TypeOf spCurrent.Value Is String Then
                    lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then    ' Append filter criteria
                strSQL &= " WHERE " & String.Join(" AND ", lstParams.ToArray)
            End If
            ' Appended after the optional WHERE. If OrderByTerm returns text that is not valid
            ' sort syntax for these columns, the server rejects the whole statement and the error
            ' surfaces through the general Catch.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                cmdAny.Parameters.AddRange(aspParams)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDtProductLevels = New clsDtProductLevels
                    myAdapter.Fill(dsAny)
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects rows whose date and product code both equal the given values, using fixed
    ''' placeholders instead of caller-built parameters. The Date is compared by equality with its
    ''' time of day included, so a value carrying a time other than midnight will not match a row
    ''' stored at midnight.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String) As clsDtProductLevels
        Try
            Dim strSQL As String = "SELECT " & _
                                    "[fldProductLevelsDate], " & _
                                    "[fldProductCode], " & _
                                    "[fldProductLevelsQty], " & _
                                    "[fldProductLevelsWeight], " & _
                                    "[fldProductValue] " & _
                                    "FROM [ProductLevels] " & _
                                    "WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"
            Using cmdPrimaryKey As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdPrimaryKey.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value, so a Date is sent as
                ' DateTime.
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                ' A String is sent as NVarChar. If strfldProductCode is Nothing the parameter
                ' carries no value, SQL Server reports @fldProductCode as not supplied, and the
                ' caller receives that error wrapped as an ApplicationException.
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdPrimaryKey)
                    Dim dsAny As clsDtProductLevels = New clsDtProductLevels
                    ' A date and code pair with no match leaves this clsDtProductLevels empty
                    ' rather than returning Nothing, so callers test the row count.
                    myAdapter.Fill(dsAny)
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Performs the same key lookup as the previous overload with OrderByTerm's sort text appended.
    ''' The sort only orders whatever rows match both values. As in every Sort overload here, the
    ''' sort string is the first argument.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String) As clsDtProductLevels
        Try
            ' The trailing space after @fldProductCode keeps the placeholder and the ORDER BY
            ' keyword apart when the two strings are joined.
            Dim strSQL As String = "SELECT " & _
                                    "[fldProductLevelsDate], " & _
                                    "[fldProductCode], " & _
                                    "[fldProductLevelsQty], " & _
                                    "[fldProductLevelsWeight], " & _
                                    "[fldProductValue] " & _
                                    "FROM [ProductLevels] " & _
                                    "WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode " & _
                                    "ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdPrimaryKey As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdPrimaryKey.CommandTimeout = 30
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdPrimaryKey)
                    Dim dsAny As clsDtProductLevels = New clsDtProductLevels
                    myAdapter.Fill(dsAny)
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataTable: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region ' "Methods - Get A Datatable "

#Region " Methods - Get A Dataset "

    ' Returns All Records
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDsProductLevels
        ' Reads the whole table with no filter or sort and fills a new clsDsProductLevels with it.
        Try
            Dim strSQL As String = "SELECT " & _
                                    "[fldProductLevelsDate], " & _
                                    "[fldProductCode], " & _
                                    "[fldProductLevelsQty], " & _
                                    "[fldProductLevelsWeight], " & _
                                    "[fldProductValue] " & _
                                    "FROM [ProductLevels]"
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDsProductLevels = New clsDsProductLevels
                    ' Fill(DataSet, String) puts the rows into the DataTable named 'ProductLevels'
                    ' and adds that table if the dataset lacks it. Code reading the result should
                    ' look the table up by that name.
                    myAdapter.Fill(dsAny, "ProductLevels")
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function

    ' Returns All Records sorted 
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection) As clsDsProductLevels
        ' strOrderBy is added verbatim, as in GetDataTableSort; an empty value leaves the rows
        ' unsorted.
        Try
            ' With no WHERE clause, the whole table comes back in the order set by OrderByTerm's
            ' result.
            Dim strSQL As String = "SELECT " & _
                                    "[fldProductLevelsDate], " & _
                                    "[fldProductCode], " & _
                                    "[fldProductLevelsQty], " & _
                                    "[fldProductLevelsWeight], " & _
                                    "[fldProductValue] " & _
                                    "FROM [ProductLevels] " & _
                                    "ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDsProductLevels = New clsDsProductLevels
                    ' Fill adds rows in the order the server returns them, so the DataTable keeps
                    ' the sorted order.
                    myAdapter.Fill(dsAny, "ProductLevels")
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function


    ' Returns All Records, Dynamic Where Clause
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductLevels
        ' Builds an equality filter from the parameters as the table-returning overload does, but
        ' the rows land in the 'ProductLevels' table of a new clsDsProductLevels.
        Try
            Dim strSQL As String
            Dim spCurrent As System.Data.SqlClient.SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldProductLevelsDate], " & _
                     "[fldProductCode], " & _
                     "[fldProductLevelsQty], " & _
                     "[fldProductLevelsWeight], " & _
                     "[fldProductValue] " & _
                     "FROM [ProductLevels]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ' Example: a single @fldProductLevelsDate parameter produces ' WHERE
                ' [fldProductLevelsDate] = @fldProductLevelsDate'; with no parameters no WHERE is
                ' added and all rows are read.
                lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If lstParams.Count > 0 Then    ' Append filter criteria
                strSQL &= " WHERE " & String.Join(" AND ", lstParams.ToArray)
            End If
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                ' Attaching the caller's objects binds their values to the placeholders named
                ' above; their ParameterName strings must therefore stay unchanged between
                ' building the text and this call.
                cmdAny.Parameters.AddRange(aspParams)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDsProductLevels = New clsDsProductLevels
                    myAdapter.Fill(dsAny, "ProductLevels")
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function


    ' Returns All Records, Dynamic Where Clause, and sorted 
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductLevels
        ' Applies the parameter equality filter and then the sort, filling the dataset's
        ' 'ProductLevels' table.
        Try
            Dim strSQL As String
            Dim spCurrent As System.Data.SqlClient.SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldProductLevelsDate], " & _
                     "[fldProductCode], " & _
                     "[fldProductLevelsQty], " & _
                     "[fldProductLevelsWeight], " & _
                     "[fldProductValue] " & _
                     "FROM [ProductLevels]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If lstParams.Count > 0 Then    ' Append filter criteria
                strSQL &= " WHERE " & String.Join(" AND ", lstParams.ToArray)
            End If
            ' Example: one @fldProductCode parameter plus a sort gives 'SELECT ... FROM
            ' [ProductLevels] WHERE [fldProductCode] = @fldProductCode ORDER BY ' followed by what
            ' OrderByTerm returns.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                cmdAny.Parameters.AddRange(aspParams)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDsProductLevels = New clsDsProductLevels
                    myAdapter.Fill(dsAny, "ProductLevels")
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function


    ' Returns All Records, Dynamic Where Clause (using LIKE instead of =) 
    Friend Shared Overloads Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductLevels
        ' String-valued parameters become LIKE tests and all others equality tests, as in
        ' GetDataTableLike; the results go into the dataset's 'ProductLevels' table.
        Try
            Dim strSQL As String
            Dim spCurrent As System.Data.SqlClient.SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldProductLevelsDate], " & _
                     "[fldProductCode], " & _
                     "[fldProductLevelsQty], " & _
                     "[fldProductLevelsWeight], " & _
                     "[fldProductValue] " & _
                     "FROM [ProductLevels]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ' TypeOf ... Is String is False for a Char or a Char array, so those values are
                ' compared with '=' rather than LIKE.
                If TypeOf spCurrent.Value Is String Then
                    ' A value of '%' matches every non-null code, so it filters out only rows
                    ' where that column is NULL.
                    lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then    ' Append filter criteria
                strSQL &= " WHERE " & String.Join(" AND ", lstParams.ToArray)
            End If
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                cmdAny.Parameters.AddRange(aspParams)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDsProductLevels = New clsDsProductLevels
                    myAdapter.Fill(dsAny, "ProductLevels")
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function


    ' Returns All Records, Dynamic Where Clause (using LIKE instead of =), and sorted 
    Friend Shared Overloads Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsProductLevels
        ' Applies the LIKE and equality filter of GetDataSetLike, then sorts, filling the
        ' dataset's 'ProductLevels' table.
        Try
            Dim strSQL As String
            Dim spCurrent As System.Data.SqlClient.SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSQL = "SELECT " & _
                     "[fldProductLevelsDate], " & _
                     "[fldProductCode], " & _
                     "[fldProductLevelsQty], " & _
                     "[fldProductLevelsWeight], " & _
                     "[fldProductValue] " & _
                     "FROM [ProductLevels]"
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                ' The operator is read from Value while the SQL text is built, so a value changed
                ' afterwards still binds to a condition whose operator was already fixed.
                If TypeOf spCurrent.Value Is String Then
                    lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    lstParams.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then    ' Append filter criteria
                strSQL &= " WHERE " & String.Join(" AND ", lstParams.ToArray)
            End If
            ' The sort text comes last, after the filter conditions, whatever mix of LIKE and '='
            ' they contain.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdAny As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdAny.CommandTimeout = 30
                cmdAny.Parameters.AddRange(aspParams)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdAny)
                    Dim dsAny As clsDsProductLevels = New clsDsProductLevels
                    myAdapter.Fill(dsAny, "ProductLevels")
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function

    ' Gets A clsDsProductLevels 
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String) As clsDsProductLevels
        ' Looks up rows by both the date and the product code and returns them in a dataset. A
        ' missing pair leaves the 'ProductLevels' table with no rows.
        Try
            Dim strSQL As String = "SELECT " & _
                                    "[fldProductLevelsDate], " & _
                                    "[fldProductCode], " & _
                                    "[fldProductLevelsQty], " & _
                                    "[fldProductLevelsWeight], " & _
                                    "[fldProductValue] " & _
                                    "FROM [ProductLevels] " & _
                                    "WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"
            Using cmdPrimaryKey As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdPrimaryKey.CommandTimeout = 30
                ' The placeholder names passed here must match the names in the WHERE text
                ' exactly, '@' included, or the server reports a parameter as not supplied.
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdPrimaryKey)
                    Dim dsAny As clsDsProductLevels = New clsDsProductLevels
                    ' Rows go to the 'ProductLevels' table of the new dataset, the same table name
                    ' every dataset method in this file uses.
                    myAdapter.Fill(dsAny, "ProductLevels")
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function

    ' Returns All Records with primary key of Param
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String) As clsDsProductLevels
        ' Performs the key lookup with a sort; the sort only orders the rows that match both
        ' values.
        Try
            ' The date and code conditions are fixed text, and only the ORDER BY part depends on
            ' input, through OrderByTerm.
            Dim strSQL As String = "SELECT " & _
                                    "[fldProductLevelsDate], " & _
                                    "[fldProductCode], " & _
                                    "[fldProductLevelsQty], " & _
                                    "[fldProductLevelsWeight], " & _
                                    "[fldProductValue] " & _
                                    "FROM [ProductLevels] " & _
                                    "WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode " & _
                                    "ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdPrimaryKey As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdPrimaryKey.CommandTimeout = 30
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdPrimaryKey)
                    Dim dsAny As clsDsProductLevels = New clsDsProductLevels
                    ' Fills the same 'ProductLevels' table name as the unsorted key lookup, so
                    ' callers can read either result the same way.
                    myAdapter.Fill(dsAny, "ProductLevels")
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProductLevels.GetDataSet: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region ' "Methods - Get A Dataset "

#Region " Methods - Get A Record "

    ' Gets A clsDsProductLevels 
    Friend Shared Overloads Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal dtfldProductLevelsDate As Date, ByVal strfldProductCode As String) As clsDsProductLevels
        ' Runs the same query and returns the same result type as the key overload of GetDataSet;
        ' only the name in the wrapped error message differs.
        Try
            Dim strSQL As String = "SELECT " & _
                                    "[fldProductLevelsDate], " & _
                                    "[fldProductCode], " & _
                                    "[fldProductLevelsQty], " & _
                                    "[fldProductLevelsWeight], " & _
                                    "[fldProductValue] " & _
                                    "FROM [ProductLevels] " & _
                                    "WHERE [fldProductLevelsDate] = @fldProductLevelsDate AND [fldProductCode] = @fldProductCode"
            Using cmdPrimaryKey As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdPrimaryKey.CommandTimeout = 30
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductLevelsDate", dtfldProductLevelsDate)
                cmdPrimaryKey.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using myAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter(cmdPrimaryKey)
                    Dim dsAny As clsDsProductLevels = New clsDsProductLevels
                    ' The matching rows, if any, are read from the 'ProductLevels' table. If no
                    ' row has this date and code, that table is empty.
                    myAdapter.Fill(dsAny, "ProductLevels")
                    Return dsAny
                End Using
            End Using
        Catch Ex_Threead_Abort As System.Threading.ThreadAbortException
            ' Do not log this type of exception (windows forms generate this 
            ' exception as a normal part of their processing and it is not an error)
            Throw
        Catch Ex As Exception
            ' Naming GetRecord in the message tells a failure here apart from the dataset readers,
            ' whose messages say GetDataSet.
            Throw New ApplicationException("clsDbProductLevels.GetRecord: Error retrieving data from table ""ProductLevels"": " & Ex.Message, Ex)
        End Try
    End Function

#End Region ' "Methods - Get A Record "

End Class
