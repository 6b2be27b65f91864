' Reads rows of the ServiceTasksType table through shared functions that each build a SELECT over
' the same three columns, run it with a 30-second timeout through a SqlDataAdapter, and return a
' filled typed dataset, a typed table or the first typed row. Filter parameters are checked first:
' each name must start with "@" and match a known column through IsColumnName, and only then is
' the name written into the SQL text, while the value stays a bound parameter. Sort strings pass
' through GetOrderBy, which rebuilds them from validated column names and directions. Functions
' that take a SqlTransaction enlist their command in it, and the others run on the bare
' connection. Every failure except a thread abort is rethrown as an ApplicationException that
' keeps the original as its inner exception.
Imports System, System.Data, System.Data.SqlClient

Partial Friend NotInheritable Class clsDbServiceTasksType

#Region " Server load methods"

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsServiceTasksType
        ' Returns a dataset whose "ServiceTasksType" table holds the rows matching all the given
        ' parameters. String values are compared with LIKE, so the caller puts any wildcards such
        ' as "%pump%" into the value itself, and other values are compared with "=". With no
        ' parameters no WHERE clause is added and the whole table is read.
        Try
            ' Collects one predicate per parameter; they are joined with AND below, so a row must
            ' satisfy every one.
            Dim lstrPredicates As New List(Of String)
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            ' Validation runs before any SQL is sent, so a bad parameter name fails without
            ' touching the database, and the catch below wraps that failure too.
            For Each spItl As SqlParameter In aspParams
                ' The prefix is checked first so that Substring(1) below removes exactly the "@"
                ' and nothing else.
                If Not spItl.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spItl.ParameterName)
                End If
                ' This is the only check that limits the text pasted into the SQL to a known
                ' column. The match ignores case, so "@FLDSERVICETASKSTYPEID" is accepted.
                If Not IsColumnName(spItl.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name does not match a column. Parameter: " & spItl.ParameterName)
                End If
                ' A value of Nothing or DBNull is not a String, so it takes the "=" branch. Under
                ' SQL Server's default ANSI_NULLS setting, that comparison matches no row.
                If TypeOf spItl.Value Is String Then
                    ' For example, "@fldServiceTasksTypeDescription" with the value "%valve%"
                    ' becomes "[fldServiceTasksTypeDescription] LIKE
                    ' @fldServiceTasksTypeDescription", and the value stays in the parameter.
                    lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] LIKE " & spItl.ParameterName)
                Else
                    lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] = " & spItl.ParameterName)
                End If
            Next spItl
            If lstrPredicates.Count > 0 Then
                ' With two parameters this yields " WHERE [fldServiceTasksTypeDescription] LIKE
                ' @fldServiceTasksTypeDescription AND [fldServiceTasksTypeActive] =
                ' @fldServiceTasksTypeActive".
                lstrSQL &= " WHERE " & Join(lstrPredicates.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                ' The query is given 30 seconds before SqlClient cancels it and raises a timeout,
                ' which the catch below wraps.
                scmCommand.CommandTimeout = 30
                ' The placeholders in the WHERE text were built from these same parameter names,
                ' so every placeholder has a matching parameter.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDsServiceTasksType
                    ' Fill opens the connection if it is closed and closes it again afterwards.
                    ' The table name must match the dataset's own table so the rows land in its
                    ' typed table.
                    sdaAdapter.Fill(lclsReturnValue, "ServiceTasksType")
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch exc As Exception
            ' Wraps both the validation exceptions thrown above and any SqlClient error, adding
            ' the table name to the message and keeping the original as InnerException.
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsServiceTasksType
        ' Builds the same filter as GetDataSetLike, with LIKE for string values and "=" otherwise,
        ' and then appends an ORDER BY checked by GetOrderBy. An invalid sort string throws before
        ' the query runs.
        Try
            Dim lstrPredicates As New List(Of String)
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            For Each spItl As SqlParameter In aspParams
                If Not spItl.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spItl.ParameterName)
                End If
                If Not IsColumnName(spItl.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name does not match a column. Parameter: " & spItl.ParameterName)
                End If
                If TypeOf spItl.Value Is String Then
                    lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] LIKE " & spItl.ParameterName)
                Else
                    lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] = " & spItl.ParameterName)
                End If
            Next spItl
            If lstrPredicates.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrPredicates.ToArray, " AND ")
            End If
            ' The ORDER BY has to follow the WHERE clause. For example,
            ' "fldServiceTasksTypeDescription desc" gives " ORDER BY
            ' [fldServiceTasksTypeDescription] DESC".
            lstrSQL &= " ORDER BY " & GetOrderBy(strOrderBy)
            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDsServiceTasksType
                    sdaAdapter.Fill(lclsReturnValue, "ServiceTasksType")
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal lngfldServiceTasksTypeID As Long) As clsDsServiceTasksType
        ' Selects by ID alone on the bare connection. When no row has that ID, the dataset comes
        ' back with an empty table rather than raising an error.
        Try
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType] " & _
                    "WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as
                ' bigint.
                scmCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDsServiceTasksType
                    sdaAdapter.Fill(lclsReturnValue, "ServiceTasksType")
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldServiceTasksTypeID As Long) As clsDsServiceTasksType
        ' Like GetDataSet(connection, ID), but the sort string is validated and built into the
        ' query text. Because that happens inside the Try, an invalid sort is wrapped like any
        ' other error.
        Try
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType] " & _
                    "WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID " & _
                    "ORDER BY " & _
                    GetOrderBy(strOrderBy)
            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDsServiceTasksType
                    sdaAdapter.Fill(lclsReturnValue, "ServiceTasksType")
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataSet: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                    ByVal lngfldServiceTasksTypeID As Long) As clsDsServiceTasksType
        ' Runs the same ID query as GetDataSet(connection, ID) and returns the same dataset shape,
        ' differing only in the label of its error message.
        Try
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType] " & _
                    "WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDsServiceTasksType
                    sdaAdapter.Fill(lclsReturnValue, "ServiceTasksType")
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetRecord: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsServiceTasksType
        ' Unlike the Like variants, this compares every parameter with "=", so a "%" inside a
        ' string value is matched literally rather than as a wildcard.
        Try
            Dim lstrPredicates As New List(Of String)
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            For Each spItl As SqlParameter In aspParams
                If Not spItl.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spItl.ParameterName)
                End If
                If Not IsColumnName(spItl.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name does not match a column. Parameter: " & spItl.ParameterName)
                End If
                ' Trim("@"c) removes the leading "@". The name has already passed IsColumnName, so
                ' what remains is a listed column.
                lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] = " & spItl.ParameterName)
            Next spItl
            If lstrPredicates.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrPredicates.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDsServiceTasksType
                    sdaAdapter.Fill(lclsReturnValue, "ServiceTasksType")
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetRecord: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsServiceTasksType
        ' Applies the same LIKE-for-strings, "="-for-other-values rule as GetDataSetLike and
        ' returns the same dataset shape.
        Try
            Dim lstrPredicates As New List(Of String)
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            For Each spItl As SqlParameter In aspParams
                If Not spItl.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spItl.ParameterName)
                End If
                If Not IsColumnName(spItl.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name does not match a column. Parameter: " & spItl.ParameterName)
                End If
                If TypeOf spItl.Value Is String Then
                    lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] LIKE " & spItl.ParameterName)
                Else
                    lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] = " & spItl.ParameterName)
                End If
            Next spItl
            If lstrPredicates.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrPredicates.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(lstrSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDsServiceTasksType
                    sdaAdapter.Fill(lclsReturnValue, "ServiceTasksType")
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetRecord: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction) As clsDrServiceTasksType
        ' Starts as Nothing and stays Nothing when the query returns no rows, so callers must
        ' check for Nothing before using the result.
        Dim lclsReturnValue As clsDrServiceTasksType = Nothing
        ' Reads the whole table inside the given transaction and keeps only the first row.
        Try
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            ' SqlClient refuses to run a command on a connection that has a pending local
            ' transaction unless the command carries that transaction, so stTransaction must be
            ' the one open on scConnection. Passing Nothing is accepted when no transaction is
            ' open.
            Using scmCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtTable As New clsDtServiceTasksType
                        sdaAdapter.Fill(dtTable)
                        ' Without an ORDER BY, which row comes first depends on the order the
                        ' server returns.
                        If dtTable.Rows.Count > 0 Then
                            ' The typed table's Rows indexer yields the typed row that is assigned
                            ' here. The table itself is disposed at End Using, but the row keeps
                            ' its values.
                            lclsReturnValue = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
        ' Returned after the Try so that both the found and the not-found paths reach one exit.
        Return lclsReturnValue
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsDrServiceTasksType
        ' Nothing means no row matched. A match gives the first row of the result, whatever order
        ' the server returns it in.
        Dim lclsReturnValue As clsDrServiceTasksType = Nothing
        ' Filters with "=" for every parameter inside the caller's transaction, after the same
        ' name checks used by the dataset functions.
        Try
            Dim lstrPredicates As New List(Of String)
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            For Each spItl As SqlParameter In aspParams
                If Not spItl.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spItl.ParameterName)
                End If
                If Not IsColumnName(spItl.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name does not match a column. Parameter: " & spItl.ParameterName)
                End If
                lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] = " & spItl.ParameterName)
            Next spItl
            If lstrPredicates.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrPredicates.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtTable As New clsDtServiceTasksType
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            lclsReturnValue = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
        Return lclsReturnValue
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                    ByVal stTransaction As SqlTransaction, _
                    ByVal ParamArray aspParams As SqlParameter()) As clsDrServiceTasksType
        ' Nothing means no row matched. String values use LIKE, so a pattern can match several
        ' rows, and only the first one is returned.
        Dim lclsReturnValue As clsDrServiceTasksType = Nothing
        ' Filters inside the caller's transaction, with LIKE for string values and "=" for all
        ' others.
        Try
            Dim lstrPredicates As New List(Of String)
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            For Each spItl As SqlParameter In aspParams
                If Not spItl.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spItl.ParameterName)
                End If
                If Not IsColumnName(spItl.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name does not match a column. Parameter: " & spItl.ParameterName)
                End If
                If TypeOf spItl.Value Is String Then
                    lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] LIKE " & spItl.ParameterName)
                Else
                    lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] = " & spItl.ParameterName)
                End If
            Next spItl
            If lstrPredicates.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrPredicates.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtTable As New clsDtServiceTasksType
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            lclsReturnValue = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
        Return lclsReturnValue
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                    ByVal lngfldServiceTasksTypeID As Long) As clsDrServiceTasksType
        ' Looks up one ID inside the transaction and returns Nothing when it is absent, so a row
        ' inserted earlier in the same transaction is visible here.
        Dim lclsReturnValue As clsDrServiceTasksType = Nothing
        ' Uses the same bigint-typed ID parameter as GetDataSet and fills a typed table instead of
        ' a dataset.
        Try
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType] " & _
                    "WHERE [fldServiceTasksTypeID] = @fldServiceTasksTypeID"
            Using scmCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldServiceTasksTypeID", lngfldServiceTasksTypeID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtTable As New clsDtServiceTasksType
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            lclsReturnValue = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataRow: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
        Return lclsReturnValue
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction) As clsDtServiceTasksType
        ' Fills a typed table directly, with no dataset around it, with every row of
        ' ServiceTasksType read within the given transaction.
        Try
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            Using scmCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDtServiceTasksType
                    ' Fill without a table name loads the result into the typed table's own
                    ' columns.
                    sdaAdapter.Fill(lclsReturnValue)
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction) As clsDtServiceTasksType
        ' The sort is validated by GetOrderBy while the SQL string is built, so an invalid sort
        ' throws inside the Try and is wrapped before the command is created.
        Try
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]" & _
                    " ORDER BY " & GetOrderBy(strOrderBy)
            Using scmCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDtServiceTasksType
                    sdaAdapter.Fill(lclsReturnValue)
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams As SqlParameter()) As clsDtServiceTasksType
        ' Returns all rows where every parameter's column equals its value, read inside the
        ' transaction. An empty ParamArray returns the whole table.
        Try
            Dim lstrPredicates As New List(Of String)
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            For Each spItl As SqlParameter In aspParams
                If Not spItl.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spItl.ParameterName)
                End If
                If Not IsColumnName(spItl.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name does not match a column. Parameter: " & spItl.ParameterName)
                End If
                lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] = " & spItl.ParameterName)
            Next spItl
            If lstrPredicates.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrPredicates.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDtServiceTasksType
                    sdaAdapter.Fill(lclsReturnValue)
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams As SqlParameter()) As clsDtServiceTasksType
        ' Combines the "=" filter of GetDataTable with a validated ORDER BY, which is appended
        ' after the WHERE clause.
        Try
            Dim lstrPredicates As New List(Of String)
            Dim lstrSQL As String = _
                    "SELECT [fldServiceTasksTypeID], [fldServiceTasksTypeDescription], [fldServiceTasksTypeActive] " & _
                    "FROM [ServiceTasksType]"
            For Each spItl As SqlParameter In aspParams
                If Not spItl.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spItl.ParameterName)
                End If
                If Not IsColumnName(spItl.ParameterName.Substring(1)) Then
                    Throw New ApplicationException("Parameter name does not match a column. Parameter: " & spItl.ParameterName)
                End If
                lstrPredicates.Add("[" & spItl.ParameterName.Trim("@"c) & "] = " & spItl.ParameterName)
            Next spItl
            If lstrPredicates.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrPredicates.ToArray, " AND ")
            End If
            ' This is appended even when no parameters were given, giving "... FROM
            ' [ServiceTasksType] ORDER BY ...".
            lstrSQL &= " ORDER BY " & GetOrderBy(strOrderBy)
            Using scmCommand As New SqlCommand(lstrSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim lclsReturnValue As New clsDtServiceTasksType
                    sdaAdapter.Fill(lclsReturnValue)
                    Return lclsReturnValue
                End Using
            End Using
        Catch exc As System.Threading.ThreadAbortException
            Throw
        Catch exc As Exception
            Throw New ApplicationException("clsDbServiceTasksType.GetDataTable: Error retrieving data from table ""ServiceTasksType"": " & exc.Message, exc)
        End Try
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Private Shared ReadOnly mastrColumnNames As String() = _
            {"fldServiceTasksTypeID", "fldServiceTasksTypeDescription", "fldServiceTasksTypeActive"}

    '------------------------------------------------------------------------------------------------------------------------
    Private Shared Function IsColumnName(ByVal strName As String) As Boolean
        ' A linear search over the three listed column names using ordinal, case-insensitive
        ' comparison. An empty name matches nothing and returns False.
        For Each strColumn As String In mastrColumnNames
            If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next strColumn
        ' Callers treat False as an invalid name and throw.
        Return False
    End Function

    '------------------------------------------------------------------------------------------------------------------------
    Private Shared Function GetOrderBy(ByVal strOrderBy As String) As String
        ' Turns a caller's sort string into a checked ORDER BY list in which only listed columns
        ' and the words ASC or DESC can appear.
        Dim lstrItems As New List(Of String)
        ' Each comma-separated item is handled separately. An empty string, or a trailing comma,
        ' produces an empty item that fails the token count below, and a Nothing string fails on
        ' Split and is wrapped by the calling function.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks with RemoveEmptyEntries lets
            ' "fldServiceTasksTypeID   desc" yield exactly two tokens.
            Dim astrParts As String() = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' An item may hold only a column name, or a column name plus a direction; "a b c"
            ' fails here.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            Dim lstrColumn As String = astrParts(0)
            ' Square brackets are stripped so that "[fldServiceTasksTypeID]" and
            ' "fldServiceTasksTypeID" are both accepted and checked the same way.
            If lstrColumn.StartsWith("[") AndAlso lstrColumn.EndsWith("]") Then
                lstrColumn = lstrColumn.Substring(1, lstrColumn.Length - 2)
            End If
            If Not IsColumnName(lstrColumn) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The item is rebuilt from the validated name with fresh brackets, so none of the
            ' caller's other text reaches the SQL. The column keeps the letter case the caller
            ' used.
            Dim lstrItem As String = "[" & lstrColumn & "]"
            If astrParts.Length = 2 Then
                ' The direction is compared ignoring case and written in upper case, so "desc"
                ' becomes "DESC". An item with no direction gets none, leaving the server's
                ' default ascending order.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                        String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    lstrItem &= " " & astrParts(1).ToUpperInvariant()
                Else
                    Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
                End If
            End If
            lstrItems.Add(lstrItem)
        Next strItem
        ' For example, "[fldServiceTasksTypeActive] desc,fldServiceTasksTypeID" returns
        ' "[fldServiceTasksTypeActive] DESC, [fldServiceTasksTypeID]".
        Return Join(lstrItems.ToArray, ", ")
    End Function

#End Region

End Class
