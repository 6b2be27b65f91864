' Reads rows of the PosSaleNotesTemplates table and returns them as a typed dataset, a typed data
' table or a single typed row. The dataset readers run directly on a connection, while the data
' table and data row readers also take a transaction, so they can read inside a transaction the
' caller holds open on that connection. Filters come either from one template ID or from a
' ParamArray of SqlParameters: each parameter name, with its '@' removed, becomes a bracketed
' column name, and the conditions are joined with AND. The Like variants test String values with
' LIKE and other values with =, and the Sort variants append an ORDER BY, built by OrderByTerm,
' after any WHERE clause. Each method rethrows ThreadAbortException unchanged and wraps any other
' failure, including its own parameter-name check, in an ApplicationException that carries a
' method label and the inner exception.
Partial Friend NotInheritable Class clsDbPosSaleNotesTemplates

#Region " Methods - Public - Get Data Sets "

    ''' <summary>
    ''' Returns a typed dataset filtered by the given parameters and sorted by the OrderByTerm
    ''' result for strOrderBy. With no parameters there is no WHERE clause, and every row comes back
    ''' in sorted order. The command carries no transaction, so the connection must have no open
    ''' local transaction: SqlClient refuses to run a command whose Transaction is unset while one
    ''' is pending.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDsPosSaleNotesTemplates
        ' Everything from building the SQL to Fill sits inside the Try, so a bad parameter name
        ' and a database error reach the caller in the same wrapped form.
        Try
            ' Build SQL statement with wild card parameters
            Dim spParam As SqlClient.SqlParameter
            ' Holds one SQL condition per parameter, in the order the parameters were passed; they
            ' are joined with AND, so a row must satisfy all of them.
            Dim aliConditions As New List(Of String)
            ' The column list is fixed, and each reader in this class selects exactly these two
            ' columns into the typed table.
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            ' These same SqlParameter objects are added to the command further down, and a
            ' SqlParameter can belong to only one parameter collection at a time, so callers pass
            ' fresh parameter objects on each call.
            For Each spParam In aspParams
                ' The '@' is required because each name does two jobs: as given, it is the
                ' placeholder in the SQL text, and with the '@' stripped it is the column name.
                ' This throw is inside the Try, so the caller sees it wrapped behind the "Error
                ' retrieving data" prefix, with this text as the inner message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' The operator depends only on the runtime type of the value, not on the
                ' parameter's SqlDbType. A String value gets LIKE, so the caller writes wildcards
                ' such as % into the value itself, while Int32, Nothing or DBNull values get =.
                ' For example, @SaleNotesTemplateText = "Thank%" yields "[SaleNotesTemplateText]
                ' LIKE @SaleNotesTemplateText".
                If TypeOf spParam.Value Is String Then
                    ' Trim removes every leading and trailing '@', so "@SaleNotesTemplateText"
                    ' becomes [SaleNotesTemplateText]. The parameter name must therefore match a
                    ' column of the table, or the server rejects the statement when Fill runs.
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next spParam
            ' With zero parameters no WHERE is added, and the query covers the whole table. Two
            ' parameters, @SaleNotesTemplateID = 5 and @SaleNotesTemplateText = "%note%", give "
            ' WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID AND [SaleNotesTemplateText] LIKE
            ' @SaleNotesTemplateText".
            If aliConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            End If
            ' strOrderBy is appended as plain SQL text after any WHERE clause and is not passed as
            ' a parameter. It must be a valid ORDER BY list such as "[SaleNotesTemplateText]
            ' DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Set parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create dataset
                    Dim dsData As New clsDsPosSaleNotesTemplates
                    ' Fill data set with data
                    sdaAdapter.Fill(dsData, "PosSaleNotesTemplates")
                    ' Return dataset
                    Return dsData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
#Disable Warning BC42105 ' Function doesn't return a value on all paths
#Disable Warning BC42105 ' Function doesn't return a value on all paths
            ' ThreadAbortException is rethrown as it is, so the general handler below does not
            ' wrap it in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure, such as a connection, timeout or SQL error raised by Fill, is
            ' wrapped with a label and the original message, and the original exception stays
            ' reachable through InnerException.
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " & _
                "table ""PosSaleNotesTemplates"": " & ex.Message, ex)
#Enable Warning BC42105 ' Function doesn't return a value on all paths
#Enable Warning BC42105 ' Function doesn't return a value on all paths
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed dataset holding the rows whose SaleNotesTemplateID equals the given ID; an
    ''' ID with no match gives a dataset with no rows rather than Nothing. Fill opens a closed
    ''' connection and closes it again afterwards, and it leaves an already open connection open.
    ''' The 30-second timeout set below equals the SqlCommand default.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intSaleNotesTemplateID As Int32) As clsDsPosSaleNotesTemplates
        Try
            ' Build SQL statement
            Dim strSQL As String = _
                "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]" & _
                " WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Assign parameters
                scmCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create dataset
                    Dim dsData As New clsDsPosSaleNotesTemplates
                    ' Fill data set with data
                    sdaAdapter.Fill(dsData, "PosSaleNotesTemplates")
                    ' Return dataset
                    Return dsData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
#Disable Warning BC42105 ' Function doesn't return a value on all paths
#Disable Warning BC42105 ' Function doesn't return a value on all paths
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " & _
                "table ""PosSaleNotesTemplates"": " & ex.Message, ex)
#Enable Warning BC42105 ' Function doesn't return a value on all paths
#Enable Warning BC42105 ' Function doesn't return a value on all paths
        End Try
    End Function

    ''' <summary>
    ''' Uses the same ID filter as GetDataSet, and appends an ORDER BY built from strOrderBy by
    ''' OrderByTerm after the WHERE clause, since SQL requires ORDER BY to come after WHERE. The
    ''' sort only matters when more than one row carries the ID.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, ByVal intSaleNotesTemplateID As Int32) As clsDsPosSaleNotesTemplates
        Try
            ' Build SQL statement
            Dim strSQL As String = _
                "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]" & _
                " WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Assign parameters
                scmCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create dataset
                    Dim dsData As New clsDsPosSaleNotesTemplates
                    ' Fill data set with data
                    sdaAdapter.Fill(dsData, "PosSaleNotesTemplates")
                    ' Return dataset
                    Return dsData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
#Disable Warning BC42105 ' Function doesn't return a value on all paths
#Disable Warning BC42105 ' Function doesn't return a value on all paths
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataSet: Error retrieving data from " & _
                "table ""PosSaleNotesTemplates"": " & ex.Message, ex)
#Enable Warning BC42105 ' Function doesn't return a value on all paths
#Enable Warning BC42105 ' Function doesn't return a value on all paths
        End Try
    End Function

#End Region ' Get Data Sets

#Region " Methods - Public - Get Records "

    ''' <summary>
    ''' Runs the same ID query as GetDataSet and returns the same kind of dataset; only the label in
    ''' the error message differs, reading GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal intSaleNotesTemplateID As Int32) As clsDsPosSaleNotesTemplates
        Try
            ' Build SQL statement
            Dim strSQL As String = _
                "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]" & _
                " WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Assign parameters
                scmCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create dataset
                    Dim dsData As New clsDsPosSaleNotesTemplates
                    ' Fill data set with data
                    sdaAdapter.Fill(dsData, "PosSaleNotesTemplates")
                    ' Return dataset
                    Return dsData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
#Disable Warning BC42105 ' Function doesn't return a value on all paths
#Disable Warning BC42105 ' Function doesn't return a value on all paths
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetRecord: Error retrieving data from " & _
                "table ""PosSaleNotesTemplates"": " & ex.Message, ex)
#Enable Warning BC42105 ' Function doesn't return a value on all paths
#Enable Warning BC42105 ' Function doesn't return a value on all paths
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed dataset whose rows match every parameter by equality, whatever the value
    ''' type. A String value such as "Thank%" is therefore compared literally, and its % is not a
    ''' wildcard. No parameters gives every row, and, as the command has no transaction, the
    ''' connection must have no open local transaction.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosSaleNotesTemplates
        Try
            ' Build SQL statement
            Dim spParam As SqlClient.SqlParameter
            Dim aliConditions As New List(Of String)
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' Every condition here is an equality test, so @SaleNotesTemplateID = 7 becomes
                ' "[SaleNotesTemplateID] = @SaleNotesTemplateID". A Nothing or DBNull value still
                ' yields =, and under standard SQL NULL comparison that matches no row.
                aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next spParam
            If aliConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            End If
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Set parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create dataset
                    Dim dsData As New clsDsPosSaleNotesTemplates
                    ' Fill data set with data
                    sdaAdapter.Fill(dsData, "PosSaleNotesTemplates")
                    ' Return dataset
                    Return dsData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
#Disable Warning BC42105 ' Function doesn't return a value on all paths
#Disable Warning BC42105 ' Function doesn't return a value on all paths
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetRecord: Error retrieving data from " & _
                "table ""PosSaleNotesTemplates"": " & ex.Message, ex)
#Enable Warning BC42105 ' Function doesn't return a value on all paths
#Enable Warning BC42105 ' Function doesn't return a value on all paths
        End Try
    End Function

    ''' <summary>
    ''' Returns a typed dataset using the same LIKE-or-= rule as GetDataSetLikeSort, but with no
    ''' ORDER BY, so rows come back in whatever order the server returns them.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsPosSaleNotesTemplates
        Try
            ' Build SQL statement with wild card parameters
            Dim spParam As SqlClient.SqlParameter
            Dim aliConditions As New List(Of String)
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' A String value turns the condition into LIKE. A value of "%" alone then matches
                ' every non-null text, and a value without wildcards behaves much like an equality
                ' test.
                If TypeOf spParam.Value Is String Then
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next spParam
            If aliConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            End If
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Set parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create dataset
                    Dim dsData As New clsDsPosSaleNotesTemplates
                    ' Fill data set with data
                    sdaAdapter.Fill(dsData, "PosSaleNotesTemplates")
                    ' Return dataset
                    Return dsData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
#Disable Warning BC42105 ' Function doesn't return a value on all paths
#Disable Warning BC42105 ' Function doesn't return a value on all paths
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetRecord: Error retrieving data from " & _
                "table ""PosSaleNotesTemplates"": " & ex.Message, ex)
#Enable Warning BC42105 ' Function doesn't return a value on all paths
#Enable Warning BC42105 ' Function doesn't return a value on all paths
        End Try
    End Function

#End Region ' Get Records

#Region " Methods - Public - Get Data Rows "

    ''' <summary>
    ''' Returns the first row of the whole table as a typed row, or Nothing when the table is empty;
    ''' with no WHERE or ORDER BY, the server decides which row comes first. The command is enlisted
    ''' in stTransaction, which must belong to scConnection, so the read can run while that
    ''' connection holds an open local transaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates
        ' Starts as Nothing and is set only when Fill returns at least one row, so the Return
        ' after the Try yields Nothing for an empty result.
        Dim drData As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates = Nothing
        Try
            ' Build SQL statement
            Dim strSQL As String = _
                "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create datatable
                    Using dtData As New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        ' Fill data table with data
                        sdaAdapter.Fill(dtData)
                        ' Only row 0 is kept, and any further rows are dropped. The CType expects
                        ' the typed table's rows to be of the typed row class; any failure here is
                        ' wrapped like the others.
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates)
                    End Using ' dtData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataRow: Error retrieving data " & _
                "from table ""PosSaleNotesTemplates"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception occurred, because both Catch blocks throw.
        Return drData
    End Function

    ''' <summary>
    ''' Works like the unfiltered GetDataRow, but narrowed by equality on each parameter's column;
    ''' with no parameters it behaves exactly like that overload. If several rows match, only the
    ''' first one returned is kept.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates
        Dim drData As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates = Nothing
        Try
            ' Build SQL statement
            Dim spParam As SqlClient.SqlParameter
            Dim aliConditions As New List(Of String)
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' For example, @SaleNotesTemplateID = 3 becomes "[SaleNotesTemplateID] =
                ' @SaleNotesTemplateID", and the value reaches the server only as a parameter,
                ' never as SQL text.
                aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next spParam
            If aliConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            End If
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Set parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create datatable
                    Using dtData As New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        ' Fill data table with data
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates)
                    End Using ' dtData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataRow: Error retrieving data " & _
                "from table ""PosSaleNotesTemplates"": " & ex.Message, ex)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Single-row reader using the LIKE-or-= rule. A String pattern such as "Call%" can match
    ''' several templates, and only the first row returned is kept, so callers needing all matches
    ''' use GetDataTableLike.
    ''' </summary>
    Friend Shared Overloads Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates
        Dim drData As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates = Nothing
        Try
            ' Build SQL statement with wild card parameters
            Dim spParam As SqlClient.SqlParameter
            Dim aliConditions As New List(Of String)
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' As in the other Like readers, the operator follows the value's runtime type, so
                ' an Int32 ID parameter is still compared with = while text parameters become
                ' patterns.
                If TypeOf spParam.Value Is String Then
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next spParam
            If aliConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            End If
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Set parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create datatable
                    Using dtData As New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        ' Fill data table with data
                        sdaAdapter.Fill(dtData)
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates)
                    End Using ' dtData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataRow: Error retrieving data " & _
                "from table ""PosSaleNotesTemplates"": " & ex.Message, ex)
        End Try
        Return drData
    End Function

    ''' <summary>
    ''' Looks up one template by ID inside stTransaction and returns its typed row, or Nothing when
    ''' no row has that ID. AddWithValue infers the SQL parameter type from the Int32 argument.
    ''' </summary>
    Friend Shared Overloads Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal intSaleNotesTemplateID As Int32) As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates
        Dim drData As clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates = Nothing
        Try
            ' Build SQL statement
            Dim strSQL As String = _
                "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]" & _
                " WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID"
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Assign parameters
                scmCommand.Parameters.AddWithValue("@SaleNotesTemplateID", intSaleNotesTemplateID)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create datatable
                    Using dtData As New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                        ' Fill data table with data
                        sdaAdapter.Fill(dtData)
                        ' Only the first row is kept, so even an ID held by more than one row
                        ' gives a single result.
                        If dtData.Rows.Count > 0 Then drData = CType(dtData.Rows(0), clsDbPosSaleNotesTemplates.clsDrPosSaleNotesTemplates)
                    End Using ' dtData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataRow: Error retrieving data " & _
                "from table ""PosSaleNotesTemplates"": " & ex.Message, ex)
        End Try
        Return drData
    End Function

#End Region ' Get Data Rows

#Region " Methods - Public - Get Data Tables "

    ''' <summary>
    ''' Returns every row of the table as a typed data table read inside stTransaction; an empty
    ''' table gives a data table with no rows, never Nothing.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Try
            ' Build SQL statement
            Dim strSQL As String = _
                "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create datatable
                    Dim dtData As New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                    ' Fill data table with data
                    sdaAdapter.Fill(dtData)
                    ' Return datatable
                    Return dtData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: Error retrieving data " & _
                "from table ""PosSaleNotesTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows ordered by the OrderByTerm result for strOrderBy, read inside
    ''' stTransaction. As in every Sort method here, strOrderBy is the first argument, ahead of the
    ''' connection.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) _
            As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Try
            ' Build SQL statement
            Dim strSQL As String = _
                "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create datatable
                    Dim dtData As New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                    ' Fill data table with data
                    sdaAdapter.Fill(dtData)
                    ' Return datatable
                    Return dtData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: Error retrieving data " & _
                "from table ""PosSaleNotesTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data table filtered by equality on each parameter's column, read inside
    ''' stTransaction; no parameters yields the whole table.
    ''' </summary>
    Friend Shared Overloads Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Try
            ' Build SQL statement
            Dim spParam As SqlClient.SqlParameter
            Dim aliConditions As New List(Of String)
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next spParam
            ' WHERE is added only when at least one condition exists, so an empty ParamArray does
            ' not leave a dangling " WHERE " in the statement.
            If aliConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            End If
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Set parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create datatable
                    Dim dtData As New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                    ' Fill data table with data
                    sdaAdapter.Fill(dtData)
                    ' Return datatable
                    Return dtData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: Error retrieving data " & _
                "from table ""PosSaleNotesTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the equality filter of GetDataTable with the ordering of GetDataTableSort, read
    ''' inside stTransaction.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Try
            ' Build SQL statement
            Dim spParam As SqlClient.SqlParameter
            Dim aliConditions As New List(Of String)
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                    "] = " & spParam.ParameterName)
            Next spParam
            If aliConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            End If
            ' Appended after the optional WHERE clause, whose presence depends on the parameters;
            ' this order keeps ORDER BY last, as SQL requires. For example, one parameter
            ' @SaleNotesTemplateID gives "... WHERE [SaleNotesTemplateID] = @SaleNotesTemplateID
            ' ORDER BY " followed by the OrderByTerm result.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Set parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create datatable
                    Dim dtData As New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                    ' Fill data table with data
                    sdaAdapter.Fill(dtData)
                    ' Return datatable
                    Return dtData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: Error retrieving data " & _
                "from table ""PosSaleNotesTemplates"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data table counterpart of GetRecordLike, read inside stTransaction: String values become
    ''' LIKE patterns and other values equality tests, with no ORDER BY, so all matching rows come
    ''' back in server order.
    ''' </summary>
    Friend Shared Overloads Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
            As clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
        Try
            ' Build SQL statement with wild card parameters
            Dim spParam As SqlClient.SqlParameter
            Dim aliConditions As New List(Of String)
            Dim strSQL As String = "SELECT [SaleNotesTemplateID], [SaleNotesTemplateText] FROM [PosSaleNotesTemplates]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                End If
                ' For example, @SaleNotesTemplateText = "%fragile%" together with
                ' @SaleNotesTemplateID = 12 returns rows with ID 12 whose text contains "fragile".
                If TypeOf spParam.Value Is String Then
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] LIKE " & spParam.ParameterName)
                Else
                    aliConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & _
                        "] = " & spParam.ParameterName)
                End If
            Next spParam
            If aliConditions.Count > 0 Then
                strSQL &= " WHERE " & Join(aliConditions.ToArray, " AND ")
            End If
            ' Create command
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                scmCommand.CommandTimeout = 30
                ' Set parameters
                scmCommand.Parameters.AddRange(aspParams)
                ' Create adapter
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
                    ' Create datatable
                    Dim dtData As New clsDbPosSaleNotesTemplates.clsDtPosSaleNotesTemplates
                    ' Fill data table with data
                    sdaAdapter.Fill(dtData)
                    ' Return datatable
                    Return dtData
                End Using ' sdaAdapter
            End Using ' scmCommand
        Catch exThread As Threading.ThreadAbortException
            ' Rethrown unchanged, as in every reader here, so only ordinary failures are wrapped
            ' by the handler below.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosSaleNotesTemplates.GetDataTable: Error retrieving data " & _
                "from table ""PosSaleNotesTemplates"": " & ex.Message, ex)
        End Try
    End Function

#End Region ' Get Data Tables

End Class
