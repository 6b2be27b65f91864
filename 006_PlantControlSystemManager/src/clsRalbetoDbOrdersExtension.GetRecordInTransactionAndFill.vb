' Reads rows of the OrdersExtension table (OrderExtensionID, OrderID, OrderSource) through
' SqlClient. The Get functions return the rows in a new clsRalbetoDsOrdersExtension, and the Fill
' subs add them to a DataSet the caller passes in. Each method builds a SELECT, may add a WHERE
' clause made from the SqlParameter names and an ORDER BY made from a checked sort text, and runs
' it through a SqlDataAdapter into the table named "OrdersExtension". The Get functions use the
' caller's connection and transaction, Fill overloads without a connection argument open their own
' from Connection.RalbetoConnectionString, and the rest use the caller's connection without a
' transaction. Every failure except ThreadAbortException reaches the caller as an
' ApplicationException wrapping the cause.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbOrdersExtension

#Region "Get"
    ''' <summary>
    ''' Filters on the caller's connection and transaction, using LIKE for string-valued parameters
    ''' and = for all others, then sorts. The result is a new dataset, which is returned empty, not
    ''' Nothing, when no row matches.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersExtension
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            ' build WHERE
            For Each aspParam In aspParams
                ' Each parameter name must start with '@' because the column name is cut from it.
                ' The check runs before any SQL is sent, and its ApplicationException is caught
                ' below and wrapped a second time.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    ' Trim strips '@' from both ends, so '@OrderSource' holding 'Web%' becomes
                    ' '[OrderSource] LIKE @OrderSource'. No wildcard is added here, so any
                    ' wildcard must already be in the value.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Values that are not strings, DBNull.Value and Nothing included, get =, so
                    ' '@OrderID' holding 42 becomes '[OrderID] = @OrderID'.
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Two parameters give ' WHERE [OrderID] = @OrderID AND [OrderSource] LIKE
            ' @OrderSource'. An empty array adds no WHERE, so every row is read.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' The sort text is pasted into the SQL as is. It may hold only column names, each with
            ' an optional ASC or DESC, for example "[OrderID] DESC, [OrderSource]". Quotes,
            ' semicolons, dashes, parentheses and further words are rejected before anything runs.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' ORDER BY is appended after the WHERE text, as SQL requires. A Nothing sort skips the
            ' pattern check and is handed to OrderByTerm unchanged.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Giving the command stTransaction lets it run on a connection that holds a pending
            ' local transaction, which SqlCommand otherwise refuses. It also lets the read see
            ' that transaction's uncommitted changes.
            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' Fifteen seconds, in place of the SqlCommand default of 30.
                cmdCommand.CommandTimeout = 15
                ' The caller's SqlParameter objects are attached as they are. A SqlParameter can
                ' belong to only one parameter collection, so the same objects cannot be passed to
                ' a second call.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    ' The result lives in the function-name variable, so a dataset is returned
                    ' only when Fill completes. The rows land in its "OrdersExtension" table.
                    GetDataSetLikeSort = New clsRalbetoDsOrdersExtension()
                    daAdapter.Fill(GetDataSetLikeSort, "OrdersExtension")
                End Using
            End Using

        Catch ex As ThreadAbortException
            ' Rethrown without wrapping, so a thread abort keeps its own type and does not become
            ' an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other error, the '@' and sort checks included, is wrapped with its message
            ' appended and the original kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the rows whose OrderExtensionID equals the given number into a new dataset, on the
    ''' caller's connection and transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderExtensionID As Integer) As clsRalbetoDsOrdersExtension
        Try

            Dim strSql As String

            ' The key value is always sent as a parameter, so no text from the caller enters this
            ' SQL.
            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] WHERE [OrderExtensionID] = @OrderExtensionID"

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' set parameters
                cmdCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetDataSet = New clsRalbetoDsOrdersExtension()
                    ' When no row matches, the table is left empty, but the new dataset is still
                    ' returned.
                    daAdapter.Fill(GetDataSet, "OrdersExtension")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as GetDataSet with the same arguments. Only the method name in the error
    ''' text differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intOrderExtensionID As Integer) As clsRalbetoDsOrdersExtension
        Try

            Dim strSql As String

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] WHERE [OrderExtensionID] = @OrderExtensionID"

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' set parameters
                cmdCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetRecord = New clsRalbetoDsOrdersExtension()
                    daAdapter.Fill(GetRecord, "OrdersExtension")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetRecord: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality-only filter on the caller's connection and transaction. Unlike GetRecordLike, a
    ''' string value is compared with =, so 'Web%' matches only that literal text.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersExtension
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            ' build WHERE
            For Each aspParam In aspParams
                ' Runs before any SQL is sent. An array passed explicitly as Nothing fails in this
                ' loop and is reported wrapped, like every other error.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' '@OrderID' becomes '[OrderID] = @OrderID'. The column name is whatever is left
                ' of the parameter name once the '@' signs are trimmed.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            ' With no parameters the statement has no WHERE and returns the whole table.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' The parameters keep their own names and values, and the SQL text above refers to
                ' those names.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    ' A new dataset is created on each call, so rows from earlier calls never mix
                    ' in.
                    GetRecord = New clsRalbetoDsOrdersExtension()
                    daAdapter.Fill(GetRecord, "OrdersExtension")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetRecord: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same filter rules as GetDataSetLikeSort but has no ORDER BY, so row order is
    ''' whatever SQL Server returns.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersExtension
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            ' build WHERE
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only the runtime type of Value decides between LIKE and =. The parameter's
                ' SqlDbType plays no part.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND only, so every parameter must match.
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using cmdCommand As New SqlCommand(strSql, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 15
                ' Each parameter name must appear in the SQL text built above, and it does, since
                ' that text was built from these same names.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    GetRecordLike = New clsRalbetoDsOrdersExtension()
                    daAdapter.Fill(GetRecordLike, "OrdersExtension")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetRecord: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens its own connection from Connection.RalbetoConnectionString and reads every row into the
    ''' caller's dataset.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try

            Dim strSql As String

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            ' This method creates, opens and disposes its own connection, so it joins no caller
            ' transaction and depends on Connection.RalbetoConnectionString.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        ' Fill adds rows to the caller's "OrdersExtension" table and creates that
                        ' table if it is missing. Existing rows stay, and if the table has a
                        ' primary key, rows with a matching key are refreshed instead of added
                        ' again.
                        daAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using
                ' This Close covers the normal path. On an exception the Using block still
                ' disposes the connection, which closes it.
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try

            Dim strSql As String

            ' The sort text is checked before any connection is opened, so a rejected sort never
            ' reaches the server.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' There is no WHERE here, so the whole table is read in the requested order.
            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter on a connection of its own. The same parameter rules apply as in GetRecord
    ''' with parameters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            ' build WHERE
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' A string holding '%' is matched as literal text here. FillLike is the variant
                ' that treats it as a pattern.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' The parameters join this command's collection and stay attached to it after
                    ' the command is disposed.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus sort, on a connection opened here.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            ' build WHERE
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' This check runs after the WHERE loop, so a bad parameter name is reported before a
            ' bad sort text.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' For example, with '@OrderID' and "[OrderSource] DESC" the statement ends in ' WHERE
            ' [OrderID] = @OrderID ORDER BY ' followed by what OrderByTerm returns.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE for string values and = for all others, on a connection opened here, with no sort.
    ''' </summary>
    Friend Overloads Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            ' build WHERE
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' '@OrderSource' holding 'A%' matches every OrderSource that starts with A.
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' An empty parameter array adds nothing, and the command then reads every row.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The LIKE filter plus a sort, on a connection opened here.
    ''' </summary>
    Friend Overloads Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            ' build WHERE
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' This check runs after the LIKE/= clauses are built and before the connection opens.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The ORDER BY follows the WHERE so that the sort applies to the filtered rows.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the rows whose OrderExtensionID equals the given number to the caller's dataset, using
    ''' a connection opened here.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intOrderExtensionID As Integer)
        Try

            Dim strSql As String

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] WHERE [OrderExtensionID] = @OrderExtensionID"

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' Set parameters
                    cmdCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows for one OrderExtensionID, sorted, into the caller's dataset, using a
    ''' connection opened here.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intOrderExtensionID As Integer)
        Try

            Dim strSql As String

            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The sort text follows the fixed WHERE clause, after the check above.
            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] WHERE [OrderExtensionID] = @OrderExtensionID ORDER BY " & OrderByTerm(strOrderBy)

            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As New SqlCommand(strSql, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' Set parameters
                    cmdCommand.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                    Using daAdapter As New SqlDataAdapter(cmdCommand)
                        daAdapter.Fill(dsDataSet, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' No Open is called here. SqlDataAdapter.Fill opens a closed connection and closes it
    ''' afterwards, and leaves an open one open. No transaction is set, so a connection with a
    ''' pending local transaction makes SqlCommand raise an error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        Try

            Dim strSql As String

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    ' The caller keeps ownership of the connection. This method only disposes the
                    ' command and the adapter.
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sorted read of the whole table on the caller's connection, with no transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try

            Dim strSql As String

            ' A rejected sort throws before the caller's connection is touched.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter on the caller's connection, with no transaction. Whether the connection is
    ''' open or closed is left as it was.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            ' build WHERE
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Each parameter name must match a column of OrdersExtension once its '@' is
                ' trimmed, or SQL Server rejects the statement and the error comes back wrapped.
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                ' The parameter objects attached here cannot be added to another command
                ' afterwards.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Equality filter plus sort on the caller's connection, with no transaction.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try

            Dim strSql As String
            Dim aspParam As SqlParameter
            Dim lstWhere As New List(Of String)

            strSql = "SELECT [OrderExtensionID], [OrderID], [OrderSource] FROM [OrdersExtension]"
            ' build WHERE
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                lstWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then strSql &= " WHERE " & Join(lstWhere.ToArray(), " AND ")
            ' As in the other sorted overloads, the sort is checked only after the WHERE loop.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New SqlCommand(strSql, scConnection)
                cmdCommand.CommandTimeout = 15
                ' Parameters are bound after the SQL text is final, and the WHERE clause names
                ' each one of them.
                cmdCommand.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdCommand)
                    daAdapter.Fill(dsDataSet, "OrdersExtension")
                End Using
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.Fill: Error retrieving data from table ""OrdersExtension"": " & ex.Message, ex)
        End Try
    End Sub

#End Region
End Class
