' Reads rows from the [Photos] table through SqlClient, either on a bare connection or on a
' connection plus transaction, and returns them as a typed dataset, a typed table or a single
' typed row. Every method selects the same ten columns; the ParamArray overloads build a WHERE
' clause from the parameter names, joining one test per parameter with AND, and the Sort overloads
' add an ORDER BY after it. Methods without a transaction argument return clsRalbetoDsPhotos
' filled into its "Photos" table, and methods with one return clsRalbetoDtPhotos or the first
' clsRalbetoDrPhotos. Each failure except ThreadAbortException is rethrown as an
' ApplicationException that names the method and wraps the original.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPhotos

    ''' <summary>
    ''' Filters on any columns named by the parameters, using LIKE for string values and equality
    ''' for everything else, then sorts by the caller's order text. The command gets no transaction,
    ''' so it runs only where the connection has no pending transaction; SqlClient rejects the
    ''' command otherwise.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsPhotos
        Try
            ' Collects one condition per parameter, in parameter order; they are joined with AND,
            ' so a row must satisfy all of them.
            Dim astrWhere As New Generic.List(Of String)
            Dim strSQL As String = "SELECT " & _
                            "[PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                            "FROM [Photos]"

            ' Each parameter name doubles as the column name, so it must be "@" followed by an
            ' existing [Photos] column, or the server rejects the query.
            For Each p As SqlClient.SqlParameter In aspParams
                ' The exception thrown here is inside the Try, so the catch below wraps it in a
                ' second ApplicationException with the method prefix.
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' Only a String value switches to LIKE, so a caller can pass "A%" to match
                ' prefixes; DBNull, numbers and dates fall through to "=".
                If TypeOf p.Value Is String Then
                    ' Trim("@") strips the marker from both ends, so "@InvoiceNo" yields
                    ' "[InvoiceNo] LIKE @InvoiceNo" while the placeholder keeps its "@".
                    astrWhere.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
                Else
                    astrWhere.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                End If
            Next

            ' With an empty ParamArray no WHERE is added and every row in [Photos] is returned.
            If astrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' strOrderBy is appended as raw SQL text after the WHERE clause. It must be a valid
            ' ORDER BY list such as "[TimeStamp] DESC"; an empty string leaves the rows
            ' unsorted.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' The command runs on whatever state the connection is in; the adapter opens a closed
            ' connection for the fill and closes it again, and leaves an open one open.
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds, so the query is cancelled after 15 seconds instead
                ' of the 30-second default.
                cmdSelect.CommandTimeout = 15

                ' The caller's SqlParameter objects are added themselves; SqlClient lets a
                ' parameter belong to only one collection, so the same instances cannot be passed
                ' into a second call while this command still holds them.
                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataSetLikeSort = New clsRalbetoDsPhotos
                    ' Rows go into the dataset's table named "Photos", and the method's return
                    ' variable holds the dataset only once Fill has run.
                    daSelect.Fill(GetDataSetLikeSort, "Photos")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that it is not converted into the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' The inner exception keeps the original SqlException or cast error, and its message
            ' is appended to the prefix.
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Selects the photo whose [PhotoID] equals intPhotoID into a new dataset; when nothing
    ''' matches, the "Photos" table is empty and no exception is raised.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal intPhotoID As Int32) As clsRalbetoDsPhotos
        Try
            Dim strSQL As String = _
                "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                "FROM [Photos] WHERE [PhotoID] = @PhotoID"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15

                ' AddWithValue infers the SQL type from the Int32 argument, so @PhotoID is sent as
                ' int and compared directly with [PhotoID].
                cmdSelect.Parameters.AddWithValue("@PhotoID", intPhotoID)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataSet = New clsRalbetoDsPhotos
                    daSelect.Fill(GetDataSet, "Photos")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet(connection, id), but with the caller's order text after the PhotoID filter;
    ''' ORDER BY follows WHERE, as SQL requires.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal intPhotoID As Int32) As clsRalbetoDsPhotos
        Try
            ' Both clauses are built in one expression because the WHERE here is fixed; only
            ' strOrderBy varies.
            Dim strSQL As String = _
                "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                "FROM [Photos] WHERE [PhotoID] = @PhotoID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddWithValue("@PhotoID", intPhotoID)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataSetSort = New clsRalbetoDsPhotos
                    daSelect.Fill(GetDataSetSort, "Photos")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataSet: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same SELECT and parameter as GetDataSet(connection, id); the two differ only in the
    ''' method name in their error messages.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal intPhotoID As System.Int32) As clsRalbetoDsPhotos
        Try
            Dim strSQL As String = _
                "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                "FROM [Photos] WHERE [PhotoID] = @PhotoID"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddWithValue("@PhotoID", intPhotoID)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetRecord = New clsRalbetoDsPhotos
                    daSelect.Fill(GetRecord, "Photos")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetRecord: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match variant of the ParamArray dataset query: every parameter becomes an "=" test,
    ''' whatever its value type.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsPhotos
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSQL As String = "SELECT " & _
                            "[PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                            "FROM [Photos]"

            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' Strings are compared with "=" here, so a value such as "A%" matches only that
                ' literal text, unlike in GetRecordLike.
                astrWhere.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetRecord = New clsRalbetoDsPhotos
                    daSelect.Fill(GetRecord, "Photos")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetRecord: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetRecord with parameters, except that string values use LIKE, so "%" and "_" in
    ''' them act as wildcards.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDsPhotos
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSQL As String = "SELECT " & _
                            "[PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                            "FROM [Photos]"

            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' The value's runtime type picks the operator, so one call can mix LIKE tests on
                ' text columns with equality tests on numeric ones.
                If TypeOf p.Value Is String Then
                    astrWhere.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
                Else
                    astrWhere.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetRecordLike = New clsRalbetoDsPhotos
                    daSelect.Fill(GetRecordLike, "Photos")
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetRecord: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads [Photos] inside the given transaction and returns only the first row the server sends
    ''' back; with no WHERE or ORDER BY, which row comes first is left to the server.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDrPhotos
        Try
            ' Nothing is the result when the table is empty; callers must check for it before
            ' using the row.
            GetDataRow = Nothing

            Dim strSQL As String = _
                "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                "FROM [Photos]"

            ' Passing the transaction is required when the connection has one pending; SqlClient
            ' also rejects a transaction that belongs to a different connection.
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtResults As New clsRalbetoDtPhotos
                        ' Filling the typed table gives rows of its own row type, which the cast
                        ' below depends on.
                        daSelect.Fill(dtResults)

                        If dtResults.Rows.Count > 0 Then
                            ' The cast relies on clsRalbetoDtPhotos creating its rows as
                            ' clsRalbetoDrPhotos. Any other row type throws InvalidCastException,
                            ' which the catch wraps.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsRalbetoDrPhotos)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Transactional variant with exact-match filters built from the parameter names; it returns
    ''' the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDrPhotos
        Try
            GetDataRow = Nothing

            Dim astrWhere As New Generic.List(Of String)
            Dim strSQL As String = "SELECT " & _
                            "[PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                            "FROM [Photos]"

            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                astrWhere.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtResults As New clsRalbetoDtPhotos
                        daSelect.Fill(dtResults)

                        ' Only row 0 is returned even if several rows match; the rest are dropped
                        ' with the temporary table.
                        If dtResults.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dtResults.Rows(0), clsRalbetoDrPhotos)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataRow with parameters, but string values use LIKE, so a pattern can match many
    ''' rows and only the first is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDrPhotos
        Try
            GetDataRowLike = Nothing

            Dim astrWhere As New Generic.List(Of String)
            Dim strSQL As String = "SELECT " & _
                            "[PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                            "FROM [Photos]"

            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' For example, @VehicleID = 7 and @InvoiceNo = "A%" give "WHERE [VehicleID] =
                ' @VehicleID AND [InvoiceNo] LIKE @InvoiceNo".
                If TypeOf p.Value Is String Then
                    astrWhere.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
                Else
                    astrWhere.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtResults As New clsRalbetoDtPhotos
                        daSelect.Fill(dtResults)

                        If dtResults.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dtResults.Rows(0), clsRalbetoDrPhotos)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one photo by [PhotoID] inside the transaction; returns Nothing when the id is not
    ''' found.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intPhotoID As Int32) As clsRalbetoDrPhotos
        Try
            GetDataRow = Nothing

            Dim strSQL As String = _
                "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                "FROM [Photos] WHERE [PhotoID] = @PhotoID"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddWithValue("@PhotoID", intPhotoID)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    Using dtResults As New clsRalbetoDtPhotos
                        daSelect.Fill(dtResults)

                        If dtResults.Rows.Count > 0 Then
                            ' If more than one row shared the id, this would still return only the
                            ' first.
                            GetDataRow = DirectCast(dtResults.Rows(0), clsRalbetoDrPhotos)
                        End If
                    End Using
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataRow: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of [Photos] as a typed table, read inside the given transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtPhotos
        Try
            Dim strSQL As String = _
                "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                "FROM [Photos]"

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTable = New clsRalbetoDtPhotos
                    ' Fill adds the rows to the new clsRalbetoDtPhotos, matching result columns to
                    ' table columns by name.
                    daSelect.Fill(GetDataTable)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows of [Photos] in the order given by strOrderBy, read inside the transaction.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsRalbetoDtPhotos
        Try
            Dim strSQL As String = _
                "SELECT [PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                "FROM [Photos]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsRalbetoDtPhotos
                    daSelect.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Transactional table read with exact-match filters; no parameters means every row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtPhotos
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSQL As String = "SELECT " & _
                            "[PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                            "FROM [Photos]"

            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                astrWhere.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTable = New clsRalbetoDtPhotos
                    daSelect.Fill(GetDataTable)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the exact-match filters with sorting; the parameters fix which rows come back and
    ''' strOrderBy fixes their order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtPhotos
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSQL As String = "SELECT " & _
                            "[PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                            "FROM [Photos]"

            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                astrWhere.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
            Next

            If astrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            ' The ORDER BY is appended after the optional WHERE, so it is added whether or not any
            ' parameter was passed.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTableSort = New clsRalbetoDtPhotos
                    daSelect.Fill(GetDataTableSort)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Transactional table read where string parameters become LIKE patterns and all other values
    ''' exact matches.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsRalbetoDtPhotos
        Try
            Dim astrWhere As New Generic.List(Of String)
            Dim strSQL As String = "SELECT " & _
                            "[PhotoID], [VehicleID], [EmployeeID], [Source], [InvoiceNo], [TimeStamp], [Image], [DeliveryEventID], [ReturnID], [CompanyName] " & _
                            "FROM [Photos]"

            For Each p As SqlClient.SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                End If

                ' As in the other Like methods, the operator comes from the value's type, not from
                ' the column.
                If TypeOf p.Value Is String Then
                    astrWhere.Add("[" & p.ParameterName.Trim("@") & "] LIKE " & p.ParameterName)
                Else
                    astrWhere.Add("[" & p.ParameterName.Trim("@") & "] = " & p.ParameterName)
                End If
            Next

            If astrWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(astrWhere.ToArray, " AND ")
            End If

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15

                cmdSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    GetDataTableLike = New clsRalbetoDtPhotos
                    daSelect.Fill(GetDataTableLike)
                End Using
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapped error keeps the table name and the original exception for callers that
            ' log or inspect it.
            Throw New ApplicationException("clsRalbetoDbPhotos.GetDataTable: Error retrieving data from table ""Photos"": " & ex.Message, ex)
        End Try
    End Function


End Class
