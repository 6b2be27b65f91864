' Reads rows of the Access table (fldAccessID, fldAccessDescription, fldAccessActive) into a
' DataSet and deletes rows from it through ADO.NET. Each read overload builds one SELECT, may add
' a WHERE clause made from SqlParameter names and an ORDER BY from OrderByTerm, then hands the
' command to a SqlDataAdapter that loads the result into the DataSet table named "Access". Each
' delete overload builds a DELETE the same way and runs it with ExecuteNonQuery. The overloads
' differ only in whether they take the caller's connection, a transaction, a single fldAccessID or
' a parameter list, and only two Delete overloads open a connection of their own. Every method
' wraps failures in an ApplicationException, except ThreadAbortException, which is rethrown as is.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbAccess

#Region "Table Access"

    'Fill a datatable
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                       ByVal strOrderBy As String, _
                                       ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter)
        ' Filters by exact match on every parameter and sorts the result, running on scConnection
        ' without a transaction.
        Try
            ' Construct the SQL used to retrieve the data
            Dim strSql As String
            Dim prmParam As SqlParameter
            ' Holds one "column = @name" term per parameter. The terms are later joined with AND,
            ' so a row is returned only if it meets every condition.
            Dim lstOperations As New List(Of String)

            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
            & "FROM [Access]"

            ' Add the WHERE SQL
            For Each prmParam In aspParams
                ' The parameter name also serves as the column name. It must start with '@', and
                ' once the '@' is trimmed it must name a column of Access.
                If (prmParam.ParameterName.StartsWith("@") = False) Then
                    ' This throw happens inside the Try, so the general Catch below wraps it a
                    ' second time with the retrieval prefix.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name. For example, "@fldAccessActive"
                ' yields "[fldAccessActive] = @fldAccessActive".
                lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
            Next

            ' With an empty aspParams no WHERE is added, and every row of Access is read.
            If lstOperations.Count > 0 Then
                ' For example, @fldAccessID and @fldAccessActive give " WHERE [fldAccessID] =
                ' @fldAccessID AND [fldAccessActive] = @fldAccessActive".
                strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
            End If


            ' This must come after the WHERE clause. strOrderBy is inserted exactly as given, so
            ' it must be a valid sort list such as "[fldAccessDescription] DESC".
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Query timeout in seconds. Because the connection comes from the caller,
                ' SqlDataAdapter.Fill opens it if it is closed and closes it again afterwards,
                ' while an already open connection is left open.
                cmdToExecute.CommandTimeout = 30
                'define parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught ahead of the general handler so that it passes up
            ' unwrapped.
            Throw
        Catch exp As Exception
            ' Every other error becomes an ApplicationException that keeps the original as its
            ' InnerException, so the caller can still inspect the SqlException.
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    'Fill a datatable
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                                       ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter)
        ' Works like the exact-match filter but without sorting, and string-valued parameters are
        ' compared with LIKE instead of "=".
        Try
            ' Construct the SQL used to retrieve the data
            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim lstOperations As New List(Of String)

            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
            & "FROM [Access]"

            ' Add the WHERE SQL
            For Each prmParam In aspParams
                If (prmParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. Only a String gets LIKE, and
                ' the caller writes any wildcards into the value itself. For example, "Adm%"
                ' matches descriptions starting with "Adm", while a value with no wildcard acts
                ' like equality.
                If TypeOf (prmParam.Value) Is String Then
                    lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] LIKE " & prmParam.ParameterName)
                Else
                    ' Numbers, Booleans, DBNull and Nothing are not Strings, so they use "=".
                    lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
                End If
            Next

            If lstOperations.Count > 0 Then
                strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
            End If

            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                ' The adapter adds the rows to the DataSet's "Access" table and creates that table
                ' if it is missing. A second call without clearing the table adds the rows again,
                ' unless the table has a primary key that lets existing rows be updated.
                cmdToExecute.CommandTimeout = 30
                'define parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    'Fill a datatable
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                       ByVal strOrderBy As String, _
                                       ByVal scConnection As SqlConnection, _
                                       ByVal ParamArray aspParams() As SqlParameter)
        ' Combines the LIKE or equality filter with sorting. The ORDER BY is appended only after
        ' the WHERE clause is complete, because SQL requires that order.
        Try
            ' Construct the SQL used to retrieve the data
            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim lstOperations As New List(Of String)

            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
            & "FROM [Access]"

            ' Add the WHERE SQL
            For Each prmParam In aspParams
                If (prmParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' For example, @fldAccessDescription = "A%" and @fldAccessActive = True give
                ' "[fldAccessDescription] LIKE @fldAccessDescription AND [fldAccessActive] =
                ' @fldAccessActive".
                If TypeOf (prmParam.Value) Is String Then
                    lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
                End If
            Next

            If lstOperations.Count > 0 Then
                strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
            End If

            ' The text placed after ORDER BY is whatever OrderByTerm returns for strOrderBy, not
            ' strOrderBy directly, and it must form a valid sort list for this SELECT.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 30
                'define parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the rows whose fldAccessID equals lngfldAccessID. If there is no match, no rows are
    ''' added.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal lngfldAccessID As Long)
        Try
            Dim strSql As String

            ' Construct the SQL used to retrieve the data
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
               & "FROM [Access] " _
               & "WHERE [fldAccessID] = @fldAccessID"
            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Query timeout in seconds.
                cmdToExecute.CommandTimeout = 30

                'define parameters
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Same key lookup as the overload above, with the OrderByTerm result appended straight after
    ''' the fixed WHERE clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal lngfldAccessID As Long)
        ' The sort applies to whatever rows share the given fldAccessID.
        Try
            Dim strSql As String

            ' Construct the SQL used to retrieve the data
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
               & "FROM [Access] " _
               & "WHERE [fldAccessID] = @fldAccessID ORDER BY " & OrderByTerm(strOrderBy)
            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 30

                'define parameters
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row of Access with no filter or sort. The command is enlisted in stTransaction,
    ''' which must belong to scConnection, or SqlCommand rejects the command when it executes.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            ' Running inside the transaction lets the read see rows the same transaction has
            ' changed but not yet committed.
            Dim strSql As String

            ' Construct the SQL used to retrieve the data
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
               & "FROM [Access]"
            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30


                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every row inside stTransaction, sorted by strOrderBy. An empty strOrderBy leaves the
    ''' rows unsorted.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction)
        Try
            ' There is no WHERE clause here, so ORDER BY follows FROM directly.
            Dim strSql As String

            ' Construct the SQL used to retrieve the data
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
               & "FROM [Access] ORDER BY " & OrderByTerm(strOrderBy)
            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30


                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub


    'Fill a datatable
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
                                           ByVal scConnection As SqlConnection, _
                                           ByVal stTransaction As SqlTransaction, _
                                           ByVal ParamArray aspParams() As SqlParameter)
        ' Transaction version of the exact-match filter. All terms use "=", whatever the value
        ' types.
        Try
            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim lstOperations As New List(Of String)

            ' Construct the SQL used to retrieve the data
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
               & "FROM [Access]"

            ' Add the WHERE SQL
            For Each prmParam In aspParams
                ' The same name rule applies here: '@' plus a column name, and a failure is
                ' wrapped again by the Catch below.
                If (prmParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
            Next

            ' An empty aspParams reads the whole table inside the transaction, the same as the
            ' overload without parameters.
            If lstOperations.Count > 0 Then
                strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
            End If

            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' Query timeout in seconds. The parameters are added to this command's own
                ' collection, so their names must match the placeholders written into the WHERE
                ' text.
                cmdToExecute.CommandTimeout = 30
                'define parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    'Fill a datatable
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
                                       ByVal strOrderBy As String, _
                                       ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal ParamArray aspParams() As SqlParameter)
        ' Transaction version of the exact-match filter with sorting. Both stTransaction and
        ' strOrderBy are required.
        Try
            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim lstOperations As New List(Of String)

            ' Construct the SQL used to retrieve the data
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
               & "FROM [Access]"

            ' Add the WHERE SQL
            For Each prmParam In aspParams
                If (prmParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' Each term uses "=", so string values are matched exactly and a '%' in the value
                ' is not treated as a wildcard.
                lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
            Next

            If lstOperations.Count > 0 Then
                strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
            End If

            ' The sort term is added last, after any WHERE clause.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                'define parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    'Fill a datatable
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
                                           ByVal scConnection As SqlConnection, _
                                           ByVal stTransaction As SqlTransaction, _
                                           ByVal ParamArray aspParams() As SqlParameter)
        ' Transaction version of the LIKE filter, without sorting.
        Try
            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim lstOperations As New List(Of String)

            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
               & "FROM [Access]"

            ' Add the WHERE SQL
            For Each prmParam In aspParams
                If (prmParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                ' This is the same String type test as the non-transaction LIKE overloads, so one
                ' parameter list gives the same WHERE text in either variant.
                If TypeOf (prmParam.Value) Is String Then
                    lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
                End If
            Next

            If lstOperations.Count > 0 Then
                strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
            End If

            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                'define parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    'Fill a datatable
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
                                           ByVal strOrderBy As String, _
                                           ByVal scConnection As SqlConnection, _
                                           ByVal stTransaction As SqlTransaction, _
                                           ByVal ParamArray aspParams() As SqlParameter)
        ' Transaction version of the LIKE filter with sorting. This is the most general read here:
        ' a transaction, a mixed LIKE and "=" filter, and ORDER BY.
        Try
            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim lstOperations As New List(Of String)

            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
               & "FROM [Access]"

            ' Add the WHERE SQL
            For Each prmParam In aspParams
                If (prmParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                If TypeOf (prmParam.Value) Is String Then
                    lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] LIKE " & prmParam.ParameterName)
                Else
                    lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
                End If
            Next

            If lstOperations.Count > 0 Then
                strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause, as in the other sorted reads.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30
                'define parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Key lookup inside stTransaction. It sees uncommitted changes made by the same transaction,
    ''' for example a row just inserted through it.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAccessID As Long)
        Try
            Dim strSql As String

            ' Construct the SQL used to retrieve the data
            strSql = "SELECT [fldAccessID], [fldAccessDescription], [fldAccessActive] " _
               & "FROM [Access] " _
               & "WHERE [fldAccessID] = @fldAccessID"
            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' Query timeout in seconds.
                cmdToExecute.CommandTimeout = 30

                'define parameters
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)

                'execute query
                Using daAdapter As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'fill table
                    daAdapter.Fill(dsDataSet, "Access")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Fill: Error retrieving data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows whose fldAccessID equals lngfldAccessID on a connection it creates itself.
    ''' It therefore cannot take part in a caller's transaction, and the delete is committed as soon
    ''' as it runs.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngfldAccessID As Long)
        Try
            Dim strSql As String

            ' Construct the SQL used to delete the data
            strSql = "DELETE FROM [Access] " _
               & "WHERE [fldAccessID] = @fldAccessID"

            ' The connection string comes from Connection.PcsConnectionString. Using disposes the
            ' connection even if ExecuteNonQuery throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                'define command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                    ' Query timeout in seconds. The number of affected rows that ExecuteNonQuery
                    ' returns is discarded, so deleting a key that does not exist raises no error.
                    cmdToExecute.CommandTimeout = 30

                    'define parameters
                    cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                    'execute query
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Delete: Error deleting data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows that match every parameter exactly, on a connection it opens itself.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim lstOperations As New List(Of String)

            ' Construct the SQL used to delete the data
            strSql = "DELETE FROM [Access]"
            ' The connection is opened before the parameter names are checked. A bad name throws
            ' with the connection open, and Using still disposes it.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Add the WHERE SQL
                For Each prmParam In aspParams
                    If (prmParam.ParameterName.StartsWith("@") = False) Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                    End If
                    lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
                Next

                ' With an empty aspParams no WHERE is added, and the DELETE removes every row of
                ' Access.
                If lstOperations.Count > 0 Then
                    strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
                End If

                'define command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                    cmdToExecute.CommandTimeout = 30

                    'define parameters
                    cmdToExecute.Parameters.AddRange(aspParams)

                    'execute query
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Delete: Error deleting data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub


    ''' <summary>
    ''' Runs on the caller's connection, which must already be open. Unlike Fill, ExecuteNonQuery
    ''' does not open a closed connection and throws instead.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngfldAccessID As Long)
        Try
            Dim strSql As String

            ' Construct the SQL used to delete the data
            strSql = "DELETE FROM [Access] " _
               & "WHERE [fldAccessID] = @fldAccessID"
            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                ' Query timeout in seconds. No transaction is set, so this command cannot run on a
                ' connection that has an open transaction.
                cmdToExecute.CommandTimeout = 30

                'define parameters
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                'execute query
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Delete: Error deleting data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match multi-column delete on the caller's open connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim lstOperations As New List(Of String)

            ' Construct the SQL used to delete the data
            strSql = "DELETE FROM [Access]"
            ' Add the WHERE SQL
            For Each prmParam In aspParams
                If (prmParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
            Next

            ' As in the other parameter overloads, an empty aspParams leaves out the WHERE clause,
            ' so every row is deleted.
            If lstOperations.Count > 0 Then
                strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
            End If

            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)

                cmdToExecute.CommandTimeout = 30

                'define parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'execute query
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Delete: Error deleting data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes by key inside stTransaction. The deletion is final only when the caller commits, and
    ''' a rollback brings the row back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldAccessID As Long)
        Try
            Dim strSql As String

            ' Construct the SQL used to delete the data
            strSql = "DELETE FROM [Access] " _
               & "WHERE [fldAccessID] = @fldAccessID"
            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                ' Query timeout in seconds. stTransaction must belong to scConnection.
                cmdToExecute.CommandTimeout = 30

                'define parameters
                cmdToExecute.Parameters.AddWithValue("@fldAccessID", lngfldAccessID)
                'execute query
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Delete: Error deleting data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Exact-match multi-column delete inside the caller's transaction, so several deletes can be
    ''' committed or rolled back together.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        Try
            Dim strSql As String
            Dim prmParam As SqlParameter
            Dim lstOperations As New List(Of String)

            ' Construct the SQL used to delete the data
            strSql = "DELETE FROM [Access]"
            ' Add the WHERE SQL
            For Each prmParam In aspParams
                If (prmParam.ParameterName.StartsWith("@") = False) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & prmParam.ParameterName)
                End If
                lstOperations.Add("[" & prmParam.ParameterName.Trim("@"c) & "] = " & prmParam.ParameterName)
            Next

            ' An empty aspParams removes every row, though the caller's rollback can still undo
            ' it.
            If lstOperations.Count > 0 Then
                strSql &= " WHERE " & Join(lstOperations.ToArray, " AND ")
            End If

            'define command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)

                cmdToExecute.CommandTimeout = 30

                'define parameters
                cmdToExecute.Parameters.AddRange(aspParams)

                'execute query
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAccess.Delete: Error deleting data from table ""Access"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

End Class
