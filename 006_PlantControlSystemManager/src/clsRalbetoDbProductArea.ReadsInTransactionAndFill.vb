' Reads rows of the ProductArea table into typed table and dataset objects, with each method
' differing only in the container it returns, how it filters and whether it sorts. Filtered
' methods build a WHERE clause from the caller's SqlParameter objects, where each parameter's name
' without the '@' names the column it filters; the Like methods compare string values with LIKE
' and every other value with =, while the remaining filtered methods compare everything with =.
' Sorted methods append ' ORDER BY ' followed by the text returned by OrderByTerm. Fill and
' FillSort open their own connection, and every other method runs on the connection and
' transaction the caller passes in. Every method passes a ThreadAbortException on unchanged and
' wraps any other failure in an ApplicationException that names the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductArea

    ''' <summary>
    ''' Returns the ProductArea rows that satisfy every passed parameter, as a
    ''' clsRalbetoDtProductArea. With no parameters the WHERE clause is left out and all rows come
    ''' back. The connection and transaction are used exactly as given, so if the connection has a
    ''' pending transaction it must be passed in stTransaction or ADO.NET refuses to run the
    ''' command.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductArea
        Try
            ' Create the command text
            Dim lstSearchTerms As New List(Of String)
            Dim strCommandText As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Each parameter both supplies a value and names the column it filters: the name
            ' without '@' is put in brackets as the column, so every parameter must be named after
            ' a ProductArea column.
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' is rejected before any SQL runs. Because the throw happens
                ' inside this Try, it lands in the Catch below, and the caller sees it wrapped a
                ' second time inside the table error message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' String values become pattern matches, so SQL wildcards in the value take
                    ' effect. For example, @ProductAreaDescription set to 'Pack%' produces
                    ' [ProductAreaDescription] LIKE @ProductAreaDescription, which matches any
                    ' description that starts with Pack.
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any other value takes this branch; for example, an Integer 1 on
                    ' @ProductAreaActive gives [ProductAreaActive] = @ProductAreaActive. A Nothing
                    ' or DBNull value also lands here, and with SQL Server's default null handling
                    ' an = comparison with NULL matches no row.
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the command if required
            If lstSearchTerms.Count > 0 Then
                ' Terms are joined with AND, so two parameters give WHERE [A] LIKE @A AND [B] =
                ' @B, and a row must satisfy both to be returned.
                strCommandText &= " WHERE " & Join(lstSearchTerms.ToArray, " AND ")
            End If

            ' Passing the transaction lets this read see uncommitted changes made earlier in the
            ' same transaction. This method never opens, commits or rolls back anything itself.
            Using cmdCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                ' CommandTimeout is measured in seconds, and 15 is half the ADO.NET default of 30.
                ' When the limit is reached, the SqlException that follows is wrapped by the Catch
                ' below.
                cmdCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached here, not copies. ADO.NET
                ' rejects a parameter that already belongs to another command's collection, so
                ' each call needs newly created parameter objects.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataTableLike = New clsRalbetoDtProductArea
                    ' The new table is assigned to the function name before Fill so that it
                    ' becomes the return value. If the connection is closed, Fill opens it and
                    ' closes it again afterwards; an open connection is left open.
                    daAdapter.Fill(GetDataTableLike)

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            ' A thread abort is passed on as it is rather than wrapped, so the runtime's abort
            ' handling still sees the original exception type.
            Throw

        Catch excError As Exception

            ' Every other failure, including SQL errors and the parameter-name check above,
            ' becomes an ApplicationException whose message ends with the original message and
            ' whose InnerException keeps the original exception.
            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' strOrderBy is appended verbatim after the WHERE clause, so it must be valid ORDER BY text
    ''' such as "[ProductAreaSortOrder], [ProductAreaDescription]". An empty string leaves the
    ''' rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtProductArea
        ' Builds the same filter as GetDataTableLike and then always appends ' ORDER BY ' followed
        ' by whatever OrderByTerm returns for strOrderBy. The ORDER BY keyword is therefore
        ' present even when no parameters are passed.
        Try
            ' Create the command text
            Dim lstSearchTerms As New List(Of String)
            Dim strCommandText As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the command if required
            If lstSearchTerms.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstSearchTerms.ToArray, " AND ")
            End If

            ' Add the required ORDER BY clause.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Parameters are bound only to the WHERE terms. The ORDER BY text carries no
            ' parameters, so whatever OrderByTerm returns is sent as part of the SQL statement
            ' itself.
            Using cmdCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataTableLikeSort = New clsRalbetoDtProductArea
                    daAdapter.Fill(GetDataTableLikeSort)

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Fetches the rows whose ProductAreaID equals the given value. An ID with no matching row
    ''' yields an empty table rather than an exception.
    ''' </summary>
    Friend Overloads Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductAreaID As Integer) As clsRalbetoDtProductArea
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument.
                cmdCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataTable = New clsRalbetoDtProductArea
                    daAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Performs the same ID lookup as GetDataTable and adds the ORDER BY suffix from OrderByTerm.
    ''' The ID filter is passed as a parameter, while the sort text is concatenated into the
    ''' statement.
    ''' </summary>
    Friend Overloads Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductAreaID As Integer) As clsRalbetoDtProductArea
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataTableSort = New clsRalbetoDtProductArea
                    daAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataTable: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Loads the whole ProductArea table, unfiltered, into a new clsRalbetoDsProductArea, running
    ''' on the caller's connection and inside stTransaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsProductArea
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataSet = New clsRalbetoDsProductArea
                    ' If the typed dataset defines a table named ProductArea, the rows land in
                    ' that table. Without a table name, the adapter would fill a table using its
                    ' default name, Table.
                    daAdapter.Fill(GetDataSet, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Unfiltered dataset read with an ORDER BY clause. The returned table keeps the query's order
    ''' because Fill adds rows in the order they are read.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsProductArea
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataSetSort = New clsRalbetoDsProductArea
                    daAdapter.Fill(GetDataSetSort, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of the filtered read, except that every term uses =, even for string
    ''' values. Wildcard characters in a string, such as '%', are therefore compared literally and
    ''' do not act as patterns.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Try
            ' Create the command text
            Dim lstSearchTerms As New List(Of String)
            Dim strCommandText As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the command if required
            If lstSearchTerms.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstSearchTerms.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataSet = New clsRalbetoDsProductArea
                    ' The dataset is newly created, so there are no earlier rows to merge with,
                    ' and every row comes from this query.
                    daAdapter.Fill(GetDataSet, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Try
            ' Create the command text
            Dim lstSearchTerms As New List(Of String)
            Dim strCommandText As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, @ProductAreaDescription = 'Mixing' and @ProductAreaActive =
                    ' True give WHERE [ProductAreaDescription] = @ProductAreaDescription AND
                    ' [ProductAreaActive] = @ProductAreaActive.
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the command if required
            If lstSearchTerms.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstSearchTerms.ToArray, " AND ")
            End If

            ' Add the required ORDER BY clause.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataSetSort = New clsRalbetoDsProductArea
                    daAdapter.Fill(GetDataSetSort, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Dataset version of GetDataTableLike: string parameters become LIKE terms and all other
    ''' parameters become = terms. The matching rows are returned in the ProductArea table of a new
    ''' typed dataset.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Try
            ' Create the command text
            Dim lstSearchTerms As New List(Of String)
            Dim strCommandText As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the command if required
            If lstSearchTerms.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstSearchTerms.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataSetLike = New clsRalbetoDsProductArea
                    daAdapter.Fill(GetDataSetLike, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE-or-= filter of GetDataSetLike with the ORDER BY suffix used by the sorted
    ''' methods.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Try
            ' Create the command text
            Dim lstSearchTerms As New List(Of String)
            Dim strCommandText As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the command if required
            If lstSearchTerms.Count > 0 Then
                ' With no parameters, the statement is the plain SELECT followed directly by ORDER
                ' BY, which returns every row sorted.
                strCommandText &= " WHERE " & Join(lstSearchTerms.ToArray, " AND ")
            End If

            ' Add the required ORDER BY clause.
            strCommandText &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataSetLikeSort = New clsRalbetoDsProductArea
                    daAdapter.Fill(GetDataSetLikeSort, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as the ID overload of GetRecord and returns the same typed dataset
    ''' shape.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductAreaID As Integer) As clsRalbetoDsProductArea
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    GetDataSet = New clsRalbetoDsProductArea
                    daAdapter.Fill(GetDataSet, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetDataSet: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Loads the row with the given ProductAreaID into a new typed dataset. When no row has that
    ''' ID, the ProductArea table comes back empty, so callers should check its row count rather
    ''' than expect an exception.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductAreaID As Integer) As clsRalbetoDsProductArea
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"

            Using cmdCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset with GetRecord
                    GetRecord = New clsRalbetoDsProductArea
                    daAdapter.Fill(GetRecord, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetRecord: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Exact-match lookup on any set of columns: each parameter becomes an = term and the terms are
    ''' joined with AND. Nothing limits the result to one row, so every matching row comes back.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Try
            ' Create the command text
            Dim lstSearchTerms As New List(Of String)
            Dim strCommandText As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the command if required
            If lstSearchTerms.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstSearchTerms.ToArray, " AND ")
            End If

            Using cmdCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset with GetRecord
                    GetRecord = New clsRalbetoDsProductArea
                    daAdapter.Fill(GetRecord, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            Throw New ApplicationException("clsRalbetoDbProductArea.GetRecord: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Pattern version of GetRecord: string values are matched with LIKE, other values with =, and
    ''' all matching rows are returned.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductArea
        Try
            ' Create the command text
            Dim lstSearchTerms As New List(Of String)
            Dim strCommandText As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstSearchTerms.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Add the WHERE clause to the command if required
            If lstSearchTerms.Count > 0 Then
                strCommandText &= " WHERE " & Join(lstSearchTerms.ToArray, " AND ")
            End If

            ' As in the other caller-connection methods, whether Fill opens the connection depends
            ' on the state the caller left it in.
            Using cmdCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)

                    ' Fill the dataset with GetRecord
                    GetRecordLike = New clsRalbetoDsProductArea
                    daAdapter.Fill(GetRecordLike, "ProductArea")

                End Using
            End Using

        Catch threadEx As System.Threading.ThreadAbortException

            Throw

        Catch excError As Exception

            ' The message prefix names GetRecord, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProductArea.GetRecord: Error retrieving data from table ""ProductArea"": " & excError.Message, excError)

        End Try

    End Function

    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.RalbetoConnectionString, so the read runs
    ''' outside any caller's transaction and needs no connection from the caller.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Adds rows to the caller's dataset instead of creating a new one. If its ProductArea
        ' table has a primary key, incoming rows whose key already exists overwrite those rows;
        ' otherwise they are appended beside any rows already there.
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Because the connection is opened explicitly here, the adapter leaves it open
                ' after Fill, and it is closed further down.
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        ' If the dataset has no table named ProductArea, Fill creates one using
                        ' the columns returned by the query.
                        daAdapter.Fill(dsDataSet, "ProductArea")
                    End Using
                End Using
                ' On the normal path the connection is closed here. If Fill throws, this line is
                ' skipped, and disposal at the end of the Using block closes the connection
                ' instead.
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' A failure to open the connection, such as one caused by a bad connection string, is
            ' reported through this same wrapper, with the original exception kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted version of Fill that also uses its own connection. strOrderBy passes through
    ''' OrderByTerm, and the rows are added to the caller's dataset in the order the query returns
    ''' them.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            Dim strSQL As String = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        ' As in Fill, rows merge into any existing ProductArea table by primary
                        ' key when the table has one; otherwise they are appended.
                        daAdapter.Fill(dsDataSet, "ProductArea")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch tae As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures here carry the same 'clsRalbetoDbProductArea.Fill' prefix as Fill, with the
            ' original exception kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & ex.Message, ex)
        End Try
    End Sub

End Class
