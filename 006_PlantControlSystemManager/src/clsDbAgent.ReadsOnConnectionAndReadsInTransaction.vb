Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbAgent
    ''' <summary>
    ''' Retrieves a LIKE-ed DataSet; all records.
    ''' </summary>
    ''' <returns>Returns a populated DataSet.</returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                               ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent

        ' A shared method with no state: the caller owns the connection and keeps it valid for the
        ' whole call.
        Dim dsData As clsDsAgent
        Try
            'Create the SQL Statement.
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            Dim aslArguments As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                ' A name without the leading '@' would give a bad column and parameter reference,
                ' so it is rejected before any SQL is sent.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' String values are matched with LIKE, so the caller supplies any wildcards.
                    ' "ab%" matches values starting with "ab", while "ab" with no wildcard matches
                    ' like equality. The column name is the parameter name with '@' trimmed from
                    ' both ends, so "@fldAgentCode" yields "[fldAgentCode] LIKE @fldAgentCode".
                    ' Every parameter name must therefore be an Agent column.
                    aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Values that are not strings, including DBNull, are compared with "=". A
                    ' DBNull value therefore matches no rows, because "= NULL" is never true in
                    ' SQL.
                    aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslArguments.Count > 0 Then
                ' Conditions are joined with AND in the order given. For example, "@fldAgentCity"
                ' = "North%" and "@fldAgentActive" = True give "WHERE [fldAgentCity] LIKE
                ' @fldAgentCity AND [fldAgentActive] = @fldAgentActive". With no parameters no
                ' WHERE is added and every row comes back.
                strSQL = strSQL & " WHERE " & Join(aslArguments.ToArray(), " AND ")
            End If

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' Each SqlParameter joins this command's parameter collection. ADO.NET refuses a
                ' parameter that already belongs to another collection, so callers pass new
                ' parameter objects on every call.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create the dataset and add the Agent table to it.
                    dsData = New clsDsAgent
                    ' The name "Agent" maps the result onto the typed dataset's table of that
                    ' name; any other name would make Fill add a separate table. Fill opens a
                    ' closed connection and closes it again, and leaves an open connection open.
                    daToFill.Fill(dsData, "Agent")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not disguised as a data error.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped here with the original kept as InnerException, so
            ' callers only need to catch ApplicationException. This includes the parameter-name
            ' check above and SQL errors from a name that is no Agent column. dsData is only
            ' returned after Fill has succeeded.
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function
    ''' <summary>
    ''' Retrieves a LIKE-ed DataSet; all records; and adds an "ORDER BY" clause.
    ''' </summary>
    ''' <returns>Returns a populated DataSet.</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                   ByVal scConnection As SqlConnection, _
                                                   ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent

        ' Same filtering as GetDataSetLike, plus a checked ORDER BY clause.
        Dim dsData As clsDsAgent
        Try
            'Create the SQL Statement.
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            Dim aslArguments As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslArguments.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslArguments.ToArray(), " AND ")
            End If

            ' The ORDER BY text is concatenated into the SQL, so only column names, each with an
            ' optional ASC or DESC, are allowed. For example, "[fldAgentName] DESC,
            ' fldAgentCode" passes, while quotes, semicolons, dashes and parentheses fail. An
            ' empty string also fails, because the pattern needs at least one character.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions
            ' are built.
            strSQL = strSQL & " ORDER BY " & strOrderBy

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create the dataset and add the Agent table to it.
                    dsData = New clsDsAgent
                    daToFill.Fill(dsData, "Agent")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function
    ''' <summary>
    ''' Retrieves a DataSet; filtered by keys.
    ''' Does not add an "ORDER BY" clause.
    ''' </summary>
    ''' <returns>Returns a populated DataSet.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                               ByVal lngfldAgentID As Long) As clsDsAgent

        ' Filters on fldAgentID only. The result holds zero or more rows in the Agent table of a
        ' new dataset.
        Dim dsData As clsDsAgent
        Try
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' AddWithValue infers the parameter type from the Long value, so the ID is sent as
                ' bigint.
                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create the dataset and add the Agent table to it.
                    dsData = New clsDsAgent
                    ' A dataset is returned even when no row matches, with an empty Agent table.
                    daToFill.Fill(dsData, "Agent")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function
    ''' <summary>
    ''' Retrieves a DataSet; filtered by keys.
    ''' Adds an "ORDER BY" clause.
    ''' </summary>
    ''' <returns>Returns a populated DataSet.</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlConnection, _
                                               ByVal lngfldAgentID As Long) As clsDsAgent

        Dim dsData As clsDsAgent
        Try
            ' The clause is checked before the SQL string is built. A failure is wrapped by the
            ' catch below like any other error.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID ORDER BY " & strOrderBy

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create the dataset and add the Agent table to it.
                    dsData = New clsDsAgent
                    daToFill.Fill(dsData, "Agent")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function
    ''' <summary>
    ''' Retrieves a DataSet; filtered by primary keys
    ''' </summary>
    ''' <returns>Returns a populated DataSet</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                              ByVal lngfldAgentID As Long) As clsDsAgent

        ' Same query as GetDataSet by ID; a missing ID gives an empty table, not an error.
        Dim dsData As clsDsAgent
        Try
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create the dataset and add the Agent table to it.
                    dsData = New clsDsAgent
                    daToFill.Fill(dsData, "Agent")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetRecord: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function
    ''' <summary>
    ''' Retrieves a DataSet: can be parameterised.
    ''' </summary>
    ''' <returns>Returns a populated DataSet</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                             ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent

        ' Parameterised equality lookup. Any number of parameters may be given, including none.
        Dim dsData As clsDsAgent
        Try
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            Dim aslArguments As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Unlike the Like variants, every value is compared with "=", strings included. A
                ' '%' in a string value is therefore matched literally, not as a wildcard.
                aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters this returns the whole table, not a single record.
            If aslArguments.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslArguments.ToArray(), " AND ")
            End If

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create the dataset and add the Agent table to it.
                    dsData = New clsDsAgent
                    daToFill.Fill(dsData, "Agent")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetRecord: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function
    ''' <summary>
    ''' Retrieves a LIKE-ed DataSet; all records; parameterised.
    ''' </summary>
    ''' <returns>Returns a populated DataSet.</returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                               ByVal ParamArray aspParams() As SqlParameter) As clsDsAgent

        ' Same LIKE/"=" rules as GetDataSetLike, with errors labelled GetRecord.
        Dim dsData As clsDsAgent
        Try
            'Create the SQL Statement.
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            Dim aslArguments As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslArguments.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslArguments.ToArray(), " AND ")
            End If

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create the dataset and add the Agent table to it.
                    dsData = New clsDsAgent
                    daToFill.Fill(dsData, "Agent")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetRecord: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dsData

    End Function
    ''' <summary>
    ''' Retrieves the first DataRow; all records.
    ''' </summary>
    ''' <returns>Returns the first row, or Nothing if there are no records.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction) As clsDrAgent

        ' Starts as Nothing, so Nothing is returned when the query finds no rows.
        Dim drData As clsDrAgent = Nothing
        Try
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill an Agent table and take its first row.
                    Using dtData As clsDtAgent = New clsDtAgent
                        ' With no ORDER BY, which row comes first is up to the server. Any further
                        ' rows are read and then discarded.
                        daToFill.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            ' The cast relies on the rows created by clsDtAgent being clsDrAgent
                            ' rows.
                            drData = CType(dtData.Rows(0), clsDrAgent)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataRow: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return drData

    End Function
    ''' <summary>
    ''' Retrieves the first DataRow: can be parameterised.
    ''' </summary>
    ''' <returns>Returns the first row, or Nothing if there are no records.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal ParamArray aspParams() As SqlParameter) As clsDrAgent

        ' Stays Nothing when no row matches the conditions.
        Dim drData As clsDrAgent = Nothing
        Try
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            Dim aslArguments As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Equality only, as in the parameterised GetRecord. Use GetDataRowLike for
                ' wildcard matching.
                aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If aslArguments.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslArguments.ToArray(), " AND ")
            End If

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill an Agent table and take its first row.
                    Using dtData As clsDtAgent = New clsDtAgent
                        ' If several rows match, the first one the server returns is kept.
                        daToFill.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrAgent)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataRow: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return drData

    End Function
    ''' <summary>
    ''' Retrieves the first LIKE-ed DataRow; parameterised.
    ''' </summary>
    ''' <returns>Returns the first row, or Nothing if there are no records.</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                                  ByVal stTransaction As SqlTransaction, _
                                                  ByVal ParamArray aspParams() As SqlParameter) As clsDrAgent

        ' Stays Nothing when no row matches.
        Dim drData As clsDrAgent = Nothing
        Try
            'Create the SQL Statement.
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            Dim aslArguments As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same LIKE/"=" split as in GetDataSetLike: string values need their own
                ' wildcards.
                If TypeOf spParam.Value Is String Then
                    aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            If aslArguments.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslArguments.ToArray(), " AND ")
            End If

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill an Agent table and take its first row.
                    Using dtData As clsDtAgent = New clsDtAgent
                        ' First matching row only; which row that is depends on the server,
                        ' because no ORDER BY is added.
                        daToFill.Fill(dtData)
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrAgent)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataRow: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return drData

    End Function
    ''' <summary>
    ''' Retrieves a DataRow; filtered by primary keys.
    ''' </summary>
    ''' <returns>Returns the row, or Nothing if it does not exist.</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                              ByVal stTransaction As SqlTransaction, _
                                              ByVal lngfldAgentID As Long) As clsDrAgent

        Dim drData As clsDrAgent = Nothing
        Try
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' The ID is sent as bigint, inferred from the Long value.
                cmdToExecute.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Fill an Agent table and take its first row.
                    Using dtData As clsDtAgent = New clsDtAgent
                        ' Under a unique key on fldAgentID this gives at most one row. Otherwise
                        ' only the first is kept.
                        daToFill.Fill(dtData)
                        ' A missing ID is not an error: the method returns Nothing.
                        If dtData.Rows.Count > 0 Then
                            drData = CType(dtData.Rows(0), clsDrAgent)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataRow: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return drData

    End Function
    ''' <summary>
    ''' Retrieves a DataTable; all records.
    ''' </summary>
    ''' <returns>Returns a populated DataTable.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction) As clsDtAgent

        ' Every Agent row in server order, read within the given transaction if one is passed.
        Dim dtData As clsDtAgent
        Try
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create and fill the Agent table.
                    dtData = New clsDtAgent
                    ' The table starts empty, so the result holds exactly the rows from this
                    ' query. An empty Agent table gives an empty DataTable, never Nothing.
                    daToFill.Fill(dtData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function
    ''' <summary>
    ''' Retrieves a DataTable; all records; and adds an "ORDER BY" clause.
    ''' </summary>
    ''' <returns>Returns a populated DataTable.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                                    ByVal scConnection As SqlConnection, _
                                                    ByVal stTransaction As SqlTransaction) As clsDtAgent

        Dim dtData As clsDtAgent
        Try
            ' Same ORDER BY check as the other sorting methods; the SQL is only built once it
            ' passes.
            If Not Regex.IsMatch(strOrderBy, SortListPattern) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] ORDER BY " & strOrderBy

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create and fill the Agent table.
                    dtData = New clsDtAgent
                    ' Rows are added in the order the server returned them, so the ORDER BY is
                    ' preserved in the table.
                    daToFill.Fill(dtData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function
    ''' <summary>
    ''' Retrieves a DataTable: can be parameterised.
    ''' </summary>
    ''' <returns>Returns a populated DataTable.</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                                ByVal stTransaction As SqlTransaction, _
                                                ByVal ParamArray aspParams() As SqlParameter) As clsDtAgent

        Dim dtData As clsDtAgent
        Try
            Dim strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            Dim aslArguments As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String values are compared with "=" here as well; there is no LIKE variant
                ' returning a DataTable.
                aslArguments.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next

            If aslArguments.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aslArguments.ToArray(), " AND ")
            End If

            'Create a SQLCommand and SQLAdapter to connect to the DB.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set the command timeout.
                cmdToExecute.CommandTimeout = 30

                ' These parameter objects now belong to this command's collection and cannot be
                ' added to another command.
                cmdToExecute.Parameters.AddRange(aspParams)

                Using daToFill As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                    'Create and fill the Agent table.
                    dtData = New clsDtAgent
                    ' The fill runs inside the caller's transaction when one is passed, so
                    ' uncommitted changes made in that transaction are visible.
                    daToFill.Fill(dtData)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

        Return dtData

    End Function
End Class
