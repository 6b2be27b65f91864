Partial Friend NotInheritable Class clsDbBatchProductTemplate

#Region "Data Access - Select"
#Region "Data Table"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It always selects all records within the table
    ''' </summary>
    ''' <returns>clsDtBatchProductTemplate</returns>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtBatchProductTemplate

        ' The table variable is declared outside the Try so that the Return below can see it.
        ' Return is only reached after Fill has succeeded, because every failure leaves the method
        ' by a Throw.
        Dim dtData As clsDtBatchProductTemplate

        ' The command is given both the connection and the transaction. If the connection has an
        ' open transaction, ADO.NET refuses a command that does not carry it, so callers working
        ' inside a transaction must pass it here. Callers outside one pass Nothing. Fill opens a
        ' closed connection and closes it again afterwards, and leaves an already open connection
        ' open.
        Try

            Dim strSQL As String
            ' This column list is the same in every method of this class. Fill matches result
            ' columns to the typed table's columns by name, so a column renamed here must also be
            ' renamed in the typed table.
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the DataTable object
                    dtData = New clsDtBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dtData)

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so an aborting thread is never reported as a
            ' data error.
            Throw
        Catch Ex As Exception
            ' Any other failure, including a timeout after the command's 30 second limit, is
            ' wrapped in an ApplicationException. The original exception is kept as InnerException
            ' and its message is appended to this text.
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        ' When no rows match, this is an empty table, not Nothing.
        Return dtData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It always selects all records within the table
    ''' </summary>
    ''' <param name="strOrderBy">The name of the column to order the results by.</param>
    ''' <returns>clsDtBatchProductTemplate</returns>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtBatchProductTemplate

        Dim dtData As clsDtBatchProductTemplate

        Try

            Dim strSQL As String
            ' strOrderBy is appended exactly as given, so it may name one or more columns with ASC
            ' or DESC, for example "[fldBatchProductTemplateName] DESC".
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate] " & _
                     "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the DataTable object
                    dtData = New clsDtBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dtData)

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' The text names GetDataTable even though it is raised from this sorted variant, so
            ' the method name in the message alone does not tell the two apart.
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects the records from the table that 
    ''' satisfy the parameters passed in.
    ''' </summary>
    ''' <returns>clsDtBatchProductTemplate</returns>
    ''' <remarks>
    ''' This function should only be customised if the default search algorithm proves
    ''' inadequate.
    ''' </remarks>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBatchProductTemplate

        ' Each parameter object is added to this command's parameter collection. ADO.NET refuses a
        ' parameter that still belongs to another command's collection, so each call needs fresh
        ' SqlParameter objects.
        Dim dtData As clsDtBatchProductTemplate

        Try

            ' One condition is built for each parameter. The parameter name doubles as the column
            ' name, so the names must match real columns of BatchProductTemplate.
            Dim lstrWhere As New Generic.List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Check for any parameters
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This Throw is inside the Try, so the caller receives it wrapped by the
                    ' general catch below, with the retrieval error text in front of it.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Trim removes '@' from both ends of the name. For example,
                ' "@fldBatchProductTemplateActive" becomes "[fldBatchProductTemplateActive] =
                ' @fldBatchProductTemplateActive". The value itself never enters the SQL text;
                ' only the name does.
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Check for any columns to be searched
            If lstrWhere.Count > 0 Then
                ' The leading space is needed because the base text ends at "]". With no
                ' parameters the list is empty, no WHERE is added, and every row is returned. Two
                ' parameters give "WHERE [a] = @a AND [b] = @b", so all conditions must hold.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the DataTable object
                    dtData = New clsDtBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dtData)

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that callers can still tell a thread abort apart from a failed
            ' query.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        ' An empty table, not Nothing, when no row satisfies every condition.
        Return dtData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects the records from the table that 
    ''' satisfy the parameters passed in.
    ''' </summary>
    ''' <param name="strOrderBy">The name of the column to order the results by.</param>
    ''' <returns>clsDtBatchProductTemplate</returns>
    ''' <remarks>
    ''' This function should only be customised if the default search algorithm proves
    ''' inadequate.
    ''' </remarks>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBatchProductTemplate

        Dim dtData As clsDtBatchProductTemplate

        Try

            ' Conditions are collected first and joined afterwards, so the WHERE keyword is only
            ' written when there is at least one condition.
            Dim lstrWhere As New Generic.List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Check for any parameters
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The name check runs before any SQL is built, so a badly named parameter
                    ' stops the call before the database is touched.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A parameter whose value is DBNull.Value produces "= NULL". Under the default
                ' ANSI_NULLS setting that matches no rows, so this form cannot select rows where
                ' the column is null.
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Check for any columns to be searched
            If lstrWhere.Count > 0 Then
                ' Conditions are joined with AND. For example, the name and active flag together
                ' return only rows where both match.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' ORDER BY has to come after the WHERE clause, so it is appended only once the
            ' conditions are in place.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the DataTable object
                    dtData = New clsDtBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dtData)

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' The message names GetDataTable here too, so the inner exception is the better guide
            ' to what failed.
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects the records from the table that 
    ''' satisfy the parameters passed in.
    ''' </summary>
    ''' <returns>clsDtBatchProductTemplate</returns>
    ''' <remarks>
    ''' This function should only be customised if the default search algorithm proves
    ''' inadequate.
    ''' </remarks>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBatchProductTemplate

        Dim dtData As clsDtBatchProductTemplate

        Try

            ' Same building rules as the exact-match version, except that string values are
            ' compared with LIKE.
            Dim lstrWhere As New Generic.List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Check for any parameters
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Like the other name checks, this one is caught and wrapped by the general
                    ' handler below.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only values that are .NET strings at call time get LIKE. The caller supplies any
                ' wildcards in the value, for example "Mix%" for names starting with Mix. Without
                ' wildcards, LIKE behaves much like equality, but '_', '%' and '[' in the value
                ' still act as pattern characters.
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, flags, Nothing and DBNull.Value are compared with "=", so a boolean
                    ' active flag is still matched exactly.
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Check for any columns to be searched
            If lstrWhere.Count > 0 Then
                ' With no parameters this returns all rows, the same as the unfiltered
                ' GetDataTable.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the DataTable object
                    dtData = New clsDtBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dtData)

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        ' An empty table when nothing matches the patterns.
        Return dtData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects the records from the table that 
    ''' satisfy the parameters passed in.
    ''' </summary>
    ''' <param name="strOrderBy">The name of the column to order the results by.</param>
    ''' <returns>clsDtBatchProductTemplate</returns>
    ''' <remarks>
    ''' This function should only be customised if the default search algorithm proves
    ''' inadequate.
    ''' </remarks>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDtBatchProductTemplate

        Dim dtData As clsDtBatchProductTemplate

        Try

            Dim lstrWhere As New Generic.List(Of String)
            Dim strSQL As String
            ' This combines the LIKE rules with a caller-supplied order. The order text is
            ' appended after the WHERE clause.
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Check for any parameters
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A string parameter on a non-text column still gets LIKE, and the server then
                ' converts the column for the comparison.
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Check for any columns to be searched
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' strOrderBy is taken as it stands.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the DataTable object
                    dtData = New clsDtBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dtData)

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function

#End Region
#Region "Single Row"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects a single record from the table by 
    ''' a unique key.
    ''' </summary>
    ''' <returns>clsDtBatchProductTemplate</returns>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBatchProductTemplateID As Long) As clsDtBatchProductTemplate

        ' The lookup matches on fldBatchProductTemplateID alone. An ID with no row gives an empty
        ' table rather than Nothing or an error.
        Dim dtData As clsDtBatchProductTemplate

        Try

            Dim strSQL As String
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate] " & _
                     "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' AddWithValue infers the SQL type from the .NET value, so a Long is sent as
                ' bigint.
                scCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the DataTable object
                    dtData = New clsDtBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dtData)

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, the same as in the other selects.
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects a single record from the table by 
    ''' a unique key.
    ''' </summary>
    ''' <param name="strOrderBy">The name of the column to order the results by.</param>
    ''' <returns>clsDtBatchProductTemplate</returns>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldBatchProductTemplateID As Long) As clsDtBatchProductTemplate

        Dim dtData As clsDtBatchProductTemplate

        Try

            Dim strSQL As String
            ' The same key lookup as above with an ORDER BY appended. The key filter fixes which
            ' rows come back, and strOrderBy only sets their order.
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate] " & _
                     "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID " & _
                     "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Sent as bigint, the type inferred from the Long argument.
                scCommand.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the DataTable object
                    dtData = New clsDtBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dtData)

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataTable: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        Return dtData

    End Function

#End Region
#End Region

#Region "Data Access - Special Selects"
#Region "Data Set Version"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a dataset with all records of the table
    ''' </summary>
    ''' <returns>clsDsBatchProductTemplate</returns>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsBatchProductTemplate

        ' The dataset version fills the table named "BatchProductTemplate" inside the typed
        ' dataset. If the dataset has no table by that name, Fill creates a new untyped one, so
        ' this name must match the dataset's table.
        Dim dsData As clsDsBatchProductTemplate

        Try

            Dim strSQL As String
            ' Unfiltered, so every row in the table is loaded into the dataset.
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the dataset
                    dsData = New clsDsBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dsData, "BatchProductTemplate")

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Dataset failures are reported under GetDataSet, with the original exception kept as
            ' InnerException.
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        ' When the table has no rows, the dataset still exists and its table is empty.
        Return dsData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Populates a dataset with all records of the table
    ''' </summary>
    ''' <param name="strOrderBy">The name of the column to order the results by.</param>
    ''' <returns>clsDsBatchProductTemplate</returns>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsBatchProductTemplate

        Dim dsData As clsDsBatchProductTemplate

        Try

            Dim strSQL As String
            ' strOrderBy is placed after FROM verbatim, with no WHERE clause in between.
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate] " & _
                     "ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the dataset
                    dsData = New clsDsBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dsData, "BatchProductTemplate")

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' This text is shared by all the dataset variants, so the sorted and filtered ones
            ' report as GetDataSet as well.
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        Return dsData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects the records from the table that 
    ''' satisfy the parameters passed in within a DataSet.
    ''' </summary>
    ''' <returns>clsDsBatchProductTemplate</returns>
    ''' <remarks>
    ''' This function should only be customised if the default search algorithm proves
    ''' inadequate.
    ''' </remarks>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate

        ' This follows the same exact-match rules as the DataTable version: every parameter name
        ' must start with '@' and must name a column.
        Dim dsData As clsDsBatchProductTemplate

        Try

            Dim lstrWhere As New Generic.List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Check for any parameters
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, "@fldBatchProductTemplateProductCode" becomes
                ' "[fldBatchProductTemplateProductCode] = @fldBatchProductTemplateProductCode".
                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Check for any columns to be searched
            If lstrWhere.Count > 0 Then
                ' The WHERE clause is skipped when the ParamArray is empty, so the whole table is
                ' loaded.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the dataset
                    dsData = New clsDsBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dsData, "BatchProductTemplate")

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        Return dsData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects the records from the table that 
    ''' satisfy the parameters passed in within a DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">The name of the column to order the results by.</param>
    ''' <returns>clsDsBatchProductTemplate</returns>
    ''' <remarks>
    ''' This function should only be customised if the default search algorithm proves
    ''' inadequate.
    ''' </remarks>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate

        Dim dsData As clsDsBatchProductTemplate

        Try

            Dim lstrWhere As New Generic.List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Check for any parameters
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Raised inside the Try, so it reaches the caller wrapped in the GetDataSet
                    ' error text.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next spParam

            ' Check for any columns to be searched
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' The ORDER BY must follow the WHERE clause, so it is appended after the conditions.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the dataset
                    dsData = New clsDsBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dsData, "BatchProductTemplate")

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        Return dsData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects the records from the table that 
    ''' satisfy the parameters passed in within a DataSet.
    ''' </summary>
    ''' <returns>clsDsBatchProductTemplate</returns>
    ''' <remarks>
    ''' This function should only be customised if the default search algorithm proves
    ''' inadequate.
    ''' </remarks>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate

        Dim dsData As clsDsBatchProductTemplate

        Try

            Dim lstrWhere As New Generic.List(Of String)
            Dim strSQL As String
            ' Same pattern rules as GetDataTableLike. Callers must put their own '%' or '_'
            ' wildcards into string values.
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Check for any parameters
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The type test looks at the runtime value. A string held in an Object parameter
                ' therefore gets LIKE, while a null value falls to "=".
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Check for any columns to be searched
            If lstrWhere.Count > 0 Then
                ' With every parameter present, rows must satisfy all the LIKE and "=" conditions
                ' together.
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the dataset
                    dsData = New clsDsBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dsData, "BatchProductTemplate")

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        Return dsData

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' This routine provides a mechanism implementing the default SELECT
    ''' functionality of the module.  It selects the records from the table that 
    ''' satisfy the parameters passed in within a DataSet.
    ''' </summary>
    ''' <param name="strOrderBy">The name of the column to order the results by.</param>
    ''' <returns>clsDsBatchProductTemplate</returns>
    ''' <remarks>
    ''' This function should only be customised if the default search algorithm proves
    ''' inadequate.
    ''' </remarks>
    ''' ----------------------------------------------------------------------------- 
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate

        Dim dsData As clsDsBatchProductTemplate

        Try

            Dim lstrWhere As New Generic.List(Of String)
            Dim strSQL As String
            ' This combines the pattern filter with caller ordering, the most general of the
            ' dataset selects.
            strSQL = "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                     "FROM [BatchProductTemplate]"

            ' Check for any parameters
            For Each spParam As SqlClient.SqlParameter In aspParams

                ' Check parameter name
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstrWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next spParam

            ' Check for any columns to be searched
            If lstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Sorting is applied after filtering.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create the Command object
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set command timeout
                scCommand.CommandTimeout = 30

                ' Add Parameters
                scCommand.Parameters.AddRange(aspParams)

                ' Create the data adapter
                Using daData As New SqlClient.SqlDataAdapter(scCommand)

                    ' Create the dataset
                    dsData = New clsDsBatchProductTemplate

                    ' Fill the table
                    daData.Fill(dsData, "BatchProductTemplate")

                End Using

            End Using

            ' Catch any errors
        Catch Ex As System.Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table " & Chr(34) & "BatchProductTemplate" & Chr(34) & ": " & Ex.Message, Ex)
        End Try

        ' The dataset is returned even when the filter matches nothing; its table is then empty.
        Return dsData

    End Function

#End Region
#End Region

End Class
