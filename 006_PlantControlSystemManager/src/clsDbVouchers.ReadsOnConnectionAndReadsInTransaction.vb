' Reads rows of the Vouchers table into the project's typed containers: a filled dataset
' (clsDsVouchers), a typed table (clsDtVouchers) or a single row (clsDrVouchers). Each query
' method builds a SELECT of the same sixteen columns. It may add a WHERE, built either from an ID
' or from the names of caller-supplied SqlParameters, and may append a sort string that
' OrderByClause checks first. It then runs the query through a SqlDataAdapter with a 30-second
' timeout. The dataset methods use the bare connection, while the row and table methods also
' enlist the command in the given SqlTransaction. Each query method rethrows every failure except
' a thread abort as an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbVouchers

#Region " Public Methods "

#Region " Get Datasets "

#Region " GetDataSetSort "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Returns a typed dataset filled with the data from the table 'Vouchers'
    '''   where the primary key field equals the given value, with ORDER BY capabilities.
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">
    '''   An ORDER BY clause designating the sort order of the data returned in the
    '''   dataset. Pass String.Empty for no sort. Do not include the words "ORDER BY"
    '''   in this parameter.
    ''' </param>
    ''' 
    ''' <param name="scConnection">
    '''   A valid, open SqlConnection object.
    ''' </param>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                    ByVal intID As Integer) As clsDsVouchers

        ' The sort text is checked and appended while the query string is built, so an
        ' unacceptable sort throws before any command exists and is reported through the wrapping
        ' Catch below. Fill loads the result into the dataset's table named "Vouchers". If that
        ' name matched no table of the typed dataset, the adapter would add a separate untyped
        ' table instead. Fill opens a closed connection and closes it again afterwards, and leaves
        ' an already open one open.
        Try
            ' Create query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]" & _
                                     " WHERE [ID] = @ID" & _
                                     OrderByClause(strOrderBy)

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30
                ' AddWithValue infers SqlDbType.Int from the Integer. The name must match the @ID
                ' placeholder exactly, or SQL Server rejects the batch for an undeclared variable.
                sqlCmd.Parameters.AddWithValue("@ID", intID)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create dataset
                    GetDataSetSort = New clsDsVouchers()

                    ' Fill dataset
                    dpDataProvider.Fill(GetDataSetSort, "Vouchers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through with its own type instead of being wrapped like every
            ' other failure.
            Throw
        Catch ex As System.Exception
            ' All other failures, whether from the connection, the SQL or the sort check, become
            ' an ApplicationException. Its message is a fixed prefix followed by the original
            ' message, and its InnerException keeps the original exception.
            Throw New System.ApplicationException("clsDbVouchers.GetDataSet: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetDataSetSort

#End Region

#End Region

#Region " Get Records "

#Region " GetRecord "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Returns a typed dataset filled with all the data from the table 'Vouchers'
    '''   where the primary key field equals the given value.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">
    '''   A valid, open SqlConnection object.
    ''' </param>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                               ByVal intID As Integer) As clsDsVouchers

        ' No transaction is attached to this command, so it can run only while the connection has
        ' no pending local transaction. SqlCommand refuses to execute on a connection whose open
        ' transaction it was not given. Callers inside a transaction use the GetDataRow or
        ' GetDataTable overloads that take one.
        Try
            ' Create query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]" & _
                                     " WHERE [ID] = @ID"

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add primary key parameters
                sqlCmd.Parameters.AddWithValue("@ID", intID)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create dataset
                    GetRecord = New clsDsVouchers()

                    ' Fill dataset
                    dpDataProvider.Fill(GetRecord, _
                        "Vouchers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged, as in GetDataSetSort.
            Throw
        Catch ex As System.Exception
            ' Zero matches are not an error. They yield a dataset whose Vouchers table is empty,
            ' so only real failures reach this wrapper.
            Throw New System.ApplicationException("clsDbVouchers.GetRecord: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetRecord

#End Region

    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                               ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsVouchers

        ' The '@' check throws inside this Try, so the caller sees it wrapped twice: an
        ' ApplicationException with the prefixed message, holding the parameter-name exception as
        ' InnerException.
        Try
            Dim spParam As System.Data.SqlClient.SqlParameter

            ' Create initial query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create criteria and append to query
            Dim alCriteria As New List(Of String)
            ' Criteria are built in array order, so the WHERE lists columns in the order the
            ' caller passed the parameters.
            For Each spParam In aspParams
                ' Add parameter name to collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' A name without the prefix would not be a SQL variable, so it is refused
                    ' before any SQL is sent.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips every '@' from both ends of the name, so '@Used' yields the column
                ' [Used] while the placeholder keeps '@Used'. The bracketed name is not compared
                ' with the selected columns, so an unknown column fails only when SQL Server
                ' compiles the query.
                alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)
            Next
            ' No parameters means no WHERE at all, so an empty array returns every voucher.
            If alCriteria.Count > 0 Then
                ' Joining with " AND " means a row must meet every criterion; a single criterion
                ' produces no AND.
                strQuery &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create dataset
                    GetRecord = New clsDsVouchers()

                    ' Fill dataset
                    dpDataProvider.Fill(GetRecord, _
                        "Vouchers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts keep their own type here as well.
            Throw
        Catch ex As System.Exception
            ' Both the '@' check and database errors arrive here and share this message prefix.
            Throw New System.ApplicationException("clsDbVouchers.GetRecord: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetRecord

#Region " GetRecordLike "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Returns a typed dataset filled with all the data from the table 'Vouchers'
    '''   where the given fields match the given values (LIKE for strings).
    ''' </summary>
    ''' 
    ''' <param name="scConnection">
    '''   A valid, open SqlConnection object.
    ''' </param>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetRecordLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                   ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDsVouchers

        ' Same query shape as the ParamArray GetRecord; only the comparison chosen for string
        ' values differs.
        Try
            Dim spParam As System.Data.SqlClient.SqlParameter

            ' Create initial query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create criteria and append to query
            Dim alCriteria As New List(Of String)
            ' Each parameter adds one criterion in array order, with its operator chosen below.
            For Each spParam In aspParams
                ' Add parameter name to collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Checked before the operator is chosen, so a bad name fails whatever the type
                    ' of its value.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice rests on the runtime type of Value, not on the parameter's SqlDbType.
                ' A parameter meant for a text column but still holding Nothing therefore gets '='
                ' instead of LIKE.
                If TypeOf spParam.Value Is String Then
                    ' With LIKE, '%' and '_' in the value act as wildcards. For example, @Number =
                    ' "V1%" matches every number starting with V1, while a value without wildcards
                    ' compares much like equality.
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " LIKE " & spParam.ParameterName)

                Else
                    ' Numbers, dates, booleans, Nothing and DBNull.Value all take this branch and
                    ' are compared with plain equality.
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)

                End If
            Next
            ' An empty array again returns the whole table.
            If alCriteria.Count > 0 Then
                ' Mixed criteria join the same way: a string @Notes and a boolean @Used give
                ' "[Notes] LIKE @Notes AND [Used] = @Used".
                strQuery &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create dataset
                    GetRecordLike = New clsDsVouchers()

                    ' Fill dataset
                    dpDataProvider.Fill(GetRecordLike, _
                        "Vouchers")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As System.Exception
            ' Wrapped like the other readers; InnerException holds the underlying SQL or
            ' validation error.
            Throw New System.ApplicationException("clsDbVouchers.GetRecord: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetRecordLike

#End Region

#End Region

#Region " Get DataRows "

#Region " GetDataRow "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Returns a strongly typed DataRow filled with all the data from the table 'Vouchers'.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">
    '''   A valid, open SqlConnection object.
    ''' </param>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDrVouchers

        ' Starts as Nothing and is replaced only when the fill returns a row, so an empty Vouchers
        ' table gives Nothing instead of an exception.
        Dim drDataRow As clsDrVouchers = Nothing

        ' From here on each reader passes stTransaction to the SqlCommand constructor, which
        ' enlists the read in that transaction. The transaction must belong to scConnection, and
        ' Nothing is accepted only when the connection has no pending local transaction. Reading
        ' inside the caller's transaction lets it see that transaction's own uncommitted changes.
        Try
            ' Create query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    Using dtDataTable As clsDtVouchers = New clsDtVouchers()
                        ' Fill data table
                        dpDataProvider.Fill(dtDataTable)

                        ' Return DataRow
                        If dtDataTable.Rows.Count > 0 Then
                            ' There is no WHERE or ORDER BY, so this is whichever row SQL Server
                            ' happens to return first. Which row that is is not defined and may
                            ' differ between calls.
                            drDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as they are.
            Throw
        Catch ex As System.Exception
            ' Every other failure is wrapped with this method's prefix.
            Throw New System.ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

        ' Reached only when no exception was raised; it holds either the first row read or
        ' Nothing.
        Return drDataRow

    End Function 'GetDataRow

#End Region

    ''' <summary>
    ''' Applies the equality criteria of the ParamArray GetRecord inside the given transaction and
    ''' keeps only the first matching row.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                                ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrVouchers

        ' Stays Nothing when no row satisfies all criteria. With an empty array it ends up as the
        ' first row of the whole table.
        Dim drDataRow As clsDrVouchers = Nothing

        ' Errors from the '@' check are wrapped by this method's own Catch, just like database
        ' errors.
        Try
            Dim spParam As System.Data.SqlClient.SqlParameter

            ' Create initial query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create criteria and append to query
            Dim alCriteria As New List(Of String)
            ' Same criteria loop as GetRecord: one "[column] = @name" term per parameter, in array
            ' order.
            For Each spParam In aspParams
                ' Add parameter name to collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Rejected names stop the method before the command is created.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column comes from the name with its '@' trimmed; the placeholder is the name
                ' unchanged.
                alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)
            Next
            ' Skipping WHERE for an empty array keeps the query valid, since " WHERE " followed by
            ' nothing would fail to compile.
            If alCriteria.Count > 0 Then
                strQuery &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Filling a clsDtVouchers instead of a plain DataTable lets the first row be
                    ' handed back as the typed clsDrVouchers.
                    Using dtDataTable As clsDtVouchers = New clsDtVouchers()
                        ' Fill data table
                        dpDataProvider.Fill(dtDataTable)

                        ' Return DataRow
                        If dtDataTable.Rows.Count > 0 Then
                            ' Only the first match is kept and any further matching rows are
                            ' dropped. No ORDER BY decides which one comes first.
                            drDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch ex As System.Exception
            ' Other failures, including a missing '@', are wrapped here.
            Throw New System.ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

        ' Nothing when no row matched, otherwise the first match.
        Return drDataRow

    End Function 'GetDataRow

#Region " GetDataRowLike "

    ''' <summary>
    ''' Combines the LIKE-for-strings criteria of GetRecordLike with the transaction and first-row
    ''' behaviour of GetDataRow. A pattern such as "V%" can match several vouchers, and only the
    ''' first one SQL Server returns is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                    ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                                    ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDrVouchers

        ' Nothing unless at least one row matches all the patterns and values.
        Dim drDataRow As clsDrVouchers = Nothing

        Try
            Dim spParam As System.Data.SqlClient.SqlParameter

            ' Create initial query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create criteria and append to query
            Dim alCriteria As New List(Of String)
            For Each spParam In aspParams
                ' Add parameter name to collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same runtime-type test as GetRecordLike: only String values are compared with
                ' LIKE.
                If TypeOf spParam.Value Is String Then
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " LIKE " & spParam.ParameterName)

                Else
                    ' Every non-string value, Nothing included, is compared with '='.
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)

                End If
            Next
            ' An empty array reads the whole table and returns its first row.
            If alCriteria.Count > 0 Then
                strQuery &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' A typed table again, so the returned row is a clsDrVouchers.
                    Using dtDataTable As clsDtVouchers = New clsDtVouchers()
                        ' Fill data table
                        dpDataProvider.Fill(dtDataTable)

                        ' Return DataRow
                        If dtDataTable.Rows.Count > 0 Then
                            ' Which of several pattern matches comes first is not defined, since
                            ' the query has no ORDER BY.
                            drDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As System.Exception
            ' Wrapped with the same prefix the GetDataRow overloads use.
            Throw New System.ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

        ' Nothing when no row matched the criteria.
        Return drDataRow

    End Function 'GetDataRowLike

#End Region

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Returns a strongly typed DataRow filled with the data from the table 'Vouchers'
    '''   where the primary key field equals the given value.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">
    '''   A valid, open SqlConnection object.
    ''' </param>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataRow(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                                ByVal intID As Integer) As clsDrVouchers

        ' Remains Nothing when no voucher has the given ID.
        Dim drDataRow As clsDrVouchers = Nothing

        ' The ID is sent as a parameter rather than concatenated into the text, so the query text
        ' is the same for every ID.
        Try
            ' Create query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]" & _
                                     " WHERE [ID] = @ID"

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add primary key parameters
                sqlCmd.Parameters.AddWithValue("@ID", intID)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Typed table, so Rows(0) below becomes the typed row returned.
                    Using dtDataTable As clsDtVouchers = New clsDtVouchers()
                        ' Fill data table
                        dpDataProvider.Fill(dtDataTable)

                        ' Return DataRow
                        If dtDataTable.Rows.Count > 0 Then
                            ' If more than one row shares the ID, only the first is returned.
                            drDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through.
            Throw
        Catch ex As System.Exception
            ' Other failures are wrapped with the GetDataRow prefix.
            Throw New System.ApplicationException("clsDbVouchers.GetDataRow: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

        ' Nothing for an unknown ID, otherwise the row read for it.
        Return drDataRow

    End Function 'GetDataRow

#End Region

#Region " Get DataTables "

#Region " GetDataTable "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Returns a strongly typed data table filled with all the data  
    '''   from the table 'Vouchers'.
    ''' </summary>
    ''' 
    ''' <param name="scConnection">
    '''   A valid, open SqlConnection object.
    ''' </param>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                  ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtVouchers

        ' The table is created before Fill, so a query that finds nothing returns an empty table,
        ' never Nothing. The whole Vouchers table is read inside the given transaction.
        Try
            ' Create query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create data table
                    GetDataTable = New clsDtVouchers()

                    ' Fill data table
                    dpDataProvider.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch ex As System.Exception
            ' Any other failure is wrapped, keeping the original in InnerException.
            Throw New System.ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetDataTable

#Region " GetDataTableSort "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Returns a strongly typed data table filled with all the data  
    '''   from the table 'Vouchers', with ORDER BY capabilities.
    ''' </summary>
    ''' 
    ''' <param name="strOrderBy">
    '''   An ORDER BY clause designating the sort order of the data returned in the
    '''   table. Pass String.Empty for no sort. Do not include the words "ORDER BY"
    '''   in this parameter.
    ''' </param>
    ''' 
    ''' <param name="scConnection">
    '''   A valid, open SqlConnection object.
    ''' </param>
    ''' --------------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction) As clsDtVouchers

        ' The only difference from GetDataTable is the checked sort. For example, strOrderBy =
        ' "DateCreated DESC, Number" makes the query end in "FROM [Vouchers] ORDER BY DateCreated
        ' DESC, Number". An empty or Nothing sort leaves the query identical to GetDataTable's.
        Try
            ' Create query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]" & _
                                     OrderByClause(strOrderBy)

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create data table
                    GetDataTableSort = New clsDtVouchers()

                    ' Fill data table
                    dpDataProvider.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through.
            Throw
        Catch ex As System.Exception
            ' Sort errors and database errors share this wrapper.
            Throw New System.ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetDataTableSort

#End Region

#End Region

    ''' <summary>
    ''' Returns every voucher that meets all equality criteria as a typed table, read inside the
    ''' given transaction. An empty array returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                                  ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtVouchers

        ' AddRange below attaches the caller's own SqlParameter objects, and a SqlParameter can
        ' belong to only one command's parameter collection. Each call therefore needs parameter
        ' objects that are not already attached to another command.
        Try
            Dim spParam As System.Data.SqlClient.SqlParameter

            ' Create initial query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create criteria and append to query
            Dim alCriteria As New List(Of String)
            ' One "[column] = @name" criterion per parameter, in array order.
            For Each spParam In aspParams
                ' Add parameter name to collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' A name without '@' is refused before any SQL runs.
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with its '@' characters trimmed.
                alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)
            Next
            ' No parameters, no WHERE: the whole table is returned.
            If alCriteria.Count > 0 Then
                ' All criteria must hold for a row to be included.
                strQuery &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create data table
                    GetDataTable = New clsDtVouchers()

                    ' Fill data table
                    dpDataProvider.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As System.Exception
            ' Other failures, including the '@' check, are wrapped here.
            Throw New System.ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetDataTable

    ''' <summary>
    ''' Filters by equality and sorts: the WHERE is built from the parameters first, and the checked
    ''' ORDER BY is appended after it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                      ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                                      ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtVouchers

        ' Both the '@' check and the sort check throw inside this Try and are wrapped by its
        ' Catch.
        Try
            Dim spParam As System.Data.SqlClient.SqlParameter

            ' Create initial query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create criteria and append to query
            Dim alCriteria As New List(Of String)
            For Each spParam In aspParams
                ' Add parameter name to collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)
            Next
            ' The WHERE must be complete before the sort is appended, because SQL requires ORDER
            ' BY after WHERE. For example, @Used = False with "DateIssued DESC" gives "... WHERE
            ' [Used] = @Used ORDER BY DateIssued DESC".
            If alCriteria.Count > 0 Then
                ' With an empty array the sort is appended straight after "[Vouchers]".
                strQuery &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Append sort
            strQuery &= OrderByClause(strOrderBy)

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create data table
                    GetDataTableSort = New clsDtVouchers()

                    ' Fill data table
                    dpDataProvider.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch ex As System.Exception
            ' Other failures are wrapped with the GetDataTable prefix.
            Throw New System.ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetDataTableSort

#Region " GetDataTableLike "

    Friend Shared Function GetDataTableLike(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                      ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                                      ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtVouchers

        ' A missing '@' is wrapped by this method's Catch like any database error.
        Try
            Dim spParam As System.Data.SqlClient.SqlParameter

            ' Create initial query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create criteria and append to query
            Dim alCriteria As New List(Of String)
            For Each spParam In aspParams
                ' Add parameter name to collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' LIKE only for values whose runtime type is String.
                If TypeOf spParam.Value Is String Then
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " LIKE " & spParam.ParameterName)

                Else
                    ' All other values, Nothing and DBNull.Value included, use '='.
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)

                End If
            Next
            ' An empty array returns every voucher.
            If alCriteria.Count > 0 Then
                strQuery &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create data table
                    GetDataTableLike = New clsDtVouchers()

                    ' Fill data table
                    dpDataProvider.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch ex As System.Exception
            ' Other failures are wrapped, with the original kept as InnerException.
            Throw New System.ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetDataTableLike

    ''' <summary>
    ''' Pattern criteria plus a checked sort. The same WHERE-then-ORDER-BY order as the ParamArray
    ''' GetDataTableSort applies.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                          ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                          ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                                          ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter()) As clsDtVouchers

        ' Both checks, parameter names and sort, fail inside this Try and reach the caller
        ' wrapped.
        Try
            Dim spParam As System.Data.SqlClient.SqlParameter

            ' Create initial query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]"

            ' Create criteria and append to query
            Dim alCriteria As New List(Of String)
            For Each spParam In aspParams
                ' Add parameter name to collection
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Same runtime-type test: strings get LIKE, everything else '='.
                If TypeOf spParam.Value Is String Then
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " LIKE " & spParam.ParameterName)

                Else
                    alCriteria.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "]" & " = " & spParam.ParameterName)

                End If
            Next
            ' An empty array with a sort still returns every voucher, just ordered.
            If alCriteria.Count > 0 Then
                ' The sort is appended only after this WHERE is in place.
                strQuery &= " WHERE " & Strings.Join(alCriteria.ToArray, " AND ")
            End If

            ' Append sort
            strQuery &= OrderByClause(strOrderBy)

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add parameters
                sqlCmd.Parameters.AddRange(aspParams)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create data table
                    GetDataTableLikeSort = New clsDtVouchers()

                    ' Fill data table
                    dpDataProvider.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through.
            Throw
        Catch ex As System.Exception
            ' Other failures are wrapped with the GetDataTable prefix.
            Throw New System.ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetDataTableLikeSort

#End Region

#End Region

    ''' <summary>
    ''' Returns the vouchers with the given ID as a table. An unknown ID yields an empty table,
    ''' whereas the GetDataRow overload taking an ID returns Nothing in that case.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As System.Data.SqlClient.SqlConnection, _
                                                  ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
                                                  ByVal intID As Integer) As clsDtVouchers

        ' Runs inside stTransaction, so it sees rows that transaction has inserted or changed but
        ' not yet committed.
        Try
            ' Create query
            Dim strQuery As String = "SELECT [ID], [Number], [DateCreated], [DateIssued], [DateExpires], [CreatedBy], [IssuedBy]," & _
                                     " [IssuedTo], [Exported], [Issued], [Used], [DateUsed], [SaleID], [Inactive], [Value], [Notes]" & _
                                     " FROM [Vouchers]" & _
                                     " WHERE [ID] = @ID"

            ' Create Command object
            Using sqlCmd As System.Data.SqlClient.SqlCommand = New SqlCommand(strQuery, scConnection, stTransaction)
                ' Set command timeout
                sqlCmd.CommandTimeout = 30

                ' Add primary key parameters
                sqlCmd.Parameters.AddWithValue("@ID", intID)

                ' Create data provider
                Using dpDataProvider As System.Data.SqlClient.SqlDataAdapter = New SqlDataAdapter(sqlCmd)
                    ' Create data table
                    GetDataTable = New clsDtVouchers()

                    ' Fill data table
                    dpDataProvider.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As System.Exception
            ' Other failures are wrapped, keeping the original exception.
            Throw New System.ApplicationException("clsDbVouchers.GetDataTable: Error retrieving data from table ""Vouchers"": " & _
                ex.Message, ex)
        End Try

    End Function 'GetDataTable

#End Region

#Region " Private Methods "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''   Builds the ORDER BY part of a query from a comma separated list of column
    '''   names, each optionally followed by ASC or DESC. Returns String.Empty for
    '''   no sort.
    ''' </summary>
    ''' --------------------------------------------------------------------------------
    Private Shared Function OrderByClause(ByVal strOrderBy As String) As String

        ' Nothing, an empty string and whitespace-only text all mean no sort, and the caller then
        ' appends an empty string.
        If String.IsNullOrWhiteSpace(strOrderBy) Then
            Return String.Empty
        End If

        ' A name is either bracketed text containing no brackets, or a plain identifier beginning
        ' with a letter or underscore. So "[Date Issued]" and "Value" pass, but a column ordinal
        ' such as "2" does not.
        Dim strName As String = "(\[[^\[\]]+\]|[A-Za-z_][A-Za-z0-9_]*)"
        ' A term is a name, optionally qualified once with a dot, optionally followed by
        ' whitespace and ASC or DESC. "v.Value desc" passes because IgnoreCase also covers the
        ' keywords, while "Value DESCENDING" fails at the end anchor.
        Dim strTerm As String = strName & "(\." & strName & ")?(\s+(ASC|DESC))?"
        ' The two anchors make the whole string a comma-separated list of terms, with whitespace
        ' allowed around commas and at both ends. "Number, DateIssued DESC" passes, while a
        ' trailing comma, a semicolon, two keywords on one term or a function call such as
        ' "LEN(Notes)" fails.
        Dim strPattern As String = "^\s*" & strTerm & "(\s*,\s*" & strTerm & ")*\s*$"

        ' A string that fails is rejected before it reaches SQL. Every caller builds its query
        ' inside its Try, so callers receive this exception wrapped in their own
        ' ApplicationException.
        If Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then
            ' The message repeats the rejected text so the caller can see what was refused.
            Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
        End If

        ' The leading space is needed because every query ends right after "[Vouchers]", "@ID" or
        ' a parameter name. The checked text is appended exactly as given, including its case and
        ' surrounding whitespace.
        Return " ORDER BY " & strOrderBy

    End Function 'OrderByClause

#End Region

End Class 'clsDbVouchers
