Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSpotlessProcessedOrders

#Region " Fill "

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="strOrderBy">A comma-delimited string of field names to order by.</param>
    ''' <remarks>Sample strOrderBy value: "FirstName DESC, LastName ASC".</remarks>
    Friend Shared Sub FillSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal guidSpotlessOrderID As Guid)
        ' Everything that can fail here sits inside this Try: an OrderByTerm call that throws, an
        ' ORDER BY naming an unknown column, a failed Open or a timeout. All of these go to the
        ' handlers at the end.
        Try
            ' strOrderBy is appended to the WHERE clause as written. It must name columns of
            ' this table, with optional ASC or DESC.
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders] " & _
                "WHERE [SpotlessOrderID] = @SpotlessOrderID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' This is the only overload that opens and disposes its own connection, from
            ' Connection.RalbetoConnectionString. For that reason it cannot join a caller's
            ' transaction.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open throws if the connection string is unusable or the server cannot be
                ' reached. That exception is wrapped by the handler below like any query error, so
                ' callers cannot tell a connection failure from a query failure by type alone.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' CommandTimeout is in seconds. A query that runs longer than 15 raises a
                    ' SqlException, which surfaces wrapped. Every overload sets the same value, so
                    ' changing the limit means changing each of them.
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)

                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Fill creates the named DataTable in dsDataSet if it is absent and adds
                        ' the result rows to it. Calling again with the same DataSet appends more
                        ' rows, and only merges them when that DataTable has a primary key.
                        sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged so that an aborting thread is not
            ' reported as a data error. The runtime would re-raise it at the end of the catch
            ' block in any case.
            Throw
        Catch ex As Exception
            ' Every other exception, including ones this class throws itself, is wrapped with the
            ' original kept as InnerException. The prefix reads "Fill" in every overload,
            ' including the FillSort, FillLike and FillLikeSort variants.
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    Friend Shared Sub Fill( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlConnection)
        ' Unfiltered and unsorted, so this overload returns every row of the table in whatever
        ' order the server produces. Callers that need a stable order use one of the FillSort
        ' overloads.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"

            ' The command runs on the caller's connection and does not close it. SqlClient rejects
            ' a command whose Transaction is unset while its connection has a pending local
            ' transaction, so that case needs one of the overloads taking a SqlTransaction.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' SqlDataAdapter.Fill opens a closed connection itself and closes it again
                ' afterwards, but leaves an already open one open. This way the state the caller
                ' passed in is kept.
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="strOrderBy">A comma-delimited string of field names to order by.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <remarks>Sample strOrderBy value: "FirstName DESC, LastName ASC".</remarks>
    Friend Shared Sub FillSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection)
        Try
            ' The ORDER BY text is the result of OrderByTerm(strOrderBy) joined into the
            ' statement. SQL Server cannot take column names in ORDER BY as bound parameters, so
            ' this is the only part of the query built from caller text rather than a parameter.
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' This command has no transaction, so it behaves like the unsorted caller-connection
            ' Fill apart from the row order.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <param name="aspParams">A comma-delimited array of SqlParameters used in the WHERE clause.</param>
    Friend Shared Sub Fill( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' Builds one equality test per SqlParameter, taking the column name from the parameter's
        ' name, and joins them with AND. Calling with no parameters gives a ParamArray of length
        ' zero, so no WHERE is added and every row is returned.
        Try
            ' The clause texts are collected in the order the parameters were passed, and that is
            ' the order in which they appear in the WHERE clause.
            Dim astrClauses As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            ' If aspParams is passed explicitly as Nothing instead of being omitted, this loop
            ' throws, and the error reaches the wrapping handler like any other.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips "@" from both ends of the name to get the column, e.g. "@OrderID"
                ' gives "[OrderID] = @OrderID". Each parameter name must therefore be a column
                ' name of this table with "@" in front.
                astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' For example, parameters @OrderID and @PayloadID give " WHERE [OrderID] = @OrderID
            ' AND [PayloadID] = @PayloadID". With no parameters the count is zero and the
            ' statement ends at the FROM clause.
            If astrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(astrClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' The caller's SqlParameter objects are attached to this command as they are.
                ' ADO.NET lets a parameter belong to only one parameter collection, so AddRange
                ' throws if one is still held by another command.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="strOrderBy">A comma-delimited string of field names to order by.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <param name="aspParams">A comma-delimited array of SqlParameters used in the WHERE clause.</param>
    ''' <remarks>Sample strOrderBy value: "FirstName DESC, LastName ASC".</remarks>
    Friend Shared Sub FillSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' Uses the same WHERE construction as the unsorted parameter Fill, then adds the sort.
        ' With no parameters the whole table is returned, ordered by the OrderByTerm result.
        Try
            Dim astrClauses As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each test is an exact = comparison. Pattern matching on string columns is done
                ' by FillLikeSort, which uses LIKE for String values.
                astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If astrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(astrClauses.ToArray, " AND ")
            End If
            ' ORDER BY is added only after the optional WHERE clause, since SQL requires WHERE
            ' first.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                ' The command binds parameters by name, so the order of aspParams only affects the
                ' order of the AND-ed tests and not which value goes to which placeholder.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <param name="aspParams">A comma-delimited array of SqlParameters used in the WHERE clause.</param>
    Friend Shared Sub FillLike( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' Works like the parameter Fill, except that a parameter whose Value is a String is
        ' compared with LIKE, so the caller puts any % or _ wildcards inside the value. All other
        ' values, including Nothing and DBNull.Value, use =.
        Try
            Dim astrClauses As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The branch depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. For example, "@Sender_UserAgent" holding "abc%" gives
                ' "[Sender_UserAgent] LIKE @Sender_UserAgent", while a Guid or an integer gives an
                ' = test. A string without wildcards still goes through LIKE.
                If TypeOf spParam.Value Is String Then
                    astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values land here. A DBNull.Value compared with = matches no rows
                    ' when ANSI_NULLS is on, which is the SQL Server default, so this test cannot
                    ' select rows where the column is NULL.
                    astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If astrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(astrClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="strOrderBy">A comma-delimited string of field names to order by.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <param name="aspParams">A comma-delimited array of SqlParameters used in the WHERE clause.</param>
    ''' <remarks>Sample strOrderBy value: "FirstName DESC, LastName ASC".</remarks>
    Friend Shared Sub FillLikeSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' Combines the LIKE-or-equals filter of FillLike with the sort of FillSort. strOrderBy
        ' goes through OrderByTerm before it is appended after the filter.
        Try
            Dim astrClauses As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' This is the same per-type branch as in FillLike, so for the same parameters both
                ' overloads select the same rows and differ only in order.
                If TypeOf spParam.Value Is String Then
                    astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If astrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(astrClauses.ToArray, " AND ")
            End If
            ' The sort follows the optional WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    Friend Shared Sub Fill( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlConnection, _
     ByVal guidSpotlessOrderID As Guid)
        Try
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders] " & _
                "WHERE [SpotlessOrderID] = @SpotlessOrderID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                ' If this name or the placeholder in the WHERE text is renamed without the other,
                ' the server reports an undeclared variable, and that error comes back wrapped.
                scCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="strOrderBy">A comma-delimited string of field names to order by.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <remarks>Sample strOrderBy value: "FirstName DESC, LastName ASC".</remarks>
    Friend Shared Sub FillSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal guidSpotlessOrderID As Guid)
        ' Applies the same Guid filter on the caller's connection, with ORDER BY placed after the
        ' WHERE clause. It matches the first FillSort in this region except that the caller owns
        ' the connection.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders] " & _
                "WHERE [SpotlessOrderID] = @SpotlessOrderID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpotlessOrderID", guidSpotlessOrderID)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <param name="stTransaction">A SqlTransaction that applies to the command.</param>
    Friend Shared Sub Fill( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction)
        ' Returns every row, reading through the caller's transaction, so the SELECT also sees
        ' changes that transaction has made but not yet committed.
        Try
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"

            ' The three-argument SqlCommand constructor enlists the command in stTransaction.
            ' SqlClient requires this whenever the connection has a pending local transaction, and
            ' the transaction must belong to scConnection or the command fails when it runs.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="strOrderBy">A comma-delimited string of field names to order by.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <param name="stTransaction">A SqlTransaction that applies to the command.</param>
    ''' <remarks>Sample strOrderBy value: "FirstName DESC, LastName ASC".</remarks>
    Friend Shared Sub FillSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction)
        Try
            ' There is no WHERE clause here, so ORDER BY follows FROM directly, and the whole
            ' table comes back sorted inside the caller's transaction.
            Dim strSQL As String = _
                "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            ' The command is enlisted in the caller's transaction the same way as in the unsorted
            ' transaction Fill.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <param name="stTransaction">A SqlTransaction that applies to the command.</param>
    ''' <param name="aspParams">A comma-delimited array of SqlParameters used in the WHERE clause.</param>
    Friend Shared Sub Fill( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' Runs the parameter-built = filter inside the caller's transaction. With no parameters it
        ' reads the whole table in that transaction, the same as the transaction-only Fill.
        Try
            Dim astrClauses As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each column test is built exactly as in the Fill without a transaction, so the
                ' same parameters select the same rows with or without one.
                astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If astrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(astrClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' As in the other parameter overloads, each SqlParameter must not still belong to
                ' another command's collection when it is added here.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="strOrderBy">A comma-delimited string of field names to order by.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <param name="stTransaction">A SqlTransaction that applies to the command.</param>
    ''' <param name="aspParams">A comma-delimited array of SqlParameters used in the WHERE clause.</param>
    ''' <remarks>Sample strOrderBy value: "FirstName DESC, LastName ASC".</remarks>
    Friend Shared Sub FillSort( _
     ByVal dsDataSet As DataSet, _
     ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' This is the most complete sorted variant: it uses the caller's connection and
        ' transaction, an AND-ed = filter from the parameters, and then the sort.
        Try
            Dim astrClauses As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If astrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(astrClauses.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a DataSet with records from the SpotlessProcessedOrders table.
    ''' </summary>
    ''' <param name="dsDataSet">The DataSet to fill.</param>
    ''' <param name="scConnection">A valid, open SqlConnection.</param>
    ''' <param name="stTransaction">A SqlTransaction that applies to the command.</param>
    ''' <param name="aspParams">A comma-delimited array of SqlParameters used in the WHERE clause.</param>
    Friend Shared Sub FillLike( _
     ByVal dsDataSet As DataSet, _
     ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' Runs FillLike inside the caller's transaction: String values use LIKE, all others use =,
        ' the tests are joined by AND, and no sort is applied.
        Try
            Dim astrClauses As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT " & _
                "[SpotlessID], " & _
                "[PayloadID], " & _
                "[OrderID], " & _
                "[BuyerOrderID], " & _
                "[SpotlessOrderID], " & _
                "[From_SpotlessBranchID], " & _
                "[From_SupplierCustNo], " & _
                "[From_MincomAxis], " & _
                "[To_SpotlessSAPSupplierID], " & _
                "[To_SpotlessSupplierID], " & _
                "[To_MincomAxis], " & _
                "[Sender_SpotlessBranchID], " & _
                "[Sender_MincomAxisTPID], " & _
                "[Sender_UserAgent], " & _
                "[Created] " & _
                "FROM [SpotlessProcessedOrders]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The type test looks only at Value, so a parameter that holds a String but is
                ' typed as SqlDbType.Int still takes the LIKE branch.
                If TypeOf spParam.Value Is String Then
                    astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrClauses.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If astrClauses.Count > 0 Then
                strSQL &= " WHERE " & Join(astrClauses.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' The parameters are attached after the WHERE text is built, so every placeholder
                ' written by the loop above has its parameter of the same name on this command.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SpotlessProcessedOrders")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbSpotlessProcessedOrders.Fill: " & _
                "Error retrieving data from table ""SpotlessProcessedOrders"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
