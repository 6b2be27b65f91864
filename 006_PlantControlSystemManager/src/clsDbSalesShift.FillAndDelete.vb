' Reads rows of the SalesShift table into a caller's DataSet, always under the table name
' "SalesShift", and deletes a single row by its fldSalesShiftID. Each read builds one SELECT of
' the same six columns and may add a WHERE clause and then an ORDER BY. The WHERE clause is either
' a fixed match on the ID or one condition per SqlParameter, with the column taken from the
' parameter name. The ORDER BY text is first passed through CheckedOrderBy, and the finished
' command is handed to a SqlDataAdapter. The ID-based FillSort and Delete open and close their own
' connection from Connection.PcsConnectionString; the other methods use the caller's connection,
' some of them inside the caller's transaction. Any failure inside the fill and delete methods,
' apart from a thread abort, reaches the caller as an ApplicationException that wraps the
' original.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSalesShift

    ''' <summary>
    ''' Guards the text that is spliced after ORDER BY, since a sort expression cannot be sent
    ''' as a SqlParameter. Only a comma-separated list of names, each optionally bracketed,
    ''' dotted and followed by ASC or DESC, is accepted. For example,
    ''' "[fldSalesShiftOpenDate] DESC, fldSalesShiftID" passes, while
    ''' anything containing a quote, semicolon, hyphen or parenthesis is rejected.
    ''' </summary>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' Nothing and the empty string skip the pattern test and leave the rows unsorted.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Only a non-empty string that fails the pattern gets here. Every caller runs this
            ' while building its SQL inside its Try, so the caller sees this ArgumentException as
            ' the InnerException of an ApplicationException, raised before any command executes.
            Throw New ArgumentException("Invalid sort expression.")
        End If
        ' Only a null or empty value, or text that matched the pattern, reaches this call.
        Return OrderByTerm(strOrderBy)
    End Function

    ''' <summary>
    ''' Reads the rows whose fldSalesShiftID equals the argument and sorts them. This is the only
    ''' read that needs no connection from the caller, because it opens a fresh one from
    ''' Connection.PcsConnectionString and disposes it before returning.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldSalesShiftID As Long)

        Try
            ' ORDER BY has to come after the WHERE clause. Because CheckedOrderBy runs while this
            ' string is built, a rejected sort string throws before the connection is even
            ' created.
            Dim strSqlString As String = "SELECT " & _
                "[fldSalesShiftID], " & _
                "[fldSalesShiftOpenDate], " & _
                "[fldSalesShiftCloseDate], " & _
                "[fldSalesShiftClosed], " & _
                "[fldSalesShiftComputerName], " & _
                "[fldSalesShiftNote] " & _
                "FROM [SalesShift] " & _
                "WHERE [fldSalesShiftID] = @fldSalesShiftID " & _
                "ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Using disposes the connection even when Fill throws, so the explicit Close below
            ' matters only on the success path.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Because the connection is already open, the adapter uses it as it is instead of
                ' opening and closing it on its own.
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSqlString, scConnection)

                    ' Thirty seconds is also the SqlCommand default. Every command in this file
                    ' sets it explicitly, so changing the wait means editing each method.
                    cmdCommand.CommandTimeout = 30
                    ' AddWithValue infers a bigint parameter from the Long. Its name must match
                    ' the @fldSalesShiftID placeholder in the SQL text character for character.
                    cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                    Using adpAdapter As New SqlDataAdapter(cmdCommand)

                        ' Fill creates the "SalesShift" table if it is missing and otherwise
                        ' appends to it. Existing rows are not cleared, so filling twice
                        ' duplicates rows unless the table has a primary key, in which case rows
                        ' with matching keys are refreshed.
                        adpAdapter.Fill(dsDataSet, "SalesShift")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Rethrowing keeps the abort's own type instead of wrapping it. This Catch must stay
            ' ahead of the general one, because VB takes the first Catch whose type matches.
            Throw
        Catch Ex As Exception
            ' Every read variant, including FillSort and FillLike, uses the "clsDbSalesShift.Fill"
            ' prefix. The original error, such as a SqlException or the sort-expression
            ' ArgumentException, stays available as InnerException.
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    '''<summary>
    '''The Fill method executes a SQL SELECT Command against the current connection object.
    '''</summary>
    '''<remarks>
    '''The SQL that will be executed is:
    ''' <para>SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]</para>
    '''The data will be returned in a table named "SalesShift". 
    '''</remarks>
    '''<param name="dsDataSet">The DataSet in which the "SalesShift" table exists or will be created.</param>
    '''<param name="scConnection">The SqlConnection that will be used.</param>
    '''<exception type="System.ApplicationException">Catch-all Exception handler. If this Exception is caught check the 
    ''' Exception.InnerException property for additional information.</exception>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' Reads every row, unfiltered and unsorted, using the connection the caller passes in. The
        ' caller remains responsible for closing and disposing that connection.
        Try
            Dim strSqlString As String = "SELECT " & _
                "[fldSalesShiftID], " & _
                "[fldSalesShiftOpenDate], " & _
                "[fldSalesShiftCloseDate], " & _
                "[fldSalesShiftClosed], " & _
                "[fldSalesShiftComputerName], " & _
                "[fldSalesShiftNote] " & _
                "FROM [SalesShift]"

            ' No transaction is attached here. If the caller's connection has a pending local
            ' transaction, SqlClient refuses to execute the command, and the overloads that take a
            ' SqlTransaction must be used instead.
            Using cmdCommand As New SqlCommand(strSqlString, scConnection)

                cmdCommand.CommandTimeout = 30
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    ' If the caller's connection is closed, the adapter opens it for the fill and
                    ' closes it again. If it is already open, it is left open.
                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped; see the ID-based FillSort.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same query as Fill(dsDataSet, scConnection), with the checked sort string appended. It uses
    ''' the caller's connection and no transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        Try
            Dim strSqlString As String = "SELECT " & _
                "[fldSalesShiftID], " & _
                "[fldSalesShiftOpenDate], " & _
                "[fldSalesShiftCloseDate], " & _
                "[fldSalesShiftClosed], " & _
                "[fldSalesShiftComputerName], " & _
                "[fldSalesShiftNote] " & _
                "FROM [SalesShift] ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSqlString, scConnection)

                cmdCommand.CommandTimeout = 30
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    '''<summary>
    '''The Fill method executes a SQL SELECT Command against the current connection object.
    '''</summary>
    '''<remarks>
    '''The SQL that will be executed is:
    ''' <para>SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] WHERE [fldName] = @fldName AND ...</para>
    '''The data will be returned in a table named "SalesShift". 
    '''</remarks>
    '''<param name="dsDataSet">The DataSet in which the "SalesShift" table exists or will be created.</param>
    '''<param name="scConnection">The SqlConnection that will be used.</param>
    '''<param name="aspParams">An array of parameters.</param>
    '''<exception type="System.ApplicationException">Catch-all Exception handler. If this Exception is caught check the 
    ''' Exception.InnerException property for additional information.</exception>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Builds one equality condition per supplied parameter and joins them with AND. For
        ' example, @fldSalesShiftClosed = False and @fldSalesShiftComputerName = "TILL1" produce
        ' WHERE [fldSalesShiftClosed] = @fldSalesShiftClosed AND [fldSalesShiftComputerName] =
        ' @fldSalesShiftComputerName, so only rows meeting both conditions are read.
        Try
            Dim strSqlString As String
            Dim spParameter As SqlParameter
            Dim lstrWhereClauses As New List(Of String)

            strSqlString = "SELECT " & _
                "[fldSalesShiftID], " & _
                "[fldSalesShiftOpenDate], " & _
                "[fldSalesShiftCloseDate], " & _
                "[fldSalesShiftClosed], " & _
                "[fldSalesShiftComputerName], " & _
                "[fldSalesShiftNote] " & _
                "FROM [SalesShift]"

            ' If the call supplies no parameters, the ParamArray is an empty array, the loop is
            ' skipped and every row is read. Passing Nothing explicitly instead makes For Each
            ' throw, and that error is wrapped below.
            For Each spParameter In aspParams
                ' A null array element or a null ParameterName throws NullReferenceException at
                ' this point. The ApplicationException thrown for a missing '@' is itself caught
                ' by the general Catch and wrapped a second time, so the caller finds it as
                ' InnerException.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' Trim strips '@' from both ends of the name, so "@fldSalesShiftNote" becomes
                    ' the column [fldSalesShiftNote]. A name that is not a real column compiles
                    ' here but fails at Fill with a wrapped SqlException.
                    lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                ' The clause is added only when at least one condition exists, so an empty
                ' parameter list never leaves a dangling WHERE.
                strSqlString &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSqlString, scConnection)

                cmdCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to the command. The
                ' placeholders in the text were taken from these same names, so each placeholder
                ' has a bound value.
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the parameter filter of Fill(ds, conn, params) with a checked sort. It uses the
    ''' caller's connection and no transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlString As String
            Dim spParameter As SqlParameter
            Dim lstrWhereClauses As New List(Of String)

            strSqlString = "SELECT " & _
                "[fldSalesShiftID], " & _
                "[fldSalesShiftOpenDate], " & _
                "[fldSalesShiftCloseDate], " & _
                "[fldSalesShiftClosed], " & _
                "[fldSalesShiftComputerName], " & _
                "[fldSalesShiftNote] " & _
                "FROM [SalesShift]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            ' Appended only after any WHERE clause, because SQL requires that order. With no
            ' parameters the result is just SELECT … FROM [SalesShift] ORDER BY ….
            strSqlString &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSqlString, scConnection)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    '''<summary>
    '''The FillLike method executes a SQL SELECT Command against the current connection object.
    '''</summary>
    '''<remarks>
    '''The SQL that will be executed is:
    ''' <para>SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] WHERE [fldName] LIKE @fldName AND ...</para>
    '''String parameters are compared with LIKE, all others with =.
    '''The data will be returned in a table named "SalesShift". 
    '''</remarks>
    '''<param name="dsDataSet">The DataSet in which the "SalesShift" table exists or will be created.</param>
    '''<param name="scConnection">The SqlConnection that will be used.</param>
    '''<param name="aspParams">An array of parameters.</param>
    '''<exception type="System.ApplicationException">Catch-all Exception handler. If this Exception is caught check the 
    ''' Exception.InnerException property for additional information.</exception>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        ' Like the parameter-based Fill, except that each condition's operator is chosen from the
        ' runtime type of the parameter's Value. For example, a String value "TILL%" on
        ' @fldSalesShiftComputerName gives [fldSalesShiftComputerName] LIKE
        ' @fldSalesShiftComputerName and matches every name beginning with TILL, while a Boolean
        ' on @fldSalesShiftClosed still gives "=".
        Try
            Dim strSqlString As String
            Dim spParameter As SqlParameter
            Dim lstrWhereClauses As New List(Of String)

            strSqlString = "SELECT " & _
                "[fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] " & _
                "FROM [SalesShift]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' The test checks the type of Value, not the declared SqlDbType. A parameter
                    ' typed as NVarChar whose Value is DBNull.Value therefore takes the "="
                    ' branch.
                    If TypeOf spParameter.Value Is String Then
                        ' The pattern characters %, _ and [ ] inside a string value act as LIKE
                        ' wildcards. A string with none of them behaves much like an equality
                        ' test.
                        lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                    Else
                        ' Non-string values such as dates, numbers and Booleans are matched
                        ' exactly, as in Fill.
                        lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                    End If
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSqlString, scConnection)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' FillLike plus a checked ORDER BY appended after the mixed LIKE and "=" conditions, using the
    ''' caller's connection and no transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlString As String
            Dim spParameter As SqlParameter
            Dim lstrWhereClauses As New List(Of String)

            strSqlString = "SELECT " & _
                "[fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] " & _
                "FROM [SalesShift]"

            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    If TypeOf spParameter.Value Is String Then
                        lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                    Else
                        lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                    End If
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            ' ORDER BY has to come after the WHERE clause built above.
            strSqlString &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSqlString, scConnection)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same query as the ID-based FillSort without a sort, but it runs on the caller's connection,
    ''' which the adapter opens and closes only if it arrives closed.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Long)

        Try
            Dim strSqlString As String = "SELECT " & _
                "[fldSalesShiftID], " & _
                "[fldSalesShiftOpenDate], " & _
                "[fldSalesShiftCloseDate], " & _
                "[fldSalesShiftClosed], " & _
                "[fldSalesShiftComputerName], " & _
                "[fldSalesShiftNote] " & _
                "FROM [SalesShift] " & _
                "WHERE [fldSalesShiftID] = @fldSalesShiftID"

            Using cmdCommand As New SqlCommand(strSqlString, scConnection)

                cmdCommand.CommandTimeout = 30
                ' The placeholder name must match the one in the WHERE text exactly, or SQL Server
                ' reports a missing parameter, which is wrapped below.
                cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sorted form of the ID read, using the caller's connection instead of opening its own as
    ''' the first FillSort does.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Long)

        Try
            Dim strSqlString As String = "SELECT " & _
                "[fldSalesShiftID], " & _
                "[fldSalesShiftOpenDate], " & _
                "[fldSalesShiftCloseDate], " & _
                "[fldSalesShiftClosed], " & _
                "[fldSalesShiftComputerName], " & _
                "[fldSalesShiftNote] " & _
                "FROM [SalesShift] " & _
                "WHERE [fldSalesShiftID] = @fldSalesShiftID " & _
                "ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cmdCommand As New SqlCommand(strSqlString, scConnection)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub


    ''' <summary>
    ''' Reads every row through a command enlisted in the caller's transaction. That transaction
    ''' must belong to scConnection, and the connection must already be open because the transaction
    ''' was started on it.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strSqlString As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]" & _
                " FROM [SalesShift]"
            ' Attaching the transaction lets the read run while a local transaction is pending,
            ' and lets it see that transaction's uncommitted changes.
            Using cmdCommand As New SqlCommand(strSqlString, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    ' The adapter leaves the open connection open, so the caller can keep working
                    ' and later commit or roll back.
                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sorted form of the transaction-bound full read. A rejected sort string throws before the
    ''' command is created, and the transaction stays untouched.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strSqlString As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]" & _
                " FROM [SalesShift] ORDER BY " & CheckedOrderBy(strOrderBy)
            Using cmdCommand As New SqlCommand(strSqlString, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub


    ''' <summary>
    ''' The parameter-to-WHERE construction of Fill(ds, conn, params), run inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlString As String
            Dim spParameter As SqlParameter
            Dim lstrWhereClauses As New List(Of String)

            strSqlString = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]" & _
                " FROM [SalesShift]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' As in the non-transaction overload, the column name comes from the parameter
                    ' name with its '@' characters trimmed.
                    lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSqlString, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                ' Each SqlParameter in the caller's array is added to this command's collection.
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' The transaction-bound equality filter followed by a checked sort.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlString As String
            Dim spParameter As SqlParameter
            Dim lstrWhereClauses As New List(Of String)

            strSqlString = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]" & _
                " FROM [SalesShift]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            ' The sort goes after the filter, and CheckedOrderBy again runs before any SQL reaches
            ' the server.
            strSqlString &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using cmdCommand As New SqlCommand(strSqlString, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub


    ''' <summary>
    ''' The LIKE-or-equals choice of FillLike, inside the caller's transaction.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlString As String
            Dim spParameter As SqlParameter
            Dim lstrWhereClauses As New List(Of String)


            strSqlString = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]" & _
                " FROM [SalesShift]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' Only values that are strings at run time get LIKE; DBNull.Value and
                    ' non-string values get "=".
                    If TypeOf spParameter.Value Is String Then
                        lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                    Else
                        lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                    End If
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strSqlString, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' The transaction-bound FillLike with a checked sort appended after the filter.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSqlString As String
            Dim spParameter As SqlParameter
            Dim lstrWhereClauses As New List(Of String)


            strSqlString = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]" & _
                " FROM [SalesShift]"
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    If TypeOf spParameter.Value Is String Then
                        lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)
                    Else
                        lstrWhereClauses.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                    End If
                End If
            Next
            If lstrWhereClauses.Count > 0 Then
                strSqlString &= " WHERE " & Join(lstrWhereClauses.ToArray, " AND ")
            End If

            ' ORDER BY is appended last so the SQL keeps the order SELECT, FROM, WHERE, ORDER BY.
            strSqlString &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using cmdCommand As New SqlCommand(strSqlString, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                cmdCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the rows for one fldSalesShiftID inside the caller's transaction, so a row that
    ''' transaction inserted but has not committed can be seen.
    ''' </summary>
    Friend Overloads Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Long)

        Try
            Dim strSqlString As String = "SELECT " & _
                "[fldSalesShiftID], " & _
                "[fldSalesShiftOpenDate], " & _
                "[fldSalesShiftCloseDate], " & _
                "[fldSalesShiftClosed], " & _
                "[fldSalesShiftComputerName], " & _
                "[fldSalesShiftNote] " & _
                "FROM [SalesShift] " & _
                "WHERE [fldSalesShiftID] = @fldSalesShiftID"

            Using cmdCommand As New SqlCommand(strSqlString, scConnection, stTransaction)

                cmdCommand.CommandTimeout = 30
                ' The Long is sent as a bigint parameter, so no ID text is spliced into the SQL.
                cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                Using adpAdapter As New SqlDataAdapter(cmdCommand)

                    adpAdapter.Fill(dsDataSet, "SalesShift")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbSalesShift.Fill: Error retrieving data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub
    '''<summary>
    '''The Delete method deletes the record with the given ID from the "SalesShift" table.
    '''</summary>
    ''' <exception type="System.ApplicationException">Catch-all Exception handler. If this Exception is caught check the 
    ''' Exception.InnerException property for additional information.</exception>
    Friend Shared Sub Delete(ByVal lngfldSalesShiftID As Long)

        ' Removes the rows whose fldSalesShiftID equals the argument, using a connection of its
        ' own. Because no transaction is involved, the delete takes effect as soon as the
        ' statement completes.
        Try
            Dim strSQL As String = "DELETE FROM [SalesShift]" & _
                " WHERE [fldSalesShiftID] = @fldSalesShiftID"

            ' Like the ID-based FillSort, this connection is created here and disposed on every
            ' path out of the Using.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)

                    cmdCommand.CommandTimeout = 30
                    cmdCommand.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                    ' The affected-row count is discarded, so an ID that matches no row completes
                    ' silently with nothing deleted.
                    cmdCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, matching every read method.
            Throw
        Catch Ex As Exception
            ' Delete failures use their own "clsDbSalesShift.Delete" prefix and keep the original
            ' error as InnerException. A constraint violation from a referencing table, for
            ' example, would arrive here wrapped.
            Throw New ApplicationException("clsDbSalesShift.Delete: Error deleting data from table ""SalesShift"": " & Ex.Message, Ex)
        End Try
    End Sub

End Class
