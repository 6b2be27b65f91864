Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbProductArea

#Region " Fill Dataset Methods "

    ''' <summary>
    ''' Fills requested data from table [ProductArea] into a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Reference to DataSet.
    ''' </param>
    ''' <param name="aspParams">
    ''' Array of requested parameters for SELECT Query.
    ''' </param>
    ''' <exception cref="System.ApplicationException">
    ''' Throws ApplicationException error back to calling function.
    ''' </exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        ' Each parameter becomes a filter on the column of the same name, so a parameter name
        ' without its '@' must be a column of [ProductArea]. With no parameters, every row is
        ' returned.
        Try
            Dim strSQLStatement As String
            Dim objParam As SqlParameter
            Dim strWhereParameters As New List(Of String)

            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Check if we have any parameters to pass
            For Each objParam In aspParams
                ' Ensure paramater name starts with "@"
                If Not objParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the catch below wraps it again and the
                    ' caller sees it after the generic retrieval message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Add paramater name to array used for WHERE clause
                strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            ' Example: "@ProductAreaActive" then "@ProductAreaID" gives " WHERE
            ' [ProductAreaActive] = @ProductAreaActive AND [ProductAreaID] = @ProductAreaID", in
            ' argument order.
            If (strWhereParameters.Count > 0) Then
                ' Filters are joined with AND only, so a row must match every parameter. A
                ' parameter whose Value is DBNull is compared with "=", which matches no rows
                ' under the default ANSI_NULLS setting.
                strSQLStatement &= " WHERE " & Join(strWhereParameters.ToArray, " AND ")
            End If
            ' Connect to the Database
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' This overload owns its connection: it is opened here and disposed at End Using,
                ' so it cannot take part in a caller's transaction.
                scConnection.Open()
                ' Fill the DataSet
                Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                    ' 15 seconds, half the SqlCommand default of 30. A slower query ends in a
                    ' timeout that reaches the caller wrapped in ApplicationException.
                    scCommand.CommandTimeout = 15
                    ' A SqlParameter can belong to only one parameter collection, and disposing
                    ' the command does not release it. The same parameter objects therefore cannot
                    ' be passed to a second call.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' Rows are added to the "ProductArea" table of the DataSet, which is
                        ' created if absent. Unless that table has a primary key, filling twice
                        ' duplicates rows.
                        sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                    End Using
                End Using
                ' Close conneciton
                scConnection.Close()
            End Using ' scConnection
        Catch threadExc As System.Threading.ThreadAbortException
            ' Rethrown unchanged so a thread abort keeps its type instead of being wrapped by the
            ' catch below.
            Throw
        Catch exc As System.Exception
            ' Every failure, including the argument checks above, reaches the caller as
            ' ApplicationException with the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the parameter Fill, plus an ORDER BY taken from strOrderBy. The sort text is
    ''' concatenated into the SQL, so the pattern check below is the only limit on what it may
    ''' contain.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLStatement As String
            Dim objParam As SqlParameter
            Dim strWhereParameters As New List(Of String)

            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Check if we have any parameters to pass
            For Each objParam In aspParams
                ' Ensure paramater name starts with "@"
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Add paramater name to array used for WHERE clause
                strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If (strWhereParameters.Count > 0) Then
                strSQLStatement &= " WHERE " & Join(strWhereParameters.ToArray, " AND ")
            End If
            ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                ' Only column names, each with an optional ASC or DESC, pass. Empty text, quotes,
                ' semicolons, parentheses and operators are rejected. A Nothing strOrderBy makes
                ' Regex.IsMatch throw ArgumentNullException, which is wrapped the same way.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Must follow the WHERE clause, since SQL requires ORDER BY last. Example:
            ' "[ProductAreaSortOrder] DESC, [ProductAreaDescription]" passes and is appended as
            ' written.
            strSQLStatement &= " ORDER BY " & strOrderBy
            ' Connect to the Database
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Fill the DataSet
                Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                    End Using
                End Using
                ' Close conneciton
                scConnection.Close()
            End Using ' scConnection
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Like the parameter Fill, but String values are compared with LIKE. No wildcard is added
    ''' here, so the caller puts % or _ into the value.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLStatement As String
            Dim objParam As SqlParameter
            Dim strWhereParameters As New List(Of String)

            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Check if we have any parameters to pass
            For Each objParam In aspParams
                ' Ensure paramater name starts with "@"
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Add paramater name to array used for WHERE clause
                If TypeOf objParam.Value Is String Then
                    ' A String value without % or _ then behaves like an exact match.
                    strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    ' Every non-String value uses "=", including DBNull and a Value left as
                    ' Nothing.
                    strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If (strWhereParameters.Count > 0) Then
                strSQLStatement &= " WHERE " & Join(strWhereParameters.ToArray, " AND ")
            End If
            ' Connect to the Database
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Fill the DataSet
                Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                    End Using
                End Using
                ' Close conneciton
                scConnection.Close()
            End Using ' scConnection
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Combines FillLike's filter rules with FillSort's ORDER BY check. Parameter names are
    ''' validated before the sort text.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLStatement As String
            Dim objParam As SqlParameter
            Dim strWhereParameters As New List(Of String)

            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Check if we have any parameters to pass
            For Each objParam In aspParams
                ' Ensure paramater name starts with "@"
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Add paramater name to array used for WHERE clause
                If TypeOf objParam.Value Is String Then
                    strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If (strWhereParameters.Count > 0) Then
                strSQLStatement &= " WHERE " & Join(strWhereParameters.ToArray, " AND ")
            End If
            ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' Appended after the WHERE clause. Example: "ProductAreaSortOrder" sorts by that
            ' column ascending.
            strSQLStatement &= " ORDER BY " & strOrderBy
            ' Connect to the Database
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Fill the DataSet
                Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                    End Using
                End Using
                ' Close conneciton
                scConnection.Close()
            End Using ' scConnection
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills requested data from table [ProductArea] into a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Reference to DataSet.
    ''' </param>
    ''' <param name="intProductAreaID">
    ''' [ProductAreaID] value used for SELECT Query.
    ''' </param>
    ''' <exception cref="System.ApplicationException">
    ''' Throws ApplicationException error back to calling function.
    ''' </exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intProductAreaID As Integer)
        ' Filters on [ProductAreaID] only. With no matching row, the table is still created in the
        ' DataSet but stays empty.
        Try
            Dim strSQLStatement As String
            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"
            ' Connect to the Database
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Fill the DataSet
                Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer argument.
                    scCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                    End Using
                End Using
                ' Close conneciton
                scConnection.Close()
            End Using ' scConnection
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' The sort text is checked before any SQL is built, so a rejected clause never opens a
    ''' connection.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intProductAreaID As Integer)
        Try
            Dim strSQLStatement As String
            ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID ORDER BY " & strOrderBy
            ' Connect to the Database
            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                scConnection.Open()
                ' Fill the DataSet
                Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                    Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                    End Using
                End Using
                ' Close conneciton
                scConnection.Close()
            End Using ' scConnection
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills requested data from table [ProductArea] into a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Reference to DataSet.
    ''' </param>
    ''' <param name="scConnection">
    ''' Reference to SqlConnection object to be used to fill DataSet.
    ''' </param>
    ''' <exception cref="System.ApplicationException">
    ''' Throws ApplicationException error back to calling function.
    ''' </exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' The caller owns scConnection: it is not disposed here. SqlDataAdapter.Fill opens a
        ' closed connection for the call and closes it again, and leaves an open one open.
        Try
            Dim strSQLStatement As String
            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                ' No transaction is set, so if scConnection has a pending local transaction the
                ' command throws InvalidOperationException. Use the overloads that take
                ' stTransaction then.
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Same as Fill with a caller-owned connection, plus the ORDER BY check. The connection is left
    ''' in the state the caller gave it.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        Try
            Dim strSQLStatement As String
            ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] ORDER BY " & strOrderBy
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills requested data from table [ProductArea] into a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Reference to DataSet.
    ''' </param>
    ''' <param name="scConnection">
    ''' Reference to SqlConnection object to be used to fill DataSet.
    ''' </param>
    ''' <param name="aspParams">
    ''' Array of requested parameters for SELECT Query.
    ''' </param>
    ''' <exception cref="System.ApplicationException">
    ''' Throws ApplicationException error back to calling function.
    ''' </exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        ' The caller's connection is used with parameter filters built as in the connection-owning
        ' Fill. An open or closed connection both work.
        Try
            Dim strSQLStatement As String
            Dim objParam As SqlParameter
            Dim strWhereParameters As New List(Of String)

            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Check if we have any parameters to pass
            For Each objParam In aspParams
                ' Ensure paramater name starts with "@"
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Add paramater name to array used for WHERE clause
                strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If (strWhereParameters.Count > 0) Then
                strSQLStatement &= " WHERE " & Join(strWhereParameters.ToArray, " AND ")
            End If
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                scCommand.CommandTimeout = 15
                ' The parameters join this command's collection and stay attached after it is
                ' disposed, so they cannot be reused in another call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Parameter names are validated first, then the sort text. Either failure throws before the
    ''' command is created.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLStatement As String
            Dim objParam As SqlParameter
            Dim strWhereParameters As New List(Of String)

            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Check if we have any parameters to pass
            For Each objParam In aspParams
                ' Ensure paramater name starts with "@"
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Add paramater name to array used for WHERE clause
                strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If (strWhereParameters.Count > 0) Then
                strSQLStatement &= " WHERE " & Join(strWhereParameters.ToArray, " AND ")
            End If
            ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQLStatement &= " ORDER BY " & strOrderBy
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE for String values and "=" for others, on the caller's connection. Wildcards come from
    ''' the caller.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLStatement As String
            Dim objParam As SqlParameter
            Dim strWhereParameters As New List(Of String)

            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Check if we have any parameters to pass
            For Each objParam In aspParams
                ' Ensure paramater name starts with "@"
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Add paramater name to array used for WHERE clause
                If TypeOf objParam.Value Is String Then
                    strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If (strWhereParameters.Count > 0) Then
                strSQLStatement &= " WHERE " & Join(strWhereParameters.ToArray, " AND ")
            End If
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' LIKE filters and a checked ORDER BY on the caller's connection. The connection is neither
    ''' opened nor disposed here.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter())
        Try
            Dim strSQLStatement As String
            Dim objParam As SqlParameter
            Dim strWhereParameters As New List(Of String)

            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Check if we have any parameters to pass
            For Each objParam In aspParams
                ' Ensure paramater name starts with "@"
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Add paramater name to array used for WHERE clause
                If TypeOf objParam.Value Is String Then
                    strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & objParam.ParameterName)
                Else
                    strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
                End If
            Next
            If (strWhereParameters.Count > 0) Then
                strSQLStatement &= " WHERE " & Join(strWhereParameters.ToArray, " AND ")
            End If
            ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQLStatement &= " ORDER BY " & strOrderBy
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills requested data from table [ProductArea] into a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Reference to DataSet.
    ''' </param>
    ''' <param name="scConnection">
    ''' Reference to SqlConnection object to be used to fill DataSet.
    ''' </param>
    ''' <param name="intProductAreaID">
    ''' [ProductAreaID] value used for SELECT Query.
    ''' </param>
    ''' <exception cref="System.ApplicationException">
    ''' Throws ApplicationException error back to calling function.
    ''' </exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intProductAreaID As Integer)
        ' Single-row lookup by [ProductAreaID] on the caller's connection. The Integer parameter
        ' is typed int by AddWithValue.
        Try
            Dim strSQLStatement As String
            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID"
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' The sort check runs before the statement is built. The caller's connection is left as it
    ''' was.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intProductAreaID As Integer)
        Try
            Dim strSQLStatement As String
            ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] WHERE [ProductAreaID] = @ProductAreaID ORDER BY " & strOrderBy
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@ProductAreaID", intProductAreaID)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills requested data from table [ProductArea] into a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Reference to DataSet.
    ''' </param>
    ''' <param name="scConnection">
    ''' Reference to SqlConnection object to be used to fill DataSet.
    ''' </param>
    ''' <param name="stTransaction">
    ''' Reference to current SqlTransaction object (used within a Transaction).
    ''' </param>
    ''' <exception cref="System.ApplicationException">
    ''' Throws ApplicationException error back to calling function.
    ''' </exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' stTransaction must belong to scConnection and still be pending. Otherwise the command
        ' throws, and the error reaches the caller wrapped in ApplicationException.
        Try
            Dim strSQLStatement As String
            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
                ' Reads run inside the caller's transaction, so they see its uncommitted changes.
                ' Commit and rollback stay with the caller.
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction overload with a checked ORDER BY. An invalid sort clause throws before the
    ''' transaction is touched.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQLStatement As String
            ' Only allow column names, brackets, commas and sort directions in the ORDER BY clause
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea] ORDER BY " & strOrderBy
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Fills requested data from table [ProductArea] into a DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Reference to DataSet.
    ''' </param>
    ''' <param name="scConnection">
    ''' Reference to SqlConnection object to be used to fill DataSet.
    ''' </param>
    ''' <param name="stTransaction">
    ''' Reference to current SqlTransaction object (used within a Transaction).
    ''' </param>
    ''' <param name="aspParams">
    ''' Array of requested parameters for SELECT Query.
    ''' </param>
    ''' <exception cref="System.ApplicationException">
    ''' Throws ApplicationException error back to calling function.
    ''' </exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As SqlParameter())
        ' Parameter filters as in Fill, run inside the caller's transaction. Each parameter name
        ' without its '@' must be a column of [ProductArea].
        Try
            Dim strSQLStatement As String
            Dim objParam As SqlParameter
            Dim strWhereParameters As New List(Of String)

            strSQLStatement = "SELECT [ProductAreaID], [ProductAreaDescription], [ProductAreaActive], [ProductAreaSortOrder] FROM [ProductArea]"
            ' Check if we have any parameters to pass
            For Each objParam In aspParams
                ' Ensure paramater name starts with "@"
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Add paramater name to array used for WHERE clause
                strWhereParameters.Add("[" & objParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & objParam.ParameterName)
            Next
            If (strWhereParameters.Count > 0) Then
                strSQLStatement &= " WHERE " & Join(strWhereParameters.ToArray, " AND ")
            End If
            ' Fill the DataSet
            Using scCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' Parameters are attached after the command is enlisted. Their names must match
                ' the placeholders built above, or SQL Server reports an undeclared variable.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "ProductArea")
                End Using
            End Using ' scCommand
        Catch threadExc As System.Threading.ThreadAbortException
            Throw
        Catch exc As System.Exception
            Throw New ApplicationException("clsRalbetoDbProductArea.Fill: Error retrieving data from table ""ProductArea"": " & exc.Message, exc)
        End Try
    End Sub

#End Region

End Class
