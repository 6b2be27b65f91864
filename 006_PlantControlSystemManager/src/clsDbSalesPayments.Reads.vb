' Reads the SalesPayments table (sale id, payment id and amount) into a typed row, a typed table
' or a typed data set. Each query method opens its own connection from
' Connection.PcsConnectionString, builds one SELECT over the same three columns, fills the result
' and closes the connection before returning. The filtered variants turn each caller-supplied
' SqlParameter into a WHERE condition on the column of the same name, join the conditions with
' AND, and attach those same parameter objects to the command; the Like variants compare String
' values with LIKE and all other values with equals. The sorted variants append caller-supplied
' ORDER BY text only after IsSafeOrderBy accepts it, and every failure other than a thread abort
' reaches the caller as an ApplicationException holding the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSalesPayments
    ' ************************************************************************************************
    ' * METHOD TO GET A DATA ROW FROM DATA SUGGESTED BY PARAMETER COMPARISON
    ' ************************************************************************************************
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesPayments

        ' Stays Nothing unless the query returns at least one row, so a caller gets Nothing rather
        ' than an exception when nothing matches.
        Dim cdr As clsDrSalesPayments = Nothing

        ' The parameter-name check below also runs inside this Try, so its ApplicationException is
        ' caught by the general handler and wrapped a second time.
        Try
            Dim strSQL As String
            Dim spm As SqlParameter
            ' Holds one condition text per parameter; they are joined with AND once the loop ends.
            Dim lTblParam As New List(Of String)

            ' The three columns are listed by name, and the typed table fills its columns by
            ' matching those names.
            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            ' Each parameter name doubles as a column name. A Nothing element in the array fails
            ' here with a NullReferenceException, which the general handler wraps.
            For Each spm In aspParams
                ' The leading @ is required because the name is used unchanged as the SQL
                ' placeholder and is also stripped to form the bracketed column name.
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                End If

                ' The operator depends on the runtime type of Value. A String such as "12%" gives
                ' a LIKE condition, so % and _ inside the value act as wildcards the caller must
                ' supply. A number, date or DBNull gives an equals condition.
                If TypeOf spm.Value Is String Then
                    ' Trim removes @ from both ends of the name, so "@fldSaleID" becomes
                    ' "[fldSaleID] LIKE @fldSaleID".
                    lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spm.ParameterName)
                Else
                    lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                End If
            Next spm

            ' * APPEND THE WHERE CLAUSE BY THE PARAMETERS
            If lTblParam.Count > 0 Then
                ' Example: parameters @fldSaleID = 5 and @fldPaymentID = 2 give "... FROM
                ' [SalesPayments] WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] =
                ' @fldPaymentID". With no parameters the WHERE clause is left off and the whole
                ' table is read.
                strSQL += " WHERE " & Join(lTblParam.ToArray, " AND ")
            End If

            ' A new connection for this call only; the Using block disposes it even when Fill
            ' throws.
            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    ' The timeout is in seconds. A query running longer raises a SqlException,
                    ' which the general handler wraps.
                    cmd.CommandTimeout = 30
                    ' Attaches the caller's own parameter objects. A SqlParameterCollection
                    ' refuses a parameter already held by another collection, so the same
                    ' instances cannot be passed to a second call unless they are removed first.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        ' The cast below depends on this typed table creating rows of type
                        ' clsDrSalesPayments; any other row type raises InvalidCastException,
                        ' which the general handler wraps.
                        Using tbl As New clsDtSalesPayments
                            adp.Fill(tbl)
                            ' Only the first row is kept. With LIKE several rows can match, and
                            ' because there is no ORDER BY, which one comes first is up to the
                            ' server.
                            If (tbl.Rows.Count > 0) Then
                                ' * RETURN THE DATA ROW
                                cdr = CType(tbl.Rows(0), clsDrSalesPayments)
                            End If
                        End Using
                    End Using
                End Using
                ' Closes the connection explicitly; the enclosing Using would still dispose it if
                ' an exception skipped this line.
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrows the abort unchanged so callers see the abort itself, not an
            ' ApplicationException wrapped around it.
            Throw
        Catch ex As Exception
            ' Wraps every other failure (opening the connection, SQL errors, the cast, the name
            ' check above) and keeps the original as InnerException.
            Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        ' Nothing when no row matched; otherwise the first row of the filled table.
        Return cdr

    End Function 'GetDataRowLike

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA ROW FROM DATA
    ' ************************************************************************************************
    Friend Shared Function GetDataRow(ByVal lngfldSaleID As Int64, _
                                      ByVal lngfldPaymentID As Int64) As clsDrSalesPayments

        ' Stays Nothing when no row has this pair of ids.
        Dim cdr As clsDrSalesPayments = Nothing

        Try
            Dim strSQL As String

            ' Both key columns are compared with fixed placeholders, so the ids are sent as values
            ' and never become part of the SQL text.
            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments] " & _
                        "WHERE [fldSaleID] = @fldSaleID " & _
                        "AND [fldPaymentID] = @fldPaymentID"


            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' AddWithValue infers BigInt from the Int64 argument; the name must match the
                    ' placeholder in the query text.
                    cmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    cmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                    Using adp As New SqlDataAdapter(cmd)
                        Using tbl As New clsDtSalesPayments
                            adp.Fill(tbl)
                            ' Only the first returned row is used; an empty result leaves cdr as
                            ' Nothing.
                            If (tbl.Rows.Count > 0) Then
                                ' * RETURN THE DATA ROW
                                cdr = CType(tbl.Rows(0), clsDrSalesPayments)
                            End If
                        End Using
                    End Using
                End Using
                ' Closes the connection before leaving; the Using block handles the exception
                ' path.
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Any failure, including a timeout, is rethrown as an ApplicationException that keeps
            ' the original as InnerException.
            Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        ' The returned row still belongs to tbl, which the Using block disposed on exit.
        Return cdr

    End Function 'GetDataRow

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA TABLE
    ' ************************************************************************************************
    Friend Shared Function GetDataTable() As clsDtSalesPayments

        ' Assigned only inside the Using blocks. Every exception path rethrows, so the Return
        ' below is reached only after the table has been created and filled.
        Dim tbl As clsDtSalesPayments

        Try
            Dim strSQL As String

            ' No WHERE and no ORDER BY, so every row is returned, in whatever order the server
            ' chooses.
            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmd)
                        ' Created only after the command is ready, so a failure while opening the
                        ' connection returns no half-built table.
                        tbl = New clsDtSalesPayments
                        ' An empty SalesPayments table gives a table with zero rows, not Nothing.
                        adp.Fill(tbl)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps the failure with the table name and keeps the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return tbl

    End Function 'GetDataTable

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA TABLE WITH A SORTING ORDER
    ' ************************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtSalesPayments

        ' Left unassigned if the sort check fails, but that path throws, so Nothing is never
        ' returned.
        Dim tbl As clsDtSalesPayments

        Try
            Dim strSQL As String

            ' The sort text is pasted into the SQL rather than passed as a parameter, so it goes
            ' through IsSafeOrderBy first. "fldPaymentAmount DESC" passes. Nothing or "" fails,
            ' and because this check is inside the Try, the caller gets an ApplicationException
            ' that wraps the "Invalid sorting order" one.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sorting order: " & strOrderBy)
            End If

            ' The checked text is appended word for word after ORDER BY.
            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments] " & _
                        "ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmd)
                        tbl = New clsDtSalesPayments
                        adp.Fill(tbl)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception, including a rejected sort order, is kept as InnerException.
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return tbl

    End Function 'GetDataTableSort

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA TABLE WITH A FILTER PARAMETERS
    ' ************************************************************************************************
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments

        ' Assigned only after the WHERE clause is built and the connection is open.
        Dim tbl As clsDtSalesPayments

        Try
            Dim strSQL As String
            Dim spm As SqlParameter
            Dim lTblParam As New List(Of String)

            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            ' Unlike the Like variants, every condition here uses equals, so a String value such
            ' as "12%" is matched literally, not as a pattern.
            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                End If

                ' Example: @fldPaymentAmount with value 10 gives "[fldPaymentAmount] =
                ' @fldPaymentAmount".
                lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
            Next spm

            ' * APPEND THE WHERE CLAUSE BY THE PARAMETERS
            If lTblParam.Count > 0 Then
                ' With no parameters no WHERE is added, and this overload returns the same rows as
                ' GetDataTable().
                strSQL += " WHERE " & Join(lTblParam.ToArray, " AND ")
            End If

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The same parameter objects fill the placeholders named in the WHERE text; a
                    ' name with no matching column fails on the server and is wrapped below.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        tbl = New clsDtSalesPayments
                        ' Rows that satisfy every condition; zero rows when none do.
                        adp.Fill(tbl)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return tbl

    End Function 'GetDataTable

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA TABLE WITH A FILTER PARAMETERS
    ' * AND A SORTING ORDER
    ' ************************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments

        ' Assigned only on the success path; every failure rethrows.
        Dim tbl As clsDtSalesPayments

        Try
            Dim strSQL As String
            Dim spm As SqlParameter
            Dim lTblParam As New List(Of String)

            ' The sort order is checked before any parameter is looked at, so a bad sort order
            ' fails even when all parameters are valid.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sorting order: " & strOrderBy)
            End If

            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                End If

                ' Equals only; see GetDataTableLikeSort for LIKE matching.
                lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
            Next spm

            ' * APPEND THE WHERE CLAUSE BY THE PARAMETERS
            If lTblParam.Count > 0 Then
                strSQL += " WHERE " & Join(lTblParam.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE. Example: "... WHERE [fldSaleID] = @fldSaleID ORDER BY
            ' fldPaymentID DESC".
            strSQL += " ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' Parameters are added after the full text is built; the command reads the
                    ' placeholders only when it runs.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        tbl = New clsDtSalesPayments
                        adp.Fill(tbl)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return tbl

    End Function 'GetDataTableSort

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA TABLE WITH A FILTER PARAMETERS
    ' * SUGGESTED BY PARAMETER COMPARISON
    ' ************************************************************************************************
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments

        ' Filled only after every parameter has been turned into a condition.
        Dim tbl As clsDtSalesPayments

        Try
            Dim strSQL As String
            Dim spm As SqlParameter
            Dim lTblParam As New List(Of String)

            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                End If

                ' A String value gives LIKE and any other type gives equals, so @fldSaleID = 5 and
                ' @fldX = "A%" can be mixed in one call.
                If TypeOf spm.Value Is String Then
                    lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spm.ParameterName)
                Else
                    lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                End If
            Next spm

            ' * APPEND THE WHERE CLAUSE BY THE PARAMETERS
            If lTblParam.Count > 0 Then
                ' Conditions are joined with AND, so a row must match every parameter.
                strSQL += " WHERE " & Join(lTblParam.ToArray, " AND ")
            End If

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        tbl = New clsDtSalesPayments
                        ' Every matching row is kept, unlike GetDataRowLike, which keeps only the
                        ' first.
                        adp.Fill(tbl)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return tbl

    End Function 'GetDataTableLike

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA TABLE WITH A FILTER PARAMETERS
    ' * SUGGESTED BY PARAMETER COMPARISON
    ' * AND WITH A SORTING ORDER
    ' ************************************************************************************************
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSalesPayments

        ' Assigned only after the sort order and the parameters have passed their checks.
        Dim tbl As clsDtSalesPayments

        Try
            Dim strSQL As String
            Dim spm As SqlParameter
            Dim lTblParam As New List(Of String)

            ' Checked first, so an invalid sort order is reported before any parameter name is
            ' examined.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sorting order: " & strOrderBy)
            End If

            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                End If

                ' Chooses LIKE for String values and equals for all other values, as in
                ' GetDataTableLike.
                If TypeOf spm.Value Is String Then
                    lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spm.ParameterName)
                Else
                    lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                End If
            Next spm

            ' * APPEND THE WHERE CLAUSE BY THE PARAMETERS
            If lTblParam.Count > 0 Then
                strSQL += " WHERE " & Join(lTblParam.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE; with no parameters the query is a sorted read of
            ' the whole table.
            strSQL += " ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        tbl = New clsDtSalesPayments
                        ' Rows come back in the requested order, and the typed table keeps them in
                        ' that order.
                        adp.Fill(tbl)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return tbl

    End Function 'GetDataTableLikeSort

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA TABLE
    ' * WITH A PRIMARY KEY
    ' ************************************************************************************************
    Friend Shared Function GetDataTable(ByVal lngfldSaleID As Int64, _
                                        ByVal lngfldPaymentID As Int64) As clsDtSalesPayments

        ' Assigned only on the success path.
        Dim tbl As clsDtSalesPayments

        Try
            Dim strSQL As String

            ' Same key filter as GetDataRow, but the result is a table; no match gives an empty
            ' table, not Nothing.
            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments] " & _
                        "WHERE [fldSaleID] = @fldSaleID " & _
                        "AND [fldPaymentID] = @fldPaymentID"


            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' BigInt parameters inferred from the Int64 ids.
                    cmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    cmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                    Using adp As New SqlDataAdapter(cmd)
                        tbl = New clsDtSalesPayments
                        ' The table holds every row with this pair of ids, so a caller should
                        ' check Rows.Count.
                        adp.Fill(tbl)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return tbl

    End Function 'GetDataTable

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA TABLE WITH A SORTING ORDER
    ' * WITH A PRIMARY KEY
    ' ************************************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal lngfldSaleID As Int64, _
                                            ByVal lngfldPaymentID As Int64) As clsDtSalesPayments

        ' Left unassigned only on paths that throw.
        Dim tbl As clsDtSalesPayments

        Try
            Dim strSQL As String

            ' Checked before the keys are bound, so an invalid sort order throws even when the ids
            ' exist.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sorting order: " & strOrderBy)
            End If

            ' The ORDER BY comes after both key conditions; it sorts only the rows that have this
            ' pair of ids.
            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments] " & _
                        "WHERE [fldSaleID] = @fldSaleID " & _
                        "AND [fldPaymentID] = @fldPaymentID " & _
                        "ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The names match the placeholders in the query text above.
                    cmd.Parameters.AddWithValue("@fldSaleID", lngfldSaleID)
                    cmd.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)
                    Using adp As New SqlDataAdapter(cmd)
                        tbl = New clsDtSalesPayments
                        ' No match gives an empty typed table.
                        adp.Fill(tbl)
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataTable: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return tbl

    End Function 'GetDataTableSort

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA SET
    ' ************************************************************************************************
    Friend Shared Function GetDataSet() As clsDsSalesPayments

        ' Assigned only on the success path.
        Dim dts As clsDsSalesPayments

        Try
            Dim strSQL As String

            ' No filter and no sort, the data-set form of GetDataTable().
            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmd)
                        ' A new typed data set per call; callers do not share one.
                        dts = New clsDsSalesPayments()
                        ' DataAdapter.Fill puts the rows into the data set table named
                        ' "SalesPayments", using that table if it already exists and creating it
                        ' if not.
                        adp.Fill(dts, "SalesPayments")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        ' Read the rows through the "SalesPayments" table of the returned data set.
        Return dts

    End Function 'GetDataSet

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA SET WITH A SORTING ORDER
    ' ************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSalesPayments

        ' Left unassigned only on paths that throw.
        Dim dts As clsDsSalesPayments

        Try
            Dim strSQL As String

            ' Same IsSafeOrderBy check as the table variants; a rejected value throws before any
            ' SQL is built.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sorting order: " & strOrderBy)
            End If

            ' The checked sort text is added word for word after ORDER BY.
            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments] " & _
                        "ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(cmd)
                        dts = New clsDsSalesPayments()
                        ' Rows land in the "SalesPayments" table of the data set, in the requested
                        ' order.
                        adp.Fill(dts, "SalesPayments")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return dts

    End Function 'GetDataSetSort

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA SET WITH A FILTER PARAMETERS
    ' ************************************************************************************************
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments

        ' Assigned only after the WHERE clause is built.
        Dim dts As clsDsSalesPayments

        Try
            Dim strSQL As String
            Dim spm As SqlParameter
            Dim lTblParam As New List(Of String)

            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            ' Each parameter must start with @; its name without the @ becomes the column
            ' compared.
            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                End If

                ' Equals only, as in GetDataTable with parameters; String values are matched
                ' literally.
                lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
            Next spm

            ' * APPEND THE WHERE CLAUSE BY THE PARAMETERS
            If lTblParam.Count > 0 Then
                strSQL += " WHERE " & Join(lTblParam.ToArray, " AND ")
            End If

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' Binds the caller's objects; reusing them in another command needs them
                    ' removed from this one first.
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        dts = New clsDsSalesPayments()
                        ' Matching rows go into the "SalesPayments" table of the new data set; no
                        ' match leaves that table empty.
                        adp.Fill(dts, "SalesPayments")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return dts

    End Function 'GetDataSet

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA SET WITH A FILTER PARAMETERS
    ' * AND A SORTING ORDER
    ' ************************************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments

        ' Assigned only on the success path.
        Dim dts As clsDsSalesPayments

        Try
            Dim strSQL As String
            Dim spm As SqlParameter
            Dim lTblParam As New List(Of String)

            ' Validated before the WHERE clause is built, as in the other sorted variants.
            If Not IsSafeOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid sorting order: " & strOrderBy)
            End If

            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                End If

                ' Equals comparison for every value type.
                lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
            Next spm

            ' * APPEND THE WHERE CLAUSE BY THE PARAMETERS
            If lTblParam.Count > 0 Then
                strSQL += " WHERE " & Join(lTblParam.ToArray, " AND ")
            End If
            ' Example: "fldSaleID, fldPaymentID DESC" gives "... WHERE ... ORDER BY fldSaleID,
            ' fldPaymentID DESC".
            strSQL += " ORDER BY " & strOrderBy

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        dts = New clsDsSalesPayments()
                        ' Fills the "SalesPayments" table of the new data set, keeping the sort
                        ' order.
                        adp.Fill(dts, "SalesPayments")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return dts

    End Function 'GetDataSetSort

    ' ************************************************************************************************
    ' * METHOD TO GET A DATA SET WITH A FILTER PARAMETERS
    ' * SUGGESTED BY PARAMETER COMPARISON
    ' ************************************************************************************************
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSalesPayments

        ' Assigned only after every parameter has been turned into a condition.
        Dim dts As clsDsSalesPayments

        Try
            Dim strSQL As String
            Dim spm As SqlParameter
            Dim lTblParam As New List(Of String)

            strSQL = "SELECT " & _
                            "[fldSaleID], " & _
                            "[fldPaymentID], " & _
                            "[fldPaymentAmount] " & _
                        "FROM [SalesPayments]"

            For Each spm In aspParams
                If Not spm.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spm.ParameterName)
                End If

                ' String values use LIKE, so % and _ act as wildcards; all other values use
                ' equals.
                If TypeOf spm.Value Is String Then
                    lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spm.ParameterName)
                Else
                    lTblParam.Add("[" & spm.ParameterName.Trim(New Char() {"@"c}) & "] = " & spm.ParameterName)
                End If
            Next spm

            ' * APPEND THE WHERE CLAUSE BY THE PARAMETERS
            If lTblParam.Count > 0 Then
                ' All conditions must hold; with no parameters every row is returned.
                strSQL += " WHERE " & Join(lTblParam.ToArray, " AND ")
            End If

            Using cnn As New SqlConnection(Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    cmd.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(cmd)
                        dts = New clsDsSalesPayments()
                        ' The rows go into the data set table named "SalesPayments".
                        adp.Fill(dts, "SalesPayments")
                    End Using
                End Using
                cnn.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSalesPayments.GetDataSet: Error retrieving data from table ""SalesPayments"": " & ex.Message, ex)
        End Try

        Return dts

    End Function 'GetDataSetLike

    ' ************************************************************************************************
    ' * METHOD TO CHECK THAT A SORTING ORDER HOLDS ONLY COLUMN NAMES AND DIRECTIONS
    ' ************************************************************************************************
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean

        ' Nothing is rejected outright, so the sorted methods throw instead of building "ORDER BY
        ' " with nothing after it.
        If strOrderBy Is Nothing Then
            Return False
        End If

        ' One sort item: optional spaces, an optional "name." or "[name]." qualifier, a name made
        ' of letters, digits or underscores with optional brackets, then an optional ASC or DESC
        ' after at least one space. Commas, semicolons, quotes, parentheses and operators do not
        ' fit this item.
        Dim strItem As String = "\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?\s*"

        ' The whole string must be one item or several joined by commas. "fldSaleID DESC,
        ' [fldPaymentID]" matches; "" fails because an item needs at least one word character;
        ' "fldSaleID DESC ASC" fails; IgnoreCase also accepts "desc". A bare number such as "1"
        ' matches, because \w includes digits.
        Return Regex.IsMatch(strOrderBy, "^" & strItem & "(," & strItem & ")*$", RegexOptions.IgnoreCase)

    End Function 'IsSafeOrderBy

End Class 'clsDbSalesPayments
