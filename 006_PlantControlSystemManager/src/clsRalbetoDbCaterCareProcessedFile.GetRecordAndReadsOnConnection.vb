' Reads rows of the CaterCareProcessedFile table into the typed data set, data table and data row
' classes used with this partial class. Each method builds one SELECT of the same five columns and
' runs it through a SqlDataAdapter with a 15-second command timeout. Where a method filters by
' caller-supplied SqlParameters, it builds the WHERE clause from the parameter names; the sorted
' variants then add an ORDER BY taken through OrderByTerm. GetRecord and GetRecordLike open and
' close their own connection from modGlobals.Connection, and every other method runs on the
' connection the caller passes. Failures other than ThreadAbortException are rethrown as
' ApplicationException, with a method label in the message and the original error kept as
' InnerException.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbCaterCareProcessedFile
#Region " Public Methods "
    ''' <summary>
    ''' Opens its own connection from modGlobals.Connection.RalbetoConnectionString, unlike the
    ''' other methods, which run on the connection the caller passes. Returns a data set holding
    ''' all rows that match every parameter by equality.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCaterCareProcessedFile
        ' The SQL is built and the parameters are checked before the connection opens, so a badly
        ' named parameter fails without contacting the server. The validation's own
        ' ApplicationException is caught by the general Catch below and wrapped again. Callers
        ' therefore see the "missing leading '@'" text inside the outer message and as its
        ' InnerException.
        Try
            Dim sSql As String
            ' Holds one condition per parameter, such as "[Supplier] = @Supplier". The conditions
            ' are joined with AND, so a row must satisfy every one of them to be returned.
            Dim ltParams As New List(Of String)
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Each parameter name is used twice: as the column name and as the placeholder. It
                ' must therefore be "@" followed by an existing column of this table. Only the
                ' name becomes SQL text; the value is always sent as a parameter.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The brackets quote the column name, so the condition parses even when the
                    ' column name is a reserved word.
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With no parameters the list stays empty and no WHERE is added, so the call returns
            ' every row of the table.
            If ltParams.Count > 0 Then
                ' Worked example: "@FileType" = 3 and "@Supplier" = "A1" produce "... FROM
                ' [CaterCareProcessedFile] WHERE [FileType] = @FileType AND [Supplier] =
                ' @Supplier".
                sSql &= " WHERE " & Join(ltParams.ToArray, " AND ")
            End If

            ' The connection is opened here and disposed at End Using, even when Fill throws, so
            ' it does not stay open after a failure.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                    ' The timeout is in seconds. A query that runs longer raises a SqlException,
                    ' which the general Catch wraps like any other error.
                    scCommand.CommandTimeout = 15
                    ' The caller's SqlParameter objects themselves are added to the command.
                    ' ADO.NET lets a parameter belong to only one command's collection at a time,
                    ' so each call should get its own parameter objects.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim oDs As New clsRalbetoDsCaterCareProcessedFile
                        ' Fill writes its results into the data set's table named
                        ' "CaterCareProcessedFile", creating that table if it is missing. When no
                        ' row matches, the data set is still returned; its table is simply empty.
                        sdaAdapter.Fill(oDs, "CaterCareProcessedFile")
                        ' The result is assigned inside the Using blocks. Disposing the adapter
                        ' and the command afterwards does not empty the data set that was already
                        ' filled.
                        GetRecord = oDs
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            ' The prefix names the method and the table, the message carries the original text,
            ' and the original exception stays attached for its full details.
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetRecord: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim sSql As String
            Dim ltParams As New List(Of String)
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The test looks at the runtime type of the value. Integer, Date, DBNull.Value and
                ' Nothing are not String, so those parameters get "=". For example, "@FileType" =
                ' 3 gives "[FileType] = @FileType", while "@Identifier" = "INV%" gives
                ' "[Identifier] LIKE @Identifier".
                If TypeOf spParam.Value Is String Then
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If ltParams.Count > 0 Then
                sSql &= " WHERE " & Join(ltParams.ToArray, " AND ")
            End If

            ' As in GetRecord, the connection is opened only after the whole statement has been
            ' built, and End Using releases it even on failure.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The placeholders in the WHERE text are the parameters' own names, so every
                    ' condition binds to the parameter that produced it.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                        Dim oDs As New clsRalbetoDsCaterCareProcessedFile
                        ' When nothing matches the patterns, the data set's table is left with no
                        ' rows.
                        sdaAdapter.Fill(oDs, "CaterCareProcessedFile")
                        GetRecordLike = oDs
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetRecord: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Returns the first row of an unfiltered, unordered SELECT, so which row comes back depends on
    ''' the order the server returns; it returns Nothing when the table is empty.
    ''' SqlDataAdapter.Fill opens the caller's connection if it is closed and closes it again
    ''' afterwards, and it leaves an already open connection open.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrCaterCareProcessedFile
        ' Setting the result to Nothing first means a query with no rows returns Nothing rather
        ' than throwing.
        GetDataRow = Nothing
        Try
            Dim sSql As String
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using oDt As New clsRalbetoDtCaterCareProcessedFile
                        ' Fill loads every row returned by the query, even though only the first
                        ' one is handed back.
                        sdaAdapter.Fill(oDt)
                        If oDt.Rows.Count > 0 Then
                            ' The cast requires the typed table to hold rows of the nested
                            ' clsRalbetoDrCaterCareProcessedFile type. An InvalidCastException
                            ' here is wrapped like any other error.
                            GetDataRow = DirectCast(oDt.Rows(0), Global.PlantControlSystemManager.clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataRow: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCaterCareProcessedFile
        GetDataRow = Nothing
        Try
            Dim sSql As String
            Dim ltParams As New List(Of String)
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If ltParams.Count > 0 Then
                sSql &= " WHERE " & Join(ltParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The parameter names match the placeholders just written into the WHERE text,
                ' which is how the values reach the query.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using oDt As New clsRalbetoDtCaterCareProcessedFile
                        sdaAdapter.Fill(oDt)
                        ' When nothing matches, the result stays Nothing from the assignment at
                        ' the top of the method.
                        If oDt.Rows.Count > 0 Then
                            GetDataRow = DirectCast(oDt.Rows(0), Global.PlantControlSystemManager.clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataRow: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' String-valued parameters are compared with LIKE, so a pattern can match many rows. Only the
    ''' first row the server returns is given back, and the query has no ORDER BY to fix which row
    ''' that is.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrCaterCareProcessedFile
        GetDataRowLike = Nothing
        Try
            Dim sSql As String
            Dim ltParams As New List(Of String)
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' DBNull.Value and numbers are not String, so those parameters use "="; only
                ' String values are compared as patterns.
                If TypeOf spParam.Value Is String Then
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If ltParams.Count > 0 Then
                sSql &= " WHERE " & Join(ltParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using oDt As New clsRalbetoDtCaterCareProcessedFile
                        sdaAdapter.Fill(oDt)
                        If oDt.Rows.Count > 0 Then
                            ' With no match the result stays Nothing. An empty pattern match is
                            ' not treated as an error.
                            GetDataRowLike = DirectCast(oDt.Rows(0), Global.PlantControlSystemManager.clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataRow: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal intProcessedFileID As Integer) As clsRalbetoDrCaterCareProcessedFile
        GetDataRow = Nothing
        Try
            Dim sSql As String
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID"
            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Using oDt As New clsRalbetoDtCaterCareProcessedFile
                        sdaAdapter.Fill(oDt)
                        If oDt.Rows.Count > 0 Then
                            ' If several rows share the ID, only the first one the server returns
                            ' is used.
                            GetDataRow = DirectCast(oDt.Rows(0), Global.PlantControlSystemManager.clsRalbetoDbCaterCareProcessedFile.clsRalbetoDrCaterCareProcessedFile)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataRow: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new typed table, with no filter and no ordering.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim sSql As String
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    ' The table is created before Fill, so a query with no rows returns an empty
                    ' typed table, not Nothing. If Fill throws, the Catch rethrows and no table is
                    ' returned.
                    GetDataTable = New clsRalbetoDtCaterCareProcessedFile
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Returns every row of the table, sorted by the ORDER BY term that OrderByTerm builds from
    ''' strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim sSql As String
            ' strOrderBy is appended as SQL text, not as a parameter, so it must be a valid
            ' ORDER BY list of these columns, such as "[Supplier], [Identifier] DESC".
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDtCaterCareProcessedFile
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Filters by equality on each parameter, building the WHERE text as GetRecord does. It returns
    ''' all matching rows; with no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim sSql As String
            Dim ltParams As New List(Of String)
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If ltParams.Count > 0 Then
                sSql &= " WHERE " & Join(ltParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The caller's parameter objects are added to this command, so they must not
                ' already belong to another command's collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsRalbetoDtCaterCareProcessedFile
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Filters by equality on each parameter, then sorts the result.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim sSql As String
            Dim ltParams As New List(Of String)
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If ltParams.Count > 0 Then
                sSql &= " WHERE " & Join(ltParams.ToArray, " AND ")
            End If
            ' ORDER BY is appended after the WHERE clause, as SQL requires. For example: "...
            ' WHERE [FileType] = @FileType ORDER BY " followed by whatever OrderByTerm returns.
            sSql = sSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDtCaterCareProcessedFile
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataTableLikeSort but without sorting: String values are compared with LIKE
    ''' and all other values with "=". Every matching row is returned, in the order the server
    ''' produces.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim sSql As String
            Dim ltParams As New List(Of String)
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The runtime type of the value chooses the operator, so the same parameter name
                ' filters by pattern with a String value and by equality with an Integer value.
                If TypeOf spParam.Value Is String Then
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If ltParams.Count > 0 Then
                sSql &= " WHERE " & Join(ltParams.ToArray, " AND ")
            End If

            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsRalbetoDtCaterCareProcessedFile
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Compares String values with LIKE and all other values with "=", then sorts the matching rows
    ''' by the OrderByTerm result.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim sSql As String
            Dim ltParams As New List(Of String)
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            For Each spParam As SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ltParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If ltParams.Count > 0 Then
                sSql &= " WHERE " & Join(ltParams.ToArray, " AND ")
            End If
            ' The sort is applied after the WHERE clause, so only the matching rows are ordered.
            sSql = sSql & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableLikeSort = New clsRalbetoDtCaterCareProcessedFile
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Returns the rows with the given ProcessedFileID as a typed table. Unlike the GetDataRow
    ''' overload for an ID, no match gives an empty table rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal intProcessedFileID As Integer) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim sSql As String
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID"
            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                ' The ID is sent as a parameter, so the SQL text stays the same for every ID
                ' value.
                scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsRalbetoDtCaterCareProcessedFile
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
    ''' <summary>
    ''' Filters by ProcessedFileID and sorts the result. The ORDER BY text is appended after the
    ''' fixed WHERE clause in the same string.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intProcessedFileID As Integer) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim sSql As String
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID" & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsRalbetoDtCaterCareProcessedFile
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataTable: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function


    ''' <summary>
    ''' Returns the same data set that GetRecord returns when called with no parameters, but it runs
    ''' on the caller's connection. Fill opens and closes that connection if it arrives closed.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim sSql As String
            sSql = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] FROM [CaterCareProcessedFile]"
            Using scCommand As New SqlClient.SqlCommand(sSql, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    Dim oDs As New clsRalbetoDsCaterCareProcessedFile
                    ' Rows go into the data set's table named "CaterCareProcessedFile", the same
                    ' name GetRecord uses, so callers can read either result the same way.
                    sdaAdapter.Fill(oDs, "CaterCareProcessedFile")
                    GetDataSet = oDs
                End Using
            End Using
        Catch exError As ThreadAbortException
            ' just rethrow this one, don't add any information because it's just control information
            ' for the thread manager and doesn't actually constitute an error
            Throw
        Catch exError As Exception
            ' As in the other methods, the original exception is kept as InnerException and its
            ' message is added after the method label.
            Throw New ApplicationException("clsRalbetoDbCaterCareProcessedFile.GetDataSet: " & "Error retrieving data from table ""CaterCareProcessedFile"": " & exError.Message, exError)
        End Try
    End Function
#End Region
End Class
