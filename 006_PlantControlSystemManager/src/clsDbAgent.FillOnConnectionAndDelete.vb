' Reads rows of the Agent table into a caller's DataSet and deletes Agent rows, all through
' parameterised SQL Server commands. Every fill method builds a SELECT with the same column list.
' It can narrow that SELECT by a single agent ID or by a WHERE clause derived from caller-supplied
' SqlParameter objects, and appends an ORDER BY only after CheckedAgentOrderBy has accepted the
' sort text. Delete methods build their WHERE clause the same way; those without a connection
' argument open and close their own from modGlobals.Connection.PcsConnectionString, while the rest
' run on the caller's connection and, where given, transaction. Any failure other than a thread
' abort surfaces as an ApplicationException naming the table, with the original exception kept as
' InnerException.
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbAgent

#Region "Generated Code"

    ''' <summary>
    ''' Checks the one piece of SQL text that comes straight from the caller: the ORDER BY list is
    ''' returned unchanged only if it is comma-separated column references, each optionally followed
    ''' by ASC or DESC, and anything else throws before the text reaches a command. For example
    ''' "fldAgentName desc, [Agent].[fldAgentCode]" passes, since IgnoreCase covers the lower-case
    ''' keyword. "fldAgentName DESC DESC" fails, because a second keyword is only allowed after a
    ''' comma and a new identifier.
    ''' </summary>
    Private Shared Function CheckedAgentOrderBy(ByVal strOrderBy As String) As String
        ' One identifier is either a bracketed name (any characters but a closing bracket) or a
        ' run of word characters, optionally qualified by further dot-separated parts, so
        ' "fldAgentCity", "[Agent Name]" and "Agent.[fldAgentCity]" all match.
        Dim strIdent As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*"
        ' Each sort item is one identifier plus an optional direction, separated from it by at
        ' least one whitespace character.
        Dim strItem As String = strIdent & "(\s+(ASC|DESC))?"

        ' The pattern is anchored at both ends, so the whole string must match, and it needs at
        ' least one identifier character, so Nothing, an empty string or only spaces all throw
        ' here; the calling fill method then wraps this exception in its own ApplicationException.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If

        Return strOrderBy
    End Function

#Region "Fill Methods"

    ''' <summary>
    ''' Unlike the other LIKE and sort methods, this one takes no transaction, so the command runs
    ''' on the connection alone, which therefore must have no local transaction pending.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            ' Collects one condition per supplied parameter; they are joined with AND, so each
            ' extra parameter narrows the rows further.
            Dim alWhere As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each aspParam In aspParams
                ' The parameter name serves as both the column name and the placeholder, so it
                ' must start with '@' and, once the '@' is removed, must name an Agent column
                ' exactly.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Only String values are compared with LIKE, and the value is sent as given,
                    ' so the caller must put any % or _ wildcards into it; a value that is
                    ' Nothing, DBNull or a number takes the '=' branch. For example
                    ' "@fldAgentName" holding "Sm%" gives "[fldAgentName] LIKE @fldAgentName",
                    ' while "@fldAgentActive" holding True gives "[fldAgentActive] =
                    ' @fldAgentActive".
                    If TypeOf aspParam.Value Is String Then
                        ' Trim strips every '@' from both ends of the name, so "@fldAgentCity"
                        ' becomes the bracketed column "[fldAgentCity]".
                        alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            ' With no parameters no WHERE is added and every row of the table is read.
            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            ' The sort text is checked only after the WHERE clause is built, but a rejected sort
            ' still throws before any command is created, so nothing is sent to the server.
            strSQL &= " ORDER BY " & CheckedAgentOrderBy(strOrderBy)

            ' Disposing the command and adapter does not close the caller's connection, which
            ' stays owned by the caller.
            Using scCommand As New SqlCommand(strSQL, scConnection)

                ' Thirty seconds, the same limit every command in this class uses.
                scCommand.CommandTimeout = 30
                ' The caller's own parameter objects are attached to the command, supplying values
                ' for the placeholders written into the WHERE clause above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    ' Rows are added to the DataSet table named "Agent", which the adapter creates
                    ' from the selected columns if it does not exist yet; the adapter opens a
                    ' closed connection for the fill and closes it again, but leaves an already
                    ' open one open.
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged so that it is not wrapped like the other
            ' errors below.
            Throw
        Catch exp As Exception
            ' Every other failure, including the parameter-name and sort-text exceptions thrown
            ' inside this Try, is wrapped with the table name and original message, keeping the
            ' original as InnerException.
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Loads only the rows whose fldAgentID equals the given value; an ID with no row adds nothing
    ''' to the DataSet and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldAgentID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, which maps to bigint.
                scCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Same single-ID query as the Fill above, plus a caller-chosen ORDER BY checked by
    ''' CheckedAgentOrderBy.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldAgentID As Long)
        Try
            Dim strSQL As String

            ' CheckedAgentOrderBy runs while the string is built, so an invalid sort throws here,
            ' inside the Try, and is reported through the wrapping catch below.
            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID ORDER BY " & CheckedAgentOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every Agent row, unfiltered and unsorted, inside the caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            ' When the connection has a pending local transaction, SqlCommand requires the command
            ' to carry it, which is why the transaction overloads pass it to the constructor.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every Agent row within the caller's transaction, in the order given by the checked
    ''' sort text.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] ORDER BY " & CheckedAgentOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Filters by exact equality on every supplied parameter, with no LIKE branch, inside the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    ' Even a String value is compared with '=', so any % or _ in it is matched
                    ' literally here, unlike in FillLike.
                    alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Called with no parameters, this reads the whole table within the transaction.
            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the equality filter of the transaction Fill above with the checked ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            ' The sort text is checked after the WHERE loop, so a bad parameter name is reported
            ' before a bad sort.
            strSQL &= " ORDER BY " & CheckedAgentOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Same LIKE-or-equals filter as FillLikeSort, run within the caller's transaction and without
    ''' ordering.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf aspParam.Value Is String Then
                        alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction version of the LIKE filter with sorting; conditions are built exactly as in the
    ''' FillLikeSort that takes no transaction.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    If TypeOf aspParam.Value Is String Then
                        alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            strSQL &= " ORDER BY " & CheckedAgentOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Every fill method reports under the same "clsDbAgent.Fill" prefix, so the message
            ' alone does not say which overload failed.
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Single-ID read inside the caller's transaction; it differs from the earlier Fill by ID only
    ''' in passing the transaction to the command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAgentID As Long)
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scCommand)
                    sdaAdapter.Fill(dsDataSet, "Agent")
                End Using

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Fill: Error retrieving data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

#Region "Delete Methods"

    ''' <summary>
    ''' Deletes the row with the given ID over a connection this method opens itself, so the delete
    ''' cannot join a caller's transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldAgentID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            ' The Using block disposes the connection even when the command fails, and disposal
            ' also closes it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)
                    ' The affected-row count is discarded, so an ID with no matching row completes
                    ' without error.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Closes explicitly on success; disposal at End Using would close it as well.
                scConnection.Close()

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Delete: Error deleting data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows that match every supplied parameter by equality, on its own connection.
    ''' Called with no parameters, it adds no WHERE and deletes every row in Agent.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSQL = "DELETE FROM [Agent]"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' The connection is opened before the parameter names are checked, so a bad name
                ' throws while it is open and the Using block closes it.
                scConnection.Open()

                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    Else
                        alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                Next

                If alWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
                End If

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    ' No transaction wraps this connection, so SQL Server commits the delete as
                    ' soon as the statement completes.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Delete: Error deleting data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open because ExecuteNonQuery, unlike
    ''' the adapter's Fill, does not open it. No transaction is attached, so this overload cannot be
    ''' used while the connection has one pending.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldAgentID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)
                scCommand.ExecuteNonQuery()

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Delete: Error deleting data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered delete on the caller's open connection; as with the other parameter-array
    ''' deletes, an empty parameter list removes the whole table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSQL = "DELETE FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Delete: Error deleting data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes one agent inside the caller's transaction, so the removal is committed or rolled
    ''' back together with the rest of that transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAgentID As Long)
        Try
            Dim strSQL As String

            strSQL = "DELETE FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)
                scCommand.ExecuteNonQuery()

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New System.ApplicationException("clsDbAgent.Delete: Error deleting data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Transaction version of the parameter-array delete, with conditions built the same way: one
    ''' '=' per parameter, joined with AND.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter())
        Try
            Dim strSQL As String
            Dim aspParam As SqlParameter
            Dim alWhere As New List(Of String)

            strSQL = "DELETE FROM [Agent]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    alWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' With no parameters the statement has no WHERE and deletes all rows, though still
            ' only within the transaction, so a rollback restores them.
            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                scCommand.ExecuteNonQuery()

            End Using
        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            ' Delete failures carry the "clsDbAgent.Delete" prefix rather than the Fill one, so
            ' the message tells callers which kind of operation failed.
            Throw New System.ApplicationException("clsDbAgent.Delete: Error deleting data from table ""Agent"": " & exp.Message, exp)
        End Try
    End Sub

#End Region
#End Region

End Class
