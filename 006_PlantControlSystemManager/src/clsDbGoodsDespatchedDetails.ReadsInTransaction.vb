' Reads rows of the GoodsDespatchedDetails table over a connection and transaction supplied by the
' caller, and returns a single typed row, a typed DataTable or a typed DataSet. Every query
' selects the same six columns. Filtered variants build the WHERE clause from parameter names,
' with the Like variants using LIKE for string values, and the Sort variants append an ORDER BY
' that CheckSortOrder has validated. Each failure other than a thread abort is rethrown as an
' ApplicationException whose message names the table and whose InnerException is the original
' error.
Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails

    ''' <summary>
    ''' Returns the first row matching every parameter, combined with AND, or Nothing when no row
    ''' matches. Each parameter name, without its '@', is used as a column name. With no parameters
    ''' there is no WHERE clause, so the first row of the whole table is returned in whatever order
    ''' the server gives.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrGoodsDespatchedDetails

        ' Sets Nothing as the result up front, so the no-match path falls through to End Function
        ' and returns Nothing without an explicit Return.
        GetDataRow = Nothing

        Try

            Dim strFind As String
            ' Collects one condition per parameter, which are later joined with AND.
            Dim arstrFind As New List(Of String)
            strFind = "SELECT " _
                            & "[fldGoodsDespatchedID], " _
                            & "[fldProductCode], " _
                            & "[fldGoodsDespatchedType], " _
                            & "[fldGoodsDespatchedQty], " _
                            & "[fldGoodsDespatchedWeight], " _
                            & "[fldGoodsDespatchedItemProcessed] " _
                            & "FROM [GoodsDespatchedDetails]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Rejects a name without a leading '@' before any SQL is built, because that name
                ' is reused both as the column name and as the placeholder the server binds.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name. For example, "@fldProductCode"
                ' produces the condition "[fldProductCode] = @fldProductCode", which lets the same
                ' SqlParameter object fill the placeholder.
                arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Example with two parameters: the query ends in " WHERE [fldGoodsDespatchedID] =
            ' @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode". With zero parameters
            ' the list is empty and no WHERE clause is added.
            If arstrFind.Count > 0 Then strFind = strFind & " WHERE " & Join(arstrFind.ToArray(), " AND ")

            ' Passing stTransaction enlists the command in the caller's transaction. The read
            ' therefore sees changes that the same transaction has not yet committed. SqlClient
            ' also requires this when the connection has a pending transaction.
            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                ' The timeout is in seconds. A query still running after 30 seconds fails, and the
                ' Catch below wraps that failure.
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command. SqlClient allows
                ' a parameter to belong to only one collection, so each call needs fresh parameter
                ' objects.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' Filling the typed table gives each row the typed row class that the
                    ' DirectCast below depends on.
                    Using dtGoodsDespatchedDetails As New clsDtGoodsDespatchedDetails
                        sdaAdapter.Fill(dtGoodsDespatchedDetails)
                        If dtGoodsDespatchedDetails.Rows.Count > 0 Then
                            ' Only the first row is returned, even if the filter matches several.
                            ' DirectCast throws if the table's rows are not
                            ' clsDrGoodsDespatchedDetails.
                            Return DirectCast(dtGoodsDespatchedDetails.Rows(0), clsDrGoodsDespatchedDetails)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not wrapped into the
            ' ApplicationException below.
            Throw

        Catch ex As Exception
            ' Wraps every other error, including the '@' check and any SQL or timeout error, and
            ' keeps the original as InnerException so callers can still inspect it.
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same as the parameter-array GetDataRow, except that a parameter whose Value is a String is
    ''' matched with LIKE. The caller therefore supplies any wildcards, e.g. "AB%" matches every
    ''' product code starting with AB.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrGoodsDespatchedDetails

        GetDataRowLike = Nothing

        Try

            Dim strFind As String
            Dim arstrFind As New List(Of String)
            strFind = "SELECT " _
                            & "[fldGoodsDespatchedID], " _
                            & "[fldProductCode], " _
                            & "[fldGoodsDespatchedType], " _
                            & "[fldGoodsDespatchedQty], " _
                            & "[fldGoodsDespatchedWeight], " _
                            & "[fldGoodsDespatchedItemProcessed] " _
                            & "FROM [GoodsDespatchedDetails]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice between LIKE and equality depends on the runtime type of Value. A
                ' Long or DBNull value falls to the equality branch, and so does a string
                ' parameter whose Value is still Nothing.
                If TypeOf spParam.Value Is String Then
                    ' Example: Value "AB%" on "@fldProductCode" produces "[fldProductCode] LIKE
                    ' @fldProductCode".
                    arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values keep exact equality, so numeric keys are never
                    ' pattern-matched.
                    arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If arstrFind.Count > 0 Then strFind = strFind & " WHERE " & Join(arstrFind.ToArray(), " AND ")

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using dtGoodsDespatchedDetails As New clsDtGoodsDespatchedDetails
                        sdaAdapter.Fill(dtGoodsDespatchedDetails)
                        If dtGoodsDespatchedDetails.Rows.Count > 0 Then
                            Return DirectCast(dtGoodsDespatchedDetails.Rows(0), clsDrGoodsDespatchedDetails)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Looks up one row by the pair of ID and product code, which both always take part in the
    ''' filter. Returns Nothing when no row has that pair.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                               , ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDrGoodsDespatchedDetails

        GetDataRow = Nothing

        Try

            Dim strFind As String
            ' The WHERE clause is fixed here, so unlike the parameter-array overload it needs no
            ' name validation or condition building.
            strFind = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type: a Long is sent as bigint.
                scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                ' A String is sent as nvarchar. Passing Nothing here is not converted to DBNull by
                ' this code.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    Using dtGoodsDespatchedDetails As New clsDtGoodsDespatchedDetails
                        sdaAdapter.Fill(dtGoodsDespatchedDetails)

                        ' Rows.Count is 0 when the pair is absent, and the function then returns
                        ' the Nothing set at the start.
                        If dtGoodsDespatchedDetails.Rows.Count > 0 Then
                            Return DirectCast(dtGoodsDespatchedDetails.Rows(0), clsDrGoodsDespatchedDetails)
                        End If
                    End Using

                End Using

            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns every row of the table in a new typed DataTable, in no guaranteed order. An empty
    ''' table gives an empty DataTable, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtGoodsDespatchedDetails

        Try

            Dim strFind As String
            strFind = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    ' The result is created before Fill so that a failed Fill leaves the function
                    ' throwing rather than returning a partly filled table.
                    GetDataTable = New clsDtGoodsDespatchedDetails
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the whole table ordered by strOrderBy, after CheckSortOrder has accepted it. An
    ''' invalid order string throws before any command is created.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                                      , ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtGoodsDespatchedDetails

        Try

            Dim strFind As String
            ' strOrderBy is concatenated into the SQL text itself, so CheckSortOrder must accept
            ' it first. An ORDER BY cannot be passed as a parameter.
            strFind = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails] ORDER BY " & CheckSortOrder(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsDtGoodsDespatchedDetails
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns all rows that match every parameter by equality, following the same name rules as
    ''' the parameter-array GetDataRow. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                               , ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGoodsDespatchedDetails

        Try

            Dim strFind As String
            Dim arstrFind As New List(Of String)
            strFind = "SELECT " _
                            & "[fldGoodsDespatchedID], " _
                            & "[fldProductCode], " _
                            & "[fldGoodsDespatchedType], " _
                            & "[fldGoodsDespatchedQty], " _
                            & "[fldGoodsDespatchedWeight], " _
                            & "[fldGoodsDespatchedItemProcessed] " _
                            & "FROM [GoodsDespatchedDetails]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE clause, if any, is completed here before the command text is fixed.
            If arstrFind.Count > 0 Then strFind = strFind & " WHERE " & Join(arstrFind.ToArray(), " AND ")

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtGoodsDespatchedDetails
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines equality filtering with sorting. The ORDER BY must follow the WHERE clause, so it
    ''' is appended only after the conditions are joined.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                                      , ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                                      , ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGoodsDespatchedDetails

        Try

            Dim strFind As String
            Dim arstrFind As New List(Of String)
            strFind = "SELECT " _
                            & "[fldGoodsDespatchedID], " _
                            & "[fldProductCode], " _
                            & "[fldGoodsDespatchedType], " _
                            & "[fldGoodsDespatchedQty], " _
                            & "[fldGoodsDespatchedWeight], " _
                            & "[fldGoodsDespatchedItemProcessed] " _
                            & "FROM [GoodsDespatchedDetails]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If arstrFind.Count > 0 Then strFind = strFind & " WHERE " & Join(arstrFind.ToArray(), " AND ")
            ' Appended last whether or not a WHERE clause was added. An empty parameter array
            ' gives "... FROM [GoodsDespatchedDetails] ORDER BY ...".
            strFind = strFind & " ORDER BY " & CheckSortOrder(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtGoodsDespatchedDetails
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns all rows that match every parameter, using LIKE for string values and equality for
    ''' all others. Callers must escape literal % or _ characters in a string they want matched
    ''' exactly.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                                        , ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGoodsDespatchedDetails

        Try

            Dim strFind As String
            Dim arstrFind As New List(Of String)
            strFind = "SELECT " _
                            & "[fldGoodsDespatchedID], " _
                            & "[fldProductCode], " _
                            & "[fldGoodsDespatchedType], " _
                            & "[fldGoodsDespatchedQty], " _
                            & "[fldGoodsDespatchedWeight], " _
                            & "[fldGoodsDespatchedItemProcessed] " _
                            & "FROM [GoodsDespatchedDetails]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string value always takes the LIKE branch. A string without wildcards
                ' therefore behaves like equality, apart from LIKE's own handling of trailing
                ' spaces and bracket characters.
                If TypeOf spParam.Value Is String Then
                    arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If arstrFind.Count > 0 Then strFind = strFind & " WHERE " & Join(arstrFind.ToArray(), " AND ")

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtGoodsDespatchedDetails
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Combines LIKE filtering with sorting in one query.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
                                     , ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                                     , ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGoodsDespatchedDetails

        Try

            Dim strFind As String
            Dim arstrFind As New List(Of String)
            strFind = "SELECT " _
                            & "[fldGoodsDespatchedID], " _
                            & "[fldProductCode], " _
                            & "[fldGoodsDespatchedType], " _
                            & "[fldGoodsDespatchedQty], " _
                            & "[fldGoodsDespatchedWeight], " _
                            & "[fldGoodsDespatchedItemProcessed] " _
                            & "FROM [GoodsDespatchedDetails]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If arstrFind.Count > 0 Then strFind = strFind & " WHERE " & Join(arstrFind.ToArray(), " AND ")
            ' The order string is validated while the query is being built, so a bad sort spec
            ' fails before the database is contacted.
            strFind = strFind & " ORDER BY " & CheckSortOrder(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsDtGoodsDespatchedDetails
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the rows that have the given ID and product code as a table rather than a single
    ''' row. The result may be empty.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                               , ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDtGoodsDespatchedDetails

        Try

            Dim strFind As String
            strFind = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode"

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    GetDataTable = New clsDtGoodsDespatchedDetails
                    ' Fill appends to the new empty table, so the result holds only this query's
                    ' rows.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Same fixed-key lookup as above, with rows ordered by a validated strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
                               , ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                               , ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDtGoodsDespatchedDetails

        Try

            Dim strFind As String
            ' The ORDER BY follows the fixed WHERE clause. Both key placeholders must still be
            ' filled below before the command runs.
            strFind = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails] WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode ORDER BY " & CheckSortOrder(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsDtGoodsDespatchedDetails
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Returns the whole table inside a new typed DataSet rather than a standalone DataTable.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsGoodsDespatchedDetails

        Try

            Dim strFind As String
            strFind = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails]"

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    GetDataSet = New clsDsGoodsDespatchedDetails
                    ' Fill loads the rows into the DataSet table named "GoodsDespatchedDetails".
                    ' Callers read them by that name.
                    sdaAdapter.Fill(GetDataSet, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' DataSet version of the sorted full-table read, using the same CheckSortOrder rules.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String _
                                    , ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsGoodsDespatchedDetails

        Try

            Dim strFind As String
            strFind = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] FROM [GoodsDespatchedDetails] ORDER BY " & CheckSortOrder(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)

                    GetDataSetSort = New clsDsGoodsDespatchedDetails
                    ' The rows go into the DataSet's "GoodsDespatchedDetails" table in ORDER BY
                    ' order.
                    sdaAdapter.Fill(GetDataSetSort, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' DataSet version of the equality-filtered read. The parameter rules are the same as in the
    ''' parameter-array GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction _
                             , ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsGoodsDespatchedDetails

        Try

            Dim strFind As String
            Dim arstrFind As New List(Of String)
            strFind = "SELECT " _
                            & "[fldGoodsDespatchedID], " _
                            & "[fldProductCode], " _
                            & "[fldGoodsDespatchedType], " _
                            & "[fldGoodsDespatchedQty], " _
                            & "[fldGoodsDespatchedWeight], " _
                            & "[fldGoodsDespatchedItemProcessed] " _
                            & "FROM [GoodsDespatchedDetails]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                arstrFind.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If arstrFind.Count > 0 Then strFind = strFind & " WHERE " & Join(arstrFind.ToArray(), " AND ")

            Using scCommand As New SqlClient.SqlCommand(strFind, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsGoodsDespatchedDetails
                    ' The filtered rows are loaded into the same named table as in the unfiltered
                    ' GetDataSet, so callers read both results the same way.
                    sdaAdapter.Fill(GetDataSet, "GoodsDespatchedDetails")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)

        End Try

    End Function

    ' Accepts only a comma separated list of this table's columns, each optionally followed by ASC or DESC.
    Private Shared Function CheckSortOrder(ByVal strOrderBy As String) As String

        ' The only column names accepted. Names are compared without regard to case, and a name
        ' may be wrapped in square brackets.
        Dim astrColumns() As String = {"fldGoodsDespatchedID", "fldProductCode", "fldGoodsDespatchedType", "fldGoodsDespatchedQty", "fldGoodsDespatchedWeight", "fldGoodsDespatchedItemProcessed"}

        ' Each comma-separated item is checked on its own. An empty or all-blank strOrderBy, or a
        ' trailing comma, yields an empty item that the next check rejects.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces and tabs with empty entries removed lets items such as "
            ' fldProductCode   DESC" pass as two words.
            Dim astrWords() As String = strItem.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' An item must be a column alone or a column plus one direction word. Zero words or
            ' three or more words make the whole order string invalid.
            If astrWords.Length < 1 OrElse astrWords.Length > 2 Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            Dim strColumn As String = astrWords(0)
            ' Removes one pair of enclosing brackets, so "[fldGoodsDespatchedQty]" is checked as
            ' fldGoodsDespatchedQty. "[]" is left as it is and then fails the column check.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' Example: "fldproductcode" passes because the match ignores case, while "fldProduct"
            ' or "1" throws.
            If Not astrColumns.Any(Function(strName) String.Equals(strName, strColumn, StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' An optional second word must be ASC or DESC in any letter case.
            If astrWords.Length = 2 _
                AndAlso Not String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) _
                AndAlso Not String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next

        ' Returns the input unchanged rather than a rebuilt string. For example, "fldProductCode
        ' desc, [fldGoodsDespatchedQty]" passes both items and is placed into the SQL exactly as
        ' given.
        Return strOrderBy

    End Function

End Class
