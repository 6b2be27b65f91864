' Reads rows of the Specials table into typed data sets, typed tables and single typed rows, and
' every query selects the same six columns. Each method builds its SELECT text, binds its values
' as SqlParameters and fills a new container through a SqlDataAdapter. GetRecord and GetRecordLike
' open their own connection from Connection.RalbetoConnectionString; every other query method runs
' on a connection the caller passes in. Filters come either from one SpecialID or from a
' ParamArray of parameters whose names also serve as column names, and the Like variants switch
' string values to LIKE. Sort variants check the caller's ORDER BY text with IsSafeOrderBy before
' passing it to OrderByTerm, and any failure other than a thread abort reaches the caller as an
' ApplicationException wrapping the original.
Option Strict On
Option Explicit On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions


Partial Friend NotInheritable Class clsRalbetoDbSpecials

#Region "GetRecord Methods"
    ''' <summary>
    ''' Returns a new data set whose Specials table holds the rows with the given SpecialID, or no
    ''' rows when nothing matches. The connection is opened here and disposed by the Using block, so
    ''' the caller needs no connection of its own.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intSpecialID As Integer) As clsRalbetoDsSpecials
        Try
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] " & _
             "WHERE [SpecialID] = @SpecialID"
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The provider raises a timeout after 15 seconds. That timeout is then wrapped
                    ' like any other error by the general Catch below.
                    scCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Integer argument, so @SpecialID is
                    ' sent as an int.
                    scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsSpecials
                        ' Passing "Specials" as the source table name makes Fill load the rows
                        ' into the data set's table of that name instead of a default table called
                        ' "Table".
                        sdaAdapter.Fill(dsDataSet, "Specials")
                        Return dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The original exception is kept as InnerException, so callers can still reach the
            ' SqlException details behind the prefixed message.
            Throw New ApplicationException("clsRalbetoDbSpecials.GetRecord: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSpecials
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim strFilter As New List(Of String)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            For Each spParam In aspParams
                ' This exception is raised inside the Try, so the general Catch wraps it again.
                ' The caller then sees a nested message such as "clsRalbetoDbSpecials.GetRecord:
                ' Error retrieving data from table "Specials": Parameter name missing leading '@'.
                ' Parameter: SpecialID".
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name, and the bracketed result becomes
                ' the column reference. The placeholder keeps the full name, so @SpecialID yields
                ' [SpecialID] = @SpecialID.
                strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With two parameters the text ends in " WHERE [SpecialActive] = @SpecialActive AND
            ' [SpecialAllLevels] = @SpecialAllLevels". With an empty list no WHERE is added at
            ' all.
            If strFilter.Count > 0 Then strSQL &= " WHERE " & Join(strFilter.ToArray, " AND ")
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    ' Every placeholder in the text is some parameter's own name, so each one has
                    ' a matching value in the collection.
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsSpecials
                        sdaAdapter.Fill(dsDataSet, "Specials")
                        Return dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetRecord: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDsSpecials
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim strFilter As New List(Of String)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, not on the parameter's
                ' SqlDbType. Integers, dates and booleans fall through to an equality test, and a
                ' string with no % or _ wildcards matches like plain equality.
                If TypeOf (spParam.Value) Is String Then
                    strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strFilter.Count > 0 Then strSQL &= " WHERE " & Join(strFilter.ToArray, " AND ")
            Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 15
                    scCommand.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        Dim dsDataSet As New clsRalbetoDsSpecials
                        sdaAdapter.Fill(dsDataSet, "Specials")
                        Return dsDataSet
                    End Using
                End Using
                scConnection.Close()
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetRecord: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function
#End Region

#Region "GetDataRow Methods"
    ''' <summary>
    ''' Reads the whole table and returns only the first row, or Nothing when the table is empty.
    ''' With no ORDER BY, the server decides which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsRalbetoDbSpecials.clsRalbetoDrSpecials
        Dim drReturn As clsRalbetoDbSpecials.clsRalbetoDrSpecials = Nothing
        Try
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            ' The command runs on the caller's connection. Fill opens that connection if it is
            ' closed and closes it again afterwards, but leaves an already open connection open.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Disposing the table at the end of this Using does not clear its rows, so the
                    ' returned row still carries its column values.
                    Using dtDataTable As New clsRalbetoDtSpecials
                        sdaAdapter.Fill(dtDataTable)
                        ' An empty result leaves drReturn as Nothing, so callers must check for
                        ' Nothing before reading columns.
                        If dtDataTable.Rows.Count > 0 Then
                            ' The cast works because the typed table builds its rows as
                            ' clsRalbetoDrSpecials.
                            drReturn = CType(dtDataTable.Rows(0), clsRalbetoDbSpecials.clsRalbetoDrSpecials)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
        ' The Return sits after the Try, so the Nothing set at the top reaches the caller whenever
        ' no row was found.
        Return drReturn
    End Function

    ''' <summary>
    ''' Builds an equality filter from the parameters as the ParamArray GetRecord does, then returns
    ''' the first matching row or Nothing. With an empty ParamArray it behaves like the
    ''' single-argument overload.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbSpecials.clsRalbetoDrSpecials
        Dim drReturn As clsRalbetoDbSpecials.clsRalbetoDrSpecials = Nothing
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim strFilter As New List(Of String)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strFilter.Count > 0 Then strSQL &= " WHERE " & Join(strFilter.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsRalbetoDtSpecials
                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drReturn = CType(dtDataTable.Rows(0), clsRalbetoDbSpecials.clsRalbetoDrSpecials)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Uses LIKE for String parameter values and equality for all other values, then returns the
    ''' first match or Nothing. A pattern such as "%spring%" can match several rows, and only the
    ''' first one the server returns is kept.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbSpecials.clsRalbetoDrSpecials
        Dim drReturn As clsRalbetoDbSpecials.clsRalbetoDrSpecials = Nothing
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim strFilter As New List(Of String)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strFilter.Count > 0 Then strSQL &= " WHERE " & Join(strFilter.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsRalbetoDtSpecials
                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drReturn = CType(dtDataTable.Rows(0), clsRalbetoDbSpecials.clsRalbetoDrSpecials)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Returns the first row whose SpecialID equals the argument, or Nothing when the ID does not
    ''' exist. Callers use this to test for existence without loading a data set.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal intSpecialID As Integer) As clsRalbetoDbSpecials.clsRalbetoDrSpecials
        Dim drReturn As clsRalbetoDbSpecials.clsRalbetoDrSpecials = Nothing
        Try
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] " & _
             "WHERE [SpecialID] = @SpecialID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsRalbetoDtSpecials
                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drReturn = CType(dtDataTable.Rows(0), clsRalbetoDbSpecials.clsRalbetoDrSpecials)
                        End If
                    End Using
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataRow: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
        Return drReturn
    End Function
#End Region

#Region "GetDataTable Methods"
    ''' <summary>
    ''' Accepts only a comma-separated list of column references. Each reference is one or more
    ''' dot-separated parts, either [bracketed] with no ']' inside or word characters, optionally
    ''' followed by ASC or DESC in any case. For example, "[SpecialEndDate] desc, SpecialID" passes,
    ''' while "SpecialID; SELECT 1" fails on the semicolon and the space-separated words.
    ''' </summary>
    Private Shared Function IsSafeOrderBy(ByVal strOrderBy As String) As Boolean
        ' Nothing counts as acceptable and is passed on to OrderByTerm unchanged. An empty or
        ' all-blank string fails instead, because the pattern needs at least one column name.
        If strOrderBy Is Nothing Then Return True
        ' The \w+ form allows letters, digits and underscores only. Spaces, quotes, parentheses
        ' and function calls are therefore rejected unless they sit inside square brackets.
        Const strColumn As String = "(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))*(\s+(ASC|DESC))?"
        ' The ^ and $ anchors force the whole string to match. An acceptable prefix followed by
        ' extra text, such as "SpecialID ASC --", is rejected.
        Return Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Returns every row of the table in the order the server chooses. It runs on the caller's
    ''' connection and leaves that connection's open or closed state as it found it.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsRalbetoDbSpecials.clsRalbetoDtSpecials
        Try
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' The check runs before the SQL text is built, so a rejected expression never reaches the
    ''' server. The caller gets an ApplicationException whose message, after the wrapper prefix,
    ''' reads "Invalid sort expression: " followed by the text.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsRalbetoDbSpecials.clsRalbetoDtSpecials
        Try
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] " & _
             "ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows matching every parameter by equality. The names follow the same
    ''' '@'-prefixed column convention as the ParamArray GetRecord, and no parameters means the
    ''' whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbSpecials.clsRalbetoDtSpecials
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim strFilter As New List(Of String)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strFilter.Count > 0 Then strSQL &= " WHERE " & Join(strFilter.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' The WHERE clause is appended before ORDER BY because SQL requires that order. The
    ''' parameter-name checks run before the sort check, so a bad '@' is reported ahead of a bad
    ''' sort expression.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbSpecials.clsRalbetoDtSpecials
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim strFilter As New List(Of String)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strFilter.Count > 0 Then strSQL &= " WHERE " & Join(strFilter.ToArray, " AND ")
            ' The sort text is spliced into the SQL rather than bound as a parameter, so this
            ' check is the only thing limiting what it may contain.
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbSpecials.clsRalbetoDtSpecials
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim strFilter As New List(Of String)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strFilter.Count > 0 Then strSQL &= " WHERE " & Join(strFilter.ToArray, " AND ")
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with the checked ORDER BY of GetDataTableSort,
    ''' and builds its clauses in the same order as the equality sort variant.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsRalbetoDbSpecials.clsRalbetoDtSpecials
        Try
            Dim spParam As SqlClient.SqlParameter
            Dim strFilter As New List(Of String)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf (spParam.Value) Is String Then
                    strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strFilter.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strFilter.Count > 0 Then strSQL &= " WHERE " & Join(strFilter.ToArray, " AND ")
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' OrderByTerm receives the already validated text, including Nothing, and its result
            ' is appended after the filter.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns a table holding the rows whose SpecialID equals the argument, or an empty table when
    ''' none match, rather than Nothing as GetDataRow would return.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal intSpecialID As Integer) As clsRalbetoDbSpecials.clsRalbetoDtSpecials
        Try
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] " & _
             "WHERE [SpecialID] = @SpecialID"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Validates the sort text first, then filters on the given SpecialID and orders the result.
    ''' The ordering only has an effect when more than one row shares that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal intSpecialID As Integer) As clsRalbetoDbSpecials.clsRalbetoDtSpecials
        Try
            If Not IsSafeOrderBy(strOrderBy) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials] " & _
             "WHERE [SpecialID] = @SpecialID " & _
             "ORDER BY " & OrderByTerm(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                scCommand.Parameters.AddWithValue("@SpecialID", intSpecialID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsRalbetoDtSpecials
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataTable: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function
#End Region

#Region "GetDataSet Methods"
    ''' <summary>
    ''' Fills a new data set's Specials table with every row on the caller's connection. It differs
    ''' from the first GetRecord in having no filter and in leaving connection ownership with the
    ''' caller.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsRalbetoDsSpecials
        Try
            Dim strSQL As String = _
             "SELECT [SpecialID], [SpecialDescription], [SpecialStartDate], [SpecialEndDate], [SpecialActive], [SpecialAllLevels] " & _
             "FROM [Specials]"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 15
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsRalbetoDsSpecials
                    sdaAdapter.Fill(dsDataSet, "Specials")
                    Return dsDataSet
                End Using
            End Using
        Catch exError As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsRalbetoDbSpecials.GetDataSet: Error retrieving data from table ""Specials"": " & exError.Message, exError)
        End Try
    End Function
#End Region

End Class
