#Region "Namespaces"

Imports System.Data.SqlClient

#End Region

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevelDetails

#Region "Fill"

#Region "Fill without Transaction (and without Connection)"

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <remarks>Multiple parameters use "And".</remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Builds a SELECT over the three columns, adds one equality test per parameter, then
        ' appends strOrderBy. It opens its own connection and disposes it before returning.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliWhereParams As New List(Of String)

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            ' No parameters means an empty array, no WHERE clause, and every row of the table.
            For Each aspParam In aspParams
                ' This ApplicationException is raised inside the Try, so the catch below wraps it
                ' in a second ApplicationException, with this one as InnerException.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The column name is the parameter name with the '@' stripped. For example,
                ' "@SecurityLevelForm" gives "[SecurityLevelForm] = @SecurityLevelForm". A name
                ' that is not a column of the table fails only when the command runs, and the
                ' error comes back as ApplicationException.
                aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            ' For example, two parameters give "WHERE [SecurityLevelID] = @SecurityLevelID AND
            ' [SecurityLevelForm] = @SecurityLevelForm", so every condition must hold.
            If aliWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(aliWhereParams.ToArray, " AND ")
            ' strOrderBy is inserted into the SQL text unchanged and must be a valid ORDER BY
            ' list, such as "[SecurityLevelForm], [SecurityLevelID] DESC". It comes after the
            ' WHERE clause because SQL requires that order.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' Because the connection is already open, Fill leaves it open until Close. Using
                ' disposes it even when Fill throws.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The timeout is in seconds: a query still running after 15 seconds ends with
                    ' a timeout error, wrapped as ApplicationException.
                    scCommand.CommandTimeout = 15
                    ' AddRange attaches the caller's own SqlParameter objects. A parameter already
                    ' held by another command's collection makes this throw, so every call needs
                    ' new parameter instances.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        ' Rows go into the DataTable named "SecurityLevelDetails", which is
                        ' created if the DataSet lacks it. If that table has no primary key,
                        ' filling the same DataSet twice appends the rows a second time.
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrException As Threading.ThreadAbortException
            ' The abort is passed on unwrapped, so a thread abort is not reported as a data error.
            Throw
        Catch thrException As Exception
            ' Every overload uses this same text naming Fill, so the message alone does not tell
            ' which overload failed.
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <remarks>
    ''' Multiple parameters use "And".
    ''' Parameters of type String use "Like".
    ''' </remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' Works like the equality filter, except that parameters with a String value are compared
        ' with LIKE. The result has no ORDER BY, so row order is not guaranteed.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliWhereParams As New List(Of String)

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only the runtime type of Value decides the operator. A String value uses LIKE
                ' whatever SqlDbType says, while Nothing or DBNull.Value takes the equality
                ' branch.
                If TypeOf aspParam.Value Is String Then
                    ' The caller's value carries any % or _ wildcards. For example, "Main%" on
                    ' "@SecurityLevelForm" matches every form whose name starts with Main. A value
                    ' without wildcards matches only the text itself.
                    aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' With DBNull.Value this compares to NULL, which under SQL Server's default
                    ' ANSI_NULLS setting matches no row.
                    aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' Equality and LIKE conditions are mixed in one AND chain, so a row must satisfy all
            ' of them.
            If aliWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(aliWhereParams.ToArray, " AND ")
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' The same rule applies as in the other ParamArray overloads: each
                    ' SqlParameter can be in only one command's collection.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <remarks>
    ''' Multiple parameters use "And".
    ''' Parameters of type String use "Like".
    ''' </remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Same as FillLike, with strOrderBy appended after the WHERE clause.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliWhereParams As New List(Of String)

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aliWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(aliWhereParams.ToArray, " AND ")
            ' strOrderBy is inserted unchanged.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <remarks>Primary key.</remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)
        ' All three values must match exactly for a row to be returned, and none of them is
        ' optional. To filter on SecurityLevelID alone, use a ParamArray overload.
        Try
            Dim strSQL As String

            ' All three comparisons use equality, so wildcards in the strings are matched
            ' literally.
            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails] " & _
                            "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the .NET value: Integer becomes int
                    ' and String becomes nvarchar.
                    scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                    ' A Nothing string leaves the parameter without a value. SQL Server then
                    ' reports it as not supplied, and the call ends in ApplicationException.
                    scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                    scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <remarks>Primary key.</remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)
        ' Same three-column match as Fill, ordered by strOrderBy.
        Try
            Dim strSQL As String

            ' The ORDER BY follows the fixed WHERE clause, and strOrderBy is inserted unchanged.
            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails] " & _
                            "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled ORDER BY " & OrderByTerm(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                    scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                    scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
                    Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                        sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

#End Region

#Region "Fill with Connection and without Transaction"

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' This overload uses the caller's connection, which the caller owns and disposes.
        ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, and it
        ' leaves an already open one open.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            ' If scConnection has a local transaction pending, a command without that transaction
            ' is rejected. Use the overloads taking stTransaction in that case.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Returns every row of the table on the caller's connection, ordered by strOrderBy as
        ' given.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <remarks>Multiple parameters use "And".</remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter on the caller's connection, which is left in the state it was in.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliWhereParams As New List(Of String)

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            For Each aspParam In aspParams
                ' The wrapped exception here also ends up inside a second ApplicationException.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aliWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(aliWhereParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <remarks>Multiple parameters use "And".</remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter with ORDER BY on the caller's connection.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliWhereParams As New List(Of String)

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aliWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(aliWhereParams.ToArray, " AND ")
            ' ORDER BY must follow WHERE, so it is appended after the conditions.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <remarks>
    ''' Multiple parameters use "And".
    ''' Parameters of type String use "Like".
    ''' </remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE filter for String values on the caller's connection, with no ordering.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliWhereParams As New List(Of String)

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Nothing or DBNull.Value as Value falls through to equality.
                If TypeOf aspParam.Value Is String Then
                    aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aliWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(aliWhereParams.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <remarks>
    ''' Multiple parameters use "And".
    ''' Parameters of type String use "Like".
    ''' </remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE filter for String values with ORDER BY on the caller's connection.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliWhereParams As New List(Of String)

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next
            If aliWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(aliWhereParams.ToArray, " AND ")
            ' strOrderBy is inserted unchanged after the WHERE clause.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <remarks>Primary key.</remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)
        ' Exact three-column match on the caller's connection. A Nothing string fails as in the
        ' overload without a connection.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails] " & _
                            "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <remarks>Primary key.</remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)
        ' Exact three-column match with ORDER BY on the caller's connection.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails] " & _
                            "WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                scCommand.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                scCommand.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

#End Region

#Region "Fill with Connection and Transaction"

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <param name="stTransaction">The <b>SqlTransaction</b> to use for this action.</param>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' The command runs inside stTransaction, so it also sees that transaction's uncommitted
        ' changes. stTransaction must belong to scConnection.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            ' SqlCommand rejects a transaction that was started on a different connection.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <param name="stTransaction">The <b>SqlTransaction</b> to use for this action.</param>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' Returns every row, ordered by strOrderBy, inside stTransaction.
        Try
            Dim strSQL As String

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails] ORDER BY " & OrderByTerm(strOrderBy)
            ' The transaction must belong to scConnection, or SqlCommand rejects it.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the specified <b>DataSet</b> with values from table "SecurityLevelDetails".
    ''' </summary>
    ''' <param name="dsDataSet">The <b>DataSet</b> to fill.</param>
    ''' <param name="scConnection">The <b>SqlConnection</b> to use for this action.</param>
    ''' <param name="stTransaction">The <b>SqlTransaction</b> to use for this action.</param>
    ''' <remarks>Multiple parameters use "And".</remarks>
    ''' <exception cref="Threading.ThreadAbortException">Rethrown without action.</exception>
    ''' <exception cref="Exception">Any other exception is caught and a new ApplicationException is thrown.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Equality filter inside stTransaction. An empty aspParams returns every row.
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim aliWhereParams As New List(Of String)

            strSQL = "SELECT " & _
                            "[SecurityLevelID], " & _
                            "[SecurityLevelForm], " & _
                            "[SecurityLevelFieldsEnabled] " & _
                            "FROM [SecurityLevelDetails]"
            For Each aspParam In aspParams
                ' As in the other overloads, this exception is wrapped again by the catch below.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                aliWhereParams.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next
            If aliWhereParams.Count > 0 Then strSQL &= " WHERE " & Join(aliWhereParams.ToArray, " AND ")
            ' The command is bound to stTransaction, so it reads that transaction's pending
            ' changes.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                ' The parameter objects become owned by this command's collection and cannot be
                ' added to another command.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaDataAdapter As New SqlDataAdapter(scCommand)
                    sdaDataAdapter.Fill(dsDataSet, "SecurityLevelDetails")
                End Using
            End Using
        Catch thrException As Threading.ThreadAbortException
            Throw
        Catch thrException As Exception
            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & thrException.Message, thrException)
        End Try
    End Sub

#End Region

#End Region

End Class
