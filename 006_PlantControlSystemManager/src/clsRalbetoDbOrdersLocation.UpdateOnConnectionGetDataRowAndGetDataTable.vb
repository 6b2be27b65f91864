' Reads and updates rows of the OrdersLocation table through SqlClient and loads the results into
' the typed table clsRalbetoDtOrdersLocation and its row type clsRalbetoDrOrdersLocation. The
' Update overloads run on a connection the caller supplies, with or without the caller's
' transaction, and never open or close that connection. Every read opens and closes its own
' connection from Connection.RalbetoConnectionString. The ParamArray overloads build their SET or
' WHERE lists from the SqlParameter names, so a parameter named "@X" always targets column [X],
' and the sorting overloads append ORDER BY through OrderByTerm. Any failure other than a thread
' abort is rethrown as ApplicationException, with the method and table named in the message and
' the original exception kept as InnerException.
Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation

    ''' <summary>
    ''' Updates only the columns the caller passes, for one row, with no transaction. The connection
    ''' must already be open. Because ADO.NET rejects a command that has no Transaction set when its
    ''' connection has a pending local transaction, use the stTransaction overload in that case.
    ''' </summary>
    Friend Overloads Shared Sub Update(scConnection As SqlClient.SqlConnection, intOrdersLocationID As Integer, ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            Dim strCmd As String
            ' Collects one "[column] = @name" assignment per parameter, in the order the caller
            ' passed them.
            Dim lstParams As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Column names are derived from parameter names, so a name without a leading '@'
                ' is rejected before any SQL is built, instead of producing a mismatched column
                ' and placeholder.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "@OrdersLocationActive" becomes "[OrdersLocationActive] =
                ' @OrdersLocationActive". TrimStart removes only the leading '@' characters.
                lstParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With two parameters @A and @B, the list joins to "SET [A] = @A, [B] = @B". With no
            ' parameters the SET list is empty, the server rejects the statement, and the error
            ' reaches the caller wrapped by the catch below.
            strCmd = "UPDATE [OrdersLocation] SET " & String.Join(", ", lstParams.ToArray()) & " WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                ' CommandTimeout is in seconds, so a statement still running after 15 seconds
                ' fails with a timeout, which is wrapped like any other error.
                scCmd.CommandTimeout = 15
                ' The key parameter goes in first and the caller's parameters after it. Passing
                ' "@OrdersLocationID" among aspParams as well would put that name into the
                ' collection twice.
                scCmd.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
                ' ADO.NET refuses a SqlParameter that already belongs to another command's
                ' collection, so callers should build new parameter objects for each call.
                scCmd.Parameters.AddRange(aspParams)
                ' The affected-row count is discarded, so an ID that matches no row completes
                ' without an error.
                scCmd.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are, so the general handler below does not turn
            ' them into ApplicationException.
            Throw
        Catch ex As Exception
            ' The new message is prefixed with the method and table names, and the original
            ' exception is kept as InnerException so its type and stack stay available.
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.Update: Error updating record in table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the description and the active flag of one row, found by ID. The command is enlisted in
    ''' stTransaction, so the change commits or rolls back with the caller's other work. The
    ''' connection must be open and must own that transaction.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intOrdersLocationID As Integer, ByVal strOrdersLocationDescription As String, ByVal blnOrdersLocationActive As Boolean)
        Try

            Dim strCmd As String

            strCmd = "UPDATE [OrdersLocation] SET [OrdersLocationDescription] = @OrdersLocationDescription, [OrdersLocationActive] = @OrdersLocationActive WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection, stTransaction)
                scCmd.CommandTimeout = 15
                scCmd.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
                scCmd.Parameters.Add("@OrdersLocationDescription", SqlDbType.VarChar).Value = strOrdersLocationDescription
                ' The Boolean is sent as a SQL bit: True as 1 and False as 0.
                scCmd.Parameters.Add("@OrdersLocationActive", SqlDbType.Bit).Value = blnOrdersLocationActive
                scCmd.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.Update: Error updating record in table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a row object's description and active flag back to the record whose ID that row
    ''' holds, inside the caller's transaction. All three values are read from drRow, so a changed
    ''' ID column in the row changes which record is updated.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDrOrdersLocation)
        Try

            Dim strCmd As String

            strCmd = "UPDATE [OrdersLocation] SET [OrdersLocationDescription] = @OrdersLocationDescription, [OrdersLocationActive] = @OrdersLocationActive WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection, stTransaction)
                scCmd.CommandTimeout = 15
                ' The row is read through the field-name constants, so a DBNull in any of these
                ' columns is sent to the server as DBNull.
                scCmd.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = drRow(clsRalbetoDbOrdersLocation.FieldNameOrdersLocationID)
                scCmd.Parameters.Add("@OrdersLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbOrdersLocation.FieldNameOrdersLocationDescription)
                scCmd.Parameters.Add("@OrdersLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbOrdersLocation.FieldNameOrdersLocationActive)
                scCmd.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.Update: Error updating record in table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Transactional form of the column-list update. It builds the SET list from parameter names in
    ''' the same way as the overload without a transaction, then runs the statement inside
    ''' stTransaction.
    ''' </summary>
    Friend Overloads Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intOrdersLocationID As Integer, ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            Dim strCmd As String
            Dim lstParams As New List(Of String)
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' For example, a single "@OrdersLocationDescription" parameter yields "UPDATE
            ' [OrdersLocation] SET [OrdersLocationDescription] = @OrdersLocationDescription WHERE
            ' [OrdersLocationID] = @OrdersLocationID".
            strCmd = "UPDATE [OrdersLocation] SET " & String.Join(", ", lstParams.ToArray()) & " WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection, stTransaction)
                scCmd.CommandTimeout = 15
                scCmd.Parameters.Add("@OrdersLocationID", SqlDbType.Int).Value = intOrdersLocationID
                scCmd.Parameters.AddRange(aspParams)
                scCmd.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.Update: Error updating record in table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first row of the unfiltered table, or Nothing when the table is empty. There is
    ''' no ORDER BY, so the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsRalbetoDrOrdersLocation
        Dim drReturn As clsRalbetoDrOrdersLocation = Nothing
        Try

            Dim strCmd As String

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

            ' Each read opens its own short-lived connection, so these methods need no connection
            ' from the caller and do not join any transaction the caller has open.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        Using dtTable As New clsRalbetoDtOrdersLocation
                            ' Fill runs the SELECT and loads the rows into the typed table. The
                            ' columns are listed by name, so they line up with the table's schema
                            ' by name.
                            daAdapter.Fill(dtTable)
                            ' The cast relies on the typed table creating rows of type
                            ' clsRalbetoDrOrdersLocation. Only the first row is returned.
                            If dtTable.Rows.Count > 0 Then drReturn = CType(dtTable.Rows(0), clsRalbetoDrOrdersLocation)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

        ' Nothing here means no row matched, because every exception is rethrown before this
        ' point.
        Return drReturn
    End Function

    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrOrdersLocation
        Dim drReturn As clsRalbetoDrOrdersLocation = Nothing
        Try

            Dim strCmd As String
            Dim lstParams As New List(Of String)

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

            '2007-01-31: Assume that if parameters are specified, then they are the ONLY arguments
            ' added in the WHERE clause. Do not include a parameter set if you need extra (not in the
            ' WHERE clause).
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name, so "@OrdersLocationID" maps to
                ' [OrdersLocationID].
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Join here is the Visual Basic string function. With zero parameters no WHERE is
            ' added and the query covers the whole table.
            If lstParams.Count > 0 Then strCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    ' Parameters are attached only after the SQL text is final. Their names must
                    ' match the placeholders built above, which they do because each placeholder
                    ' is the parameter's own name.
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        Using dtTable As New clsRalbetoDtOrdersLocation
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then drReturn = CType(dtTable.Rows(0), clsRalbetoDrOrdersLocation)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Works like the filtered GetDataRow, except that string values are matched with LIKE, so the
    ''' caller adds any wildcards, for example "%Dock%". All other values are compared with =.
    ''' Returns the first match or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrOrdersLocation
        Dim drReturn As clsRalbetoDrOrdersLocation = Nothing
        Try

            Dim strCmd As String
            Dim lstParams As New List(Of String)

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

            ' 2007-01-31: Assume that if parameters are specified, then they are the ONLY arguments
            ' added in the WHERE clause. Do not include a parameter set if you need extra (not in the
            ' WHERE clause).
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test checks the runtime type of Value, not the parameter's SqlDbType. A
                ' VarChar parameter holding DBNull therefore takes the = branch, and under SQL
                ' rules = is never true against NULL.
                If TypeOf spParam.Value Is String Then
                    ' Under LIKE, a string with no wildcard characters matches only equal text,
                    ' unless it contains the LIKE special characters %, _ or [.
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        Using dtTable As New clsRalbetoDtOrdersLocation
                            daAdapter.Fill(dtTable)
                            ' As in the other single-row reads, any rows after the first are
                            ' ignored.
                            If dtTable.Rows.Count > 0 Then drReturn = CType(dtTable.Rows(0), clsRalbetoDrOrdersLocation)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Looks up one row by its ID and returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal intOrdersLocationID As Integer) As clsRalbetoDrOrdersLocation
        Dim drReturn As clsRalbetoDrOrdersLocation = Nothing
        Try

            Dim strCmd As String

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, which gives an
                    ' int parameter, the same type the Update overloads set explicitly.
                    scCmd.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        Using dtTable As New clsRalbetoDtOrdersLocation
                            daAdapter.Fill(dtTable)
                            If dtTable.Rows.Count > 0 Then drReturn = CType(dtTable.Rows(0), clsRalbetoDrOrdersLocation)
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function

    ''' <summary>
    ''' Loads the whole table into a new typed table, in whatever order the server returns the rows.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsRalbetoDtOrdersLocation
        Try

            Dim strCmd As String

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        ' The function name serves as the return variable. It is assigned before
                        ' Fill, so a query with no rows returns an empty table rather than
                        ' Nothing.
                        GetDataTable = New clsRalbetoDtOrdersLocation
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads every row, sorted by the term that OrderByTerm builds from strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDtOrdersLocation
        Try

            Dim strCmd As String

            ' strOrderBy is inserted verbatim after ORDER BY, so it must be a valid sort list such
            ' as "[OrdersLocationDescription] DESC". An empty string leaves the rows unsorted.
            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        ' The table is created before Fill, so an empty result still returns a
                        ' table with zero rows.
                        GetDataTableSort = New clsRalbetoDtOrdersLocation
                        daAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Loads every row whose columns equal all the given parameters. A call with no arguments binds
    ''' to the parameterless GetDataTable overload. An empty array passed explicitly runs this
    ''' method and loads the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrdersLocation
        Try

            Dim strCmd As String
            Dim lstParams As New List(Of String)

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

            ' 2007-01-31: Assume that if parameters are specified, then they are the ONLY arguments
            ' added in the WHERE clause. Do not include a parameter set if you need extra (not in the
            ' WHERE clause).
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each parameter becomes one equality test, so passing the same name twice adds
                ' the same test twice.
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' For example, "@OrdersLocationActive" and "@OrdersLocationDescription" produce "WHERE
            ' [OrdersLocationActive] = @OrdersLocationActive AND [OrdersLocationDescription] =
            ' @OrdersLocationDescription".
            If lstParams.Count > 0 Then strCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataTable = New clsRalbetoDtOrdersLocation
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter with a sort. SQL requires WHERE to come before ORDER BY, which
    ''' is why the sort term is appended only after the filter list is complete.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrdersLocation
        Try

            Dim strCmd As String
            Dim lstParams As New List(Of String)

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

            ' 2007-01-31: Assume that if parameters are specified, then they are the ONLY arguments
            ' added in the WHERE clause. Do not include a parameter set if you need extra (not in the
            ' WHERE clause).
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then strCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")

            ' The sort term is appended whether or not a WHERE clause was built, so an empty
            ' parameter list sorts the whole table.
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataTableSort = New clsRalbetoDtOrdersLocation
                        daAdapter.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrdersLocation
        Try

            Dim strCmd As String
            Dim lstParams As New List(Of String)

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

            ' 2007-01-31: Assume that if parameters are specified, then they are the ONLY arguments
            ' added in the WHERE clause. Do not include a parameter set if you need extra (not in the
            ' WHERE clause).
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' As in GetDataRowLike, the choice depends on the value's runtime type, so a
                ' DBNull or a non-string value always gets =.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataTableLike = New clsRalbetoDtOrdersLocation
                        daAdapter.Fill(GetDataTableLike)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE or equality filter with sorting. The filter clause is built first, then
    ''' the ORDER BY term is appended after it.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtOrdersLocation
        Try

            Dim strCmd As String
            Dim lstParams As New List(Of String)

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"

            ' 2007-01-31: Assume that if parameters are specified, then they are the ONLY arguments
            ' added in the WHERE clause. Do not include a parameter set if you need extra (not in the
            ' WHERE clause).
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strCmd &= " WHERE " & Join(lstParams.ToArray(), " AND ")

            ' OrderByTerm receives strOrderBy as given, and its result is placed after the WHERE
            ' clause, or straight after the table name when there are no filters.
            strCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    scCmd.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataTableLikeSort = New clsRalbetoDtOrdersLocation
                        daAdapter.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns a table holding the row with the given ID, or an empty table when there is none.
    ''' Unlike GetDataRow(Integer), a successful call never returns Nothing, so callers test
    ''' Rows.Count instead.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intOrdersLocationID As Integer) As clsRalbetoDtOrdersLocation
        Try

            Dim strCmd As String

            strCmd = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCmd As New SqlClient.SqlCommand(strCmd, scConnection)
                    scCmd.CommandTimeout = 15
                    ' The ID is bound as a parameter rather than placed into the SQL text, so the
                    ' statement text stays the same for every ID.
                    scCmd.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(scCmd)
                        GetDataTable = New clsRalbetoDtOrdersLocation
                        daAdapter.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try

    End Function

End Class
