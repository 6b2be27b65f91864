' Reads rows of the GoodsDespatchedDetails table into datasets in two ways. The GetDataSet and
' GetRecord methods run on a connection and transaction the caller owns and return a new
' clsDsGoodsDespatchedDetails. The Fill methods open their own connection from
' Connection.PcsConnectionString and load into a dataset the caller passes in. Every method
' selects the same six columns and differs only in its filter and sort. Filters come from either a
' fixed two-column key or from caller-built SqlParameter objects whose names, minus the '@', name
' the columns to match, joined with AND. Failures other than a thread abort are rethrown as
' ApplicationException with the original kept as the inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails

#Region " Shared Methods "

#Region " Get DataSet Methods "

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet
    ''' </summary>
    ''' <param name="strOrderBy">Order By Field</param>
    ''' <param name="scConnection">Connection to use for data retrieval</param>
    ''' <param name="stTransaction">Transaction the command takes part in</param>
    ''' <param name="aspParams">Array of query SelectionParameters</param>
    ''' <returns>A GoodsDespatchedDetails DataSet</returns>
    ''' <remarks>Requires a valid connection</remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails

        ' Everything runs inside this Try, including the parameter-name check below. A badly named
        ' parameter therefore reaches the caller as the inner exception of the wrapping
        ' ApplicationException, not as the bare exception thrown in the loop.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            ' Holds one condition per parameter. When no parameters are passed it stays empty, the
            ' query gets no WHERE clause, and every row of the table is returned.
            Dim astrWhere As New List(Of String)


            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            ' The filter is built from the parameter names themselves. Each name must be '@'
            ' followed by a column of GoodsDespatchedDetails. An unknown column is only detected
            ' when the server rejects the finished query.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Trim strips '@' from both ends, so '@fldProductCode' yields [fldProductCode] =
                ' @fldProductCode. The parameter keeps its full name, so the placeholder in the
                ' text matches the parameter added to the command below.
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                ' Example: passing @fldGoodsDespatchedID and @fldProductCode gives WHERE
                ' [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] =
                ' @fldProductCode. A row must satisfy every condition to be returned.
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' This must come after the WHERE clause because SQL requires ORDER BY to be last. The
            ' text returned by CheckOrderBy is inserted into the query exactly as returned.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' The command runs on the caller's connection and inside the caller's transaction.
            ' This method neither opens nor closes the connection. The transaction must belong to
            ' that same connection, or execution fails.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds. A query still running after 30 seconds raises a
                ' SqlException, which reaches the caller through the wrapping catch below.
                sqlCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached here. ADO.NET allows a
                ' SqlParameter in only one command's collection at a time, so pass new parameter
                ' objects on each call rather than reusing them.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' Assigning to the function name sets the return value. It is only reached
                    ' once the query text has been built without error, so a failed call never
                    ' returns a partly built dataset.
                    GetDataSetSort = New clsDsGoodsDespatchedDetails
                    ' Rows are placed in a table named GoodsDespatchedDetails inside the new
                    ' dataset. When nothing matches, that table is simply empty and no error is
                    ' raised.
                    sqlDataAdapter.Fill(GetDataSetSort, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so the general handler below does not turn it
            ' into an ApplicationException.
            Throw

        Catch eError As Exception
            ' Wraps any other failure and keeps the original as InnerException, so the
            ' SqlException detail stays available to callers.
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Function

#End Region

#Region " Get DataSet Methods LIKE "

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet
    ''' </summary>
    ''' <param name="scConnection">Connection to use for data retrieval</param>
    ''' <param name="stTransaction">Transaction the command takes part in</param>
    ''' <param name="aspParams">Array of query SelectionParameters</param>
    ''' <returns>A GoodsDespatchedDetails DataSet</returns>
    ''' <remarks>Requires a valid connection</remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails

        ' Same flow as the sorted version but without the ORDER BY step, so rows come back in
        ' whatever order the server produces.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            ' Each parameter name is checked and turned into a column condition in the same way as
            ' in GetDataSetSort. The only difference is which comparison operator each condition
            ' uses.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Only a parameter whose Value is a String uses LIKE. Numbers, dates and a Value
                ' of Nothing or DBNull fall through to '='. No wildcards are added here, so a
                ' partial match needs them inside the value, such as 'AB%'.
                If TypeOf aspParam.Value Is String Then
                    ' Example: @fldProductCode = 'AB%' together with @fldGoodsDespatchedType = 2
                    ' produces [fldProductCode] LIKE @fldProductCode AND [fldGoodsDespatchedType]
                    ' = @fldGoodsDespatchedType. That matches codes starting with AB whose type is
                    ' 2.
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' A DBNull value also lands here as an '=' comparison. Under the default SQL
                    ' null rules that comparison is never true, so it excludes every row rather
                    ' than selecting nulls.
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The caller's connection and transaction are used as they are, with the same
            ' ownership rules as the other GetDataSet methods.
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                ' This attaches the same parameter objects whose names built the text above. Each
                ' placeholder in the WHERE clause therefore has a matching value.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    ' The result is a fresh dataset on each call. It is returned only after Fill
                    ' completes.
                    GetDataSetLike = New clsDsGoodsDespatchedDetails
                    sqlDataAdapter.Fill(GetDataSetLike, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            ' Wraps any failure, including a rejected column name or a timeout, with the original
            ' exception kept inside.
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet
    ''' </summary>
    ''' <param name="strOrderBy">Order By Field</param>
    ''' <param name="scConnection">Connection to use for data retrieval</param>
    ''' <param name="stTransaction">Transaction the command takes part in</param>
    ''' <param name="aspParams">Array of query SelectionParameters</param>
    ''' <returns>A GoodsDespatchedDetails DataSet</returns>
    ''' <remarks>Requires a valid connection</remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails

        ' Combines the string LIKE filter of GetDataSetLike with the ORDER BY of GetDataSetSort.
        ' SQL fixes the clause order as SELECT, FROM, WHERE, ORDER BY.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The type test decides the operator per parameter, so one call can mix LIKE on
                ' text columns with '=' on numeric ones.
                If TypeOf aspParam.Value Is String Then
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Sorting is applied after the filter and is appended whether or not a WHERE clause
            ' was added.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                ' The parameters must be the same objects used to build the text. Their names are
                ' the placeholders already written into the WHERE clause.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSetLikeSort = New clsDsGoodsDespatchedDetails
                    ' Filtered and sorted rows fill the GoodsDespatchedDetails table of the new
                    ' dataset in the order the query returns them.
                    sqlDataAdapter.Fill(GetDataSetLikeSort, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Function

#End Region

#Region " Get Record Methods "

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet for a specific GoodsDespatchedDetails entity
    ''' </summary>
    ''' <param name="scConnection">Connection to use for data retrieval</param>
    ''' <param name="stTransaction">Transaction the command takes part in</param>
    ''' <param name="lngfldGoodsDespatchedID">Goods despatched ID</param>
    ''' <param name="strfldProductCode">Product code</param>
    ''' <returns>A GoodsDespatchedDetails DataSet</returns>
    ''' <remarks>Requires a valid connection</remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDsGoodsDespatchedDetails

        ' Looks up one composite key, fldGoodsDespatchedID plus fldProductCode, with fixed query
        ' text. The parameter names are known in advance, so no name checking is needed.
        Try

            Dim strSQL As String

            ' Both key columns must match. When the pair is absent, the returned table is empty
            ' and no error is raised.
            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails] " & _
              "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

            ' Create the command with the necessary parameters
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds, the same as every other method here.
                sqlCommand.CommandTimeout = 30

                ' Primary Key
                sqlCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                ' AddWithValue infers the SQL type from the .NET value: Long becomes bigint and
                ' String becomes nvarchar. A strfldProductCode of Nothing leaves the parameter
                ' without a value, and the server reports it as missing through the wrapped
                ' exception.
                sqlCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' Compose the DataSet
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetDataSet = New clsDsGoodsDespatchedDetails
                    ' Fills the GoodsDespatchedDetails table of the newly created dataset, with
                    ' either the matching row or no rows.
                    sqlDataAdapter.Fill(GetDataSet, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves Details for a specific GoodsDespatchedDetails entity
    ''' </summary>
    ''' <param name="scConnection">Connection to use for Data Retrival</param>
    ''' <param name="stTransaction">Transaction the command takes part in</param>
    ''' <param name="lngfldGoodsDespatchedID">Goods despatched ID</param>
    ''' <param name="strfldProductCode">Product code</param>
    ''' <returns>A populated instance of a GoodsDespatchedDetails table</returns>
    ''' <remarks>Requires a valid connection</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDsGoodsDespatchedDetails

        ' Runs the same keyed query as GetDataSet and returns the result in a new dataset. The
        ' only difference is the method name in its error message.
        Try

            Dim strSQL As String

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails] " & _
              "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

            ' Create the command with the necessary parameters
            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30

                ' Primary Key
                sqlCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                ' The key values are bound as parameters rather than joined into the SQL text, so
                ' the product code is sent as data.
                sqlCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                ' Compose the DataSet
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetRecord = New clsDsGoodsDespatchedDetails
                    ' The caller receives the full typed dataset, not a single row. A missing key
                    ' gives an empty table rather than Nothing.
                    sqlDataAdapter.Fill(GetRecord, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            ' The error message names GetRecord so a failure can be told apart from the GetDataSet
            ' path in logs.
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetRecord: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves the record specified by the unique key
    ''' </summary>
    ''' <param name="scConnection">Connection to use for data retrieval</param>
    ''' <param name="stTransaction">Transaction the command takes part in</param>
    ''' <param name="aspParams">Array of query SelectionParameters</param>
    ''' <returns>A GoodsDespatchedDetails DataSet</returns>
    ''' <remarks>Requires a valid connection</remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails

        ' Uses the same equality filter built from parameter names as GetDataSetSort, without
        ' sorting. The code does not check that the filter identifies one row, so several rows may
        ' come back. With no parameters, the whole table is returned.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            ' Every name must start with '@'. The first name that does not aborts the whole call
            ' before any query runs.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Example: one parameter @fldGoodsDespatchedID gives [fldGoodsDespatchedID] =
                ' @fldGoodsDespatchedID, which returns every product line for that despatch.
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                ' As in the other parameter methods, these SqlParameter objects become owned by
                ' this command's collection and cannot then be added to another command.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetRecord = New clsDsGoodsDespatchedDetails
                    sqlDataAdapter.Fill(GetRecord, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetRecord: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Function

    ''' <summary>
    ''' Retrieves the record specified by the unique key
    ''' </summary>
    ''' <param name="scConnection">Connection to use for data retrieval</param>
    ''' <param name="stTransaction">Transaction the command takes part in</param>
    ''' <param name="aspParams">Array of query SelectionParameters</param>
    ''' <returns>A GoodsDespatchedDetails DataSet</returns>
    ''' <remarks>Requires a valid connection</remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails

        ' Applies the LIKE-for-strings rule of GetDataSetLike. A value containing a wildcard can
        ' match many rows.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' String values use LIKE and all other values use '=', so the same parameter set
                ' can behave differently here than in GetRecord.
                If TypeOf aspParam.Value Is String Then
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using sqlCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                sqlCommand.CommandTimeout = 30
                ' The parameters are bound in the order given. The SQL refers to them by name, so
                ' that order does not affect the result.
                sqlCommand.Parameters.AddRange(aspParams)
                Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                    GetRecordLike = New clsDsGoodsDespatchedDetails
                    sqlDataAdapter.Fill(GetRecordLike, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetRecord: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Function

#End Region

#Region " Fill Methods "

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet)

        ' Loads the entire table into the supplied dataset on a connection of its own. It
        ' therefore takes no part in any transaction the caller holds.
        Try

            Dim strSQL As String

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            ' The connection string comes from Connection.PcsConnectionString. The Using block
            ' disposes the connection even when Fill throws, and disposing also closes it.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before Fill. An adapter given an open connection leaves
                ' it open, so the Close below is what ends it on success.
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Rows go into the dataset's GoodsDespatchedDetails table, which Fill
                        ' creates if the dataset lacks it. Calling again adds the rows a second
                        ' time unless that table has a primary key; in that case, matching rows
                        ' are refreshed instead.
                        sqlDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    End Using
                End Using
                ' Closes the connection on the normal path. When an exception skips this line,
                ' leaving the Using block still closes it.
                sqlConnection.Close()
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            ' Errors opening the connection, such as a bad connection string or an unreachable
            ' server, are wrapped here the same way as query errors.
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="strOrderBy">Order By Field</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String)

        ' Loads the whole table in the order produced by CheckOrderBy. With no filter, ORDER BY
        ' follows FROM directly.
        Try

            Dim strSQL As String

            ' Because there is no WHERE clause, the query string is complete in a single
            ' expression, including the sort.
            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails] " & _
              "ORDER BY " & CheckOrderBy(strOrderBy)

            ' Uses a fresh connection of its own, with no transaction, as in the other Fill
            ' methods.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' The sort order shapes how rows are appended. If the target table already
                        ' holds rows, the new ones are added after them.
                        sqlDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="aspParams">Array of query SelectionParameters</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' Loads rows filtered by equality into the caller's dataset on a fresh connection. Unlike
        ' the GetDataSet methods, it needs no connection or transaction from the caller.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            ' Each parameter name must be '@' plus a column name. A name without '@' stops the
            ' call before the connection is opened.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                ' With several parameters, every condition must hold, because the conditions are
                ' joined with AND.
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The parameters are attached after the text is final, so each placeholder in
                    ' the WHERE clause has its value.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="strOrderBy">Order By Field</param>
    ''' <param name="aspParams">Array of query SelectionParameters</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Combines the equality filter with sorting. It appends to the caller's dataset on its own
        ' connection.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Example: @fldProductCode = 'X1' gives [fldProductCode] = @fldProductCode, an
                ' exact match with no wildcard handling.
                astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' ORDER BY follows the optional WHERE clause, so a call without parameters sorts the
            ' whole table.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' These parameter objects cannot be reused for another command once attached
                    ' here, for the same reason as in GetDataSetSort.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="aspParams">Array of query SelectionParameters</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, ByVal ParamArray aspParams() As SqlParameter)

        ' Fills the caller's dataset using the LIKE-for-strings filter of GetDataSetLike on a
        ' connection of its own.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' String values use LIKE, so a value like 'AB%' matches by prefix. Non-string
                ' values, including DBNull, use '='.
                If TypeOf aspParam.Value Is String Then
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' Binds each parameter under the same name that appears as the placeholder in
                    ' the generated clause.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves a GoodsDespatchedDetails DataSet
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="strOrderBy">Order By Field</param>
    ''' <param name="aspParams">Array of query SelectionParameters</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)

        ' Fills with the LIKE filter and sorts the result. This is the most general of the Fill
        ' methods.
        Try

            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim astrWhere As New List(Of String)

            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The operator depends on the runtime type of Value, not on the column type. A
                ' number passed as a String therefore uses LIKE.
                If TypeOf aspParam.Value Is String Then
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    astrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' Appended last whether or not any filter was built. With no parameters, this is the
            ' same query as the whole-table FillSort.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)
                sqlConnection.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    sqlCommand.CommandTimeout = 30
                    ' The parameters are attached after both clauses are final, so the
                    ' placeholders and bound names agree.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        sqlDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    End Using
                End Using
                sqlConnection.Close()
            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves Details for a specific GoodsDespatchedDetails entity
    ''' </summary>
    ''' <param name="dsDataSet">Dataset to fill with data</param>
    ''' <param name="lngfldGoodsDespatchedID">Goods despatched ID</param>
    ''' <param name="strfldProductCode">Product code</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String)

        ' Loads the row for one composite key into the caller's dataset on a fresh connection,
        ' without a caller transaction.
        Try

            Dim strSQL As String

            ' Both key columns must match. When the pair does not exist, no rows are added and no
            ' error is raised.
            strSQL = "SELECT " & _
              "[fldGoodsDespatchedID], " & _
              "[fldProductCode], " & _
              "[fldGoodsDespatchedType], " & _
              "[fldGoodsDespatchedQty], " & _
              "[fldGoodsDespatchedWeight], " & _
              "[fldGoodsDespatchedItemProcessed] " & _
              "FROM [GoodsDespatchedDetails] " & _
              "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

            ' Create the connection using the default connection string
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection 
                sqlConnection.Open()

                ' Create the command with the necessary parameters
                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)

                    sqlCommand.CommandTimeout = 30

                    ' Primary Key
                    sqlCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                    ' A Nothing product code leaves the parameter unbound, which fails at
                    ' execution and is reported through the wrapped exception.
                    sqlCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                    ' Compose the DataSet
                    Using sqlDataAdapter As New SqlDataAdapter(sqlCommand)
                        ' Adds the matched row to any rows the table already holds. If that table
                        ' defines a primary key, a row with the same key is updated instead of
                        ' duplicated.
                        sqlDataAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    End Using

                End Using

                ' Close the connection
                sqlConnection.Close()

            End Using

        Catch eError As System.Threading.ThreadAbortException
            Throw

        Catch eError As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.Fill: Error retrieving data from table ""GoodsDespatchedDetails"": " & eError.Message, eError)

        End Try

    End Sub

#End Region

#End Region

End Class
