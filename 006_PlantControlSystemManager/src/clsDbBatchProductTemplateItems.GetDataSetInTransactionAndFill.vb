' Reads rows of the BatchProductTemplateItems table into datasets, either inside a caller's
' connection and transaction (the GetDataSet and GetRecord families) or over a new connection
' built from Connection.PcsConnectionString (the Fill families). Every method selects the same six
' columns and then narrows or orders them in one of three ways: by the two Long key values, by a
' WHERE clause built from caller-supplied SqlParameters, or by an ORDER BY term taken from
' OrderByTerm. The Like variants turn String-valued parameters into LIKE tests so callers can pass
' wildcards. All methods share one error pattern: a thread abort is rethrown as is, and any other
' failure is wrapped in an ApplicationException that names the method and table.
Option Explicit On 

Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

Partial Friend NotInheritable Class clsDbBatchProductTemplateItems

    ''' <summary>
    ''' Runs inside the caller's transaction and returns a new typed dataset each call. Each
    ''' parameter becomes an equality test, and the rows are ordered by the term OrderByTerm builds
    ''' from strOrderBy. With no parameters, the whole table comes back in that order.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter) As clsDsBatchProductTemplateItems

        ' Everything after this line, including the name check on each parameter, sits inside this
        ' Try. A bad parameter name therefore reaches the caller as an ApplicationException
        ' wrapped in a second one by the general Catch, with the original as InnerException.
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            ' The six columns listed here must match the columns of
            ' clsDsBatchProductTemplateItems, because Fill maps result columns onto the table by
            ' name.
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Dynammically added SQL conditions, if any 
            For Each spParam In aspParams
                ' The check runs before any SQL is sent, so one badly named parameter stops the
                ' whole query. The name doubles as the column name, so it must be spelled exactly
                ' like a table column after its "@" is removed.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with "@" trimmed from both ends. For
                ' example, "@fldProductCode" yields "[fldProductCode] = @fldProductCode", and a
                ' second parameter "@fldBatchProductTemplateID" adds " AND
                ' [fldBatchProductTemplateID] = @fldBatchProductTemplateID" after the Join below.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' An empty ParamArray leaves astrWhere empty, so no WHERE is added and every row
            ' qualifies.
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' strOrderBy is appended verbatim after the WHERE clause, so it must be a valid column
            ' list such as "[fldProductCode] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Passing stTransaction ties the command to the caller's open transaction, so the
            ' caller opens the connection and commits or rolls back. Fill leaves an already open
            ' connection open after it reads.
            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' A query that runs past 30 seconds raises a SqlException, which the general Catch
                ' wraps.
                scmdCommand.CommandTimeout = 30 ' 30 seconds 
                ' The same SqlParameter objects the caller passed are attached to this command, so
                ' their names must match the placeholders written into strSQL above.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    ' The function result is assigned before Fill, so a query that matches nothing
                    ' returns a dataset with no rows rather than Nothing.
                    GetDataSetSort = New clsDsBatchProductTemplateItems
                    sdaAdapter.Fill(GetDataSetSort, "BatchProductTemplateItems")
                End Using
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            ' A ThreadAbortException is rethrown unwrapped so that the abort keeps propagating.
            ' Wrapping it in the Catch below would not stop the runtime from raising it again.
            Throw
        Catch e As Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the method and table prefix. The prefix reads GetDataSet for this method too.
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Function


    ''' <summary>
    ''' Returns a new dataset of matching rows within the caller's transaction, with no ORDER BY.
    ''' Text parameters match by pattern and all others by equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter) As clsDsBatchProductTemplateItems

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Dynammically added SQL conditions, if any 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator. For example,
                ' "@fldProductCode" with Value "AB%" becomes "[fldProductCode] LIKE
                ' @fldProductCode" and matches codes starting with AB, while a Long Value of 7
                ' becomes "= @..." even when the column holds text.
                If TypeOf spParam.Value Is String Then
                    ' String comparisons use LIKE to support wildcards. 
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A Value of DBNull.Value or Nothing is not a String, so it also takes this
                    ' equality branch.
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30 ' 30 seconds 
                ' The parameters keep their own Value and SqlDbType, so the LIKE pattern text is
                ' sent as a parameter value and never spliced into strSQL.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetLike = New clsDsBatchProductTemplateItems
                    sdaAdapter.Fill(GetDataSetLike, "BatchProductTemplateItems")
                End Using
            End Using

        Catch eThreadAbortException As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Combines GetDataSetLike's filter with an ORDER BY and runs in the caller's transaction. The
    ''' WHERE text is built first so that ORDER BY follows it, as SQL requires.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter) As clsDsBatchProductTemplateItems

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Dynammically added SQL conditions, if any 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' String comparisons use LIKE to support wildcards. 
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The ORDER BY text is appended after any WHERE clause. For example, with one String
            ' parameter the statement ends "WHERE [fldProductCode] LIKE @fldProductCode ORDER BY "
            ' followed by OrderByTerm's result.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30 ' 30 seconds 
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSetLikeSort = New clsDsBatchProductTemplateItems
                    sdaAdapter.Fill(GetDataSetLikeSort, "BatchProductTemplateItems")
                End Using
            End Using

        Catch eThreadAbortException As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Looks up rows by the two key columns inside the caller's transaction. The result holds the
    ''' matching rows, or no rows when the pair is absent.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDsBatchProductTemplateItems

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30 ' 30 seconds 
                ' AddWithValue infers the SQL type from the Long argument, so both values are sent
                ' as bigint.
                scmdCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                scmdCommand.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetDataSet = New clsDsBatchProductTemplateItems
                    sdaAdapter.Fill(GetDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same statement and parameters as the two-key GetDataSet and differs only in the
    ''' method name its error message reports.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDsBatchProductTemplateItems

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30 ' 30 seconds 
                scmdCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                scmdCommand.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetRecord = New clsDsBatchProductTemplateItems
                    sdaAdapter.Fill(GetRecord, "BatchProductTemplateItems")
                End Using
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetRecord: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Function


    ''' <summary>
    ''' Equality-only filter in the caller's transaction, with no ordering. This matches
    ''' GetDataSetSort without the ORDER BY, and calling it with no parameters returns the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter) As clsDsBatchProductTemplateItems

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Dynammically added SQL conditions, if any 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every parameter becomes "=" here, so a String value containing "%" is compared
                ' literally instead of being read as a wildcard.
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30 ' 30 seconds 
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetRecord = New clsDsBatchProductTemplateItems
                    sdaAdapter.Fill(GetRecord, "BatchProductTemplateItems")
                End Using
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetRecord: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Function


    ''' <summary>
    ''' Builds the same statement as GetDataSetLike, with LIKE for String values and "=" for the
    ''' rest, and also runs in the caller's transaction. Only the GetRecord prefix in its error
    ''' message differs.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ParamArray ByVal aspParams() As SqlParameter) As clsDsBatchProductTemplateItems

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Dynammically added SQL conditions, if any 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' String comparisons use LIKE to support wildcards. 
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30 ' 30 seconds 
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdCommand)
                    GetRecordLike = New clsDsBatchProductTemplateItems
                    sdaAdapter.Fill(GetRecordLike, "BatchProductTemplateItems")
                End Using
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetRecord: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Function


    ''' <summary>
    ''' Loads the whole table into a DataSet the caller supplies, using a connection this method
    ''' opens and closes. No transaction is involved, so the read does not see uncommitted changes
    ''' made on the caller's own transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            ' A new connection per call comes from the shared connection string, so each Fill
            ' method is self-contained and needs no state from the caller.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelectCommand As New SqlCommand(strSQL, scnConnection)
                    scmdSelectCommand.CommandTimeout = 30 ' 30 seconds 
                    Using sdaAdapter As New SqlDataAdapter(scmdSelectCommand)
                        ' Rows go into the "BatchProductTemplateItems" table of the given DataSet,
                        ' which is created if missing. Calling this again adds rows to that table,
                        ' or refreshes matching rows when the table has a primary key.
                        sdaAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                    End Using
                End Using
                scnConnection.Close() 'Happens automatically on 'End Using'; explicit call is good practice, however 
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Whole table, sorted by strOrderBy. That string is inserted verbatim; an empty one leaves
    ''' the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        Try
            Dim strSQL As String
            ' OrderByTerm's result is joined straight after "ORDER BY ", and no WHERE clause is
            ' built, so every row of the table is returned.
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] ORDER BY " & OrderByTerm(strOrderBy)
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelectCommand As New SqlCommand(strSQL, scnConnection)
                    scmdSelectCommand.CommandTimeout = 30 ' 30 seconds 
                    Using sdaAdapter As New SqlDataAdapter(scmdSelectCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                    End Using
                End Using
                scnConnection.Close() 'Happens automatically on 'End Using'; explicit call is good practice, however 
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Filtered fill over a new connection. Each parameter becomes an equality test joined with
    ''' AND, and an empty ParamArray fills the whole table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ParamArray ByVal aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Dynammically added SQL conditions, if any 
            For Each spParam In aspParams
                ' The name check runs before the connection is opened, so a bad name costs no
                ' round trip to the server.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelectCommand As New SqlCommand(strSQL, scnConnection)
                    scmdSelectCommand.CommandTimeout = 30 ' 30 seconds 
                    ' Parameters are attached only after the connection is open, but the SQL text
                    ' already names each of them, so the order of these steps does not affect the
                    ' statement.
                    scmdSelectCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdSelectCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                    End Using
                End Using
                scnConnection.Close() 'Happens automatically on 'End Using'; explicit call is good practice, however 
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Filtered and sorted fill over a new connection. The WHERE clause uses equality for every
    ''' parameter, and ORDER BY is appended after it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Dynammically added SQL conditions, if any 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' With no parameters, the statement is the full SELECT followed directly by " ORDER BY
            ' " and the term from OrderByTerm.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelectCommand As New SqlCommand(strSQL, scnConnection)
                    scmdSelectCommand.CommandTimeout = 30 ' 30 seconds 
                    scmdSelectCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdSelectCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                    End Using
                End Using
                scnConnection.Close() 'Happens automatically on 'End Using'; explicit call is good practice, however 
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Pattern fill over a new connection. String values are matched with LIKE, other values with
    ''' "=", and the results are unsorted.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ParamArray ByVal aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Dynammically added SQL conditions, if any 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a String "%10" on "@fldProductCode" matches codes ending in 10,
                ' whereas a Decimal on "@fldBatchProductTemplateWeight" must equal the stored
                ' weight exactly.
                If TypeOf spParam.Value Is String Then
                    ' String comparisons use LIKE to support wildcards. 
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelectCommand As New SqlCommand(strSQL, scnConnection)
                    scmdSelectCommand.CommandTimeout = 30 ' 30 seconds 
                    scmdSelectCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdSelectCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                    End Using
                End Using
                scnConnection.Close() 'Happens automatically on 'End Using'; explicit call is good practice, however 
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Pattern fill with sorting over a new connection. It is the same as FillLike with
    ''' OrderByTerm's text appended after the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ParamArray ByVal aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Dynammically added SQL conditions, if any 
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ' String comparisons use LIKE to support wildcards. 
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    astrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The ORDER BY is added after the loop, so it always ends the statement whether or not
            ' any WHERE was written.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelectCommand As New SqlCommand(strSQL, scnConnection)
                    scmdSelectCommand.CommandTimeout = 30 ' 30 seconds 
                    scmdSelectCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scmdSelectCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                    End Using
                End Using
                scnConnection.Close() 'Happens automatically on 'End Using'; explicit call is good practice, however 
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the rows that match both key values, using a connection this method opens. With a
    ''' primary key on the target table, refilling the same pair refreshes that row instead of
    ''' adding a copy.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long)

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmdSelectCommand As New SqlCommand(strSQL, scnConnection)
                    scmdSelectCommand.CommandTimeout = 30 ' 30 seconds 
                    ' Both keys are sent as bigint parameters named to match the placeholders in
                    ' strSQL, so these names and the SQL text must be changed together.
                    scmdSelectCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    scmdSelectCommand.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                    Using sdaAdapter As New SqlDataAdapter(scmdSelectCommand)
                        sdaAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                    End Using
                End Using
                scnConnection.Close() 'Happens automatically on 'End Using'; explicit call is good practice, however 
            End Using

        Catch eThreadAbort As System.Threading.ThreadAbortException 'User clicked Stop button on one of the reports 
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & e.Message, e)
        End Try
    End Sub


End Class
