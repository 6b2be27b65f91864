' Reads rows of the ProductLocation table into typed data set, data table and data row objects.
' Every method builds the same three-column SELECT, optionally adds a WHERE clause and an ORDER
' BY, runs it through a SqlDataAdapter with a 15-second timeout, and returns the filled typed
' object. The WHERE clause is either a fixed ProductLocationID match or is built from the caller's
' SqlParameter names, joined with AND. The Like variants use LIKE for string values and = for
' everything else. ORDER BY text is first checked by CheckOrderBy. Every method except GetRecord
' and GetRecordLike enlists its command in the caller's transaction, and any failure other than a
' thread abort is rethrown as an ApplicationException naming the method.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductLocation

#Region "Methods"

#Region "GetRecord"
    ''' <summary>
    ''' Loads the single ProductLocation row whose ID matches into a new typed data set, outside any
    ''' transaction. When no row matches, the data set is still returned and its ProductLocation
    ''' table is simply empty.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal intProductLocationID As Integer) _
        As clsRalbetoDsProductLocation
        Try
            ' The WHERE text uses the fixed name @ProductLocationID, so it has to match the
            ' parameter name added below exactly.
            Dim strSql As String = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation] " _
                & "WHERE [ProductLocationID] = @ProductLocationID"
            ' The command is given no transaction. If the connection has a pending local
            ' transaction, SqlClient refuses to run the command, and that error comes back wrapped
            ' by the catch below; callers inside a transaction should use the overloads that take
            ' one.
            Using scmCommand As New SqlCommand(strSql, scConnection)
                ' The timeout is in seconds, so a query that runs longer than 15 seconds fails and
                ' surfaces as the wrapped ApplicationException.
                scmCommand.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the Integer argument, so the ID is sent as
                ' an int parameter.
                scmCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsProductLocation
                    ' The table name "ProductLocation" makes the adapter fill the typed data set's
                    ' table of that name rather than adding a new generic table. If the adapter
                    ' finds the connection closed, Fill opens it and closes it again afterwards.
                    sdaAdapter.Fill(dsDataSet, "ProductLocation")
                    Return dsDataSet
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts are caught separately and rethrown unchanged, so an abort is not
            ' disguised as a data error by the general handler below.
            Throw

        Catch Exp As Exception
            ' The original exception is kept as InnerException, and its message is appended so the
            ' cause shows in the outer message.
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Returns a data set holding the rows that match every supplied parameter by equality. Each
    ''' parameter's name, minus its '@', is used as the column name, and its Value is what that
    ''' column must equal.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDsProductLocation
        Try
            Dim lstFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"

            ' Every parameter name must start with '@'. The first name that does not stops the
            ' query before any SQL runs, and the resulting error is wrapped by the catch below.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends of the name to form the bracketed column. For
                ' example, "@ProductLocationActive" becomes "[ProductLocationActive] =
                ' @ProductLocationActive", so parameter names must equal real column names.
                lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the list stays empty, no WHERE is added, and every row of the
            ' table is returned. With two parameters the result reads "WHERE [A] = @A AND [B] =
            ' @B".
            If lstFilters.Count > 0 Then strSql &= " WHERE " & Join(lstFilters.ToArray, " AND ")

            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                ' The caller's parameter objects themselves are attached to the command, supplying
                ' the values for the placeholders written into the WHERE clause above.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsProductLocation
                    sdaAdapter.Fill(dsDataSet, "ProductLocation")
                    Return dsDataSet
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Works like the filtered GetRecord, but string-valued parameters are matched with LIKE. The
    ''' caller puts any wildcards in the value itself, so a value without % or _ behaves like an
    ''' exact match.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDsProductLocation
        Try
            Dim lstFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException(
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value: only a String selects LIKE. A
                ' Nothing or DBNull value, or any number or Boolean, falls to the equality branch.
                If TypeOf (spParam.Value) Is String Then
                    ' For example, "@ProductLocationDescription" with Value "Line%" gives
                    ' "[ProductLocationDescription] LIKE @ProductLocationDescription", which
                    ' matches descriptions beginning with "Line".
                    lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFilters.Count > 0 Then strSql &= " WHERE " & Join(lstFilters.ToArray, " AND ")

            Using scmCommand As New SqlCommand(strSql, scConnection)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsProductLocation
                    sdaAdapter.Fill(dsDataSet, "ProductLocation")
                    Return dsDataSet
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataRow"
    ''' <summary>
    ''' Reads the whole table inside the given transaction but returns only the first row the server
    ''' sends back, or Nothing if the table is empty. No ORDER BY is given, so which row comes first
    ''' is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction) _
        As clsRalbetoDrProductLocation
        Try
            Dim drDataRow As clsRalbetoDrProductLocation = Nothing
            Dim strSql As String = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"
            ' Passing the transaction lets this read see the caller's uncommitted changes and run
            ' on a connection that already has a transaction open.
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtDataTable As New clsRalbetoDtProductLocation
                        sdaAdapter.Fill(dtDataTable)
                        ' Returning Nothing for an empty result means callers must test for
                        ' Nothing before using the row.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable(0)
                        End If
                    End Using
                End Using
            End Using
            Return drDataRow

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Applies the same equality filter as the filtered GetRecord, inside the given transaction,
    ''' and returns the first matching row or Nothing. When several rows match, only one is returned
    ''' and the rest are dropped.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDrProductLocation
        Try
            Dim lstFilters As New List(Of String)
            Dim drDataRow As clsRalbetoDrProductLocation = Nothing
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " & spParam.ParameterName)
            Next
            ' With no parameters this reduces to the unfiltered GetDataRow, which returns the
            ' first row of the whole table.
            If lstFilters.Count > 0 Then
                strSql &= " WHERE " & Join(lstFilters.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtDataTable As New clsRalbetoDtProductLocation
                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable(0)
                        End If
                    End Using
                End Using
            End Using
            Return drDataRow

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Applies the LIKE-for-strings filter inside the transaction and returns the first matching
    ''' row or Nothing. A wildcard value can match many rows, but only the first one returned is
    ''' kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
        , ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDrProductLocation
        Try
            Dim lstFilters As New List(Of String)
            Dim drDataRow As clsRalbetoDrProductLocation = Nothing
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' As in GetRecordLike, only String values use LIKE. A Nothing value therefore
                ' produces "= @Name", and SQL equality with NULL matches no rows.
                If TypeOf (spParam.Value) Is String Then
                    lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFilters.Count > 0 Then
                strSql &= " WHERE " & Join(lstFilters.ToArray, " AND ")
            End If

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtDataTable As New clsRalbetoDtProductLocation
                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable(0)
                        End If
                    End Using
                End Using
            End Using
            Return drDataRow

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Looks up one row by its ID inside the transaction and returns it, or Nothing when no row has
    ''' that ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
        , ByVal intProductLocationID As Integer) _
        As clsRalbetoDrProductLocation
        Try
            Dim drDataRow As clsRalbetoDrProductLocation = Nothing
            Dim strSql As String = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation] " _
                & "WHERE [ProductLocationID] = @ProductLocationID"
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Using dtDataTable As New clsRalbetoDtProductLocation
                        sdaAdapter.Fill(dtDataTable)
                        ' An ID that is absent, such as 0 when no row uses it, leaves the table
                        ' empty and the method returns Nothing rather than throwing.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable(0)
                        End If
                    End Using
                End Using
            End Using
            Return drDataRow

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Returns every ProductLocation row in a new typed table, read inside the given transaction.
    ''' An empty table yields an empty typed table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction) _
        As clsRalbetoDtProductLocation
        Try
            Dim strSql As String = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    ' The table is not inside a Using block here because it is returned to the
                    ' caller, who then owns it.
                    Dim dtDataTable As New clsRalbetoDtProductLocation
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Returns every row, sorted by the caller's ORDER BY text after CheckOrderBy has accepted it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
        , ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction) _
        As clsRalbetoDtProductLocation
        Try
            ' CheckOrderBy runs inside the Try, so a rejected sort string reaches the caller as an
            ' ApplicationException wrapping the "Invalid sort order" one.
            Dim strSql As String = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]" _
                & " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtDataTable As New clsRalbetoDtProductLocation
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Returns all rows matching every supplied parameter by equality, inside the transaction, with
    ''' column names taken from the parameter names as in the other filtered methods.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtProductLocation
        Try
            Dim lstFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " & spParam.ParameterName)
            Next
            If lstFilters.Count > 0 Then strSql &= " WHERE " & Join(lstFilters.ToArray, " AND ")

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtDataTable As New clsRalbetoDtProductLocation
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
        , ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtProductLocation
        Try
            Dim lstFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                    & "] = " & spParam.ParameterName)
            Next
            If lstFilters.Count > 0 Then strSql &= " WHERE " & Join(lstFilters.ToArray, " AND ")
            ' ORDER BY is appended only after the optional WHERE, because SQL requires WHERE to
            ' come before ORDER BY. The sort is added even when there are no filters.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtDataTable As New clsRalbetoDtProductLocation
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Returns all rows matching the filters, using LIKE for String values and = for others, inside
    ''' the given transaction.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtProductLocation
        Try
            Dim lstFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFilters.Count > 0 Then strSql &= " WHERE " & Join(lstFilters.ToArray, " AND ")

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtDataTable As New clsRalbetoDtProductLocation
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Like GetDataTableLike, but also sorts the result by the validated ORDER BY text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String _
        , ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) _
        As clsRalbetoDtProductLocation
        Try
            Dim lstFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf (spParam.Value) Is String Then
                    lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilters.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) _
                        & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFilters.Count > 0 Then strSql &= " WHERE " & Join(lstFilters.ToArray, " AND ")
            ' The sort string is checked here, after the WHERE clause is built. An invalid sort
            ' therefore fails only after all parameter names have passed their own '@' check.
            strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtDataTable As New clsRalbetoDtProductLocation
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Returns a typed table holding at most the row with this ID, inside the transaction. If no
    ''' row has the ID, the table is empty.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
        , ByVal intProductLocationID As Integer) _
        As clsRalbetoDtProductLocation
        Try
            Dim strSql As String = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation] " _
                & "WHERE [ProductLocationID] = @ProductLocationID"
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtDataTable As New clsRalbetoDtProductLocation
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function
    ''' <summary>
    ''' Filters by ID and also applies the validated sort. The sort is still checked and required
    ''' even though at most one row can match.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String _
        , ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction _
        , ByVal intProductLocationID As Integer) _
        As clsRalbetoDtProductLocation
        Try
            Dim strSql As String = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation] " _
                & "WHERE [ProductLocationID] = @ProductLocationID" _
                & " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                scmCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dtDataTable As New clsRalbetoDtProductLocation
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Accepts the ORDER BY text only if every comma-separated term is a plain column reference,
    ''' optionally followed by ASC or DESC. It returns the text unchanged and throws otherwise.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        Dim strTerm As String
        ' Split always yields at least one term. An empty string gives one empty term, and a
        ' trailing comma such as "A," gives an empty last term. Both fail the pattern, so an empty
        ' sort is rejected.
        For Each strTerm In Split(strOrderBy, ",")
            ' Each term may be one or more dot-joined word-character names, each optionally in
            ' brackets, with surrounding spaces and an optional ASC or DESC matched in any case.
            ' For example, "[ProductLocationID] desc" passes, but "ProductLocationID + 1" fails
            ' because '+' is not allowed.
            If Not System.Text.RegularExpressions.Regex.IsMatch(strTerm, _
                "^\s*\[?\w+\]?(\.\[?\w+\]?)*(\s+(ASC|DESC))?\s*$", _
                System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The original string is returned without trimming or rewriting, so the SQL receives
        ' exactly the text the caller passed.
        Return strOrderBy
    End Function

#End Region

#Region "GetDataSet"
    ''' <summary>
    ''' Fills a new typed data set with every ProductLocation row, read inside the given
    ''' transaction.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection _
        , ByVal stTransaction As SqlTransaction) _
        As clsRalbetoDsProductLocation
        Try
            Dim strSql As String = "SELECT " _
                & "[ProductLocationID], " _
                & "[ProductLocationDescription], " _
                & "[ProductLocationActive] " _
                & "FROM [ProductLocation]"
            Using scmCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scmCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scmCommand)
                    Dim dsDataSet As New clsRalbetoDsProductLocation
                    ' As in GetRecord, the "ProductLocation" table name sends the rows into the
                    ' typed table of that name inside the data set.
                    sdaAdapter.Fill(dsDataSet, "ProductLocation")
                    Return dsDataSet
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            Throw

        Catch Exp As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " _
                & Exp.Message, Exp)
        End Try
    End Function

#End Region

#End Region

End Class
