' Reads and deletes rows of the SecurityLevelDetails SQL table, filters rows already loaded in
' memory, and defines the typed DataTable those rows are held in. The Fill variants build a SELECT
' whose WHERE clause comes from the SqlParameters passed in, with each parameter name minus its
' '@' naming a column, and load the result into a DataSet table named SecurityLevelDetails. The
' Delete variants build the matching DELETE. The Param and LikeParam functions create parameters
' in the shape these builders expect, and the Lookup functions turn the same parameters into a
' DataTable.Select filter instead of SQL. Each Delete overload either opens its own connection
' from Connection.RalbetoConnectionString or uses a caller's connection, in some overloads
' together with the caller's transaction.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbSecurityLevelDetails

#Region "   Public Methods"

#Region "       Fill - Normal"

    ''' <summary>
    ''' Selects all three columns, requires each parameter's column to equal its value, and orders
    ''' the result by strOrderBy. Values reach the server only as parameters, but column names and
    ''' the sort text are spliced into the SQL, so both are checked before anything runs.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strProcedure As New System.Text.StringBuilder
            Dim astrParamWhereLines As New List(Of String)

            strProcedure.Append("SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]")
            strProcedure.Append(" FROM [SecurityLevelDetails]")

            For Each spParam As SqlParameter In aspParams
                ' Each parameter must be named "@Column". Trim strips the '@' to get the column,
                ' so "@SecurityLevelForm" yields "[SecurityLevelForm] = @SecurityLevelForm".
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParamWhereLines.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters no WHERE is added and the whole table is selected. Several
            ' parameters are combined with AND.
            If astrParamWhereLines.Count > 0 Then
                strProcedure.Append(" WHERE " & Join(astrParamWhereLines.ToArray, " AND "))
            End If

            ' Each comma-separated part must be a column name, optionally qualified and optionally
            ' followed by ASC or DESC, such as "[SecurityLevelForm] DESC" or "SecurityLevelID". A
            ' function call or any other text is rejected. An empty strOrderBy splits into one
            ' empty part, which fails the pattern, so a sort must be given.
            For Each strSortPart As String In strOrderBy.Split(","c)
                If Not System.Text.RegularExpressions.Regex.IsMatch(strSortPart, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            Next
            ' The whole string is appended unchanged, but only after every part has passed the
            ' check.
            strProcedure.Append(" ORDER BY " & strOrderBy)

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strProcedure.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 15
                ' SqlClient refuses to run a command on a connection with a pending local
                ' transaction unless the command carries that transaction. Nothing is accepted
                ' when there is none.
                cmdToExecute.Transaction = stTransaction
                ' The caller's parameter objects themselves are added, so their names must match
                ' the placeholders built above exactly.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    ' Fill opens a closed connection and closes it again afterwards. It appends
                    ' the rows to the DataSet table named SecurityLevelDetails and creates that
                    ' table if it is missing.
                    daAdapter.Fill(dsDataSet, "SecurityLevelDetails")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            ' A thread abort passes through unwrapped. Every other failure, including the
            ' validation errors thrown above, is wrapped below with the original kept as the inner
            ' exception.
            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Works like FillSort without ORDER BY, except that string-valued parameters compare with
    ''' LIKE, so their value acts as a pattern. Pass LikeParam results for contains-matching.
    ''' Non-string values such as the integer ID still use exact equality.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strProcedure As New System.Text.StringBuilder
            Dim astrParamWhereLines As New List(Of String)

            strProcedure.Append("SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]")
            strProcedure.Append(" FROM [SecurityLevelDetails]")

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on SqlDbType. A Value of
                ' Nothing is not a String, so it takes the '=' branch.
                If TypeOf spParam.Value Is String Then
                    astrParamWhereLines.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamWhereLines.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrParamWhereLines.Count > 0 Then
                strProcedure.Append(" WHERE " & Join(astrParamWhereLines.ToArray, " AND "))
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strProcedure.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    daAdapter.Fill(dsDataSet, "SecurityLevelDetails")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike's LIKE rule for strings with FillSort's ORDER BY check. The WHERE clause
    ''' is appended first, because SQL requires it before ORDER BY.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strProcedure As New System.Text.StringBuilder
            Dim astrParamWhereLines As New List(Of String)

            strProcedure.Append("SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled]")
            strProcedure.Append(" FROM [SecurityLevelDetails]")

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrParamWhereLines.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    astrParamWhereLines.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If astrParamWhereLines.Count > 0 Then
                strProcedure.Append(" WHERE " & Join(astrParamWhereLines.ToArray, " AND "))
            End If

            For Each strSortPart As String In strOrderBy.Split(","c)
                If Not System.Text.RegularExpressions.Regex.IsMatch(strSortPart, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            Next
            strProcedure.Append(" ORDER BY " & strOrderBy)

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strProcedure.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    daAdapter.Fill(dsDataSet, "SecurityLevelDetails")

                End Using
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Matches all three columns exactly, so only rows identical to the given values come back.
    ''' AddWithValue infers SQL types from the .NET values: Integer becomes int and String becomes
    ''' nvarchar, unlike the VarChar set by the Param functions.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
                        , ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            Dim strProcedure As String = "SELECT [SecurityLevelID], [SecurityLevelForm], [SecurityLevelFieldsEnabled] FROM [SecurityLevelDetails] WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand

                cmdToExecute.CommandText = strProcedure
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                cmdToExecute.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                cmdToExecute.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)

                Using daAdapter As New SqlDataAdapter(cmdToExecute)

                    daAdapter.Fill(dsDataSet, "SecurityLevelDetails")

                End Using

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Fill: Error retrieving data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "       Delete - Normal"

    ''' <summary>
    ''' Opens its own connection and sets no transaction, so the delete takes effect at once and a
    ''' caller's transaction cannot roll it back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            Dim strProcedure As String = "DELETE FROM [SecurityLevelDetails] WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlCommand = cnConnection.CreateCommand

                    cmdToExecute.CommandText = strProcedure
                    cmdToExecute.CommandType = CommandType.Text
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                    cmdToExecute.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                    cmdToExecute.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)

                    ' The affected-row count is discarded, so deleting zero rows is not an error.
                    cmdToExecute.ExecuteNonQuery()

                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Delete: Error deleting data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' With no parameters no WHERE is added, and every row in SecurityLevelDetails is deleted. The
    ''' same holds for each ParamArray Delete overload below.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strProcedure As New System.Text.StringBuilder
            Dim astrParamWhereLines As New List(Of String)

            strProcedure.Append("DELETE FROM [SecurityLevelDetails]")

            Using cnConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before the names are checked, so a name without '@'
                ' throws while the connection is open. The Using block still disposes it.
                cnConnection.Open()
                For Each spParam As SqlParameter In aspParams
                    If spParam.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    astrParamWhereLines.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                If astrParamWhereLines.Count > 0 Then
                    strProcedure.Append(" WHERE " & Join(astrParamWhereLines.ToArray, " AND "))
                End If

                Using cmdToExecute As SqlCommand = cnConnection.CreateCommand

                    cmdToExecute.CommandText = strProcedure.ToString
                    cmdToExecute.CommandType = CommandType.Text
                    cmdToExecute.CommandTimeout = 15
                    cmdToExecute.Parameters.AddRange(aspParams)

                    cmdToExecute.ExecuteNonQuery()

                End Using
                cnConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Delete: Error deleting data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open because ExecuteNonQuery does not
    ''' open it. No transaction is set, so the call fails if that connection has a pending local
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection _
                            , ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            Dim strProcedure As String = "DELETE FROM [SecurityLevelDetails] WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand

                cmdToExecute.CommandText = strProcedure
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                cmdToExecute.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                cmdToExecute.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Delete: Error deleting data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Builds its WHERE clause the same way as the ParamArray overload above, but runs on the
    ''' caller's open connection with no transaction attached.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strProcedure As New System.Text.StringBuilder
            Dim astrParamWhereLines As New List(Of String)

            strProcedure.Append("DELETE FROM [SecurityLevelDetails]")

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParamWhereLines.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrParamWhereLines.Count > 0 Then
                strProcedure.Append(" WHERE " & Join(astrParamWhereLines.ToArray, " AND "))
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand

                cmdToExecute.CommandText = strProcedure.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Delete: Error deleting data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The delete joins stTransaction, so it is undone if the caller rolls that transaction back
    ''' and becomes permanent only when the caller commits.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
                            , ByVal intSecurityLevelID As Integer, ByVal strSecurityLevelForm As String, ByVal strSecurityLevelFieldsEnabled As String)

        Try

            Dim strProcedure As String = "DELETE FROM [SecurityLevelDetails] WHERE [SecurityLevelID] = @SecurityLevelID AND [SecurityLevelForm] = @SecurityLevelForm AND [SecurityLevelFieldsEnabled] = @SecurityLevelFieldsEnabled"
            Using cmdToExecute As SqlCommand = scConnection.CreateCommand

                cmdToExecute.CommandText = strProcedure
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.Parameters.AddWithValue("@SecurityLevelID", intSecurityLevelID)
                cmdToExecute.Parameters.AddWithValue("@SecurityLevelForm", strSecurityLevelForm)
                cmdToExecute.Parameters.AddWithValue("@SecurityLevelFieldsEnabled", strSecurityLevelFieldsEnabled)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Delete: Error deleting data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the DELETE from parameters like the overloads above and runs it inside the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim strProcedure As New System.Text.StringBuilder
            Dim astrParamWhereLines As New List(Of String)

            strProcedure.Append("DELETE FROM [SecurityLevelDetails]")

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                astrParamWhereLines.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If astrParamWhereLines.Count > 0 Then
                strProcedure.Append(" WHERE " & Join(astrParamWhereLines.ToArray, " AND "))
            End If

            Using cmdToExecute As SqlCommand = scConnection.CreateCommand

                cmdToExecute.CommandText = strProcedure.ToString
                cmdToExecute.CommandType = CommandType.Text
                cmdToExecute.CommandTimeout = 15
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.Delete: Error deleting data from table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Sub

#End Region
#End Region

#Region "   Friend Methods"

    ''' <summary>
    ''' Filters rows already held in dtTable without a database round trip, writing each parameter
    ''' as DataColumn expression syntax. Names still need the '@', which Substring(1) removes; the
    ''' rest is used as the column name.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsRalbetoDtSecurityLevelDetails, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrSecurityLevelDetails

        Dim astrFilterLines As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The order of the branches matters. A string "12" is caught here before IsNumeric
                ' and compared as quoted text. Booleans and dates are also handled before the
                ' numeric test.
                If TypeOf spParam.Value Is String Then
                    ' Single quotes are doubled so the literal stays closed, so it's becomes
                    ' 'it''s'.
                    astrFilterLines.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr of a Boolean gives True or False, which the expression parser accepts
                    ' as literals.
                    astrFilterLines.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates go inside #...# in a fixed month/day/year order using the invariant
                    ' culture, so the filter reads the same under any regional setting. Seven
                    ' fractional-second digits are kept so precise times still match.
                    astrFilterLines.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator, so 1.5 stays
                    ' "1.5". A comma culture would produce "1,5", which the expression would
                    ' misread.
                    astrFilterLines.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is [Guid] Then
                    ' A Guid compares as quoted text in its standard hyphenated form.
                    astrFilterLines.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' Any other type ends here. So does a Value of Nothing, whose GetType call
                    ' fails first. The catch below wraps both.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the joined filter is empty, and Select returns every row except
            ' those marked Deleted.
            Dim drRows() As clsRalbetoDrSecurityLevelDetails = DirectCast(dtTable.Select(String.Join(" AND ", astrFilterLines.ToArray)), clsRalbetoDrSecurityLevelDetails())

            If drRows Is Nothing OrElse drRows.Length = 0 Then Return Nothing

            ' Only the first match is returned and any further matches are ignored. No match
            ' returns Nothing rather than raising an error.
            Return drRows(0)

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.LookupDataRowFromTable: Error filtering data in table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Function

    ''' <summary>
    ''' Uses the same filter rules as LookupDataRowFromTable but returns every match. When nothing
    ''' matches it returns an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsRalbetoDtSecurityLevelDetails, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtSecurityLevelDetails

        Dim astrFilterLines As New List(Of String)

        Try
            Dim dtResult As New clsRalbetoDtSecurityLevelDetails
            For Each spParam As SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrFilterLines.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    astrFilterLines.Add(spParam.ParameterName.Substring(1) & " = " & CStr(CBool(spParam.Value)))
                ElseIf TypeOf spParam.Value Is Date Then
                    astrFilterLines.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    astrFilterLines.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is [Guid] Then
                    astrFilterLines.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drRows() As clsRalbetoDrSecurityLevelDetails = DirectCast(dtTable.Select(String.Join(" AND ", astrFilterLines.ToArray)), clsRalbetoDrSecurityLevelDetails())
            If drRows IsNot Nothing Then
                For Each drRow As clsRalbetoDrSecurityLevelDetails In drRows
                    ' ImportRow copies each row's values and state into dtResult, so edits to the
                    ' result do not touch the rows in dtTable.
                    dtResult.ImportRow(drRow)
                Next
            End If

            Return dtResult

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSecurityLevelDetails.LookupDataTableFromTable: Error filtering data in table ""SecurityLevelDetails"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "   Public Functions - Parameters"

    Friend Shared Function ParamSecurityLevelID(ByVal intSecurityLevelID As Integer) As SqlParameter

        ' The name is exactly the column name with '@', which is what the Fill and Delete builders
        ' and the Lookup filters require.
        Return New SqlParameter() With {.ParameterName = "@SecurityLevelID", .SqlDbType = SqlDbType.Int, .Value = intSecurityLevelID}

    End Function

    Friend Shared Function ParamSecurityLevelForm(ByVal strSecurityLevelForm As String) As SqlParameter

        ' VarChar sends the value as non-Unicode text, unlike the nvarchar that AddWithValue would
        ' infer for a String.
        Return New SqlParameter() With {.ParameterName = "@SecurityLevelForm", .SqlDbType = SqlDbType.VarChar, .Value = strSecurityLevelForm}

    End Function

    Friend Shared Function LikeParamSecurityLevelForm(ByVal strSecurityLevelForm As String) As SqlParameter

        ' The value is wrapped in % so it matches anywhere in the column, and any %, _ or [ in
        ' the input is bracketed so it matches literally: "50%" becomes "%50[%]%". A Nothing
        ' argument fails here, before any query is built.
        Return New SqlParameter() With {.ParameterName = "@SecurityLevelForm", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSecurityLevelForm) & "%"}

    End Function

    Friend Shared Function ParamSecurityLevelFieldsEnabled(ByVal strSecurityLevelFieldsEnabled As String) As SqlParameter

        ' Made the same way as ParamSecurityLevelForm: the '@' plus column name and VarChar. The
        ' value is compared exactly by the '=' builders.
        Return New SqlParameter() With {.ParameterName = "@SecurityLevelFieldsEnabled", .SqlDbType = SqlDbType.VarChar, .Value = strSecurityLevelFieldsEnabled}

    End Function

    Friend Shared Function LikeParamSecurityLevelFieldsEnabled(ByVal strSecurityLevelFieldsEnabled As String) As SqlParameter

        ' Wraps and escapes the value the same way as LikeParamSecurityLevelForm. Use it only with
        ' FillLike or FillLikeSort, because the '=' builders would compare the % characters
        ' literally.
        Return New SqlParameter() With {.ParameterName = "@SecurityLevelFieldsEnabled", .SqlDbType = SqlDbType.VarChar, .Value = "%" & EscapeLikeWildcards(strSecurityLevelFieldsEnabled) & "%"}

    End Function

#End Region

    Partial Friend Class clsRalbetoDtSecurityLevelDetails
        Inherits TypedTableBase(Of clsRalbetoDrSecurityLevelDetails)

        ''' <summary>
        ''' These fields hold the column objects returned by the Column properties. The constructor
        ''' that copies settings from a DataTable does not assign them.
        ''' </summary>
        Private m_dcSecurityLevelID As DataColumn
        Private m_dcSecurityLevelForm As DataColumn
        Private m_dcSecurityLevelFieldsEnabled As DataColumn

        Public Event SecurityLevelDetailsRowChanging As SecurityLevelDetailsRowChangeEventHandler
        Public Event SecurityLevelDetailsRowChanged As SecurityLevelDetailsRowChangeEventHandler
        Public Event SecurityLevelDetailsRowDeleting As SecurityLevelDetailsRowChangeEventHandler
        Public Event SecurityLevelDetailsRowDeleted As SecurityLevelDetailsRowChangeEventHandler

        ''' <summary>
        ''' Sets the same table name the Fill methods pass to the adapter. InitClass runs between
        ''' BeginInit and EndInit so its setup is applied as one batch.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            TableName = "SecurityLevelDetails"
            BeginInit()
            InitClass()
            EndInit()
        End Sub

        ''' <summary>
        ''' Copies the name, prefix and capacity from table. CaseSensitive, Locale and Namespace are
        ''' copied only when they differ from those of table's DataSet, otherwise they stay
        ''' inherited. table must belong to a DataSet, because table.DataSet is read without a
        ''' check.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Prefix = table.Prefix
            MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base constructor restores the serialized table, and InitVars runs after it.
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property SecurityLevelIDColumn() As DataColumn
            Get
                Return m_dcSecurityLevelID
            End Get
        End Property

        Public ReadOnly Property SecurityLevelFormColumn() As DataColumn
            Get
                Return m_dcSecurityLevelForm
            End Get
        End Property

        Public ReadOnly Property SecurityLevelFieldsEnabledColumn() As DataColumn
            Get
                Return m_dcSecurityLevelFieldsEnabled
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count also includes rows marked Deleted until their changes are accepted.
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsRalbetoDrSecurityLevelDetails
            Get
                ' The index follows Rows, so an out-of-range index throws. The cast fails if the
                ' stored row is not a clsRalbetoDrSecurityLevelDetails.
                Return CType(Me.Rows(index), clsRalbetoDrSecurityLevelDetails)
            End Get
        End Property

    End Class

End Class
