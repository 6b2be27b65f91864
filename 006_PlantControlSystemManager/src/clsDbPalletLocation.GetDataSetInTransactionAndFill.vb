' Reads rows of the PalletLocation table (ID, description and active flag) into ADO.NET DataSets
' through SqlDataAdapter. The GetDataSet, GetRecord and GetDataSetSort/Like functions run on a
' connection and transaction the caller supplies and return a new clsDsPalletLocation, while the
' Fill subs open their own connection from modGlobals.Connection.PcsConnectionString and load rows
' into a DataSet the caller passes in. Filtering turns each SqlParameter name into a bracketed
' column condition, using LIKE for string values in the Like variants and equality otherwise; the
' key overloads take an Int64 ID. Sort expressions are checked against SortListOrBlankPattern and
' then passed through OrderByTerm. Every method rethrows ThreadAbortException unchanged and wraps
' any other exception in an ApplicationException that keeps the original as InnerException.
Partial Friend NotInheritable Class clsDbPalletLocation

#Region "PalletLocation User Code"

#End Region

#Region "GetDataSetSort Overload 1"
    ''' <summary>
    ''' Retrieves all records in the specified order and returns the Database Access Object wrapped
    ''' in the PalletLocation DataSet object.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY expression.</param>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use.</param>
    ''' <returns>Returns a PalletLocation data access object.</returns>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDsPalletLocation

        ' Everything inside this Try, including the ArgumentException from the sort check, lands
        ' in the general catch below, so the caller receives an ApplicationException whose
        ' InnerException is the ArgumentException.
        Try
            ' A Nothing sort expression skips the regex test and goes straight to OrderByTerm; any
            ' other string must match SortListOrBlankPattern, otherwise the query is never built
            ' or sent.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
            'execute the query
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)
            ' The command runs on the caller's connection and inside the caller's transaction;
            ' this method never opens, commits or closes either one, so the caller owns their
            ' lifetime. SqlClient rejects a command on a connection with a pending local
            ' transaction unless the command's Transaction is set, which is why stTransaction is
            ' passed here.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                    scConnection, stTransaction)
                ' The timeout is in seconds; a query still running after 30 seconds fails with a
                ' SqlException, which the catch below wraps.
                scCommand.CommandTimeout = 30
                ' SqlDataAdapter.Fill opens the connection itself if it finds it closed and closes
                ' it again afterward; an already open connection is left open.
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' A fresh typed DataSet on each call keeps rows from earlier calls out of the
                    ' result.
                    Dim dsData As New clsDsPalletLocation
                    ' The source table name "PalletLocation" decides which DataTable receives the
                    ' rows; if the DataSet has no table of that name, Fill adds one.
                    sdaDataAdapter.Fill(dsData, "PalletLocation")
                    ' Returning from inside both Using blocks still disposes the adapter and the
                    ' command first; the DataSet is disconnected, so it stays usable after they
                    ' are gone.
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrowing with a bare Throw keeps the thread abort from being reported as a data
            ' error and preserves its stack trace.
            Throw
        Catch ex As System.Exception
            ' The original exception's message is appended and the exception kept as
            ' InnerException, so the SQL Server error text survives the wrap.
            Throw New System.ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetDataSet Overload 2"
    ''' <summary>
    ''' Retrieves records based on the specified criteria 
    ''' and returns the Database Access Object wrapped in the 
    ''' PalletLocation DataSet object.
    ''' </summary>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use.</param>
    ''' <returns>Returns a PalletLocation data access object.</returns>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPalletLocation

        ' Both the '@' check and any SqlClient failure below are caught by this Try and rewrapped
        ' as ApplicationException.
        Try
            'create the where clause
            Dim aList As New System.Collections.Generic.List(Of String)
            ' The base query has no WHERE clause; conditions are appended only when at least one
            ' parameter is given.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' Each parameter becomes one equality condition, with the parameter name doubling as
            ' the column name. A ParamArray passed explicitly as Nothing makes this loop throw,
            ' and that error is wrapped like any other.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' The name must start with '@' because it is used verbatim as the placeholder in
                ' the SQL text; the ApplicationException raised here is itself wrapped again by
                ' the catch below.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: a parameter named "@fldPalletLocationActive" yields
                ' "[fldPalletLocationActive] = @fldPalletLocationActive". Trim removes '@' from
                ' both ends of the name, and a name that matches no column fails only when SQL
                ' Server runs the query.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause, so the whole table is returned.
            If (aList.Count > 0) Then
                ' Conditions are ANDed, so two parameters for active and description give "WHERE
                ' [fldPalletLocationActive] = @fldPalletLocationActive AND
                ' [fldPalletLocationDescription] = @fldPalletLocationDescription", and a row must
                ' satisfy both.
                strSql &= " WHERE " & System.String.Join(" AND ", aList.ToArray)
            End If

            'execute the query
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                    scConnection, stTransaction)
                ' Same 30-second limit as the other query methods.
                scCommand.CommandTimeout = 30
                ' The placeholders written into strSql are bound here to the same parameter
                ' objects. A SqlParameter can belong to only one SqlParameterCollection, so
                ' reusing objects still held by another command makes AddRange throw.
                scCommand.Parameters.AddRange(aspParams)
                ' Fill opens the caller's connection only if it is closed, so a connection under
                ' an active transaction stays open.
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPalletLocation
                    ' Rows go into the "PalletLocation" table of the new typed DataSet.
                    sdaDataAdapter.Fill(dsData, "PalletLocation")
                    ' An empty result still returns a DataSet, just with no rows in the table.
                    Return dsData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch ex As System.Exception
            ' Any other failure, including a missing '@', reaches the caller as
            ' ApplicationException with the cause as InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "GetDataSetSort Overload 2"
    ''' <summary>
    ''' Retrieves records based on the specified criteria 
    ''' and returns the Database Access Object wrapped in the 
    ''' PalletLocation DataSet object.
    ''' </summary>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use.</param>
    ''' <returns>Returns a PalletLocation data access object.</returns>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPalletLocation

        ' The parameter check, the sort check and the query all sit inside this Try, so each
        ' failure surfaces as an ApplicationException.
        Try
            'create the where clause
            Dim alist As New System.Collections.Generic.List(Of String)
            ' Base SELECT; WHERE and ORDER BY are appended in that order below, as SQL requires.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' Builds the same equality conditions as GetDataSet, one per parameter.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' Without the '@' prefix the name could not serve as a SQL placeholder, so it is
                ' rejected before any SQL runs.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality is used even for string values here, so '%' in a value is matched
                ' literally, unlike in GetDataSetLikeSort.
                alist.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' No parameters leaves the query unfiltered but still sorted.
            If (alist.Count > 0) Then
                ' Joined with AND, so each added parameter narrows the result further.
                strSql &= " WHERE " & System.String.Join(" AND ", alist.ToArray)
            End If

            ' The sort check runs only after the WHERE loop, so a bad parameter name is reported
            ' in preference to a bad sort expression.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
            ' Example: one parameter @fldPalletLocationActive gives "... FROM [PalletLocation]
            ' WHERE [fldPalletLocationActive] = @fldPalletLocationActive ORDER BY " followed by
            ' whatever OrderByTerm returns for strOrderBy.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'execute the query
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                    scConnection, stTransaction)
                ' Timeout in seconds for the whole fill.
                scCommand.CommandTimeout = 30
                ' Binds the caller's parameter objects to the placeholders named in the WHERE
                ' text.
                scCommand.Parameters.AddRange(aspParams)
                ' The adapter uses the caller's transaction through the command.
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    Dim dsData As New clsDsPalletLocation
                    ' The sort order of the query decides the order in which rows are added to the
                    ' table.
                    sdaDataAdapter.Fill(dsData, "PalletLocation")
                    ' Adapter and command are disposed on the way out; the returned DataSet is
                    ' not.
                    Return dsData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As System.Exception
            ' Wraps the failure and keeps it as InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Works like GetDataSet with parameters, except that string-valued parameters are compared
    ''' with LIKE, so the caller can put the SQL wildcards '%' and '_' into the value itself.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPalletLocation

        ' Failures from the name check or the query are wrapped by the catch at the end.
        Try
            'create the where clause
            Dim aList As New System.Collections.Generic.List(Of String)
            ' Unfiltered base query; conditions are appended only when parameters are given.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' One condition per parameter; its operator depends on the runtime type of the
            ' parameter's Value.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' The placeholder is the parameter name itself, so the '@' prefix is required.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only a value whose runtime type is String gets LIKE; Nothing, DBNull.Value,
                ' numbers, Booleans and SqlTypes values such as SqlString all fall through to
                ' equality.
                If (TypeOf spParam.Value Is String) Then
                    ' Example: @fldPalletLocationDescription with Value "Dock%" gives
                    ' "[fldPalletLocationDescription] LIKE @fldPalletLocationDescription",
                    ' matching descriptions that begin with "Dock". A string without wildcards
                    ' behaves as an equality test.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, for example a Boolean for @fldPalletLocationActive, keep
                    ' the plain "=" comparison.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE clause and the full table.
            If (aList.Count > 0) Then
                ' LIKE and equality conditions mix freely and are all ANDed.
                strSql &= " WHERE " & System.String.Join(" AND ", aList.ToArray)
            End If

            'execute the query
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                    scConnection, stTransaction)
                ' 30-second command timeout.
                scCommand.CommandTimeout = 30
                ' The same parameter objects supply both the values and the placeholder names used
                ' above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' New typed DataSet for each call.
                    Dim dsData As New clsDsPalletLocation
                    sdaDataAdapter.Fill(dsData, "PalletLocation")
                    ' Returned after the adapter and the command are disposed by their Using
                    ' blocks.
                    Return dsData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort rethrown as is.
            Throw
        Catch ex As System.Exception
            ' Other errors are wrapped with the inner exception kept.
            Throw New System.ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the validated sorting of GetDataSetSort;
    ''' WHERE is built first, then ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPalletLocation

        ' The ArgumentException for a bad sort and the '@' ApplicationException are both rewrapped
        ' by the catch below.
        Try
            'create the where clause
            Dim aList As New System.Collections.Generic.List(Of String)
            ' Base query with no WHERE or ORDER BY yet.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' Builds one condition per parameter, choosing the operator per value.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' The '@' check happens per parameter, so an earlier valid parameter does not
                ' prevent the failure.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values get LIKE; every other value type gets "=".
                If (TypeOf spParam.Value Is String) Then
                    ' Wildcards in the string value take effect here because of LIKE.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Equality for non-string values such as IDs or flags.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the result is the whole table, sorted.
            If (aList.Count > 0) Then
                strSql &= " WHERE " & System.String.Join(" AND ", aList.ToArray)
            End If
            ' The sort expression is checked after the WHERE loop, so parameter name errors win
            ' when both are wrong.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
            ' ORDER BY is appended after any WHERE clause, which is the order SQL requires.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'execute the query
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                    scConnection, stTransaction)
                ' Timeout in seconds.
                scCommand.CommandTimeout = 30
                ' Binds the values; the parameter names must match the placeholders written above,
                ' which they do by construction.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Fresh DataSet; the sort order determines the order of the table's rows.
                    Dim dsData As New clsDsPalletLocation
                    sdaDataAdapter.Fill(dsData, "PalletLocation")
                    ' Return disposes adapter and command first.
                    Return dsData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort not wrapped.
            Throw
        Catch ex As System.Exception
            ' Wrapped failure with InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Function

#Region "Fill Overload 2"
    ''' <summary>
    ''' Retrieves all records into the given PalletLocation DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The PalletLocation DataSet to fill.</param>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)

        ' Unlike the GetDataSet family, the Fill subs take no connection or transaction: each
        ' opens and closes its own.
        Try
            'execute the query
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' A new connection built from modGlobals.Connection.PcsConnectionString, not enlisted
            ' in any caller's SqlTransaction, so it cannot join a transaction the caller has open.
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opening explicitly means Fill finds the connection open and leaves it open until
                ' the Close below.
                scConnection.Open()
                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                        scConnection)
                    ' Same 30-second limit as everywhere else in this class.
                    scCommand.CommandTimeout = 30

                    ' The adapter is disposed before the connection closes.
                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        ' Rows go into the caller's DataSet under the table name "PalletLocation":
                        ' the table is added if missing; otherwise rows are appended, or refreshed
                        ' in place where the table has a primary key and a row with the same key
                        ' already exists. Rows absent from this result are not removed.
                        sdaDataAdapter.Fill(dsDataSet, "PalletLocation")

                    End Using
                End Using
                ' Close runs only when Fill succeeds; on an exception the Using block's Dispose
                ' still closes the connection.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through.
            Throw
        Catch ex As System.Exception
            ' Other failures become ApplicationException with the original as InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.Fill: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Fill Overload 4"
    ''' <summary>
    ''' Retrieves all records in the specified order
    ''' into the given PalletLocation DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The PalletLocation DataSet to fill.</param>
    ''' <param name="strOrderBy">The ORDER BY expression.</param>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)

        ' The sort check's ArgumentException is inside this Try and so reaches the caller wrapped.
        Try
            ' Validation happens before any connection is opened, so a rejected sort expression
            ' costs no database round trip.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
            'execute the query
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation] " & _
                    "ORDER BY " & OrderByTerm(strOrderBy)
            ' Own connection, independent of any caller transaction.
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened here so Fill keeps it open for the single query.
                scConnection.Open()
                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                        scConnection)
                    ' Timeout in seconds.
                    scCommand.CommandTimeout = 30

                    ' Adapter scoped to this one query.
                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        ' With a primary key on the target table, existing rows are refreshed in
                        ' place rather than reordered, so the ORDER BY only decides the position
                        ' of newly added rows.
                        sdaDataAdapter.Fill(dsDataSet, "PalletLocation")

                    End Using
                End Using
                ' Explicit close on success; Dispose covers the failure path.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Not wrapped.
            Throw
        Catch ex As System.Exception
            ' Wrapped with InnerException kept.
            Throw New System.ApplicationException("clsDbPalletLocation.Fill: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Sub
#End Region


#Region "Fill Overload 3"
    ''' <summary>
    ''' Retrieves records based on the specified criteria 
    ''' into the given PalletLocation DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The PalletLocation DataSet to fill.</param>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter)

        ' Any '@' error or SQL failure is wrapped by the catch below.
        Try
            'create the where clause
            Dim aList As New System.Collections.Generic.List(Of String)
            ' Base query without a WHERE clause.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' Equality conditions built from the parameter names, as in GetDataSet.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' The name is used as the SQL placeholder, so it must carry the '@' prefix.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Example: "@fldPalletLocationID" becomes "[fldPalletLocationID] =
                ' @fldPalletLocationID".
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' No parameters fills the DataSet with the whole table.
            If (aList.Count > 0) Then
                ' All conditions must hold, since they are joined with AND.
                strSql &= " WHERE " & System.String.Join(" AND ", aList.ToArray)
            End If

            'execute the query
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened before Fill so the connection stays open until the explicit Close.
                scConnection.Open()
                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                        scConnection)
                    ' 30-second limit.
                    scCommand.CommandTimeout = 30
                    ' The parameter objects are attached to this command; each can belong to only
                    ' one command's collection at a time.
                    scCommand.Parameters.AddRange(aspParams)
                    ' One adapter for this fill.
                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        ' Rows merge into the caller's "PalletLocation" table under the same
                        ' append-or-refresh rule as the unfiltered Fill.
                        sdaDataAdapter.Fill(dsDataSet, "PalletLocation")

                    End Using
                End Using
                ' Closed here on success, by Dispose otherwise.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort passes through.
            Throw
        Catch ex As System.Exception
            ' Wrapped with the cause kept.
            Throw New System.ApplicationException("clsDbPalletLocation.Fill: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Fill Overload 4"
    ''' <summary>
    ''' Retrieves records based on the specified criteria 
    ''' in the specified order into the given PalletLocation DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The PalletLocation DataSet to fill.</param>
    ''' <param name="strOrderBy">The ORDER BY expression.</param>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter)

        ' The checks and the query share this Try, so each failure reaches the caller as
        ' ApplicationException.
        Try
            'create the where clause
            Dim aList As New System.Collections.Generic.List(Of String)
            ' Base query; WHERE and then ORDER BY are appended.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' Equality condition per parameter, no LIKE.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' Placeholder names must start with '@'.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends to form the bracketed column name.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, every row is filled, in the requested order.
            If (aList.Count > 0) Then
                ' Conditions are combined with AND.
                strSql &= " WHERE " & System.String.Join(" AND ", aList.ToArray)
            End If
            ' Checked after the WHERE loop and before the connection opens, so no connection is
            ' used for a bad sort expression.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
            ' Appended after the WHERE clause so the SQL keeps clause order.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'execute the query
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Own connection, opened explicitly.
                scConnection.Open()
                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                        scConnection)
                    ' Timeout in seconds.
                    scCommand.CommandTimeout = 30
                    ' Parameters bound after the SQL text is final.
                    scCommand.Parameters.AddRange(aspParams)
                    ' Adapter for the single query.
                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        ' Rows are appended or refreshed in the caller's "PalletLocation" table.
                        sdaDataAdapter.Fill(dsDataSet, "PalletLocation")

                    End Using
                End Using
                ' Closed on success; Dispose handles errors.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort not wrapped.
            Throw
        Catch ex As System.Exception
            ' Wrapped with InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.Fill: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "Fill Overload 5"
    ''' <summary>
    ''' Retrieves records based on the specified criteria 
    ''' into the given PalletLocation DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The PalletLocation DataSet to fill.</param>
    ''' <remarks>
    ''' Wildcard operators can be embedded into the string parameters.
    ''' </remarks>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter)

        ' Name check and SQL errors are wrapped by the catch below.
        Try
            'create the where clause
            Dim aList As New System.Collections.Generic.List(Of String)
            ' Base query without filter.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' The operator for each parameter depends on its value's runtime type.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' '@' prefix required because the name is the placeholder.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Only String values switch to LIKE; DBNull.Value and all other types keep "=".
                If (TypeOf spParam.Value Is String) Then
                    ' A value such as "%Bay%" on @fldPalletLocationDescription matches any
                    ' description containing "Bay".
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values use an exact comparison.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters gives no WHERE clause and all rows.
            If (aList.Count > 0) Then
                ' LIKE and equality conditions are ANDed together.
                strSql &= " WHERE " & System.String.Join(" AND ", aList.ToArray)
            End If
            'execute the query
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Own connection, not part of any caller transaction.
                scConnection.Open()
                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                        scConnection)
                    ' 30-second limit.
                    scCommand.CommandTimeout = 30
                    ' Attaches the parameter objects that supply the values for both LIKE and "="
                    ' conditions.
                    scCommand.Parameters.AddRange(aspParams)
                    ' Adapter for this query only.
                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        ' Fills the caller's DataSet under "PalletLocation", appending or
                        ' refreshing rows.
                        sdaDataAdapter.Fill(dsDataSet, "PalletLocation")

                    End Using
                End Using
                ' Explicit close on the success path.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort passes through.
            Throw
        Catch ex As System.Exception
            ' Wrapped with the cause kept.
            Throw New System.ApplicationException("clsDbPalletLocation.Fill: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "Fill Overload 6"
    ''' <summary>
    ''' Retrieves records based on the specified criteria 
    ''' in the specified order into the given PalletLocation DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The PalletLocation DataSet to fill.</param>
    ''' <param name="strOrderBy">The ORDER BY expression.</param>
    ''' <remarks>
    ''' Wildcard operators can be embedded into the string parameters.
    ''' </remarks>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter)

        ' All failures below are rewrapped as ApplicationException.
        Try
            'create the where clause
            Dim aList As New System.Collections.Generic.List(Of String)
            ' Base query, extended with WHERE then ORDER BY.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' Per-parameter condition with the operator chosen by value type.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' Rejects names that could not serve as SQL placeholders.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values become LIKE patterns.
                If (TypeOf spParam.Value Is String) Then
                    ' Wildcards in the value apply only on this branch.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Everything that is not a String is compared with "=".
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters leaves only the ORDER BY.
            If (aList.Count > 0) Then
                ' ANDed conditions.
                strSql &= " WHERE " & System.String.Join(" AND ", aList.ToArray)
            End If
            ' A Nothing sort expression bypasses the regex; anything else must match
            ' SortListOrBlankPattern. This runs before the connection is opened.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New System.ArgumentException("Invalid sort expression.", "strOrderBy")
            ' ORDER BY text comes from OrderByTerm and follows any WHERE clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'execute the query
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Own connection opened explicitly.
                scConnection.Open()
                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                        scConnection)
                    ' Timeout in seconds.
                    scCommand.CommandTimeout = 30
                    ' Binds the caller's parameters to the placeholders.
                    scCommand.Parameters.AddRange(aspParams)
                    ' Single-use adapter.
                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        ' Merges into the caller's "PalletLocation" table by the usual Fill rules.
                        sdaDataAdapter.Fill(dsDataSet, "PalletLocation")

                    End Using
                End Using
                ' Closed on success; Dispose on failure.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Not wrapped.
            Throw
        Catch ex As System.Exception
            ' Wrapped with InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.Fill: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Sub
#End Region


#Region "Fill Overload 7"
    ''' <summary>
    ''' Retrieves records based on the Primary Key value(s) 
    ''' into the given PalletLocation DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">The PalletLocation DataSet to fill.</param>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal lngfldPalletLocationID As Int64)

        ' Only connection or query failures can occur here; there is no name or sort check to
        ' fail.
        Try
            'execute the query
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation] " & _
                    "WHERE [fldPalletLocationID] = @fldPalletLocationID"
            ' Own connection from the shared connection string.
            Using scConnection As New System.Data.SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Opened explicitly before the Fill.
                scConnection.Open()
                Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                        scConnection)
                    ' 30-second limit.
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument, so the key is sent
                    ' as a BIGINT parameter; the placeholder name matches the one fixed in the SQL
                    ' text.
                    scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)
                    ' Adapter for the key lookup.
                    Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                        ' An ID with no matching row adds nothing to the caller's DataSet and
                        ' raises no error.
                        sdaDataAdapter.Fill(dsDataSet, "PalletLocation")

                    End Using
                End Using
                ' Closed on success.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort passes through.
            Throw
        Catch ex As System.Exception
            ' Wrapped with the cause kept.
            Throw New System.ApplicationException("clsDbPalletLocation.Fill: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Sub
#End Region

#Region "GetDataSet Overload 3"
    ''' <summary>
    ''' Retrieves records based on the Primary Key value(s) 
    ''' and returns the Database Access Object wrapped in the 
    ''' PalletLocation DataSet object.
    ''' </summary>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use.</param>
    ''' <returns>Returns a PalletLocation data access object.</returns>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldPalletLocationID As Int64) As clsDsPalletLocation

        ' Same key lookup as Fill by ID, but on the caller's connection and transaction and
        ' returning a new DataSet.
        Try
            'execute the query
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation] " & _
                    "WHERE [fldPalletLocationID] = @fldPalletLocationID"
            ' Runs inside the caller's transaction, so it can see rows that transaction has
            ' written but not yet committed.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                    scConnection, stTransaction)
                ' Timeout in seconds.
                scCommand.CommandTimeout = 30
                ' Int64 argument bound as a BIGINT parameter.
                scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)
                ' Fill opens the connection only if it is closed.
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' New typed DataSet for the result.
                    Dim dsData As New clsDsPalletLocation
                    sdaDataAdapter.Fill(dsData, "PalletLocation")
                    ' An unknown ID returns a DataSet whose table has no rows.
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort not wrapped.
            Throw
        Catch ex As System.Exception
            ' Wrapped with InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.GetDataSet: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Function
#End Region

#Region "GetRecord Overload 1"
    ''' <summary>
    ''' Retrieves a record based on the Primary Key value(s) 
    ''' and returns the Database Access Object wrapped in the 
    ''' PalletLocation DataSet object.
    ''' </summary>
    ''' <param name="scConnection">The <c>SqlConnection</c> to use.</param>
    ''' <param name="stTransaction">The <c>SqlTransaction</c> to use.</param>
    ''' <returns>Returns a PalletLocation data access object.</returns>
    ''' <exception cref="System.ApplicationException">Thrown when 
    ''' an error occurs during execution of the query.</exception>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As System.Data.SqlClient.SqlTransaction, ByVal lngfldPalletLocationID As Int64) As clsDsPalletLocation

        ' Runs the same key query as GetDataSet with an ID; the row count is not checked, so
        ' callers must handle an empty table.
        Try
            'execute the query
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation] " & _
                    "WHERE [fldPalletLocationID] = @fldPalletLocationID"
            ' Caller's connection and transaction; neither is opened or closed here.
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                    scConnection, stTransaction)
                ' 30-second limit.
                scCommand.CommandTimeout = 30
                ' The key is bound as a typed parameter, never spliced into the SQL text.
                scCommand.Parameters.AddWithValue("@fldPalletLocationID", lngfldPalletLocationID)
                ' Adapter for the lookup.
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Fresh DataSet each call.
                    Dim dsData As New clsDsPalletLocation
                    sdaDataAdapter.Fill(dsData, "PalletLocation")
                    ' At most the rows matching the ID are returned, and none if the ID is
                    ' unknown.
                    Return dsData
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort passes through.
            Throw
        Catch ex As System.Exception
            ' Wrapped with the original as InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.GetRecord: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Equality lookup on any set of columns named by the parameters, on the caller's connection
    ''' and transaction; it returns every matching row, not only one.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPalletLocation

        ' Name check and SQL errors are wrapped by the catch below.
        Try
            'create the where clause
            Dim aList As New System.Collections.Generic.List(Of String)
            ' Base query without filter.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' One equality condition per parameter.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' Rejects names lacking the '@' placeholder prefix.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with '@' trimmed from both ends.
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the whole table is returned, not a single record.
            If (aList.Count > 0) Then
                ' ANDed conditions.
                strSql &= " WHERE " & System.String.Join(" AND ", aList.ToArray)
            End If

            'execute the query
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                    scConnection, stTransaction)
                ' Timeout in seconds.
                scCommand.CommandTimeout = 30
                ' Binds the caller's parameter objects; each must not already belong to another
                ' command's collection.
                scCommand.Parameters.AddRange(aspParams)
                ' Runs within the caller's transaction.
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Fresh DataSet.
                    Dim dsData As New clsDsPalletLocation
                    sdaDataAdapter.Fill(dsData, "PalletLocation")
                    ' Adapter and command are disposed before the DataSet is returned.
                    Return dsData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort not wrapped.
            Throw
        Catch ex As System.Exception
            ' Wrapped with InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.GetRecord: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Function
    ''' <summary>
    ''' Like GetRecord with parameters, but string values are matched with LIKE, so a pattern can
    ''' match many rows.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
            ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
            ParamArray ByVal aspParams() As System.Data.SqlClient.SqlParameter) As clsDsPalletLocation

        ' Failures are wrapped by the catch at the end.
        Try
            'create the where clause
            Dim aList As New System.Collections.Generic.List(Of String)
            ' Base query without a WHERE clause.
            Dim strSql As String = "SELECT [fldPalletLocationID], " & _
                    "[fldPalletLocationDescription], " & _
                    "[fldPalletLocationActive] " & _
                    "FROM [PalletLocation]"
            ' Chooses the operator per parameter from its value's runtime type.
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' The '@' prefix is needed for the name to work as a placeholder.
                If (spParam.ParameterName.StartsWith("@") = False) Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' String values get LIKE; all other values, including DBNull.Value, get "=".
                If (TypeOf spParam.Value Is String) Then
                    ' Wildcards in a string value widen the match.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values use exact equality.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters returns the full table.
            If (aList.Count > 0) Then
                ' All conditions joined with AND.
                strSql &= " WHERE " & System.String.Join(" AND ", aList.ToArray)
            End If

            'execute the query
            Using scCommand As New System.Data.SqlClient.SqlCommand(strSql, _
                    scConnection, stTransaction)
                ' 30-second limit.
                scCommand.CommandTimeout = 30
                ' Attaches the caller's parameters to this command.
                scCommand.Parameters.AddRange(aspParams)
                ' Uses the caller's transaction through the command.
                Using sdaDataAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' New typed DataSet.
                    Dim dsData As New clsDsPalletLocation
                    sdaDataAdapter.Fill(dsData, "PalletLocation")
                    ' May hold any number of rows, including none.
                    Return dsData
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread abort passes through.
            Throw
        Catch ex As System.Exception
            ' Wrapped with the original as InnerException.
            Throw New System.ApplicationException("clsDbPalletLocation.GetRecord: Error retrieving data from table ""PalletLocation"": " & ex.Message, ex)
        End Try

    End Function
End Class
