' Reads rows of the CaterCareProcessedFile table into ADO.NET data sets, always selecting the same
' five columns; the methods differ only in how the SQL text is filtered, sorted and connected.
' Filters arrive as SqlParameter objects whose names, without the '@', are used as column names
' and joined into a WHERE clause with AND, and the Like variants switch string-valued filters from
' = to LIKE. Sort variants append ORDER BY text from OrderByTerm after any WHERE clause.
' Connections are either opened per call from Connection.RalbetoConnectionString or supplied by
' the caller, and the GetRecord methods also bind the caller's transaction. Each failure except a
' thread abort is rethrown as an ApplicationException that names the table and keeps the original
' as InnerException.
Partial Friend NotInheritable Class clsRalbetoDbCaterCareProcessedFile
    ''' <summary>
    ''' Runs inside the caller's transaction on the caller's connection and returns a new typed data
    ''' set, so rows read here see the transaction's uncommitted changes. Each parameter filters by
    ''' equality on the column of the same name. With no parameters, the query has no WHERE clause
    ''' and every row in the table is returned. The connection is neither opened nor closed here, so
    ''' its lifetime stays with the caller.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            ' The SQL is built from parameter names, so each name must start with '@' and must
            ' match a real column. The exception thrown here is inside the Try, so callers receive
            ' it wrapped once more by the Catch below.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim("@") strips '@' from both ends of the name, so a parameter "@Supplier"
                    ' produces "[Supplier] = @Supplier". The column name is taken from the
                    ' parameter itself, and the value is never pasted into the text.
                    asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If asWheres.Count > 0 Then
                ' Two parameters, "@FileType" and "@Supplier", give " WHERE [FileType] = @FileType
                ' AND [Supplier] = @Supplier"; the order of the clauses follows the order of the
                ' arguments.
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            ' Passing stTransaction binds the command to it. SqlClient rejects a command whose
            ' transaction belongs to another connection, and it also rejects a command with no
            ' transaction while the connection has a local transaction open.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                ' The query is cancelled after 15 seconds instead of the SqlCommand default of 30,
                ' and the timeout surfaces as the wrapped ApplicationException.
                scCommand.CommandTimeout = 15
                ' The caller's own parameter objects are attached to this command, and every
                ' placeholder written into the WHERE text has one of them behind it.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                    ' A fresh instance is filled on each call, so the result never mixes rows from
                    ' earlier queries.
                    GetRecord = New clsRalbetoDsCaterCareProcessedFile
                    sdaData.Fill(GetRecord, "CaterCareProcessedFile")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not hidden inside an
            ' ApplicationException and callers can still tell it apart.
            Throw
        Catch Ex As Exception
            ' The inner exception is kept, so the SqlException or the '@' error above stays
            ' available through InnerException.
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetRecord: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try

    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value. An Integer or a Nothing
                    ' value falls to =. A string wrapped in another type (for example SqlString)
                    ' also takes =, because TypeOf checks only for System.String.
                    If TypeOf spParam.Value Is String Then
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        ' A parameter whose Value is DBNull.Value produces "= @X", and under SQL
                        ' Server's default ANSI_NULLS that comparison matches no rows, so NULL
                        ' columns cannot be selected through these filters.
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If asWheres.Count > 0 Then
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                    GetRecordLike = New clsRalbetoDsCaterCareProcessedFile
                    sdaData.Fill(GetRecordLike, "CaterCareProcessedFile")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetRecord: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try

    End Function

    ''' <summary>
    ''' Unfiltered and unsorted load of the whole table into dsDataSet, using a connection opened
    ''' and closed within this call.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            ' A new connection per call means these Fill overloads cannot see uncommitted work in
            ' another connection's transaction; GetRecord is the path for that.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                        ' Rows go into the DataSet's "CaterCareProcessedFile" table, which Fill
                        ' creates if absent. If that table already has a primary key, rows with
                        ' matching keys are refreshed; without one, calling Fill twice on the same
                        ' DataSet appends duplicate rows.
                        sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                    End Using
                End Using
                ' Disposal at End Using also closes the connection, and that covers the path where
                ' Fill throws before this line is reached.
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Works like Fill, but strOrderBy is inserted as SQL text after ORDER BY. It must be a
    ''' valid sort list such as "[Supplier], [ProcessedFileID] DESC". An empty string leaves the
    ''' rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' The sort text goes after the FROM clause because no WHERE clause is possible in this
            ' overload.
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                        sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered load on a private connection, with the WHERE clause built from parameter
    ''' names in the same way as GetRecord. An empty ParamArray loads the whole table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If asWheres.Count > 0 Then
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            ' The SQL text is fully built before connecting, so a badly named parameter fails
            ' without ever opening a connection.
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                        sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Equality-filtered, sorted load on a private connection; it combines the WHERE building of
    ''' the filtered Fill with the ORDER BY of FillSort.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If asWheres.Count > 0 Then
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            ' ORDER BY has to be appended after the WHERE clause, because SQL does not accept a
            ' filter after the sort. Moving this line above the WHERE step would produce invalid
            ' SQL whenever parameters are given.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                        sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like-filtered load on a private connection: String values use LIKE and other values use =,
    ''' all combined with AND.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, @Supplier = "A%" together with @FileType = 2 gives "WHERE
                    ' [Supplier] LIKE @Supplier AND [FileType] = @FileType".
                    If TypeOf spParam.Value Is String Then
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If asWheres.Count > 0 Then
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                        sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Like-filtered and sorted load on a private connection; the WHERE clause is finished before
    ''' the ORDER BY text is added.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If asWheres.Count > 0 Then
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            ' Same ordering rule as in FillSort: the sort clause must come last in the statement.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                        sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows whose ProcessedFileID equals the given value. An ID that matches nothing, for
    ''' example 0 when no row has it, adds no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intProcessedFileID As Integer)
        Try
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID"
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so the
                    ' comparison is made against an int parameter.
                    scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
                    Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                        sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' The ID-filtered load with a caller-chosen sort; the WHERE is fixed in the literal, so ORDER
    ''' BY simply follows it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intProcessedFileID As Integer)
        Try
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
                    Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                        sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection with no transaction and no filter. If the connection is closed,
    ''' SqlDataAdapter.Fill opens it and closes it again afterwards; an open connection is left
    ''' open.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                    ' Because no transaction is set on the command, this fails if the caller's
                    ' connection currently has a local transaction open.
                    sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same as the caller-connection Fill, but sorted; the connection's open or closed state is
    ''' restored by Fill as described there.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)
        Try
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                    sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered load on the caller's connection. The statement shape matches the
    ''' private-connection overload, and only the connection's ownership differs.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If asWheres.Count > 0 Then
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                ' Parameters are attached only after the WHERE text has been built from their
                ' names, so each placeholder in the SQL has a matching parameter.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                    sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Equality-filtered, sorted load on the caller's connection without a transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If asWheres.Count > 0 Then
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            ' The sort text is added after any WHERE clause; with no parameters it follows FROM
            ' directly.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                    sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like-filtered load on the caller's connection; the rules for choosing LIKE or = are the same
    ''' as in GetRecordLike.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only System.String values switch to LIKE, so the same call can mix pattern
                    ' filters on text columns with exact filters on numeric ones.
                    If TypeOf spParam.Value Is String Then
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If asWheres.Count > 0 Then
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                    sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub
    ''' <summary>
    ''' Like-filtered, sorted load on the caller's connection. It is the most general of the
    ''' caller-connection variants, and it also runs without a transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim asWheres As New List(Of String)
            Dim strCommand As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                    Else
                        asWheres.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If asWheres.Count > 0 Then
                strCommand &= " WHERE " & Join(asWheres.ToArray, " AND ")
            End If
            ' The final statement has the shape SELECT … FROM … [WHERE …] ORDER BY …, and SQL
            ' requires this order.
            strCommand &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaData As New SqlClient.SqlDataAdapter(scCommand)
                    sdaData.Fill(dsDataSet, "CaterCareProcessedFile")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.Fill: Error retrieving data from table ""CaterCareProcessedFile"": " & Ex.Message, Ex)
        End Try
    End Sub

End Class
