' Reads rows of the BatchProductTemplateItems table into the typed dataset, table and row classes,
' always selecting the same six columns. GetRecord and GetRecordLike open and close their own
' connection from Connection.PcsConnectionString, while the GetDataRow and GetDataTable families
' run on a connection the caller owns and passes in. Filters are built from SqlParameter names: a
' parameter named "@col" becomes "[col] = @col", and the clauses are joined with AND. Like
' variants use LIKE for string values, and Sort variants append an ORDER BY text that CheckOrderBy
' must accept first. Apart from thread aborts, every failure is rethrown as an
' ApplicationException that keeps the original exception as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbBatchProductTemplateItems

#Region "GetData"

    ''' <summary>
    ''' Looks up items by both key columns and returns a new dataset. With no matching row, the
    ''' dataset's table is simply empty, and no exception or Nothing is returned.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDsBatchProductTemplateItems
        Try
            Dim strSelectCommand As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            ' Both values are bound as parameters rather than concatenated into the SQL. The WHERE
            ' clause tests both key columns, so at most the rows for that exact ID pair come back.
            strSelectCommand += " WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"
            ' The connection is created, opened and released entirely inside this method, so the
            ' caller needs no connection of its own.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long argument, which here is
                    ' bigint.
                    scCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    scCommand.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsBatchProductTemplateItems()
                        ' Fill loads the rows into the dataset table named
                        ' "BatchProductTemplateItems". The name must match the typed dataset's
                        ' table so that the rows land in its typed columns.
                        sdaAdapter.Fill(GetRecord, "BatchProductTemplateItems")
                    End Using
                End Using

                ' If an exception occurs earlier, this line is skipped, but the enclosing Using
                ' still closes and disposes the connection.
                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            ' Rethrows a thread abort unchanged so the outer catch does not wrap it in an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' Prefixes the method and table name to the original message and keeps the original
            ' exception as InnerException, so SqlException details stay reachable.
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetRecord: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds a filter from whatever parameters are passed. With zero parameters there is no WHERE
    ''' clause and the whole table is returned. Each parameter name, minus its '@', must be a column
    ''' name of the table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplateItems
        Try
            Dim strSelectCommand As String
            Dim aliasParamList As New List(Of String)

            ' Define SELECT command
            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Check parameters to define WHERE clause
            For Each p As SqlParameter In aspParams
                ' Validation runs before any connection is opened, so a badly named parameter
                ' fails quickly without a database round trip. Because this throw is inside the
                ' Try, it is caught below and wrapped a second time.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Example: a parameter "@fldProductCode" produces "[fldProductCode] =
                ' @fldProductCode". Trim removes '@' from both ends of the name, and the column
                ' name comes straight from the parameter name, so callers control which column is
                ' filtered.
                aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If aliasParamList.Count > 0 Then
                ' Example: two parameters give " WHERE [fldBatchProductTemplateID] =
                ' @fldBatchProductTemplateID AND [fldProductCode] = @fldProductCode". Clauses keep
                ' the order of the array.
                strSelectCommand &= " WHERE " & Join(aliasParamList.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The same parameter objects that named the columns now supply the values. A
                    ' SqlParameter can belong to only one command's parameter collection at a
                    ' time, so the array should not be reused on another command while this one
                    ' holds it.
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecord = New clsDsBatchProductTemplateItems()
                        sdaAdapter.Fill(GetRecord, "BatchProductTemplateItems")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetRecord: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as the parameter-array GetRecord, except that string values are matched with LIKE. The
    ''' caller must put any % or _ wildcards into the value itself, because none are added here.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsBatchProductTemplateItems
        Try
            Dim strSelectCommand As String
            Dim aliasParamList As New List(Of String)

            ' Define SELECT command
            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Check parameters to define WHERE clause
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' The comparison is chosen from the runtime type of Value, not from DbType. A
                ' string passed as "ABC%" matches by pattern, while a Long, a date or DBNull.Value
                ' is compared with =.
                If TypeOf p.Value Is String Then
                    ' Example: "@fldProductCode" with the value "AB%" gives "[fldProductCode] LIKE
                    ' @fldProductCode", which matches codes starting with AB.
                    aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If aliasParamList.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(aliasParamList.ToArray(), " AND ")
            End If

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        GetRecordLike = New clsDsBatchProductTemplateItems()
                        sdaAdapter.Fill(GetRecordLike, "BatchProductTemplateItems")
                    End Using
                End Using

                scConnection.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message names GetRecord even though it comes from GetRecordLike.
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetRecord: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of an unfiltered select, or Nothing when the table is empty. The query
    ''' has no ORDER BY, so which row comes first is up to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrBatchProductTemplateItems
        ' The default of Nothing is what callers get when no row is found. An error throws instead
        ' of returning Nothing.
        GetDataRow = Nothing

        Try
            Dim strSelectCommand As String

            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Initialize SqlCommand and SqlDataAdapter object
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                ' The connection belongs to the caller and is never opened, closed or disposed
                ' here. SqlDataAdapter.Fill opens a closed connection for the call and closes it
                ' again, but leaves an already open connection open.
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Try loading BatchProductTemplateItems record
                    Using dtBatchProductTemplateItems As New clsDtBatchProductTemplateItems()
                        ' Fill loads the rows into the typed table, so each row is created as a
                        ' clsDrBatchProductTemplateItems. That is what makes the DirectCast below
                        ' valid.
                        sdaAdapter.Fill(dtBatchProductTemplateItems)

                        If dtBatchProductTemplateItems.Rows.Count > 0 Then
                            ' Only the first row is handed back, and any further rows are dropped.
                            ' The returned row still references its table after the Using block
                            ' ends.
                            GetDataRow = DirectCast(dtBatchProductTemplateItems.Rows(0), clsDrBatchProductTemplateItems)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProductTemplateItems
        GetDataRow = Nothing

        Try
            Dim strSelectCommand As String

            Dim aliasParamList As New List(Of String)

            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Check parameters to define WHERE clause
            For Each p As SqlParameter In aspParams
                ' This is the same name check as GetRecord: every parameter name must start with
                ' '@', because that prefix is stripped to form the column name.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If aliasParamList.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(aliasParamList.ToArray(), " AND ")
            End If

            ' Initialize SqlCommand and SqlDataAdapter object
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' Values are attached only after the SQL text is final, and the placeholders in
                ' the text match these parameter names exactly.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Try loading BatchProductTemplateItems record
                    Using dtBatchProductTemplateItems As New clsDtBatchProductTemplateItems()
                        sdaAdapter.Fill(dtBatchProductTemplateItems)

                        If dtBatchProductTemplateItems.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtBatchProductTemplateItems.Rows(0), clsDrBatchProductTemplateItems)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This is the single-row counterpart of GetDataTableLike: strings use LIKE and other values
    ''' use =, and only the first matching row is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrBatchProductTemplateItems
        GetDataRowLike = Nothing

        Try
            Dim strSelectCommand As String

            Dim aliasParamList As New List(Of String)

            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Check parameters to define WHERE clause
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Only values of type String switch to LIKE, so wildcards in a non-string value
                ' never take effect.
                If TypeOf p.Value Is String Then
                    aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If aliasParamList.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(aliasParamList.ToArray(), " AND ")
            End If

            ' Initialize SqlCommand and SqlDataAdapter object
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Try loading BatchProductTemplateItems record
                    Using dtBatchProductTemplateItems As New clsDtBatchProductTemplateItems()
                        sdaAdapter.Fill(dtBatchProductTemplateItems)

                        If dtBatchProductTemplateItems.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dtBatchProductTemplateItems.Rows(0), clsDrBatchProductTemplateItems)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message says GetDataRow for this LIKE variant as well.
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This is the connection-based key lookup, matching on both IDs. Because the pair is used as
    ''' the filter, at most one row is expected, and Nothing means the pair was not found.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldBatchProductTemplateID As Long, ByVal lngfldBatchProductTemplateDetailsID As Long) As clsDrBatchProductTemplateItems
        GetDataRow = Nothing

        Try
            Dim strSelectCommand As String

            ' Define Select Command
            ' ---------------------------
            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"
            ' The parameter placeholders here must match the names added below, or the server
            ' rejects the command.
            strSelectCommand += " WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"

            ' SqlCommand and SqlDataAdapter object
            ' ---------------------------
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 30
                ' Both Long keys are bound as bigint parameters, as in the first GetRecord.
                scCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                scCommand.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Retrieve records
                    ' ---------------------------
                    Using dtBatchProductTemplateItems As New clsDtBatchProductTemplateItems()
                        sdaAdapter.Fill(dtBatchProductTemplateItems)

                        ' Populate output
                        ' ---------------------------
                        If dtBatchProductTemplateItems.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtBatchProductTemplateItems.Rows(0), clsDrBatchProductTemplateItems)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataRow: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table in a new typed table, which is empty rather than Nothing when
    ''' there are no rows.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtBatchProductTemplateItems
        Try
            Dim strSelectCommand As String

            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Initialize SqlCommand and SqlDataAdapter object
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Try loading BatchProductTemplateItems records
                    GetDataTable = New clsDtBatchProductTemplateItems()
                    ' Fill adds rows to the newly created table, so the result contains only this
                    ' query's rows.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows sorted by strOrderBy, which is inserted as raw SQL text. That is why it
    ''' must pass CheckOrderBy before it is concatenated.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtBatchProductTemplateItems
        Try
            Dim strSelectCommand As String

            ' Validation happens before the SQL is built. A rejected clause throws here inside the
            ' Try, so it reaches the caller wrapped, with the "Invalid ORDER BY" message as the
            ' inner exception.
            CheckOrderBy(strOrderBy)

            ' Example: strOrderBy "fldProductCode DESC" yields "... FROM
            ' [BatchProductTemplateItems] ORDER BY fldProductCode DESC".
            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems] ORDER BY " & strOrderBy

            ' Initialize SqlCommand and SqlDataAdapter object
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Try loading BatchProductTemplateItems records
                    GetDataTableSort = New clsDtBatchProductTemplateItems()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' This is the all-rows table variant with an equality filter built from the parameters. With
    ''' no parameters it returns the whole table, like the single-argument overload.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
        Try
            Dim strSelectCommand As String

            Dim aliasParamList As New List(Of String)

            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Check parameters to define WHERE clause
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If aliasParamList.Count > 0 Then
                ' The AND join means a row must satisfy every parameter. There is no way to
                ' express OR through this method.
                strSelectCommand &= " WHERE " & Join(aliasParamList.ToArray(), " AND ")
            End If

            ' Initialize SqlCommand and SqlDataAdapter object
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Try loading BatchProductTemplateItems records
                    GetDataTable = New clsDtBatchProductTemplateItems()
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter with sorting. Note that strOrderBy comes first here, and the
    ''' parameter array must stay last.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
        Try
            Dim strSelectCommand As String

            Dim aliasParamList As New List(Of String)

            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Check parameters to define WHERE clause
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
            Next
            If aliasParamList.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(aliasParamList.ToArray(), " AND ")
            End If

            ' The check is done after the WHERE clause is built, so bad parameter names are
            ' reported before a bad ORDER BY.
            CheckOrderBy(strOrderBy)
            ' ORDER BY has to follow WHERE in SQL, so it is appended only after the filter text is
            ' complete.
            strSelectCommand &= " ORDER BY " & strOrderBy

            ' Initialize SqlCommand and SqlDataAdapter object
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Try loading BatchProductTemplateItems records
                    GetDataTableSort = New clsDtBatchProductTemplateItems()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters, using LIKE for string values and = for others.
    ''' This is the table counterpart of GetDataRowLike.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
        Try
            Dim strSelectCommand As String

            Dim aliasParamList As New List(Of String)

            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Check parameters to define WHERE clause
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' Mixed filters are allowed: a LIKE on a string column and an = on an ID column
                ' can appear together in one WHERE clause.
                If TypeOf p.Value Is String Then
                    aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If aliasParamList.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(aliasParamList.ToArray(), " AND ")
            End If

            ' Initialize SqlCommand and SqlDataAdapter object
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Try loading BatchProductTemplateItems records
                    GetDataTableLike = New clsDtBatchProductTemplateItems()
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines LIKE filtering with a validated ORDER BY, in the same order of steps as
    ''' GetDataTableSort with parameters: WHERE first, then the check, then ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtBatchProductTemplateItems
        Try
            Dim strSelectCommand As String

            Dim aliasParamList As New List(Of String)

            strSelectCommand = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateDetailsID], [fldProductCode], [fldBatchProductTemplateQuantity], [fldBatchProductTemplateWeight], [BatchProductTemplateItemTotal] FROM [BatchProductTemplateItems]"

            ' Check parameters to define WHERE clause
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                If TypeOf p.Value Is String Then
                    aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & p.ParameterName)
                Else
                    aliasParamList.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)
                End If
            Next
            If aliasParamList.Count > 0 Then
                strSelectCommand &= " WHERE " & Join(aliasParamList.ToArray(), " AND ")
            End If

            ' The ORDER BY text is checked only for shape and not against the table's columns. An
            ' unknown column name passes here and then fails on the server, which surfaces as the
            ' wrapped ApplicationException below.
            CheckOrderBy(strOrderBy)
            strSelectCommand &= " ORDER BY " & strOrderBy

            ' Initialize SqlCommand and SqlDataAdapter object
            Using scCommand As New SqlCommand(strSelectCommand, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    ' Try loading BatchProductTemplateItems records
                    GetDataTableLikeSort = New clsDtBatchProductTemplateItems()
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplateItems.GetDataTable: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try
    End Function

    ' Accepts only a comma separated list of column names, each optionally followed by ASC or DESC
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' One item is an optional bracketed identifier that starts with a letter or underscore,
        ' followed by an optional ASC or DESC, with whitespace allowed around it. Dots, quotes,
        ' semicolons, parentheses and digits-first names do not fit the pattern.
        Const strItem As String = "\s*(\[[A-Za-z_][A-Za-z0-9_]*\]|[A-Za-z_][A-Za-z0-9_]*)(\s+(ASC|DESC))?\s*"
        ' The pattern is anchored, so the whole string must be one item or several items separated
        ' by commas. Example: "[fldProductCode] desc, fldBatchProductTemplateWeight" passes
        ' because IgnoreCase accepts "desc". "fldProductCode;" fails, and so does an empty string,
        ' because at least one identifier is required. Nothing is rejected before Regex is called.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^" & strItem & "(," & strItem & ")*$", RegexOptions.IgnoreCase) Then
            ' Throws an ApplicationException that the calling method's catch then wraps again.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

#End Region

End Class
