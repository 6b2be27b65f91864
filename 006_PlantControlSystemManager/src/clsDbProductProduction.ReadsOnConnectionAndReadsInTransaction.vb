' Reads rows of the ProductProduction table through ADO.NET, either on a bare SqlConnection (the
' DataSet and record readers) or with an optional SqlTransaction (the DataRow and DataTable
' readers). Every reader selects the same nine columns and differs only in its filter and result
' shape: a typed DataSet, the first typed row, or a whole typed table. Filters are either the
' fixed product-code plus machine key pair, or caller-built SqlParameter arrays whose names become
' column names joined with AND, with the Like variants switching string values to LIKE. Sorted
' variants pass the caller's ORDER BY text through ValidateOrderByClause before concatenating it
' into the SQL. Failures other than thread aborts come back as ApplicationException carrying a
' method name, the table name and the original exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProductProduction

#Region "OrderBy"

    ''' <summary>
    ''' Accepts only column names with an optional ASC or DESC per comma separated term.
    ''' </summary>
    Private Shared Function ValidateOrderByClause(ByVal strOrderBy As String) As String
        ' Split here is the Visual Basic runtime function, so an empty clause yields one empty
        ' term, which fails the pattern below and is rejected rather than producing a bare ORDER
        ' BY.
        For Each strTerm As String In Split(strOrderBy, ",")
            ' Each trimmed term must be one identifier, optionally in square brackets, optionally
            ' followed by whitespace and ASC or DESC in any case. For example "fldProductCode
            ' desc, [fldProductProductionMachine]" passes term by term, while "fldProductCode;
            ' DELETE" or "1" fails.
            If Not Regex.IsMatch(strTerm.Trim, "^\[?[A-Za-z_][A-Za-z0-9_]*\]?(\s+(ASC|DESC))?$", RegexOptions.IgnoreCase) Then
                ' The message echoes the whole clause, not just the failing term, so the caller
                ' sees exactly what was sent.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The input is returned untouched, with its original spacing, brackets and case, and is
        ' concatenated verbatim into the SQL by the sorted readers.
        Return strOrderBy
    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Gets a typed record from the specified table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSet(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDsProductProduction

        Try
            ' The two key values travel as parameters, so they never become part of the SQL text.
            ' Only rows matching both the product code and the machine are loaded.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction] " & _
                      "WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
            ' No transaction is attached, so SqlClient refuses to run this command if the
            ' connection has a pending local transaction; the transaction-aware readers further
            ' down cover that case.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' Thirty seconds of execution time; a slower query raises a SqlException, which
                ' the generic handler below wraps.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the parameter type from the String argument. A Nothing value
                ' is treated by SqlClient as a parameter that was not supplied, so the server
                ' rejects the query and the error is wrapped below.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' The result is the function's own return variable, so a Fill failure leaves
                    ' the caller with the wrapped exception rather than a half-filled DataSet.
                    GetDataSet = New clsDsProductProduction
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' already open connection is left open. Rows go into the DataSet table named
                    ' ProductProduction.
                    sdaAdapter.Fill(GetDataSet, "ProductProduction")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            ' Rethrown unwrapped so a thread abort keeps its own type instead of turning into an
            ' ApplicationException.
            Throw
        Catch Exp As Exception
            ' The inner exception is kept, so the original SqlException and its stack remain
            ' available to callers.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed record from the specified table.
    ''' </summary>
    Friend Shared Overloads Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDsProductProduction

        Try
            ' ValidateOrderByClause runs while the SQL string is built, inside the Try, so an
            ' invalid sort clause throws before any command exists and is then wrapped by the
            ' generic handler below.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction] " & _
                "WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine" & _
                " ORDER BY " & ValidateOrderByClause(strOrderBy)
            ' Apart from the ORDER BY tail, the command, parameters and Fill target are identical
            ' to GetDataSet, so both methods return the same rows, here in the requested order.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsProductProduction
                    ' With a sort clause such as "fldProductProductionPackets DESC" the typed
                    ' table keeps the server's row order.
                    sdaAdapter.Fill(GetDataSetSort, "ProductProduction")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            ' The wrapped message uses the GetDataSet prefix, so a failing sort clause and a
            ' failing unsorted read produce messages that start the same way.
            Throw New ApplicationException("clsDbProductProduction.GetDataSet: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Gets a typed record from the specified table.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDsProductProduction

        Try
            ' Same key-pair query and DataSet shape as GetDataSet; if the key pair matches several
            ' rows, all of them are loaded, not just one.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction] " & _
                      "WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsProductProduction
                    ' Rows land in the ProductProduction table of the returned DataSet; an
                    ' unmatched key pair gives a DataSet whose table has no rows.
                    sdaAdapter.Fill(GetRecord, "ProductProduction")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductProduction.GetRecord: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed record from the specified table.
    ''' </summary>
    Friend Shared Overloads Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductProduction

        Try
            ' Collects one comparison fragment per parameter, later joined with AND.
            Dim liParams As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction]"
            For Each spParam As SqlParameter In aspParams
                ' The leading @ is required because the same name is used both as the SQL
                ' placeholder and, once stripped, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes @ from both ends of the name, so "@fldProductCode" becomes
                ' "[fldProductCode] = @fldProductCode". The column name comes entirely from the
                ' parameter name.
                liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause and the whole table is returned. Two
            ' parameters @fldProductCode and @fldProductProductionMachine give the same filter as
            ' the key-pair overload.
            If liParams.Count > 0 Then
                strSQL += " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddRange attaches the caller's own SqlParameter objects, whose names must match
                ' the placeholders built above. SqlClient refuses a parameter already held by
                ' another command's collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetRecord = New clsDsProductProduction
                    sdaAdapter.Fill(GetRecord, "ProductProduction")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductProduction.GetRecord: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed record from the specified table.
    ''' </summary>
    Friend Shared Overloads Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsProductProduction

        Try
            ' Same construction as the parameter-array GetRecord, except that the comparison
            ' operator depends on each value's type.
            Dim liParams As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' String values use LIKE, so % and _ inside the value act as wildcards. For
                    ' example @fldProductCode = "AB%" matches every code starting with AB.
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, including DBNull, keep an equality test. For example
                    ' @fldProductProductionPackets = 5 gives "[fldProductProductionPackets] =
                    ' @fldProductProductionPackets".
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                ' Mixed parameters combine, for example "WHERE [fldProductCode] LIKE
                ' @fldProductCode AND [fldProductProductionPackets] =
                ' @fldProductProductionPackets".
                strSQL += " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetRecordLike = New clsDsProductProduction
                    sdaAdapter.Fill(GetRecordLike, "ProductProduction")
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            ' This failure is reported under the GetRecord prefix, the same one as the equality
            ' variant.
            Throw New ApplicationException("clsDbProductProduction.GetRecord: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' Get a single record from the ProductProduction table.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDrProductProduction

        ' Stays Nothing unless at least one row comes back, so callers test for Nothing to detect
        ' an empty result.
        GetDataRow = Nothing
        Try
            ' With no WHERE and no ORDER BY, the row returned is whichever one the server delivers
            ' first, and every other row is discarded.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction]"
            ' The transaction may be Nothing. When given, it must belong to scConnection,
            ' otherwise SqlClient rejects the command.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtResults As clsDtProductProduction = New clsDtProductProduction
                        ' The whole result is loaded into a typed table just to pick out its first
                        ' row.
                        sdaAdapter.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then
                            ' DirectCast succeeds only because the typed table creates its rows as
                            ' clsDrProductProduction. The returned row keeps its reference to that
                            ' table after the Using block ends.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsDrProductProduction)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Get a single record from the ProductProduction table.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductProduction

        GetDataRow = Nothing
        Try
            Dim liParams As New List(Of String)
            ' Filters the same way as the parameter-array GetRecord, but runs inside the given
            ' transaction and returns only a single row.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The @ check runs before the command is built, so a bad name fails without
                    ' touching the database.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                strSQL += " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtResults As clsDtProductProduction = New clsDtProductProduction
                        sdaAdapter.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then
                            ' If the parameters match several rows, only the first delivered is
                            ' returned, and its choice is not fixed by any ORDER BY.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsDrProductProduction)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Get a single record from the ProductProduction table.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDrProductProduction

        GetDataRowLike = Nothing
        Try
            Dim liParams As New List(Of String)
            ' Builds the LIKE or equality filter per parameter, exactly as GetRecordLike does, and
            ' returns only the first matching row.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' A wildcard pattern can match many rows, but only one is kept, so a pattern
                    ' such as "%" returns an arbitrary single row.
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParams.Count > 0 Then
                strSQL += " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtResults As clsDtProductProduction = New clsDtProductProduction
                        sdaAdapter.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dtResults.Rows(0), clsDrProductProduction)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            ' Reported with the GetDataRow prefix, so callers cannot tell this method from the
            ' equality overload by the message alone.
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Get a single record from the ProductProduction table.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String) As clsDrProductProduction

        GetDataRow = Nothing
        Try
            ' Uses the fixed key pair as the filter, combined with the transaction so that rows
            ' written earlier in the same transaction are visible.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction] " & _
                      "WHERE [fldProductCode] = @fldProductCode AND [fldProductProductionMachine] = @fldProductProductionMachine"
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Both key values are bound through AddWithValue, so the two-key filter never puts
                ' a caller value into the SQL text.
                scCommand.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                scCommand.Parameters.AddWithValue("@fldProductProductionMachine", strfldProductProductionMachine)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    Using dtResults As clsDtProductProduction = New clsDtProductProduction
                        sdaAdapter.Fill(dtResults)
                        If dtResults.Rows.Count > 0 Then
                            ' Returns the first row matching the key pair, or Nothing when the
                            ' pair does not exist.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsDrProductProduction)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataRow: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Get all records from the ProductProduction table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtProductProduction

        Try
            ' Loads every row of the table, with no filter and no guaranteed order.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction]"
            ' Runs inside the transaction when one is given, which lets it read uncommitted rows
            ' from that same transaction.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    ' A new typed table is created per call; nothing is cached between calls.
                    GetDataTable = New clsDtProductProduction
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            ' Any load failure, including a timeout, reaches the caller as an ApplicationException
            ' that wraps the original error.
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Get all records from the ProductProduction table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDtProductProduction

        Try
            ' The sort clause is validated while the string is built, inside the Try, so rejection
            ' arrives as a wrapped ApplicationException with the GetDataTable prefix.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction] " & _
                "ORDER BY " & ValidateOrderByClause(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductProduction
                    ' Rows keep the server's order from the validated ORDER BY.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Get all records from the ProductProduction table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductProduction

        Try
            ' Same parameter-driven equality filter as GetRecord, but it returns a typed table and
            ' runs inside the optional transaction.
            Dim liParams As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter adds an equality test; for example "@fldProductProductionMachine"
                ' adds "[fldProductProductionMachine] = @fldProductProductionMachine".
                liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter array leaves no WHERE, so this overload then behaves like the
            ' two-argument GetDataTable.
            If liParams.Count > 0 Then
                strSQL += " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtProductProduction
                    ' Fill appends the rows to the new table, which is empty at this point, so the
                    ' result holds just this query's rows.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Get all records from the ProductProduction table.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductProduction

        Try
            Dim liParams As New List(Of String)
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Builds the equality fragments first; ORDER BY is appended only after the WHERE
                ' clause below.
                liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If liParams.Count > 0 Then
                strSQL += " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in the SQL, so it is added last. For example, two
            ' parameters and "fldProductCode" produce "... WHERE a = @a AND b = @b ORDER BY
            ' fldProductCode".
            strSQL += " ORDER BY " & ValidateOrderByClause(strOrderBy)
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtProductProduction
                    ' The typed table keeps the filtered rows in the validated sort order.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Get all records from the ProductProduction table.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProductProduction

        Try
            Dim liParams As New List(Of String)
            ' Like the parameter-array GetDataTable, except that string values are compared with
            ' LIKE and all matching rows are returned.
            Dim strSQL As String = "SELECT " & _
                "[fldProductCode], " & _
                "[fldProductProductionMachine], " & _
                "[fldProductProductionPackedQTY], " & _
                "[fldProductProductionPackedWeight], " & _
                "[fldProductProductionPackets], " & _
                "[fldProductProductionTargetQTY], " & _
                "[fldProductProductionTargetWGT], " & _
                "[fldProductProductionPicked], " & _
                "[fldProductProductionConfigCode] " & _
                "FROM [ProductProduction]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' String values become LIKE patterns, so a value with no wildcard behaves like
                    ' an equality test, while "%" matches every non-null value.
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    liParams.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' No parameters means no WHERE, and the full table is returned.
            If liParams.Count > 0 Then
                strSQL += " WHERE " & Join(liParams.ToArray, " AND ")
            End If
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scCommand)
                    GetDataTableLike = New clsDtProductProduction
                    ' Every row that matches the combined LIKE and equality filter is returned, in
                    ' no guaranteed order.
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            ' Reported with the GetDataTable prefix shared by all of the table readers.
            Throw New ApplicationException("clsDbProductProduction.GetDataTable: Error retrieving data from table " & """ProductProduction""" & ": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

End Class
