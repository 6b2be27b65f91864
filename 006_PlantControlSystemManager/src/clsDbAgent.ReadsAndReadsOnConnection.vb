' Reads rows of the Agent table into the typed clsDtAgent table, clsDsAgent dataset or clsDrAgent
' row, always selecting the same sixteen columns. Each reader except GetDataRow opens its own
' connection from modGlobals.Connection.PcsConnectionString, fills through a SqlDataAdapter and
' disposes everything before returning. GetDataRow instead runs on a connection the caller
' supplies. Filters come either from an agent ID sent as a parameter, or from caller-built
' SqlParameter objects whose names become both the column name and the placeholder. Names are
' checked by CheckSqlText and sort clauses by CheckSortText before they are written into the SQL
' text. Failures other than a thread abort are rethrown as ApplicationException, with the original
' kept as InnerException.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsDbAgent

    ''' <summary>
    ''' Guards text that goes straight into the SQL instead of being passed as a parameter, namely
    ''' parameter names. Only letters, digits, underscore, brackets, dots, commas, @ and whitespace
    ''' pass, while text with a quote, semicolon, dash or parenthesis throws. Nothing and an empty
    ''' string come back unchanged.
    ''' </summary>
    Private Shared Function CheckSqlText(strText As String) As String
        ' The pattern is anchored at both ends and uses *, so every character must be in the
        ' allowed set. For example, "@fldAgentCity" passes, but "@fldAgentCity;--" fails on the
        ' semicolon. AndAlso skips the regex for Nothing, and an empty string matches the *
        ' anyway.
        If strText IsNot Nothing AndAlso Not Regex.IsMatch(strText, "^[\w\[\]\.,@\s]*$") Then
            Throw New ApplicationException("Invalid characters in SQL text: " & strText)
        End If
        ' Every caller in this file ignores the returned value and calls the function only so that
        ' it throws on bad text.
        Return strText
    End Function

    ''' <summary>
    ''' Guards a sort clause, which goes straight into the SQL after ORDER BY. Only a comma-separated
    ''' list of column names, each optionally followed by ASC or DESC, passes, so
    ''' "[fldAgentName] DESC, [fldAgentCity]" is accepted. Nothing and an empty string give a term
    ''' that leaves the rows unsorted.
    ''' </summary>
    Private Shared Function CheckSortText(strOrderBy As String) As String
        ' The test runs before OrderByTerm, so rejected text never reaches the term that gets
        ' built from it.
        If Not IsSafeOrderBy(strOrderBy) Then
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' Callers append this returned term, not the raw strOrderBy, after ORDER BY.
        Return OrderByTerm(strOrderBy)
    End Function

#Region "GetDataTable Overloads"
    
    ''' <summary>
    ''' Returns a typed clsDtAgent holding the rows whose fldAgentID equals the argument. When no
    ''' row matches, the table comes back empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(lngfldAgentID As Long) As clsDtAgent

        ' The Try also covers opening the connection, so connection failures are wrapped the same
        ' way as SQL errors.
        Try

            ' The ID is never written into the text; it goes in only as the @fldAgentID parameter
            ' added below.
            Const strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            ' The connection is opened fresh for each call. The Using blocks close and dispose it
            ' both when the Return inside them runs and when an exception escapes.
            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    ' The timeout is in seconds. A query still running after 30 seconds fails and
                    ' is wrapped by the Catch below.
                    scADONetCommand.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Long, so the ID is sent as a
                    ' bigint.
                    scADONetCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dtTable As New clsDtAgent
                        ' Fill without a table name loads the result straight into the typed
                        ' table, mapping result columns onto its columns by name.
                        daADONetAdapter.Fill(dtTable)
                        ' Returning inside the Using blocks still disposes the adapter, command
                        ' and connection before the caller receives the filled table.
                        Return dtTable
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it keeps its own type instead of turning
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including a rejected name or sort text, becomes an
            ' ApplicationException that names the method and table and carries the original as
            ' InnerException.
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function
    
    ''' <summary>
    ''' Same filter and columns as GetDataTable(lngfldAgentID), with the caller's sort clause
    ''' appended to the fixed text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(strOrderBy As String, lngfldAgentID As Long) As clsDtAgent

        Try

            ' The constant ends with "ORDER BY " and its trailing space, so the checked term can
            ' be concatenated directly after it.
            Const strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID ORDER BY "

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                ' The sort text is appended after the ORDER BY at the end of the constant.
                ' CheckSortText limits what it may contain.
                Using scADONetCommand As New SqlCommand(strSQL & CheckSortText(strOrderBy), scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    ' Only the ID is parameterised here. The sort term is part of the command
                    ' text, which is why it is checked first.
                    scADONetCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dtTable As New clsDtAgent
                        daADONetAdapter.Fill(dtTable)
                        Return dtTable
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataTable: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSet Overloads"

    ''' <summary>
    ''' Returns every row of Agent, unfiltered and in whatever order the server produces.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsAgent

        Try

            Const strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    
                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        ' The table name "Agent" tells Fill which dataset table to load. Every
                        ' overload returning clsDsAgent uses this same name, so callers find their
                        ' rows in one place.
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows of Agent, ordered by the caller's checked sort clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsAgent

        Try

            Const strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] ORDER BY "

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                ' CheckSortText is called after the connection is open but still inside the Try. A
                ' rejected clause therefore reaches the caller wrapped in ApplicationException,
                ' and no query is sent.
                Using scADONetCommand As New SqlCommand(strSQL & CheckSortText(strOrderBy), scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    
                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the rows that equal every supplied parameter's value, joined with AND. The column
    ''' for each parameter is its name without the @.
    ''' </summary>
    Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsAgent

        Try
            ' Collects one condition per parameter, in the order the parameters were passed.
            Dim strWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"
            ' Called with no arguments, the ParamArray is an empty array, so the loop adds
            ' nothing.
            For Each spParam In aspParams

                ' The leading @ is required because the same name serves as the SQL placeholder
                ' and, once stripped, as the column name.
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The name is checked because it is written into the SQL text, while the value
                ' travels only as a parameter.
                CheckSqlText(spParam.ParameterName)

                ' Trim("@"c) strips @ from both ends. For example, "@fldAgentCity" yields
                ' "[fldAgentCity] = @fldAgentCity".
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            ' With no parameters there is no WHERE, so every row comes back, just as with
            ' GetDataSet().
            If strWhere.Count > 0 Then
                ' For example, @fldAgentState and @fldAgentActive give " WHERE [fldAgentState] =
                ' @fldAgentState AND [fldAgentActive] = @fldAgentActive".
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    ' The caller's own SqlParameter objects are attached, carrying the values and
                    ' types the caller set. Their names match the placeholders because the WHERE
                    ' text was built from them.
                    scADONetCommand.Parameters.AddRange(aspParams)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same equality filter as GetDataSet with parameters, followed by the caller's checked sort
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsAgent

        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"
            For Each spParam In aspParams

                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckSqlText(spParam.ParameterName)

                ' Each condition compares the stripped column name with its own parameter, so
                ' parameters for different columns do not interact.
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' An empty or Nothing sort text passes CheckSortText and leaves the rows unsorted.
            strSQL += " ORDER BY " & CheckSortText(strOrderBy)
            ' The whole SQL text, including the checked names and sort term, is built before the
            ' connection opens, so invalid input throws without any connection being made.
            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    ' The parameters are added after the text is final, so every placeholder in
                    ' the WHERE has a matching parameter.
                    scADONetCommand.Parameters.AddRange(aspParams)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Like GetDataSet with parameters, except that string values are compared with LIKE. Callers
    ''' therefore supply their own wildcards in the value.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsAgent

        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"
            For Each spParam In aspParams

                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckSqlText(spParam.ParameterName)

                ' The branch depends on the runtime type of Value. A String such as "Mel%" for
                ' @fldAgentCity matches cities starting with Mel, while a string with no % or _
                ' acts like an equality test.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Any value that is not a String, such as a Boolean for fldAgentActive, a
                    ' number or DBNull.Value, gets an = comparison.
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    ' The values, including any wildcards, reach the server only as parameters,
                    ' never as SQL text.
                    scADONetCommand.Parameters.AddRange(aspParams)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Mixed LIKE and = filter as in GetDataSetLike, followed by the caller's checked sort clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsAgent

        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"
            For Each spParam In aspParams

                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckSqlText(spParam.ParameterName)

                ' The same type test as GetDataSetLike decides between LIKE and = for each
                ' parameter.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' ORDER BY is appended after any WHERE clause, because SQL requires that order.
            strSQL += " ORDER BY " & CheckSortText(strOrderBy)
            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    scADONetCommand.Parameters.AddRange(aspParams)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function
    
    ''' <summary>
    ''' Dataset counterpart of GetDataTable(lngfldAgentID). The matching rows land in the dataset's
    ''' "Agent" table.
    ''' </summary>
    Friend Shared Function GetDataSet(lngfldAgentID As Long) As clsDsAgent

        Try

            Const strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    ' As in the other ID overloads, the value is sent as a bigint parameter, never
                    ' as SQL text.
                    scADONetCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Dataset counterpart of GetDataTableSort: rows for one ID, sorted by the checked clause.
    ''' </summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, lngfldAgentID As Long) As clsDsAgent

        Try

            Const strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID ORDER BY "

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                ' The checked term follows the "ORDER BY " that ends the constant.
                Using scADONetCommand As New SqlCommand(strSQL & CheckSortText(strOrderBy), scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    scADONetCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetDataSet: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetRecord Overloads"
    
    ''' <summary>
    ''' Runs the same query and returns the same dataset shape as GetDataSet(lngfldAgentID). Only
    ''' the method name in the error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(lngfldAgentID As Long) As clsDsAgent

        Try

            Const strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent] WHERE [fldAgentID] = @fldAgentID"

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    scADONetCommand.Parameters.AddWithValue("@fldAgentID", lngfldAgentID)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetRecord: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same equality filter as GetDataSet with parameters. Nothing limits the result to
    ''' one row, so every matching row is returned.
    ''' </summary>
    Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsAgent

        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"
            For Each spParam In aspParams

                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckSqlText(spParam.ParameterName)

                ' For example, "@fldAgentCode" yields "[fldAgentCode] = @fldAgentCode".
                strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)

            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    scADONetCommand.Parameters.AddRange(aspParams)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetRecord: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same LIKE-or-= filter as GetDataSetLike, reported under the GetRecord name on
    ''' failure.
    ''' </summary>
    Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsAgent

        Try
            Dim strWhere As New List(Of String)
            Dim strSQL As String
            strSQL = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"
            For Each spParam In aspParams

                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                CheckSqlText(spParam.ParameterName)

                ' Strings get LIKE with the caller's wildcards, and all other value types get =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhere.Count > 0 Then
                strSQL += " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            Using scADONetConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scADONetConnection.Open()

                Using scADONetCommand As New SqlCommand(strSQL, scADONetConnection)
                    scADONetCommand.CommandTimeout = 30
                    scADONetCommand.Parameters.AddRange(aspParams)

                    Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)
                        Dim dsDataSet As New clsDsAgent
                        daADONetAdapter.Fill(dsDataSet, "Agent")
                        Return dsDataSet
                    End Using
                End Using

                scADONetConnection.Close()
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbAgent.GetRecord: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try
    End Function

#End Region
    
    ''' <summary>
    ''' Runs on the caller's connection and returns the first row of the unfiltered Agent table, or
    ''' Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(scConnection As SqlConnection) As clsDrAgent

        ' Starting as Nothing means an empty result returns Nothing rather than throwing.
        Dim drRecord As clsDrAgent = Nothing

        Try

            Const strSQL As String = "SELECT [fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode] FROM [Agent]"

            ' The connection is not opened, closed or disposed here, so the caller owns it.
            ' SqlDataAdapter.Fill opens a closed connection for the fill and closes it again, and
            ' it leaves an already open connection open.
            Using scADONetCommand As New SqlCommand(strSQL, scConnection)
                scADONetCommand.CommandTimeout = 30

                Using daADONetAdapter As New SqlDataAdapter(scADONetCommand)

                    ' The row is taken out before End Using disposes the temporary table.
                    Using dtTable As New clsDtAgent
                        daADONetAdapter.Fill(dtTable)
                        ' The cast relies on rows of clsDtAgent being clsDrAgent. With no ORDER
                        ' BY, which row comes first depends on the server.
                        If dtTable.Rows.Count > 0 Then drRecord = CType(dtTable.Rows(0), clsDrAgent)
                    End Using

                End Using
            End Using

            ' The return comes after all the Using blocks have closed, so the command and adapter
            ' are already disposed.
            Return drRecord

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped like those of the other readers, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbAgent.GetDataRow: Error retrieving data from table ""Agent"": " & ex.Message, ex)
        End Try

    End Function
End Class
