' Reads rows of the Employee table into a new typed clsRalbetoDtEmployee table or
' clsRalbetoDsEmployee dataset, selecting the same fourteen columns in every query. Each method
' builds its SELECT text first, optionally adding a WHERE clause made from caller-supplied
' SqlParameter objects or from a single @EmployeeID, and optionally an ORDER BY that must pass
' SafeOrderBy. Only then does it open its own connection from Connection.RalbetoConnectionString,
' fill a fresh result object and dispose the command, adapter and connection. No state is kept
' between calls, so the methods need no particular calling order. Every failure, including the
' methods' own argument checks, reaches the caller as an ApplicationException wrapping the
' original cause, except ThreadAbortException, which is rethrown unchanged.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbEmployee

#Region " DataTable Functions "

    'Create a table of employees where ALL the parameters are matched.
    'Only include those specified in aspParams
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtEmployee
        ' Every exit from the Try either assigns a filled table here or throws, so a normal return
        ' never yields Nothing. A filter that matches no rows returns an empty table.
        Dim dtReturn As clsRalbetoDtEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing
            ' One condition per parameter, later joined with AND, so a row is returned only when
            ' every supplied condition holds.
            Dim asWhere As New List(Of String)
            Dim param As SqlParameter

            'Construct the SQL statement parameters with wildcards
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            ' Each parameter name does double duty: with the '@' trimmed it becomes the bracketed
            ' column name, and unchanged it becomes the placeholder bound to the value. For
            ' example, @EmployeeLastName with value "Sm%" yields [EmployeeLastName] LIKE
            ' @EmployeeLastName, which matches every last name starting with Sm.
            For Each param In aspParams
                ' A name without the leading '@' is rejected before any connection is opened.
                ' Because this throw sits inside the Try, the Catch below wraps it in a second
                ' ApplicationException, so the check's message appears in the inner exception.
                If Not param.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' Only String values get LIKE, so % and _ inside them act as SQL wildcards, and a
                ' string without wildcards behaves much like an exact match. Numbers, Booleans,
                ' dates and DBNull get =, so @EmployeeInactive set to True yields
                ' [EmployeeInactive] = @EmployeeInactive.
                If TypeOf param.Value Is String Then
                    ' Trim strips every '@' from both ends, so @@EmployeeCode still maps to
                    ' [EmployeeCode]. The remaining text must name a column of Employee, or SQL
                    ' Server rejects the statement when Fill runs, and that error is wrapped like
                    ' any other.
                    asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next
            ' With an empty parameter array no WHERE is added and every row of Employee comes
            ' back. Two parameters give, for instance, WHERE [EmployeeFirstName] LIKE
            ' @EmployeeFirstName AND [EmployeePositionID] = @EmployeePositionID.
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                ' Each call opens and disposes its own connection, so no connection is held or
                ' shared between calls.
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    ' Fifteen seconds. A slower query raises a SqlException, which the Catch wraps
                    ' like any other failure.
                    sqlCommand.CommandTimeout = 15
                    ' Every placeholder written into the WHERE text came from one of these
                    ' parameters, so each placeholder has a bound value.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        ' The table is created only after the connection has opened. A failed Open
                        ' therefore throws before anything is assigned, and no half-built result
                        ' is ever returned.
                        dtReturn = New clsRalbetoDtEmployee
                        ' The connection is already open, so Fill leaves it open for the Close
                        ' below. Rows are matched to the typed table's columns by column name.
                        sdaData.Fill(dtReturn)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            ' Rethrown as is, so an aborting thread is not reported as a data error.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers need only catch
            ' ApplicationException and can still inspect the SQL Server error.
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    'As above but sort the results
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtEmployee
        ' Same filtering rules as GetDataTableLike: LIKE for String values, = for everything else,
        ' all joined with AND.
        Dim dtReturn As clsRalbetoDtEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing
            Dim asWhere As New List(Of String)
            Dim param As SqlParameter

            'Construct the SQL statement parameters with wildcards
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                If TypeOf param.Value Is String Then
                    ' Same mapping as above, so "J%" for @EmployeeFirstName matches every first
                    ' name starting with J.
                    asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            ' The ORDER BY follows the WHERE clause and is checked by SafeOrderBy before the
            ' connection opens, so a rejected sort costs no database round trip. For example,
            ' "EmployeeLastName, EmployeeFirstName DESC" is appended unchanged.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    ' Attached after the WHERE and ORDER BY text are final. The sort string is
                    ' never a parameter; only the filter values are bound.
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dtReturn = New clsRalbetoDtEmployee
                        sdaData.Fill(dtReturn)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    'Returns data for given Employee ID.
    'Be sure to verify that the given ID is valid.
    Friend Shared Function GetDataTable(ByVal intEmployeeID As Int32) As clsRalbetoDtEmployee
        ' Returns every row whose EmployeeID equals the argument. An ID with no row gives an empty
        ' table, not Nothing, so callers must check the row count before reading row 0.
        Dim dtReturn As clsRalbetoDtEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing

            'Retrieve records from table
            'Construct the SQL statement
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    ' AddWithValue infers the SQL type from the Int32 argument, so @EmployeeID is
                    ' sent as an int and compared with =, never LIKE.
                    sqlCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dtReturn = New clsRalbetoDtEmployee
                        sdaData.Fill(dtReturn)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dtReturn
    End Function
    'As above but sort the results
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intEmployeeID As Int32) As clsRalbetoDtEmployee
        ' Same query as GetDataTable(Int32) with a validated ORDER BY appended while the SQL text
        ' is assembled. A Nothing or blank sort string fails SafeOrderBy, so this overload always
        ' needs a real sort.
        Dim dtReturn As clsRalbetoDtEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing

            'Retrieve records from table
            'Construct the SQL statement
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID ORDER BY " & SafeOrderBy(strOrderBy)

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    ' Bound exactly as in GetDataTable(Int32); the sort text contains no
                    ' placeholders.
                    sqlCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dtReturn = New clsRalbetoDtEmployee
                        sdaData.Fill(dtReturn)
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataTable: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dtReturn
    End Function

#End Region




#Region " DataSet Functions "

    'A DataSet is returned. This is equivalent to:
    'an array of DataTables
    'a Relations collection
    'all returned as an object branded clsRalbetoDsEmployee
    Friend Shared Function GetDataSet() As clsRalbetoDsEmployee
        ' Reads the whole Employee table into a new dataset, with no filter and no parameters.
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing

            'Retrieve records from table
            'Construct the SQL statement
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        ' A fresh dataset on every call, so rows from earlier calls are never
                        ' merged into the result, because Fill appends to whatever rows a table
                        ' already holds.
                        dsReturn = New clsRalbetoDsEmployee
                        ' Rows land in the dataset's table named "Employee". If clsRalbetoDsEmployee
                        ' holds no table by that name, Fill adds a new one with that name.
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function
    'As above but sort the results
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsEmployee
        ' Unfiltered read of the whole table, sorted. The sort string is mandatory, because
        ' SafeOrderBy rejects Nothing and blank text.
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing

            'Retrieve records from table
            'Construct the SQL statement
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] ORDER BY " & SafeOrderBy(strOrderBy)

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dsReturn = New clsRalbetoDsEmployee
                        ' Filled into the dataset's table named "Employee", like the unsorted
                        ' overload, so callers read the same table name from either method.
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function
    'Create a dataset where ALL the parameters are matched.
    'Only include those specified in aspParams
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' Unlike GetDataSetLike, every condition here uses =, even for String values, so % or _ in
        ' a string is matched literally, not as a wildcard. Calling GetDataSet() with no arguments
        ' binds to the parameterless overload above, which returns the same unfiltered rows.
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing
            Dim asWhere As New List(Of String)
            Dim param As SqlParameter

            'Construct the SQL statement parameters
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' @EmployeeFirstName with value "Ann" becomes [EmployeeFirstName] =
                ' @EmployeeFirstName and matches only names equal to Ann.
                asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next
            ' With no parameters there is no WHERE, and the whole table is read.
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dsReturn = New clsRalbetoDsEmployee
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function
    'As above but sort the results
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' Equality filtering as in GetDataSet(ParamArray), plus a validated ORDER BY. With no
        ' parameters it returns the same rows as GetDataSetSort(String).
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing
            Dim asWhere As New List(Of String)
            Dim param As SqlParameter

            'Construct the SQL statement parameters
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            ' Appended after the WHERE clause, which must precede ORDER BY in the statement.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dsReturn = New clsRalbetoDsEmployee
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function
    'Create a dataset of employees where ALL the parameters are matched.
    'Only include those specified in aspParams
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' Same WHERE construction as GetDataTableLike, but the rows land in the Employee table of
        ' a new clsRalbetoDsEmployee.
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing
            Dim asWhere As New List(Of String)
            Dim param As SqlParameter

            'Construct the SQL statement parameters with wildcards
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' @EmployeeCode with value "A_1" matches codes such as A01 or AB1, because _
                ' stands for any single character under LIKE.
                If TypeOf param.Value Is String Then
                    asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next
            ' Conditions are combined with AND, never OR, so adding a parameter can only narrow
            ' the result.
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dsReturn = New clsRalbetoDsEmployee
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function
    'As above but sort the results
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        ' Pattern filtering as in GetDataSetLike, then sorting through SafeOrderBy. The sort
        ' string is validated before any connection is made.
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing
            Dim asWhere As New List(Of String)
            Dim param As SqlParameter

            'Construct the SQL statement parameters with wildcards
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                If TypeOf param.Value Is String Then
                    asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] LIKE " & param.ParameterName)
                Else
                    asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
                End If
            Next
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")
            ' A rejected sort string throws here, inside the Try, and reaches the caller wrapped
            ' in a second ApplicationException.
            strSQL &= " ORDER BY " & SafeOrderBy(strOrderBy)

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dsReturn = New clsRalbetoDsEmployee
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function

    'Returns data for given Employee ID.
    'Be sure to verify that the given ID is valid.
    Friend Shared Function GetDataSet(ByVal intEmployeeID As Int32) As clsRalbetoDsEmployee
        ' Dataset form of GetDataTable(Int32). An absent ID leaves the Employee table of the
        ' dataset empty rather than returning Nothing.
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing

            'Retrieve records from table
            'Construct the SQL statement
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    ' The only parameter in the statement, so no name check is needed, unlike the
                    ' ParamArray overloads.
                    sqlCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dsReturn = New clsRalbetoDsEmployee
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function
    'As above but sort the results
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intEmployeeID As Int32) As clsRalbetoDsEmployee
        ' ID lookup with a validated sort. The ORDER BY is built while the SQL text is assembled,
        ' before the connection opens.
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing

            'Retrieve records from table
            'Construct the SQL statement
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID ORDER BY " & SafeOrderBy(strOrderBy)

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    ' Bound as an int exactly as in GetDataSet(Int32).
                    sqlCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dsReturn = New clsRalbetoDsEmployee
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetDataSet: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function

#End Region

#Region " Record Functions "

    'A DataSet is returned. This is equivalent to:
    'an array of DataTables
    'a Relations collection
    'all returned as an object branded clsRalbetoDsEmployee
    'However, only ONE record is returned, as appropriate
    Friend Shared Function GetRecord(ByVal intEmployeeID As Int32) As clsRalbetoDsEmployee
        ' Runs the same statement as GetDataSet(Int32). The query itself does not cap the row
        ' count, so the result holds one row only when EmployeeID values are unique, and none when
        ' the ID is absent.
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing

            'Retrieve records from table
            'Construct the SQL statement
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee] WHERE [EmployeeID] = @EmployeeID"

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    ' The caller is expected to pass an ID already known to exist. Otherwise the
                    ' returned dataset is simply empty, and no error is raised.
                    sqlCommand.Parameters.AddWithValue("@EmployeeID", intEmployeeID)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dsReturn = New clsRalbetoDsEmployee
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetRecord: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function
    ''' <summary>
    ''' Equality match on every supplied column, as in GetDataSet(ParamArray). Nothing in the query
    ''' limits the rows, so callers wanting a single record must pass parameters that identify one
    ''' row. With no parameters every row is returned.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsEmployee
        Dim dsReturn As clsRalbetoDsEmployee = Nothing
        Try
            'Declare all variables
            Dim strSQL As String = Nothing
            Dim asWhere As New List(Of String)
            Dim param As SqlParameter

            'Construct the SQL statement parameters
            strSQL = "SELECT [EmployeeID], [EmployeeFirstName], [EmployeeLastName], [EmployeePhone], [EmployeePositionID], [EmployeeNote], [EmployeeInactive], [EmployeeDomainUser], [EmployeeMaster], [SecurityLevelID], [EmployeePasswordHash], [EmployeePasswordSalt], [EmployeeCode], [EmployeePassword] FROM [Employee]"
            For Each param In aspParams
                If Not param.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                ' String values are compared with =, so a value such as "Sm%" matches only that
                ' exact text.
                asWhere.Add("[" & param.ParameterName.Trim("@"c) & "] = " & param.ParameterName)
            Next
            ' Every condition must hold. For example, @EmployeeCode plus @EmployeeInactive set to
            ' False returns only active rows with that code.
            If asWhere.Count > 0 Then strSQL &= " WHERE " & Join(asWhere.ToArray(), " AND ")

            'Create the data adapter, parameters, table and fill it
            Using sqlConnect As New SqlConnection(Connection.RalbetoConnectionString)
                sqlConnect.Open()
                Using sqlCommand As New SqlCommand(strSQL, sqlConnect)
                    sqlCommand.CommandTimeout = 15
                    sqlCommand.Parameters.AddRange(aspParams)
                    Using sdaData As New SqlDataAdapter(sqlCommand)
                        dsReturn = New clsRalbetoDsEmployee
                        sdaData.Fill(dsReturn, "Employee")
                    End Using
                End Using
                sqlConnect.Close()
            End Using

        Catch threadEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
                "clsRalbetoDbEmployee.GetRecord: Error retrieving data from table ""Employee"": " & _
                ex.Message, ex)
        End Try

        Return dsReturn
    End Function
#End Region

    'Only column names, optionally bracketed or qualified, each with ASC or DESC, may be used for sorting
    Private Shared Function SafeOrderBy(ByVal strOrderBy As String) As String
        ' Accepts a comma-separated list of items, each an optional qualifier and dot, then a name
        ' of letters, digits or underscores, optionally bracketed, then optional ASC or DESC in
        ' any letter case. For example, "e.EmployeeLastName desc, [EmployeeID]" passes, while
        ' "EmployeeLastName; DELETE", a name containing a space or a two-level qualifier such as
        ' a.b.c fails. If(strOrderBy, "") turns Nothing into an empty string, which fails because
        ' at least one name is required.
        If Not Regex.IsMatch(If(strOrderBy, ""), "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        ' Returns the input unchanged, surrounding spaces included, so callers append exactly the
        ' text that was checked.
        Return strOrderBy
    End Function

End Class
