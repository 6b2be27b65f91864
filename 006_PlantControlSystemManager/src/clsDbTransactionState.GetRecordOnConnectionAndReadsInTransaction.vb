Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransactionState

#Region "Methods - Shared,Friend(clsDsTransactionState)"

    ''' <summary>
    ''' Gets a dataset of TransactionState rows
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to use</param>
    ''' <param name="aspParams">0 or more paramters to pass to the query eg clsDbTransactionState.clsDcTransactionState.fldStringId</param>
    ''' <returns>A populated clsDsTransactionState (Danger:DataSet) or throws an error</returns>
    ''' <remarks>The written SQL statement returned by this method uses the 'AND' predicate i.e. all criteria must be met to return a row</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

        ' Parameter names double as column names, so "@fldTransactionStateActive" filters on
        ' [fldTransactionStateActive]. A name that is not a column of TransactionState fails at
        ' the server and comes back as the wrapped ApplicationException below.
        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)
            Dim srcParam As SqlParameter

                ' No transaction is given to the command, so this fails if scConnection has an
                ' open SqlTransaction. Use the overloads taking stTransaction in that case.
                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Build the WHERE clause using the user defined paraemters
            For Each srcParam In aspParams
                ' This check runs before any SQL is sent. It sits inside the Try, so the generic
                ' handler catches and wraps its ApplicationException again, and callers see the
                ' GetRecord prefix in front of this message.
                If Not srcParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & srcParam.ParameterName)
                End If

                ' Trim strips the '@' to get the column name. For example, @fldTransactionStateID
                ' and @fldTransactionStateActive give "WHERE [fldTransactionStateID] =
                ' @fldTransactionStateID AND [fldTransactionStateActive] =
                ' @fldTransactionStateActive".
                asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] = " & srcParam.ParameterName)
            Next

            ' With no parameters there is no WHERE clause and every row in the table is returned.
            If asWhere.Count > 0 Then
                strSQL += " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            'Fill the dataset

            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' A query running past thirty seconds raises a SqlException, which the handler
                ' below wraps.
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects. ADO.NET lets a
                ' parameter belong to only one command's collection, and disposing the command
                ' does not release it. So passing the same instances to a later call throws, and
                ' each call needs freshly built parameters.
                scCommand.Parameters.AddRange(aspParams)

                ' Fill opens scConnection itself if it is closed and closes it again afterwards;
                ' an already open connection is left open.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsTransactionState()
                    ' Filling under the name "TransactionState" maps the result to that table of
                    ' the typed data set. Without the name, Fill uses its default "Table" name and
                    ' the rows would not land in the typed table.
                    sdaAdapter.Fill(GetRecord, "TransactionState")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged rather than wrapped, so callers still see
            ' the abort with its own type.
            Throw
        Catch ex As Exception
            ' Every other failure, including the '@' check above and command timeouts, becomes an
            ' ApplicationException with the original kept as InnerException.
            Throw New ApplicationException("clsDbTransactionState.GetRecord: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a dataset of TransactionState rows
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to use</param>
    ''' <param name="aspParams">0 or more paramters to pass to the query eg clsDbTransactionState.clsDcTransactionState.fldStringId</param>
    ''' <returns>A populated clsDsTransactionState (Danger:DataSet) or throws an error</returns>
    ''' <remarks>The written SQL statement returned by this method uses the 'AND' predicate i.e. all criteria must be met to return a row. It uses 'LIKE instead of =' when it encounters 'string' based clsDcTransactionState.Param fields</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDsTransactionState

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)
            Dim srcParam As SqlParameter

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Build the WHERE clause using the user defined paraemters
            For Each srcParam In aspParams
                If Not srcParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & srcParam.ParameterName)
                End If

                ' Only values of type String get LIKE; numbers, booleans, DBNull and Nothing fall
                ' through to "=". The caller must put any % or _ wildcards into the value itself.
                ' For example, "Open%" matches descriptions starting with "Open", while "Open"
                ' without wildcards matches whole values only.
                If (TypeOf srcParam.Value Is String) Then
                    asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] LIKE " & srcParam.ParameterName)
                Else
                    asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] = " & srcParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQL += " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            'Fill the dataset

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The same single-collection rule applies as in GetRecord: these SqlParameter
                ' objects cannot be reused in another call.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsTransactionState()
                    sdaAdapter.Fill(GetRecordLike, "TransactionState")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetRecord: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Methods - Shared,Friend(clsDtTransactionState,clsDrTransactionState)"

    ''' <summary>
    ''' Gets a populated clsDrTransactionState from the database. No selection criteria is applied; the first row returned is used
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to use</param>
    ''' <returns>A populated clsDrTransactionState or throws an error</returns>
    ''' <remarks>This method returns Nothing if no record is found</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDrTransactionState

        ' Stays Nothing when the table is empty.
        GetDataRow = Nothing

        Try
            Dim strSQL As String

                ' There is no WHERE and no ORDER BY, so the whole table is read and the server
                ' decides which row comes first. When more than one row exists, the returned row
                ' is not predictable.
                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            ' stTransaction must be the connection's pending transaction when one exists,
            ' otherwise the command throws InvalidOperationException. Nothing is accepted only
            ' when no transaction is open on scConnection.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtTransactionState()
                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' Only the first row is kept; any further rows in the filled table are
                            ' dropped.
                            GetDataRow = CType(dtTable.Rows(0), clsDrTransactionState)

                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataRow: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a populated clsDrTransactionState from the database. The selection criteria is based on the string based AND selection criteria supplied in the SqlParameter(s)
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to use</param>
    ''' <returns>A populated clsDrTransactionState or throws an error</returns>
    ''' <remarks>The written SQL statement returned by this method uses the 'AND' predicate i.e. all criteria must be met to return a row</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrTransactionState

        ' Stays Nothing when no row meets all the criteria.
        GetDataRow = Nothing

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)
            Dim srcParam As SqlParameter

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Build the WHERE clause using the user defined paraemters
            For Each srcParam In aspParams
                If Not srcParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & srcParam.ParameterName)
                End If

                asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] = " & srcParam.ParameterName)
            Next

            If asWhere.Count > 0 Then
                strSQL += " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            'Copy the SqlParams over, returning a dt containing the original table.

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtTransactionState()
                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' When several rows match, the first one the server returned wins; no
                            ' ORDER BY makes that choice stable.
                            GetDataRow = CType(dtTable.Rows(0), clsDrTransactionState)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataRow: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a populated clsDrTransactionState from the database. The selection criteria is based on the string based LIKE selection criteria supplied in the SqlParameter(s)
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to use</param>
    ''' <returns>A populated clsDrTransactionState or throws an error</returns>
    ''' <remarks>The written SQL statement returned by this method uses the 'AND' predicate i.e. all criteria must be met to return a row. It uses 'LIKE instead of =' when it encounters 'string' based clsDcTransactionState.Param fields</remarks>
    ''' <code>
    ''' ' Example code showing the use of this method.
    ''' ' Declare the connection and set with a valid connection string to the database
    ''' ' Set optional filtering criterias
    ''' Dim oDrPopulated as clsDrTransactionState = clsDbTransactionState.GetDataRowLike(scConnection, stTransaction, _
    '''                       clsDcTransactionState.fldStringId("value"))</code>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDrTransactionState

        ' Stays Nothing when no row meets all the criteria.
        GetDataRowLike = Nothing

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)
            Dim srcParam As SqlParameter

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Build the WHERE clause using the user defined paraemters
            For Each srcParam In aspParams
                If Not srcParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & srcParam.ParameterName)
                End If

                ' Same rule as GetRecordLike: LIKE for String values with wildcards supplied by
                ' the caller, '=' for everything else.
                If (TypeOf srcParam.Value Is String) Then
                    asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] LIKE " & srcParam.ParameterName)
                Else
                    asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] = " & srcParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQL += " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            'Copy the SqlParams over, returning a dt containing the original table.

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtTransactionState()
                        sdaAdapter.Fill(dtTable)

                        If dtTable.Rows.Count > 0 Then
                            ' With several matches, the first row the server returned is kept, in
                            ' no guaranteed order.
                            GetDataRowLike = CType(dtTable.Rows(0), clsDrTransactionState)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataRow: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Gets a populated clsDrTransactionState from the database. The selection criteria is taken from the PK(s) supplied as method parameters.
    ''' </summary>
    ''' <param name="scConnection">A live SqlConnection to use</param>
    ''' <param name="stTransaction">A live SqlTransaction to use</param>
    ''' <param name="lngfldTransactionStateID">The value of PK</param>
    ''' <returns>A populated clsDrTransactionState or throws an error</returns>
    ''' <remarks>This method returns Nothing if no record is found</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldTransactionStateID As Int64) As clsDrTransactionState

        GetDataRow = Nothing

        Try
            Dim strSQL As String

            ' The key overloads use a fixed parameter name, so they need no '@' check and accept
            ' no caller-built parameters.
            strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Add the WHERE clause using the user passed parameters relating to the PK(s)

                strSQL += " WHERE [fldTransactionStateID] = @fldTransactionStateID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add the PK values

                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

                ' AddWithValue with an Int64 sends the key as a bigint value.
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtTransactionState()
                        ' Pass the values to the dataset
                        sdaAdapter.Fill(dtTable)
                        ' Stays Nothing when no row has this ID.
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDrTransactionState)

                        End If
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataRow: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function


#End Region

#Region "Methods - Shared,Friend(clsDtTransactionState)"

    ''' <summary>
    ''' Returns every row, unfiltered and unordered. The table is created before Fill, so it comes
    ''' back empty rather than Nothing when there are no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDtTransactionState

        Try
            Dim strSQL As String

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"


            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtTransactionState()
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' strOrderBy is spliced into the SQL text rather than sent as a parameter, which is why it
    ''' goes through ValidateOrderBy. A null or empty value leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDtTransactionState

        Try
            Dim strSQL As String

                ' ValidateOrderBy runs inside the Try, so its rejection reaches callers wrapped in
                ' an ApplicationException like any query error.
                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState] ORDER BY " & ValidateOrderBy(strOrderBy)


            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtTransactionState()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters with '=' on every parameter whatever its type. With no parameters, it behaves like
    ''' the unfiltered overload.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionState

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)
            Dim srcParam As SqlParameter

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Build the WHERE clause using the user defined paraemters
            For Each srcParam In aspParams
                If Not srcParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & srcParam.ParameterName)
                End If

                asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] = " & srcParam.ParameterName)
            Next

            If asWhere.Count > 0 Then
                strSQL += " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtTransactionState()
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Exact-match filter followed by the validated ORDER BY. The caller's parameters have the same
    ''' '@' and column-name rules as GetRecord.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionState

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)
            Dim srcParam As SqlParameter

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Build the WHERE clause using the user defined paraemters
            For Each srcParam In aspParams
                If Not srcParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & srcParam.ParameterName)
                End If

                asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] = " & srcParam.ParameterName)
            Next

            If asWhere.Count > 0 Then
                strSQL += " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow WHERE in SQL, so this append must stay after the WHERE clause
            ' is built.
            strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtTransactionState()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Uses LIKE for String values and '=' otherwise. Returns an empty table, never Nothing, when
    ''' nothing matches.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
             ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionState

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)
            Dim srcParam As SqlParameter

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Build the WHERE clause using the user defined paraemters
            For Each srcParam In aspParams
                If Not srcParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & srcParam.ParameterName)
                End If

                ' String values get LIKE with wildcards supplied by the caller; DBNull and
                ' non-string values take '='.
                If (TypeOf srcParam.Value Is String) Then
                    asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] LIKE " & srcParam.ParameterName)
                Else
                    asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] = " & srcParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQL += " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtTransactionState()
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filter with the validated ORDER BY. The WHERE clause is built first so the
    ''' ORDER BY lands after it.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter) As clsDtTransactionState

        Try
            Dim strSQL As String
            Dim asWhere As New List(Of String)
            Dim srcParam As SqlParameter

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Build the WHERE clause using the user defined paraemters
            For Each srcParam In aspParams
                If Not srcParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & srcParam.ParameterName)
                End If

                ' String values get LIKE with wildcards supplied by the caller; DBNull and
                ' non-string values take '='.
                If (TypeOf srcParam.Value Is String) Then
                    asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] LIKE " & srcParam.ParameterName)
                Else
                    asWhere.Add("[" & srcParam.ParameterName.Trim(New Char(){"@"c}) & "] = " & srcParam.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQL += " WHERE " & Join(asWhere.ToArray(), " AND ")
            End If

            strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtTransactionState()
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a table holding every row with this ID rather than a single row. The table is empty
    ''' when there is none.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldTransactionStateID As Int64) As clsDtTransactionState

        Try
            Dim strSQL As String

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Add the WHERE clause using the user passed parameters relating to the PK(s)

                strSQL += " WHERE [fldTransactionStateID] = @fldTransactionStateID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add the PK values
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtTransactionState()
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Applies the ORDER BY only to the rows carrying this ID; strOrderBy goes through the same
    ''' validation as the other sort methods.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldTransactionStateID As Int64) As clsDtTransactionState

        Try
            Dim strSQL As String

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            'Add the WHERE clause using the user passed parameters relating to the PK(s)

                strSQL += " WHERE [fldTransactionStateID] = @fldTransactionStateID"

            strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                'Add the PK values
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtTransactionState()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataTable: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function


#End Region

#Region "Methods - Shared,Friend(clsDsTransactionState)"


    ''' <summary>
    ''' Reads the whole table into the data set's "TransactionState" table; the data set is created
    ''' before Fill, so an empty table still returns a data set.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDsTransactionState

        Try
            Dim strSQL As String

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsTransactionState()
                    sdaAdapter.Fill(GetDataSet, "TransactionState")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same as GetDataSet with a validated ORDER BY. A null or empty sort leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction) As clsDsTransactionState

        Try
            Dim strSQL As String

                strSQL = "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] FROM [TransactionState]"

            strSQL += " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsTransactionState()
                    sdaAdapter.Fill(GetDataSetSort, "TransactionState")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransactionState.GetDataSet: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)
        End Try

    End Function


#End Region

#Region "Methods - Shared,Private"

    ''' <summary>
    ''' Checks that an ORDER BY list holds only column names, brackets, commas, dots and sort keywords
    ''' </summary>
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' Allows only column names, each with an optional ASC or DESC; any other character, such
        ' as ';', a quote, '-' or a parenthesis, throws. For example,
        ' "[fldTransactionStateDescription] DESC, fldTransactionStateID" passes, and
        ' "fldTransactionStateID; SELECT 1" fails on the ';'. Column names are not checked here,
        ' so an unknown column fails at the server instead.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The value comes back unchanged; a null or blank one becomes (SELECT NULL), unsorted.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region

End Class
