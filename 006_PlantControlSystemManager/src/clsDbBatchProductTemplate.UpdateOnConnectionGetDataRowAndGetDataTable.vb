Partial Friend NotInheritable Class clsDbBatchProductTemplate

#Region "Field Name Constants"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Updates a record in the BatchProductTemplate table
    ''' </summary>
    ''' <param name="scConnection">An open database connection</param>
    ''' <param name="lngfldBatchProductTemplateID">A value for the fldBatchProductTemplateID field. This value is used to find the record to update.</param>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Update failed. See inner exception for details.</exception>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldBatchProductTemplateID As Long, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' Only the columns named in aspParams are changed. The caller owns scConnection, which
        ' must already be open and stays open afterwards. The command has no transaction, so this
        ' overload cannot run on a connection that has a pending local transaction; use the
        ' overload that takes stTransaction. An ID with no matching record updates nothing and
        ' raises no error.
        Dim strSql As String
        Dim strarrFields As New List(Of String)

        Try
            'Dynamically build an UPDATE statement from the provided parameters
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

                ' The column name is the parameter name without its leading "@", so parameter
                ' names must match column names exactly. For example, "@" &
                ' FieldNameBatchProductTemplateTotal gives "[BatchProductTemplateTotal] =
                ' @BatchProductTemplateTotal".
                strarrFields.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            ' At least one parameter is required. With none, the SET list is empty, the statement
            ' fails when executed, and the error is wrapped by the catch below.
            strSql = "UPDATE [BatchProductTemplate] SET " & _
                                String.Join(", ", strarrFields.ToArray()) & _
                                " WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            'Create the UPDATE command object and add a parameter for each field that is provided a value
            Using scmUpdate As New SqlClient.SqlCommand(strSql, scConnection)
                ' The key parameter is added separately, so aspParams must not contain
                ' @fldBatchProductTemplateID; a second parameter with that name makes the command
                ' fail. The SqlParameter objects in aspParams join this command's collection, and
                ' a SqlParameter can belong to only one collection at a time, so callers should
                ' create new instances for each call.
                scmUpdate.CommandTimeout = 30

                'Set the primary key value
                scmUpdate.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID

                'Set the values to update
                scmUpdate.Parameters.AddRange(aspParams)

                'Executes the UPDATE statement
                scmUpdate.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' The abort is rethrown as is, so callers see a ThreadAbortException rather than an
            ' ApplicationException wrapper. The other methods use the same pattern.
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.Update: Error updating record in table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Updates a record in the BatchProductTemplate table
    ''' </summary>
    ''' <param name="scConnection">An open database connection</param>
    ''' <param name="stTransaction">Database transaction to enrol command in or Nothing if not used</param>
    ''' <param name="lngfldBatchProductTemplateID">A value for the fldBatchProductTemplateID field. This value is used to find the record to update.</param>
    ''' <param name="strfldBatchProductTemplateName">A value for the fldBatchProductTemplateName field.</param>
    ''' <param name="blnfldBatchProductTemplateActive">A value for the fldBatchProductTemplateActive field.</param>
    ''' <param name="strfldBatchProductTemplateProductCode">A value for the fldBatchProductTemplateProductCode field.</param>
    ''' <param name="intBatchProductTemplateButtonOrder">A value for the BatchProductTemplateButtonOrder field.</param>
    ''' <param name="decBatchProductTemplateTotal">A value for the BatchProductTemplateTotal field.</param>
    ''' <param name="decBatchProductTemplatePerKilo">A value for the BatchProductTemplatePerKilo field.</param>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBatchProductTemplateID As Long, ByVal strfldBatchProductTemplateName As String, ByVal blnfldBatchProductTemplateActive As Boolean, ByVal strfldBatchProductTemplateProductCode As String, ByVal intBatchProductTemplateButtonOrder As System.Nullable(Of Int32), ByVal decBatchProductTemplateTotal As System.Nullable(Of Decimal), ByVal decBatchProductTemplatePerKilo As System.Nullable(Of Decimal))

        ' Every column is written, so passing Nothing for ButtonOrder, Total or PerKilo clears
        ' that column to NULL. Name and product code are sent as given and must not be Nothing,
        ' since they get no DBNull mapping. The affected-row count is not checked, so an ID with
        ' no matching record changes nothing and raises no error.
        Try
            'Build the UPDATE SQL statement
            Dim strSQL As String = "UPDATE [BatchProductTemplate] SET " & _
                    "[fldBatchProductTemplateName] = @fldBatchProductTemplateName, " & _
                    "[fldBatchProductTemplateActive] = @fldBatchProductTemplateActive, " & _
                    "[fldBatchProductTemplateProductCode] = @fldBatchProductTemplateProductCode, " & _
                    "[BatchProductTemplateButtonOrder] = @BatchProductTemplateButtonOrder, " & _
                    "[BatchProductTemplateTotal] = @BatchProductTemplateTotal, " & _
                    "[BatchProductTemplatePerKilo] = @BatchProductTemplatePerKilo " & _
                    "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            'Create the UPDATE command object and add the parameters
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Increase the command timeout
                cmd.CommandTimeout = 30

                'Set the primary key value
                cmd.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID

                'Set the values to update
                cmd.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = strfldBatchProductTemplateName
                cmd.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = blnfldBatchProductTemplateActive
                cmd.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = strfldBatchProductTemplateProductCode
                ' A parameter whose Value is Nothing is not sent at all, and the command then
                ' fails, so a missing value is mapped to DBNull.Value, which writes NULL.
                If Not intBatchProductTemplateButtonOrder.HasValue Then
                    cmd.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = intBatchProductTemplateButtonOrder
                End If
                If Not decBatchProductTemplateTotal.HasValue Then
                    cmd.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = decBatchProductTemplateTotal
                End If
                If Not decBatchProductTemplatePerKilo.HasValue Then
                    cmd.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmd.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = decBatchProductTemplatePerKilo
                End If

                'Execute the query
                cmd.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.Update: Error updating record in table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the BatchProductTemplate table
    ''' </summary>
    ''' <param name="scConnection">An open database connection</param>
    ''' <param name="stTransaction">Database transaction to enrol command in or Nothing if not used</param>
    ''' <param name="drRow">The data row to update from</param>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbBatchProductTemplate.clsDrBatchProductTemplate)

        ' Values are read from the row's current version. A DBNull in the row is sent as NULL
        ' unchanged. The row's RowState is left as it was after the update. Reading a deleted row
        ' throws, and that error is wrapped by the catch below. An ID with no matching record
        ' updates nothing and raises no error.
        Try
            'Build the UPDATE SQL statement
            Dim strSQL As String = "UPDATE [BatchProductTemplate] SET " & _
                    "[fldBatchProductTemplateName] = @fldBatchProductTemplateName, " & _
                    "[fldBatchProductTemplateActive] = @fldBatchProductTemplateActive, " & _
                    "[fldBatchProductTemplateProductCode] = @fldBatchProductTemplateProductCode, " & _
                    "[BatchProductTemplateButtonOrder] = @BatchProductTemplateButtonOrder, " & _
                    "[BatchProductTemplateTotal] = @BatchProductTemplateTotal, " & _
                    "[BatchProductTemplatePerKilo] = @BatchProductTemplatePerKilo " & _
                    "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            'Create the UPDATE command object and add the parameters
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Increase the command timeout
                cmd.CommandTimeout = 30

                'Set the primary key value
                cmd.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchProductTemplateID)

                'Set the values to update
                cmd.Parameters.Add("@fldBatchProductTemplateName", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateName)
                cmd.Parameters.Add("@fldBatchProductTemplateActive", SqlDbType.Bit).Value = drRow(FieldNamefldBatchProductTemplateActive)
                cmd.Parameters.Add("@fldBatchProductTemplateProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldBatchProductTemplateProductCode)
                cmd.Parameters.Add("@BatchProductTemplateButtonOrder", SqlDbType.Int).Value = drRow(FieldNameBatchProductTemplateButtonOrder)
                cmd.Parameters.Add("@BatchProductTemplateTotal", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplateTotal)
                cmd.Parameters.Add("@BatchProductTemplatePerKilo", SqlDbType.Decimal).Value = drRow(FieldNameBatchProductTemplatePerKilo)

                'Execute the query
                cmd.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.Update: Error updating record in table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Updates a record in the BatchProductTemplate table
    ''' </summary>
    ''' <param name="scConnection">An open database connection</param>
    ''' <param name="stTransaction">Database transaction to enrol command in or Nothing if not used</param>
    ''' <param name="lngfldBatchProductTemplateID">A value for the fldBatchProductTemplateID field. This value is used to find the record to update.</param>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Update failed. See inner exception for details.</exception>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, ByVal lngfldBatchProductTemplateID As Long, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        ' stTransaction must be the transaction open on scConnection, or Nothing when none is
        ' open; otherwise SqlClient throws on execution. Only the columns named in aspParams are
        ' changed, and the connection stays open for the caller.
        Dim strSql As String
        Dim strarrFields As New List(Of String)

        Try
            'Dynamically build an UPDATE statement from the provided parameters
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)

                strarrFields.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            strSql = "UPDATE [BatchProductTemplate] SET " & _
                                String.Join(", ", strarrFields.ToArray()) & _
                                " WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            'Create the UPDATE command object and add a parameter for each field that is provided a value
            Using scmUpdate As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)
                scmUpdate.CommandTimeout = 30

                'Set the primary key value
                scmUpdate.Parameters.Add("@fldBatchProductTemplateID", SqlDbType.BigInt).Value = lngfldBatchProductTemplateID

                'Set the values to update
                scmUpdate.Parameters.AddRange(aspParams)

                'Executes the UPDATE statement
                scmUpdate.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.Update: Error updating record in table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Retrieves one record from the BatchProductTemplate table as a BatchProductTemplateRow object
    ''' </summary>
    ''' <returns>One record as a clsDrBatchProductTemplate object</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Data retrieval failed. See inner exception for details.</exception>
    Friend Shared Function GetDataRow() As clsDbBatchProductTemplate.clsDrBatchProductTemplate
        ' No filter and no ORDER BY are used, so the database decides which row comes first. The
        ' whole table is fetched to keep one row. Returns Nothing when the table is empty.
        Dim drBatchProductTemplate As clsDrBatchProductTemplate = Nothing

        Try
            'Build the SELECT query
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], " & _
                    "[BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            'Create the SELECT command object
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Reads open their own connection from PcsConnectionString, so they are not part
                ' of any transaction a caller holds on another connection.
                scConnection.Open()
                Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmSelect.CommandTimeout = 30
                    'Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect), _
                            dtBatchProductTemplate As New clsDtBatchProductTemplate
                        sdaAdapter.Fill(dtBatchProductTemplate)
                        ' Only the first row is kept, although every matching row is fetched.
                        If dtBatchProductTemplate.Rows.Count > 0 Then drBatchProductTemplate = dtBatchProductTemplate.Rows(0)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        Return drBatchProductTemplate
    End Function


    ''' <summary>
    ''' Retrieves one record from the BatchProductTemplate table using the WHERE statement as a BatchProductTemplateRow object
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects</param>
    ''' <returns>One record as a clsDrBatchProductTemplate object</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Data retrieval failed. See inner exception for details.</exception>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbBatchProductTemplate.clsDrBatchProductTemplate
        ' Each parameter adds an equality condition, joined with AND. With no parameters, the
        ' first row of the whole table is returned. Returns Nothing when no row matches, and only
        ' the first row when several match.
        Dim drBatchProductTemplate As clsDrBatchProductTemplate = Nothing

        Try
            'Declare local variables
            Dim strSQL As String
            Dim arrstrWhereConditions As New List(Of String)

            'Dynamically build a SELECT query from the provided parameters
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], " & _
                    "[BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"
            ' A DBNull value produces "= NULL", which matches no row. Naming the same column twice
            ' repeats its parameter name, and the command fails. The leading '@' check throws
            ' inside the Try, so it surfaces wrapped in the method's ApplicationException.
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                'Build the WHERE clause
                arrstrWhereConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If arrstrWhereConditions.Count > 0 Then strSQL = strSQL & " WHERE " & Join(arrstrWhereConditions.ToArray, " AND ")

            'Create the SELECT command object
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmSelect.CommandTimeout = 30
                    ' These SqlParameter objects become part of this command's collection, and a
                    ' SqlParameter can belong to only one collection at a time. Pass new instances
                    ' on each call.
                    scmSelect.Parameters.AddRange(aspParams)
                    'Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect), _
                            dtBatchProductTemplate As New clsDtBatchProductTemplate
                        sdaAdapter.Fill(dtBatchProductTemplate)
                        If dtBatchProductTemplate.Rows.Count > 0 Then drBatchProductTemplate = dtBatchProductTemplate.Rows(0)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        Return drBatchProductTemplate
    End Function


    ''' <summary>
    ''' Retrieves one record from the BatchProductTemplate table using the WHERE statement (LIKE for string values) as a BatchProductTemplateRow object
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects</param>
    ''' <returns>One record as a clsDrBatchProductTemplate object</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Data retrieval failed. See inner exception for details.</exception>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbBatchProductTemplate.clsDrBatchProductTemplate
        ' Returns Nothing when no row matches, and only the first row when several match. With no
        ' parameters, the first row of the whole table is returned.
        Dim drBatchProductTemplate As clsDrBatchProductTemplate = Nothing

        Try
            'Declare local variables
            Dim strSQL As String
            Dim arrstrWhereConditions As New List(Of String)

            'Dynamically build a SELECT query from the provided parameters
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], " & _
                    "[BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                'Build the WHERE clause
                If TypeOf spCurrent.Value Is String Then
                    ' String values are matched with LIKE, so the caller supplies any wildcards.
                    ' For example, "Mix%" matches every value starting with Mix, and a "%" or "_"
                    ' inside a value always acts as a wildcard. Every non-string value uses "="
                    ' instead.
                    arrstrWhereConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrent.ParameterName)
                Else
                    arrstrWhereConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
                End If
            Next
            If arrstrWhereConditions.Count > 0 Then strSQL = strSQL & " WHERE " & Join(arrstrWhereConditions.ToArray, " AND ")

            'Create the SELECT command object
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmSelect.CommandTimeout = 30
                    scmSelect.Parameters.AddRange(aspParams)
                    'Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect), _
                            dtBatchProductTemplate As New clsDtBatchProductTemplate
                        sdaAdapter.Fill(dtBatchProductTemplate)
                        If dtBatchProductTemplate.Rows.Count > 0 Then drBatchProductTemplate = dtBatchProductTemplate.Rows(0)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        Return drBatchProductTemplate
    End Function


    ''' <summary>
    ''' Retrieves one record from the BatchProductTemplate table based on the primary key as a BatchProductTemplateRow object
    ''' </summary>
    ''' <param name="lngfldBatchProductTemplateID">A value for the fldBatchProductTemplateID field. This value is used to find the record to retrieve.</param>
    ''' <returns>One record as a clsDrBatchProductTemplate object</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Data retrieval failed. See inner exception for details.</exception>
    Friend Shared Function GetDataRow(ByVal lngfldBatchProductTemplateID As Long) As clsDbBatchProductTemplate.clsDrBatchProductTemplate
        ' Returns Nothing when no record has this ID.
        Dim drBatchProductTemplate As clsDrBatchProductTemplate = Nothing

        Try
            'Build the SELECT query
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], " & _
                    "[BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] " & _
                    "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            'Create the SELECT command object
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmSelect.CommandTimeout = 30
                    ' A Long value makes AddWithValue use SqlDbType.BigInt, the same type Update
                    ' uses for the key.
                    scmSelect.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                    'Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect), _
                            dtBatchProductTemplate As New clsDtBatchProductTemplate
                        sdaAdapter.Fill(dtBatchProductTemplate)
                        If dtBatchProductTemplate.Rows.Count > 0 Then drBatchProductTemplate = dtBatchProductTemplate.Rows(0)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        Return drBatchProductTemplate
    End Function


    ''' <summary>
    ''' Retrieves all records from the BatchProductTemplate table as a clsDtBatchProductTemplate object
    ''' </summary>
    ''' <returns> All records as a clsDtBatchProductTemplate object</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Data retrieval failed. See inner exception for details.</exception>
    Friend Shared Function GetDataTable() As clsDbBatchProductTemplate.clsDtBatchProductTemplate
        ' When the table has no records, the result is an empty table, never Nothing.
        Dim dtBatchProductTemplate As clsDtBatchProductTemplate

        Try
            'Build the SELECT query
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], " & _
                    "[BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            'Create the SELECT command object
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmSelect.CommandTimeout = 30
                    'Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)
                        dtBatchProductTemplate = New clsDtBatchProductTemplate()
                        sdaAdapter.Fill(dtBatchProductTemplate)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        Return dtBatchProductTemplate
    End Function


    ''' <summary>
    ''' Retrieves all records from the BatchProductTemplate table in the specified order as a clsDtBatchProductTemplate object
    ''' </summary>
    ''' <param name="strOrderBy">The name of the column to sort the returned records by.</param>
    ''' <returns>All records as a clsDtBatchProductTemplate object</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Data retrieval failed. See inner exception for details.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbBatchProductTemplate.clsDtBatchProductTemplate
        Dim dtBatchProductTemplate As clsDtBatchProductTemplate

        ' Nothing in strOrderBy leaves the rows unsorted.
        Try
            'Only accept column names with an optional sort direction
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                ' The pattern accepts comma-separated column names, each optionally in brackets
                ' and followed by ASC or DESC in any case, e.g. "[fldBatchProductTemplateName]
                ' desc, BatchProductTemplateButtonOrder". A bare number such as "2" also matches
                ' and sorts by that column position. An empty string fails the pattern. This
                ' exception is caught below and wrapped in a second ApplicationException.
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If

            'Build the SELECT query
            Dim strSQL As String = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], " & _
                    "[BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] ORDER BY " & OrderByTerm(strOrderBy)

            'Create the SELECT command object
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmSelect.CommandTimeout = 30
                    'Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)
                        dtBatchProductTemplate = New clsDtBatchProductTemplate()
                        sdaAdapter.Fill(dtBatchProductTemplate)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        Return dtBatchProductTemplate
    End Function


    ''' <summary>
    ''' Retrieves the specified records from the BatchProductTemplate table as a clsDtBatchProductTemplate object
    ''' </summary>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>The specified records as a clsDtBatchProductTemplate object</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Data retrieval failed. See inner exception for details.</exception>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbBatchProductTemplate.clsDtBatchProductTemplate
        ' Each parameter adds an equality condition, joined with AND. With no parameters, every
        ' record is returned. When nothing matches, the result is an empty table.
        Dim dtBatchProductTemplate As clsDtBatchProductTemplate

        Try
            'Declare local variables
            Dim strSQL As String
            Dim arrstrWhereConditions As New List(Of String)

            'Dynamically build a SELECT query
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], " & _
                    "[BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                'Build the WHERE clause
                arrstrWhereConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If arrstrWhereConditions.Count > 0 Then strSQL = strSQL & " WHERE " & Join(arrstrWhereConditions.ToArray, " AND ")

            'Create the SELECT command object
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmSelect.CommandTimeout = 30
                    scmSelect.Parameters.AddRange(aspParams)
                    'Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)
                        dtBatchProductTemplate = New clsDtBatchProductTemplate()
                        sdaAdapter.Fill(dtBatchProductTemplate)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        Return dtBatchProductTemplate
    End Function


    ''' <summary>
    ''' Retrieves the specified records from the BatchProductTemplate table as a clsDtBatchProductTemplate object
    ''' </summary>
    ''' <param name="strOrderBy">The name of the column to sort the returned records by.</param>
    ''' <param name="aspParams">An array of SqlParameter objects.</param>
    ''' <returns>The specified records as a clsDtBatchProductTemplate object</returns>
    ''' <exception cref="System.Threading.ThreadAbortException">Ignore. Called when a thread is aborted.</exception>
    ''' <exception cref="ApplicationException">Data retrieval failed. See inner exception for details.</exception>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbBatchProductTemplate.clsDtBatchProductTemplate
        ' The WHERE conditions are built first and ORDER BY is appended last, as SQL requires. The
        ' same parameter rules as GetDataTable apply.
        Dim dtBatchProductTemplate As clsDtBatchProductTemplate

        Try
            'Declare local variables
            Dim strSQL As String
            Dim arrstrWhereConditions As New List(Of String)

            'Dynamically build a SELECT query
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], " & _
                    "[fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], " & _
                    "[BatchProductTemplateButtonOrder], " & _
                    "[BatchProductTemplateTotal], " & _
                    "[BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"
            For Each spCurrent As SqlClient.SqlParameter In aspParams
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
                End If
                'Build the WHERE clause
                arrstrWhereConditions.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
            Next
            If arrstrWhereConditions.Count > 0 Then strSQL = strSQL & " WHERE " & Join(arrstrWhereConditions.ToArray, " AND ")
            'Only accept column names with an optional sort direction
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            End If
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            'Create the SELECT command object
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scmSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                    scmSelect.CommandTimeout = 30
                    scmSelect.Parameters.AddRange(aspParams)
                    'Fill table
                    Using sdaAdapter As New SqlClient.SqlDataAdapter(scmSelect)
                        dtBatchProductTemplate = New clsDtBatchProductTemplate()
                        sdaAdapter.Fill(dtBatchProductTemplate)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'Return the exception to the calling client
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table ""BatchProductTemplate"": " & ex.Message, ex)
        End Try

        Return dtBatchProductTemplate
    End Function

#End Region


End Class
