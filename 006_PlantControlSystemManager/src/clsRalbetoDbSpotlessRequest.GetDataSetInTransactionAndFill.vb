Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

#Region "GetDataSet overloads"

    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsRalbetoDsSpotlessRequest
        ' Building the SQL and checking the parameter names both happen inside this block, so
        ' those failures get the same wrapping as database errors.
        Try
            Dim strSqlStmt As String
            Dim spParam As SqlParameter

            ' Holds one condition per parameter, in the order the parameters were passed. That is
            ' also their order in the WHERE clause.
            Dim lstrsWhereConditions As New List(Of String)

            ' The same 17 columns are repeated in every method of this class part. A column that
            ' is added or renamed must be changed in each copy, because Fill matches result
            ' columns to the dataset table by name.
            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' When no parameters are passed, the ParamArray is an empty array and the loop runs
            ' zero times. If the caller passes Nothing explicitly, For Each throws, and that error
            ' arrives wrapped like any other.
            For Each spParam In aspParams
                ' Names without '@' are rejected before any SQL is built. This throw is caught
                ' below, so the caller sees it wrapped in a second ApplicationException.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If lstrsWhereConditions.Count > 0 Then
                ' Conditions are joined with AND, so every filter must match. With no parameters
                ' there is no WHERE, and every row of the table is returned.
                strSqlStmt &= " WHERE " & Join(lstrsWhereConditions.ToArray(), " AND ")
            End If

            ' strOrderBy goes into the SQL text as written, not as a parameter. It must be a
            ' complete ORDER BY list, such as "[RequestDate] DESC, [RequestOrderID]".
            strSqlStmt &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' stTransaction must be Nothing or a transaction on scConnection. If scConnection has
            ' a pending local transaction, SqlClient refuses to run a command that is not given
            ' it.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scConnection, stTransaction)
                ' In seconds; lower than the SqlCommand default of 30.
                scmSqlCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached to this command. A SqlParameter
                ' can belong to only one parameter collection, so passing the same instances to a
                ' later call throws. Build new parameters for each call.
                scmSqlCommand.Parameters.AddRange(aspParams)
                ' The adapter uses the command as its SelectCommand, so it runs with that
                ' command's connection, transaction, timeout and parameters.
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                    ' Assigning to the function name sets the return value. A fresh dataset is
                    ' made on each call, so rows from earlier calls never mix into the result.
                    GetDataSetSort = New clsRalbetoDsSpotlessRequest

                    ' Fill opens scConnection itself if it is closed and closes it again
                    ' afterwards. A connection that was already open is left open.
                    sdaSqlDataAdapter.Fill(GetDataSetSort, "SpotlessRequest")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that an aborting thread is not reported as a data error by the
            ' wrapping below.
            Throw
        Catch excError As Exception
            ' Every other failure, including the '@' check above, reaches the caller as
            ' ApplicationException, with the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetDataSetSort, but string values are patterns and no row order is requested.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsRalbetoDsSpotlessRequest
        ' The SQL is built inside the Try as well, so a bad parameter name also reaches the caller
        ' as an ApplicationException.
        Try
            Dim strSqlStmt As String
            Dim spParam As SqlParameter

            Dim lstrsWhereConditions As New List(Of String)

            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' Same naming rule as GetDataSetSort: "@Column" filters [Column].
            For Each spParam In aspParams
                ' Without this check, a name such as "ShipToCity" would yield "[ShipToCity] =
                ' ShipToCity", which compares the column with itself instead of with the parameter
                ' value.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only string values are compared with LIKE, so the caller puts the wildcards in
                ' the value. For example, "Smi%" finds values starting with "Smi". '_' and '[' in
                ' the value are also pattern characters. A string with no pattern characters
                ' matches as equality. Guids, dates, numbers and DBNull use "=". A DBNull value
                ' matches no rows while ANSI_NULLS is on.
                If TypeOf spParam.Value Is String Then
                    ' For example, @ShipToName with the value "Smi%" adds "[ShipToName] LIKE
                    ' @ShipToName". The pattern text travels only as the parameter value and never
                    ' enters the SQL string.
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A SqlString value is not System.String, so it takes this branch and is
                    ' compared with "="; any '%' it contains is then matched literally rather than
                    ' as a wildcard.
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstrsWhereConditions.Count > 0 Then
                strSqlStmt &= " WHERE " & Join(lstrsWhereConditions.ToArray(), " AND ")
            End If

            ' The command is built only after the loop has finished, so every parameter name has
            ' been checked before anything is sent to the server.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' The same array the loop inspected is attached here, so each placeholder written
                ' into the SQL has a matching parameter in the collection.
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                    GetDataSetLike = New clsRalbetoDsSpotlessRequest

                    ' When no rows match, the table is left empty and no error is raised. A
                    ' successful call returns an empty dataset, never Nothing.
                    sdaSqlDataAdapter.Fill(GetDataSetLike, "SpotlessRequest")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' A bare Throw keeps the original stack trace of the abort.
            Throw
        Catch excError As Exception
            ' This message text is shared by every GetDataSet overload here. The stack trace, not
            ' the message, shows which overload failed.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Combines the pattern filters of GetDataSetLike with the ordering of GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter _
        ) As clsRalbetoDsSpotlessRequest
        ' Both the WHERE and the ORDER BY text are assembled inside this block, before the command
        ' exists.
        Try
            Dim strSqlStmt As String
            Dim spParam As SqlParameter

            Dim lstrsWhereConditions As New List(Of String)

            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' One condition is added per parameter and the conditions are joined later with AND,
            ' so a row must match every pattern and every exact value.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. A parameter declared NVarChar whose Value is an Integer is therefore
                ' compared with "=".
                If TypeOf spParam.Value Is String Then
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Two mixed parameters, @ShipToCity = "Ber%" and @RequestType = 2, produce
            ' "[ShipToCity] LIKE @ShipToCity AND [RequestType] = @RequestType".
            If lstrsWhereConditions.Count > 0 Then
                strSqlStmt &= " WHERE " & Join(lstrsWhereConditions.ToArray(), " AND ")
            End If

            ' Appended as written; the caller supplies the whole ORDER BY list.
            strSqlStmt &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' As in GetDataSetSort, the caller's connection state decides whether Fill opens and
            ' closes it.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' These parameter objects now belong to this command's collection. Reusing them in
                ' a later call throws before any query runs.
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                    ' Each call returns a new dataset that does not depend on any earlier result.
                    GetDataSetLikeSort = New clsRalbetoDsSpotlessRequest

                    ' Fill adds rows to the table in the order the ORDER BY clause delivers them.
                    sdaSqlDataAdapter.Fill(GetDataSetLikeSort, "SpotlessRequest")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' A bare Throw keeps the abort unchanged and skips the ApplicationException wrapping
            ' below.
            Throw
        Catch excError As Exception
            ' This message says GetDataSet, the same text as the other GetDataSet overloads. The
            ' stack trace tells them apart.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Function

    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidSpotlessRequestID As Guid _
        ) As clsRalbetoDsSpotlessRequest
        ' Creating the command and filling the dataset are the only steps here that can fail. Both
        ' are wrapped below.
        Try
            Dim strSqlStmt As String
            ' The WHERE clause is part of the literal. The Guid parameter is the only input that
            ' varies between calls.
            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"

            ' When stTransaction is given, the read sees that transaction's own uncommitted
            ' changes, because it runs on the same connection inside it.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' AddWithValue takes its SQL type from the Guid, so the value is sent as
                ' uniqueidentifier.
                scmSqlCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
                ' The adapter runs the command exactly as configured above, with its timeout and
                ' single parameter.
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                    ' A fresh dataset is made per call, so the caller owns it and can change it
                    ' freely.
                    GetDataSet = New clsRalbetoDsSpotlessRequest

                    ' Fill opens scConnection if it is closed, which is only allowed when
                    ' stTransaction is Nothing, since a transaction needs an open connection.
                    sdaSqlDataAdapter.Fill(GetDataSet, "SpotlessRequest")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Aborts pass through untouched, as in the other overloads.
            Throw
        Catch excError As Exception
            ' This message shares its "GetDataSet" prefix with the filtered overloads above.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Function


#End Region

#Region "GetRecord overloads"

    ''' <summary>
    ''' Same query as GetDataSet by ID; only the error text differs.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal guidSpotlessRequestID As Guid _
        ) As clsRalbetoDsSpotlessRequest
        ' Same fixed statement and single Guid parameter as the GetDataSet overload taking an ID.
        Try
            Dim strSqlStmt As String
            ' Like GetDataSet, the statement has no ORDER BY, so if several rows match their order
            ' is not defined.
            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"

            ' Runs on the caller's connection and, when stTransaction is given, inside that
            ' transaction.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' The parameter is created inside this method, so unlike the ParamArray overloads
                ' the caller has no parameter objects to reuse.
                scmSqlCommand.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                    ' A new dataset is made on each call, and the function name holds it as the
                    ' return value.
                    GetRecord = New clsRalbetoDsSpotlessRequest

                    sdaSqlDataAdapter.Fill(GetRecord, "SpotlessRequest")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' A bare Throw re-raises the abort as is.
            Throw
        Catch excError As Exception
            ' The "GetRecord" prefix separates these failures from GetDataSet ones in logs,
            ' although the two queries are identical.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetRecord: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter like GetDataSetSort, without ordering. With no parameters, the whole
    ''' table is loaded.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
        ' Everything, including the '@' check, runs inside this block, so one wrapped exception
        ' type reaches the caller.
        Try
            Dim strSqlStmt As String
            Dim spParam As SqlParameter

            Dim lstrsWhereConditions As New List(Of String)

            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' Each parameter adds one "=" condition, so for example "@PaymentTerm" filters on
            ' [PaymentTerm].
            For Each spParam In aspParams
                ' The parameter name is checked before it is trimmed, so "RequestType" fails here
                ' instead of producing "[RequestType] = RequestType".
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name, but the placeholder keeps the name
                ' as passed.
                lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' The WHERE is added only when there are conditions, so the statement stays valid with
            ' an empty ParamArray.
            If lstrsWhereConditions.Count > 0 Then
                strSqlStmt &= " WHERE " & Join(lstrsWhereConditions.ToArray(), " AND ")
            End If

            ' The caller's connection and transaction are used as given. This method neither opens
            ' nor commits anything itself.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' The parameters are attached after the SQL is complete, and their names match the
                ' placeholders written by the loop.
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                    ' A new dataset is made on each call, returned through the function name.
                    GetRecord = New clsRalbetoDsSpotlessRequest

                    sdaSqlDataAdapter.Fill(GetRecord, "SpotlessRequest")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' A bare Throw keeps the abort and its stack trace intact.
            Throw
        Catch excError As Exception
            ' This message shares its "GetRecord" prefix with the ID overload and with
            ' GetRecordLike.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetRecord: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Pattern filter like GetDataSetLike; only string values are matched with LIKE.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
        ' Everything, including SQL assembly, runs inside this block, so every failure leaves
        ' through the wrapping below.
        Try
            Dim strSqlStmt As String
            Dim spParam As SqlParameter

            Dim lstrsWhereConditions As New List(Of String)

            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' Parameters are turned into conditions one by one, in the order they were passed.
            For Each spParam In aspParams
                ' A name missing its leading '@' stops the call before any condition is built or
                ' any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Strings use LIKE with caller-supplied wildcards; all other values use "=".
                If TypeOf spParam.Value Is String Then
                    ' "%" or "_" inside a string value act as wildcards; a string without them
                    ' gives the same rows as "=".
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Guid, date, numeric and DBNull values all land here. With ANSI_NULLS on, a
                    ' DBNull value matches no rows.
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND, so adding a parameter can only narrow the result.
            If lstrsWhereConditions.Count > 0 Then
                strSqlStmt &= " WHERE " & Join(lstrsWhereConditions.ToArray(), " AND ")
            End If

            ' The caller's connection and transaction carry the query, as in GetDataSetLike.
            Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scConnection, stTransaction)
                scmSqlCommand.CommandTimeout = 15
                ' These parameter instances are now tied to this command, so the caller must build
                ' new ones for each call.
                scmSqlCommand.Parameters.AddRange(aspParams)
                Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                    ' A fresh dataset is returned through the function name.
                    GetRecordLike = New clsRalbetoDsSpotlessRequest

                    ' The result rows come back in server order, since this statement has no ORDER
                    ' BY.
                    sdaSqlDataAdapter.Fill(GetRecordLike, "SpotlessRequest")
                End Using
            End Using
        Catch excError As System.Threading.ThreadAbortException
            ' Aborts are passed on without wrapping.
            Throw
        Catch excError As Exception
            ' This message says GetRecord, the same text as the exact-match overloads. The stack
            ' trace tells them apart.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetRecord: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Function

#End Region

#Region "Fill overloads"

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Connection errors, such as a wrong connection string or an unreachable server, are
        ' caught here as well and wrapped.
        Try
            Dim strSqlStmt As String
            ' The statement has no WHERE and no parameters, so its cost grows with the size of the
            ' whole table.
            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' Runs on its own connection built from the application's connection string, outside
            ' any transaction the caller holds.
            Using scnSqlConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened explicitly, so Fill finds it open and leaves it open
                ' until Close below.
                scnSqlConnection.Open()
                Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scnSqlConnection)
                    scmSqlCommand.CommandTimeout = 15
                    Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                        ' Rows are added to what the table already holds. If the table has a
                        ' primary key, rows with a matching key are refreshed instead. Without
                        ' one, calling twice leaves duplicate rows.
                        sdaSqlDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                    End Using
                End Using
                ' On the normal path the connection is closed here. If anything above throws, End
                ' Using still disposes and closes it before the Catch runs.
                scnSqlConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' The abort passes through without the wrapping below.
            Throw
        Catch excError As Exception
            ' Every Fill overload here uses this same "Fill" prefix.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' strOrderBy is appended to the SQL as written. An empty value leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' The ORDER BY is built into the literal below before any connection is made.
        Try
            Dim strSqlStmt As String
            ' The statement always contains ORDER BY; the text after it is what OrderByTerm
            ' returns for strOrderBy.
            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest] ORDER BY " & OrderByTerm(strOrderBy)

            ' A new connection each time, so this read never joins a transaction the caller holds
            ' on another connection, and it can wait on that transaction's locks until the timeout
            ' expires.
            Using scnSqlConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' It is opened before the command runs, so Fill leaves the connection state alone.
                scnSqlConnection.Open()
                Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scnSqlConnection)
                    scmSqlCommand.CommandTimeout = 15
                    Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                        ' The ORDER BY fixes the order of the rows this call adds. Rows already in
                        ' the table keep their positions.
                        sdaSqlDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                    End Using
                End Using
                ' Closed explicitly on success; on failure, the Using block closes it.
                scnSqlConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' A bare Throw lets the abort continue unchanged.
            Throw
        Catch excError As Exception
            ' The message text is the same as in the other Fill overloads.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filter into the caller's dataset, on a connection of its own. No parameters
    ''' loads the whole table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' The SQL and its WHERE conditions are both assembled inside this block, so a bad name is
        ' reported like any other failure.
        Try
            Dim strSqlStmt As String
            Dim spParam As SqlParameter

            Dim lstrsWhereConditions As New List(Of String)

            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' Each parameter becomes one exact-match condition on the column named after it.
            For Each spParam In aspParams
                ' A name such as "CompanyCode" without '@' throws here, before any connection is
                ' opened.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' "@RequestOrderID" yields "[RequestOrderID] = @RequestOrderID".
                lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' A single parameter produces a WHERE with no AND.
            If lstrsWhereConditions.Count > 0 Then
                strSqlStmt &= " WHERE " & Join(lstrsWhereConditions.ToArray(), " AND ")
            End If

            ' The connection is created only after the SQL is complete, so a bad parameter name
            ' fails without a database round trip.
            Using scnSqlConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened explicitly and closed below, independent of any
                ' connection the caller holds.
                scnSqlConnection.Open()
                Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scnSqlConnection)
                    scmSqlCommand.CommandTimeout = 15
                    ' The parameters join this command's collection and cannot be passed again to
                    ' another call.
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    ' The adapter takes the command with its parameters attached.
                    Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                        ' The matched rows are merged into the caller's table as described in the
                        ' first Fill overload.
                        sdaSqlDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                    End Using
                End Using
                ' Closing here ends this method's only use of the connection.
                scnSqlConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' Aborts pass straight through.
            Throw
        Catch excError As Exception
            ' This failure text matches the other Fill overloads, and the original error is kept
            ' as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match filter plus caller-written ORDER BY, on a connection of its own.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' The '@' check, the WHERE and the ORDER BY are all built inside this block before any
        ' connection is made.
        Try
            Dim strSqlStmt As String
            Dim spParam As SqlParameter

            Dim lstrsWhereConditions As New List(Of String)

            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' One equality test per parameter, in the order passed.
            For Each spParam In aspParams
                ' Checked before trimming, so a name missing its '@' cannot slip into the SQL
                ' text.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The bracketed column name comes from the parameter name, so that name must be a
                ' real column of the table.
                lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With an empty ParamArray no WHERE is written and the whole table is loaded in the
            ' requested order.
            If lstrsWhereConditions.Count > 0 Then
                strSqlStmt &= " WHERE " & Join(lstrsWhereConditions.ToArray(), " AND ")
            End If
            ' Added after the WHERE clause; SQL requires ORDER BY to come last.
            strSqlStmt &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' This connection is separate from any the caller holds, so a caller's open
            ' transaction is not joined.
            Using scnSqlConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection is opened before the command is created so that Fill leaves it
                ' open until the explicit Close.
                scnSqlConnection.Open()
                Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scnSqlConnection)
                    scmSqlCommand.CommandTimeout = 15
                    ' These parameters become tied to this command and cannot be passed to another
                    ' call afterwards.
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    ' The adapter runs the command with its WHERE parameters and ORDER BY as built
                    ' above.
                    Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                        sdaSqlDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                    End Using
                End Using
                ' Closed on success; the Using block covers the failure path.
                scnSqlConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' Aborts are not wrapped.
            Throw
        Catch excError As Exception
            ' The message is shared with the other Fill overloads.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Pattern filter into the caller's dataset. String values use LIKE, others use "=".
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Building the LIKE and "=" conditions happens inside the Try, so a bad name is wrapped
        ' like a database error.
        Try
            Dim strSqlStmt As String
            Dim spParam As SqlParameter

            Dim lstrsWhereConditions As New List(Of String)

            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' Each parameter adds one condition, and all of them must hold for a row to be loaded.
            For Each spParam In aspParams
                ' A name without '@' throws here, before any connection is made.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only string values become LIKE patterns; wildcards come from the value itself.
                If TypeOf spParam.Value Is String Then
                    ' "@ShipToPostalCode" with the value "12%" adds "[ShipToPostalCode] LIKE
                    ' @ShipToPostalCode" and loads rows whose code starts with "12".
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings, such as dates or Guids, are compared with "="
                    ' because LIKE applies to text.
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters the whole table is loaded, in server order.
            If lstrsWhereConditions.Count > 0 Then
                strSqlStmt &= " WHERE " & Join(lstrsWhereConditions.ToArray(), " AND ")
            End If

            ' A new connection is used, so the caller's own connections and transactions play no
            ' part.
            Using scnSqlConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scnSqlConnection.Open()
                Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scnSqlConnection)
                    scmSqlCommand.CommandTimeout = 15
                    ' The caller's parameter objects join this command and cannot be attached to
                    ' another command afterwards.
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                        ' The matched rows are added to dsDataSet in server order, since the
                        ' statement has no ORDER BY.
                        sdaSqlDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                    End Using
                End Using
                ' Closed explicitly; the Using block closes it if an error occurs first.
                scnSqlConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' The abort is re-raised as is.
            Throw
        Catch excError As Exception
            ' Same "Fill" message prefix as the other overloads in this region.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Sub

    ''' <summary>
    ''' Pattern filter plus caller-written ORDER BY, on a connection of its own.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' All SQL assembly and name checks happen inside this block, before any database work.
        Try
            Dim strSqlStmt As String
            Dim spParam As SqlParameter

            Dim lstrsWhereConditions As New List(Of String)

            strSqlStmt = "SELECT [SpotlessRequestID], " & _
                "[RequestType], [RequestDate], [RequestOrderID], [RequestTotal], " & _
                "[ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], " & _
                "[ShipToState], [ShipToPostalCode], [ShipToCountry], " & _
                "[BillToName], [PaymentTerm], [CompanyCode], " & _
                "[SpotlessOrderID], [Created] FROM [SpotlessRequest]"

            ' Each parameter gives one LIKE or "=" condition, decided by its value's type.
            For Each spParam In aspParams
                ' A name missing its '@' throws before any condition or connection exists.
                If Not spParam.ParameterName.StartsWith("@"c) Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only a System.String value becomes a pattern; SqlString, Char and every other
                ' type fall to "=".
                If TypeOf spParam.Value Is String Then
                    ' The wildcards are in the value, so "%Ltd" loads rows whose column ends with
                    ' "Ltd".
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Exact comparison for values that are not strings; a DBNull value here
                    ' matches nothing under ANSI_NULLS.
                    lstrsWhereConditions.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Conditions are joined with AND, in the order the parameters were passed.
            If lstrsWhereConditions.Count > 0 Then
                strSqlStmt &= " WHERE " & Join(lstrsWhereConditions.ToArray(), " AND ")
            End If
            ' Must stay after the WHERE clause; ORDER BY is the last clause of the statement.
            strSqlStmt &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' A separate connection, so a caller's uncommitted changes on another connection are
            ' not read here.
            Using scnSqlConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scnSqlConnection.Open()
                Using scmSqlCommand As SqlCommand = New SqlCommand(strSqlStmt, scnSqlConnection)
                    scmSqlCommand.CommandTimeout = 15
                    ' The parameters are attached after the SQL text is fixed, and their names
                    ' match its placeholders.
                    scmSqlCommand.Parameters.AddRange(aspParams)
                    Using sdaSqlDataAdapter As SqlDataAdapter = New SqlDataAdapter(scmSqlCommand)
                        sdaSqlDataAdapter.Fill(dsDataSet, "SpotlessRequest")
                    End Using
                End Using
                ' Closed explicitly on success; the Using block closes it on failure.
                scnSqlConnection.Close()
            End Using

        Catch excError As System.Threading.ThreadAbortException
            ' Aborts pass through unwrapped.
            Throw
        Catch excError As Exception
            ' The message prefix matches every other Fill overload, and the original exception is
            ' kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.Fill: Error retrieving data from table ""SpotlessRequest"": " & excError.Message, excError)
        End Try
    End Sub

#End Region

End Class
