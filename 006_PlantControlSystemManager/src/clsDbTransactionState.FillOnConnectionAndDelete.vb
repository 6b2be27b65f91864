' Reads rows of the TransactionState table into a caller's DataSet and deletes rows from that
' table, building each SQL statement as text with its values bound as SqlParameter objects. Every
' read selects the same three columns through a SqlDataAdapter into a DataTable named
' "TransactionState". The read overloads differ only in how they filter (no filter, a single ID,
' equality per parameter, or LIKE for string values), whether they sort through OrderByTerm, and
' whether they attach a caller's SqlTransaction. All reads use the caller's connection, while two
' of the three deletes open and close their own connection from Connection.PcsConnectionString.
' Any failure other than a thread abort reaches the caller as an ApplicationException that holds
' the original as its inner exception.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbTransactionState

    ''' <summary>
    ''' Loads every row of the table. SqlDataAdapter.Fill opens a closed connection itself and
    ''' closes it again afterwards, and it leaves an open one open, so either state works here. Rows
    ''' go into the DataSet's "TransactionState" table, which Fill creates if it is absent. Unless
    ''' that table already has a primary key, calling this twice on the same DataSet adds the same
    ''' rows twice.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection)

        Try

            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is thirty seconds, the same value used by every command in this
                ' class. A query that runs longer raises a SqlException, and the general handler
                ' below wraps it.
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            ' Rethrown unchanged and caught before the general handler, so a thread abort is not
            ' wrapped into an ApplicationException and callers that test for aborts still see the
            ' original type.
            Throw

        Catch ex As Exception

            ' The inner exception keeps the SqlException with its error number and stack trace,
            ' and the message prefix names the method and the table that failed.
            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same as Fill, but sorted. strOrderBy is appended to the SQL text as is, so it must be a
    ''' valid ORDER BY list such as "[fldTransactionStateDescription] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection)

        ' The sort text comes from OrderByTerm and is concatenated into the SQL rather than bound
        ' as a parameter, because a SQL Server parameter can carry only a value, never a column
        ' name or a sort direction.
        Try

            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim aWhere As New List(Of String)
            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            For Each spParam As SqlParameter In aspParams
                ' The check runs first because the parameter name doubles as the column name. The
                ' ApplicationException thrown here is caught by the general handler of this method
                ' and rewrapped with the "Fill" prefix, so callers see it as the inner exception.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, turning "@fldTransactionStateID"
                ' into the bracketed column "[fldTransactionStateID]", which is then compared with
                ' the placeholder of the same name.
                aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' The WHERE keyword is added only when there is at least one condition, so a call with
            ' no parameters produces a plain, valid SELECT.
            If aWhere.Count > 0 Then
                ' Join is the Visual Basic Strings.Join. Two parameters give "[a] = @a AND [b] =
                ' @b", so a row must match all of them.
                strSQL &= " WHERE " & Join(aWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Attaches the same objects whose names built the WHERE text, so each placeholder
                ' has a value. SqlClient rejects a SqlParameter that already belongs to another
                ' command's collection, so each call needs freshly created parameter objects.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Combines the equality filter with sorting. Both the conditions and the ORDER BY term are
    ''' fixed before the command is created.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim aWhere As New List(Of String)
            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow WHERE in SQL, so it is appended last. One ID parameter gives
            ' "... WHERE [fldTransactionStateID] = @fldTransactionStateID ORDER BY " followed by
            ' the result of OrderByTerm.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Works like the equality filter, except that each string-valued parameter becomes a LIKE
    ''' pattern. Callers can therefore mix pattern matching on text columns with exact matching on
    ''' the others in one call.
    ''' </summary>
    Friend Shared Sub FillLike( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim aWhere As New List(Of String)
            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test is on the value's runtime type. A value of "Clos%" on
                ' "@fldTransactionStateDescription" matches descriptions starting with "Clos", so
                ' the caller supplies the wildcards. Boolean, Long and DBNull.Value are not
                ' strings and go to the "=" branch.
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Applies the same per-parameter LIKE or "=" choice as FillLike, then sorts the matching rows
    ''' through OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim aWhere As New List(Of String)
            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray(), " AND ")
            End If

            ' The ORDER BY is added after the WHERE clause is complete. With no parameters the
            ' statement is the full table followed directly by the ORDER BY clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Selects rows by a single ID. When nothing matches, Fill still creates the "TransactionState"
    ''' table from the result's columns and leaves it empty, and no error is raised.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long)

        Try

            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState] " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET type, so a Long is sent as
                ' bigint, and the value is never spliced into the SQL text.
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The same single-ID filter as the Fill overload above, with the OrderByTerm result following
    ''' the WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long)

        Try

            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState] " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' SqlClient refuses to run a command on a connection that has a pending local transaction
    ''' unless the command carries that transaction. This and the following overloads pass
    ''' stTransaction so reads can run inside the caller's unit of work and see its uncommitted
    ''' changes.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction)

        Try

            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            ' A SqlTransaction is tied to the connection that began it, so scConnection must be
            ' that same connection, already open by the time the transaction exists.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole table sorted, within the caller's transaction.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction)

        Try

            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' The equality filter, run inside the caller's transaction. The parameters are added to a
    ''' command that is bound to stTransaction.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim aWhere As New List(Of String)
            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction-bound version of the sorted equality filter. The clauses are built in the same
    ''' order, WHERE before ORDER BY.
    ''' </summary>
    Friend Shared Sub FillSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim aWhere As New List(Of String)
            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray(), " AND ")
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Transaction-bound version of FillLike, where string values become LIKE patterns and all
    ''' other values use equality.
    ''' </summary>
    Friend Shared Sub FillLike( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim aWhere As New List(Of String)
            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Covers all options at once: caller's transaction, LIKE for strings, equality otherwise, and
    ''' sorting through OrderByTerm.
    ''' </summary>
    Friend Shared Sub FillLikeSort( _
            ByVal dsDataSet As DataSet, _
            ByVal strOrderBy As String, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim aWhere As New List(Of String)
            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(aWhere.ToArray(), " AND ")
            End If

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Reads by a single ID inside the caller's transaction, for example to reread a row the same
    ''' transaction has just changed.
    ''' </summary>
    Friend Shared Sub Fill( _
            ByVal dsDataSet As DataSet, _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldTransactionStateID As Long)

        Try

            Dim strSQL As String = "" & _
                "SELECT [fldTransactionStateID], [fldTransactionStateDescription], [fldTransactionStateActive] " & _
                "FROM [TransactionState] " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "TransactionState")
                End Using
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Fill: Error retrieving data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes by ID on a connection of its own, which is not enlisted in any caller's
    ''' SqlTransaction, so the delete commits on its own. An ID that does not exist affects zero
    ''' rows and raises nothing, because the count returned by ExecuteNonQuery is discarded.
    ''' </summary>
    Friend Shared Sub Delete( _
            ByVal lngfldTransactionStateID As Long)

        Try

            Dim strSQL As String = "" & _
                "DELETE FROM [TransactionState] " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The explicit Open is needed because ExecuteNonQuery, unlike DataAdapter.Fill,
                ' does not open a closed connection.
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
                    scCommand.ExecuteNonQuery()
                End Using

                ' If an exception skips this Close, disposing the connection at the end of the
                ' Using block still closes it and returns it to the SqlClient pool.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Delete: Error deleting data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes rows that match every parameter by equality. String values are compared with "=",
    ''' not LIKE. With no parameters the statement has no WHERE clause and removes every row in the
    ''' table.
    ''' </summary>
    Friend Shared Sub Delete( _
            ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim aWhere As New List(Of String)
            Dim strSQL As String = "" & _
                "DELETE FROM [TransactionState]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked, so a bad name
                ' throws while it is open. The Using block then closes it on the way out.
                scConnection.Open()

                For Each spParam As SqlParameter In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    aWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next

                ' For example, "@fldTransactionStateActive" with value False gives "DELETE FROM
                ' [TransactionState] WHERE [fldTransactionStateActive] =
                ' @fldTransactionStateActive".
                If aWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(aWhere.ToArray(), " AND ")
                End If

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Delete: Error deleting data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open, and leaves it open. Because no
    ''' SqlTransaction is attached, SqlClient rejects this command on a connection that has a
    ''' pending local transaction.
    ''' </summary>
    Friend Shared Sub Delete( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldTransactionStateID As Long)

        Try

            Dim strSQL As String = "" & _
                "DELETE FROM [TransactionState] " & _
                "WHERE [fldTransactionStateID] = @fldTransactionStateID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldTransactionStateID", lngfldTransactionStateID)
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsDbTransactionState.Delete: Error deleting data from table ""TransactionState"": " & ex.Message, ex)

        End Try

    End Sub

End Class
