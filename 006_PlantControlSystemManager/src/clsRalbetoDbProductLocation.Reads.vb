' Reads rows of the ProductLocation table, always the same three columns, and returns them as a
' typed DataSet, a typed DataTable or a single typed row. Each method runs its SQL through a
' SqlCommand with a 15-second timeout and fills the result with a SqlDataAdapter. Filters come
' from an ID argument or from SqlParameters whose names double as column names, and sort strings
' pass through CheckedOrderBy before being concatenated in. The DataSet and DataTable readers own
' their connection; the GetDataRow family uses one the caller passes. Failures other than a thread
' abort are rethrown as a wrapping ApplicationException.
Partial Friend NotInheritable Class clsRalbetoDbProductLocation

#Region "GetDataTableSort"

    ''' <summary>
    ''' Returns a typed DataTable holding the rows whose ProductLocationID equals the argument,
    ''' sorted by the caller's order text. If no row matches, the table comes back empty rather than
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intProductLocationID As Integer) As clsRalbetoDtProductLocation
        Try
            ' The ID travels as a parameter, but the ORDER BY text can only be concatenated, so it
            ' goes through CheckedOrderBy first. Its ApplicationException is raised inside this
            ' Try, so the general Catch below wraps it a second time.
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] WHERE [ProductLocationID] = @ProductLocationID ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened before Fill, and Fill leaves an already open connection
                ' open, so the explicit Close further down is what ends it on success.
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    ' The timeout is in seconds; a query running longer than 15 seconds fails and
                    ' surfaces through the wrapping Catch.
                    cmdCommand.CommandTimeout = 15
                    ' AddWithValue takes its SQL type from the Integer argument, so the comparison
                    ' is made against an int parameter.
                    cmdCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim dt As clsRalbetoDtProductLocation = New clsRalbetoDtProductLocation
                        ' Filling a DataTable directly, with no table name, puts the rows straight
                        ' into this typed table.
                        sdaAdapter.Fill(dt)
                        ' The result is set through the function name; it is only reached when
                        ' Fill succeeds, because every failure leaves through a Throw.
                        GetDataTableSort = dt
                    End Using
                End Using
                ' If anything above throws, this Close is skipped, but the enclosing Using still
                ' disposes the connection.
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            ' Listed before the general Catch so a thread abort passes through unchanged instead
            ' of being wrapped.
            Throw
        Catch eX As Exception
            ' Any other error, including an invalid sort order, becomes an ApplicationException
            ' whose message adds the table name and whose InnerException keeps the original error.
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataTable: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

#End Region

#Region "CheckedOrderBy"

    ''' <summary>
    ''' Guards the ORDER BY text that the sorting readers concatenate into SQL, since a sort order
    ''' cannot be sent as a parameter. It either returns the text unchanged or throws.
    ''' </summary>
    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' Null or empty text gives a term that leaves the rows unsorted.
        If String.IsNullOrEmpty(strOrderBy) Then Return "(SELECT NULL)"
        ' Each comma-separated term is checked on its own. An empty term, as in "A,,B" or a
        ' trailing comma, matches nothing and fails.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' A term may be a bare name of letters, digits and underscores, or a bracketed name
            ' that may also hold spaces, optionally followed by a dot and a second such name, then
            ' optionally ASC or DESC in any case. For example, "[ProductLocationDescription] desc"
            ' and "p.ProductLocationID" pass, while "ProductLocationID;" or "ProductLocationID ASC
            ' DESC" fail.
            If Not Text.RegularExpressions.Regex.IsMatch(strTerm, "^\s*(\[[A-Za-z0-9_ ]+\]|[A-Za-z0-9_]+)(\.(\[[A-Za-z0-9_ ]+\]|[A-Za-z0-9_]+))?(\s+(ASC|DESC))?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' The message carries the whole input, not only the failing term.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' The text is returned exactly as given, spacing and case included; the check only accepts
        ' or rejects it.
        Return strOrderBy
    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Returns every row of the table, unfiltered and unsorted, in a new typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsProductLocation
        Try
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        ' Naming the target "ProductLocation" makes Fill load the rows into the
                        ' DataSet table of that name.
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetDataSet = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row of the table, ordered by the validated sort text, in a new typed DataSet.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsProductLocation
        Try
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetDataSetSort = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows matching all supplied parameters with equality tests. Each parameter's
    ''' name, minus its "@", is taken as the column to compare.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductLocation
        Try
            Dim lstFields As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                ' The "@" prefix is required because the name is used twice: as the placeholder in
                ' the SQL and, stripped, as the column name.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes "@" from both ends of the name. For example, a parameter
                ' "@ProductLocationActive" set to True yields "[ProductLocationActive] =
                ' @ProductLocationActive"; adding "@ProductLocationID" joins a second test with
                ' AND.
                lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and every row is returned.
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    ' The caller's own SqlParameter objects are added to this command. ADO.NET
                    ' lets a parameter belong to only one collection at a time, so each call needs
                    ' its own parameter objects.
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetDataSet = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Same filtering as the parameterised GetDataSet, with the validated sort text appended after
    ''' the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductLocation
        Try
            Dim lstFields As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            ' ORDER BY must follow WHERE, so it is appended only after the filter has been built;
            ' with no parameters it directly follows FROM.
            strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetDataSetSort = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Like the parameterised GetDataSet, except that string values are matched with LIKE, so the
    ''' caller supplies any wildcards in the value.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductLocation
        Try
            Dim lstFields As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The operator is chosen by the value's runtime type. For example,
                ' "@ProductLocationDescription" set to "Bay%" gives "[ProductLocationDescription]
                ' LIKE @ProductLocationDescription" and matches descriptions starting with "Bay",
                ' while "@ProductLocationActive" set to True gives an equality test.
                If TypeOf spParam.Value Is String Then
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetDataSetLike = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the validated sort order appended after
    ''' the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductLocation
        Try
            Dim lstFields As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            ' Sort text is checked only after the parameter loop, so a bad parameter name is
            ' reported before a bad sort order.
            strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetDataSetLikeSort = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows whose ProductLocationID equals the argument in a new typed DataSet; an
    ''' unknown ID gives an empty table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intProductLocationID As Integer) As clsRalbetoDsProductLocation
        Try
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] WHERE [ProductLocationID] = @ProductLocationID"
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetDataSet = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Same ID filter as GetDataSet(Integer), with the validated sort text appended after it.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intProductLocationID As Integer) As clsRalbetoDsProductLocation
        Try
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] WHERE [ProductLocationID] = @ProductLocationID ORDER BY " & CheckedOrderBy(strOrderBy)
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetDataSetSort = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataSet: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Runs the same ID query as GetDataSet(Integer) and returns a typed DataSet, not a single row.
    ''' Callers read the row from its ProductLocation table, which is empty when no row has that ID.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intProductLocationID As Integer) As clsRalbetoDsProductLocation
        Try
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation] WHERE [ProductLocationID] = @ProductLocationID"
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddWithValue("@ProductLocationID", intProductLocationID)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetRecord = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same equality filter from parameter names as the parameterised GetDataSet; only
    ''' its error message names GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductLocation
        Try
            Dim lstFields As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetRecord = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Builds the same filter as GetDataSetLike: LIKE for string values, equality for all others.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsProductLocation
        Try
            Dim lstFields As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            Using scConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                    cmdCommand.CommandTimeout = 15
                    cmdCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                        Dim ds As clsRalbetoDsProductLocation = New clsRalbetoDsProductLocation
                        sdaAdapter.Fill(ds, "ProductLocation")
                        GetRecordLike = ds
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetRecord: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. It uses the
    ''' caller's connection and never opens or closes it itself; Fill opens a closed connection for
    ''' the query and closes it again afterwards.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection) As clsRalbetoDrProductLocation
        ' Starting from Nothing means an empty result returns Nothing and not a missing value.
        GetDataRow = Nothing
        Try
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 15
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                    ' The typed table is local to this call; only the chosen row leaves it.
                    Using dt As clsRalbetoDtProductLocation = New clsRalbetoDtProductLocation
                        sdaAdapter.Fill(dt)
                        ' With no ORDER BY, which row comes first is up to the server.
                        If dt.Rows.Count > 0 Then GetDataRow = dt.Rows.Item(0)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Applies the equality filter built from parameter names on the caller's connection and
    ''' returns the first matching row, or Nothing when none match. With no parameters it behaves
    ''' like GetDataRow(connection).
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductLocation
        GetDataRow = Nothing
        Try
            Dim lstFields As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                    Using dt As clsRalbetoDtProductLocation = New clsRalbetoDtProductLocation
                        sdaAdapter.Fill(dt)
                        ' When several rows match, the others are dropped, and with no ORDER BY
                        ' the row kept is whichever the server returns first.
                        If dt.Rows.Count > 0 Then GetDataRow = dt.Rows.Item(0)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

    ''' <summary>
    ''' Applies the LIKE filter for string values and equality for others on the caller's
    ''' connection, and returns the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDrProductLocation
        GetDataRowLike = Nothing
        Try
            Dim lstFields As New Generic.List(Of String)
            Dim strSQL As String = "SELECT [ProductLocationID], [ProductLocationDescription], [ProductLocationActive] FROM [ProductLocation]"
            Dim spParam As SqlClient.SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray(), " AND ")
            End If
            Using cmdCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdCommand.CommandTimeout = 15
                cmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdCommand)
                    Using dt As clsRalbetoDtProductLocation = New clsRalbetoDtProductLocation
                        sdaAdapter.Fill(dt)
                        ' A pattern such as "B%" can match many rows; only the first returned is
                        ' kept, and the rest are dropped with the local table.
                        If dt.Rows.Count > 0 Then GetDataRowLike = dt.Rows.Item(0)
                    End Using
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException("clsRalbetoDbProductLocation.GetDataRow: Error retrieving data from table ""ProductLocation"": " & eX.Message, eX)
        End Try
    End Function

#End Region

End Class
