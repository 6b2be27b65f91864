' Reads rows of the PosSaleNotesTemplates table over a caller-supplied SqlConnection and returns
' them as a single row, a typed table or a typed data set. Every method builds one SELECT of the
' two columns, optionally narrows it with a WHERE clause and may append an ORDER BY term from
' OrderByTerm, then lets a SqlDataAdapter fill a new result object. The filter overloads derive
' each column name from a SqlParameter name with its '@' removed and join the conditions with AND,
' while the Like variants use LIKE for string values. The methods share no state, and the
' connection may be passed open or closed because Fill opens and closes it only when it finds it
' closed. Failures other than thread aborts are rethrown as an ApplicationException that keeps the
' original as InnerException.
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsDbPosSaleNotesTemplates

Partial Friend NotInheritable Class clsDbPosSaleNotesTemplates

    ''' <summary>
    ''' Returns the first row matching the given parameters, or Nothing when none match, so callers
    ''' must test for Nothing before reading columns.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDrPosSaleNotesTemplates
        Dim drRow As clsDrPosSaleNotesTemplates

        ' Nothing stays the result when the query returns zero rows; a failed query throws instead
        ' of returning Nothing.
        drRow = Nothing

        Try

            Dim lstFilter As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            For Each spParam As SqlParameter In aspParams
                ' The '@' check runs inside the Try, so this ApplicationException is caught below
                ' and wrapped again, and its text ends up inside the outer "Error retrieving data"
                ' message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string value produces a LIKE test, so wildcards such as % must be in the value
                ' itself. For example, @SaleNotesTemplateText = "Thank%" and @SaleNotesTemplateID
                ' = 5 give WHERE [SaleNotesTemplateText] LIKE @SaleNotesTemplateText AND
                ' [SaleNotesTemplateID] = @SaleNotesTemplateID.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@SaleNotesTemplateText"
                    ' becomes [SaleNotesTemplateText]. The parameter name must therefore equal a
                    ' column name, or the server rejects the query.
                    lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters, or with an empty array, no WHERE clause is added and every row
            ' of the table is read before the first is taken.
            If lstFilter.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached to this command as they are, so
                ' their names must match the placeholders written into the WHERE clause above.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtPosSaleNotesTemplates
                        ' Fill opens a closed connection for the duration of the query and closes
                        ' it again; an already open connection is left open.
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' Only the first row is kept. With no ORDER BY, which of several
                            ' matching rows comes first is up to the server.
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' This catch must stay before the general one, because VB tests Catch clauses in order
            ' and the general clause would otherwise wrap the abort.
            Throw

        Catch ex As Exception
            ' Errors from this method carry the GetDataRow prefix, the same text that the ID
            ' overload below uses.
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataRow: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Looks up one template by its ID and returns Nothing when no row has that ID.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlConnection, intSaleNotesTemplateID As Integer) As clsDrPosSaleNotesTemplates
        Dim drRow As clsDrPosSaleNotesTemplates

        drRow = Nothing

        Try

            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL parameter type from the Integer argument, so the
                ' comparison is integer to integer.
                scCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtPosSaleNotesTemplates
                        sdaAdapter.Fill(dtTable)
                        If dtTable.Rows.Count > 0 Then
                            ' If several rows share the ID, only the first returned is used.
                            drRow = dtTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataRow: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return drRow

    End Function

    ''' <summary>
    ''' Returns every row in server order, as a new typed table with zero or more rows.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtPosSaleNotesTemplates
        Dim dtTable As clsDtPosSaleNotesTemplates
        Dim strSQL As String

        Try

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' dtTable is assigned only here. Any failure before this point throws, so the
                    ' Return below never sees an unassigned table.
                    dtTable = New clsDtPosSaleNotesTemplates
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' The sort text is the first argument here, ahead of the connection, and this pattern holds
    ''' for every Sort overload in this class.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtPosSaleNotesTemplates
        Dim dtTable As clsDtPosSaleNotesTemplates
        Dim strSQL As String

        Try

            ' strOrderBy is inserted as raw SQL text, not as a parameter. It must be a
            ' complete sort list such as "[SaleNotesTemplateText] DESC". An empty string
            ' leaves the rows unsorted.
            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTable = New clsDtPosSaleNotesTemplates
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Filtered read using equality only. Unlike the Like variants, string values here must match
    ''' the column exactly, so '%' in a value is compared literally.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSaleNotesTemplates
        Dim dtTable As clsDtPosSaleNotesTemplates

        Try

            Dim lstFilter As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @SaleNotesTemplateID = 5 yields WHERE [SaleNotesTemplateID] =
                ' @SaleNotesTemplateID, and each further parameter adds another condition joined
                ' with AND.
                lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTable = New clsDtPosSaleNotesTemplates
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Combines the equality filter with a sort. It builds the WHERE clause first because SQL
    ''' requires ORDER BY to come after it.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSaleNotesTemplates
        Dim dtTable As clsDtPosSaleNotesTemplates

        Try

            Dim lstFilter As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            ' OrderByTerm's result is appended after the filter, so its text reaches the server as
            ' SQL and is not passed as a parameter.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTable = New clsDtPosSaleNotesTemplates
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Like GetDataRowLike but keeps every matching row. String values use LIKE and all other
    ''' values use =.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSaleNotesTemplates
        Dim dtTable As clsDtPosSaleNotesTemplates

        Try

            Dim lstFilter As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A DBNull or Nothing value is not a String, so it takes the = branch. Under SQL
                ' Server's default ANSI_NULLS setting, a comparison with NULL matches no rows.
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTable = New clsDtPosSaleNotesTemplates
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Pattern filter plus sort. Rows come back in the order set by the ORDER BY term, after the
    ''' LIKE and = conditions have narrowed them.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDtPosSaleNotesTemplates
        Dim dtTable As clsDtPosSaleNotesTemplates

        Try

            Dim lstFilter As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            ' The ORDER BY term is added after the whole WHERE clause is assembled. Moving this
            ' line into or before the loop would produce invalid SQL.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTable = New clsDtPosSaleNotesTemplates
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Same query as the GetDataRow ID overload, but it returns the whole table, which has zero
    ''' rows when the ID is absent.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlConnection, intSaleNotesTemplateID As Integer) As clsDtPosSaleNotesTemplates
        Dim dtTable As clsDtPosSaleNotesTemplates

        Try

            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTable = New clsDtPosSaleNotesTemplates
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Filters by ID and then sorts. The ORDER BY term follows the fixed WHERE text, so it can name
    ''' any column of the table.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, intSaleNotesTemplateID As Integer) As clsDtPosSaleNotesTemplates
        Dim dtTable As clsDtPosSaleNotesTemplates

        Try

            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID" &
                " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtTable = New clsDtPosSaleNotesTemplates
                    sdaAdapter.Fill(dtTable)
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dtTable

    End Function

    ''' <summary>
    ''' Returns a new typed data set holding every row of the table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsPosSaleNotesTemplates
        Dim dsSet As clsDsPosSaleNotesTemplates
        Dim strSQL As String

        Try

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsSet = New clsDsPosSaleNotesTemplates
                    ' Fill puts the rows into the data set table named "PosSaleNotesTemplates". If
                    ' the data set has no table by that name, Fill adds one, so the name must
                    ' match the typed table for the rows to land there.
                    sdaAdapter.Fill(dsSet, "PosSaleNotesTemplates")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dsSet

    End Function

    ''' <summary>
    ''' Unfiltered data set read with the caller's sort appended to the SQL.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsPosSaleNotesTemplates
        Dim dsSet As clsDsPosSaleNotesTemplates
        Dim strSQL As String

        Try

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates] ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsSet = New clsDsPosSaleNotesTemplates
                    sdaAdapter.Fill(dsSet, "PosSaleNotesTemplates")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dsSet

    End Function

    ''' <summary>
    ''' Equality-filtered data set read. Each parameter name, less its '@', must be a column of
    ''' PosSaleNotesTemplates.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
        Dim dsSet As clsDsPosSaleNotesTemplates

        Try

            Dim lstFilter As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values are compared with = here, not LIKE; use GetDataSetLike for pattern
                ' matching.
                lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsSet = New clsDsPosSaleNotesTemplates
                    sdaAdapter.Fill(dsSet, "PosSaleNotesTemplates")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dsSet

    End Function

    ''' <summary>
    ''' Equality filter plus sort, returned in a data set. As in the other Sort methods, the WHERE
    ''' clause is built before the ORDER BY term is appended.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
        Dim dsSet As clsDsPosSaleNotesTemplates

        Try

            Dim lstFilter As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstFilter.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            ' The sort term is fixed once the filter loop has run. An invalid term fails at
            ' execution and surfaces as the wrapped ApplicationException.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsSet = New clsDsPosSaleNotesTemplates
                    sdaAdapter.Fill(dsSet, "PosSaleNotesTemplates")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dsSet

    End Function

    ''' <summary>
    ''' Pattern-filtered data set read. Only values whose runtime type is String get LIKE, so a
    ''' number passed as text also uses LIKE.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosSaleNotesTemplates
        Dim dsSet As clsDsPosSaleNotesTemplates

        Try

            Dim lstFilter As New List(Of String)
            Dim strSQL As String

            strSQL = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @SaleNotesTemplateText = "%note%" matches any text containing
                ' "note", while an Integer value for @SaleNotesTemplateID still uses =.
                If TypeOf spParam.Value Is String Then
                    lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFilter.Add("[" & spParam.ParameterName.Trim({"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstFilter.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFilter.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dsSet = New clsDsPosSaleNotesTemplates
                    sdaAdapter.Fill(dsSet, "PosSaleNotesTemplates")
                End Using
            End Using


        Catch ex As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            ' The data set methods share the GetDataSet prefix in their error text.
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: " &
                                           "Error retrieving data from table ""PosSaleNotesTemplates"": " & ex.Message, ex)

        End Try

        Return dsSet

    End Function

End Class
