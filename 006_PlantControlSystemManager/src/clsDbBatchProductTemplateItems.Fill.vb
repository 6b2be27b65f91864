Partial Friend NotInheritable Class clsDbBatchProductTemplateItems

#Region "Methods for retrieving data from the database into our dataset"

    ''' <summary>Checks that an ORDER BY clause holds only column names, commas, dots and sort directions.</summary>
    ''' <param name="strOrderBy">ORDER BY clause string</param>
    Private Shared Sub CheckBatchProductTemplateItemsOrderBy(ByVal strOrderBy As String)
        ' The pattern admits column names, each with an optional ASC or DESC. So "[fldProductCode]
        ' DESC, fldBatchProductTemplateID ASC" passes, while "LEN(fldProductCode)" fails on the
        ' parentheses, as does anything holding a quote, semicolon or hyphen. Nothing skips the
        ' test entirely, and an empty string matches because of the * quantifier. Column names are
        ' not checked against the table here; an unknown name passes and only fails when the
        ' server runs the query.
        If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            ' Every caller runs this check inside its own Try block, so this ArgumentException
            ' reaches the caller as the InnerException of an ApplicationException, never on its
            ' own.
            Throw New System.ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
    End Sub

    ''' <summary>
    ''' Reads the rows of one template and details ID pair, sorted by strOrderBy. Unlike the other
    ''' overloads it opens a connection of its own instead of taking one from the caller.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                                 ByVal strOrderBy As String, _
                                 ByVal lngfldBatchProductTemplateID As Int64, _
                                 ByVal lngfldBatchProductTemplateDetailsID As Int64)
        Try
            ' The check runs before the query text is built, because strOrderBy is concatenated
            ' into the SQL rather than passed as a parameter.
            CheckBatchProductTemplateItemsOrderBy(strOrderBy)
            Dim strSelectQuery As String = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems] " & _
                "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID " & _
                             "AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID " & _
                             "ORDER BY " & OrderByTerm(strOrderBy)
            ' The connection is created from Connection.PcsConnectionString and owned here; the
            ' Using block disposes it even when the query throws.
            Using scConnection As New System.Data.SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSelectQuery, scConnection)
                    ' Thirty seconds. A query that runs longer raises a SqlException, which the
                    ' Catch below wraps like any other failure.
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue on an Int64 sends a bigint parameter, so the value is compared
                    ' with the key column without losing range.
                    cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                    Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                        ' Fill adds rows to the existing "BatchProductTemplateItems" table, or
                        ' creates that table from the result columns if the DataSet has none. If
                        ' the table has a primary key, incoming rows with a matching key replace
                        ' the values of the rows already there; without a key, calling this twice
                        ' leaves every row in twice.
                        daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so it is not wrapped in
            ' ApplicationException; the runtime raises it again at the end of any Catch anyway.
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet and populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                            ByVal scConnection As System.Data.SqlClient.SqlConnection)
        Try
            ' There is no WHERE clause, so every row of the table is read into the DataSet.
            Dim strSelectQuery As String = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"
            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSelectQuery, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    ' The adapter opens scConnection itself if it is closed and closes it again
                    ' afterwards. An already open connection is left open, so the caller owns its
                    ' lifetime.
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet and populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="strOrderBy">ORDER BY clause string</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                             ByVal strOrderBy As String, _
                             ByVal scConnection As System.Data.SqlClient.SqlConnection)
        Try
            ' strOrderBy is concatenated into the SQL text, so it is validated before the
            ' statement is put together. Nothing passes the check.
            CheckBatchProductTemplateItemsOrderBy(strOrderBy)
            Dim strSelectQuery As String = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            ' The adapter opens scConnection if it is closed and closes it afterwards; an open
            ' connection stays open.
            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSelectQuery, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet, SqlConnection, and array of SqlParameter objects, and populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="aspParams">Array of System.Data.SqlClient.SqlParameter objects to use while searching for the data to populate the DataSet</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                           ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            ' Collects one "[column] = @name" condition per parameter; the conditions are joined
            ' with AND, so every condition must hold for a row to be read.
            Dim lstWhereClause As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)

            strSQL = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"

            'Loop thru params and figure out sql
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                ' A name without a leading '@' is refused before any SQL is sent, because the same
                ' name is written into the statement as the placeholder and must be a valid T-SQL
                ' variable.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The parameter name doubles as the column name, so "@fldProductCode" becomes
                    ' "[fldProductCode] = @fldProductCode". Trim strips '@' from both ends of the
                    ' name, and what remains must be an exact column name of the table or the
                    ' server rejects the query.
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClause.Count > 0 Then
                ' The FROM clause ends without a trailing space, so WHERE brings its own. With two
                ' parameters the text becomes "... FROM [BatchProductTemplateItems] WHERE
                ' [fldProductCode] = @fldProductCode AND [fldBatchProductTemplateID] =
                ' @fldBatchProductTemplateID". With no parameters no WHERE is added and every row
                ' in the table is read.
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The same parameter objects that named the columns now carry the values. Their
                ' order in the array does not matter, since SQL Server binds them by name.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet, SqlConnection, and array of SqlParameter objects, and populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="strOrderBy">ORDER BY clause string</param>
    ''' <param name="aspParams">Array of System.Data.SqlClient.SqlParameter objects to use while searching for the data to populate the DataSet</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                          ByVal strOrderBy As String, _
                          ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                          ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            ' The ORDER BY text is validated first, because a rejected clause throws before the
            ' parameters are looked at.
            CheckBatchProductTemplateItemsOrderBy(strOrderBy)
            Dim strSQL As String
            Dim lstWhereClause As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)

            strSQL = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"

            'Loop thru params and figure out sql
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClause.Count > 0 Then
                ' The conditions are joined with AND. An empty parameter list adds no WHERE, so
                ' the sort then applies to the whole table.
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after the optional
            ' filter. It needs the leading space for the same reason WHERE does.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet, SqlConnection, and array of SqlParameter objects, and populates the "BatchProductTemplateItems" table.  This SQL used here will utilize the LIKE T-SQL keyword for strings.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="aspParams">Array of System.Data.SqlClient.SqlParameter objects to use while searching for the data to populate the DataSet</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
                                ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            ' Collects one condition per parameter, using LIKE for strings and "=" for everything
            ' else.
            Dim lstWhereClause As New Collections.Generic.List(Of String)

            strSQL = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"

            'Loop thru params and figure out sql
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only String values are compared with LIKE, so any wildcards come from the
                    ' caller. For example "AB%" matches every value starting with AB, and a string
                    ' holding no % or _ behaves much like equality. Values of any other type,
                    ' DBNull included, fall through to "=", and under the default ANSI_NULLS
                    ' setting a comparison with NULL matches no rows.
                    If TypeOf spParam.Value Is String Then
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet, SqlConnection, and array of SqlParameter objects, and populates the "BatchProductTemplateItems" table.  This SQL used here will utilize the LIKE T-SQL keyword for strings.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="strOrderBy">ORDER BY clause string</param>
    ''' <param name="aspParams">Array of System.Data.SqlClient.SqlParameter objects to use while searching for the data to populate the DataSet</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, _
                      ByVal strOrderBy As String, _
                      ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            ' Validated before any SQL is built, because strOrderBy goes into the statement text.
            CheckBatchProductTemplateItemsOrderBy(strOrderBy)
            Dim strSQL As String
            Dim lstWhereClause As New Collections.Generic.List(Of String)

            strSQL = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"

            'Loop thru params and figure out sql
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same rule as FillLike: String values use LIKE with caller-supplied
                    ' wildcards, and every other type, DBNull included, uses "=".
                    If TypeOf spParam.Value Is String Then
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If
            ' ORDER BY goes last, after the optional WHERE clause. An empty parameter list means
            ' the whole table is read and sorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>Takes a DataSet, SqlConnection, required, optional, and locale primary key fields, then populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="lngfldBatchProductTemplateID">"fldBatchProductTemplateID" field value from RDr</param>
    ''' <param name="lngfldBatchProductTemplateDetailsID">"fldBatchProductTemplateDetailsID" field value from RDr</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                               ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                               ByVal lngfldBatchProductTemplateID As Int64, _
                               ByVal lngfldBatchProductTemplateDetailsID As Int64)
        Try
            ' Both key columns are matched, so only the rows of one template and details ID pair
            ' are read. Zero matching rows is not an error; the DataSet table is created if
            ' missing but gains no rows.
            Dim strSelectQuery As String = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems] " & _
                "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID " & _
                             "AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID"
            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSelectQuery, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>Takes a DataSet, SqlConnection, required, optional, and locale primary key fields, then populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="strOrderBy">ORDER BY clause string</param>
    ''' <param name="lngfldBatchProductTemplateID">"fldBatchProductTemplateID" field value from RDr</param>
    ''' <param name="lngfldBatchProductTemplateDetailsID">"fldBatchProductTemplateDetailsID" field value from RDr</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                               ByVal lngfldBatchProductTemplateID As Int64, _
                               ByVal lngfldBatchProductTemplateDetailsID As Int64)
        Try
            ' strOrderBy is checked before being concatenated after the two key conditions.
            CheckBatchProductTemplateItemsOrderBy(strOrderBy)
            Dim strSelectQuery As String = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems] " & _
                "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID " & _
                             "AND [fldBatchProductTemplateDetailsID] = @fldBatchProductTemplateDetailsID " & _
                             "ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSelectQuery, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Both keys are bound as bigint parameters. Only the sort clause is spliced into
                ' the text.
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                cmdToExecute.Parameters.AddWithValue("@fldBatchProductTemplateDetailsID", lngfldBatchProductTemplateDetailsID)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet and populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="stTransaction">Transaction in which the command runs.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                           ByVal stTransaction As System.Data.SqlClient.SqlTransaction)
        Try
            Dim strSelectQuery As String = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"
            ' A command on a connection with a pending local transaction must be given that
            ' transaction, or SqlClient throws InvalidOperationException when it runs.
            ' stTransaction must therefore belong to scConnection.
            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet and populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="strOrderBy">ORDER BY clause string</param>
    ''' <param name="stTransaction">Transaction in which the command runs.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                               ByVal strOrderBy As String, _
                               ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                               ByVal stTransaction As System.Data.SqlClient.SqlTransaction)
        Try
            ' Validated first, since strOrderBy is concatenated into the statement that runs
            ' inside stTransaction.
            CheckBatchProductTemplateItemsOrderBy(strOrderBy)
            Dim strSelectQuery As String = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems] " & _
                "ORDER BY " & OrderByTerm(strOrderBy)
            ' The command must carry stTransaction when scConnection has a pending local
            ' transaction, or it throws InvalidOperationException.
            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSelectQuery, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet, SqlConnection, SqlTransaction and array of SqlParameter objects, and populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="stTransaction">Transaction in which the command runs.</param>
    ''' <param name="aspParams">Array of System.Data.SqlClient.SqlParameter objects to use while searching for the data to populate the DataSet</param>
    Friend Shared Sub Fill(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                           ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                           ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhereClause As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)

            strSQL = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"

            'Loop thru params and figure out sql
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The name minus '@' must be an exact column name, e.g. "@fldProductCode"
                    ' filters [fldProductCode].
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' The transaction is passed to the command, so the read runs inside the caller's
            ' transaction on the caller's connection.
            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet, SqlConnection, SqlTransaction and array of SqlParameter objects, and populates the "BatchProductTemplateItems" table.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="strOrderBy">ORDER BY clause string</param>
    ''' <param name="stTransaction">Transaction in which the command runs.</param>
    ''' <param name="aspParams">Array of System.Data.SqlClient.SqlParameter objects to use while searching for the data to populate the DataSet</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal strOrderBy As String, _
                           ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                           ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                           ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            CheckBatchProductTemplateItemsOrderBy(strOrderBy)
            Dim strSQL As String
            Dim lstWhereClause As Collections.Generic.List(Of String) = New Collections.Generic.List(Of String)

            strSQL = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"

            'Loop thru params and figure out sql
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Same mapping as the other overloads: the parameter name without '@' is used
                    ' as the column name.
                    lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If
            ' Appended after the optional WHERE clause, because T-SQL requires ORDER BY to follow
            ' it.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>Takes a DataSet, SqlConnection, SqlTransaction and array of SqlParameter objects, and populates the "BatchProductTemplateItems" table.  This SQL used here will utilize the LIKE T-SQL keyword for strings.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="stTransaction">Transaction in which the command runs.</param>
    ''' <param name="aspParams">Array of System.Data.SqlClient.SqlParameter objects to use while searching for the data to populate the DataSet</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As System.Data.DataSet, _
                          ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                          ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            Dim lstWhereClause As New Collections.Generic.List(Of String)

            strSQL = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"

            'Loop thru params and figure out sql
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Strings use LIKE and all other types use "=". A DBNull value uses "=" and
                    ' under default ANSI_NULLS matches no rows.
                    If TypeOf spParam.Value Is String Then
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If

            ' The transaction must belong to scConnection, or SqlClient throws
            ' InvalidOperationException when the command runs.
            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>Takes a DataSet, SqlConnection, SqlTransaction and array of SqlParameter objects, and populates the "BatchProductTemplateItems" table.  This SQL used here will utilize the LIKE T-SQL keyword for strings.</summary>
    ''' <param name="dsDataSet">DataSet class to be populated with the "BatchProductTemplateItems" table.</param>
    ''' <param name="scConnection">Connection to use to connect to the database.</param>
    ''' <param name="strOrderBy">ORDER BY clause string</param>
    ''' <param name="stTransaction">Transaction in which the command runs.</param>
    ''' <param name="aspParams">Array of System.Data.SqlClient.SqlParameter objects to use while searching for the data to populate the DataSet</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As System.Data.DataSet, _
                           ByVal strOrderBy As String, _
                          ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                          ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter)
        Try
            CheckBatchProductTemplateItemsOrderBy(strOrderBy)
            Dim strSQL As String
            Dim lstWhereClause As New Collections.Generic.List(Of String)

            strSQL = "SELECT " & _
                "[fldBatchProductTemplateID], " & _
                "[fldBatchProductTemplateDetailsID], " & _
                "[fldProductCode], " & _
                "[fldBatchProductTemplateQuantity], " & _
                "[fldBatchProductTemplateWeight], " & _
                "[BatchProductTemplateItemTotal] " & _
                "FROM [BatchProductTemplateItems]"

            'Loop thru params and figure out sql
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values use LIKE with any wildcards supplied by the caller, for
                    ' example "AB%"; non-strings use "=".
                    If TypeOf spParam.Value Is String Then
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] LIKE " & spParam.ParameterName)
                    Else
                        lstWhereClause.Add("[" & spParam.ParameterName.Trim(CType("@", Char)) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If lstWhereClause.Count > 0 Then
                strSQL &= " WHERE " & Join(lstWhereClause.ToArray(), " AND ")
            End If
            ' ORDER BY is added after the WHERE clause, which may be absent. If so, the whole
            ' table is read in this order.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Runs inside stTransaction. The parameters are bound by name, so their order in
            ' aspParams does not matter.
            Using cmdToExecute As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New System.Data.SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "BatchProductTemplateItems")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            'error
            Throw New System.ApplicationException("clsDbBatchProductTemplateItems.Fill: Error retrieving data from table ""BatchProductTemplateItems"": " & ex.Message, ex)
        End Try

    End Sub

#End Region


End Class
