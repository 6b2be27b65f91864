Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductPackaging

    ''' <summary>
    ''' Makes sure an ORDER BY clause only holds column names, brackets, commas, dots and sort keywords.
    ''' </summary>
    ''' <param name="strOrderBy">The ORDER BY clause to check.</param>
    Private Shared Sub CheckOrderByClause(ByVal strOrderBy As String)

        ' Nothing and an empty string both pass this check and leave the rows unsorted.
        If strOrderBy Is Nothing Then Return

        ' Each comma-separated item must be one column name, optionally followed by ASC or DESC.
        ' Column names are not checked against the table, so an unknown column fails only on the
        ' server. Other words, quotes, semicolons, parentheses, hyphens and '@' are rejected, so
        ' the clause cannot hold a further statement, string literals, SQL comments, function
        ' calls or parameter references. Example: "[ProductPackaging] DESC,
        ' ProductPackagingID" passes, but "LEN(ProductPackaging)" throws.
        If Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ArgumentException("Invalid character in ORDER BY clause: " & strOrderBy)
        End If

    End Sub

#Region "Get Data"

#Region "Get Dataset"

#Region "Equals"

    ''' <summary>
    ''' Returns all records in a dataset matching the the parameters specified.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects of parameters to filter the data with.</param>
    ''' <returns>A dataset containing all matching records.</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try

            Dim strQuery As String
            Dim sbWhere As New List(Of String)

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            ' An empty ParamArray adds no WHERE clause, so every row in the table is returned.
            ' Passing Nothing explicitly makes For Each throw, and that error reaches the caller
            ' wrapped.
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' This throw is inside the Try, so the general catch below wraps it a second
                    ' time. The caller gets an ApplicationException whose message and
                    ' InnerException both carry this text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column name is the parameter name with the '@' removed, so each
                    ' parameter name must match a column name exactly. Example:
                    ' "@ProductPackaging" gives "[ProductPackaging] = @ProductPackaging". Trim
                    ' also strips any trailing '@'.
                    sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] = ", spParam.ParameterName))

                End If
            Next

            ' Conditions are joined with AND. Two parameters give "WHERE [ProductPackagingID] =
            ' @ProductPackagingID AND [ProductPackaging] = @ProductPackaging".
            If sbWhere.Count > 0 Then strQuery &= " WHERE " & Join(sbWhere.ToArray, " AND ")

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strQuery, cnConnection)
                    ' CommandTimeout is measured in seconds. A query still running after 15
                    ' seconds raises a SqlException, which the general catch wraps.
                    cmCommand.CommandTimeout = 15
                    ' AddRange puts the caller's SqlParameter objects into this command's
                    ' collection. A SqlParameter can belong to only one collection at a time, so
                    ' callers should build new parameter objects for each call.
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsProductPackaging()
                        ' Fill puts the rows into the dataset table named
                        ' FieldNameProductPackaging. If the typed dataset has no table with that
                        ' name, Fill adds a new, untyped one instead.
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort keeps its own type and is not turned into
            ' an ApplicationException by the catch below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended, so SQL
            ' errors and timeouts stay visible to the caller.
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        ' Every path that reaches this line has filled dsDataSet, and every failure leaves through
        ' Throw. When nothing matches, the table is empty rather than Nothing.
        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns all records in a dataset matching the the parameters specified, in the order specified.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the order of the records returned.</param>
    ''' <param name="aspParams">An array of SqlParameter objects of parameters to filter the data with.</param>
    ''' <returns>A dataset containing all the matching records.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try

            ' The check runs inside the Try, so its ArgumentException reaches the caller wrapped
            ' in an ApplicationException. The rejected clause appears in the message.
            CheckOrderByClause(strOrderBy)

            Dim strQuery As String
            Dim sbWhere As New List(Of String)

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] = ", spParam.ParameterName))

                End If
            Next

            If sbWhere.Count > 0 Then strQuery &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            ' Appended after the WHERE clause because SQL requires ORDER BY to come last. A filter
            ' that matches nothing still gives an empty, sorted table.
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strQuery, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsProductPackaging()
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

#End Region

#Region "Like"

    ''' <summary>
    ''' Returns all records in a dataset "like" the parameters specified. For string type fields this means using the SQL LIKE operator.
    ''' For other type fields this means using the SQL equals operator.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects of parameters to filter the data with.</param>
    ''' <returns>A dataset containing all matching records.</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try

            Dim strQuery As String
            Dim sbWhere As New List(Of String)

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value, not on SqlDbType. A string
                    ' value is used as a LIKE pattern, so '%', '_' and '[' in it act as pattern
                    ' characters. Example: "Box%" matches "Box" and "Boxes". DBNull and every
                    ' non-string value use "=".
                    If TypeOf spParam.Value Is String Then
                        sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] LIKE ", spParam.ParameterName))
                    Else
                        sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] = ", spParam.ParameterName))
                    End If
                End If
            Next

            If sbWhere.Count > 0 Then strQuery &= " WHERE " & Join(sbWhere.ToArray, " AND ")

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strQuery, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsProductPackaging()
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns all records in a dataset "like" the parameters specified, in the order specified.
    ''' For string type fields this means using the SQL LIKE operator. For other type fields this means using the SQL equals operator.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the order of the records returned.</param>
    ''' <param name="aspParams">An array of SqlParameter objects of parameters to filter the data with.</param>
    ''' <returns>A dataset containing all the matching records.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try

            CheckOrderByClause(strOrderBy)

            Dim strQuery As String
            Dim sbWhere As New List(Of String)

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same rule as GetDataSetLike: strings become LIKE patterns, and every other
                    ' value type is compared with "=".
                    If TypeOf spParam.Value Is String Then
                        sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] LIKE ", spParam.ParameterName))
                    Else
                        sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] = ", spParam.ParameterName))
                    End If
                End If
            Next

            If sbWhere.Count > 0 Then strQuery &= " WHERE " & Join(sbWhere.ToArray, " AND ")
            strQuery &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strQuery, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsProductPackaging()
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

#End Region

#End Region

#Region "Get Record"

#Region "Get Record"

    ''' <summary>
    ''' Returns the record from the database with the specified arguments.
    ''' </summary>
    ''' <param name="intProductPackagingID">
    ''' Integer specifying the ProductPackagingID of the row to return.
    ''' </param>
    ''' <returns>A dataset containing the requested record data.</returns>
    Friend Shared Function GetDataSet(ByVal intProductPackagingID As Integer) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try

            Dim strQuery As String
            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strQuery, cnConnection)
                    cmCommand.CommandTimeout = 15
                    ' AddWithValue takes its SQL type from the Integer argument, so the value is
                    ' sent as int.
                    cmCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsProductPackaging()
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns the record in the database with the specified arguments, in the order specified.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the order of the records returned.</param>
    ''' <param name="intProductPackagingID">Integer specifying the ProductPackagingID of the row to return.</param>
    ''' <returns>A dataset containing the requested record data.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intProductPackagingID As Integer) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try

            CheckOrderByClause(strOrderBy)

            Dim strQuery As String
            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strQuery, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsProductPackaging()
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataSet: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function


    ''' <summary>
    ''' Returns the record from the database with the specified arguments.
    ''' </summary>
    ''' <param name="intProductPackagingID">
    ''' Integer specifying the ProductPackagingID of the row to return.
    ''' </param>
    ''' <returns>A dataset containing the requested record data.</returns>
    Friend Shared Function GetRecord(ByVal intProductPackagingID As Integer) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try

            Dim strQuery As String
            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strQuery, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsProductPackaging()
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetRecord: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns the record in the database with the specified arguments.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects of parameters to identify the record to return.</param>
    ''' <returns>A dataset containing the requested record data.</returns>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try

            Dim strQuery As String
            Dim sbWhere As New List(Of String)

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Nothing here limits the result to one row. Every matching row is returned,
                    ' and with no parameters the whole table is returned.
                    sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] = ", spParam.ParameterName))

                End If
            Next

            If sbWhere.Count > 0 Then strQuery &= " WHERE " & Join(sbWhere.ToArray, " AND ")

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strQuery, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsProductPackaging()
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetRecord: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

    ''' <summary>
    ''' Returns the record in the database "like" the specified arguments.
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects of parameters to identify the record to return.</param>
    ''' <returns>A dataset containing the requested record data.</returns>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsProductPackaging

        Dim dsDataSet As clsRalbetoDsProductPackaging

        Try

            Dim strQuery As String
            Dim sbWhere As New List(Of String)

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        ' As in GetRecord, more than one row can be returned, because a pattern
                        ' such as "%" matches every non-null value.
                        sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] LIKE ", spParam.ParameterName))
                    Else
                        sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] = ", spParam.ParameterName))
                    End If
                End If
            Next

            If sbWhere.Count > 0 Then strQuery &= " WHERE " & Join(sbWhere.ToArray, " AND ")

            Using cnConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlCommand(strQuery, cnConnection)
                    cmCommand.CommandTimeout = 15
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)
                        dsDataSet = New clsRalbetoDsProductPackaging()
                        daDataAdapter.Fill(dsDataSet, FieldNameProductPackaging)
                    End Using
                End Using

                cnConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetRecord: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return dsDataSet

    End Function

#End Region

#End Region

#Region "Get DataRow"

    ''' <summary>
    ''' Returns the record populating a clsRalbetoDrProductPackaging object.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <returns>A clsRalbetoDrProductPackaging object of populated with the record data.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrProductPackaging

        ' Stays Nothing when no row matches, so callers must test for Nothing before reading
        ' fields.
        Dim recRecord As clsRalbetoDrProductPackaging = Nothing

        Try

            Dim strQuery As String

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            ' The caller owns scConnection, and this method neither opens nor disposes it. Fill
            ' opens a closed connection and closes it again afterwards. An open connection is left
            ' open.
            Using cmCommand As New SqlCommand(strQuery, scConnection)
                cmCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    Using dtDataTable As New clsRalbetoDtProductPackaging()
                        daDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            ' The query has no ORDER BY, so when several rows match, the server
                            ' decides which row comes first. The cast works only while
                            ' clsRalbetoDtProductPackaging creates its rows as
                            ' clsRalbetoDrProductPackaging. Otherwise it throws InvalidCastException,
                            ' which is wrapped below.
                            recRecord = CType(dtDataTable.Rows(0), clsRalbetoDrProductPackaging)
                        End If
                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return recRecord

    End Function

    ''' <summary>
    ''' Returns the record populating a clsRalbetoDrProductPackaging object.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects of parameters to identify the record to return.</param>
    ''' <returns>A clsRalbetoDrProductPackaging object of populated with the record data.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductPackaging
        Dim recRecord As clsRalbetoDrProductPackaging = Nothing

        Try

            Dim strQuery As String
            Dim sbWhere As New List(Of String)

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] = ", spParam.ParameterName))
                End If
            Next

            If sbWhere.Count > 0 Then strQuery &= " WHERE " & Join(sbWhere.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strQuery, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    Using dtDataTable As New clsRalbetoDtProductPackaging()
                        daDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            recRecord = CType(dtDataTable.Rows(0), clsRalbetoDrProductPackaging)
                        End If
                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return recRecord

    End Function


    ''' <summary>
    ''' Returns the record populating a clsRalbetoDrProductPackaging object.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <param name="aspParams">An array of SqlParameter objects of parameters to identify the record to return.</param>
    ''' <returns>A clsRalbetoDrProductPackaging object of populated with the record data.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrProductPackaging
        ' Builds the same LIKE-or-equals filter as GetDataSetLike and returns only the first row
        ' of the unordered result, or Nothing.
        Dim recRecord As clsRalbetoDrProductPackaging = Nothing

        Try

            Dim strQuery As String
            Dim sbWhere As New List(Of String)

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] LIKE ", spParam.ParameterName))
                    Else
                        sbWhere.Add(String.Concat("[", spParam.ParameterName.Trim("@"c), "] = ", spParam.ParameterName))
                    End If
                End If
            Next

            If sbWhere.Count > 0 Then strQuery &= " WHERE " & Join(sbWhere.ToArray, " AND ")

            Using cmCommand As New SqlCommand(strQuery, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddRange(aspParams)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    Using dtDataTable As New clsRalbetoDtProductPackaging()
                        ' Fill opens and closes a closed scConnection by itself. A connection the
                        ' caller opened stays open.
                        daDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            recRecord = CType(dtDataTable.Rows(0), clsRalbetoDrProductPackaging)
                        End If
                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return recRecord

    End Function

    ''' <summary>
    ''' Returns the record populating a clsRalbetoDrProductPackaging object.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <param name="intProductPackagingID">The ProductPackagingID of the row to return.</param>
    ''' <returns>A clsRalbetoDrProductPackaging object of populated with the record data.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intProductPackagingID As Integer) As clsRalbetoDrProductPackaging

        ' Returns Nothing when no row has this ProductPackagingID.
        Dim recRecord As clsRalbetoDrProductPackaging = Nothing

        Try

            Dim strQuery As String

            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] WHERE [ProductPackagingID] = @ProductPackagingID"

            Using cmCommand As New SqlCommand(strQuery, scConnection)
                cmCommand.CommandTimeout = 15
                cmCommand.Parameters.AddWithValue("@ProductPackagingID", intProductPackagingID)

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    Using dtDataTable As New clsRalbetoDtProductPackaging()
                        daDataAdapter.Fill(dtDataTable)

                        If dtDataTable.Rows.Count > 0 Then
                            recRecord = CType(dtDataTable.Rows(0), clsRalbetoDrProductPackaging)
                        End If
                    End Using
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataRow: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

        Return recRecord

    End Function


#End Region

#Region "Get DataTable"

    ''' <summary>
    ''' Populates a clsRalbetoDtProductPackaging object with records.
    ''' </summary>
    ''' <param name="scConnection">An SqlConnection object to use for the command.</param>
    ''' <returns>A clsRalbetoDtProductPackaging object of populated with the record data.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtProductPackaging

        Try

            Dim strQuery As String
            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging]"

            ' The caller owns scConnection, and it is not closed or disposed here.
            Using cmCommand As New SqlCommand(strQuery, scConnection)
                cmCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    ' When the database table has no rows, this table stays empty rather than
                    ' Nothing.
                    Dim dtDataTable As New clsRalbetoDtProductPackaging()
                    daDataAdapter.Fill(dtDataTable)

                    ' Returning inside the Using blocks disposes the adapter and the command
                    ' first. The table itself is not disposed, and the caller owns it from here.
                    Return dtDataTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Populates a clsRalbetoDtProductPackaging object with records in a specified order.
    ''' </summary>
    ''' <param name="strOrderBy">Defines the order the records will be returned in.</param>
    ''' <param name="scConnection">An SqlConnection object.</param>
    ''' <returns>A clsRalbetoDtProductPackaging object of populated with the record data.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtProductPackaging

        Try

            ' With no WHERE clause, the sort applies to the whole table.
            CheckOrderByClause(strOrderBy)

            Dim strQuery As String
            strQuery = "SELECT [ProductPackagingID], [ProductPackaging] FROM [ProductPackaging] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmCommand As New SqlCommand(strQuery, scConnection)
                cmCommand.CommandTimeout = 15

                Using daDataAdapter As New SqlDataAdapter(cmCommand)
                    Dim dtDataTable As New clsRalbetoDtProductPackaging()
                    daDataAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductPackaging.GetDataTable: Error retrieving data from table ""ProductPackaging"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#End Region

End Class
