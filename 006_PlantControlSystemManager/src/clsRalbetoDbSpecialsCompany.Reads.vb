Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbSpecialsCompany

    ''' <summary>
    ''' CheckOrderBy
    ''' </summary>
    ''' <param name="strOrderBy">String</param>
    ''' <returns>String</returns>
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String

        'Only allow column names with an optional sort direction
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then

            ' Null, empty and whitespace-only text all land here, because the pattern needs at
            ' least one word character. Every caller runs this inside its own Try, so the caller's
            ' general Catch wraps this exception, and its message becomes part of that caller's
            ' message.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

        End If

        ' Accepted text is one or more comma-separated column names. Each may be bracketed, may
        ' carry one qualifier and a dot, and may end in ASC or DESC in any case. For example
        ' "CompanyID desc, [SpecialID]" passes, while "CompanyID DESC;" and "CompanyID + 1" do
        ' not. The text is returned unchanged, spaces included. Names are not checked against the
        ' table, so an unknown column passes here and fails only when SQL Server runs the query.
        Return strOrderBy

    End Function

    ''' <summary>
    ''' GetDataRow
    ''' </summary>
    ''' <param name="intSpecialID">Int32</param>
    ''' <param name="intCompanyID">Int32</param>
    ''' <returns>clsRalbetoDrSpecialsCompany</returns>
    Friend Shared Function GetDataRow(ByVal intSpecialID As Int32, _
            ByVal intCompanyID As Int32) As clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany

        ' Stays Nothing when no row matches both IDs. Callers use that to tell "not found" apart
        ' from a failure, because failures throw instead.
        Dim drSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany = Nothing

        ' The Using blocks dispose the adapter, command and connection even when Open or Fill
        ' throws, so the Catch clauses below run with the connection already released.
        ' CommandTimeout limits only the query itself to 15 seconds. Opening the connection
        ' follows the timeout in the connection string.
        Try

            'Set the select sql
            Dim strSelectSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelectSql, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Set the command parameters
                    sqlCmdSelect.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    ' AddWithValue infers SqlDbType.Int from the Int32 arguments. The names must
                    ' match the @SpecialID and @CompanyID placeholders in the SQL text exactly.
                    sqlCmdSelect.Parameters.AddWithValue("@CompanyID", intCompanyID)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the datatable
                        Using dtSpecialsCompany As New clsRalbetoDtSpecialsCompany

                            'Fill the datatable
                            daSpecialsCompany.Fill(dtSpecialsCompany)

                            'If found
                            If dtSpecialsCompany.Rows.Count > 0 Then

                                'Get the data row
                                drSpecialsCompany = DirectCast(dtSpecialsCompany.Rows(0), clsRalbetoDbSpecialsCompany.clsRalbetoDrSpecialsCompany)

                            End If

                        End Using

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using


        Catch ex As Threading.ThreadAbortException

            ' Catch clauses are tried in order. This one must stay ahead of the general Catch so a
            ' thread abort is passed on with its own type instead of being wrapped.
            Throw

        Catch ex As Exception

            ' Any other failure, from the connection, the command or Fill, becomes an
            ' ApplicationException with this prefix, and the original is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataRow: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        ' When more than one row matches, only the first row Fill added is returned.
        Return drSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataTable
    ''' </summary>
    ''' <returns>clsRalbetoDtSpecialsCompany</returns>
    Friend Shared Function GetDataTable() As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Assigned only inside the Try, and every path that skips the assignment throws. So this
        ' method never returns Nothing, and an empty table means no rows.
        Dim dtSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Reads every row with no filter. The row order is whatever SQL Server returns, since
        ' there is no ORDER BY.
        Try

            'Set the select sql
            Dim strSelectSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelectSql, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the datatable
                        dtSpecialsCompany = New clsRalbetoDtSpecialsCompany

                        'Fill the datatable
                        daSpecialsCompany.Fill(dtSpecialsCompany)

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dtSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataTableSort
    ''' </summary>
    ''' <param name="strOrderBy">String</param>
    ''' <returns>clsRalbetoDtSpecialsCompany</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        Dim dtSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' CheckOrderBy runs while the SQL text is built, before any connection opens, so a
        ' rejected sort never reaches the server. Its exception is wrapped by the general Catch
        ' below like any other failure.
        Try

            'Set the select sql
            Dim strSelectSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] ORDER BY " & CheckOrderBy(strOrderBy)

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelectSql, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the datatable
                        dtSpecialsCompany = New clsRalbetoDtSpecialsCompany

                        'Fill the datatable
                        daSpecialsCompany.Fill(dtSpecialsCompany)

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dtSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataTable
    ''' </summary>
    ''' <param name="aspParams">SqlParameter()</param>
    ''' <returns>clsRalbetoDtSpecialsCompany</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Each parameter becomes one equality condition whose column is the parameter name without
        ' the '@', so the names must match columns of SpecialsCompany. Called with no parameters,
        ' the query has no WHERE clause and returns every row. Passing Nothing as the array makes
        ' the For Each throw, and that error arrives wrapped like any other.
        Dim dtSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' The caller's SqlParameter objects are added to this command as they are. ADO.NET rejects
        ' a parameter already held by another command's collection, so each call needs parameter
        ' objects not added to any other command.
        Try

            'Create the strings
            Dim strSelect As String
            ' Holds one condition per parameter, joined with AND, so a row must meet all of them.
            ' A DBNull value gives "= NULL", which matches no rows under ANSI_NULLS.
            Dim lsWhere As New List(Of String)

            'Build the select sql
            strSelect = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Loop through the list of SqlParameters
            For Each spParameter As SqlParameter In aspParams

                'Check for the leading "@"
                If Not spParameter.ParameterName.StartsWith("@") Then

                    ' Checked before any SQL is sent or a connection opens. Trim strips '@' from
                    ' both ends of the name, so "@CompanyID" produces "[CompanyID] = @CompanyID".
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                End If

                'Add the parameter
                lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)

            Next spParameter

            'If we have params
            If lsWhere.Count > 0 Then strSelect += " WHERE " & Join(lsWhere.ToArray, " AND ")

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelect, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Add the parameters
                    sqlCmdSelect.Parameters.AddRange(aspParams)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the datatable
                        dtSpecialsCompany = New clsRalbetoDtSpecialsCompany

                        'Fill the datatable
                        daSpecialsCompany.Fill(dtSpecialsCompany)

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dtSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataTableSort
    ''' </summary>
    ''' <param name="strOrderBy">String</param>
    ''' <param name="aspParams">SqlParameter()</param>
    ''' <returns>clsRalbetoDtSpecialsCompany</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        Dim dtSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' ORDER BY is appended after the WHERE clause, as SQL requires. The '@' check runs first,
        ' so when both the names and the sort text are bad, the '@' message is the one reported.
        Try

            'Create the strings
            Dim strSelect As String
            Dim lsWhere As New List(Of String)

            'Build the select sql
            strSelect = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Loop through the list of SqlParameters
            For Each spParameter As SqlParameter In aspParams

                'Check for the leading "@"
                If Not spParameter.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                End If

                'Add the parameter
                lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)

            Next spParameter

            'If we have params
            If lsWhere.Count > 0 Then strSelect += " WHERE " & Join(lsWhere.ToArray, " AND ")

            'Add the ORDER BY clause
            strSelect += " ORDER BY " & CheckOrderBy(strOrderBy)

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelect, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Add the parameters
                    sqlCmdSelect.Parameters.AddRange(aspParams)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the datatable
                        dtSpecialsCompany = New clsRalbetoDtSpecialsCompany

                        'Fill the datatable
                        daSpecialsCompany.Fill(dtSpecialsCompany)

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dtSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataTableLike
    ''' </summary>
    ''' <param name="aspParams">SqlParameter()</param>
    ''' <returns>clsRalbetoDtSpecialsCompany</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' String values are compared with LIKE, so % and _ inside the value act as wildcards, and
        ' no wildcard is added here. "1%" matches values starting with 1, while "1" behaves much
        ' like equality. Every other value type, including Nothing and DBNull, takes the = branch,
        ' because TypeOf on those is not String.
        Dim dtSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        Try

            'Create the strings
            Dim strSelect As String
            ' The parameter's value type decides the operator, not the column type. The same
            ' column can be matched with LIKE or = depending on whether the caller passed a String
            ' or a number.
            Dim lsWhere As New List(Of String)

            'Build the select sql
            strSelect = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Loop through the list of SqlParameters
            For Each spParameter As SqlParameter In aspParams

                'Check for the leading "@"
                If Not spParameter.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                End If

                'Check if the param is a string
                If TypeOf spParameter.Value Is String Then

                    'Add the parameter with LIKE
                    lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)

                Else

                    'Add the parameter
                    lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)

                End If

            Next spParameter

            'If we have params
            If lsWhere.Count > 0 Then strSelect += " WHERE " & Join(lsWhere.ToArray, " AND ")

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelect, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Add the parameters
                    sqlCmdSelect.Parameters.AddRange(aspParams)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the datatable
                        dtSpecialsCompany = New clsRalbetoDtSpecialsCompany

                        'Fill the datatable
                        daSpecialsCompany.Fill(dtSpecialsCompany)

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using


        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dtSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataTableLikeSort
    ''' </summary>
    ''' <param name="strOrderBy">String</param>
    ''' <param name="aspParams">SqlParameter()</param>
    ''' <returns>clsRalbetoDtSpecialsCompany</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        Dim dtSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Same LIKE and = rules as GetDataTableLike. The validated ORDER BY is appended last,
        ' after the '@' check on every parameter.
        Try

            'Create the strings
            Dim strSelect As String
            Dim lsWhere As New List(Of String)

            'Build the select sql
            strSelect = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Loop through the list of SqlParameters
            For Each spParameter As SqlParameter In aspParams

                'Check for the leading "@"
                If Not spParameter.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                End If

                'Check if the param is a string
                If TypeOf spParameter.Value Is String Then

                    'Add the parameter with LIKE
                    lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)

                Else

                    'Add the parameter
                    lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)

                End If

            Next spParameter

            'If we have params
            If lsWhere.Count > 0 Then strSelect += " WHERE " & Join(lsWhere.ToArray, " AND ")

            'Add the order by clause
            strSelect += " ORDER BY " & CheckOrderBy(strOrderBy)

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelect, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Add the parameters
                    sqlCmdSelect.Parameters.AddRange(aspParams)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the datatable
                        dtSpecialsCompany = New clsRalbetoDtSpecialsCompany

                        'Fill the datatable
                        daSpecialsCompany.Fill(dtSpecialsCompany)

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using


        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dtSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataTable
    ''' </summary>
    ''' <param name="intSpecialID">Int32</param>
    ''' <param name="intCompanyID">Int32</param>
    ''' <returns>clsRalbetoDtSpecialsCompany</returns>
    Friend Shared Function GetDataTable(ByVal intSpecialID As Int32, _
            ByVal intCompanyID As Int32) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Unlike GetDataRow, this keeps every matching row and returns an empty table rather than
        ' Nothing when nothing matches.
        Dim dtSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        Try

            'Set the select sql
            Dim strSelectSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID"

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelectSql, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Set the command parameters
                    sqlCmdSelect.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    sqlCmdSelect.Parameters.AddWithValue("@CompanyID", intCompanyID)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the datatable
                        dtSpecialsCompany = New clsRalbetoDtSpecialsCompany

                        'Fill the datatable
                        daSpecialsCompany.Fill(dtSpecialsCompany)

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using


        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dtSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataTableSort
    ''' </summary>
    ''' <param name="strOrderBy">String</param>
    ''' <param name="intSpecialID">Int32</param>
    ''' <param name="intCompanyID">Int32</param>
    ''' <returns>clsRalbetoDtSpecialsCompany</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
            ByVal intSpecialID As Int32, _
            ByVal intCompanyID As Int32) As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        Dim dtSpecialsCompany As clsRalbetoDbSpecialsCompany.clsRalbetoDtSpecialsCompany

        ' Every returned row has the same SpecialID and CompanyID, so the sort only orders rows
        ' that share that pair. The ORDER BY text is still validated and can make the call fail
        ' before the database is reached.
        Try

            'Set the select sql
            Dim strSelectSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] WHERE [SpecialID] = @SpecialID AND [CompanyID] = @CompanyID ORDER BY " & CheckOrderBy(strOrderBy)

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelectSql, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Set the command parameters
                    sqlCmdSelect.Parameters.AddWithValue("@SpecialID", intSpecialID)
                    sqlCmdSelect.Parameters.AddWithValue("@CompanyID", intCompanyID)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the datatable
                        dtSpecialsCompany = New clsRalbetoDtSpecialsCompany

                        'Fill the datatable
                        daSpecialsCompany.Fill(dtSpecialsCompany)

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataTable: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dtSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataSet
    ''' </summary>
    ''' <returns>clsRalbetoDsSpecialsCompany</returns>
    Friend Shared Function GetDataSet() As clsRalbetoDsSpecialsCompany

        ' The table name "SpecialsCompany" passed to Fill loads rows into the data set's table of
        ' that name when it has one. With any other name, Fill adds a new untyped table and leaves
        ' the typed table empty.
        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        ' Reads the whole table into a new data set. Like the table methods, it never returns
        ' Nothing.
        Try

            'Set the select sql
            Dim strSelectSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelectSql, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the dataSet
                        dsSpecialsCompany = New clsRalbetoDsSpecialsCompany

                        'Fill the data set
                        daSpecialsCompany.Fill(dsSpecialsCompany, "SpecialsCompany")

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dsSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataSetSort
    ''' </summary>
    ''' <param name="strOrderBy">String</param>
    ''' <returns>clsRalbetoDsSpecialsCompany</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsSpecialsCompany

        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        ' Same as GetDataSet except for the validated ORDER BY, which is checked before the
        ' connection opens.
        Try

            'Set the select sql
            Dim strSelectSql As String = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany] ORDER BY " & CheckOrderBy(strOrderBy)

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelectSql, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the dataSet
                        dsSpecialsCompany = New clsRalbetoDsSpecialsCompany

                        'Fill the data set
                        daSpecialsCompany.Fill(dsSpecialsCompany, "SpecialsCompany")

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dsSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataSet
    ''' </summary>
    ''' <param name="aspParams">SqlParameter()</param>
    ''' <returns>clsRalbetoDsSpecialsCompany</returns>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany

        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        ' Builds the same equality filter as GetDataTable with parameters. The parameter names
        ' become column names, no parameters means every row, and the parameter objects must not
        ' belong to another command.
        Try

            'Create the strings
            Dim strSelect As String
            Dim lsWhere As New List(Of String)

            'Build the select sql
            strSelect = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Loop through the list of SqlParameters
            For Each spParameter As SqlParameter In aspParams

                'Check for the leading "@"
                If Not spParameter.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                End If

                'Add the parameter
                lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)

            Next spParameter

            'If we have params
            If lsWhere.Count > 0 Then strSelect += " WHERE " & Join(lsWhere.ToArray, " AND ")

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelect, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Add the parameters
                    sqlCmdSelect.Parameters.AddRange(aspParams)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the dataSet
                        dsSpecialsCompany = New clsRalbetoDsSpecialsCompany

                        'Fill the data set
                        daSpecialsCompany.Fill(dsSpecialsCompany, "SpecialsCompany")

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dsSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataSetSort
    ''' </summary>
    ''' <param name="strOrderBy">String</param>
    ''' <param name="aspParams">SqlParameter()</param>
    ''' <returns>clsRalbetoDsSpecialsCompany</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany

        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        ' Equality filter as in GetDataSet with parameters, followed by the validated ORDER BY.
        ' The '@' check on each parameter runs before the sort text is checked.
        Try

            'Create the strings
            Dim strSelect As String
            Dim lsWhere As New List(Of String)

            'Build the select sql
            strSelect = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Loop through the list of SqlParameters
            For Each spParameter As SqlParameter In aspParams

                'Check for the leading "@"
                If Not spParameter.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                End If

                'Add the parameter
                lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)

            Next spParameter

            'If we have params
            If lsWhere.Count > 0 Then strSelect += " WHERE " & Join(lsWhere.ToArray, " AND ")

            'Add the ORDER BY clause
            strSelect += " ORDER BY " & CheckOrderBy(strOrderBy)

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelect, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Add the parameters
                    sqlCmdSelect.Parameters.AddRange(aspParams)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the dataSet
                        dsSpecialsCompany = New clsRalbetoDsSpecialsCompany

                        'Fill the data set
                        daSpecialsCompany.Fill(dsSpecialsCompany, "SpecialsCompany")

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dsSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataSetLike
    ''' </summary>
    ''' <param name="aspParams">SqlParameter()</param>
    ''' <returns>clsRalbetoDsSpecialsCompany</returns>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany

        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        ' Same LIKE and = rules as GetDataTableLike. The result goes into the typed data set under
        ' the source table name "SpecialsCompany".
        Try

            'Create the strings
            Dim strSelect As String
            Dim lsWhere As New List(Of String)

            'Build the select sql
            strSelect = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Loop through the list of SqlParameters
            For Each spParameter As SqlParameter In aspParams

                'Check for the leading "@"
                If Not spParameter.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                End If

                'Check if the param is a string
                If TypeOf spParameter.Value Is String Then

                    'Add the parameter with LIKE
                    lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)

                Else

                    'Add the parameter
                    lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)

                End If

            Next spParameter

            'If we have params
            If lsWhere.Count > 0 Then strSelect += " WHERE " & Join(lsWhere.ToArray, " AND ")

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelect, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Add the parameters
                    sqlCmdSelect.Parameters.AddRange(aspParams)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the dataSet
                        dsSpecialsCompany = New clsRalbetoDsSpecialsCompany

                        'Fill the data set
                        daSpecialsCompany.Fill(dsSpecialsCompany, "SpecialsCompany")

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using


        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dsSpecialsCompany

    End Function

    ''' <summary>
    ''' GetDataSetLikeSort
    ''' </summary>
    ''' <param name="strOrderBy">String</param>
    ''' <param name="aspParams">SqlParameter()</param>
    ''' <returns>clsRalbetoDsSpecialsCompany</returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsSpecialsCompany

        Dim dsSpecialsCompany As clsRalbetoDsSpecialsCompany

        ' Same LIKE and = rules as GetDataTableLike, with the validated ORDER BY appended after
        ' the WHERE clause.
        Try

            'Create the strings
            Dim strSelect As String
            Dim lsWhere As New List(Of String)

            'Build the select sql
            strSelect = "SELECT [SpecialID], [CompanyID] FROM [SpecialsCompany]"

            'Loop through the list of SqlParameters
            For Each spParameter As SqlParameter In aspParams

                'Check for the leading "@"
                If Not spParameter.ParameterName.StartsWith("@") Then

                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)

                End If

                'Check if the param is a string
                If TypeOf spParameter.Value Is String Then

                    'Add the parameter with LIKE
                    lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParameter.ParameterName)

                Else

                    'Add the parameter
                    lsWhere.Add("[" & spParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParameter.ParameterName)

                End If

            Next spParameter

            'If we have params
            If lsWhere.Count > 0 Then strSelect += " WHERE " & Join(lsWhere.ToArray, " AND ")

            'Add the ORDER BY clause
            strSelect += " ORDER BY " & CheckOrderBy(strOrderBy)

            'Create select connection
            Using sqlConnSelect As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                'Open the connection
                sqlConnSelect.Open()

                'Create select command
                Using sqlCmdSelect As New SqlCommand(strSelect, sqlConnSelect)

                    'Set the command timeout
                    sqlCmdSelect.CommandTimeout = 15

                    'Add the parameters
                    sqlCmdSelect.Parameters.AddRange(aspParams)

                    'Create select da
                    Using daSpecialsCompany As New SqlDataAdapter(sqlCmdSelect)

                        'Create the dataSet
                        dsSpecialsCompany = New clsRalbetoDsSpecialsCompany

                        'Fill the data set
                        daSpecialsCompany.Fill(dsSpecialsCompany, "SpecialsCompany")

                    End Using

                End Using

                'Close the connection
                sqlConnSelect.Close()

            End Using


        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException("clsRalbetoDbSpecialsCompany.GetDataSet: Error retrieving data from table ""SpecialsCompany"": " & ex.Message, ex)

        End Try

        Return dsSpecialsCompany

    End Function

End Class
