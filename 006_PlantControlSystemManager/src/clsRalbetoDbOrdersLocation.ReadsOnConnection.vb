' Reads rows of the OrdersLocation table over a connection the caller supplies, and returns them
' as one typed row, a typed data table or a typed data set. Every query selects the same three
' columns. The variants differ only in how the WHERE clause is formed (none, the primary key, or
' one condition per SqlParameter using = or LIKE) and in whether an ORDER BY clause is added. Sort
' text passes through CheckOrdersLocationOrderBy before it is joined into the SQL, while filter
' values travel only as parameters. Each Friend method wraps failures in an ApplicationException
' that keeps the original as InnerException, except ThreadAbortException, which passes through
' unchanged.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation

#Region "SELECT Methods"

#Region "Row"

    ' Select single row from the DB. 
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intOrdersLocationID As Integer) As clsRalbetoDrOrdersLocation
        ' drRow stays Nothing unless a row is found, so an ID that matches nothing returns Nothing
        ' rather than throwing; callers must test for Nothing before using the result.
        Dim drRow As clsRalbetoDrOrdersLocation = Nothing
        ' The Try covers command creation, the query and the cast, so a failure in any of them
        ' reaches the caller as an ApplicationException.
        Try
            ' Create command to select a single record from DB into an SqlDataAdapter based on the primary Key.
            Dim strSelectQuery As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] " & _
                            "WHERE [OrdersLocationID] = @OrdersLocationID"
            ' Disposing the command, adapter and table with Using does not close scConnection; the
            ' caller keeps ownership of the connection and decides when it is closed.
            Using scmSelect As New SqlCommand(strSelectQuery, scConnection)
                ' CommandTimeout is in seconds; a query running past 15 seconds fails with a
                ' SqlException, which the Catch below wraps.
                scmSelect.CommandTimeout = 15
                ' The ID is sent as a parameter rather than spliced into the text, so its value
                ' can never change the SQL; AddWithValue infers an int parameter from the Integer
                ' argument.
                scmSelect.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
                ' Return DataTable with retrieved record.
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    Using dtTable As New clsRalbetoDtOrdersLocation
                        ' Fill opens scConnection if it is closed and closes it again when done;
                        ' an already open connection is left open. Every method here relies on
                        ' this, so callers may pass the connection in either state.
                        sdaTable.Fill(dtTable)
                        ' When no row matches, Fill adds nothing, and this test keeps Rows(0) from
                        ' throwing on an empty collection.
                        If dtTable.Rows.Count > 0 Then
                            ' The cast relies on clsRalbetoDtOrdersLocation creating its rows as
                            ' clsRalbetoDrOrdersLocation. If it does not, the InvalidCastException is
                            ' wrapped below.
                            drRow = CType(dtTable.Rows(0), clsRalbetoDrOrdersLocation)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are so the wrapper below does not report them as
            ' data errors.
            Throw
        Catch ex As System.Exception
            ' The message adds the method and table name to the original text, and the original
            ' exception stays as InnerException, so SqlException details such as its error number
            ' remain reachable.
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataRow: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
        ' Reached only when nothing threw; the value is either the first fetched row or Nothing.
        Return drRow
    End Function

#End Region

#Region "Table"

    ' Select Data Table using no filter, no sort.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDtOrdersLocation
        ' Returns all rows with no WHERE or ORDER BY, so the row order is whatever the server
        ' produces and should not be relied on.
        Try
            Dim strSelectProc As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDT As New clsRalbetoDtOrdersLocation
                    ' A table with no rows still comes back as an empty
                    ' clsRalbetoDtOrdersLocation, not Nothing.
                    oAdapter.Fill(oDT)
                    ' Returning from inside the Using blocks still disposes the adapter and
                    ' command. The table itself is not in a Using, so it stays usable by the
                    ' caller.
                    Return oDT
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Table using no filter, sort by passed-in sort parameter.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDtOrdersLocation
        Try
            ' The sort text is checked while the query string is built, inside the Try, so an
            ' ArgumentException from CheckOrdersLocationOrderBy reaches the caller wrapped in
            ' ApplicationException, and nothing is sent to the server.
            Dim strSelectProc As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] ORDER BY " & CheckOrdersLocationOrderBy(strOrderBy)
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDT As New clsRalbetoDtOrdersLocation
                    oAdapter.Fill(oDT)
                    Return oDT
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            ' Shares its error text with the unsorted overload, so the message alone does not say
            ' which of the two failed; the stack trace in the exception does.
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Table that match the filter.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrdersLocation
        Try
            ' Create WHERE clause based on filter parameters.
            Dim strSelectProc AS string
            ' The filter methods build one condition per SqlParameter and take the column name
            ' from the parameter name. Each ParameterName must therefore be "@" followed by the
            ' name of a real column.
            Dim spParam As SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSelectProc = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            ' An empty ParamArray skips the loop, adds no WHERE and returns every row. Passing
            ' Nothing explicitly for the array makes For Each throw a NullReferenceException,
            ' which is wrapped below.
            For Each spParam In aspParams
                ' The check runs before any SQL is sent, so one badly named parameter stops the
                ' whole query. This ApplicationException is itself caught by the outer Catch and
                ' wrapped a second time, so its text appears inside the outer message.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, and the rest is bracketed as an
                ' identifier. Example: "@OrdersLocationActive" yields "[OrdersLocationActive] =
                ' @OrdersLocationActive". The column is not checked against a fixed list, so a
                ' name that is not a column fails on the server.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add Where clause to select string.
            If lstParams.Count > 0 Then
                ' The conditions are joined with AND, so a row must satisfy all of them. Example:
                ' @OrdersLocationActive and @OrdersLocationID yield "WHERE [OrdersLocationActive]
                ' = @OrdersLocationActive AND [OrdersLocationID] = @OrdersLocationID".
                strSelectProc &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                ' The caller's own SqlParameter objects are added, so each placeholder in the
                ' WHERE text resolves to the value the caller set. AddRange throws an
                ' ArgumentException for a parameter already held by another command's collection,
                ' and the Catch below wraps it.
                oCmd.Parameters.AddRange(aspParams)
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDT As New clsRalbetoDtOrdersLocation
                    ' The WHERE text and the parameter collection come from the same array, so the
                    ' placeholders always have matching parameters.
                    oAdapter.Fill(oDT)
                    Return oDT
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Table that match the filter. Sort by sort params. 
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrdersLocation
        Try
            ' Create WHERE clause based on filter parameters.
            Dim strSelectProc AS string
            Dim spParam As SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSelectProc = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name comes from the same trimmed parameter name as in the unsorted
                ' overload, so both overloads accept the same filters.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add Where clause to select string.
            If lstParams.Count > 0 Then
                ' The WHERE clause must be complete before the ORDER BY text is added after it.
                strSelectProc &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            ' Add Order By clause to select string.
            strSelectProc &= " ORDER BY " & CheckOrdersLocationOrderBy(strOrderBy)
            ' ORDER BY is added after WHERE, as SQL requires. The sort was checked before the
            ' command was built, so a rejected sort never reaches the server.
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                ' The caller's parameters are attached only after the full text exists; their
                ' names must match the placeholders written by the loop.
                oCmd.Parameters.AddRange(aspParams)
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDT As New clsRalbetoDtOrdersLocation
                    oAdapter.Fill(oDT)
                    Return oDT
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Table that match the filter. 
    Friend Shared  Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrdersLocation
        Try
            ' Create WHERE clause based on filter parameters.
            Dim strSelectProc AS string
            Dim spParam As SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSelectProc = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Use "LIKE" for string values.
                If TypeOf spParam.Value Is String Then
                    ' LIKE is chosen from the runtime type of Value, not from the column. Any
                    ' String value is matched as a pattern, so "Ware%" matches every description
                    ' that starts with "Ware", and % or _ in the value act as wildcards.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings, including DBNull and Nothing, use =. Under the
                    ' default ANSI_NULLS setting, = against NULL matches no row.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add Where clause to select string.
            If lstParams.Count > 0 Then
                ' Mixed filters join the same way. Example: @OrdersLocationDescription = "Ware%"
                ' and @OrdersLocationActive = True yield "WHERE [OrdersLocationDescription] LIKE
                ' @OrdersLocationDescription AND [OrdersLocationActive] = @OrdersLocationActive".
                strSelectProc &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                ' Pattern values still travel as parameters, so wildcards affect only the match
                ' and never the SQL text.
                oCmd.Parameters.AddRange(aspParams)
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDT As New clsRalbetoDtOrdersLocation
                    oAdapter.Fill(oDT)
                    Return oDT
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Table that match the filter. Sort by sort params.
    Friend Shared  Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDtOrdersLocation
        Try
            ' Create WHERE clause based on filter parameters.
            Dim strSelectProc AS string
            Dim spParam As SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSelectProc = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Use "LIKE" for string values.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add Where clause to select string.
            If lstParams.Count > 0 Then
                strSelectProc &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            ' Add Order By clause to select string.
            strSelectProc &= " ORDER BY " & CheckOrdersLocationOrderBy(strOrderBy)
            ' The string is built in order: SELECT, then the WHERE from the loop, then ORDER BY.
            ' Appending in any other order would produce SQL the server rejects.
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                ' The parameter names must match the placeholders in the WHERE text; any type
                ' mismatch is reported by the server when the query runs.
                oCmd.Parameters.AddRange(aspParams)
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDT As New clsRalbetoDtOrdersLocation
                    oAdapter.Fill(oDT)
                    Return oDT
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Table using PK.
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intOrdersLocationID As Integer) As clsRalbetoDtOrdersLocation
        Try
            ' Create command to select a single record from DB into an SqlDataAdapter based on the primary Key.
            Dim strSelectQuery As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] " & _
                            "WHERE [OrdersLocationID] = @OrdersLocationID"
            Using scmSelect As New SqlCommand(strSelectQuery, scConnection)
                scmSelect.CommandTimeout = 15
                ' Unlike GetDataRow, this overload returns a table even when the ID matches
                ' nothing; the table then has zero rows.
                scmSelect.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
                ' Return DataTable with retrieved record.
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    ' The table is not in a Using here, unlike GetDataRow, because it is the value
                    ' handed back to the caller.
                    Dim dtTable As New clsRalbetoDtOrdersLocation
                    sdaTable.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Table using PK. Sort by passed-in sort expression.
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intOrdersLocationID As Integer) As clsRalbetoDtOrdersLocation
        Try
            ' Create command to select a single record from DB into an SqlDataAdapter based on the primary Key.
            Dim strSelectQuery As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] " & _
                            "WHERE [OrdersLocationID] = @OrdersLocationID ORDER BY " & CheckOrdersLocationOrderBy(strOrderBy)
            ' The sort text was checked while the string above was built, inside the Try, so a
            ' rejected sort is reported like any other failure of this method.
            Using scmSelect As New SqlCommand(strSelectQuery, scConnection)
                scmSelect.CommandTimeout = 15
                ' The ORDER BY text is placed after the parameter placeholder, and only the ID
                ' value is passed as a parameter.
                scmSelect.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
                ' Return DataTable with retrieved record.
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    Dim dtTable As New clsRalbetoDtOrdersLocation
                    ' Fill loads whatever rows match into the new table; the caller should check
                    ' Rows.Count rather than assume a row exists.
                    sdaTable.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataTable: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataSet"

    ' Select Data Set using no filter, no sort.
    Friend Shared  Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsOrdersLocation
        Try
            Dim strSelectProc As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDS As New clsRalbetoDsOrdersLocation
                    ' The name "OrdersLocation" selects the table inside the data set that
                    ' receives the rows. If the set has no table of that name, Fill creates one,
                    ' so the rows land under that name either way.
                    oAdapter.Fill(oDS, "OrdersLocation")
                    Return oDS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Set using no filter, sort by passed-in sort parameter.
    Friend Shared  Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDsOrdersLocation
        Try
            ' The same sort check as in GetDataTableSort applies, and it runs inside the Try.
            Dim strSelectProc As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] ORDER BY " & CheckOrdersLocationOrderBy(strOrderBy)
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDS As New clsRalbetoDsOrdersLocation
                    ' Sorted rows are loaded into the data set's OrdersLocation table in the order
                    ' the server returns them.
                    oAdapter.Fill(oDS, "OrdersLocation")
                    Return oDS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Set using filter, no sort.
    Friend Shared  Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrdersLocation
        Try
            ' Create WHERE clause based on filter parameters.
            Dim strSelectProc AS string
            Dim spParam As SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSelectProc = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The column name comes from the parameter name without its '@', as in the table
                ' overloads, so the same filters work for tables and data sets.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add Where clause to select string.
            If lstParams.Count > 0 Then
                strSelectProc &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                oCmd.Parameters.AddRange(aspParams)
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDS As New clsRalbetoDsOrdersLocation
                    ' Only rows that match every condition go into the OrdersLocation table of the
                    ' new set.
                    oAdapter.Fill(oDS, "OrdersLocation")
                    Return oDS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Set using filter, sort by passed-in sort parameter.
    Friend Shared  Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrdersLocation
        Try
            ' Create WHERE clause based on filter parameters.
            Dim strSelectProc AS string
            Dim spParam As SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSelectProc = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Each condition uses =, so string values must match the column exactly; use
                ' GetDataSetLikeSort for patterns.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Add Where clause to select string.
            If lstParams.Count > 0 Then
                strSelectProc &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            ' Add Order By clause to select string.
            strSelectProc &= " ORDER BY " & CheckOrdersLocationOrderBy(strOrderBy)
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                ' The caller's parameters are attached here; a parameter already held by another
                ' command's collection makes AddRange throw.
                oCmd.Parameters.AddRange(aspParams)
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDS As New clsRalbetoDsOrdersLocation
                    oAdapter.Fill(oDS, "OrdersLocation")
                    Return oDS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Set that match the filter.
    Friend Shared  Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrdersLocation
        Try
            ' Create WHERE clause based on filter parameters.
            Dim strSelectProc AS string
            Dim spParam As SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSelectProc = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Use "LIKE" for string values.
                If TypeOf spParam.Value Is String Then
                    ' As in the table variants, a String value makes its condition a LIKE pattern
                    ' match, whatever the column's type.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values, and Nothing, fall back to equality.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add Where clause to select string.
            If lstParams.Count > 0 Then
                strSelectProc &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                oCmd.Parameters.AddRange(aspParams)
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDS As New clsRalbetoDsOrdersLocation
                    ' The set is created only after the query text is complete, so a failed name
                    ' check or a failed sort check never produces a partly built set.
                    oAdapter.Fill(oDS, "OrdersLocation")
                    Return oDS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Set that match the filter. Sort by passed in sort expression.
    Friend Shared  Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsRalbetoDsOrdersLocation
        Try
            ' Create WHERE clause based on filter parameters.
            Dim strSelectProc AS string
            Dim spParam As SqlParameter
            Dim lstParams As New System.Collections.Generic.List(Of String)
            strSelectProc = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Use "LIKE" for string values.
                If TypeOf spParam.Value Is String Then
                    ' A String value becomes a LIKE condition here as well, so wildcards in it
                    ' take effect before the sort is applied.
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Add Where clause to select string.
            If lstParams.Count > 0 Then
                strSelectProc &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            ' Add Order By clause to select string.
            strSelectProc &= " ORDER BY " & CheckOrdersLocationOrderBy(strOrderBy)
            Using oCmd As New SqlCommand(strSelectProc, scConnection)
                oCmd.CommandTimeout = 15
                ' These parameters serve only the WHERE clause; the ORDER BY text takes no
                ' parameters.
                oCmd.Parameters.AddRange(aspParams)
                Using oAdapter As New SqlDataAdapter(oCmd)
                    Dim oDS As New clsRalbetoDsOrdersLocation
                    oAdapter.Fill(oDS, "OrdersLocation")
                    Return oDS
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

    ' Select Data Set using PK.
    Friend Shared  Function GetDataSet(ByVal scConnection As SqlConnection, ByVal intOrdersLocationID As Integer) As clsRalbetoDsOrdersLocation
        Try
            ' Create command to select a single record from DB into an SqlDataAdapter based on the primary Key.
            Dim strSelectQuery As String = "SELECT [OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive] FROM [OrdersLocation] " & _
                            "WHERE [OrdersLocationID] = @OrdersLocationID"
            Using scmSelect As New SqlCommand(strSelectQuery, scConnection)
                scmSelect.CommandTimeout = 15
                ' The ID is an int parameter, so only the exact key value matches.
                scmSelect.Parameters.AddWithValue("@OrdersLocationID", intOrdersLocationID)
                ' Return DataSet with retrieved record.
                Using sdaTable As New SqlDataAdapter(scmSelect)
                    Dim dsDataSet As New clsRalbetoDsOrdersLocation
                    ' When nothing matches, the set is returned with an empty OrdersLocation table
                    ' rather than Nothing.
                    sdaTable.Fill(dsDataSet, "OrdersLocation")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As System.Exception
            Throw New System.ApplicationException("clsRalbetoDbOrdersLocation.GetDataSet: Error retrieving data from table ""OrdersLocation"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

    ' Allow only column names, brackets, dots, commas and spaces in a sort expression.
    Private Shared Function CheckOrdersLocationOrderBy(ByVal strOrderBy As String) As String
        ' Only column names, each optionally followed by ASC or DESC, separated by commas pass;
        ' semicolons, quotes, dashes, parentheses, '@' and other words are rejected, so the
        ' appended text cannot end the statement, open a comment or name a variable. For example,
        ' "[OrdersLocationDescription] DESC, OrdersLocationID" is accepted.
        If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' The calling Friend methods invoke this check inside their Try blocks, so callers
            ' receive this ArgumentException as the InnerException of an ApplicationException.
            Throw New System.ArgumentException("Invalid character in sort expression: " & strOrderBy)
        End If
        ' Nothing and an empty string leave the rows unsorted.
        Return OrderByTerm(strOrderBy)
    End Function

End Class
