' Reads rows of the GoodsDespatchedDetails table into typed DataTable, DataSet and DataRow
' objects, using ADO.NET commands on a SqlConnection the caller supplies. Each reader selects the
' same six columns. It may narrow them by the ID and product-code pair, or by SqlParameters the
' caller builds and that match exactly or with LIKE, and it may sort them; it then fills a new
' typed container with a SqlDataAdapter and returns it. Parameter names and ORDER BY text are
' checked against the shared astrColumns list, through IsColumnName and CheckOrderBy, before any
' of that text is joined into the SQL. Each reader turns a failure into an ApplicationException
' that names the method, and this includes its own validation errors, but lets a
' ThreadAbortException pass unchanged. Only GetDataRow takes a SqlTransaction.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsDespatchedDetails

    ' @Codegen.SubTemplateName clsDtGoodsDespatchedDetails.GetDataTable.vb
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                           ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDtGoodsDespatchedDetails
        ' Fetches the rows whose ID and product code both equal the arguments and fills a typed
        ' DataTable directly rather than a DataSet. When nothing matches, the result is an empty
        ' table, not Nothing. The command is given no transaction, so SqlCommand will refuse to
        ' run it on a connection that has a pending local transaction; GetDataRow is the reader
        ' here that accepts one.
        Try
            Using cmdSelect As New SqlCommand( _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails] " & _
                "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode", scConnection)

                ' Thirty seconds is the SqlCommand default, set here explicitly; every reader in
                ' this class uses the same limit before a slow query fails with a timeout that the
                ' Catch below wraps.
                cmdSelect.CommandTimeout = 30
                ' The key values go to the server as parameters, so the product code text never
                ' becomes part of the SQL. AddWithValue takes the SQL type from the .NET value, a
                ' bigint for the Long and an nvarchar for the String.
                cmdSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                ' Fill opens the connection if it is closed and closes it again afterwards, but
                ' leaves an already open connection open. Callers may therefore pass either state
                ' and will get back the state they passed.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsDtGoodsDespatchedDetails
                    ' Fill the dataset.
                    daAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown untouched so that an aborting thread keeps its own exception type instead
            ' of being wrapped by the general handler below.
            Throw
        Catch ex As Exception
            ' Any other failure, such as an SQL error, a timeout or a closed connection that
            ' cannot open, becomes an ApplicationException whose text names the method and the
            ' table and which keeps the original as InnerException.
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same keyed lookup as GetDataTable and orders the result by strOrderBy. CheckOrderBy
    ''' runs while the command text is being built, inside the Try, so an invalid or empty order
    ''' string fails before any database call and reaches the caller wrapped in the
    ''' ApplicationException below.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                           ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDtGoodsDespatchedDetails
        Try
            Using cmdSelect As New SqlCommand( _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails] " & _
                "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode ORDER BY " & CheckOrderBy(strOrderBy), scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dt As New clsDtGoodsDespatchedDetails
                    ' Fill the dataset.
                    daAdapter.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataTable: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ' @Codegen.SubTemplateName clsDsGoodsDespatchedDetails.GetDataSet.vb
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsGoodsDespatchedDetails
        ' Reads the whole table, with no filter, into a new typed DataSet; an empty table gives a
        ' DataSet with no rows.
        Try
            Using cmdSelect As New SqlCommand( _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails]", scConnection)

                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    ' Passing the table name sends the rows to the dataset's
                    ' "GoodsDespatchedDetails" table, and Fill creates a table of that name if the
                    ' dataset has none.
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the whole table sorted by strOrderBy. For example, "fldProductCode DESC,
    ''' fldGoodsDespatchedQty" is appended as given, while a name outside astrColumns, such as
    ''' "fldWeight", makes CheckOrderBy throw before the query runs.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsGoodsDespatchedDetails
        Try
            Using cmdSelect As New SqlCommand( _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails] ORDER BY " & CheckOrderBy(strOrderBy), scConnection)

                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ' @Codegen.SubTemplateName clsDsGoodsDespatchedDetails.GetDataSetByAsp.vb
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails
        ' Turns each caller parameter into one equality test and joins the tests with AND. For
        ' example, @fldGoodsDespatchedID = 12 and @fldProductCode = "AB1" give WHERE
        ' [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode. A
        ' call with no parameters adds no WHERE and returns every row.
        Try
            Dim asp As SqlParameter
            Dim alsConstraints As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails]"
            ' Iterate through all the parameters and construct a WHERE clause from them.
            For Each asp In aspParams
                ' The parameter name is itself written into the SQL text, so it must begin with
                ' '@' and the rest of it must be a listed column; anything else throws before the
                ' command exists.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' The check ignores case, so @FLDPRODUCTCODE is accepted and goes into the
                ' brackets spelt the way the caller wrote it.
                If Not IsColumnName(asp.ParameterName.Substring(1)) Then
                    Throw New System.ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If
                ' Trim strips the leading '@' to give the bracketed column name, while the
                ' placeholder keeps the full name so that it binds to the same SqlParameter once
                ' AddRange adds it.
                alsConstraints.Add(String.Concat("[", asp.ParameterName.Trim(New Char() {"@"c}), "] = ", asp.ParameterName))
            Next
            If alsConstraints.Count > 0 Then
                ' Constraints are joined only when there is at least one, so an empty parameter
                ' list never leaves a bare WHERE.
                strSQL &= " WHERE " & Join(alsConstraints.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, so the types, sizes and
                ' values the caller set are the ones sent to the server.
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters like the parameter-based GetDataSet and then appends the validated ORDER BY after
    ''' the WHERE clause, which is the order SQL requires. With no parameters, it sorts the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails
        Try
            Dim asp As SqlParameter
            Dim alsConstraints As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails]"
            ' Iterate through all the parameters and construct a WHERE clause from them.
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                If Not IsColumnName(asp.ParameterName.Substring(1)) Then
                    Throw New System.ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If
                alsConstraints.Add(String.Concat("[", asp.ParameterName.Trim(New Char() {"@"c}), "] = ", asp.ParameterName))
            Next
            If alsConstraints.Count > 0 Then
                strSQL &= " WHERE " & Join(alsConstraints.ToArray(), " AND ")
            End If
            ' The sort text is checked only after every parameter name has passed, so a bad
            ' parameter is reported before a bad sort.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails
        Try
            Dim asp As SqlParameter
            Dim alsConstraints As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails]"
            ' Iterate through all the parameters and construct a WHERE clause from them.
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                If Not IsColumnName(asp.ParameterName.Substring(1)) Then
                    Throw New System.ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not the parameter's SqlDbType. A
                ' Value of Nothing, or any non-String value, takes the '=' branch.
                If TypeOf asp.Value Is String Then
                    alsConstraints.Add(String.Concat("[", asp.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", asp.ParameterName))
                Else
                    alsConstraints.Add(String.Concat("[", asp.ParameterName.Trim(New Char() {"@"c}), "] = ", asp.ParameterName))
                End If
            Next
            If alsConstraints.Count > 0 Then
                strSQL &= " WHERE " & Join(alsConstraints.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataSetLike with the validated ORDER BY of GetDataSetSort.
    ''' The sort clause is added after the WHERE clause and is checked only once all parameter names
    ''' have passed.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails
        Try
            Dim asp As SqlParameter
            Dim alsConstraints As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails]"
            ' Iterate through all the parameters and construct a WHERE clause from them.
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                If Not IsColumnName(asp.ParameterName.Substring(1)) Then
                    Throw New System.ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If
                If TypeOf asp.Value Is String Then
                    alsConstraints.Add(String.Concat("[", asp.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", asp.ParameterName))
                Else
                    alsConstraints.Add(String.Concat("[", asp.ParameterName.Trim(New Char() {"@"c}), "] = ", asp.ParameterName))
                End If
            Next
            If alsConstraints.Count > 0 Then
                strSQL &= " WHERE " & Join(alsConstraints.ToArray(), " AND ")
            End If
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ' @Codegen.SubTemplateName clsDsGoodsDespatchedDetails.GetDataSetByPk.vb
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                           ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDsGoodsDespatchedDetails
        ' Runs the same lookup on both the ID and the product code as GetDataTable, but returns
        ' the rows in the "GoodsDespatchedDetails" table of a typed DataSet; no match leaves that
        ' table empty.
        Try
            Using cmdSelect As New SqlCommand( _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails] " & _
                "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode", scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the keyed DataSet lookup with the rows sorted by strOrderBy, which CheckOrderBy
    ''' validates while the command text is built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, _
                           ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDsGoodsDespatchedDetails
        Try
            Using cmdSelect As New SqlCommand( _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails] " & _
                "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode ORDER BY " & CheckOrderBy(strOrderBy), scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataSet: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query and fill as the key-based GetDataSet; only the method name in the error
    ''' message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                              ByVal lngfldGoodsDespatchedID As Long, ByVal strfldProductCode As String) As clsDsGoodsDespatchedDetails
        Try
            Using cmdSelect As New SqlCommand( _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails] " & _
                "WHERE [fldGoodsDespatchedID] = @fldGoodsDespatchedID AND [fldProductCode] = @fldProductCode", scConnection)

                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldGoodsDespatchedID", lngfldGoodsDespatchedID)
                cmdSelect.Parameters.AddWithValue("@fldProductCode", strfldProductCode)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetRecord: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds its WHERE clause exactly as the parameter-based GetDataSet does and returns a
    ''' DataSet. It can therefore hold any number of rows, and with no parameters it holds the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails
        Try
            Dim asp As SqlParameter
            Dim alsConstraints As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails]"
            ' Iterate through all the parameters and construct a WHERE clause from them.
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                If Not IsColumnName(asp.ParameterName.Substring(1)) Then
                    Throw New System.ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If
                alsConstraints.Add(String.Concat("[", asp.ParameterName.Trim(New Char() {"@"c}), "] = ", asp.ParameterName))
            Next
            If alsConstraints.Count > 0 Then
                strSQL &= " WHERE " & Join(alsConstraints.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetRecord: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ' @Codegen.SubTemplateName clsDsGoodsDespatchedDetails.GetRecordLike.vb
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsGoodsDespatchedDetails
        ' Applies the LIKE filtering of GetDataSetLike, with string values as LIKE patterns and
        ' other values as equality, and reports errors under the name GetRecord.
        Try
            Dim asp As SqlParameter
            Dim alsConstraints As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails]"
            ' Iterate through all the parameters and construct a WHERE clause from them.
            For Each asp In aspParams
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                If Not IsColumnName(asp.ParameterName.Substring(1)) Then
                    Throw New System.ApplicationException("Unknown column. Parameter: " & asp.ParameterName)
                End If
                If TypeOf asp.Value Is String Then
                    alsConstraints.Add(String.Concat("[", asp.ParameterName.Trim(New Char() {"@"c}), "] LIKE ", asp.ParameterName))
                Else
                    alsConstraints.Add(String.Concat("[", asp.ParameterName.Trim(New Char() {"@"c}), "] = ", asp.ParameterName))
                End If
            Next
            If alsConstraints.Count > 0 Then
                strSQL &= " WHERE " & Join(alsConstraints.ToArray(), " AND ")
            End If

            Using cmdSelect As New SqlCommand(strSQL, scConnection)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Dim dsDataSet As New clsDsGoodsDespatchedDetails
                    daAdapter.Fill(dsDataSet, "GoodsDespatchedDetails")
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetRecord: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the table on the given connection inside the given transaction, so it can see rows
    ''' that the transaction has written but not yet committed. It returns the first row as
    ''' clsDrGoodsDespatchedDetails. There is no WHERE and no ORDER BY, so the server decides which
    ''' row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow( _
                             ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction) As clsDrGoodsDespatchedDetails
        ' Starts as Nothing, so an empty table returns Nothing instead of throwing.
        Dim drRow As clsDrGoodsDespatchedDetails = Nothing
        Try
            Using cmdSelect As New SqlCommand( _
                "SELECT [fldGoodsDespatchedID], [fldProductCode], [fldGoodsDespatchedType], [fldGoodsDespatchedQty], [fldGoodsDespatchedWeight], [fldGoodsDespatchedItemProcessed] " & _
                "FROM [GoodsDespatchedDetails]", scConnection, stTransaction)

                cmdSelect.CommandTimeout = 30
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    Using dtDataTable As New clsDtGoodsDespatchedDetails
                        daAdapter.Fill(dtDataTable)
                        ' Checking the count first avoids indexing Rows(0) on an empty result.
                        If dtDataTable.Rows.Count > 0 Then
                            drRow = CType(dtDataTable.Rows(0), clsDrGoodsDespatchedDetails)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsDespatchedDetails.GetDataRow: Error retrieving data from table ""GoodsDespatchedDetails"": " & ex.Message, ex)
        End Try
        ' The return sits after the Try, so the row's value, or Nothing, is handed back only once
        ' the command and adapter have been disposed.
        Return drRow
    End Function

    ''' <summary>
    ''' Holds the six selectable columns. IsColumnName checks both parameter names and ORDER BY
    ''' terms against this list, so a column added to the SELECT lists must be added here too, or
    ''' filters and sorts on it will be rejected.
    ''' </summary>
    Private Shared ReadOnly astrColumns() As String = {"fldGoodsDespatchedID", "fldProductCode", "fldGoodsDespatchedType", _
                                                      "fldGoodsDespatchedQty", "fldGoodsDespatchedWeight", "fldGoodsDespatchedItemProcessed"}

    ''' <summary>
    ''' Compares ordinally and ignores case. "FLDPRODUCTCODE" returns True, "fldProduct" returns
    ''' False, and Nothing or an empty name returns False because no listed name equals it.
    ''' </summary>
    Private Shared Function IsColumnName(ByVal strName As String) As Boolean
        For Each strColumn As String In astrColumns
            If String.Equals(strColumn, strName, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Validates an ORDER BY list and returns it unchanged; it never rewrites the text, it only
    ''' accepts it or throws. Each comma-separated term must be a listed column, with or without
    ''' square brackets, optionally followed by ASC or DESC in any case.
    ''' </summary>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' For example, "fldProductCode desc, [fldGoodsDespatchedQty]" splits into "fldProductCode
        ' desc" and " [fldGoodsDespatchedQty]", both pass, and the original string is returned. An
        ' empty string yields one term with no words and so throws, and a trailing comma fails the
        ' same way.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Only spaces and tabs separate words. RemoveEmptyEntries lets several spaces sit
            ' between the column and the direction, but a line break stays inside a word and then
            ' fails the column check.
            Dim astrParts() As String = strTerm.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            ' One word means a column alone and two mean a column plus a direction. Three or more
            ' words, such as "fldProductCode DESC x", fail at once.
            Dim blnValid As Boolean = astrParts.Length = 1 OrElse (astrParts.Length = 2 AndAlso _
                (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                 String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)))
            If blnValid Then
                Dim strColumn As String = astrParts(0)
                ' Brackets are removed only when both are present and the word has at least two
                ' characters, so "[fldProductCode" is checked as written and fails.
                If strColumn.Length >= 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then
                    strColumn = strColumn.Substring(1, strColumn.Length - 2)
                End If
                blnValid = IsColumnName(strColumn)
            End If
            If Not blnValid Then
                ' The message carries the whole original string, not only the term that failed.
                Throw New System.ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
        Next
        ' The caller's exact text is returned, brackets and spacing included, because every term
        ' in it has passed.
        Return strOrderBy
    End Function

End Class
