' Reads rows of the TransactionState table over a caller-supplied SqlConnection and returns them
' either in a typed table (clsDtTransactionState) or in a typed data set (clsDsTransactionState).
' Every reader follows the same path. It builds one SELECT of the same three columns, then adds a
' WHERE clause taken either from the key argument or from caller SqlParameters, where each
' parameter name without its '@' names the column it filters. It may then append an ORDER BY
' string that has passed CheckOrderBy, and finally fills the result with a SqlDataAdapter. The
' connection is never opened, closed or disposed here, so its lifetime stays with the caller. Any
' failure other than a thread abort comes back as an ApplicationException that carries the
' original exception as its inner exception.
Option Explicit On
Option Strict On

Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransactionState
#Region " Select Methods "

#Region " GetDataTable "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data table with data from TransactionState table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <returns>data table</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtTransactionState

        ' Declared outside the Try so it can be returned after the Using blocks; any exception
        ' leaves the method by a Throw, so the Return is reached only after a completed Fill.
        Dim dtTransactionState As clsDtTransactionState
        Try
            ' No WHERE and no ORDER BY, so every row comes back in whatever order the server
            ' chooses; the three columns must line up with the columns of the typed table being
            ' filled.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' The Using blocks dispose the command and the adapter even when Fill throws; the
            ' connection itself belongs to the caller and is left undisposed.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' 30 seconds, the same as the SqlCommand default, set explicitly so every reader
                ' in this class waits the same time.
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTransactionState = New clsDtTransactionState()
                    ' Fill opens a closed connection and closes it again afterwards, but leaves an
                    ' already open connection open, so callers can use either state.
                    sdaAdapter.Fill(dtTransactionState)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that an abort is not turned into the ApplicationException
            ' below; the Catch for the general Exception would otherwise match it first.
            Throw
        Catch exError As Exception
            ' The message names the method and the table and appends the original message; the
            ' original exception is kept as the inner exception so its stack trace survives.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' A query that matches nothing still returns a table, with zero rows rather than Nothing.
        Return dtTransactionState

    End Function
#End Region
#Region " GetDataTableSort "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data table with data from TransactionState table
    ''' </summary>
    ''' <param name="strOrderBy">sort order</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <returns>data table</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsDtTransactionState

        ' Stays unassigned until the SQL text is built and checked, so a rejected sort order
        ' throws before any table is created.
        Dim dtTransactionState As clsDtTransactionState
        Try
            ' CheckOrderBy runs while the string is built, inside the Try; a rejected sort order
            ' therefore reaches the caller wrapped by the Catch below, for example with the
            ' message ending in "Invalid sort order: fldTransactionStateID;".
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState] ORDER BY " & CheckOrderBy(strOrderBy)
            ' The sort text is part of the command text and is not a parameter, which is why it
            ' must pass CheckOrderBy before it gets here.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTransactionState = New clsDtTransactionState()
                    ' The rows arrive in the order given by the ORDER BY clause, for example
                    ' "fldTransactionStateDescription DESC" gives descriptions from Z to A.
                    sdaAdapter.Fill(dtTransactionState)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in every reader of this class.
            Throw
        Catch exError As Exception
            ' Wraps both database errors and a rejected sort order, keeping the cause as the inner
            ' exception.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Zero matching rows give an empty typed table, not Nothing.
        Return dtTransactionState

    End Function
#End Region
#Region " GetDataTable with Sql Parameters "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data table with data from TransactionState table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="aspParams">list of parameters</param>
    ''' <returns>data table</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionState

        Dim dtTransactionState As clsDtTransactionState
        Try
            ' Holds one predicate per parameter; the predicates are combined into a WHERE clause
            ' only when at least one is present.
            Dim listWhere As New List(Of String)
            ' Without parameters this SQL text is sent unchanged, so an empty ParamArray returns
            ' every row, just as the overload without parameters does.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' Each parameter serves twice, once as the column name in the SQL text and once as the
            ' bound value, so the parameter name must be the column name preceded by '@'.
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' is rejected before any SQL is sent; the Throw lands in this
                ' method's own Catch and is wrapped again.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name. For example,
                    ' "@fldTransactionStateActive" gives "[fldTransactionStateActive] =
                    ' @fldTransactionStateActive". A value of DBNull.Value matches no rows,
                    ' because a comparison with NULL using "=" is never true in SQL.
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                ' Join uses " AND ", so a row must satisfy every condition. For example, two
                ' parameters give " WHERE [fldTransactionStateID] = @fldTransactionStateID AND
                ' [fldTransactionStateActive] = @fldTransactionStateActive".
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are added, not copies; a SqlParameter that
                ' already belongs to another command's parameter collection makes AddRange throw,
                ' and that error is wrapped below.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTransactionState = New clsDtTransactionState()
                    ' The parameters bound here supply the values for the placeholders written
                    ' into the WHERE clause above.
                    sdaAdapter.Fill(dtTransactionState)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through without wrapping.
            Throw
        Catch exError As Exception
            ' Covers a parameter name without '@', an unknown column name and any failure reported
            ' by the server.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' No matching rows give an empty typed table.
        Return dtTransactionState

    End Function
#End Region
#Region " GetDataTableSort with Sql Parameters "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data table with data from TransactionState table
    ''' </summary>
    ''' <param name="strOrderBy">sort order</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="aspParams">list of parameters</param>
    ''' <returns>data table</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionState

        Dim dtTransactionState As clsDtTransactionState
        Try
            ' Collects the equality predicates, which must be joined before the ORDER BY is
            ' appended.
            Dim listWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' An empty ParamArray produces no WHERE clause, and all rows come back sorted.
            For Each spParam As SqlParameter In aspParams
                ' The name check runs for every parameter before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The predicate has the form "[column] = @column", the same as in the unsorted
                    ' overload.
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                ' Predicates are joined with AND, so every supplied condition must hold.
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause because SQL requires WHERE to come before ORDER BY.
            ' For example, one parameter plus "fldTransactionStateID DESC" gives "... WHERE
            ' [fldTransactionStateActive] = @fldTransactionStateActive ORDER BY " followed by
            ' CheckOrderBy's result.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The values bound here come from the same parameter objects whose names built the
                ' WHERE clause.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTransactionState = New clsDtTransactionState()
                    sdaAdapter.Fill(dtTransactionState)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' A rejected sort order and a rejected parameter name both come back through this
            ' wrapper.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        Return dtTransactionState

    End Function
#End Region
#Region " GetDataTableLike "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data table with data from TransactionState table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="aspParams">list of parameters</param>
    ''' <returns>data table</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionState

        Dim dtTransactionState As clsDtTransactionState
        Try
            ' Collects predicates that compare either with LIKE or with "=", depending on each
            ' parameter's value.
            Dim listWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' With no parameters the query returns every row.
            For Each spParam As SqlParameter In aspParams
                ' This If has no Else; the Throw leaves the loop, so the comparison choice below
                ' only runs for names that start with '@'.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType; a Nothing value is not a String and therefore gets "=".
                If TypeOf (spParam.Value) Is String Then
                    ' The caller supplies any wildcards. For example, Value "Clos%" on
                    ' "@fldTransactionStateDescription" matches every description that starts with
                    ' "Clos", while a string without '%' or '_' behaves much like an equality
                    ' test.
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings, such as a Long ID or a Boolean flag, are
                    ' compared exactly, for example "[fldTransactionStateID] =
                    ' @fldTransactionStateID".
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                ' LIKE and "=" predicates are combined with AND, so a row must match all of them.
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The parameters are bound as they are; LIKE only changes the operator in the SQL
                ' text, not the value.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTransactionState = New clsDtTransactionState()
                    sdaAdapter.Fill(dtTransactionState)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' Wraps name errors and database errors with the original exception kept as the inner
            ' exception.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' No matches give an empty typed table.
        Return dtTransactionState

    End Function
#End Region
#Region " GetDataTableLikeSort "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data table with data from TransactionState table
    ''' </summary>
    ''' <param name="strOrderBy">sort order</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="aspParams">list of parameters</param>
    ''' <returns>data table</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionState

        Dim dtTransactionState As clsDtTransactionState
        Try
            ' The same predicate building as GetDataTableLike, followed by a sort.
            Dim listWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' An empty ParamArray gives all rows, sorted.
            For Each spParam As SqlParameter In aspParams
                ' A bad name throws before any comparison is chosen.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value selects LIKE; any other value, including Nothing, selects "=".
                If TypeOf (spParam.Value) Is String Then
                    ' For example, "%Open%" matches a description that contains "Open" anywhere.
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Exact match for numeric, Boolean and other values that are not strings.
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                ' All predicates are joined with AND.
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' Appended last so that ORDER BY follows the WHERE clause; the text passes
            ' CheckOrderBy first.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The same parameter objects that named the columns provide the values.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTransactionState = New clsDtTransactionState()
                    sdaAdapter.Fill(dtTransactionState)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' Also carries a rejected sort order, since CheckOrderBy runs inside this Try.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' An empty result gives a typed table with zero rows.
        Return dtTransactionState

    End Function
#End Region
#Region " GetDataTable By Primary Key "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data table with data by Primary Key from TransactionState table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <returns>data table</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long) As clsDtTransactionState

        Dim dtTransactionState As clsDtTransactionState
        Try
            ' A fixed, parameterised key filter; the ID is bound as a value and never pasted into
            ' the SQL text.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so @fldTransactionStateID is
                ' sent as a bigint. For example, 7 selects the rows whose ID is 7.
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTransactionState = New clsDtTransactionState()
                    ' An ID that does not exist gives an empty table, not an exception.
                    sdaAdapter.Fill(dtTransactionState)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' Database errors come back wrapped, with the original exception as the inner
            ' exception.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Callers should check the row count before reading a row.
        Return dtTransactionState

    End Function
#End Region
#Region " GetDataTableSort By Primary Key "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data table with data by Primary Key from TransactionState table
    ''' </summary>
    ''' <param name="strOrderBy">sort order</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <returns>data table</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long) As clsDtTransactionState

        Dim dtTransactionState As clsDtTransactionState
        Try
            ' Sorting applies to the rows that match the key filter; CheckOrderBy runs before the
            ' query is sent.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is bound as a bigint, as in the unsorted key lookup.
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTransactionState = New clsDtTransactionState()
                    ' Zero rows are possible when the ID is absent.
                    sdaAdapter.Fill(dtTransactionState)
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' A rejected sort order is wrapped here as well.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Returns the typed table even when it is empty.
        Return dtTransactionState

    End Function
#End Region

#Region " GetDataSet "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data set with data from TransactionState table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <returns>data set</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsTransactionState

        ' Same query as GetDataTable, returned in a typed data set instead of a single table.
        Dim dsTransactionState As clsDsTransactionState
        Try
            ' No filter and no sort, so every row comes back in the server's order.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' The command and the adapter are disposed; the connection is not.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Fill manages the connection state as described for the table readers.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsTransactionState = New clsDsTransactionState()
                    ' The rows go into the data set's table named "TransactionState"; if the set
                    ' has no table of that name, Fill adds one, so callers should read the table
                    ' under that name.
                    sdaAdapter.Fill(dsTransactionState, "TransactionState")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' The data set readers name GetDataSet in their message, keeping the cause as the
            ' inner exception.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' A query with no matches still returns a data set, whose table has zero rows.
        Return dsTransactionState

    End Function
#End Region
#Region " GetDataSetSort "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data set with data from TransactionState table
    ''' </summary>
    ''' <param name="strOrderBy">sort order</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <returns>data set</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection) As clsDsTransactionState

        ' Stays unassigned until the sort order has passed CheckOrderBy.
        Dim dsTransactionState As clsDsTransactionState
        Try
            ' All rows, sorted by a string that CheckOrderBy has accepted.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState] ORDER BY " & CheckOrderBy(strOrderBy)
            ' The sort text is part of the command text, not a parameter.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsTransactionState = New clsDsTransactionState()
                    ' Filled into the "TransactionState" table of the set, as in GetDataSet.
                    sdaAdapter.Fill(dsTransactionState, "TransactionState")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' A rejected sort order reaches the caller through this wrapper.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Returns the filled data set.
        Return dsTransactionState

    End Function
#End Region
#Region " GetDataSet with Sql Parameters "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data set with data from TransactionState table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="aspParams">list of parameters</param>
    ''' <returns>data set</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

        Dim dsTransactionState As clsDsTransactionState
        Try
            ' One "[column] = @column" predicate per parameter.
            Dim listWhere As New List(Of String)
            ' Sent unchanged when no parameters are given, returning every row.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' Every parameter name must be the column name preceded by '@'.
            For Each spParam As SqlParameter In aspParams
                ' The check runs before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, "@fldTransactionStateID" gives "[fldTransactionStateID] =
                    ' @fldTransactionStateID".
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                ' All predicates must hold, since they are joined with AND.
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command; one that is already
                ' attached to another command makes AddRange throw.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsTransactionState = New clsDsTransactionState()
                    ' Rows go into the "TransactionState" table of the set.
                    sdaAdapter.Fill(dsTransactionState, "TransactionState")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' Wraps name errors and database errors.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Returns the data set even when no rows match.
        Return dsTransactionState

    End Function
#End Region
#Region " GetDataSetSort with Sql Parameters "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data set with data from TransactionState table
    ''' </summary>
    ''' <param name="strOrderBy">sort order</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="aspParams">list of parameters</param>
    ''' <returns>data set</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

        Dim dsTransactionState As clsDsTransactionState
        Try
            ' Predicates are collected first because the WHERE clause must come before the ORDER
            ' BY.
            Dim listWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' No parameters means no WHERE clause, and all rows come back sorted.
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' throws and is wrapped by the Catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Each predicate compares with "=".
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                ' Predicates are joined with AND.
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' Appended only after the WHERE clause is complete, using the string CheckOrderBy
            ' returns.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Binds the values for the placeholders written above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsTransactionState = New clsDsTransactionState()
                    ' Filled into the "TransactionState" table.
                    sdaAdapter.Fill(dsTransactionState, "TransactionState")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' Carries rejected names, rejected sort orders and database errors.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Returns the data set.
        Return dsTransactionState

    End Function
#End Region
#Region " GetDataSetLike "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data set with data from TransactionState table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="aspParams">list of parameters</param>
    ''' <returns>data set</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

        Dim dsTransactionState As clsDsTransactionState
        Try
            ' Predicates use LIKE or "=", depending on each value's runtime type.
            Dim listWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' Runs once per parameter; an empty ParamArray returns every row.
            For Each spParam As SqlParameter In aspParams
                ' A failed name check throws at once, before any comparison is chosen.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value selects LIKE; Nothing and values that are not strings select "=".
                If TypeOf (spParam.Value) Is String Then
                    ' The caller puts '%' or '_' into the value to match a pattern.
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Exact comparison for values such as IDs and flags.
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                ' All conditions are combined with AND.
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The same parameter objects provide both the names and the values.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsTransactionState = New clsDsTransactionState()
                    ' Filled into the "TransactionState" table of the set.
                    sdaAdapter.Fill(dsTransactionState, "TransactionState")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' Wrapped with the original exception kept as the inner exception.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Returns the data set.
        Return dsTransactionState

    End Function
#End Region
#Region " GetDataSetLikeSort "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data set with data from TransactionState table
    ''' </summary>
    ''' <param name="strOrderBy">sort order</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <param name="aspParams">list of parameters</param>
    ''' <returns>data set</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

        Dim dsTransactionState As clsDsTransactionState
        Try
            ' The same pattern-aware predicate building as GetDataSetLike, followed by a sort.
            Dim listWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState]"
            ' No parameters means all rows, sorted.
            For Each spParam As SqlParameter In aspParams
                ' Names must start with '@'.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The runtime type of the value decides between LIKE and "=".
                If TypeOf (spParam.Value) Is String Then
                    ' String values are matched as patterns.
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Other values are matched exactly.
                    listWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If listWhere.Count > 0 Then
                ' Predicates are joined with AND.
                strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")
            End If
            ' The ORDER BY must follow the WHERE clause; its text has passed CheckOrderBy.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Binds the caller's parameters to the command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsTransactionState = New clsDsTransactionState()
                    ' Filled into the "TransactionState" table.
                    sdaAdapter.Fill(dsTransactionState, "TransactionState")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' Also covers a rejected sort order.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Returns the data set.
        Return dsTransactionState

    End Function
#End Region
#Region " GetDataSet By Primary Key "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data set with data by Primary Key from TransactionState table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <returns>data set</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long) As clsDsTransactionState

        Dim dsTransactionState As clsDsTransactionState
        Try
            ' A parameterised key lookup, returned in a data set.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The Long is bound as a bigint.
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsTransactionState = New clsDsTransactionState()
                    ' An unknown ID leaves the "TransactionState" table with zero rows.
                    sdaAdapter.Fill(dsTransactionState, "TransactionState")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' Database errors are wrapped.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Returns the data set even when it holds no rows.
        Return dsTransactionState

    End Function
#End Region
#Region " GetDataSetSort By Primary Key "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data set with data by Primary Key from TransactionState table
    ''' </summary>
    ''' <param name="strOrderBy">sort order</param>
    ''' <param name="scConnection">sql connection</param>
    ''' <returns>data set</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long) As clsDsTransactionState

        Dim dsTransactionState As clsDsTransactionState
        Try
            ' A key lookup with a checked sort order appended.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The key is bound as a value, never as text.
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsTransactionState = New clsDsTransactionState()
                    ' Filled into the "TransactionState" table.
                    sdaAdapter.Fill(dsTransactionState, "TransactionState")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' A rejected sort order is wrapped here.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try
        ' Returns the data set.
        Return dsTransactionState

    End Function
#End Region

#End Region

#Region " Other Methods "

#Region " GetRecord "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fill data set with data from TransactionState table
    ''' </summary>
    ''' <param name="scConnection">sql connection</param>
    ''' <returns>data set</returns>
    ''' <history>
    ''' 	[Auto-generated]	1/31/2011
    ''' </history>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long) As clsDsTransactionState

        ' Same SQL, binding and fill as the key overload of GetDataSet; only the method name in
        ' the error message differs.
        Dim clRtn As clsDsTransactionState
        Try
            ' At most the rows whose ID equals the argument.
            Dim strSQL As String = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                   "FROM [TransactionState] WHERE [fldTransactionStateID] = @fldTransactionStateID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The Long argument is bound as a bigint.
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    clRtn = New clsDsTransactionState()
                    ' An absent ID gives an empty "TransactionState" table, not Nothing and not an
                    ' exception.
                    sdaAdapter.Fill(clRtn, "TransactionState")
                End Using
            End Using
        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch exError As Exception
            ' The message names GetRecord, so failures can be told apart from those of GetDataSet.
            Throw New ApplicationException( _
                "clsDbTransactionState.GetRecord: Error retrieving data from table ""TransactionState"": " & _
                exError.Message, exError)
        End Try

        ' Callers must check the table's row count before reading a record.
        Return clRtn

    End Function
#End Region

#Region " CheckOrderBy "
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Accept only column names, optionally bracketed or qualified and followed
    ''' by ASC or DESC, as sort order
    ''' </summary>
    ''' <param name="strOrderBy">sort order</param>
    ''' <returns>sort order</returns>
    ''' -----------------------------------------------------------------------------
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        ' Each sort item needs a bracketed name (any characters except ']') or an identifier that
        ' starts with a letter or '_'. It may add one ".name" part and an optional ASC or DESC,
        ' with surrounding spaces allowed. For example, "fldTransactionStateID desc,
        ' [fldTransactionStateDescription]" passes, but "fldTransactionStateID + 1" and "a.b.c"
        ' fail.
        Dim strItemPattern As String = "^\s*(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*)(\s*\.\s*(\[[^\]]+\]|[A-Za-z_][A-Za-z0-9_]*))?(\s+(ASC|DESC))?\s*$"
        ' A Nothing sort order skips the check and leaves the rows unsorted.
        If strOrderBy IsNot Nothing Then
            ' Splitting on every comma means an empty string or a trailing comma yields an empty
            ' item that the pattern rejects; a bracketed name that contains a comma is split in
            ' two and rejected as well.
            For Each strItem As String In strOrderBy.Split(","c)
                ' IgnoreCase lets "asc" and "Desc" through as well as upper case.
                If Not Regex.IsMatch(strItem, strItemPattern, RegexOptions.IgnoreCase) Then
                    ' The message quotes the whole string; callers run this inside their Try, so
                    ' it reaches their caller wrapped once more.
                    Throw New ApplicationException("Invalid sort order: " & strOrderBy)
                End If
            Next
        End If
        ' The checked string, or Nothing, goes to OrderByTerm, and every sorting reader appends
        ' that result after "ORDER BY".
        Return OrderByTerm(strOrderBy)

    End Function
#End Region

#End Region

End Class
