Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbReturns
    ' ********************************************************************************
#Region "Class Level Declarations"

#End Region ' Class Level Declarations ********************************************************
#Region "Generator Functions"

    ' ********************************************************************************
    ''' <summary>
    ''' Rejects an ORDER BY clause that holds anything other than column names,
    ''' brackets, commas, dots and sort keywords.
    ''' </summary>
    Private Shared Sub ValidateOrderBy(ByVal strOrderBy As String)
        ' A Nothing value skips the pattern test. Otherwise the pattern allows only column
        ' names, each with an optional ASC or DESC. For example, "[TimeStamp] DESC, ReturnID"
        ' passes, while "ReturnID;" or "ReturnID)" throws.
        If strOrderBy IsNot Nothing AndAlso _
                Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller runs this inside its own Try, so the caller sees this exception as the
            ' inner exception of a second ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Returns a typed data table containing every column in the corresponding table
    ''' in the database. All parameters are included in the WHERE clause as equal
    ''' comparisons (except for strings, which are included as LIKE comparisons).
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The column to order the data by.
    ''' </param>
    ''' <param name="scConnection">
    ''' The SqlConnection to use to access the database. (It must already be open.
    ''' It is not opened or closed by this function.)
    ''' </param>
    ''' <param name="stTransaction">
    ''' The SqlTransaction under which to execute the query, if any. Can be Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' The parameters to use in the WHERE clause of the query. Array can be empty, but
    ''' the parameters within it must not be Nothing.
    ''' </param>
    ''' <returns>
    ''' Returns a strongly-typed data table created from the query.
    ''' </returns>
    ''' <history>
    ''' 6/1/2017	Created
    ''' </history>
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams As SqlParameter()) _
            As clsRalbetoDbReturns.clsRalbetoDtReturns

        Try
            Dim strSql As String    ' SQL string for command
            Dim aspParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            ' The clause is checked before any SQL is built, so a rejected clause never reaches
            ' the server. The resulting exception is wrapped by the catch below.
            ValidateOrderBy(strOrderBy)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' Add parameters to query
            For Each aspParameter In aspParams
                ' The column name is taken from the parameter name by stripping the '@'. Without
                ' the '@', the text placed after the operator would be a bare name rather than a
                ' variable. For example, "VehicleID" would give "[VehicleID] = VehicleID", which
                ' compares the column with itself.
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParameter.ParameterName)
                End If
                ' The runtime type of Value chooses the operator, not SqlDbType. A String value is
                ' used as a LIKE pattern, so the caller supplies any wildcards. For example,
                ' "INV%" matches every invoice starting with INV. Note that "_" and "[" in a value
                ' also act as wildcards.
                If TypeOf aspParameter.Value Is String Then
                    ' Trim removes '@' from both ends of the name. For example, "@VehicleID" gives
                    ' "[VehicleID] LIKE @VehicleID". The part after '@' must therefore be a real
                    ' column of Returns, or SQL Server rejects the query.
                    lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    ' Non-string values are compared exactly. A DBNull value also lands here, and
                    ' under SQL Server's default ANSI_NULLS setting "= NULL" matches no row.
                    lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next       ' aspParameter
            ' All conditions must hold together. With an empty array no WHERE is added, and every
            ' row in Returns is returned.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' ORDER BY must follow the WHERE clause, so it is appended only after the filters are
            ' joined.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' When scConnection has a pending local transaction, SqlClient requires the command to
            ' carry it. So stTransaction must be that same transaction, and Nothing works only
            ' when none is pending.
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlClient default of 30. A slow query fails with a
                ' SqlException, which the catch below wraps.
                cmdCommand.CommandTimeout = 15
                ' A SqlParameter can belong to only one command's collection at a time. Passing
                ' the same parameter objects into a later call can therefore throw. The names
                ' placed in the SQL text above must match these objects exactly.
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    ' A fresh table is made on every call. If Fill throws, the catch rethrows, so
                    ' the caller never receives a partly filled table.
                    GetDataTableLikeSort = New clsRalbetoDtReturns
                    ' Fill leaves an already open connection open, so the caller keeps ownership
                    ' of scConnection. No matching rows gives an empty table, not an error.
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            ' The original exception is kept as InnerException, so the SqlException details, such
            ' as a timeout or an invalid column, stay available to the caller.
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataTable: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Returns a typed data table containing every column in the corresponding table
    ''' in the database for the record with the given ReturnID.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The SqlConnection to use to access the database. (It must already be open.
    ''' It is not opened or closed by this function.)
    ''' </param>
    ''' <param name="stTransaction">
    ''' The SqlTransaction under which to execute the query, if any. Can be Nothing.
    ''' </param>
    ''' <param name="intReturnID">
    ''' The value for the ReturnID parameter.
    ''' </param>
    ''' <returns>
    ''' Returns a strongly-typed data table created from the query.
    ''' </returns>
    ''' <history>
    ''' 6/1/2017	Created
    ''' </history>
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intReturnID As Integer) _
            As clsRalbetoDbReturns.clsRalbetoDtReturns

        Try
            Dim strSql As String    ' SQL string for command
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns] WHERE [ReturnID] = @ReturnID"
            ' Add parameters to query
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the comparison
                ' needs no conversion on the server.
                cmdCommand.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTable = New clsRalbetoDtReturns
                    ' A ReturnID with no row gives an empty table rather than an exception.
                    ' Callers must check the row count.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataTable: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ''' <summary>
    ''' Same query as GetDataTable with the caller's ORDER BY appended. The ordering only matters if
    ''' more than one row shares the ReturnID.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intReturnID As Integer) _
            As clsRalbetoDbReturns.clsRalbetoDtReturns

        Try
            Dim strSql As String    ' SQL string for command
            ' Validated before being appended to the SQL text. A rejected clause arrives at the
            ' caller wrapped by the catch below.
            ValidateOrderBy(strOrderBy)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns] WHERE [ReturnID] = @ReturnID ORDER BY " & OrderByTerm(strOrderBy)
            ' Add parameters to query
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataTableSort = New clsRalbetoDtReturns
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataTable: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Returns a typed data set containing every column and every record in the
    ''' corresponding table in the database.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The SqlConnection to use to access the database. (It must already be open.
    ''' It is not opened or closed by this function.)
    ''' </param>
    ''' <param name="stTransaction">
    ''' The SqlTransaction under which to execute the query, if any. Can be Nothing.
    ''' </param>
    ''' <returns>
    ''' Returns a strongly-typed data set created from the query.
    ''' </returns>
    ''' <history>
    ''' 6/1/2017	Created
    ''' </history>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            ' No WHERE clause, so this reads the whole Returns table.
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' Add parameters to query
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSet = New clsRalbetoDsReturns
                    ' The source table name "Returns" makes Fill put rows into the set's table of
                    ' that name. If the set has no such table, Fill creates one.
                    sdaAdapter.Fill(GetDataSet, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataSet: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ''' <summary>
    ''' Whole-table read like GetDataSet, ordered by the caller's clause after it passes
    ''' ValidateOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            ValidateOrderBy(strOrderBy)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns] ORDER BY " & OrderByTerm(strOrderBy)
            ' Add parameters to query
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSetSort = New clsRalbetoDsReturns
                    sdaAdapter.Fill(GetDataSetSort, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataSet: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Returns a typed data set containing every column in the corresponding table in
    ''' the database. All parameters are included in the WHERE clause as equal
    ''' comparisons.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The SqlConnection to use to access the database. (It must already be open.
    ''' It is not opened or closed by this function.)
    ''' </param>
    ''' <param name="stTransaction">
    ''' The SqlTransaction under which to execute the query, if any. Can be Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' The parameters to use in the WHERE clause of the query. Array can be empty, but
    ''' the parameters within it must not be Nothing.
    ''' </param>
    ''' <returns>
    ''' Returns a strongly-typed data set created from the query.
    ''' </returns>
    ''' <history>
    ''' 6/1/2017	Created
    ''' </history>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams As SqlParameter()) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            Dim aspParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' Add parameters to query
            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParameter.ParameterName)
                End If
                ' Only equality is used here, even for strings. A "%" in a value is therefore
                ' matched as a literal character, unlike in the Like variants.
                lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next       ' aspParameter
            ' Conditions are joined with AND. An empty array returns every row.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' The parameter objects join this command's collection and cannot be added to
                ' another command later.
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSet = New clsRalbetoDsReturns
                    sdaAdapter.Fill(GetDataSet, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataSet: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ''' <summary>
    ''' Equality filters as in the parameter-array GetDataSet, with the validated ORDER BY added
    ''' after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams As SqlParameter()) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            Dim aspParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            ' Checked before the loop, so a bad clause fails even when the parameters are valid.
            ValidateOrderBy(strOrderBy)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' Add parameters to query
            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParameter.ParameterName)
                End If
                lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next       ' aspParameter
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Appended after the WHERE clause, which SQL requires.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSetSort = New clsRalbetoDsReturns
                    sdaAdapter.Fill(GetDataSetSort, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataSet: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Returns a typed data set containing every column in the corresponding table in
    ''' the database. All parameters are included in the WHERE clause as equal
    ''' comparisons (except for strings, which are included as LIKE comparisons).
    ''' </summary>
    ''' <param name="scConnection">
    ''' The SqlConnection to use to access the database. (It must already be open.
    ''' It is not opened or closed by this function.)
    ''' </param>
    ''' <param name="stTransaction">
    ''' The SqlTransaction under which to execute the query, if any. Can be Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' The parameters to use in the WHERE clause of the query. Array can be empty, but
    ''' the parameters within it must not be Nothing.
    ''' </param>
    ''' <returns>
    ''' Returns a strongly-typed data set created from the query.
    ''' </returns>
    ''' <history>
    ''' 6/1/2017	Created
    ''' </history>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams As SqlParameter()) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            Dim aspParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' Add parameters to query
            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParameter.ParameterName)
                End If
                ' String values become LIKE patterns, and the caller supplies the wildcards. For
                ' example, "@InvoiceNo" with "12%" matches every invoice starting with 12.
                If TypeOf aspParameter.Value Is String Then
                    lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    ' Non-string values, including DBNull, use "=". Under default ANSI_NULLS, "=
                    ' NULL" matches nothing.
                    lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next       ' aspParameter
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSetLike = New clsRalbetoDsReturns
                    sdaAdapter.Fill(GetDataSetLike, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataSet: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ''' <summary>
    ''' Combines the LIKE-for-strings filtering of GetDataSetLike with the validated ORDER BY of
    ''' GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams As SqlParameter()) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            Dim aspParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            ValidateOrderBy(strOrderBy)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' Add parameters to query
            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParameter.ParameterName)
                End If
                ' The operator follows the runtime type of Value, so a number passed as a string
                ' is compared with LIKE.
                If TypeOf aspParameter.Value Is String Then
                    lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next       ' aspParameter
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            ' Added only after the WHERE clause is complete, because ORDER BY must come last.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSetLikeSort = New clsRalbetoDsReturns
                    sdaAdapter.Fill(GetDataSetLikeSort, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataSet: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Returns a typed data set containing every column in the corresponding table in
    ''' the database for the record with the given ReturnID.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The SqlConnection to use to access the database. (It must already be open.
    ''' It is not opened or closed by this function.)
    ''' </param>
    ''' <param name="stTransaction">
    ''' The SqlTransaction under which to execute the query, if any. Can be Nothing.
    ''' </param>
    ''' <param name="intReturnID">
    ''' The value for the ReturnID parameter.
    ''' </param>
    ''' <returns>
    ''' Returns a strongly-typed data set created from the query.
    ''' </returns>
    ''' <history>
    ''' 6/1/2017	Created
    ''' </history>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intReturnID As Integer) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns] WHERE [ReturnID] = @ReturnID"
            ' Add parameters to query
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' The Integer argument gives an Int parameter. No matching row yields an empty
                ' Returns table in the set.
                cmdCommand.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetDataSet = New clsRalbetoDsReturns
                    sdaAdapter.Fill(GetDataSet, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetDataSet: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Returns a typed data set containing every column in the corresponding table in
    ''' the database. The ReturnID parameter is included in the WHERE clause as an
    ''' equal comparison.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The SqlConnection to use to access the database. (It must already be open.
    ''' It is not opened or closed by this function.)
    ''' </param>
    ''' <param name="stTransaction">
    ''' The SqlTransaction under which to execute the query, if any. Can be Nothing.
    ''' </param>
    ''' <param name="intReturnID">
    ''' The value for the ReturnID parameter.
    ''' </param>
    ''' <returns>
    ''' Returns a strongly-typed data set created from the query.
    ''' </returns>
    ''' <history>
    ''' 6/1/2017	Created
    ''' </history>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intReturnID As Integer) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns] WHERE [ReturnID] = @ReturnID"
            ' Add parameters to query
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' Same query and parameter as GetDataSet with a ReturnID. Only the method name in
                ' the error message differs.
                cmdCommand.Parameters.AddWithValue("@ReturnID", intReturnID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetRecord = New clsRalbetoDsReturns
                    sdaAdapter.Fill(GetRecord, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetRecord: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Returns a typed data set containing every column in the corresponding table in
    ''' the database. All parameters are included in the WHERE clause as equal
    ''' comparisons.
    ''' </summary>
    ''' <param name="scConnection">
    ''' The SqlConnection to use to access the database. (It must already be open.
    ''' It is not opened or closed by this function.)
    ''' </param>
    ''' <param name="stTransaction">
    ''' The SqlTransaction under which to execute the query, if any. Can be Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' The parameters to use in the WHERE clause of the query. Array can be empty, but
    ''' the parameters within it must not be Nothing.
    ''' </param>
    ''' <returns>
    ''' Returns a strongly-typed data set created from the query.
    ''' </returns>
    ''' <history>
    ''' 6/1/2017	Created
    ''' </history>
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams As SqlParameter()) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            Dim aspParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' Add parameters to query
            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParameter.ParameterName)
                End If
                ' Equality only, so a string value must match the column exactly, with no wildcard
                ' handling.
                lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next       ' aspParameter
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' As elsewhere, these parameter objects become owned by this command's collection.
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetRecord = New clsRalbetoDsReturns
                    sdaAdapter.Fill(GetRecord, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetRecord: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Returns a typed data set containing every column in the corresponding table in
    ''' the database. All parameters are included in the WHERE clause as equal
    ''' comparisons (except for strings, which are included as LIKE comparisons).
    ''' </summary>
    ''' <param name="scConnection">
    ''' The SqlConnection to use to access the database. (It must already be open.
    ''' It is not opened or closed by this function.)
    ''' </param>
    ''' <param name="stTransaction">
    ''' The SqlTransaction under which to execute the query, if any. Can be Nothing.
    ''' </param>
    ''' <param name="aspParams">
    ''' The parameters to use in the WHERE clause of the query. Array can be empty, but
    ''' the parameters within it must not be Nothing.
    ''' </param>
    ''' <returns>
    ''' Returns a strongly-typed data set created from the query.
    ''' </returns>
    ''' <history>
    ''' 6/1/2017	Created
    ''' </history>
    Friend Shared Function GetRecordLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams As SqlParameter()) _
            As clsRalbetoDsReturns

        Try
            Dim strSql As String    ' SQL string for command
            Dim aspParameter As SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' Add parameters to query
            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParameter.ParameterName)
                End If
                ' Strings go to LIKE, everything else to "=". This matches GetDataSetLike, and
                ' only the error message differs.
                If TypeOf aspParameter.Value Is String Then
                    lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] LIKE " & aspParameter.ParameterName)
                Else
                    lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                        New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
                End If
            Next       ' aspParameter
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                    GetRecordLike = New clsRalbetoDsReturns
                    sdaAdapter.Fill(GetRecordLike, "Returns")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.GetRecord: Error retrieving data " & _
                    "from table ""Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Function
    ' ********************************************************************************
    ''' <summary>
    ''' Fills a typed or non-typed DataSet in the proper format for this table.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to fill with data from this table. Can be type clsRalbetoDsReturns or a
    ''' standard DataSet. If the former, it must be empty.
    ''' </param>
    ''' <remarks>
    ''' If the DataSet parameter is a typed data set (clsRalbetoDsReturns), it will
    ''' retrieve all records from the database.
    ''' </remarks>
    ''' <history>
    ''' 6/2/2017	Created
    ''' </history>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSql As String    ' The SQL string for the command
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' This opens its own connection from Connection.RalbetoConnectionString, so it takes no
            ' part in any transaction the caller holds on another connection.
            Using scConnection As New SqlClient.SqlConnection( _
                    Connection.RalbetoConnectionString)
                ' The connection is opened here so that Fill runs with it already open and does
                ' not manage it itself.
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' Fill adds to whatever the "Returns" table already holds. If that table
                        ' has a primary key, incoming rows with a matching key overwrite existing
                        ' rows instead of being added. If the set has no "Returns" table, Fill
                        ' creates an untyped one.
                        sdaAdapter.Fill(dsDataSet, "Returns")
                    End Using
                End Using
                ' End Using also closes and releases the connection, including when Fill throws
                ' before this line.
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.Fill: Error retrieving data from table " & _
                    """Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Fills a typed or non-typed DataSet in the proper format for this table.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to fill with data from this table. Can be type clsRalbetoDsReturns or a
    ''' standard DataSet. If the former, it must be empty.
    ''' </param>
    ''' <remarks>
    ''' If the DataSet parameter is a typed data set (clsRalbetoDsReturns), it will
    ''' retrieve all records from the database.
    ''' </remarks>
    ''' <history>
    ''' 6/2/2017	Created
    ''' </history>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String)

        Try
            Dim strSql As String    ' The SQL string for the command
            ' Validated before the connection is opened, so a bad clause costs no round trip to
            ' the server.
            ValidateOrderBy(strOrderBy)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection( _
                    Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        ' Rows are appended, or merged by primary key, into the set's "Returns"
                        ' table in the order the server returns them.
                        sdaAdapter.Fill(dsDataSet, "Returns")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.Fill: Error retrieving data from table " & _
                    """Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Sub
    ' ********************************************************************************
    ''' <summary>
    ''' Fills a typed or non-typed DataSet in the proper format for this table.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' The DataSet to fill with data from this table. Can be type clsRalbetoDsReturns or a
    ''' standard DataSet. If the former, it must be empty.
    ''' </param>
    ''' <param name="aspParams">
    ''' Parameters to filter data. See remarks for more info.
    ''' </param>
    ''' <remarks>
    ''' If the DataSet parameter is a typed data set (clsRalbetoDsReturns), it will
    ''' retrieve all records from the database unless parameters are provided.
    ''' Parameters take the form of @ReturnID = 2000.
    ''' </remarks>
    ''' <history>
    ''' 6/2/2017	Created
    ''' </history>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ParamArray ByVal aspParams As SqlClient.SqlParameter())

        Try
            Dim strSql As String    ' The SQL string for the command
            Dim aspParameter As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSql = "SELECT [ReturnID], [VehicleID], [EmployeeID], [InvoiceNo], [TimeStamp], " & _
                "[CartonCount], [HookCount], [Notes], [Emailed], [FailureReason], " & _
                "[CompanyName] " & _
                "FROM [Returns]"
            ' Each parameter becomes an equality test on the column named after it. For example,
            ' "@ReturnID" with 2000 gives "[ReturnID] = @ReturnID". A Nothing element throws here
            ' and is reported wrapped.
            For Each aspParameter In aspParams
                If Not aspParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        aspParameter.ParameterName)
                End If
                lstWhere.Add("[" & aspParameter.ParameterName.Trim( _
                    New Char() {"@"c}) & "] = " & aspParameter.ParameterName)
            Next       ' aspParameter
            ' With no parameters this reads every row, the same as the Fill overload without them.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            Using scConnection As New SqlClient.SqlConnection( _
                    Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlClient.SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' The parameter objects become owned by this command. Reusing them in another
                    ' call can throw.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(cmdCommand)
                        sdaAdapter.Fill(dsDataSet, "Returns")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch exAny As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbReturns.Fill: Error retrieving data from table " & _
                    """Returns"": " & exAny.Message, _
                    exAny)
        End Try
    End Sub
#End Region ' Generator Functions *************************************************************
End Class       ' clsRalbetoDbReturns
