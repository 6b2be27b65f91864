' Reads rows from the GoodsReceived table over a SqlConnection supplied by the caller and returns
' them as the typed row, table or data set classes clsDrGoodsReceived, clsDtGoodsReceived and
' clsDsGoodsReceived. Every method selects the same seven columns, may add a WHERE clause and then
' an ORDER BY clause, and lets a SqlDataAdapter fill a new typed container. In the overloads that
' take a parameter array, each WHERE condition is built from the parameter's own name, so a
' parameter called @fldOperatorCode filters the column [fldOperatorCode]. The Like variants
' compare string values with LIKE instead of =, and the Sort variants pass their order text
' through OrderByTerm and append the result last. Every failure except a thread abort is rethrown
' as an ApplicationException that keeps the original exception as its inner exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsReceived

#Region " GoodsReceived data access methods - auto generated "

    '**********************************************************************************************
    ' GetDataRow
    ' This method retrieves a single row from the GoodsReceived table. If the row is found the
    ' columns are assigned to the returned GoodsReceivedDataRow. Otherwise nothing is returned.
    ' 
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrGoodsReceived

        ' The result starts as Nothing and is replaced only when the query yields at least one
        ' row, so an empty table gives the caller Nothing rather than an exception.
        GetDataRow = Nothing

        Try

            ' This query has no WHERE and no ORDER BY. Every row is read into memory just to
            ' return the first one, and which row comes first depends on the order the server
            ' returns, which SQL does not define.
            Dim strSql As String = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            Using scCommand As New SqlCommand(strSql, scConnection)

                ' The command times out after 30 seconds. A slow query then raises a SqlException,
                ' which the general handler below wraps.
                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtTable As New clsDtGoodsReceived
                        ' Fill opens the connection if it was passed in closed and closes it again
                        ' afterwards. An already open connection is left open, so the caller keeps
                        ' ownership of it either way.
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' The cast relies on clsDtGoodsReceived producing rows of type
                            ' clsDrGoodsReceived. If it does not, the cast fails and the handler
                            ' below wraps the error.
                            GetDataRow = CType(dtTable.Rows(0), clsDrGoodsReceived)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler below does not turn it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure, including SQL errors, timeouts and a failed cast, becomes an
            ' ApplicationException. Its message names the table and repeats the original message,
            ' and the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the first row that matches all supplied parameters, combined with AND. Each
    ''' parameter name without its '@' must equal a column name, because the name is also used as
    ''' the column. With no parameters it behaves like the parameterless overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDrGoodsReceived

        GetDataRow = Nothing

        Try

            Dim strSql As String
            Dim lstrParamFieldPairList As New List(Of String)

            strSql = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' build the where clause if parameters were supplied
            For Each spParam As SqlParameter In aspParams
                ' The '@' check runs before any SQL is sent. Because the exception is thrown
                ' inside the Try, the caller receives it wrapped a second time by the general
                ' handler, with the GetDataRow prefix in front of this text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, so "@fldOperatorCode" gives
                    ' "[fldOperatorCode] = @fldOperatorCode". The bracketed column part is SQL
                    ' text taken straight from the name, while the value travels only as a
                    ' parameter.
                    lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrParamFieldPairList.Count > 0 Then
                ' Conditions are joined with AND. For example, @fldOperatorCode and
                ' @fldGoodsReceivedProcessed give "WHERE [fldOperatorCode] = @fldOperatorCode AND
                ' [fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed". With no conditions
                ' the clause is left out and every row qualifies.
                strSql &= " WHERE " & Join(lstrParamFieldPairList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' These are the same SqlParameter objects whose names built the WHERE clause, so
                ' every placeholder in the SQL text has a matching parameter in the command.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtTable As New clsDtGoodsReceived
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first match is kept. When several rows match, the one
                            ' returned depends on the server's row order, because no ORDER BY is
                            ' added here.
                            GetDataRow = CType(dtTable.Rows(0), clsDrGoodsReceived)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDrGoodsReceived

        GetDataRowLike = Nothing

        Try

            Dim strSql As String
            Dim lstrParamFieldPairList As New List(Of String)

            strSql = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' build the where clause if parameters were supplied
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The choice depends on the runtime type of Value. A String gives LIKE, while
                    ' anything else, such as a Boolean for fldGoodsReceivedProcessed, gives =. A
                    ' string without wildcards therefore acts much like equality.
                    If TypeOf spParam.Value Is String Then
                        lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' A parameter whose Value is DBNull also lands here. Under standard SQL
                        ' null comparison, "= NULL" matches no row, so such a condition empties
                        ' the result.
                        lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstrParamFieldPairList.Count > 0 Then
                strSql &= " WHERE " & Join(lstrParamFieldPairList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' Parameters are attached only after the SQL text is complete. The text and the
                ' collection come from the same array, so they cannot disagree.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtTable As New clsDtGoodsReceived
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' As in GetDataRow, only the first returned row is used, and its
                            ' choice among several matches is not defined without an ORDER BY.
                            GetDataRowLike = CType(dtTable.Rows(0), clsDrGoodsReceived)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Looks up one row by its fldGoodsReceivedID value and returns Nothing when no row has that
    ''' ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldGoodsReceivedID As Long) As clsDrGoodsReceived

        GetDataRow = Nothing

        Try

            ' The filter column is fixed in the text, so only the ID value varies between calls
            ' and no parameter-name rules apply.
            Dim strSql As String = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]" _
                         & " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long argument, so the ID is sent as
                ' bigint.
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    Using dtTable As New clsDtGoodsReceived
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            GetDataRow = CType(dtTable.Rows(0), clsDrGoodsReceived)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    '**********************************************************************************************
    ' GetDataTable
    ' This method retrieves a set of rows from the GoodsReceived table. If no paramters are supplied 
    ' all the rows are returned. Otherwise an appropriate SELECT WHERE condition is build from the 
    ' supplied parameters and the matching rows returned. 
    '
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtGoodsReceived

        ' A query that finds no rows returns an empty table with zero rows, not Nothing. The
        ' Nothing set here only remains if an exception is thrown, and in that case the caller
        ' gets the exception instead.
        GetDataTable = Nothing

        Try

            Dim strSql As String = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTable = New clsDtGoodsReceived
                    ' Fill loads the rows into the new typed table and returns a row count, which
                    ' is discarded. The table outlives the Using blocks because only the command
                    ' and the adapter are disposed.
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' As in the row methods, a thread abort passes through unchanged and every other error
            ' is wrapped with the original kept as InnerException.
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' strOrderBy is appended as SQL text, not passed as a parameter, so it must be a complete
    ''' ORDER BY list such as "[fldGoodsReceivedDate] DESC". An empty string leaves the rows
    ''' unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtGoodsReceived

        ' When an exception occurs, no partly filled table is returned, because the function exits
        ' by throwing.
        GetDataTableSort = Nothing

        Try

            ' The value returned by OrderByTerm is concatenated directly after FROM, because this
            ' overload has no filter. Any SQL error it causes surfaces from Fill and is wrapped
            ' below.
            Dim strSql As String = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed]" _
                         & " FROM [GoodsReceived]" _
                         & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsDtGoodsReceived
                    ' A new typed table is created on every call, so rows from earlier calls are
                    ' never mixed into the result.
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns all rows that match every supplied parameter, combined with AND, as a typed table.
    ''' The column-name rule and the '@' check are the same as in the parameter overload of
    ''' GetDataRow.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsReceived

        GetDataTable = Nothing

        Try

            Dim strSql As String
            Dim lstrParamFieldPairList As New List(Of String)

            strSql = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' build the where clause if parameters were supplied
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' For example, @fldGoodsReceivedProcessed = False becomes
                    ' "[fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed" and selects the
                    ' rows where that column is false. Every parameter uses = here, strings
                    ' included, so wildcard characters in a string are matched literally.
                    lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrParamFieldPairList.Count > 0 Then
                strSql &= " WHERE " & Join(lstrParamFieldPairList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' The array attached here is the one that produced the WHERE text, so each
                ' placeholder has a value.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTable = New clsDtGoodsReceived
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Filters by the parameters as in GetDataTable and then sorts. An empty parameter array
    ''' returns every row in the requested order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsReceived

        GetDataTableSort = Nothing

        Try

            Dim strSql As String
            Dim lstrParamFieldPairList As New List(Of String)

            strSql = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' build the where clause if parameters were supplied
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrParamFieldPairList.Count > 0 Then
                strSql &= " WHERE " & Join(lstrParamFieldPairList.ToArray, " AND ")
            End If

            ' SQL requires ORDER BY to follow WHERE, so the sort text is appended only after the
            ' filter is complete. The OrderByTerm result is inserted as SQL text, so it has to
            ' name columns the query can reference.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' Only the filter values become parameters. Nothing from strOrderBy is passed as a
                ' parameter.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsDtGoodsReceived
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsReceived

        GetDataTableLike = Nothing

        Try

            Dim strSql As String
            Dim lstrParamFieldPairList As New List(Of String)

            strSql = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' build the where clause if parameters were supplied
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The same type test as in GetDataRowLike decides the operator for each
                    ' parameter. A mix of a string and a Boolean gives one LIKE condition and one
                    ' = condition, joined with AND.
                    If TypeOf spParam.Value Is String Then
                        lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstrParamFieldPairList.Count > 0 Then
                strSql &= " WHERE " & Join(lstrParamFieldPairList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableLike = New clsDtGoodsReceived
                    ' The rows are filled into a new table; when nothing matches, the result is a
                    ' table with zero rows.
                    sdaAdapter.Fill(GetDataTableLike)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the ORDER BY of GetDataTableSort, in
    ''' that order in the SQL text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtGoodsReceived

        GetDataTableLikeSort = Nothing

        Try

            Dim strSql As String
            Dim lstrParamFieldPairList As New List(Of String)

            strSql = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' build the where clause if parameters were supplied
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        ' A string such as "A%" for @fldOperatorCode gives "[fldOperatorCode] LIKE
                        ' @fldOperatorCode", so every operator code starting with A qualifies
                        ' before sorting.
                        lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstrParamFieldPairList.Count > 0 Then
                strSql &= " WHERE " & Join(lstrParamFieldPairList.ToArray, " AND ")
            End If

            ' The sort is added after the optional WHERE, so it applies to the filtered rows and
            ' works the same when no parameters were supplied.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableLikeSort = New clsDtGoodsReceived
                    sdaAdapter.Fill(GetDataTableLikeSort)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows with the given fldGoodsReceivedID as a table rather than a single row. The
    ''' table holds the matching rows, or none.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldGoodsReceivedID As Long) As clsDtGoodsReceived

        GetDataTable = Nothing

        Try

            Dim strSql As String = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed]" _
                         & " FROM [GoodsReceived]" _
                         & " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                ' As in the single-row lookup, the Long is sent as a bigint parameter, so the ID
                ' value never becomes part of the SQL text.
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTable = New clsDtGoodsReceived
                    ' Callers can test for a match with the table's row count, because an
                    ' unmatched ID still returns a table.
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The same ID lookup with an ORDER BY appended after the WHERE. The sort only changes the
    ''' result when several rows share that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldGoodsReceivedID As Long) As clsDtGoodsReceived

        GetDataTableSort = Nothing

        Try

            ' Unlike the ID value, the order text is built into the string before the command
            ' exists, and only the ID is passed as a parameter.
            Dim strSql As String = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed]" _
                         & " FROM [GoodsReceived]" _
                         & " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID" _
                         & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataTableSort = New clsDtGoodsReceived
                    ' Fill loads the matching rows in the order given by the ORDER BY, inside a
                    ' new typed table.
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Fills a typed data set instead of a table, for callers that work with a DataSet. No filter
    ''' or sort is applied.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsGoodsReceived

        GetDataSet = Nothing

        Try

            Dim strSql As String = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataSet = New clsDsGoodsReceived
                    ' The name "GoodsReceived" tells Fill which table in the data set receives the
                    ' rows. If the data set had no table of that name, Fill would create a plain
                    ' DataTable instead.
                    sdaAdapter.Fill(GetDataSet, "GoodsReceived")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped errors from the data set methods carry the GetDataSet prefix, followed by
            ' the original message.
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The sorted data set variant. The OrderByTerm result follows FROM directly, because there is
    ''' no filter.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsGoodsReceived

        GetDataSetSort = Nothing

        Try

            Dim strSql As String = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]" _
                         & " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataSetSort = New clsDsGoodsReceived
                    ' As in GetDataSet, the rows are loaded into the table named "GoodsReceived"
                    ' of a new data set, in the requested order.
                    sdaAdapter.Fill(GetDataSetSort, "GoodsReceived")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The filtered data set variant. Its parameters follow the same rules as GetDataTable and are
    ''' compared with =, never LIKE.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsReceived

        GetDataSet = Nothing

        Try

            Dim strSql As String
            Dim lstrParamFieldPairList As New List(Of String)

            strSql = "SELECT [fldGoodsReceivedID]," _
                         & " [fldGoodsReceivedDate]," _
                         & " [fldOperatorCode]," _
                         & " [fldGoodsReceivedNote]," _
                         & " [fldGoodsReceivedSupplierName]," _
                         & " [fldGoodsReceivedOrderNo]," _
                         & " [fldGoodsReceivedProcessed] FROM [GoodsReceived]"

            ' build the where clause if parameters were supplied
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column name again comes from the parameter name, so
                    ' "@fldGoodsReceivedOrderNo" filters "[fldGoodsReceivedOrderNo]", and a
                    ' misspelt name causes an invalid-column error from the server.
                    lstrParamFieldPairList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstrParamFieldPairList.Count > 0 Then
                strSql &= " WHERE " & Join(lstrParamFieldPairList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSql, scConnection)

                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)

                    GetDataSet = New clsDsGoodsReceived
                    ' A new clsDsGoodsReceived is created on each call, so the returned data set
                    ' holds only this query's rows.
                    sdaAdapter.Fill(GetDataSet, "GoodsReceived")

                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbGoodsReceived.GetDataSet: Error retrieving data from table ""GoodsReceived"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
