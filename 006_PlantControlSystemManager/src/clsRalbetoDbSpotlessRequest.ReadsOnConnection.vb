Imports System.Data.SqlClient
Partial Friend NotInheritable Class clsRalbetoDbSpotlessRequest

#Region " GetDataSet() Functions "


    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsSpotlessRequest
        Try
            Dim strSql As String = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
            Using scCmd As New SqlCommand(strSql, scConnection)
                ' Fifteen seconds, half the SqlCommand default of 30; a slower query ends in a
                ' timeout SqlException, which the catch below wraps.
                scCmd.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    ' The result object is created just before Fill; if Fill throws, control
                    ' leaves through the catch blocks, so the caller never receives a partly
                    ' filled dataset.
                    GetDataSet = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetDataSet, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so code further up still
            ' sees ThreadAbortException and not an ApplicationException.
            Throw
        Catch e As Exception
            ' Every other failure, SQL errors and connection errors included, becomes an
            ' ApplicationException; the original stays reachable through InnerException with its
            ' full details.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Same unfiltered read as GetDataSet, but the text OrderByTerm returns for strOrderBy becomes
    ''' the ORDER BY clause of the query.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsSpotlessRequest
        Try
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetSort = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetDataSetSort, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
        Try
            Dim lstColumns As New List(Of String)
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
            For Each spParam As SqlParameter In aspParams
                ' The '@' check runs before any SQL is built, so a badly named parameter fails at
                ' once with its name in the message, which the catch below then wraps.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name: for @CompanyCode this yields
                ' "[CompanyCode] = @CompanyCode", pairing the column with the parameter of the
                ' same name.
                lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstColumns.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy all of them: @RequestType
                ' and @CompanyCode give "WHERE [RequestType] = @RequestType AND [CompanyCode] =
                ' @CompanyCode".
                strSql &= " WHERE " & Join(lstColumns.ToArray, " AND ")
            End If
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached here. A parameter still held
                ' by another command's collection cannot be added and raises ArgumentException, so
                ' callers should pass fresh parameter objects on each call.
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSet = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetDataSet, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Combines the parameter filter of GetDataSet with the ORDER BY of GetDataSetSort; the WHERE
    ''' clause is finished before ORDER BY is appended, the order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
        Try
            Dim lstColumns As New List(Of String)
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstColumns.Count > 0 Then
                strSql &= " WHERE " & Join(lstColumns.ToArray, " AND ")
            End If
            ' strOrderBy is appended to the query as raw SQL text, not as a parameter, so it must
            ' already be a valid ORDER BY list such as "[RequestDate] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                ' Parameters are bound by name, so the order in which the caller passes them only
                ' affects the order of the AND terms, not the result.
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetSort = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetDataSetSort, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
        Try
            Dim lstColumns As New List(Of String)
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not its SqlDbType. Nothing, DBNull
                ' and numbers fall to the = branch, and under the default ANSI_NULLS setting a
                ' comparison with NULL matches no rows.
                If TypeOf spParam.Value Is String Then
                    lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstColumns.Count > 0 Then
                ' Mixed conditions are still joined with AND, e.g. "[ShipToCity] LIKE @ShipToCity
                ' AND [CompanyCode] = @CompanyCode".
                strSql &= " WHERE " & Join(lstColumns.ToArray, " AND ")
            End If
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetLike = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetDataSetLike, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Pattern filter of GetDataSetLike plus the ORDER BY that OrderByTerm produces for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
        Try
            Dim lstColumns As New List(Of String)
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstColumns.Count > 0 Then
                strSql &= " WHERE " & Join(lstColumns.ToArray, " AND ")
            End If
            ' Sorting is appended after the WHERE clause, so it orders only the rows that passed
            ' the filter.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetLikeSort = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetDataSetLikeSort, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    Friend Shared Function GetDataSet( _
        ByVal scConnection As SqlConnection, _
        ByVal guidSpotlessRequestID As Guid) As clsRalbetoDsSpotlessRequest
        Try
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.UniqueIdentifier from the Guid value, so the ID is
                ' sent typed rather than as text.
                scCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSet = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetDataSet, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' The Guid filter of the overload above with an ORDER BY appended after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal guidSpotlessRequestID As Guid) As clsRalbetoDsSpotlessRequest
        Try
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID ORDER BY " & OrderByTerm(strOrderBy)
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                scCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetSort = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetDataSetSort, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataSet: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal guidSpotlessRequestID As Guid) As clsRalbetoDsSpotlessRequest
        Try
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest] WHERE [SpotlessRequestID] = @SpotlessRequestID"
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                scCmd.Parameters.AddWithValue("@SpotlessRequestID", guidSpotlessRequestID)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetRecord = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetRecord, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            ' The message names GetRecord so a failure here can be told apart from one in the
            ' GetDataSet family.
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetRecord: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " GetRecord() Functions "


    ''' <summary>
    ''' Same equality filter as the parameter overload of GetDataSet; every matching row is
    ''' returned, not just the first, so the caller chooses the record from the dataset.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
        Try
            Dim lstColumns As New List(Of String)
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstColumns.Count > 0 Then
                strSql &= " WHERE " & Join(lstColumns.ToArray, " AND ")
            End If
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetRecord = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetRecord, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetRecord: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Pattern-matching counterpart of GetRecord: string values use LIKE, other values use =, and
    ''' all conditions are joined with AND.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpotlessRequest
        Try
            Dim lstColumns As New List(Of String)
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstColumns.Count > 0 Then
                strSql &= " WHERE " & Join(lstColumns.ToArray, " AND ")
            End If
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 15
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetRecordLike = New clsRalbetoDsSpotlessRequest
                    sdaAdapter.Fill(GetRecordLike, "SpotlessRequest")
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetRecord: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region " GetDataRow() Functions "

    ''' <summary>
    ''' Returns the first row the server sends for the unfiltered table, or Nothing when the table
    ''' is empty. With no ORDER BY in the query, which row comes first is left to SQL Server.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction) As clsRalbetoDrSpotlessRequest

        ' The result stays Nothing unless Fill brings back at least one row.
        GetDataRow = Nothing
        Try
            Dim strSql As String = _
                "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
            ' The command is enlisted in stTransaction. SqlClient requires this when the
            ' connection has a pending local transaction; Nothing may be passed when there is
            ' none.
            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)
                scCmd.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    ' The DirectCast below succeeds only if this table creates its rows as
                    ' clsRalbetoDrSpotlessRequest.
                    Using dt As New clsRalbetoDtSpotlessRequest
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Only row 0 is kept; any further rows are dropped.
                            GetDataRow = DirectCast(dt.Rows(0), clsRalbetoDrSpotlessRequest)
                        End If
                    End Using
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row matching every parameter by equality, read inside stTransaction, or
    ''' Nothing when no row matches. The WHERE clause is built the same way as in the parameter
    ''' overload of GetDataSet.
    ''' </summary>
    Friend Shared Function GetDataRow( _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSpotlessRequest

        GetDataRow = Nothing
        Try
            Dim strSql As String
            Dim lstColumns As New List(Of String)
            Dim spParam As SqlParameter

            strSql = "SELECT [SpotlessRequestID], [RequestType], [RequestDate], [RequestOrderID], [RequestTotal], [ShipToName], [ShipToDeliverTo], [ShipToStreet], [ShipToCity], [ShipToState], [ShipToPostalCode], [ShipToCountry], [BillToName], [PaymentTerm], [CompanyCode], [SpotlessOrderID], [Created] FROM [SpotlessRequest]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstColumns.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstColumns.Count > 0 Then
                strSql &= " WHERE " & Join(lstColumns.ToArray, " AND ")
            End If

            ' The filtered query runs inside the caller's transaction, so it sees rows that
            ' transaction has written but not yet committed.
            Using scCmd As New SqlCommand(strSql, scConnection, stTransaction)
                scCmd.CommandTimeout = 15
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Using dt As New clsRalbetoDtSpotlessRequest
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' When several rows match, the first one returned is used and the rest
                            ' are ignored.
                            GetDataRow = DirectCast(dt.Rows(0), clsRalbetoDrSpotlessRequest)
                        End If
                    End Using
                End Using
            End Using
        Catch e As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessRequest.GetDataRow: Error retrieving data from table ""SpotlessRequest"": " & e.Message, e)
        End Try
    End Function

#End Region

End Class
