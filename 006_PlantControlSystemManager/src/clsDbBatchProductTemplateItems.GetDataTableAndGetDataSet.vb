Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchProductTemplateItems

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
        Try
            Dim dtData As clsDtBatchProductTemplateItems
            Dim strSql As String
            ' Holds one condition per parameter, in the order the caller passed them. That order
            ' shapes the SQL text only and does not change which rows match.
            Dim astrWhere As New System.Collections.Generic.List(Of String)

            ' Every method in this file uses the same fixed column list, so the typed table or
            ' data set always receives the same six columns, whatever filter or sort is applied.
            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            ' The loop only builds text. The parameter objects are not attached to a command until
            ' the SQL string is complete.
            For Each fld As SqlParameter In aspParams
                ' This runs before the connection opens, so a badly named parameter fails without
                ' contacting the server.
                If Not fld.ParameterName.StartsWith("@") Then
                    ' This throw sits inside the Try, so the caller never sees this exception
                    ' directly. The catch below wraps it in a second ApplicationException, and
                    ' this message travels along as its InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & fld.ParameterName)
                End If
                ' Trim strips '@' from both ends for the column name. The parameter keeps its full
                ' name, so the placeholder still binds to it.
                astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] = " & fld.ParameterName)
            Next
            ' With no parameters the list stays empty and WHERE is skipped. The query then returns
            ' the whole table, still sorted.
            If astrWhere.Count > 0 Then
                ' Strings.Join returns a single condition unchanged, so one parameter gives "WHERE
                ' [col] = @col" with no stray AND.
                strSql += " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If
            ' ORDER BY must follow WHERE, so the sort text is appended only after the conditions
            ' are in place.
            strSql += " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                ' The connection opens only after the SQL string is fully built. A failed name
                ' check or a throw from CheckOrderByClause therefore happens before any connection
                ' exists.
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    ' Thirty seconds. A slower query raises a SqlException, which the catch below
                    ' wraps.
                    cmdExec.CommandTimeout = 30

                    ' A SqlParameter can sit in only one command's parameter collection, so
                    ' callers need fresh parameter objects for each call.
                    cmdExec.Parameters.AddRange(aspParams)
                    ' The adapter runs cmdExec as its select command. The connection is already
                    ' open, so Fill leaves it open, and the enclosing Using ends it.
                    Using daData As New SqlDataAdapter(cmdExec)
                        ' dtData is assigned only here. If anything earlier or Fill itself throws,
                        ' control goes to the catch blocks, and both of them rethrow, so the
                        ' Return below never runs with an unassigned table.
                        dtData = New clsDtBatchProductTemplateItems
                        ' A query that matches nothing yields an empty table, not an exception.
                        daData.Fill(dtData)
                    End Using
                End Using
                ' End Using also closes the connection, including when Fill throws and this line
                ' is skipped.
                cnDb.Close()
            End Using
            ' The rows are already loaded into memory, so the returned table can be read after the
            ' connection has been disposed.
            Return dtData

        Catch exThis As System.Threading.ThreadAbortException
            ' A thread abort is passed on unchanged instead of being wrapped, so it still reads as
            ' an abort further up.
            Throw
        Catch exThis As Exception
            ' The original exception is kept as InnerException. Every table overload uses this
            ' same message, so the inner exception and its stack show which query failed.
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' LIKE filter without a sort, returned as the typed table. Each parameter becomes one AND-ed
    ''' condition on the column named by the parameter name without '@'. String values use LIKE and
    ''' all other values use '='. With no ORDER BY, SQL Server does not guarantee any row order.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
        Try
            Dim dtData As clsDtBatchProductTemplateItems
            Dim strSql As String
            Dim astrWhere As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            ' Same name check as the equality overloads. A missing '@' throws before any SQL runs,
            ' and the catch below then wraps it.
            For Each fld As SqlParameter In aspParams
                If Not fld.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & fld.ParameterName)
                End If
                ' The test is on the runtime type of Value. Numeric, date and DBNull values, and a
                ' Value of Nothing, all fall to the equality branch.
                If TypeOf fld.Value Is String Then
                    ' Wildcards come only from the value the caller puts in the parameter. A value
                    ' of "AB%" matches every code that starts with AB, while "AB" with no wildcard
                    ' acts as a plain text match with no pattern.
                    astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & fld.ParameterName)
                Else
                    astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] = " & fld.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE, so every row comes back. The result is the
            ' same rows as GetDataSet(), but as a table.
            If astrWhere.Count > 0 Then
                strSql += " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    ' The parameters are attached exactly as given. Each placeholder in the WHERE
                    ' text therefore finds the parameter it was built from, because both use the
                    ' same ParameterName.
                    cmdExec.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dtData = New clsDtBatchProductTemplateItems
                        daData.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using
            ' The table is returned after the connection has been disposed, with its rows already
            ' in memory.
            Return dtData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the checked sort of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
        ' The SQL is built in three stages before any connection opens: the per-parameter
        ' conditions, then the WHERE joined with AND, then the ORDER BY text.
        Try
            Dim dtData As clsDtBatchProductTemplateItems
            Dim strSql As String
            Dim astrWhere As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each fld As SqlParameter In aspParams
                If Not fld.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & fld.ParameterName)
                End If
                ' Example: @fldProductCode with "X%" and @fldBatchProductTemplateID with a Long 7
                ' give "[fldProductCode] LIKE @fldProductCode AND [fldBatchProductTemplateID] =
                ' @fldBatchProductTemplateID". The choice depends only on the value's runtime
                ' type.
                If TypeOf fld.Value Is String Then
                    astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & fld.ParameterName)
                Else
                    astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] = " & fld.ParameterName)
                End If
            Next
            ' No parameters means no WHERE, so the statement is the whole table followed by the
            ' ORDER BY.
            If astrWhere.Count > 0 Then
                strSql += " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If
            ' The sort text is validated after the WHERE is built but before any connection is
            ' opened.
            strSql += " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    ' Every condition was generated from these same parameter objects, so each
                    ' placeholder in the text has a matching parameter here.
                    cmdExec.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dtData = New clsDtBatchProductTemplateItems
                        daData.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using
            ' Rows arrive in the order produced by the ORDER BY, and Fill adds them to the table
            ' in the order it reads them.
            Return dtData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows matching both template keys. A pair with no rows gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDtBatchProductTemplateItems
        ' The two-key query is a constant string, so this path needs no name check and no WHERE
        ' building.
        Try
            Dim dtData As clsDtBatchProductTemplateItems
            Dim strSql As String
            ' Both keys are compared with '=' and joined with AND. The result is limited to the
            ' one template/details pair passed in.
            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    ' AddWithValue infers the type from the Long arguments, so both keys are sent
                    ' as bigint.
                    cmdExec.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    ' These placeholder names must match the ones in strSql exactly. If only one
                    ' side is renamed, execution fails with a server error, which the catch wraps.
                    cmdExec.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dtData = New clsDtBatchProductTemplateItems
                        ' The typed table is created fresh for each call, so rows from earlier
                        ' calls never mix into this result.
                        daData.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using
            Return dtData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Same two-key lookup as GetDataTable, with the checked sort appended. The check runs while
    ''' the SQL string is built, before connecting.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDtBatchProductTemplateItems
        Try
            Dim dtData As clsDtBatchProductTemplateItems
            Dim strSql As String
            ' CheckOrderByClause runs while strSql is being assigned, inside the Try. If it
            ' throws, no connection has been opened, and the caller receives the error wrapped in
            ' the GetDataTable message.
            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    ' The keys are added by value on each call. This overload therefore has no
                    ' caller-owned SqlParameter objects that could already belong to another
                    ' command.
                    cmdExec.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    cmdExec.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dtData = New clsDtBatchProductTemplateItems
                        daData.Fill(dtData)
                    End Using
                End Using
                cnDb.Close()
            End Using
            ' Rows come back in the order given by the sort text, and they are limited to the
            ' single key pair.
            Return dtData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table, unfiltered and unsorted, inside the typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsBatchProductTemplateItems
        ' No parameters and no sort are used, so every row is returned, in whatever order SQL
        ' Server produces.
        Try
            Dim dsData As clsDsBatchProductTemplateItems
            Dim strSql As String
            ' The text has no WHERE and no placeholders, so the command runs with an empty
            ' parameter collection.
            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    Using daData As New SqlDataAdapter(cmdExec)
                        ' The data set is created inside the adapter block, and its typed table is
                        ' filled by the table-name mapping that follows.
                        dsData = New clsDsBatchProductTemplateItems
                        ' The source table name sends the rows into the data set's table of that
                        ' name. If the names differed, Fill would add a separate table instead.
                        daData.Fill(dsData, "BatchProductTemplateItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
            ' Callers reach the rows through the data set's BatchProductTemplateItems table, not
            ' as a bare DataTable.
            Return dsData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            ' The message names GetDataSet for every data set overload, and the original exception
            ' stays attached as InnerException.
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Whole table in the typed data set, ordered by the checked sort text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsBatchProductTemplateItems
        Try
            Dim dsData As clsDsBatchProductTemplateItems
            Dim strSql As String
            ' There is no WHERE, so ORDER BY is appended directly to the constant text. The sort
            ' check runs before the connection opens.
            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    Using daData As New SqlDataAdapter(cmdExec)
                        dsData = New clsDsBatchProductTemplateItems
                        ' This uses the same table-name mapping as GetDataSet, so the sorted rows
                        ' land in the typed table in the order they were read.
                        daData.Fill(dsData, "BatchProductTemplateItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
            Return dsData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the equality filter. Parameter names map to columns with the '@' removed,
    ''' and no parameters means no WHERE.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplateItems
        Try
            Dim dsData As clsDsBatchProductTemplateItems
            Dim strSql As String
            Dim astrWhere As New System.Collections.Generic.List(Of String)

            ' Same six columns as every other query here, so the data set's typed table receives a
            ' consistent shape.
            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each fld As SqlParameter In aspParams
                If Not fld.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & fld.ParameterName)
                End If
                ' Here every parameter uses '=' whatever its value type. A String containing '%'
                ' is compared as literal text, unlike in GetDataSetLike.
                astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] = " & fld.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                ' Several parameters must all match, because the conditions are joined with AND,
                ' never OR.
                strSql += " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    ' The caller's parameter objects are added to this command, so they must not
                    ' already belong to another command's collection.
                    cmdExec.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dsData = New clsDsBatchProductTemplateItems
                        ' Rows go into the typed BatchProductTemplateItems table, as in the other
                        ' data set overloads.
                        daData.Fill(dsData, "BatchProductTemplateItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
            Return dsData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the equality filter with a checked sort. ORDER BY is appended after any
    ''' WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplateItems
        Try
            Dim dsData As clsDsBatchProductTemplateItems
            Dim strSql As String
            Dim astrWhere As New System.Collections.Generic.List(Of String)

            ' The same filter is built as in GetDataSet(ParamArray), and the sort is added after
            ' it.
            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each fld As SqlParameter In aspParams
                If Not fld.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & fld.ParameterName)
                End If
                ' The column name comes from the parameter name with every leading and trailing
                ' '@' trimmed, so @fldProductCode becomes [fldProductCode].
                astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] = " & fld.ParameterName)
            Next
            If astrWhere.Count > 0 Then
                strSql += " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If
            ' ORDER BY is appended after the optional WHERE. With no parameters the statement is
            ' the whole table plus ORDER BY.
            strSql += " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    ' Parameters are attached only after the sort text has been checked, so a
                    ' rejected sort leaves them unattached to any command.
                    cmdExec.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dsData = New clsDsBatchProductTemplateItems
                        daData.Fill(dsData, "BatchProductTemplateItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
            Return dsData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of GetDataTableLike. String values use LIKE with caller-supplied wildcards,
    ''' and all other values use '='.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplateItems
        Try
            Dim dsData As clsDsBatchProductTemplateItems
            Dim strSql As String
            Dim astrWhere As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each fld As SqlParameter In aspParams
                If Not fld.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & fld.ParameterName)
                End If
                ' A String value switches the condition to LIKE. For example, @fldProductCode with
                ' "%12" matches codes ending in 12, while a Decimal weight value stays on '='.
                If TypeOf fld.Value Is String Then
                    astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & fld.ParameterName)
                Else
                    astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] = " & fld.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                ' Conditions are AND-ed, so a LIKE on one column and an equality on another must
                ' both hold for a row to be returned.
                strSql += " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    ' The LIKE placeholders bind to the same parameters, so the pattern is sent as
                    ' a parameter value rather than spliced into the SQL text.
                    cmdExec.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dsData = New clsDsBatchProductTemplateItems
                        ' Without ORDER BY, the order in which rows land in the typed table is
                        ' whatever the server returns.
                        daData.Fill(dsData, "BatchProductTemplateItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
            Return dsData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of GetDataTableLikeSort. LIKE applies to String values, and the sort text is
    ''' validated before connecting.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplateItems
        Try
            Dim dsData As clsDsBatchProductTemplateItems
            Dim strSql As String
            Dim astrWhere As New System.Collections.Generic.List(Of String)

            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            For Each fld As SqlParameter In aspParams
                If Not fld.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & fld.ParameterName)
                End If
                ' Same runtime type test as GetDataTableLikeSort. A product code passed as a
                ' String uses LIKE, while the same code passed as a number uses '='.
                If TypeOf fld.Value Is String Then
                    astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & fld.ParameterName)
                Else
                    astrWhere.Add("[" & fld.ParameterName.Trim(New Char() {"@"c}) & "] = " & fld.ParameterName)
                End If
            Next
            If astrWhere.Count > 0 Then
                strSql += " WHERE " & Join(astrWhere.ToArray(), " AND ")
            End If
            ' The sort check runs after the WHERE is complete, so a rejected sort text stops the
            ' call before any connection opens.
            strSql += " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    cmdExec.Parameters.AddRange(aspParams)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dsData = New clsDsBatchProductTemplateItems
                        ' The filtered and sorted rows are added to the typed table in the order
                        ' the server sends them.
                        daData.Fill(dsData, "BatchProductTemplateItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
            Return dsData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Data set form of the two-key lookup. Both keys must match, and no match leaves the table
    ''' empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDsBatchProductTemplateItems
        Try
            Dim dsData As clsDsBatchProductTemplateItems
            Dim strSql As String
            ' Constant two-key query. Both keys must match, and the values travel only as bigint
            ' parameters.
            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    cmdExec.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    ' Placeholder names here must stay identical to those in the constant text
                    ' above, or execution fails and the catch wraps the server error.
                    cmdExec.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dsData = New clsDsBatchProductTemplateItems
                        ' Rows for the single key pair go into the typed BatchProductTemplateItems
                        ' table of the new data set.
                        daData.Fill(dsData, "BatchProductTemplateItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
            Return dsData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

    ''' <summary>
    ''' Two-key lookup in data set form, ordered by the checked sort text.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDsBatchProductTemplateItems
        Try
            Dim dsData As clsDsBatchProductTemplateItems
            Dim strSql As String
            ' The sort text is the only variable part of this SQL. Both key values are sent as
            ' parameters, and the sort is checked before the connection opens.
            strSql = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cnDb As New SqlConnection(Connection.PcsConnectionString)
                cnDb.Open()
                Using cmdExec As New SqlCommand(strSql, cnDb)
                    cmdExec.CommandTimeout = 30

                    ' Values are added freshly on each call, so repeated calls never share
                    ' parameter objects.
                    cmdExec.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    cmdExec.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                    Using daData As New SqlDataAdapter(cmdExec)
                        dsData = New clsDsBatchProductTemplateItems
                        daData.Fill(dsData, "BatchProductTemplateItems")
                    End Using
                End Using
                cnDb.Close()
            End Using
            ' The data set holds only rows matching both keys, sorted as requested, and it remains
            ' readable after the connection is gone.
            Return dsData

        Catch exThis As System.Threading.ThreadAbortException
            Throw
        Catch exThis As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataSet: Error retrieving data from table ""BatchProductTemplateItems"": " + exThis.Message, exThis)
        End Try
    End Function

End Class
