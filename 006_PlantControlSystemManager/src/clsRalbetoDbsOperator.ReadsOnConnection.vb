' Reads rows from the sOperator table over a SqlConnection the caller supplies, and returns them
' as a typed clsRalbetoDtsOperator table, a typed clsRalbetoDssOperator data set or a single typed
' row. Each method builds a SELECT of the same six columns. Some methods then add a WHERE clause
' built from the caller's SqlParameter names, and some add an ORDER BY clause that
' CheckSortExpression must first accept. The command runs through a SqlDataAdapter with a
' 15-second timeout. In the Like variants, string values are tested with LIKE and every other
' value with '='; all filters are joined with AND. Any failure other than a thread abort comes
' back as an ApplicationException, with the original exception kept as its inner exception.
#Region " Imports "

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Threading

#End Region


Partial Friend NotInheritable Class clsRalbetoDbsOperator


#Region " Sort Check "

    ''' <summary>
    ''' Gatekeeper for every ORDER BY in this file. The string it returns is pasted into the SQL
    ''' verbatim, so the regular expression below alone decides what a caller may place after ORDER
    ''' BY.
    ''' </summary>
    Private Shared Function CheckSortExpression(ByVal strOrderBy As String) As String

        ' The pattern accepts a comma-separated list of column names. Each name may be bracketed,
        ' may carry one "qualifier." prefix, and may be followed by ASC or DESC in any letter
        ' case. For example, "[EmployeeID] DESC, OperatorCreated" passes, while "OperatorID;"
        ' fails because ';' fits no part of the pattern. Nothing, an empty string and a string of
        ' only spaces all fail, because at least one \w+ name is required.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
        End If

        ' The input comes back unchanged, including any leading or trailing whitespace the pattern
        ' tolerated.
        Return strOrderBy

    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Returns all sOperator rows that satisfy every supplied parameter, as a typed table. With no
    ''' parameters, no WHERE clause is added and the whole table comes back. Each parameter name
    ''' without its '@' must equal a column name, because it serves both as the bracketed column and
    ''' as the placeholder.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator

        Try
            Dim aszFilter As New List(Of String)
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            For Each spParam As SqlParameter In aspParams
                ' This name check runs before any SQL is built, so a bad name fails the call
                ' without reaching the database. The outer Catch then rewraps the exception.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' A String value gets LIKE, so the caller can pass wildcards; any other value type
                ' gets '='. For example, @EmployeeID = "E1%" and @OperatorIsActive = True produce
                ' "[EmployeeID] LIKE @EmployeeID" and "[OperatorIsActive] = @OperatorIsActive".
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name, so "@EmployeeID" becomes the
                    ' column name "EmployeeID".
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With the two parameters above, this appends " WHERE [EmployeeID] LIKE @EmployeeID
            ' AND [OperatorIsActive] = @OperatorIsActive". A row must meet every condition to be
            ' returned.
            If aszFilter.Count > 0 Then strSelect &= " WHERE " & Join(aszFilter.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSelect, scConnection)
                ' Every command in this file uses this 15-second limit; a slower query ends in an
                ' exception that the Catch rewraps.
                scCommand.CommandTimeout = 15
                ' The caller's own SqlParameter objects are attached here. A SqlParameter may
                ' belong to only one parameter collection, so the same objects cannot then be
                ' added to a different command.
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdtTable As New clsRalbetoDtsOperator
                    ' Fill opens the connection if it is closed and closes it again afterwards; a
                    ' connection that is already open stays open. When nothing matches, the table
                    ' is returned empty, not Nothing.
                    sdaAdapter.Fill(sdtTable)

                    Return sdtTable
                End Using
            End Using

        Catch exError As ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not hidden inside an
            ' ApplicationException.
            Throw

        Catch exError As Exception
            ' Every other failure is reported this way, including the parameter-name check, SQL
            ' errors and timeouts, with the original exception kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Works like GetDataTableLike and also sorts the result. strOrderBy is required, because
    ''' CheckSortExpression rejects Nothing and empty text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator

        Try
            Dim aszFilter As New List(Of String)
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aszFilter.Count > 0 Then strSelect &= " WHERE " & Join(aszFilter.ToArray, " AND ")
            ' ORDER BY has to come after WHERE, so it is appended only once the filter text is
            ' complete. A rejected expression throws here, before any command is created.
            strSelect &= " ORDER BY " & CheckSortExpression(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdtTable As New clsRalbetoDtsOperator
                    sdaAdapter.Fill(sdtTable)

                    Return sdtTable
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Fetches the rows whose OperatorID equals the given Guid into a typed table; if no row
    ''' matches, the table is empty rather than Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal guidOperatorID As System.Guid) As clsRalbetoDtsOperator

        Try
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                ' AddWithValue takes its SQL type from the value, so the Guid is sent as a
                ' uniqueidentifier.
                scCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdtTable As New clsRalbetoDtsOperator
                    sdaAdapter.Fill(sdtTable)

                    Return sdtTable
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Works like GetDataTable and also applies the caller's sort expression.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidOperatorID As System.Guid) As clsRalbetoDtsOperator

        Try
            ' The sort text is checked while the string is being built, so a bad expression fails
            ' before the command exists and is then rewrapped by the Catch.
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID ORDER BY " & CheckSortExpression(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdtTable As New clsRalbetoDtsOperator
                    sdaAdapter.Fill(sdtTable)

                    Return sdtTable
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function

#End Region

#Region " GetDataSet "

    ''' <summary>
    ''' Loads every sOperator row, unfiltered and unsorted, into a new typed data set.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDssOperator

        Try
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    ' The "sOperator" argument tells Fill which table in the data set receives the
                    ' rows; if the data set has no table by that name, Fill creates one.
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Loads the whole table into a typed data set, sorted by the checked sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDssOperator

        Try
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] ORDER BY " & CheckSortExpression(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Unlike the Like variants, this turns every parameter into an equality test whatever its
    ''' value type, so a string such as "E1%" matches only that exact text.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator

        Try
            Dim aszFilter As New List(Of String)
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' Each filter has the form "[Column] = @Column", so the parameter name must match
                ' a column of sOperator.
                aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aszFilter.Count > 0 Then strSelect &= " WHERE " & Join(aszFilter.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Builds the equality filters of GetDataSet, then appends a checked ORDER BY before the
    ''' command runs.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator

        Try
            Dim aszFilter As New List(Of String)
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aszFilter.Count > 0 Then strSelect &= " WHERE " & Join(aszFilter.ToArray, " AND ")
            ' ORDER BY is appended only after WHERE, so the SQL clauses stay in the required
            ' order.
            strSelect &= " ORDER BY " & CheckSortExpression(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Applies the same LIKE-or-equals rule as GetDataTableLike, but the result is a typed data set
    ''' with the rows in its "sOperator" table.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator

        Try
            Dim aszFilter As New List(Of String)
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The test is on the runtime type of Value, so a non-string value compares with
                ' '=' even if the column is textual.
                If TypeOf spParam.Value Is String Then
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aszFilter.Count > 0 Then strSelect &= " WHERE " & Join(aszFilter.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Builds the LIKE-or-equals filters, then adds a checked ORDER BY before the command runs.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator

        Try
            Dim aszFilter As New List(Of String)
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf spParam.Value Is String Then
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aszFilter.Count > 0 Then strSelect &= " WHERE " & Join(aszFilter.ToArray, " AND ")
            ' If the sort expression is rejected here, the whole call fails; a missing sort does
            ' not fall back to unsorted rows.
            strSelect &= " ORDER BY " & CheckSortExpression(strOrderBy)

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Loads the rows with the given OperatorID into the data set's "sOperator" table; if no row
    ''' matches, that table is empty.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal guidOperatorID As System.Guid) As clsRalbetoDssOperator

        Try
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' Looks up rows by OperatorID like the overload above and applies the checked sort expression.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal guidOperatorID As System.Guid) As clsRalbetoDssOperator

        Try
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID ORDER BY " & CheckSortExpression(strOrderBy)
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function

#End Region

#Region " GetRecord "

    ''' <summary>
    ''' Returns a typed data set holding the rows whose OperatorID equals the Guid, not a single row
    ''' object.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal guidOperatorID As System.Guid) As clsRalbetoDssOperator

        Try
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"
            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                ' The Guid goes in as a parameter, so its value never becomes part of the SQL
                ' text.
                scCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetRecord: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function

    ''' <summary>
    ''' Filters with equality only, one AND-joined test per parameter. A call with no parameters
    ''' returns every row of the table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator

        Try
            Dim aszFilter As New List(Of String)
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' The column name comes from the parameter name, so "@OperatorIsActive" filters
                ' the [OperatorIsActive] column.
                aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If aszFilter.Count > 0 Then strSelect &= " WHERE " & Join(aszFilter.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetRecord: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function
    ''' <summary>
    ''' The LIKE-or-equals variant of GetRecord. A string parameter such as "%" matches every
    ''' non-null value in its column.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator

        Try
            Dim aszFilter As New List(Of String)
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' This choice between LIKE and '=' follows the same rule as the other Like methods
                ' in this file.
                If TypeOf spParam.Value Is String Then
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    aszFilter.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            If aszFilter.Count > 0 Then strSelect &= " WHERE " & Join(aszFilter.ToArray, " AND ")

            Using scCommand As New SqlCommand(strSelect, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim sdsDataSet As New clsRalbetoDssOperator
                    sdaAdapter.Fill(sdsDataSet, "sOperator")

                    Return sdsDataSet
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetRecord: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

    End Function

#End Region


#Region " GetDataRow "

    ''' <summary>
    ''' Runs an unfiltered SELECT within the given transaction and returns the first row as the
    ''' typed row class, or Nothing when the table has no rows. The query has no ORDER BY, so the
    ''' server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDbsOperator.clsRalbetoDrsOperator

        Dim drReturn As clsRalbetoDbsOperator.clsRalbetoDrsOperator = Nothing

        Try
            Dim strSelect As String = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"
            ' A command on a connection with a pending local transaction must be given that
            ' transaction to run. The connection must therefore be open and own stTransaction.
            Using scCommand As New SqlCommand(strSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is disposed when this block ends, but the returned row still
                    ' refers to it. Disposing a DataTable does not clear its rows, so the row's
                    ' values stay readable.
                    Using sdtTable As New clsRalbetoDtsOperator
                        sdaAdapter.Fill(sdtTable)

                        ' The cast assumes clsRalbetoDtsOperator creates rows of type
                        ' clsRalbetoDrsOperator. If it does not, the InvalidCastException is
                        ' rewrapped by the Catch below.
                        If sdtTable.Rows.Count > 0 Then drReturn = CType(sdtTable.Rows(0), clsRalbetoDbsOperator.clsRalbetoDrsOperator)
                    End Using
                End Using
            End Using

        Catch exError As ThreadAbortException
            Throw

        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataRow: " _
                & "Error retrieving data from table ""sOperator"": " _
                & exError.Message, exError)
        End Try

        ' The return sits outside the Try, so an empty table gives Nothing to the caller instead
        ' of an exception.
        Return drReturn

    End Function

#End Region


End Class
