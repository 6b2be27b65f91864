' Reads rows of the Transaction table into the typed table clsDtTransaction or the typed dataset
' clsDsTransaction. There are three kinds of lookup: by one fldTransactionID, by a list of
' caller-supplied SqlParameters joined with AND, or the whole table. Each kind can also be sorted
' through SafeOrderBy. In the parameter variants each parameter's name, minus the '@', is used as
' the column name. The "Like" variants compare string values with LIKE; the others compare every
' value with "=". Every call builds its SQL text, opens its own connection from
' Connection.PcsConnectionString, fills the result and closes, so no state is shared between
' calls. Failures reach the caller as ApplicationException, except a ThreadAbortException, which
' passes through as it is.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransaction
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtTransaction
        Try
            Dim strQuery As String
            ' Holds one "column operator placeholder" term per parameter, in argument order. The
            ' terms are later joined with AND, so a row must meet all of them.
            Dim aspColumnsAndValues As Generic.List(Of String) = New Generic.List(Of String)

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            ' Add WHERE clause columns
            For Each aspParam As SqlParameter In aspParams
                ' The name is written into the SQL text as the placeholder, and T-SQL variables
                ' start with '@'. This check runs for every parameter before any connection is
                ' opened.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    ' This is thrown inside the Try, so the general handler below catches it. The
                    ' caller gets an outer ApplicationException with this one as its
                    ' InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Only a String value selects LIKE. Nothing, DBNull.Value, numbers and dates all
                ' take the equality branch. Under LIKE, the characters '%', '_' and '[' in the
                ' value act as wildcards, so a value meant literally must be escaped by the
                ' caller.
                If TypeOf aspParam.Value Is String Then
                    ' Trim("@"c) strips every leading and trailing '@', so "@fldGradeCode" becomes
                    ' "[fldGradeCode]". The name goes into the SQL text as it stands; only the
                    ' value is sent as a bound parameter.
                    aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' A value of DBNull.Value also lands here and produces "= @name". Under SQL
                    ' Server's default ANSI_NULLS setting, that term matches no rows.
                    aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Append WHERE clause to command text
            If aspColumnsAndValues.Count > 0 Then
                ' Join is the Visual Basic string function. For example, three terms give "WHERE
                ' t1 AND t2 AND t3", and a single term gives no AND.
                strQuery &= " WHERE " & Join(aspColumnsAndValues.ToArray(), " AND ")
            End If

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' A bad connection string or an unreachable server fails here, and the general
                ' handler wraps the error.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    ' The timeout is in seconds. A query still running after 30 seconds raises a
                    ' SqlException, which the handler wraps.
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddRange(aspParams)

                    ' The caller's parameters now belong to this command's collection. A
                    ' SqlParameter can be in only one SqlParameterCollection at a time, so callers
                    ' should build new parameter objects for each call rather than pass ones used
                    ' before.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise data table
                        GetDataTableLike = New clsDtTransaction
                        ' Fill runs the query on the connection that is already open and leaves it
                        ' open. Result columns are mapped to the typed table's columns by name. No
                        ' matching rows gives an empty table, not Nothing.
                        SqlDa.Fill(GetDataTableLike)
                    End Using
                End Using

                ' This Close covers the normal path. If an exception leaves the block early,
                ' disposal by the Using statement still closes the connection.
                SqlCon.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This handler comes before the general one so that a thread abort propagates
            ' unchanged instead of being wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is rethrown as an ApplicationException with the original message
            ' appended and the original kept as InnerException. That covers the name check, the
            ' connection, the SQL and the fill. Since the exception leaves the function, the
            ' caller never receives a partly filled table.
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Performs the same filtering as GetDataTableLike, then appends an ORDER BY built from
    ''' strOrderBy. The sort text passes through SafeOrderBy before any connection is opened.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtTransaction
        Try
            Dim strQuery As String
            ' One term per parameter, joined with AND below; an empty list leaves the WHERE clause
            ' off.
            Dim aspColumnsAndValues As Generic.List(Of String) = New Generic.List(Of String)


            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            ' Add WHERE clause columns
            For Each aspParam As SqlParameter In aspParams
                ' The check happens for each parameter in turn, so the first bad name stops the
                ' call before the query runs.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Only String values get LIKE here; every other value type, DBNull included, gets
                ' "=".
                If TypeOf aspParam.Value Is String Then
                    ' For example, @fldOperatorCode = "J%" yields "[fldOperatorCode] LIKE
                    ' @fldOperatorCode".
                    aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Numbers, dates and other non-string values need an exact match.
                    aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Append WHERE clause to command text
            If aspColumnsAndValues.Count > 0 Then
                strQuery &= " WHERE " & Join(aspColumnsAndValues.ToArray(), " AND ")
            End If

            ' Append ORDER BY clause
            strQuery &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' By this point the whole query text, ORDER BY included, is complete. An invalid
                ' sort string has already thrown from SafeOrderBy, without any round trip to the
                ' server.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    ' The timeout is in seconds and applies to the whole query.
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddRange(aspParams)

                    ' The parameters were added to this command just above, with their names
                    ' unchanged, so every placeholder in the WHERE clause has a matching value.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise data table
                        GetDataTableLikeSort = New clsDtTransaction
                        ' Rows arrive in the order set by the ORDER BY and are appended in that
                        ' order.
                        SqlDa.Fill(GetDataTableLikeSort)
                    End Using
                End Using

                ' Disposal by the Using statement also closes the connection if an exception skips
                ' this line.
                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on rather than wrapped.
            Throw
        Catch ex As Exception
            ' A failure inside SafeOrderBy also ends up here and is wrapped a second time.
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Fetches the rows whose fldTransactionID equals the given value. The value is always sent as
    ''' a bound parameter, and an ID with no row gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldTransactionID As Long) As clsDtTransaction
        Try
            Dim strQuery As String

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Each call opens a connection of its own; nothing is kept between calls.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    ' The timeout is in seconds.
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    ' @fldTransactionID was added with AddWithValue, which infers SqlDbType.BigInt
                    ' from the Long argument.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise data table
                        GetDataTable = New clsDtTransaction
                        ' Columns are matched to the typed table by name.
                        SqlDa.Fill(GetDataTable)
                    End Using
                End Using

                ' The Using statement closes the connection even when this line is skipped.
                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Re-raised as it is so that the abort is not wrapped.
            Throw
        Catch ex As Exception
            ' Any database or fill error is wrapped with the original kept as InnerException.
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Performs the ID lookup of GetDataTable with an ORDER BY appended. SafeOrderBy is evaluated
    ''' while the query string is built, so invalid sort text throws before the connection is
    ''' opened. Null or empty text leaves the order unspecified.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldTransactionID As Long) As clsDtTransaction
        Try
            Dim strQuery As String

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID ORDER BY " & SafeOrderBy(strOrderBy)

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' This is reached only after the sort text has been accepted.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    ' The adapter runs the query text built above, with the ORDER BY already in
                    ' place.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise data table
                        GetDataTableSort = New clsDtTransaction
                        ' Rows are added in the order the server returns them.
                        SqlDa.Fill(GetDataTableSort)
                    End Using
                End Using

                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' A sort-validation failure from SafeOrderBy is wrapped here like any other error.
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the Transaction table, with no WHERE clause, in a clsDsTransaction.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsTransaction
        Try
            Dim strQuery As String

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' There are no parameters, so the query text is final as soon as the connection
                ' opens.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    SqlCmd.CommandTimeout = 30

                    ' The adapter reuses the connection opened above.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise dataset
                        GetDataSet = New clsDsTransaction
                        ' Fill writes the rows into the dataset's table named "Transaction" and
                        ' creates that table if the dataset does not already have one.
                        SqlDa.Fill(GetDataSet, "Transaction")
                    End Using
                End Using

                ' The Using statement also closes the connection on the error path.
                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is re-raised as it is.
            Throw
        Catch ex As Exception
            ' Any failure comes back as an ApplicationException that keeps the original error.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole table, sorted by strOrderBy once SafeOrderBy accepts it. Null or empty
    ''' text gives "ORDER BY (SELECT NULL)", so the query stays valid.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsTransaction
        Try
            Dim strQuery As String

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] ORDER BY " & SafeOrderBy(strOrderBy)

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' The sort text has already been checked by this point.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    SqlCmd.CommandTimeout = 30

                    ' The adapter executes the sorted query on this connection.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise dataset
                        GetDataSetSort = New clsDsTransaction
                        ' Rows go into the "Transaction" table of the new dataset.
                        SqlDa.Fill(GetDataSetSort, "Transaction")
                    End Using
                End Using

                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort propagates unchanged.
            Throw
        Catch ex As Exception
            ' A rejected sort string also surfaces here as the inner exception.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Unlike the Like variants, this overload compares every parameter with "=", strings included,
    ''' so wildcard characters match only themselves. A call with no arguments resolves to the
    ''' parameterless GetDataSet, and a single Long argument resolves to the ID overload. This
    ''' overload is therefore used only when SqlParameter arguments are passed.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction
        Try
            Dim strQuery As String
            ' One equality term per parameter, joined with AND.
            Dim aspColumnsAndValues As Generic.List(Of String) = New Generic.List(Of String)

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            ' Add WHERE clause columns
            For Each aspParam As SqlParameter In aspParams
                ' The name doubles as the placeholder, so it must start with '@'.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' For example, @fldProductCode = "AB%" matches only the literal text "AB%".
                ' @fldBatchID = 3 gives "[fldBatchID] = @fldBatchID".
                aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            ' Append WHERE clause to command text
            If aspColumnsAndValues.Count > 0 Then
                ' With no parameters this is skipped, and every row is returned.
                strQuery &= " WHERE " & Join(aspColumnsAndValues.ToArray(), " AND ")
            End If

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Each call opens its own connection.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    ' The timeout is in seconds.
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddRange(aspParams)

                    ' The adapter runs the query with the parameters already attached, which were
                    ' added with their names unchanged.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise dataset
                        GetDataSet = New clsDsTransaction
                        ' The rows land in the dataset table named "Transaction".
                        SqlDa.Fill(GetDataSet, "Transaction")
                    End Using
                End Using

                ' This closes the connection on the normal path.
                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is not wrapped.
            Throw
        Catch ex As Exception
            ' The original error is kept as InnerException.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filtering as in GetDataSet, plus an ORDER BY that has passed SafeOrderBy. A call
    ''' with only a string argument resolves to GetDataSetSort(String) instead.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction
        Try
            Dim strQuery As String
            ' Equality terms only; no LIKE in this overload.
            Dim aspColumnsAndValues As Generic.List(Of String) = New Generic.List(Of String)

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            ' Add WHERE clause columns
            For Each aspParam As SqlParameter In aspParams
                ' A bad name stops the call before the sort text is even checked.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' Every value type, strings included, is matched with "=".
                aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
            Next

            ' Append WHERE clause to command text
            If aspColumnsAndValues.Count > 0 Then
                ' The joined terms come before the ORDER BY appended next.
                strQuery &= " WHERE " & Join(aspColumnsAndValues.ToArray(), " AND ")
            End If

            ' Append ORDER BY clause
            strQuery &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Reached only after both the names and the sort text have been accepted.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    ' The timeout is in seconds.
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddRange(aspParams)

                    ' The caller's parameter objects are now bound to this command.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise dataset
                        GetDataSetSort = New clsDsTransaction
                        ' The sorted rows fill the "Transaction" table.
                        SqlDa.Fill(GetDataSetSort, "Transaction")
                    End Using
                End Using

                ' The Using statement still closes the connection if an exception skips this line.
                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort propagates unchanged.
            Throw
        Catch ex As Exception
            ' Validation, connection and SQL errors are all wrapped the same way.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Performs the LIKE-for-strings filtering of GetDataTableLike but returns a clsDsTransaction.
    ''' Its rows are in the dataset's "Transaction" table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction
        Try
            Dim strQuery As String
            ' One term per parameter; strings get LIKE and other values get "=".
            Dim aspColumnsAndValues As Generic.List(Of String) = New Generic.List(Of String)

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            ' Add WHERE clause columns
            For Each aspParam As SqlParameter In aspParams
                ' The same '@' rule as the other parameter overloads.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' The choice between LIKE and "=" rests only on the runtime type of Value, not on
                ' SqlDbType.
                If TypeOf aspParam.Value Is String Then
                    ' The caller's wildcards in the value decide how broad the match is.
                    aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' DBNull and non-string values take the equality form.
                    aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Append WHERE clause to command text
            If aspColumnsAndValues.Count > 0 Then
                ' Joined with AND, so every term must hold.
                strQuery &= " WHERE " & Join(aspColumnsAndValues.ToArray(), " AND ")
            End If

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Each call opens and closes its own connection.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    ' The timeout is in seconds.
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddRange(aspParams)

                    ' The parameters attached above fill in the placeholders in the WHERE text.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise dataset
                        GetDataSetLike = New clsDsTransaction
                        ' Rows go into the "Transaction" table, which is created if the dataset
                        ' lacks it.
                        SqlDa.Fill(GetDataSetLike, "Transaction")
                    End Using
                End Using

                ' The Using statement closes the connection on the error path too.
                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is passed on unwrapped.
            Throw
        Catch ex As Exception
            ' Any error is wrapped and keeps the original as InnerException.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-for-strings filtering with an ORDER BY that has passed SafeOrderBy, and
    ''' returns a dataset.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction
        Try
            Dim strQuery As String
            ' The WHERE terms are joined first, and ORDER BY is appended after them.
            Dim aspColumnsAndValues As Generic.List(Of String) = New Generic.List(Of String)

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            ' Add WHERE clause columns
            For Each aspParam As SqlParameter In aspParams
                ' A name without '@' fails before the sort text is examined.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' A String value gets LIKE; anything else gets "=".
                If TypeOf aspParam.Value Is String Then
                    ' For example, @fldTransactionCarton = "12%" matches values that start with
                    ' "12".
                    aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] LIKE " & aspParam.ParameterName)
                Else
                    ' Values that are not strings require an exact match.
                    aspColumnsAndValues.Add("[" & aspParam.ParameterName.Trim("@"c) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Append WHERE clause to command text
            If aspColumnsAndValues.Count > 0 Then
                ' With no parameters only the ORDER BY is added, so the whole table comes back
                ' sorted.
                strQuery &= " WHERE " & Join(aspColumnsAndValues.ToArray(), " AND ")
            End If

            ' Append ORDER BY clause
            strQuery &= " ORDER BY " & SafeOrderBy(strOrderBy)

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Both the names and the sort text have been validated before this point.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    ' The timeout is in seconds.
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddRange(aspParams)

                    ' The adapter runs the finished query with the caller's parameters bound.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise dataset
                        GetDataSetLikeSort = New clsDsTransaction
                        ' Rows arrive in sorted order in the "Transaction" table.
                        SqlDa.Fill(GetDataSetLikeSort, "Transaction")
                    End Using
                End Using

                ' The Using statement also covers the error path.
                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is re-raised unchanged.
            Throw
        Catch ex As Exception
            ' A rejected sort string appears as the inner exception.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Performs the single-ID lookup of GetDataTable but returns a clsDsTransaction. An ID with no
    ''' matching row leaves the "Transaction" table empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldTransactionID As Long) As clsDsTransaction
        Try
            Dim strQuery As String

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Each call opens a connection of its own.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    ' The timeout is in seconds.
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    ' The ID was bound with AddWithValue, which infers bigint from the Long
                    ' argument.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise dataset
                        GetDataSet = New clsDsTransaction
                        ' Rows go into the dataset's "Transaction" table.
                        SqlDa.Fill(GetDataSet, "Transaction")
                    End Using
                End Using

                ' The Using statement closes the connection if this line is skipped.
                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort passes through.
            Throw
        Catch ex As Exception
            ' The original error is kept as InnerException.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Performs the single-ID lookup with an ORDER BY appended. The argument order is (strOrderBy,
    ''' ID), which sets this overload apart from GetDataSetSort(String, ParamArray).
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldTransactionID As Long) As clsDsTransaction
        Try
            Dim strQuery As String

            ' Start building command text
            strQuery = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID ORDER BY " & SafeOrderBy(strOrderBy)

            ' Initialise database connections and objects and execute command
            Using SqlCon As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' The sort text was checked while the query string was being built.
                SqlCon.Open()

                Using SqlCmd As SqlCommand = New SqlCommand(strQuery, SqlCon)
                    ' The timeout is in seconds.
                    SqlCmd.CommandTimeout = 30

                    ' Initialise parameters
                    SqlCmd.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                    ' The adapter runs the ID query with its ORDER BY.
                    Using SqlDa As SqlDataAdapter = New SqlDataAdapter(SqlCmd)
                        ' Initialise dataset
                        GetDataSetSort = New clsDsTransaction
                        ' Rows go into the "Transaction" table in the order returned.
                        SqlDa.Fill(GetDataSetSort, "Transaction")
                    End Using
                End Using

                ' This covers the normal path; the Using statement covers errors.
                SqlCon.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' A thread abort is not wrapped.
            Throw
        Catch ex As Exception
            ' A sort rejection from SafeOrderBy is wrapped here.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        Finally
        End Try
    End Function

    ' Allows only column names, brackets, dots, commas and whitespace (e.g. "[fldA] DESC, fldB")
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"

        ' Each comma-separated item must be one column name, optionally dotted or bracketed, and
        ' may be followed only by ASC or DESC. For example, "[fldTransactionDateTime] DESC,
        ' fldTransactionID" passes, and any other words after a column name fail. Any string
        ' with a quote, semicolon, hyphen or parenthesis fails, so functions, literals and comment
        ' markers cannot reach the query. Column names are not checked against the table: an
        ' unknown name passes here and fails at the server.
        If Not Regex.IsMatch(strOrderBy, SortListPattern) Then
            ' The message includes the rejected text. The calling method's handler then wraps this
            ' exception in its own ApplicationException.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If

        ' The accepted text is returned unchanged, without trimming or bracketing, so it goes into
        ' the query exactly as the caller passed it.
        Return strOrderBy
    End Function

End Class
