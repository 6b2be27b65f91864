Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesShift

#Region "Database Calls"

#Region "Can Run Custom SQL"

    ''' <summary>
    ''' Fills a dataset with the records in the SqlConnection matching the Sql parameters passed..
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <returns>Dataset filled with records</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsSalesShift

        ' This overload takes no transaction. If scConnection has a pending local transaction, the
        ' command is refused when it runs.
        Dim strSQL As String
        Dim dsData As clsDsSalesShift        'DataSet being built.

        Try
            Dim strWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            For Each spParam In aspParams
                ' Each parameter name doubles as the column name, so "@fldSalesShiftNote" becomes
                ' [fldSalesShiftNote] in the WHERE clause. A name that is not a column of
                ' SalesShift is accepted here and fails only when the query runs.
                If spParam.ParameterName.StartsWith("@") = False Then
                    ' This throw sits inside the Try, so the general catch below wraps it again.
                    ' Callers get an ApplicationException whose inner exception carries this
                    ' message.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Only String values get LIKE, so "%" and "_" in them act as wildcards. With
                    ' @fldSalesShiftComputerName set to "TILL%", every computer name starting with
                    ' TILL matches. Numbers, dates and booleans always compare with =.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull value also lands here and produces "= @name". Under SQL NULL
                    ' comparison rules that matches no row, not the rows holding NULL.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Conditions are joined with AND, so every parameter must match. With no parameters
            ' there is no WHERE and the whole table comes back. Two parameters give "WHERE
            ' [fldSalesShiftClosed] = @fldSalesShiftClosed AND [fldSalesShiftNote] LIKE
            ' @fldSalesShiftNote".
            If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection)
                ' This is 30 seconds, the same as the SqlCommand default. A slower query is
                ' cancelled and reaches the caller through the wrapped error below.
                cmdSelect.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached as they are. A name repeated in
                ' the array is declared twice and the command fails when executed.
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsDsSalesShift
                    ' The table name must match the SalesShift table of the typed dataset so Fill
                    ' loads into it. Any other name would make Fill add a separate untyped table.
                    adpSelect.Fill(dsData, "SalesShift")
                End Using
            End Using
        Catch exp As System.Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            ' The ThreadAbortException catch above has to stay before this one, or the abort would
            ' be wrapped like any other error. The original exception is kept as the inner
            ' exception and its message is appended here.
            Throw New ApplicationException("clsDbSalesShift.GetRecord: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return generated Dataset
        Return dsData

    End Function


#End Region

#Region "No optional Transaction"


#End Region

#Region "Requires Transaction"

    ''' <summary>
    ''' Fills a datarow from the SalesShift table using the first record in the SqlConnection.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <param name="stTransaction">The SqlTransaction to use</param>
    ''' <returns>Populated datarow of data from SalesShift table</returns>
    ''' <remarks>Returned datarow will be nothing if no match found.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDrSalesShift

        ' Without a filter this returns the first row of the whole table. With no ORDER BY, the
        ' server decides which row that is.
        Dim drData As clsDrSalesShift 'DataRow being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try
            drData = Nothing
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' stTransaction has to belong to scConnection, or the command fails when Fill executes
            ' it.
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    'Try to find one and only row si load it. 
                    Using dtSalesShift As New clsDtSalesShift
                        daSelect.Fill(dtSalesShift)
                        ' Only the first row is kept and any further rows are dropped. An empty
                        ' result leaves drData as Nothing.
                        If dtSalesShift.Rows.Count > 0 Then drData = CType(dtSalesShift.Rows(0), clsDrSalesShift)
                    End Using

                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'return the one and possible DataRow
        Return drData

    End Function

    ''' <summary>
    ''' Fills a datarow from the SalesShift table using the record in the SqlConnection matching 
    ''' the Sql parameters passed.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <param name="stTransaction">The SqlTransaction to use</param>
    ''' <returns>Populated datarow of data from SalesShift table</returns>
    ''' <remarks>Returned datarow will be nothing if no match found.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSalesShift

        ' Exact-match lookup: every value, strings included, is compared with =, so "%" and "_"
        ' are matched literally.
        Dim drData As clsDrSalesShift 'DataRow being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try
            drData = Nothing
            Dim strWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The name is trimmed of "@" at both ends to form the column name, and the
                    ' name itself stays as the placeholder.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters there is no WHERE, and the first row of the whole table is
            ' returned.
            If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    'Try to find one and only row si load it. 
                    Using dtSalesShift As New clsDtSalesShift
                        daSelect.Fill(dtSalesShift)
                        ' With several matches, which row comes first depends on the server
                        ' because no ORDER BY is given.
                        If dtSalesShift.Rows.Count > 0 Then drData = CType(dtSalesShift.Rows(0), clsDrSalesShift)
                    End Using

                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'return the one and possible DataRow
        Return drData

    End Function

    ''' <summary>
    ''' Fills a datarow from the SalesShift table using the record in the SqlConnection matching 
    ''' the Sql parameters passed, string values compared with LIKE.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <param name="stTransaction">The SqlTransaction to use</param>
    ''' <returns>Populated datarow of data from SalesShift table</returns>
    ''' <remarks>Returned datarow will be nothing if no match found.</remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrSalesShift

        ' This matches GetDataRow with parameters except that String values use LIKE. A pattern
        ' matching several shifts still yields one row.
        Dim drData As clsDrSalesShift 'DataRow being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try
            drData = Nothing
            Dim strWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    'Try to find one and only row si load it. 
                    Using dtSalesShift As New clsDtSalesShift
                        daSelect.Fill(dtSalesShift)
                        ' Only the first match is returned, and Nothing is returned when nothing
                        ' matches.
                        If dtSalesShift.Rows.Count > 0 Then drData = CType(dtSalesShift.Rows(0), clsDrSalesShift)
                    End Using

                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'return the one and possible DataRow
        Return drData

    End Function

    ''' <summary>
    ''' Fills a datarow from the SalesShift table using the record in the SqlConnection matching 
    ''' the sales shift id passed.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <param name="stTransaction">The SqlTransaction to use</param>
    ''' <param name="lngfldSalesShiftID">The Id of the record to load.</param>
    ''' <returns>Populated datarow of data from SalesShift table</returns>
    ''' <remarks>Returned datarow will be nothing if no match found.</remarks>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSalesShiftID As Int64) As clsDrSalesShift

        Dim drData As clsDrSalesShift 'DataRow being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try
            drData = Nothing
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' The id goes in as a parameter and only the column name is fixed text.
            strSQL &= " WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The Int64 argument makes AddWithValue send the value as bigint.
                cmdSelect.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)

                    'Try to find one and only row si load it. 
                    Using dtSalesShift As New clsDtSalesShift
                        daSelect.Fill(dtSalesShift)
                        ' An unknown id returns Nothing rather than raising an error.
                        If dtSalesShift.Rows.Count > 0 Then drData = CType(dtSalesShift.Rows(0), clsDrSalesShift)
                    End Using

                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataRow: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'return the one and possible DataRow
        Return drData

    End Function

    ''' <summary>
    ''' Fills a DataTable with all the records in the SqlConnection.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <returns>Populated DataTable of data from SalesShift table</returns>
    ''' <remarks>The DataTable will be empty if the SalesShift table has no rows.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtSalesShift

        ' This returns every row of SalesShift with no filter, so the table grows with the data.
        Dim dtData As clsDtSalesShift 'DataTable being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtData = New clsDtSalesShift
                    adpSelect.Fill(dtData)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return dataTable
        Return dtData

    End Function

    ''' <summary>
    ''' Fills a DataTable with all the records in the SqlConnection, sorted.
    ''' </summary>
    ''' <param name="strOrderBy">The fields to sort the table by</param>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <returns>Populated DataTable of data from SalesShift table</returns>
    ''' <remarks>The DataTable will be empty if the SalesShift table has no rows.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDtSalesShift

        Dim dtData As clsDtSalesShift 'DataTable being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try
            ' strOrderBy is placed into the SQL text as written, not as a parameter. It must be a
            ' valid ORDER BY list, such as "[fldSalesShiftOpenDate] DESC, [fldSalesShiftID]". An
            ' empty string leaves the rows unsorted. An invalid string fails at execution and comes
            ' back as an ApplicationException.
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift] ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtData = New clsDtSalesShift
                    adpSelect.Fill(dtData)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return dataTable
        Return dtData

    End Function

    ''' <summary>
    ''' Fills a DataTable with the records in the SqlConnection matching the Sql parameters passed.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <param name="stTransaction">The SqlTransaction</param>
    ''' <returns>Populated DataTable of data from SalesShift table</returns>
    ''' <remarks>The DataTable will be empty if no rows in the data table match the parameters passed.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift

        ' Exact-match filter: strings are compared with =, unlike GetDataTableLike. No parameters
        ' returns every row.
        Dim dtData As clsDtSalesShift 'DataTable being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try
            Dim strWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' The column name comes from the parameter name, so "@fldSalesShiftClosed"
                    ' filters on [fldSalesShiftClosed].
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Every parameter must match, and an empty array leaves the query unfiltered.
            If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtData = New clsDtSalesShift
                    adpSelect.Fill(dtData)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return dataTable
        Return dtData

    End Function

    ''' <summary>
    ''' Fills a DataTable with the records in the SqlConnection matching the Sql parameters passed.
    ''' </summary>
    ''' <param name="strOrderBy">The fields to sort the table by</param>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <param name="stTransaction">The SqlTransaction</param>
    ''' <returns>Populated DataTable of data from SalesShift table</returns>
    ''' <remarks>The DataTable will be empty if no rows in the data table match the parameters passed.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift

        ' Exact-match filter as in GetDataTable with parameters, followed by a sort on strOrderBy.
        Dim dtData As clsDtSalesShift 'DataTable being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try
            Dim strWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")

            ' ORDER BY has to come after the WHERE clause, so this append must stay after the
            ' filter is built. strOrderBy is raw SQL text here as well.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtData = New clsDtSalesShift
                    adpSelect.Fill(dtData)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return dataTable
        Return dtData

    End Function

    ''' <summary>
    ''' Fills a DataTable with the records in the SqlConnection matching the Sql parameters passed..
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <returns>DataTable filled with records</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift

        ' Same filter as GetRecordLike, but it runs inside stTransaction and returns the typed
        ' table instead of a dataset.
        Dim dtData As clsDtSalesShift        'DataTable being built.
        Dim strSQL As String  'SQL statment executed to fill DataTable.

        Try
            Dim strWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Only String values become LIKE patterns, and all other types compare with =.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The conditions are joined with AND. No parameters means every row.
            If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtData = New clsDtSalesShift
                    adpSelect.Fill(dtData)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return generated DataTable
        Return dtData

    End Function

    ''' <summary>
    ''' Fills a DataTable with the records in the SqlConnection matching the Sql parameters passed..
    ''' </summary>
    ''' <param name="strOrderBy">The fields to sort the table by</param>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <returns>DataTable filled with records</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtSalesShift

        ' LIKE filter as in GetDataTableLike, followed by a sort on strOrderBy.
        Dim dtData As clsDtSalesShift        'DataTable being built.
        Dim strSQL As String  'SQL statment executed to fill DataTable.

        Try
            Dim strWhere As New Generic.List(Of String)
            Dim spParam As SqlParameter
            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            For Each spParam In aspParams
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")

            ' This append must stay after the WHERE clause is built. strOrderBy is inserted as raw
            ' SQL text.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtData = New clsDtSalesShift
                    adpSelect.Fill(dtData)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return generated DataTable
        Return dtData

    End Function

    ''' <summary>
    ''' Fills a DataTable with the records in the SqlConnection matching the sales id passed.
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <param name="lngfldSalesShiftID">The Id of the record to fill the table with.</param>
    ''' <returns>Populated DataTable of data from SalesShift table</returns>
    ''' <remarks>The DataTable will be empty if no rows in the data table match the sales id.</remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSalesShiftID As Int64) As clsDtSalesShift

        ' This returns a table holding the shifts with this id, and an empty table when there are
        ' none.
        Dim dtData As clsDtSalesShift 'DataTable being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try

            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            strSQL &= " WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The Int64 argument is sent as bigint.
                cmdSelect.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtData = New clsDtSalesShift
                    adpSelect.Fill(dtData)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return dataTable
        Return dtData

    End Function

    ''' <summary>
    ''' Fills a DataTable with the records in the SqlConnection matching the sales id passed.
    ''' </summary>
    ''' <param name="strOrderBy">The fields to sort the table by</param>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <param name="lngfldSalesShiftID">The Id of the record to fill the table with.</param>
    ''' <returns>Populated DataTable of data from SalesShift table</returns>
    ''' <remarks>The DataTable will be empty if no rows in the data table match the sales id.</remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldSalesShiftID As Int64) As clsDtSalesShift

        ' This is the same query as GetDataTable by id, with strOrderBy appended after the WHERE
        ' clause.
        Dim dtData As clsDtSalesShift 'DataTable being built.
        Dim strSQL As String 'SQL statment executed to fill DataTable.

        Try

            strSQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            strSQL &= " WHERE [fldSalesShiftID] = @fldSalesShiftID"
            ' strOrderBy is still appended and must be valid SQL even though the filter is a
            ' single id. An empty string leaves the rows unsorted.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                Using daSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dtData = New clsDtSalesShift
                    daSelect.Fill(dtData)
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataTable: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return dataTable
        Return dtData

    End Function

    ''' <summary>
    ''' Fills a dataset with the records in the SqlConnection. 
    ''' </summary>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <returns>Dataset filled with ALL records from the SalesShift table</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsSalesShift

        ' This loads all rows into the SalesShift table of a new typed dataset, with no filter and
        ' no sort.
        Dim dsData As clsDsSalesShift        'DataSet being built.
        Dim sQL As String               'SQL statment executed to fill DataTable.

        Try
            sQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            Using cmdSelect As New SqlClient.SqlCommand(sQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsDsSalesShift
                    ' "SalesShift" has to match the typed dataset's table name, or Fill creates an
                    ' extra table instead of filling the typed one.
                    adpSelect.Fill(dsData, "SalesShift")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return generated Dataset
        Return dsData

    End Function

    ''' <summary>
    ''' Fills a dataset with the records in the SqlConnection. 
    ''' </summary>
    ''' <param name="strOrderBy">The fields to sort the table by</param>
    ''' <param name="scConnection">The SqlConnection to use</param>
    ''' <param name="stTransaction">The SqlTransaction</param>
    ''' <returns>Dataset filled with ALL records from the SalesShift table</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction) As clsDsSalesShift

        ' This is the same as GetDataSet with a sort, and strOrderBy has the same rules as in
        ' GetDataTableSort.
        Dim dsData As clsDsSalesShift        'DataSet being built.
        Dim sQL As String               'SQL statment executed to fill DataTable.

        Try
            sQL = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            ' strOrderBy is inserted as raw SQL text, for example "[fldSalesShiftCloseDate] DESC".
            ' An empty value leaves the rows unsorted; an invalid value fails at execution.
            sQL = sQL & " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdSelect As New SqlClient.SqlCommand(sQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                Using adpSelect As New SqlClient.SqlDataAdapter(cmdSelect)
                    dsData = New clsDsSalesShift
                    ' The table name must match the typed dataset's SalesShift table so the sorted
                    ' rows land in it.
                    adpSelect.Fill(dsData, "SalesShift")
                End Using
            End Using
        Catch exp As Threading.ThreadAbortException
            'Do not do anything with this!
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataSet: Error retrieving data from table ""SalesShift"": " & exp.Message, exp)
        End Try

        'Return generated Dataset
        Return dsData

    End Function


#End Region


#End Region

End Class
