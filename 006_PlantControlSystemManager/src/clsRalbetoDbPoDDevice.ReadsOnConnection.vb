' Reads rows of the PoDDevice table over a caller-supplied SqlConnection and returns them as a
' typed row, a typed data table or a typed data set. Every reader builds a SELECT over the same
' five columns, optionally adds a WHERE clause (a fixed DeviceID filter, or one generated from the
' caller's SqlParameter names), optionally adds an ORDER BY clause, and then fills the result with
' a SqlDataAdapter. The sorted variants first pass the caller's sort text through
' BuildOrderByClause, which rebuilds it from the known column names. Every method runs with a
' 15-second command timeout, rethrows ThreadAbortException unchanged, and wraps any other failure
' in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPoDDevice

    '*****************************************************************************
    'GetDataRow: Returns a strongly typed data row.
    '*****************************************************************************
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intDeviceID As Integer) As clsRalbetoDrPoDDevice
        ' Starts as Nothing and stays Nothing when no row matches, so callers must test the result
        ' for Nothing rather than expect an exception for an unknown ID.
        Dim drReturn As clsRalbetoDrPoDDevice = Nothing

        Try
            ' The ID is passed as a parameter rather than concatenated, so the SQL text is the
            ' same for every ID.
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"
            Using sqlComm As New SqlCommand(strSQL, scConnection)
                ' CommandTimeout is in seconds, so a query running longer than 15 seconds fails
                ' with a SqlException, which the general Catch below wraps.
                sqlComm.CommandTimeout = 15
                ' AddWithValue infers the SQL type from the .NET Integer, so the parameter is sent
                ' as an int.
                sqlComm.Parameters.AddWithValue("@DeviceID", intDeviceID)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Using dtReturn As New clsRalbetoDtPoDDevice
                        ' SqlDataAdapter.Fill opens the connection if it is closed and closes it
                        ' again afterwards; an already open connection is left open, so the caller
                        ' keeps control of its lifetime.
                        sqlDA.Fill(dtReturn)
                        ' Only the first row is returned; if more than one row had the same
                        ' DeviceID, the others would be dropped without notice.
                        If dtReturn.Rows.Count > 0 Then
                            ' The cast relies on the typed table creating its rows as the typed
                            ' row class; a plain DataRow here would fail with
                            ' InvalidCastException, which would be wrapped below.
                            drReturn = CType(dtReturn.Rows(0), clsRalbetoDrPoDDevice)
                        End If
                    End Using
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw rethrows the abort with its original stack, so a thread being aborted
            ' is not disguised as an ApplicationException.
            Throw
        Catch ex As Exception
            ' The method name and table name are prefixed to the message, and ex is kept as
            ' InnerException, so the SqlException details and number stay reachable.
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataRow: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try

        ' Either the matched typed row or Nothing.
        Return drReturn
    End Function

    '*****************************************************************************
    'GetDataTable: Returns a strongly typed data table.
    '*****************************************************************************
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtPoDDevice
        Try
            ' No WHERE clause: every row of the table is loaded into memory, in whatever order the
            ' server returns them.
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    ' The table is deliberately not in a Using block, because it is handed to the
                    ' caller, who then owns it.
                    Dim dtReturn As New clsRalbetoDtPoDDevice
                    sqlDA.Fill(dtReturn)
                    ' Returning from inside the Using blocks still disposes the adapter and the
                    ' command before control leaves the method; the filled table is unaffected.
                    Return dtReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataTableSort: Returns a strongly typed sorted data table.
    '*****************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtPoDDevice
        Try
            ' The sort text is validated and rebuilt before any SQL is built, so an invalid column
            ' or direction throws here (wrapped by the Catch below) and no query is sent.
            strOrderBy = BuildOrderByClause(strOrderBy)
            ' Only the rebuilt clause is concatenated, and it can contain just bracketed known
            ' column names, commas and ASC or DESC. For example, "devicename desc" becomes ORDER
            ' BY [DeviceName] DESC.
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] ORDER BY " & strOrderBy
            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dtReturn As New clsRalbetoDtPoDDevice
                    sqlDA.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataTable: Return a strongly typed data table.
    '*****************************************************************************
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDDevice
        Try
            ' Collects one "[Column] = @Column" condition per parameter; the conditions are ANDed
            ' together later.
            Dim aList As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each sqlPar As SqlParameter In aspParams
                ' The name check runs inside the Try, so a bad name surfaces to the caller as an
                ' ApplicationException wrapped a second time with the method prefix.
                If Not sqlPar.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPar.ParameterName)
                ' The column name is derived from the parameter name itself. For example,
                ' "@DeviceName" yields "[DeviceName] = @DeviceName". Trim removes "@" from both
                ' ends of the name, not only the leading one.
                aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] = " & sqlPar.ParameterName)
            Next
            ' With no parameters, no WHERE is added and every row is returned. With two
            ' parameters, such as @DeviceID and @DeviceName, the result is "WHERE [DeviceID] =
            ' @DeviceID AND [DeviceName] = @DeviceName".
            If aList.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")

            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                ' The caller's SqlParameter objects are added as they are, so their values, types
                ' and sizes are what the server receives for the placeholders generated above.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dtReturn As New clsRalbetoDtPoDDevice
                    sqlDA.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataTableSort: Returns a strongly typed sorted data table.
    '*****************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDDevice
        Try
            ' As in the unfiltered sort, the sort text is checked before the parameters, so a bad
            ' sort column is reported even when a parameter name is also wrong.
            strOrderBy = BuildOrderByClause(strOrderBy)
            Dim aList As New List(Of String)
            Dim strSQL As String
            ' The WHERE conditions are built from the parameters exactly as in the unsorted
            ' parameter overload.
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each sqlPar As SqlParameter In aspParams
                If Not sqlPar.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPar.ParameterName)
                aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] = " & sqlPar.ParameterName)
            Next
            If aList.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            ' ORDER BY is appended after the optional WHERE, which is the order SQL requires; with
            ' no parameters the query is just the SELECT followed by the sort.
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                ' Each generated placeholder matches a parameter added here, because both come
                ' from the same array.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dtReturn As New clsRalbetoDtPoDDevice
                    sqlDA.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataTableLike: Return a strongly typed data table using SQL LIKE operator.
    '*****************************************************************************
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDDevice
        Try
            ' Same construction as the parameter overload, except that the comparison operator
            ' depends on each parameter's value type.
            Dim aList As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each sqlPar As SqlParameter In aspParams
                If Not sqlPar.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPar.ParameterName)
                ' The test is on the runtime type of Value. A String value gets LIKE, so the
                ' caller supplies any wildcards; for example, @DeviceName with value "North%"
                ' matches names starting with "North". A DBNull or numeric value gets plain
                ' equality.
                If TypeOf (sqlPar.Value) Is String Then
                    aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] LIKE " & sqlPar.ParameterName)
                Else
                    ' Non-string values, such as an Integer DeviceID or a DateTime timestamp, are
                    ' compared with "=".
                    aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] = " & sqlPar.ParameterName)
                End If
            Next
            ' Conditions are ANDed, so every parameter must match; an empty array returns all
            ' rows.
            If aList.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")

            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                ' A string value with no wildcard characters still goes through LIKE, where it
                ' matches essentially as equality.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dtReturn As New clsRalbetoDtPoDDevice
                    sqlDA.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataTableLikeSort: Returns a strongly typed sorted data table using SQL LIKE operator.
    '*****************************************************************************
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDDevice
        Try
            ' The sort is rebuilt first, then the same LIKE-or-equals conditions are generated per
            ' parameter.
            strOrderBy = BuildOrderByClause(strOrderBy)
            Dim aList As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each sqlPar As SqlParameter In aspParams
                If Not sqlPar.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPar.ParameterName)
                ' As in the unsorted LIKE reader, only a String value switches the operator to
                ' LIKE.
                If TypeOf (sqlPar.Value) Is String Then
                    aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] LIKE " & sqlPar.ParameterName)
                Else
                    aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] = " & sqlPar.ParameterName)
                End If
            Next
            If aList.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            ' The sort applies after filtering. For example, @DeviceName "A%" with sort
            ' "DeviceName" gives "... WHERE [DeviceName] LIKE @DeviceName ORDER BY [DeviceName]".
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                ' The parameters are attached after the SQL text is final, so every generated
                ' placeholder has its value.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dtReturn As New clsRalbetoDtPoDDevice
                    sqlDA.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataTable: Overloaded return a strongly typed Data Table.
    '*****************************************************************************
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intDeviceID As Integer) As clsRalbetoDtPoDDevice
        Try
            ' Returns a table rather than a single row, so no match yields an empty table instead
            ' of Nothing, unlike GetDataRow.
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"
            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                ' Same int parameter as GetDataRow; only the shape of the result differs.
                sqlComm.Parameters.AddWithValue("@DeviceID", intDeviceID)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    ' Returned to the caller and not disposed here.
                    Dim dtReturn As New clsRalbetoDtPoDDevice
                    sqlDA.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataTableSort: Overloaded return a strongly typed Sorted Data Table.
    '*****************************************************************************
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intDeviceID As Integer) As clsRalbetoDtPoDDevice
        Try
            ' Sorting is applied even though the filter is by DeviceID; the rebuilt clause follows
            ' the WHERE in the fixed SQL text.
            strOrderBy = BuildOrderByClause(strOrderBy)
            ' The only dynamic part of this text is the validated sort clause; the ID stays a
            ' parameter.
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID ORDER BY " & strOrderBy
            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                ' The ID is bound after the text is built; the placeholder name must match
                ' "@DeviceID" in the text exactly.
                sqlComm.Parameters.AddWithValue("@DeviceID", intDeviceID)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dtReturn As New clsRalbetoDtPoDDevice
                    sqlDA.Fill(dtReturn)
                    Return dtReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataTable: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataSet: Returns a strongly typed data set.
    '*****************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsPoDDevice
        Try
            ' Same unfiltered query as the table reader; only the container returned differs.
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    ' The typed data set is created empty, and Fill loads the results into it.
                    Dim dsReturn As New clsRalbetoDsPoDDevice
                    ' The second argument names the source table "PoDDevice", so the adapter fills
                    ' the data set table with that name; it creates one if the set has none by
                    ' that name.
                    sqlDA.Fill(dsReturn, "PoDDevice")
                    Return dsReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataSetSort: Returns a strongly typed sorted data set.
    '*****************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsPoDDevice
        Try
            ' Uses the same validation as the table sort readers; an invalid expression throws
            ' before the query runs.
            strOrderBy = BuildOrderByClause(strOrderBy)
            ' Rows are loaded into the data set in the order given by the rebuilt clause.
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] ORDER BY " & strOrderBy
            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dsReturn As New clsRalbetoDsPoDDevice
                    ' Filled under the table name "PoDDevice", as in the unsorted set reader.
                    sqlDA.Fill(dsReturn, "PoDDevice")
                    Return dsReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataSet: Return a strongly typed Data Set.
    '*****************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
        Try
            ' Builds equality conditions from parameter names in the same way as the table
            ' parameter overload.
            Dim aList As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each sqlPar As SqlParameter In aspParams
                ' Names without a leading "@" are rejected, because the column is derived from the
                ' text after the "@".
                If Not sqlPar.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPar.ParameterName)
                aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] = " & sqlPar.ParameterName)
            Next
            ' An empty parameter array loads every row into the data set.
            If aList.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")

            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                ' Same parameter objects whose names produced the WHERE text.
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dsReturn As New clsRalbetoDsPoDDevice
                    ' Result rows go into the "PoDDevice" table of the typed set.
                    sqlDA.Fill(dsReturn, "PoDDevice")
                    Return dsReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataSetSort: Returns a strongly typed sorted data set.
    '*****************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
        Try
            ' Validates the sort before handling the parameters.
            strOrderBy = BuildOrderByClause(strOrderBy)
            Dim aList As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each sqlPar As SqlParameter In aspParams
                If Not sqlPar.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPar.ParameterName)
                ' Each parameter adds "[Name] = @Name", where Name is the parameter name with its
                ' "@" removed.
                aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] = " & sqlPar.ParameterName)
            Next
            If aList.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            ' The sort follows the optional WHERE.
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dsReturn As New clsRalbetoDsPoDDevice
                    ' Filled under the table name "PoDDevice".
                    sqlDA.Fill(dsReturn, "PoDDevice")
                    Return dsReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataSetLike: Return a strongly typed Data Set using SQL LIKE operator.
    '*****************************************************************************
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
        Try
            Dim aList As New List(Of String)
            Dim strSQL As String
            ' Same LIKE-capable filter as GetDataTableLike, with the result placed in a data set.
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"

            For Each sqlPar As SqlParameter In aspParams
                If Not sqlPar.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPar.ParameterName)
                ' A String value means LIKE, and the caller's wildcards such as "%" or "_" control
                ' the match; any other value type means equality.
                If TypeOf (sqlPar.Value) Is String Then
                    aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] LIKE " & sqlPar.ParameterName)
                Else
                    aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] = " & sqlPar.ParameterName)
                End If
            Next
            ' Conditions are ANDed; no parameters means no WHERE.
            If aList.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")

            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dsReturn As New clsRalbetoDsPoDDevice
                    ' Filled under the table name "PoDDevice".
                    sqlDA.Fill(dsReturn, "PoDDevice")
                    Return dsReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataSetLikeSort: Returns a strongly typed sorted data set using SQL LIKE operator.
    '*****************************************************************************
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDDevice
        Try
            ' Combines the rebuilt sort with the LIKE-or-equals filter.
            strOrderBy = BuildOrderByClause(strOrderBy)
            Dim aList As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice]"
            For Each sqlPar As SqlParameter In aspParams
                If Not sqlPar.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlPar.ParameterName)
                ' The operator is chosen per parameter, so a single call can mix LIKE on a name
                ' with equality on a numeric ID.
                If TypeOf (sqlPar.Value) Is String Then
                    aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] LIKE " & sqlPar.ParameterName)
                Else
                    aList.Add("[" & sqlPar.ParameterName.Trim("@"c) & "] = " & sqlPar.ParameterName)
                End If
            Next
            If aList.Count > 0 Then strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            ' Appended last, after the optional WHERE.
            strSQL = strSQL & " ORDER BY " & strOrderBy

            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                sqlComm.Parameters.AddRange(aspParams)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dsReturn As New clsRalbetoDsPoDDevice
                    ' Filled under the table name "PoDDevice".
                    sqlDA.Fill(dsReturn, "PoDDevice")
                    Return dsReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'GetDataSet: Overloaded return a strongly typed Data Set.
    '*****************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intDeviceID As Integer) As clsRalbetoDsPoDDevice
        Try
            ' Filters by a single DeviceID; no match gives a data set whose table has no rows.
            Dim strSQL As String = "SELECT [DeviceID], [DeviceName], [LastTimestampUTC], [LastLongitude], [LastLatitude] FROM [PoDDevice] WHERE [DeviceID] = @DeviceID"
            Using sqlComm As New SqlCommand(strSQL, scConnection)
                sqlComm.CommandTimeout = 15
                ' Bound as an int, as in the other ID readers.
                sqlComm.Parameters.AddWithValue("@DeviceID", intDeviceID)

                Using sqlDA As New SqlDataAdapter(sqlComm)
                    Dim dsReturn As New clsRalbetoDsPoDDevice
                    ' Filled under the table name "PoDDevice".
                    sqlDA.Fill(dsReturn, "PoDDevice")
                    Return dsReturn
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDDevice.GetDataSet: Error retrieving data from table ""PoDDevice"": " & ex.Message, ex)
        End Try
    End Function

    '*****************************************************************************
    'BuildOrderByClause: Rebuilds a sort expression from the table's own columns.
    '*****************************************************************************
    Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String
        ' The list of columns accepted for sorting; the returned clause uses these spellings, not
        ' the caller's.
        Dim astrColumns() As String = {"DeviceID", "DeviceName", "LastTimestampUTC", "LastLongitude", "LastLatitude"}
        Dim aList As New List(Of String)
        ' Each comma-separated item is one sort key. An empty string yields one empty item, and a
        ' trailing comma yields an empty last item; both fail the length check below. A Nothing
        ' argument fails here with NullReferenceException, which the calling method's Catch wraps.
        For Each strItem As String In strOrderBy.Split(","c)
            ' Splits on spaces, tabs and line breaks, dropping empty pieces, so "DeviceName
            ' DESC" and "DeviceName\tDESC" both give two tokens.
            Dim astrParts() As String = strItem.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A key must be a column alone or a column followed by one direction; zero tokens or
            ' three or more throw.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' Strips one pair of enclosing brackets, so "[DeviceID]" becomes "DeviceID". The
            ' length test leaves "[]" as it is, and it then fails the column lookup.
            If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
            ' Case-insensitive ordinal match against the known columns; strMatch takes the list's
            ' own spelling, so "lastlatitude" becomes "LastLatitude".
            Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            ' The message shows the token as the caller wrote it, brackets included.
            If strMatch Is Nothing Then Throw New ApplicationException("Invalid sort column: " & astrParts(0))
            ' The column is re-bracketed from the list entry, so no caller text reaches the
            ' clause.
            Dim strPart As String = "[" & strMatch & "]"
            If astrParts.Length = 2 Then
                ' Uppercased, so "desc" or "Desc" is accepted and emitted as "DESC".
                Dim strDirection As String = astrParts(1).ToUpperInvariant()
                ' Only ASC and DESC are accepted as the second token.
                If strDirection <> "ASC" AndAlso strDirection <> "DESC" Then Throw New ApplicationException("Invalid sort direction: " & astrParts(1))
                strPart = strPart & " " & strDirection
            End If
            ' A key without a direction is added bare, which SQL Server sorts ascending.
            aList.Add(strPart)
        Next
        ' For example, "devicename desc, [LastTimestampUTC]" becomes "[DeviceName] DESC,
        ' [LastTimestampUTC]".
        Return Join(aList.ToArray, ", ")
    End Function

End Class
