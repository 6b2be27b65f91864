' Reads rows of the DiscountReason table over a SqlConnection supplied by the caller and returns
' them as a single row, a typed table or a typed data set. Every method builds one SELECT of the
' same three columns. It then optionally adds a WHERE clause, built from an ID or from the
' caller's SqlParameters, and an ORDER BY from OrderByTerm. A SqlDataAdapter then fills a fresh
' result object. Nothing here opens or closes the connection explicitly: Fill opens a closed
' connection only for the call and leaves an open one open. Errors other than a thread abort come
' back as an ApplicationException that wraps the original.
Partial Friend NotInheritable Class clsDbDiscountReason

#Region "fldDiscountResonActive"
    'DataObject version: 2.9.0.0
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDiscountResonID As Long) As clsDrDiscountReason
        ' Stays Nothing when no row has the ID, so callers must test for Nothing instead of
        ' expecting an exception for a missing record.
        Dim drDiscountReason As clsDrDiscountReason = Nothing
        Try
            Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' This is the number of seconds the server may take before the command fails. A
                ' timeout reaches the caller as the wrapped ApplicationException below.
                scmCommand.CommandTimeout = 30
                ' The ID travels as a parameter, not as SQL text. AddWithValue infers the SQL type
                ' from the Long argument, so the value is sent as bigint.
                scmCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' The table is disposed when this block ends, but the row taken from it stays
                    ' referenced by drDiscountReason and is what the method returns.
                    Using ptDiscountReason As New clsDtDiscountReason
                        ' Fill opens scConnection if it is closed and closes it again afterwards.
                        ' A connection that was already open is left open.
                        sdaAdapter.Fill(ptDiscountReason)
                        ' When several rows match, only the first row Fill produced is returned
                        ' and the rest are ignored.
                        If ptDiscountReason.Rows.Count > 0 Then
                            drDiscountReason = ptDiscountReason.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not wrapped and passed off as a data
            ' access error by the general handler below.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so the server or connection detail
            ' stays available to whoever catches this.
            Throw New ApplicationException("clsDbDiscountReason.GetDataRow: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return drDiscountReason
    End Function
    ''' <summary>
    ''' Returns every row of the table, unfiltered and in whatever order the server delivers them.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection) As clsDtDiscountReason
        Dim ptDiscountReason As clsDtDiscountReason
        Try
            Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' A new table is created on each call, so separate callers never share or
                    ' overwrite each other's results.
                    ptDiscountReason = New clsDtDiscountReason
                    sdaAdapter.Fill(ptDiscountReason)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return ptDiscountReason
    End Function
    ''' <summary>
    ''' strOrderBy is inserted into the SQL text exactly as given, so it must be a valid ORDER BY
    ''' list such as "[fldDiscountResonDescription] DESC". An empty string leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDtDiscountReason
        Dim ptDiscountReason As clsDtDiscountReason
        Try
            ' The text returned by OrderByTerm is appended directly after ORDER BY. It therefore
            ' becomes part of the SQL statement itself rather than a bound parameter.
            Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] ORDER BY " + OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ptDiscountReason = New clsDtDiscountReason
                    sdaAdapter.Fill(ptDiscountReason)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return ptDiscountReason
    End Function
    ''' <summary>
    ''' Builds an equality filter from the caller's parameters. Each parameter name, without its @,
    ''' serves as the column name, and all conditions are joined with AND.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtDiscountReason
        Dim ptDiscountReason As clsDtDiscountReason
        Try
            Dim strSQL As String
            Dim aspThisParam As SqlClient.SqlParameter
            ' Holds one condition per parameter. When no parameters are passed it stays empty, no
            ' WHERE is added and the whole table is returned.
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each aspThisParam In aspParams
                ' The leading @ is required because the same name is written into the SQL text as
                ' the placeholder. A Nothing entry in aspParams fails here and comes back wrapped
                ' by the handler below.
                If Not aspThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspThisParam.ParameterName)
                End If
                ' Trim strips @ from both ends of the name. For example, "@fldDiscountResonActive"
                ' becomes "[fldDiscountResonActive] = @fldDiscountResonActive".
                lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] = " + aspThisParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' Example: parameters @fldDiscountResonID and @fldDiscountResonActive give " WHERE
                ' [fldDiscountResonID] = @fldDiscountResonID AND [fldDiscountResonActive] =
                ' @fldDiscountResonActive".
                strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached to the command. Their values
                ' and types are bound unchanged to the placeholders written into the WHERE clause
                ' above.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ptDiscountReason = New clsDtDiscountReason
                    sdaAdapter.Fill(ptDiscountReason)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return ptDiscountReason
    End Function
    ''' <summary>
    ''' Filters the same way as the parameter overload of GetDataTable, then places the ORDER BY
    ''' clause after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtDiscountReason
        Dim ptDiscountReason As clsDtDiscountReason
        Try
            Dim strSQL As String
            Dim aspThisParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each aspThisParam In aspParams
                If Not aspThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspThisParam.ParameterName)
                End If
                lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] = " + aspThisParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
            End If
            ' Appended last because SQL requires ORDER BY to follow WHERE. With no parameters the
            ' statement is just the SELECT followed by ORDER BY.
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ptDiscountReason = New clsDtDiscountReason
                    sdaAdapter.Fill(ptDiscountReason)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return ptDiscountReason
    End Function
    ''' <summary>
    ''' Works like the parameter overload of GetDataTable, except that parameters with string values
    ''' are compared with LIKE. The caller therefore puts any wildcards, such as % or _, inside the
    ''' value.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtDiscountReason
        Dim ptDiscountReason As clsDtDiscountReason
        Try
            Dim strSQL As String
            Dim aspThisParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each aspThisParam In aspParams
                If Not aspThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspThisParam.ParameterName)
                End If
                ' Only the runtime type of Value decides the operator. Numbers, booleans, and
                ' Nothing or DBNull values all take the equality branch.
                If TypeOf aspThisParam.Value Is String Then
                    ' Example: @fldDiscountResonDescription set to "Staff%" yields
                    ' "[fldDiscountResonDescription] LIKE @fldDiscountResonDescription", which
                    ' matches every description starting with Staff. A value with no wildcard
                    ' characters matches just that text.
                    lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] LIKE " + aspThisParam.ParameterName)
                Else
                    lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] = " + aspThisParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' Strings keep their wildcard characters as sent, because the value is bound as a
                ' parameter and only the operator in the SQL text changes.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ptDiscountReason = New clsDtDiscountReason
                    sdaAdapter.Fill(ptDiscountReason)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return ptDiscountReason
    End Function
    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the trailing ORDER BY of the sort
    ''' variants.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtDiscountReason
        Dim ptDiscountReason As clsDtDiscountReason
        Try
            Dim strSQL As String
            Dim aspThisParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each aspThisParam In aspParams
                If Not aspThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspThisParam.ParameterName)
                End If
                ' Chooses between LIKE and = per parameter, exactly as GetDataTableLike does, so a
                ' call can mix pattern and exact conditions.
                If TypeOf aspThisParam.Value Is String Then
                    lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] LIKE " + aspThisParam.ParameterName)
                Else
                    lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] = " + aspThisParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
            End If
            ' Added after any WHERE clause, as in the other sort variants.
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ptDiscountReason = New clsDtDiscountReason
                    sdaAdapter.Fill(ptDiscountReason)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return ptDiscountReason
    End Function
    ''' <summary>
    ''' Returns a table rather than a single row. When the ID is absent the table has zero rows,
    ''' whereas GetDataRow returns Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDiscountResonID As Long) As clsDtDiscountReason
        Dim ptDiscountReason As clsDtDiscountReason
        Try
            Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ptDiscountReason = New clsDtDiscountReason
                    sdaAdapter.Fill(ptDiscountReason)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return ptDiscountReason
    End Function
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDiscountResonID As Long) As clsDtDiscountReason
        Dim ptDiscountReason As clsDtDiscountReason
        Try
            ' The sort only orders the rows that share the one requested ID.
            Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID ORDER BY " + OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ptDiscountReason = New clsDtDiscountReason
                    sdaAdapter.Fill(ptDiscountReason)
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataTable: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return ptDiscountReason
    End Function
    ''' <summary>
    ''' The data set variants repeat the table queries, but Fill writes into a new
    ''' clsDsDiscountReason instead of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsDiscountReason
        Dim dsDiscountReason As clsDsDiscountReason
        Try
            Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    dsDiscountReason = New clsDsDiscountReason
                    ' Rows go into the set's table named "DiscountReason". Given a different name,
                    ' Fill would add a separate table to the set instead.
                    sdaAdapter.Fill(dsDiscountReason, "DiscountReason")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return dsDiscountReason
    End Function
    ''' <summary>
    ''' Returns the whole table, sorted by the OrderByTerm text, inside a new data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsDiscountReason
        Dim dsDiscountReason As clsDsDiscountReason
        Try
            Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] ORDER BY " + OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    dsDiscountReason = New clsDsDiscountReason
                    sdaAdapter.Fill(dsDiscountReason, "DiscountReason")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return dsDiscountReason
    End Function
    ''' <summary>
    ''' Uses the same equality filter built from parameter names as the matching GetDataTable
    ''' overload, with the rows landing in the set's DiscountReason table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsDiscountReason
        Dim dsDiscountReason As clsDsDiscountReason
        Try
            Dim strSQL As String
            Dim aspThisParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each aspThisParam In aspParams
                If Not aspThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspThisParam.ParameterName)
                End If
                ' The column name is again the parameter name with its @ stripped, joined to the
                ' other conditions with AND.
                lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] = " + aspThisParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                ' With no parameters this is skipped and the set receives every row of the table.
                strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    dsDiscountReason = New clsDsDiscountReason
                    sdaAdapter.Fill(dsDiscountReason, "DiscountReason")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return dsDiscountReason
    End Function
    ''' <summary>
    ''' Filters by equality on the parameters, then sorts, and returns the result as a data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsDiscountReason
        Dim dsDiscountReason As clsDsDiscountReason
        Try
            Dim strSQL As String
            Dim aspThisParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each aspThisParam In aspParams
                If Not aspThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspThisParam.ParameterName)
                End If
                lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] = " + aspThisParam.ParameterName)
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause, which SQL requires.
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    dsDiscountReason = New clsDsDiscountReason
                    sdaAdapter.Fill(dsDiscountReason, "DiscountReason")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return dsDiscountReason
    End Function
    ''' <summary>
    ''' Applies the LIKE-or-equality filtering of GetDataTableLike and fills a data set instead of a
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsDiscountReason
        Dim dsDiscountReason As clsDsDiscountReason
        Try
            Dim strSQL As String
            Dim aspThisParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each aspThisParam In aspParams
                If Not aspThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspThisParam.ParameterName)
                End If
                ' A string value selects LIKE, so the caller controls matching through the
                ' wildcards inside that value.
                If TypeOf aspThisParam.Value Is String Then
                    lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] LIKE " + aspThisParam.ParameterName)
                Else
                    lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] = " + aspThisParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    dsDiscountReason = New clsDsDiscountReason
                    sdaAdapter.Fill(dsDiscountReason, "DiscountReason")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return dsDiscountReason
    End Function
    ''' <summary>
    ''' Applies LIKE filtering and sorting together, with the result placed in a data set.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDsDiscountReason
        Dim dsDiscountReason As clsDsDiscountReason
        Try
            Dim strSQL As String
            Dim aspThisParam As SqlClient.SqlParameter
            Dim lstWhere As New List(Of String)
            strSQL = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason]"
            For Each aspThisParam In aspParams
                If Not aspThisParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + aspThisParam.ParameterName)
                End If
                If TypeOf aspThisParam.Value Is String Then
                    lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] LIKE " + aspThisParam.ParameterName)
                Else
                    lstWhere.Add("[" + aspThisParam.ParameterName.Trim("@"c) + "] = " + aspThisParam.ParameterName)
                End If
            Next
            If lstWhere.Count > 0 Then
                strSQL += " WHERE " + Join(lstWhere.ToArray, " AND ")
            End If
            ' Appended after the WHERE clause.
            strSQL += " ORDER BY " + OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                ' These are the caller's SqlParameter objects, attached unchanged so their values
                ' bind to the placeholders built in the loop.
                scmCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    dsDiscountReason = New clsDsDiscountReason
                    sdaAdapter.Fill(dsDiscountReason, "DiscountReason")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return dsDiscountReason
    End Function
    ''' <summary>
    ''' Looks up one ID into a data set. When no row has that ID, the set's DiscountReason table is
    ''' empty rather than the result being Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDiscountResonID As Long) As clsDsDiscountReason
        Dim dsDiscountReason As clsDsDiscountReason
        Try
            Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID"
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    dsDiscountReason = New clsDsDiscountReason
                    sdaAdapter.Fill(dsDiscountReason, "DiscountReason")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return dsDiscountReason
    End Function
    ''' <summary>
    ''' Sorts only the rows matching the single requested ID, then returns them in a data set.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldDiscountResonID As Long) As clsDsDiscountReason
        Dim dsDiscountReason As clsDsDiscountReason
        Try
            Dim strSQL As String = "SELECT [fldDiscountResonID], [fldDiscountResonDescription], [fldDiscountResonActive] FROM [DiscountReason] WHERE [fldDiscountResonID] = @fldDiscountResonID ORDER BY " + OrderByTerm(strOrderBy)
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddWithValue("@fldDiscountResonID", lngfldDiscountResonID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    dsDiscountReason = New clsDsDiscountReason
                    sdaAdapter.Fill(dsDiscountReason, "DiscountReason")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbDiscountReason.GetDataSet: Error retrieving data from table ""DiscountReason"": " + ex.Message, ex)
        End Try
        Return dsDiscountReason
    End Function
#End Region


End Class
