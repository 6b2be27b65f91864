' Reads the OrdersExtension table's three columns into typed datasets, data tables or single rows.
' Methods that take no connection open their own from Connection.RalbetoConnectionString and fill
' a dataset table named "OrdersExtension". Methods that take a SqlConnection run on it and return
' a data table or its first row. Filters come from SqlParameter names: the name without "@"
' becomes a bracketed column, compared with = or, in the Like variants, with LIKE for string
' values, and the conditions are joined by AND. Sort text always passes through BuildOrderBy, and
' failures other than thread aborts are rethrown as ApplicationException wrapping the original.
Imports System.Data.Sql
Imports System.Data.SqlClient

#Region "Shared class for managing access to connection defined in modGlobals.Connection"
Partial Friend NotInheritable Class clsRalbetoDbOrdersExtension
    '--------------------------------------------------------------------------------------
    ' Name: BuildOrderBy
    ' Rebuilds strOrderBy from the columns of table "OrdersExtension" and ASC/DESC
    '--------------------------------------------------------------------------------------
    Private Shared Function BuildOrderBy(ByVal strOrderBy As String) As String
        ' Whitelist of sortable columns. Names are matched case-insensitively, but the output
        ' always uses the spelling stored here, so caller text never reaches the ORDER BY clause
        ' directly.
        Dim astrColumns() As String = {"OrderExtensionID", "OrderID", "OrderSource"}
        ' Collects one rebuilt term per comma-separated item. The terms keep the caller's order,
        ' so the first term is the primary sort key.
        Dim aslTerms As New List(Of String)
        ' Each comma-separated item is validated on its own. An empty strOrderBy, or a trailing
        ' comma as in "OrderID,", yields an empty item with no tokens and is rejected below. A
        ' Nothing strOrderBy fails on Split, and the calling method wraps that error.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splits the item on spaces, tabs, carriage returns and line feeds, dropping empty
            ' pieces. So "  OrderID   DESC " gives exactly two tokens: a column reference and an
            ' optional direction.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term must be a column alone or a column followed by one direction word. Anything
            ' with three or more tokens, such as "OrderID DESC NULLS", is refused.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Permits at most one qualifier, so "OrderID" and "OrdersExtension.OrderID" are
            ' accepted but "dbo.OrdersExtension.OrderID" is refused.
            Dim astrNames() As String = astrParts(0).Split("."c)
            If astrNames.Length > 2 Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' Removes one pair of surrounding brackets from each name part, so
            ' "[OrdersExtension].[OrderID]" is reduced to "OrdersExtension" and "OrderID" before
            ' comparison. A part is unwrapped only when it both starts with "[" and ends with "]".
            For intIndex As Integer = 0 To astrNames.Length - 1
                If astrNames(intIndex).Length >= 2 AndAlso astrNames(intIndex).StartsWith("[") AndAlso astrNames(intIndex).EndsWith("]") Then
                    astrNames(intIndex) = astrNames(intIndex).Substring(1, astrNames(intIndex).Length - 2)
                End If
            Next
            ' When a qualifier is present it must name this table, ignoring case. A term such as
            ' "Orders.OrderID" therefore fails even though the column exists.
            If astrNames.Length = 2 AndAlso Not String.Equals(astrNames(0), "OrdersExtension", StringComparison.OrdinalIgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            ' The column name is always the last part, whether or not a qualifier came before it.
            Dim strName As String = astrNames(astrNames.Length - 1)
            ' Array.Find returns the whitelist entry that equals the name ignoring case, or
            ' Nothing when none does. For example, "orderid" resolves to "OrderID".
            Dim strColumn As String = Array.Find(astrColumns, Function(strCandidate As String) String.Equals(strCandidate, strName, StringComparison.OrdinalIgnoreCase))
            If strColumn Is Nothing Then
                Throw New ApplicationException("Invalid sort column: " & strName)
            End If
            ' With no direction token the term carries no keyword, and SQL Server's default
            ' ascending order applies.
            Dim strDirection As String = ""
            If astrParts.Length = 2 Then
                ' Only ASC and DESC are accepted, in any letter case, and they are re-emitted in
                ' upper case with a leading space.
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strDirection = " DESC"
                Else
                    Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            ' The column is re-bracketed from the whitelist spelling. Example: "
            ' [OrdersExtension].orderid desc , OrderSource" produces the terms "[OrderID] DESC"
            ' and "[OrderSource]".
            aslTerms.Add("[" & strColumn & "]" & strDirection)
        Next
        ' The terms are joined with comma-space, so the example above returns "[OrderID] DESC,
        ' [OrderSource]" for the caller to place after ORDER BY.
        Return Join(aslTerms.ToArray, ", ")
    End Function
    '-------------------------------------------------------------------------------------------------------------------------------------
    ' Name: GetDataSetLikeSort
    ' Gets a dataset, ordered by strOrderBy, containing only rows with column values like (%) or equal to (=) passed parameters
    '-------------------------------------------------------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersExtension
        ' Build the SQL query from paramenters
        Try
            ' One predicate per parameter. The predicates become the WHERE clause and are joined
            ' with AND, so a row must satisfy every one.
            Dim aslInclusions As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            ' Each parameter name doubles as the column name. "@OrderSource" filters column
            ' [OrderSource], and the value itself stays bound as a parameter rather than being
            ' written into the SQL text.
            For Each spParam As SqlParameter In aspParams
                ' A missing "@" is rejected before any SQL is built. Trim then removes every
                ' leading and trailing "@" character, so "@OrderID" becomes "OrderID".
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are compared with LIKE, so any wildcards must be in the value
                ' itself; for example, the value "Web%" matches every OrderSource starting with
                ' "Web". All other value types, including Nothing and DBNull, use =.
                If TypeOf spParam.Value Is String Then
                    aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE clause is added and every row is returned.
            If aslInclusions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslInclusions.ToArray, " AND ")
            End If
            ' The ORDER BY clause is appended after the WHERE clause. Because BuildOrderBy runs
            ' before the connection is opened, invalid sort text fails without touching the
            ' database.
            strSQL = strSQL & " ORDER BY " & BuildOrderBy(strOrderBy)
            ' Execute SQL query
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                ' This method owns the connection. It is opened here and released by the enclosing
                ' Using block even when Fill throws.
                scConnection.Open()
                Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scmSelect.CommandTimeout = 15
                    ' Binds the same parameter objects whose names built the predicates, so each
                    ' "@Name" in the SQL has a matching value. SqlClient refuses a parameter that
                    ' already belongs to another command's collection.
                    scmSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                        ' Assigning to the function name sets the return value. The typed dataset
                        ' is created just before Fill, and Fill loads rows into its table named
                        ' "OrdersExtension".
                        GetDataSetLikeSort = New clsRalbetoDsOrdersExtension
                        ' Buffer dataset
                        sdaAdapter.Fill(GetDataSetLikeSort, "OrdersExtension")
                    End Using
                End Using
                ' Closes the connection explicitly on the success path; on failure, the Using
                ' block's dispose closes it instead.
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Every other failure, including the ApplicationException thrown by the name and sort
            ' checks above, is rewrapped with its message and kept as the inner exception.
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataSet
    ' Gets a dataset containing the specified record
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataSet(ByVal intOrderExtensionID As Integer) As clsRalbetoDsOrdersExtension
        ' Loads the row or rows whose key equals intOrderExtensionID into a new dataset. When no
        ' row matches, the dataset's table is simply empty.
        Try
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension] " _
                & "WHERE [OrderExtensionID] = @OrderExtensionID"
            ' Opens a private connection that is disposed at the end of the block, independent of
            ' any connection the caller holds.
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scmSelect.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, and the key
                    ' reaches the query only as a parameter.
                    scmSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                    Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                        ' The returned dataset is created inside the Try, so the caller receives
                        ' either a filled dataset or an exception, never a partial result.
                        GetDataSet = New clsRalbetoDsOrdersExtension
                        ' Buffer dataset
                        sdaAdapter.Fill(GetDataSet, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataSetSort
    ' Gets a dataset, ordered by strOrderBy, containing only the specified record
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intOrderExtensionID As Integer) As clsRalbetoDsOrdersExtension
        ' Same single-key lookup as GetDataSet, with a caller-chosen ORDER BY appended.
        Try
            ' BuildOrderBy is called while the SQL string is assembled, so malformed sort text
            ' throws here and is wrapped before the connection is opened.
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension] " _
                & "WHERE [OrderExtensionID] = @OrderExtensionID " _
                & "ORDER BY " & BuildOrderBy(strOrderBy)
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scmSelect.CommandTimeout = 15
                    ' The key is always the only filter. The sort therefore orders only the rows
                    ' that share this OrderExtensionID.
                    scmSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                    Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                        GetDataSetSort = New clsRalbetoDsOrdersExtension
                        ' Buffer dataset
                        sdaAdapter.Fill(GetDataSetSort, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataSet: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetRecord
    ' Gets a dataset containing the requested data
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal intOrderExtensionID As Integer) As clsRalbetoDsOrdersExtension
        ' Runs the same key query as GetDataSet and fills the dataset table "OrdersExtension".
        ' Only the error text differs.
        Try
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension] " _
                & "WHERE [OrderExtensionID] = @OrderExtensionID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    scmSelect.CommandTimeout = 15
                    scmSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                    Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                        GetRecord = New clsRalbetoDsOrdersExtension
                        ' Buffer dataset
                        sdaAdapter.Fill(GetRecord, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetRecord: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetRecord
    ' Gets a dataset containing the requested data
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersExtension
        ' Equality-only variant of the parameter filter: every parameter, string or not, becomes
        ' "[Column] = @Column".
        Try
            Dim aslInclusions As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Because strings are compared with =, a value such as "Web%" matches only that
                ' literal text, unlike in GetRecordLike.
                aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter list leaves the query unfiltered, so the whole table is loaded.
            If aslInclusions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslInclusions.ToArray, " AND ")
            End If
            ' Execute SQL query
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scmSelect.CommandTimeout = 15
                    ' The parameter objects are attached to this command, so their names must
                    ' exactly match the placeholders generated above.
                    scmSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                        GetRecord = New clsRalbetoDsOrdersExtension
                        ' Buffer dataset
                        sdaAdapter.Fill(GetRecord, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetRecord: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetRecordLike
    ' Gets a dataset containing the passed record data
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsOrdersExtension
        ' Applies the same mixed rule as GetDataSetLikeSort, with LIKE for string values and =
        ' otherwise, but without any ORDER BY.
        Try
            Dim aslInclusions As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            For Each spParam As SqlParameter In aspParams
                ' Build the SQL query from paramenters
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The value's runtime type, not the parameter's SqlDbType, chooses between LIKE
                ' and =.
                If TypeOf spParam.Value Is String Then
                    aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslInclusions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslInclusions.ToArray, " AND ")
            End If
            ' Execute SQL query
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                    ' Set command timeout
                    scmSelect.CommandTimeout = 15
                    ' Values are bound after the WHERE text is final, so each value is sent as a
                    ' parameter.
                    scmSelect.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                        GetRecordLike = New clsRalbetoDsOrdersExtension
                        ' Buffer dataset
                        sdaAdapter.Fill(GetRecordLike, "OrdersExtension")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetRecord: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataRow
    ' Fills clsRalbetoDrOrdersExtension with the first record from SqlConnection scConnection
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDrOrdersExtension
        ' Starts with Nothing, which is what the caller gets when the table is empty.
        GetDataRow = Nothing
        Try
            ' There is no WHERE and no ORDER BY, so the row returned as "first" is whichever the
            ' server sends first.
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            ' Runs on the caller's connection. SqlDataAdapter.Fill opens a closed connection and
            ' closes it again afterward, and leaves an already open one open.
            Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmSelect.CommandTimeout = 15
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                    Using dtOrdersExtension As New clsRalbetoDtOrdersExtension
                        ' Buffer datatable
                        sdaAdapter.Fill(dtOrdersExtension)
                        If dtOrdersExtension.Rows.Count > 0 Then
                            ' The typed data table creates rows of the typed row class, which is
                            ' what allows the DirectCast from DataRow.
                            GetDataRow = DirectCast(dtOrdersExtension.Rows(0), clsRalbetoDrOrdersExtension)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataRow
    ' Fills clsRalbetoDrOrdersExtension with the first record from SqlConnection 
    ' scConnection using aspParams as options
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersExtension
        ' Returns the first row matching all parameters by equality, or Nothing when no row
        ' matches.
        GetDataRow = Nothing
        Try
            Dim aslInclusions As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter becomes "[Column] = @Column" whatever its value type, so string
                ' values here are never treated as patterns.
                aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next
            If aslInclusions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslInclusions.ToArray, " AND ")
            End If
            ' Execute SQL query
            Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmSelect.CommandTimeout = 15
                ' The parameters are bound to a command on the caller's connection. This method
                ' neither opens nor closes that connection itself; Fill handles it as described
                ' above.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                    Using dtOrdersExtension As New clsRalbetoDtOrdersExtension
                        ' Buffer datatable
                        sdaAdapter.Fill(dtOrdersExtension)
                        ' When several rows match, only the first one received is returned, and
                        ' the order is not fixed.
                        If dtOrdersExtension.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtOrdersExtension.Rows(0), clsRalbetoDrOrdersExtension)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataRowLike
    ' Fills clsRalbetoDrOrdersExtension with the first record from SqlConnection 
    ' scConnection using aspParams as options. 
    ' Here string parameters are treated as wildcards expressions. e.g. 'Param like Value & %'.
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrOrdersExtension
        ' Returns Nothing unless at least one row satisfies every LIKE or = condition built below.
        GetDataRowLike = Nothing
        Try
            Dim aslInclusions As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            For Each spParam As SqlParameter In aspParams
                ' Build the SQL query from paramenters
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string value selects LIKE, so a value such as "A%" returns the first row whose
                ' column starts with "A".
                If TypeOf spParam.Value Is String Then
                    aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslInclusions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslInclusions.ToArray, " AND ")
            End If
            ' Execute SQL query
            Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmSelect.CommandTimeout = 15
                ' The values are supplied separately from the SQL text, so patterns reach SQL
                ' Server as parameter values.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                    Using dtOrdersExtension As New clsRalbetoDtOrdersExtension
                        ' Buffer datatable
                        sdaAdapter.Fill(dtOrdersExtension)
                        If dtOrdersExtension.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dtOrdersExtension.Rows(0), clsRalbetoDrOrdersExtension)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataRow
    ' Fills clsRalbetoDrOrdersExtension with a record from SqlConnection scConnection.
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intOrderExtensionID As Integer) As clsRalbetoDrOrdersExtension
        ' Looks up a single row by key on the caller's connection and returns Nothing when the key
        ' is absent.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension] " _
                & "WHERE [OrderExtensionID] = @OrderExtensionID"
            Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmSelect.CommandTimeout = 15
                ' The key is passed as a typed Integer parameter named to match the placeholder in
                ' the WHERE clause.
                scmSelect.Parameters.AddWithValue("@OrderExtensionID", intOrderExtensionID)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                    Using dtOrdersExtension As New clsRalbetoDtOrdersExtension
                        ' Buffer datatable
                        sdaAdapter.Fill(dtOrdersExtension)
                        If dtOrdersExtension.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtOrdersExtension.Rows(0), clsRalbetoDrOrdersExtension)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataRow: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataTable
    ' Fills a datatable with all rows in table "OrdersExtension".
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtOrdersExtension
        ' Loads every row with no filter and no ordering into a new typed data table on the
        ' caller's connection.
        Try
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmSelect.CommandTimeout = 15
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                    ' The table is assigned as the return value before Fill, so rows are loaded
                    ' straight into the object the caller receives.
                    GetDataTable = New clsRalbetoDtOrdersExtension
                    ' Buffer datatable
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataTableSort
    ' Fills a datatable, ordered by strOrderBy, with all rows in table "OrdersExtension".
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtOrdersExtension
        ' Loads every row, ordered by the caller's sort text after BuildOrderBy has validated and
        ' rebuilt it.
        Try
            ' A bad sort expression throws while this string is being built, before any command is
            ' created.
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension] " _
                & "ORDER BY " & BuildOrderBy(strOrderBy)
            Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmSelect.CommandTimeout = 15
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                    GetDataTableSort = New clsRalbetoDtOrdersExtension
                    ' Buffer datatable
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataTable
    ' Fills a datatable with specified rows from table "OrdersExtension".
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersExtension
        ' Equality-filtered rows on the caller's connection. With no parameters it behaves like
        ' the unfiltered GetDataTable.
        Try
            Dim aslInclusions As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Builds "[Column] = @Column" for each parameter, so multiple parameters narrow
                ' the result with AND.
                aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next
            If aslInclusions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslInclusions.ToArray, " AND ")
            End If
            ' Execute SQL query
            Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmSelect.CommandTimeout = 15
                ' The parameters must carry the exact names used in the WHERE clause, including
                ' the leading "@".
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                    GetDataTable = New clsRalbetoDtOrdersExtension
                    ' Buffer datatable
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataTableSort
    ' Fills a datatable, ordered by strOrderBy, with specified rows from table "OrdersExtension".
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersExtension
        ' Combines the equality filter with a validated ORDER BY on the caller's connection.
        Try
            Dim aslInclusions As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
            Next
            If aslInclusions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslInclusions.ToArray, " AND ")
            End If
            ' The sort is appended after the optional WHERE clause. Example: "@OrderID" with sort
            ' "OrderSource DESC" yields "... WHERE [OrderID] = @OrderID ORDER BY [OrderSource]
            ' DESC".
            strSQL = strSQL & " ORDER BY " & BuildOrderBy(strOrderBy)
            ' Execute SQL query
            Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmSelect.CommandTimeout = 15
                ' The parameters are bound only after the full SQL text, including the sort, has
                ' been built and validated.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                    GetDataTableSort = New clsRalbetoDtOrdersExtension
                    ' Buffer datatable
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
    '--------------------------------------------------------------------------------------
    ' Name: GetDataTableLike
    ' Fills a datatable with specified rows from table "OrdersExtension" that resemble the passed rows data.
    '--------------------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtOrdersExtension
        ' Returns every matching row in a typed data table, using LIKE for string values and = for
        ' all others.
        Try
            Dim aslInclusions As New List(Of String)
            Dim strSQL As String = "" _
                & "SELECT [OrderExtensionID], [OrderID], [OrderSource] " _
                & "FROM [OrdersExtension]"
            For Each spParam As SqlParameter In aspParams
                ' Build the SQL query from paramenters
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Mixed parameters are allowed. For example, an Integer "@OrderID" and a String
                ' "@OrderSource" with the value "W%" produce "[OrderID] = @OrderID AND
                ' [OrderSource] LIKE @OrderSource".
                If TypeOf spParam.Value Is String Then
                    aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                Else
                    aslInclusions.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next
            If aslInclusions.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslInclusions.ToArray, " AND ")
            End If
            ' Execute SQL query
            Using scmSelect As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmSelect.CommandTimeout = 15
                ' The parameters are attached after the WHERE text is complete, matching each
                ' generated placeholder by name.
                scmSelect.Parameters.AddRange(aspParams)
                Using sdaAdapter As New System.Data.SqlClient.SqlDataAdapter(scmSelect)
                    ' The typed table is created just before Fill and becomes the return value. An
                    ' empty table, not Nothing, signals that no rows matched.
                    GetDataTableLike = New clsRalbetoDtOrdersExtension
                    ' Buffer datatable
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbOrdersExtension.GetDataTable: Error retrieving data from table ""OrdersExtension"": " & exError.Message, exError)
        End Try
    End Function
End Class
#End Region
