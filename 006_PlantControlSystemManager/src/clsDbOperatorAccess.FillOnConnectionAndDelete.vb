' Reads and deletes rows of the OperatorAccess table through ADO.NET, as overloads that differ
' only in how the statement is filtered, sorted and connected. The parameter-array overloads
' derive the WHERE clause from the SqlParameter names themselves: each name minus its '@' becomes
' a column, joined with AND, and the same objects are then bound to the command. The Fill family
' loads results into a DataTable named "OperatorAccess" inside the caller's DataSet, while Delete
' runs ExecuteNonQuery. Overloads taking a connection or transaction run on the caller's objects;
' the two Delete overloads without one open their own connection from
' modGlobals.Connection.PcsConnectionString. Every failure except a thread abort is rethrown
' wrapped in an ApplicationException with the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbOperatorAccess

    ''' <summary>
    ''' Loads rows whose columns equal the given parameter values, on the caller's connection and
    ''' outside any transaction. With no parameters it loads the whole table.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            For Each spParam In aspParams
                ' Column names are derived from parameter names, so a name without the leading '@'
                ' cannot be mapped; this exception is raised inside the Try and reaches the caller
                ' wrapped by the generic handler below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name, so "@fldAccessID" yields
                ' "[fldAccessID] = @fldAccessID"; with a second parameter "@fldOperatorCode" the
                ' WHERE becomes "[fldOperatorCode] = @fldOperatorCode AND [fldAccessID] =
                ' @fldAccessID" in argument order.
                arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' An empty ParamArray leaves arConditions empty, so no WHERE is appended and every row
            ' of the table is read.
            If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")


            ' The connection belongs to the caller and is not opened or closed here;
            ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, but
            ' leaves an already open one open.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                ' Timeout is in seconds; a longer query raises a SqlException that the handler
                ' below wraps.
                cmdToExecute.CommandTimeout = 30

                ' Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    ' Rows go into the DataTable named "OperatorAccess", created if absent; if the
                    ' table already exists, rows are added to it, and rows matching an existing
                    ' primary key are updated rather than duplicated.
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not turned into an
            ' ApplicationException by the general handler.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped with the table name, keeping the original exception as
            ' InnerException for diagnosis.
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Same filter as the parameter-array Fill, with an ORDER BY built from strOrderBy through
    ''' OrderByTerm appended after the WHERE clause.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' ORDER BY has to follow WHERE in SQL, so the conditions are appended first.
            If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")

            ' strOrderBy goes into the statement as text, not as a parameter, and must be a valid
            ' column list such as "[fldOperatorCode], [fldAccessID] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Like the parameter-array Fill, but String values are matched with LIKE instead of equality,
    ''' allowing pattern searches on text columns.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice is made per parameter from the runtime type of Value: a parameter
                ' "@fldOperatorCode" holding the String "1%" gives "[fldOperatorCode] LIKE
                ' @fldOperatorCode", holding Short 1 gives "[fldOperatorCode] = @fldOperatorCode".
                ' No wildcards are added here, so the value itself must carry any % or _.
                If TypeOf spParam.Value Is String Then
                    arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any non-String value, including numbers and dates, is compared with
                    ' equality.
                    arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")


            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Combines FillLike's per-parameter LIKE or equality conditions with an ORDER BY from
    ''' OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")

            ' Sorting is appended after the LIKE/equality conditions, as SQL requires ORDER BY
            ' last.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Loads the row or rows matching both key values, using fixed parameter names rather than
    ''' caller-built parameters.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long)

        Try
            Dim strSQL As String

            ' Both conditions must hold, so a row is returned only when operator code and access
            ' ID both match.
            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                ' Add parameters
                cmdToExecute.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                ' AddWithValue infers the SQL type from the .NET type, so the Short maps to
                ' smallint and the Long to bigint.
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Key-filtered load as in the Short/Long Fill, with the rows sorted by the OrderByTerm result.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long)

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            ' The ORDER BY follows the fixed WHERE clause; with a key that matches a single row
            ' the sort has no visible effect.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                ' Add parameters
                cmdToExecute.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Reads the whole table on the caller's connection inside the given transaction, so
    ''' uncommitted changes made in that transaction are visible to the query.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            ' SqlCommand requires the pending local transaction of its connection to be assigned;
            ' executing on a connection with an open transaction without it throws.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Whole-table read inside the caller's transaction, sorted by the OrderByTerm result; there is
    ''' no WHERE clause, so ORDER BY is appended directly.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Parameter-array equality filter as in the first Fill, executed within the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' An empty ParamArray again means no WHERE and all rows, now read inside the
            ' transaction.
            If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Equality filter from parameter names, sorted by OrderByTerm, executed within the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")

            ' Appended after any WHERE so the statement stays valid whether or not parameters were
            ' given.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Per-parameter LIKE for String values and equality otherwise, executed within the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same type test as in FillLike: only a String Value switches the condition to
                ' LIKE.
                If TypeOf spParam.Value Is String Then
                    arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")


            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Transactional counterpart of FillLikeSort: LIKE or equality conditions, then ORDER BY from
    ''' OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")

            ' Sorting comes last, after the conditions built from the parameter array.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                ' Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Key-filtered load of the row matching both operator code and access ID, within the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long)

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldOperatorCode], [fldAccessID], [fldOperatorAccessGranted] FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                ' Add parameters
                cmdToExecute.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                ' Short and Long are bound as smallint and bigint through AddWithValue type
                ' inference.
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "OperatorAccess")
                End Using

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Fill: Error retrieving data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes the row or rows matching both keys, using a connection opened and disposed entirely
    ''' within this call, so it does not take part in any caller transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long)

        Try

            Dim strSQL As String

            strSQL = "DELETE FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            ' The connection string comes from modGlobals.Connection; disposal at End Using closes
            ' the connection even when an exception is thrown.
            Using cnToExecute As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)

                ' ExecuteNonQuery requires an open connection, unlike DataAdapter.Fill, so it is
                ' opened explicitly.
                cnToExecute.Open()

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnToExecute)

                    cmdToExecute.CommandTimeout = 30
                    ' Add parameters
                    cmdToExecute.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                    cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                    ' The affected-row count is discarded, so deleting a key that does not exist
                    ' completes without error.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                cnToExecute.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Delete: Error deleting data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Deletes rows whose columns equal the given parameter values, on its own connection. With no
    ''' parameters every row in the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "DELETE FROM [OperatorAccess]"

            Using cnToExecute As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnToExecute.Open()

                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        ' This check runs after the connection is opened; the Using block still
                        ' disposes the connection when the exception leaves it.
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If
                    ' Each name minus its '@' becomes a column, so "@fldOperatorCode" with value 3
                    ' produces "[fldOperatorCode] = @fldOperatorCode", removing all access entries
                    ' of that operator.
                    arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next
                ' Without conditions the statement stays "DELETE FROM [OperatorAccess]" and
                ' removes every row.
                If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")

                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnToExecute)

                    cmdToExecute.CommandTimeout = 30

                    ' Add parameters
                    cmdToExecute.Parameters.AddRange(aspParams)

                    ' The number of deleted rows is not returned; zero matches is not treated as
                    ' an error.
                    cmdToExecute.ExecuteNonQuery()

                End Using

                cnToExecute.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Delete: Error deleting data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Key-based delete on the caller's connection, which must already be open because
    ''' ExecuteNonQuery does not open it. No transaction is assigned, so it cannot run on a
    ''' connection with a pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal shtfldOperatorCode As Short, ByVal lngfldAccessID As Long)

        Try

            Dim strSQL As String

            strSQL = "DELETE FROM [OperatorAccess] WHERE [fldOperatorCode] = @fldOperatorCode AND [fldAccessID] = @fldAccessID"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30
                ' Add parameters
                cmdToExecute.Parameters.AddWithValue("@fldOperatorCode", shtfldOperatorCode)
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                ' A SqlException, such as a constraint violation, reaches the handler below and is
                ' wrapped.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Delete: Error deleting data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Parameter-array delete on the caller's open connection; the connection is left open for the
    ''' caller to manage.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim arConditions As New List(Of String)

            strSQL = "DELETE FROM [OperatorAccess]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Column names are taken from the parameter names exactly as in the Fill
                ' overloads, joined with AND.
                arConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' An empty ParamArray leaves the statement unfiltered, so all rows are deleted on the
            ' caller's connection.
            If arConditions.Count > 0 Then strSQL &= " WHERE " & Join(arConditions.ToArray, " AND ")

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)

                cmdToExecute.CommandTimeout = 30

                ' Add parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                ' Runs outside any transaction, so the delete takes effect immediately unless the
                ' server applies one itself.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOperatorAccess.Delete: Error deleting data from table ""OperatorAccess"": " & ex.Message, ex)
        End Try

    End Sub


End Class
