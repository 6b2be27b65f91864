' Reads rows of the BatchLocation table into a caller's DataSet and deletes rows from it, through
' overloads that differ in whether they sort, whether they filter by ID or by caller-supplied
' parameters (with = or LIKE), and whether they run on a caller's connection and transaction or on
' a connection they open themselves. Every reader builds the same three-column SELECT, may add a
' WHERE and an ORDER BY, and hands the statement to a SqlDataAdapter that loads a table named
' "BatchLocation" in the DataSet. The parameter-driven overloads take each column name from a
' SqlParameter's name with the '@' removed, so callers must name parameters after columns. Only
' the ID-based FillSort without a connection argument and both Delete methods open and close their
' own connection from Connection.PcsConnectionString; every other method uses the connection it is
' given. Any failure other than a thread abort reaches the caller as an ApplicationException that
' wraps the original error.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbBatchLocation

#Region "FILL"

#Region "FILL FUNCTIONS WITH ORDERBY TRANSACTIONAL"

    'Fill by Column Index With Order BY.
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal lngfldBatchLocationID As Long)

        ' Opens its own connection, so the read cannot take part in a caller's transaction. The ID
        ' is sent as a parameter. An ID with no matching row adds no rows and raises no error.
        Try
            ' strOrderBy is appended verbatim as SQL text, not as a parameter, so it must be a
            ' valid ORDER BY list such as "[fldBatchLocationDescription] DESC".
            Dim strSQL As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID ORDER BY " & OrderByTerm(strOrderBy)

            ' The Using block disposes the connection even when Open or Fill throws, so the
            ' explicit Close further down runs only on success.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, so the ID is sent
                    ' as a bigint.
                    scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)
                    Using daAdapter As New SqlDataAdapter(scCommand)
                        ' Fill creates the "BatchLocation" table in the DataSet when it is absent.
                        ' Otherwise it loads into the existing table rather than replacing it, so
                        ' rows from earlier calls on the same DataSet stay unless the caller
                        ' clears them.
                        daAdapter.Fill(dsDataSet, "BatchLocation")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Thread aborts are caught ahead of the general handler and rethrown unchanged, so
            ' they are never wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped with the table name and the original message. The
            ' original exception, for example a SqlException, stays reachable through
            ' InnerException.
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITHOUT ORDERBY NON-TRANSACTIONAL"

    'Fill without Order BY and not transactional.
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)

        ' Loads all rows, unfiltered and unsorted, on the caller's connection and never opens or
        ' closes it directly. SqlDataAdapter.Fill opens a closed connection for the call and
        ' closes it again, and it leaves an already open connection open.
        Try
            Dim strSQL As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"
            ' No transaction is attached. If the caller has a pending local transaction on this
            ' connection, SqlClient rejects the command, so the overloads taking a SqlTransaction
            ' are needed in that situation.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITH ORDERBY NON-TRANSACTIONAL"

    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)

        ' Unfiltered read like the plain Fill, except that the ORDER BY applies to the whole
        ' table.
        Try
            ' The value returned by OrderByTerm is concatenated into the statement rather than
            ' parameterised, so it becomes part of the SQL text itself.
            Dim strSQL As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region "FILL FUNCTIONS BY CONDITION WITHOUT ORDERBY NON-TRANSACTIONAL"

    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim arrWhere As New List(Of String)()
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

            For Each spParam In aspParams
                ' The '@' prefix is required because one name serves both as the SQL placeholder
                ' and, once stripped, as the column. This exception is raised inside the Try, so
                ' the general handler below wraps it a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For a parameter named "@fldBatchLocationActive" with value True, Trim removes
                ' the '@' and this adds "[fldBatchLocationActive] = @fldBatchLocationActive". Trim
                ' strips '@' from both ends of the name, not only the front.
                arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If arrWhere.Count > 0 Then
                ' With two parameters, for example @fldBatchLocationID and
                ' @fldBatchLocationActive, this appends " WHERE [fldBatchLocationID] =
                ' @fldBatchLocationID AND [fldBatchLocationActive] = @fldBatchLocationActive", so
                ' a row must satisfy every condition.
                strSQL &= " WHERE " & Join(arrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves are placed in this command's
                ' collection, and a SqlParameter can belong to only one parameter collection at a
                ' time.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITH ORDERBY CONDITION NON-TRANSACTIONAL"

    ''' <summary>
    ''' Same parameter-built filter as the matching Fill, with a sort added after the conditions.
    ''' </summary>
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim arrWhere As New List(Of String)()
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If arrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arrWhere.ToArray(), " AND ")
            End If

            ' ORDER BY has to follow WHERE in SQL, which is why it is appended only after the
            ' conditions have been joined. With no parameters, the sort applies to all rows.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS LIKE CONDITION WITHOUT ORDERBY NON-TRANSACTIONAL"

    ''' <summary>
    ''' Works like the parameter-based Fill, except that the comparison operator is chosen
    ''' separately for each parameter from the runtime type of its Value.
    ''' </summary>
    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim arrWhere As New List(Of String)()
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A String value selects LIKE, so any wildcards come from the caller's value.
                ' "%Bay%" matches any description containing Bay, while "Bay" with no wildcard
                ' acts as an exact match. A Long ID or a Boolean flag is not a String, so it keeps
                ' "=".
                If TypeOf (spParam.Value) Is String Then 'LIKE
                    arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' Mixed example: @fldBatchLocationDescription = "Bay%" and @fldBatchLocationActive =
            ' True give " WHERE [fldBatchLocationDescription] LIKE @fldBatchLocationDescription
            ' AND [fldBatchLocationActive] = @fldBatchLocationActive".
            If arrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The operator choice affects only the SQL text. The parameter values are sent
                ' unchanged, including any wildcard characters.
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITH LIKE ORDERBY CONDITION NON-TRANSACTIONAL"

    ''' <summary>
    ''' Combines FillLike's per-type choice between LIKE and = with a trailing ORDER BY. It runs on
    ''' the caller's connection without a transaction.
    ''' </summary>
    Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSQL As String
            Dim arrWhere As New List(Of String)()
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Uses the same type test as FillLike: String values use LIKE and all other values
                ' use =.
                If TypeOf (spParam.Value) Is String Then 'LIKE
                    arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If arrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arrWhere.ToArray(), " AND ")
            End If
            ' Appended after the optional WHERE. With no parameters, this yields "SELECT ... FROM
            ' [BatchLocation] ORDER BY ..." over the whole table.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITHOUT SORT TRANSACTIONAL"

    'Fill by Column Index
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldBatchLocationID As Long)

        ' Loads the rows whose fldBatchLocationID equals the given ID on the caller's connection,
        ' without a transaction. An ID with no match adds nothing to the DataSet.
        Try
            Dim strSQL As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region "FILL FUNCTIONS WITH SORT TRANSACTIONAL"

    'Fill by Column Index
    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldBatchLocationID As Long)

        ' Does the same as the connection-less FillSort, but on the caller's connection. Through
        ' Fill, that connection ends in the same open or closed state it started in.
        Try
            Dim strSQL As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITHOUT SORT TRANSACTIONAL CONDITION"

    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' Loads all rows inside the caller's transaction, so it sees changes that transaction has
        ' not yet committed. The connection must be open and must be the one the transaction was
        ' started on.
        Try
            Dim strSQL As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"
            ' The three-argument SqlCommand constructor enlists the command in stTransaction.
            ' Passing Nothing gives a command with no transaction, like the non-transactional
            ' overloads.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITH SORT TRANSACTIONAL CONDITION"

    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)

        ' Unfiltered, sorted read that runs inside the caller's transaction.
        Try
            Dim strSQL As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region "FILL FUNCTIONS BY CONDITION WITHOUT ORDERBY TRANSACTIONAL"

    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Builds the same equality filter as the non-transactional parameter overload; only the
        ' command's transaction differs.
        Try
            Dim strSQL As String
            Dim arrWhere As New List(Of String)()
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If arrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arrWhere.ToArray(), " AND ")
            End If

            ' Enlisting the command in stTransaction lets the filtered read see rows the same
            ' transaction has inserted or changed but not yet committed.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITH ORDERBY CONDITION TRANSACTIONAL"

    Friend Shared Overloads Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' Equality filter plus sort, both inside the caller's transaction. The WHERE and ORDER BY
        ' are assembled exactly as in the non-transactional FillSort.
        Try
            Dim strSQL As String
            Dim arrWhere As New List(Of String)()
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If arrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arrWhere.ToArray(), " AND ")
            End If

            ' Appended last so that the ORDER BY follows any WHERE clause.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITH LIKE CONDITION TRANSACTIONAL"

    Friend Shared Overloads Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE-or-equality filter that runs inside the caller's transaction.
        Try
            Dim strSQL As String
            Dim arrWhere As New List(Of String)()
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Checks the type of Value only, so a numeric value passed as a string, such as
                ' "5", is compared with LIKE rather than =.
                If TypeOf (spParam.Value) Is String Then 'LIKE
                    arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If arrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arrWhere.ToArray(), " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITH LIKE CONDITION ORDERBY TRANSACTIONAL"

    Friend Shared Overloads Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        ' LIKE-or-equality filter with a sort, inside the caller's transaction. It assembles the
        ' SQL exactly as the non-transactional FillLikeSort does.
        Try
            Dim strSQL As String
            Dim arrWhere As New List(Of String)()
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then 'LIKE
                    arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If arrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(arrWhere.ToArray(), " AND ")
            End If

            ' Added only after the conditions are joined, which keeps SQL's clause order.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "FILL FUNCTIONS WITHOUT SORT TRANSACTIONAL CONDITION"

    'Fill by Column Index and Transactional
    Friend Shared Overloads Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldBatchLocationID As Long)

        ' Reads the rows for one ID inside the caller's transaction, so a row inserted earlier in
        ' that transaction is visible here before it is committed.
        Try
            Dim strSQL As String = "SELECT [fldBatchLocationID], [fldBatchLocationDescription], [fldBatchLocationActive] FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)
                Using daAdapter As New SqlDataAdapter(scCommand)
                    daAdapter.Fill(dsDataSet, "BatchLocation")
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Fill: Error retrieving data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#End Region

#Region "DELETE"

#Region "DELETE FUNCTIONS NON TRANSACTIONAL"

    'Delete by Column Index
    Friend Shared Sub Delete(ByVal lngfldBatchLocationID As Long)

        ' Opens its own connection and runs without a transaction, so the delete commits as soon
        ' as ExecuteNonQuery returns and cannot be rolled back together with other work.
        Try
            Dim strSQL As String = "DELETE FROM [BatchLocation] WHERE [fldBatchLocationID] = @fldBatchLocationID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@fldBatchLocationID", lngfldBatchLocationID)
                    ' The affected-row count is discarded, so an ID with no matching row deletes
                    ' nothing and raises no error.
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchLocation.Delete: Error deleting data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region "DELETE FUNCTIONS NON TRANSACTIONAL CONDITION"
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        ' Deletes the rows that match every parameter, joined with AND, on its own connection.
        ' With no parameters, no WHERE clause is added and the statement removes every row in
        ' BatchLocation.
        Try
            Dim strSQL As String
            Dim arrWhere As New List(Of String)()
            Dim spParam As SqlParameter
            strSQL = "DELETE FROM [BatchLocation]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before the parameter names are checked, so a bad name
                ' still opens a connection, which the Using block then disposes.
                scConnection.Open()

                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If

                    ' For "@fldBatchLocationActive" with value False, the statement becomes
                    ' "DELETE FROM [BatchLocation] WHERE [fldBatchLocationActive] =
                    ' @fldBatchLocationActive", which removes every inactive row.
                    arrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next

                If arrWhere.Count > 0 Then
                    strSQL &= " WHERE " & Join(arrWhere.ToArray(), " AND ")
                End If

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)
                    ' As in the ID overload, the row count is ignored, so matching zero rows is
                    ' not treated as an error.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Uses the same wrapping as the readers but with a Delete prefix. A failed
            ' parameter-name check is also caught here and wrapped.
            Throw New ApplicationException("clsDbBatchLocation.Delete: Error deleting data from table ""BatchLocation"": " & ex.Message, ex)
        End Try

    End Sub
#End Region


#End Region

End Class
