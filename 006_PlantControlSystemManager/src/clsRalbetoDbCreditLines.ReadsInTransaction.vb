Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbCreditLines

#Region "Methods"

    ''' <summary>
    ''' Retrieves records from the <b>CreditLines</b> table according to the supplied comparison parameters, returning the records in a populated <see cref="clsRalbetoDsCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="aspParams">Optional. A params array of <see cref="SqlParameter"/> comparison parameters (e.g. WHERE clause parameters). May be omitted to retrieve all records.</param>
    ''' <returns>A populated <see cref="clsRalbetoDsCreditLines"/> data set.</returns>
    ''' <remarks>
    ''' <para>Table columns with <see cref="String"/> data types may be represented by <b>LIKE</b> comparisons, whilst all other 
    ''' columns are represented by <b>=</b> comparisons.</para>
    ''' <para>The boolean AND operator is used to logically combine whenever comparison parameters are supplied.</para>
    ''' <para>If no comparison parameters are supplied, then all records are returned.</para>
    ''' </remarks>
    Friend Shared Function GetRecordLike( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDsCreditLines
        Try
            Dim aWhereClauses As New List(Of String)
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                ' The column name is taken from the parameter name, so each name must be "@"
                ' followed by a CreditLines column. A name without "@" is rejected here, before
                ' any SQL is built. A name that does not match a column fails on the server and is
                ' wrapped below.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' LIKE is chosen by the runtime type of Value, not by the column type. Any
                    ' String value is treated as a pattern, so % and _ in it act as wildcards.
                    ' Numbers, dates and DBNull get an equality test.
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Trim removes every leading and trailing '@' to get the column name. For
                    ' example, "@CreditID" with value 12 gives "[CreditID] = @CreditID".
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters no WHERE clause is added and every row is returned. Otherwise the
            ' clauses are joined with AND, e.g. "WHERE [CreditID] = @CreditID AND [ProductID] LIKE
            ' @ProductID" for a numeric @CreditID and a String @ProductID.
            If aWhereClauses.Count > 0 Then sSQL &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            ' No transaction is given to this command, so SqlClient refuses to run it on a
            ' connection that has a pending local transaction. That failure surfaces as the
            ' ApplicationException below.
            Using scCommand As New SqlCommand(sSQL, scConnection)
                ' Queries that run longer than 15 seconds are cancelled by the client and surface
                ' as the wrapped ApplicationException.
                scCommand.CommandTimeout = 15
                ' A SqlParameter can belong to only one parameter collection, and disposing the
                ' command does not release it. Each call therefore needs parameter objects that
                ' have not been added to another command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The data set is created outside a Using block because it is handed to the
                    ' caller, who owns and disposes it.
                    Dim dsDataSet As New clsRalbetoDsCreditLines
                    ' Rows go into the data set's table named "CreditLines"; a different name
                    ' would fill a different table in the data set.
                    sdaAdapter.Fill(dsDataSet, "CreditLines")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As ThreadAbortException
            ' Thread aborts are rethrown unchanged, so they are not wrapped into an
            ' ApplicationException like other failures.
            Throw
        Catch ex As Exception
            ' The original exception is kept as the inner exception, and its message is appended
            ' so it shows in the outer message.
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetRecord: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the first record, if it exists, from the <b>CreditLines</b> table, returning the record in a <see cref="clsRalbetoDrCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <returns>A populated <see cref="clsRalbetoDrCreditLines"/> object, or Nothing if no record exists.</returns>
    ''' <remarks>
    ''' <para>The <paramref name="stTransaction"/> transaction parameter may be Nothing.</para>
    ''' </remarks>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDrCreditLines
        ' Stays Nothing when the table is empty.
        Dim drDataRow As clsRalbetoDrCreditLines = Nothing
        Try
            ' With no WHERE or ORDER BY clause, the first row returned is whichever row the server
            ' sends first. It is not a defined row when the table holds more than one.
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            ' stTransaction may be Nothing. When the connection has a pending local transaction,
            ' it must be that transaction or SqlClient refuses to run the command.
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsRalbetoDtCreditLines
                        sdaAdapter.Fill(dtDataTable)
                        ' Only the first row is kept and any further rows are discarded.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = DirectCast(dtDataTable.Rows(0), clsRalbetoDrCreditLines)
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return drDataRow
    End Function

    ''' <summary>
    ''' Retrieves the first matching record, if it exists, from the <b>CreditLines</b> table according to the supplied comparison parameters, returning the record in a <see cref="clsRalbetoDrCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <param name="aspParams">A params array of <see cref="SqlParameter"/> comparison parameters (e.g. WHERE clause parameters).</param>
    ''' <returns>A populated <see cref="clsRalbetoDrCreditLines"/> object, or Nothing if no record exists.</returns>
    ''' <remarks>
    ''' <para>The <paramref name="stTransaction"/> transaction parameter may be Nothing.</para>
    ''' <para>Table columns are represented by <b>=</b> comparisons.</para>
    ''' <para>The boolean AND operator is used to logically combine whenever comparison parameters are supplied.</para>
    ''' </remarks>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDrCreditLines
        ' Stays Nothing when no row matches.
        Dim drDataRow As clsRalbetoDrCreditLines = Nothing
        Try
            Dim aWhereClauses As New List(Of String)
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every parameter gets an equality test, including String values, so % and _ in a
                ' String are matched literally here, unlike in GetDataRowLike.
                aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters this reads the whole table and returns its first row, the same as
            ' the overload without parameters.
            If aWhereClauses.Count > 0 Then sSQL &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            ' stTransaction may be Nothing, but it must be the connection's pending transaction
            ' when one exists.
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The parameter objects become owned by this command's collection and cannot be
                ' added to another command afterwards.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsRalbetoDtCreditLines
                        sdaAdapter.Fill(dtDataTable)
                        ' When several rows match, which one comes first is not defined, because
                        ' the query has no ORDER BY.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = DirectCast(dtDataTable.Rows(0), clsRalbetoDrCreditLines)
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return drDataRow
    End Function

    ''' <summary>
    ''' Retrieves the first matching record, if it exists, from the <b>CreditLines</b> table according to the supplied comparison parameters, returning the record in a <see cref="clsRalbetoDrCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <param name="aspParams">A params array of <see cref="SqlParameter"/> comparison parameters (e.g. WHERE clause parameters).</param>
    ''' <returns>A populated <see cref="clsRalbetoDrCreditLines"/> object, or Nothing if no record exists.</returns>
    ''' <remarks>
    ''' <para>The <paramref name="stTransaction"/> transaction parameter may be Nothing.</para>
    ''' <para>Table columns with <see cref="String"/> data types may be represented by <b>LIKE</b> comparisons, whilst all other 
    ''' columns are represented by <b>=</b> comparisons.</para>
    ''' <para>The boolean AND operator is used to logically combine whenever comparison parameters are supplied.</para>
    ''' </remarks>
    Friend Shared Function GetDataRowLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDrCreditLines
        Dim drDataRow As clsRalbetoDrCreditLines = Nothing
        Try
            Dim aWhereClauses As New List(Of String)
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value becomes a LIKE pattern, so "AB%" matches any value starting with
                ' AB. Other values get an equality test.
                If TypeOf spParam.Value Is String Then
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE clause, and the first row of the whole table is
            ' returned.
            If aWhereClauses.Count > 0 Then sSQL &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Each parameter object may be in only one command's collection, so fresh objects
                ' are needed for every call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsRalbetoDtCreditLines
                        sdaAdapter.Fill(dtDataTable)
                        ' Only the first matching row is kept. With wildcard patterns several rows
                        ' may match, and the first is not defined without an ORDER BY.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = DirectCast(dtDataTable.Rows(0), clsRalbetoDrCreditLines)
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return drDataRow
    End Function

    ''' <summary>
    ''' Retrieves a single primary key specified record from the <b>CreditLines</b> table, returning the record in a <see cref="clsRalbetoDrCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <param name="intCreditLineID">The primary key value of the record that is to be retrieved.</param>
    ''' <returns>A populated <see cref="clsRalbetoDrCreditLines"/> object, or Nothing if no record could be retrieved.</returns>
    ''' <remarks>
    ''' <para>Use this routine for primary key reads, instead of the GetDataRow function calls.</para>
    ''' </remarks>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intCreditLineID As Integer _
    ) As clsRalbetoDrCreditLines
        ' Stays Nothing when no row has the requested key.
        Dim drDataRow As clsRalbetoDrCreditLines = Nothing
        Try
            ' The key travels as a parameter and is never joined into the SQL text.
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsRalbetoDtCreditLines
                        sdaAdapter.Fill(dtDataTable)
                        ' Only the first row is kept; Nothing is returned when the key is not
                        ' found.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = DirectCast(dtDataTable.Rows(0), clsRalbetoDrCreditLines)
                    End Using
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataRow: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
        Return drDataRow
    End Function

    ''' <summary>
    ''' Retrieves records from the <b>CreditLines</b> table, returning the records in a populated <see cref="clsRalbetoDtCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <returns>A populated <see cref="clsRalbetoDtCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>The <paramref name="stTransaction"/> transaction parameter may be Nothing.</para>
    ''' <para>All records are returned as an unordered result set.</para>
    ''' <para>Use <see cref="GetDataTableSort(String, SqlConnection, SqlTransaction)"/> if a sort order is required.</para>
    ''' </remarks>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDtCreditLines
        Try
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            ' stTransaction may be Nothing, but it must be the connection's pending transaction
            ' when one exists.
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is not in a Using block because it is returned to the caller, who
                    ' owns it. It is empty when the table has no rows.
                    Dim dtDataTable As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves records from the <b>CreditLines</b> table, returning the records in a populated <see cref="clsRalbetoDtCreditLines"/> object.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order clause (excluding the ORDER BY keywords) (e.g. "MyColumn ASC, AnotherColumn DESC").</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <returns>A populated <see cref="clsRalbetoDtCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>The <paramref name="stTransaction"/> transaction parameter may be Nothing.</para>
    ''' <para>All records are returned as an ordered result set.</para>
    ''' <para>Use <see cref="GetDataTable(SqlConnection, SqlTransaction)"/> if no sort order is required.</para>
    ''' </remarks>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDtCreditLines
        Try
            ' CheckOrderBy runs while the SQL text is built, so an invalid clause throws before
            ' the command is created.
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Returned to the caller, who owns and disposes it.
                    Dim dtDataTable As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves records from the <b>CreditLines</b> table according to the supplied comparison parameters, returning the records in a populated <see cref="clsRalbetoDtCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <param name="aspParams">A params array of <see cref="SqlParameter"/> comparison parameters (e.g. WHERE clause parameters).</param>
    ''' <returns>A populated <see cref="clsRalbetoDtCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>The <paramref name="stTransaction"/> transaction parameter may be Nothing.</para>
    ''' <para>Table columns are represented by <b>=</b> comparisons.</para>
    ''' <para>The boolean AND operator is used to logically combine whenever comparison parameters are supplied.</para>
    ''' <para>All records are returned as an unordered result set.</para>
    ''' <para>Use <see cref="GetDataTableSort(String, SqlConnection, SqlTransaction, SqlParameter())"/> if a sort order is required.</para>
    ''' </remarks>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDtCreditLines
        Try
            Dim aWhereClauses As New List(Of String)
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Every parameter, String or not, gets an equality test, so pattern characters in
                ' a String are literal.
                aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters every row is returned, the same as the overload without
            ' parameters.
            If aWhereClauses.Count > 0 Then sSQL &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Parameter objects already added to another command cannot be added here; pass
                ' new ones for each call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is empty when nothing matches, and is owned by the caller once
                    ' returned.
                    Dim dtDataTable As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves records from the <b>CreditLines</b> table according to the supplied comparison parameters, returning the records in a populated <see cref="clsRalbetoDtCreditLines"/> object.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order clause (excluding the ORDER BY keywords) (e.g. "MyColumn ASC, AnotherColumn DESC").</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <param name="aspParams">A params array of <see cref="SqlParameter"/> comparison parameters (e.g. WHERE clause parameters).</param>
    ''' <returns>A populated <see cref="clsRalbetoDtCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>The <paramref name="stTransaction"/> transaction parameter may be Nothing.</para>
    ''' <para>Table columns are represented by <b>=</b> comparisons.</para>
    ''' <para>The boolean AND operator is used to logically combine whenever comparison parameters are supplied.</para>
    ''' <para>All records are returned as an ordered result set.</para>
    ''' <para>Use <see cref="GetDataTable(SqlConnection, SqlTransaction, SqlParameter())"/> if no sort order is required.</para>
    ''' </remarks>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDtCreditLines
        Try
            Dim aWhereClauses As New List(Of String)
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause must come before ORDER BY in T-SQL, so it is appended first.
            If aWhereClauses.Count > 0 Then sSQL &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            ' The checked sort clause is appended only after the optional WHERE clause, giving
            ' "... WHERE ... ORDER BY ..." or "... ORDER BY ..." when there are no parameters.
            sSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Each parameter object can be in only one command's collection, so new ones are
                ' needed per call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves records from the <b>CreditLines</b> table according to the supplied comparison parameters, returning the records in a populated <see cref="clsRalbetoDtCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <param name="aspParams">A params array of <see cref="SqlParameter"/> comparison parameters (e.g. WHERE clause parameters).</param>
    ''' <returns>A populated <see cref="clsRalbetoDtCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>The <paramref name="stTransaction"/> transaction parameter may be Nothing.</para>
    ''' <para>Table columns with <see cref="String"/> data types may be represented by <b>LIKE</b> comparisons, whilst all other 
    ''' columns are represented by <b>=</b> comparisons.</para>
    ''' <para>The boolean AND operator is used to logically combine whenever comparison parameters are supplied.</para>
    ''' <para>All records are returned as an unordered result set.</para>
    ''' <para>Use <see cref="GetDataTableLikeSort(String, SqlConnection, SqlTransaction, SqlParameter())"/> if a sort order is required.</para>
    ''' </remarks>
    Friend Shared Function GetDataTableLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDtCreditLines
        Try
            Dim aWhereClauses As New List(Of String)
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values become LIKE patterns, where % and _ act as wildcards. All other
                ' values are compared with =.
                If TypeOf spParam.Value Is String Then
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE clause and every row is returned.
            If aWhereClauses.Count > 0 Then sSQL &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Parameter objects must not already belong to another command's collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves records from the <b>CreditLines</b> table according to the supplied comparison parameters, returning the records in a populated <see cref="clsRalbetoDtCreditLines"/> object.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order clause (excluding the ORDER BY keywords) (e.g. "MyColumn ASC, AnotherColumn DESC").</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <param name="aspParams">A params array of <see cref="SqlParameter"/> comparison parameters (e.g. WHERE clause parameters).</param>
    ''' <returns>A populated <see cref="clsRalbetoDtCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>The <paramref name="stTransaction"/> transaction parameter may be Nothing.</para>
    ''' <para>Table columns with <see cref="String"/> data types may be represented by <b>LIKE</b> comparisons, whilst all other 
    ''' columns are represented by <b>=</b> comparisons.</para>
    ''' <para>The boolean AND operator is used to logically combine whenever comparison parameters are supplied.</para>
    ''' <para>All records are returned as an ordered result set.</para>
    ''' <para>Use <see cref="GetDataTableLike(SqlConnection, SqlTransaction, SqlParameter())"/> if no sort order is required.</para>
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
    ) As clsRalbetoDtCreditLines
        Try
            Dim aWhereClauses As New List(Of String)
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values become LIKE patterns; everything else is compared with =.
                If TypeOf spParam.Value Is String Then
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhereClauses.Add("[" & spParam.ParameterName.Trim("@".ToCharArray) & "] = " & spParam.ParameterName)
                End If
            Next
            ' WHERE is built first because ORDER BY must follow it in T-SQL.
            If aWhereClauses.Count > 0 Then sSQL &= " WHERE " & Join(aWhereClauses.ToArray, " AND ")
            ' An invalid sort clause throws here, after the WHERE text is built but before any
            ' command is created.
            sSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The parameter objects become owned by this command and cannot be reused in
                ' another call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the single primary key specified record from the <b>CreditLines</b> table, returning the records in a populated <see cref="clsRalbetoDtCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">Optional. An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <param name="intCreditLineID">The primary key value of the record.</param>
    ''' <returns>A populated <see cref="clsRalbetoDtCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>The all retrieved records have the same primary key value.</para>
    ''' <para>Use <see cref="GetDataTableSort(String, SqlConnection, SqlTransaction, Integer)"/> if a sort order is required.</para>
    ''' <para>Use this routine for primary key reads, instead of the GetDataTable function calls.</para>
    ''' </remarks>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intCreditLineID As Integer _
    ) As clsRalbetoDtCreditLines
        Try
            ' The key is a parameter, so the text of this statement never changes.
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID"
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is empty when the key is not found, and is owned by the caller
                    ' once returned.
                    Dim dtDataTable As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves the single primary key specified record from the <b>CreditLines</b> table, returning the records in a populated <see cref="clsRalbetoDtCreditLines"/> object.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order clause (excluding the ORDER BY keywords) (e.g. "MyColumn ASC, AnotherColumn DESC").</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">Optional. An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <param name="intCreditLineID">The primary key value of the record.</param>
    ''' <returns>A populated <see cref="clsRalbetoDtCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>The all retrieved records have the same primary key value.</para>
    ''' <para>Use <see cref="GetDataTable(SqlConnection, SqlTransaction, Integer)"/> if no sort order is required.</para>
    ''' <para>Use this routine for primary key reads, instead of the GetDataTable function calls.</para>
    ''' </remarks>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intCreditLineID As Integer _
    ) As clsRalbetoDtCreditLines
        Try
            ' The sort clause is checked before the command is created; an invalid one throws and
            ' nothing is sent.
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] WHERE [CreditLineID] = @CreditLineID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                scCommand.Parameters.AddWithValue("@CreditLineID", intCreditLineID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtCreditLines
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataTable: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves records from the <b>CreditLines</b> table, returning the records in a populated <see cref="clsRalbetoDsCreditLines"/> object.
    ''' </summary>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">Optional. An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <returns>A populated <see cref="clsRalbetoDsCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>All records are returned as an unordered result set.</para>
    ''' <para>Use <see cref="GetDataSetSort(String, SqlConnection, SqlTransaction)"/> if a sort order is required.</para>
    ''' </remarks>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDsCreditLines
        Try
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines]"
            ' stTransaction may be Nothing, but it must be the connection's pending transaction
            ' when one exists.
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsCreditLines
                    ' Rows go into the data set's table named "CreditLines", matching the source
                    ' table name.
                    sdaAdapter.Fill(dsDataSet, "CreditLines")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieves records from the <b>CreditLines</b> table, returning the records in a populated <see cref="clsRalbetoDsCreditLines"/> object.
    ''' </summary>
    ''' <param name="strOrderBy">The sort order clause (excluding the ORDER BY keywords) (e.g. "MyColumn ASC, AnotherColumn DESC").</param>
    ''' <param name="scConnection">The <see cref="SqlConnection"/> object to the database, which must be open.</param>
    ''' <param name="stTransaction">Optional. An <see cref="SqlTransaction"/> object under which the command is to run.</param>
    ''' <returns>A populated <see cref="clsRalbetoDsCreditLines"/> object.</returns>
    ''' <remarks>
    ''' <para>All records are returned as an ordered result set.</para>
    ''' <para>Use <see cref="GetDataSet(SqlConnection, SqlTransaction)"/> if no sort order is required.</para>
    ''' </remarks>
    Friend Overloads Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction _
    ) As clsRalbetoDsCreditLines
        Try
            ' CheckOrderBy runs while the SQL text is built, so an invalid clause throws before
            ' the command is created.
            Dim sSQL As String = "SELECT [CreditLineID], [CreditID], [ProductID], [RequestedQuantity], [RequestedLineTotalExTax], [AcceptedQuantity], [AcceptedLineTotalExTax] FROM [CreditLines] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(sSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The data set is returned to the caller, who owns and disposes it.
                    Dim dsDataSet As New clsRalbetoDsCreditLines
                    ' Rows go into the data set's table named "CreditLines"; a different name
                    ' would fill a different table.
                    sdaAdapter.Fill(dsDataSet, "CreditLines")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbCreditLines.GetDataSet: Error retrieving data from table ""CreditLines"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
