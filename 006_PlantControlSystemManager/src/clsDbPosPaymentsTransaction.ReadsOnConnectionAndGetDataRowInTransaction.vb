' Reads rows of the PosPaymentsTransaction table over a caller-supplied SqlConnection and returns
' them as the typed table clsDtPosPaymentsTransaction, the typed dataset
' clsDsPosPaymentsTransaction or a single clsDrPosPaymentsTransaction row. Every method selects
' the same thirteen columns and differs only in how it filters: by one GUID, by a list of
' SqlParameters turned into equality or LIKE terms, or not at all. Some methods also append an
' ORDER BY clause built by OrderByTerm. The caller owns the connection, and the command and
' adapter are disposed before each method returns. Any failure other than a thread abort is
' rewrapped as an ApplicationException that carries a method label and the table name, with the
' original kept as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

    ' Get the required records
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                               ByVal guidTransactionGuid As System.Guid) As clsDtPosPaymentsTransaction

        ' Building the command and running Fill both sit inside this Try, so the two catch clauses
        ' below see every failure, including a bad connection or a timeout.
        Try
            ' Only these thirteen columns are read. A column added to the table will not reach the
            ' typed table until it is added here and to every other query in this file, since each
            ' method repeats the list.
            Dim strSQLCmd As String = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]" & _
                                      " WHERE [TransactionGuid] = @TransactionGuid"

            ' The command is not enlisted in a transaction. If the caller's connection has a
            ' pending local transaction, SqlClient refuses to execute it; GetDataRow at the end of
            ' this file is the method that accepts one.
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                ' The timeout is in seconds, and every method in this file uses the same 30.
                cmdCommand.CommandTimeout = 30

                ' Filter on the record
                cmdCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)

                ' Fill opens the connection itself if it is closed and closes it again afterwards.
                ' An already open connection is left open, so the caller keeps control of its
                ' lifetime.
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    ' A new typed table is created on each call, so results never mix with rows
                    ' from an earlier call.
                    Dim dt As New clsDtPosPaymentsTransaction

                    ' Fill appends every row whose GUID matches. An unknown GUID leaves the table
                    ' empty rather than returning Nothing or raising an error.
                    daDataAdapter.Fill(dt)
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command. The table itself is not disposed and passes to the caller.
                    Return dt

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not hidden inside an
            ' ApplicationException. This clause must stay ahead of the general one, because catch
            ' clauses are tried in order.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            ' Every other error becomes an ApplicationException whose message starts with a method
            ' label and the table name. The original exception is kept as InnerException so the
            ' underlying SQL error can still be read.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required records
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal guidTransactionGuid As System.Guid) As clsDtPosPaymentsTransaction

        ' The sort text is passed through OrderByTerm while the string is built, so any exception
        ' raised there is also caught and rewrapped below.
        Try
            ' strOrderBy is appended verbatim after ORDER BY, so it must be a complete sort list
            ' such as "[TransactionTimestamp] DESC".
            Dim strSQLCmd As String = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]" & _
                                      " WHERE [TransactionGuid] = @TransactionGuid" & _
                                      " ORDER BY " & OrderByTerm(strOrderBy)

            ' The statement is complete here, with the GUID filter first and then the sort,
            ' because SQL requires ORDER BY to follow WHERE.
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                ' Same 30-second limit as the unsorted version.
                cmdCommand.CommandTimeout = 30

                ' Filter on the record
                cmdCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)

                ' The adapter runs the filtered and sorted query exactly as built above.
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    Dim dt As New clsDtPosPaymentsTransaction

                    ' The requested order only changes the result when more than one row shares
                    ' the GUID; otherwise the table holds one row or none.
                    daDataAdapter.Fill(dt)
                    Return dt

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in GetDataTable.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            ' The message carries the same GetDataTable label as the unsorted method, so the label
            ' alone does not tell a failure here from one there.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataTable: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required records
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPosPaymentsTransaction

        ' The whole statement is built inside the Try, so even setup errors reach the wrapping
        ' catch below.
        Try
            ' There is no WHERE clause, so every row of the table is loaded into memory in one
            ' call.
            Dim strSQLCmd As String = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                ' A full-table read of a large table can take longer than this 30-second limit.
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    Dim ds As New clsDsPosPaymentsTransaction

                    ' Rows go into the dataset table named PosPaymentsTransaction. Fill uses a
                    ' typed table of that name if the dataset defines one and creates a plain one
                    ' otherwise, so this string must match the dataset's table name exactly.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            ' Wrapped with the GetDataSet label and the original kept as InnerException.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required records
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection) As clsDsPosPaymentsTransaction

        Try
            ' This reads the whole table with only an ORDER BY added. The sort text is passed
            ' through OrderByTerm before it is appended.
            Dim strSQLCmd As String = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]" & _
                                      " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                cmdCommand.CommandTimeout = 30

                ' The adapter runs the unfiltered, sorted query.
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    Dim ds As New clsDsPosPaymentsTransaction

                    ' Fill keeps the order in which the server returned the rows, so the dataset
                    ' table holds them in the requested order.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            ' The message uses the GetDataSet label, the same as the unsorted overload.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required records
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPaymentsTransaction

        Try
            Dim strSQLCmd As String
            Dim spCurrent As SqlParameter
            ' Holds one comparison per parameter. They are later joined with AND, so a row must
            ' meet every condition to be returned.
            Dim lstWhereClauses As New System.Collections.Generic.List(Of String)

            ' Construct the SQL statement
            strSQLCmd = _
                "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Create the where clauses
            For Each spCurrent In aspParams
                ' Names are checked before any SQL is built, because the column name is derived
                ' from the parameter name by removing the '@'.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    ' This exception is raised inside the Try, so the caller receives it wrapped
                    ' by the general catch below, with this text after the GetDataSet prefix.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                Else
                    ' For example, a parameter named @TransactionSaleID yields [TransactionSaleID]
                    ' = @TransactionSaleID. Trim removes '@' from both ends, so the rest of the
                    ' name must match a column exactly, or the server rejects the query as naming
                    ' an invalid column.
                    lstWhereClauses.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next

            ' Add the where clauses
            If lstWhereClauses.Count > 0 Then
                ' With no parameters the list stays empty and no WHERE is added, so the whole
                ' table is returned. Two parameters give, for example, WHERE [TransactionSaleID] =
                ' @TransactionSaleID AND [TransactionPaymentID] = @TransactionPaymentID.
                strSQLCmd &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Only column and parameter names reach the SQL text. The values travel separately in
            ' the parameter objects added next.
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                cmdCommand.CommandTimeout = 30

                ' Add parameters
                cmdCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    ' A new dataset is created on each call, so rows from earlier calls are never
                    ' included.
                    Dim ds As New clsDsPosPaymentsTransaction

                    ' Each value reaches the server through its parameter object, matched to its
                    ' clause by name.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required records
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPaymentsTransaction

        ' This is the same parameter-driven filter as the GetDataSet overload above, with a sort
        ' added after it.
        Try
            Dim strSQLCmd As String
            Dim spCurrent As SqlParameter
            Dim lstWhereClauses As New System.Collections.Generic.List(Of String)

            ' Construct the SQL statement
            strSQLCmd = _
                "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Create the where clauses
            For Each spCurrent In aspParams
                ' A name without a leading '@' stops the call before any SQL is built, and the
                ' error reaches the caller wrapped by the catch below.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                Else
                    ' The column name comes from the parameter name with its '@' removed, as in
                    ' GetDataSet.
                    lstWhereClauses.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next

            ' Add the where clauses
            If lstWhereClauses.Count > 0 Then
                ' The WHERE clause must be complete before the sort is appended below, because
                ' ORDER BY has to come last in the statement.
                strSQLCmd &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Add sort order
            strSQLCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' By this point the statement holds the select, the optional WHERE clause and the
            ' ORDER BY, in that order.
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                cmdCommand.CommandTimeout = 30

                ' Add parameters
                cmdCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    Dim ds As New clsDsPosPaymentsTransaction

                    ' The rows arrive filtered by the parameters and sorted as requested.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required records using LIKE comparisons rather than equals.
    ' IMPORTANT: All values should be passed to this method as strings
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPaymentsTransaction

        ' The same parameter-to-clause scheme as GetDataSet, except that string values are matched
        ' with LIKE.
        Try
            Dim strSQLCmd As String
            Dim spCurrent As SqlParameter
            Dim lstWhereClauses As New System.Collections.Generic.List(Of String)

            ' Construct the SQL statement
            strSQLCmd = _
                "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Create the where clauses
            For Each spCurrent In aspParams
                ' Name check as in the equality overloads. Its error reaches the caller wrapped
                ' with the GetDataSet label.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                Else
                    ' Only a value whose runtime type is String gets LIKE. A Guid, a number, a
                    ' date or Nothing falls through to equality, which is why callers are told to
                    ' pass their values as strings.
                    If TypeOf spCurrent.Value Is String Then
                        ' No wildcards are added. A value such as AB% matches rows that begin with
                        ' AB, while AB with no wildcard matches only AB itself, so the caller must
                        ' put % or _ into the value.
                        lstWhereClauses.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                    Else
                        ' For a value of any other type, the clause is the same equality test that
                        ' GetDataSet builds.
                        lstWhereClauses.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                    End If

                End If
            Next

            ' Add the where clauses
            If lstWhereClauses.Count > 0 Then
                ' LIKE and equality clauses can be mixed in one call; all of them are joined with
                ' AND.
                strSQLCmd &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                cmdCommand.CommandTimeout = 30

                ' Add parameters
                cmdCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    Dim ds As New clsDsPosPaymentsTransaction

                    ' Fill loads whatever the mixed LIKE and equality filter selects into the
                    ' dataset table.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required records using LIKE comparisons rather than equals.
    ' IMPORTANT: All values should be passed to this method as strings
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPaymentsTransaction

        ' This combines the LIKE filter of GetDataSetLike with a sort passed through OrderByTerm.
        Try
            Dim strSQLCmd As String
            Dim spCurrent As SqlParameter
            Dim lstWhereClauses As New System.Collections.Generic.List(Of String)

            ' Construct the SQL statement
            strSQLCmd = _
                "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Create the where clauses
            For Each spCurrent In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                Else
                    ' The choice between LIKE and equality is made per parameter from the runtime
                    ' type of its value, as in GetDataSetLike.
                    If TypeOf spCurrent.Value Is String Then
                        lstWhereClauses.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                    Else
                        ' Values that are not strings, including Nothing, get an equality clause.
                        lstWhereClauses.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                    End If

                End If
            Next

            ' Add the where clauses
            If lstWhereClauses.Count > 0 Then
                ' The clauses are joined with AND before the ORDER BY is added, keeping WHERE
                ' ahead of ORDER BY.
                strSQLCmd &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Add sort order
            strSQLCmd &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' By this point the statement holds the select, the optional WHERE clause and the
            ' ORDER BY, in that order.
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                cmdCommand.CommandTimeout = 30

                ' Add parameters
                cmdCommand.Parameters.AddRange(aspParams)

                ' Set up the data adapter
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    Dim ds As New clsDsPosPaymentsTransaction

                    ' The rows are filtered by pattern and sorted as requested.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function


    ' Get the required records
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                               ByVal guidTransactionGuid As System.Guid) As clsDsPosPaymentsTransaction

        Try
            ' This is the same GUID filter as GetDataTable, but the rows are returned inside the
            ' typed dataset rather than as a bare table.
            Dim strSQLCmd As String = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]" & _
                                      " WHERE [TransactionGuid] = @TransactionGuid"

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                cmdCommand.CommandTimeout = 30

                ' Filter on the record
                cmdCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)

                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    Dim ds As New clsDsPosPaymentsTransaction

                    ' An unknown GUID leaves the dataset table empty.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required records
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                               ByVal scConnection As SqlConnection, _
                               ByVal guidTransactionGuid As System.Guid) As clsDsPosPaymentsTransaction

        Try
            ' The GUID filter comes before the ORDER BY built by OrderByTerm, as SQL requires.
            Dim strSQLCmd As String = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]" & _
                                      " WHERE [TransactionGuid] = @TransactionGuid" & _
                                      " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)

                cmdCommand.CommandTimeout = 30

                ' Filter on the record
                cmdCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)

                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    Dim ds As New clsDsPosPaymentsTransaction

                    ' The sort only changes the result when several rows share the GUID.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataSet: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required record
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                               ByVal guidTransactionGuid As System.Guid) As clsDsPosPaymentsTransaction

        Try
            ' The query is the same as in GetDataSet by GUID. Even though this is a record lookup,
            ' a dataset comes back, and the caller reads the row from its table.
            Dim strSQLCmd As String = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]" & _
                                      " WHERE [TransactionGuid] = @TransactionGuid"


            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)
                ' Same 30-second limit as every other query in this file.
                cmdCommand.CommandTimeout = 30

                ' Filter on the record
                cmdCommand.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)

                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    Dim ds As New clsDsPosPaymentsTransaction

                    ' The caller must check the row count, because an unknown GUID yields an empty
                    ' table rather than Nothing or an exception.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            ' This message is labelled GetRecord, unlike the GetDataSet overloads that run the
            ' same query.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetRecord: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required record
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPaymentsTransaction

        ' The same equality filter as GetDataSet with parameters; only the method label in error
        ' messages differs.
        Try
            Dim strSQLCmd As String
            Dim spCurrent As SqlParameter
            Dim lstWhereClauses As New System.Collections.Generic.List(Of String)

            ' Construct the SQL statement
            strSQLCmd = _
                "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Create the where clauses
            For Each spCurrent In aspParams
                ' A name without a leading '@' is rejected before the statement is built, and the
                ' error is rewrapped with the GetRecord label.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                Else
                    ' Example: a parameter named @TransactionRef becomes [TransactionRef] =
                    ' @TransactionRef.
                    lstWhereClauses.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next

            ' Add the where clauses
            If lstWhereClauses.Count > 0 Then
                ' With no parameters this returns every row, even though it is named as a
                ' single-record lookup.
                strSQLCmd &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Create the command
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)
                ' The timeout is in seconds, as everywhere in this file.
                cmdCommand.CommandTimeout = 30

                ' Add parameters
                cmdCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    Dim ds As New clsDsPosPaymentsTransaction

                    ' Every matching row is loaded. Nothing here limits the result to one row, so
                    ' the caller decides what to do when there are several.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetRecord: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required record using LIKE comparison rather than equals.
    ' IMPORTANT: All values should be passed to this method as strings
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                               ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPaymentsTransaction

        ' The same LIKE-for-strings filter as GetDataSetLike, with the GetRecord label in error
        ' messages.
        Try
            Dim strSQLCmd As String
            Dim spCurrent As SqlParameter
            Dim lstWhereClauses As New System.Collections.Generic.List(Of String)

            ' Construct the SQL statement
            strSQLCmd = _
                "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' Create the where clauses
            For Each spCurrent In aspParams
                ' A missing '@' prefix is rejected here and reported through the GetRecord wrapper
                ' below.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                Else
                    ' String values get LIKE and all other values get equality, so a Guid passed
                    ' as a Guid is compared exactly.
                    If TypeOf spCurrent.Value Is String Then
                        lstWhereClauses.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                    Else
                        ' Values that are not strings, including Nothing, get an equality clause.
                        lstWhereClauses.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                    End If

                End If
            Next

            ' Add the where clauses
            If lstWhereClauses.Count > 0 Then
                ' All clauses are joined with AND. An empty parameter list selects the whole
                ' table.
                strSQLCmd &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            ' Create the command
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection)
                ' The timeout is in seconds, as everywhere in this file.
                cmdCommand.CommandTimeout = 30

                ' Add parameters
                cmdCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)

                    ' Fill the dataset
                    Dim ds As New clsDsPosPaymentsTransaction

                    ' A pattern such as 1% can match many rows, and all of them are loaded into
                    ' the dataset.
                    daDataAdapter.Fill(ds, "PosPaymentsTransaction")
                    Return ds

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            ' The failure is wrapped with the GetRecord label and the original kept as
            ' InnerException.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetRecord: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

    ' Get the required row
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction) As clsDrPosPaymentsTransaction

        ' This stays Nothing unless the query returns at least one row, so an empty table yields
        ' Nothing rather than an exception.
        Dim drReturn As clsDrPosPaymentsTransaction = Nothing

        Try
            ' There is no WHERE or ORDER BY. The query reads the whole table, and the server
            ' decides which row comes first, so with several rows the one returned is not fixed by
            ' this code.
            Dim strSQLCmd As String = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"

            ' The transaction is passed to the command because SqlClient refuses to run a command
            ' on a connection with a pending local transaction unless the command is enlisted in
            ' it. Running inside the transaction also lets the read see that transaction's
            ' uncommitted changes.
            Using cmdCommand As New System.Data.SqlClient.SqlCommand(strSQLCmd, scConnection, stTransaction)
                cmdCommand.CommandTimeout = 30

                Using daDataAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdCommand)
                    ' The typed table is scoped to this block, and only the first row is taken out
                    ' of it.
                    Using dt As New clsDtPosPaymentsTransaction
                        daDataAdapter.Fill(dt)

                        ' The count is checked first, because Rows(0) on an empty collection
                        ' throws.
                        If dt.Rows.Count > 0 Then
                            ' Only the first row is kept; any further rows are dropped with the
                            ' table when the block ends.
                            drReturn = dt.Rows(0)
                        End If
                    End Using
                End Using
            End Using

            ' Return the row
            Return drReturn

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in every method here.
            Throw
        Catch ex As System.Exception ' Trap the error in case of runtime error
            ' The failure is wrapped with the GetDataRow label. The transaction is left as it was,
            ' and committing or rolling it back is up to the caller.
            Throw New System.ApplicationException("clsDbPosPaymentsTransaction.GetDataRow: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)

        End Try

    End Function

End Class
