Imports System.Data
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbConfig
    ''' <summary>
    ''' Checks that a sort expression holds only column names, brackets, commas and sort directions.
    ''' </summary>
    ''' <param name="strOrderBy">The sort expression.</param>
    Private Shared Function CheckConfigOrderBy(ByVal strOrderBy As String) As String
        ' A null or empty expression leaves the rows unsorted. Otherwise it must be a
        ' comma-separated list of column names, each optionally followed by ASC or DESC. For
        ' example, "[fldConfigKey] DESC, fldConfigValue" passes, while "fldConfigKey; x" fails. The
        ' names are not checked against the columns of Config, so an unknown column is reported
        ' by the server when the query runs.
        If String.IsNullOrEmpty(strOrderBy) OrElse Regex.IsMatch(strOrderBy, SortListPattern) Then
            Return If(String.IsNullOrEmpty(strOrderBy), "(SELECT NULL)", strOrderBy)
        End If
        ' The overloads in this file call this inside their Try blocks, so their callers receive
        ' this ArgumentException as the InnerException of an ApplicationException.
        Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
    End Function

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' The connection is created, opened and disposed inside this method. If anything fails
        ' after opening, leaving the Using block closes it, so the explicit Close runs only on
        ' success. With no filter parameters the query returns every row of Config. SqlClient
        ' rejects a SqlParameter that already belongs to another command's parameter collection,
        ' so one parameter object cannot serve two commands at once.
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            ' Nothing for the whole array, or a Nothing element, raises a NullReferenceException
            ' here, which the catch below wraps. An empty array skips the loop and leaves the
            ' query unfiltered.
            For Each aspFilter In aspFilters
                ' The parameter name doubles as the column name in the WHERE text, and the text
                ' refers to the parameter by this name, so the leading '@' is required.
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    ' This check runs before any connection is opened. It still reaches the caller
                    ' wrapped by the catch below.
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    ' Trim strips '@' from both ends to get the column name, so "@fldConfigKey"
                    ' gives "[fldConfigKey] = @fldConfigKey". The name after '@' must be a column
                    ' of Config or the server rejects the query.
                    lstrWhere.Add("[" _
                     & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                     & "] = " & aspFilter.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                ' Filters are joined with AND in array order, so a row must match all of them. For
                ' example, two parameters give "WHERE [fldConfigKey] = @fldConfigKey AND
                ' [fldConfigValue] = @fldConfigValue".
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create a connection to database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection to database
                cnDatabase.Open()
                ' Create command
                Using cmdSelect As New SqlCommand(lstrSQL, cnDatabase)
                    ' CommandTimeout is in seconds and covers running the query, not opening the
                    ' connection, which the connection string governs. A query running longer than
                    ' 15 seconds ends in a SqlException that the catch below wraps.
                    cmdSelect.CommandTimeout = 15
                    ' Feed the parameter values from the params array
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Create data adapter
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        ' Rows go into the DataTable named "Config", which is created if the data
                        ' set lacks it. Filling the same data set again adds the rows a second
                        ' time, unless that table already has a primary key; then rows with a
                        ' matching key are refreshed in place.
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                ' Close connection to database
                cnDatabase.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            ' This catch must stay before the general one, so a thread abort passes up as itself
            ' instead of being wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every failure above, the argument checks included, leaves as an ApplicationException
            ' whose InnerException is the original. The message text is the same in every overload
            ' of this file.
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' The data set is sorted by a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strOrderBy">The sort expression.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters follow the same rules as Fill.
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            For Each aspFilter In aspFilters
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    lstrWhere.Add("[" _
                     & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                     & "] = " & aspFilter.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Build the ORDER BY clause.
            lstrSQL &= " ORDER BY " & CheckConfigOrderBy(strOrderBy)

            ' Create a connection to database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection to database
                cnDatabase.Open()
                ' Create command
                Using cmdSelect As New SqlCommand(lstrSQL, cnDatabase)
                    cmdSelect.CommandTimeout = 15
                    ' Feed the parameter values from the params array
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Create data adapter
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                ' Close connection to database
                cnDatabase.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' All string parameters are compared using LIKE.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        ' This works like Fill with filter parameters, except that filters holding a String value
        ' use LIKE instead of '='.
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            For Each aspFilter In aspFilters
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    ' Only a Value of type String is compared with LIKE, and the caller supplies
                    ' the wildcards: "Key%" matches every key that starts with "Key". Nothing,
                    ' DBNull and every other type, SqlString included, fall through to '='.
                    If TypeOf aspFilter.Value Is String Then
                        lstrWhere.Add("[" _
                        & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & aspFilter.ParameterName)
                    Else
                        lstrWhere.Add("[" _
                         & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                         & "] = " & aspFilter.ParameterName)
                    End If
                End If
            Next
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Create a connection to database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection to database
                cnDatabase.Open()
                ' Create command
                Using cmdSelect As New SqlCommand(lstrSQL, cnDatabase)
                    cmdSelect.CommandTimeout = 15
                    ' Feed the parameter values from the params array
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Create data adapter
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                ' Close connection to database
                cnDatabase.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' All string parameters are compared using LIKE.
    ''' The data set is sorted by a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strOrderBy">The sort expression.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        ' This combines the LIKE filters of FillLike with the ORDER BY handling of FillSort.
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            For Each aspFilter In aspFilters
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    If TypeOf aspFilter.Value Is String Then
                        lstrWhere.Add("[" _
                        & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                         & "] LIKE " & aspFilter.ParameterName)
                    Else
                        lstrWhere.Add("[" _
                         & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                         & "] = " & aspFilter.ParameterName)
                    End If
                End If
            Next
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Build the ORDER BY clause.
            lstrSQL &= " ORDER BY " & CheckConfigOrderBy(strOrderBy)

            ' Create a connection to database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection to database
                cnDatabase.Open()
                ' Create command
                Using cmdSelect As New SqlCommand(lstrSQL, cnDatabase)
                    cmdSelect.CommandTimeout = 15
                    ' Feed the parameter values from the params array
                    cmdSelect.Parameters.AddRange(aspParams)
                    ' Create data adapter
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                ' Close connection to database
                cnDatabase.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config" based on one primary key.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strfldConfigKey">The primary  key.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldConfigKey As String)
        ' The key is sent as a parameter whose SQL type AddWithValue takes from the .NET String,
        ' so the key text never becomes part of the SQL text. A key with no matching row adds no
        ' rows and raises no error.
        Try
            ' Load the table Config
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"

            ' Create a connection to database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection to database
                cnDatabase.Open()
                ' Create command
                Using cmdSelect As New SqlCommand(lstrSQL, cnDatabase)
                    cmdSelect.CommandTimeout = 15
                    ' Set the parameters
                    cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                    ' Create data adapter
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                ' Close connection to database
                cnDatabase.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config" based on one primary key.
    ''' The data set is sorted by a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strOrderBy">The sort expression.</param>
    ''' <param name="strfldConfigKey">The primary  key.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldConfigKey As String)
        Try
            ' Load the table Config
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"
            ' Build the ORDER BY clause.
            lstrSQL &= " ORDER BY " & CheckConfigOrderBy(strOrderBy)

            ' Create a connection to database
            Using cnDatabase As New SqlConnection(Connection.RalbetoConnectionString)
                ' Open connection to database
                cnDatabase.Open()
                ' Create command
                Using cmdSelect As New SqlCommand(lstrSQL, cnDatabase)
                    cmdSelect.CommandTimeout = 15
                    ' Set the parameters
                    cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                    ' Create data adapter
                    Using daAdapter As New SqlDataAdapter(cmdSelect)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                ' Close connection to database
                cnDatabase.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection)
        ' scConnection belongs to the caller and is not opened, closed or disposed here.
        ' SqlDataAdapter.Fill opens a closed connection for the call and closes it again, and
        ' leaves an open one open. If the connection has a pending local transaction, use the
        ' overload that takes stTransaction, because SqlClient refuses to run a command on that
        ' connection without it.
        Try
            ' Load the table Config
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection)
                ' The 15-second limit applies here too, and a timeout reaches the caller wrapped.
                cmdSelect.CommandTimeout = 15
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' The data set is sorted by a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strOrderBy">The sort expression.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection)
        ' Without filter parameters, every row of Config is read and then sorted by strOrderBy.
        Try
            ' Load the table Config
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
            ' Build the ORDER BY clause.
            lstrSQL &= " ORDER BY " & CheckConfigOrderBy(strOrderBy)


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters follow the rules of Fill without a connection, and scConnection is handled as in
        ' Fill(dsDataSet, scConnection).
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            For Each aspFilter In aspFilters
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    lstrWhere.Add("[" _
                     & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                     & "] = " & aspFilter.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Feed the parameter values from the params array
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' The data set is sorted by a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strOrderBy">The sort expression.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters follow the rules of Fill, the sort follows FillSort, and scConnection stays
        ' owned by the caller.
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            For Each aspFilter In aspFilters
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    lstrWhere.Add("[" _
                     & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                     & "] = " & aspFilter.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Build the ORDER BY clause.
            lstrSQL &= " ORDER BY " & CheckConfigOrderBy(strOrderBy)


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Feed the parameter values from the params array
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' All string parameters are compared using LIKE.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' String values use LIKE as in FillLike, and scConnection stays owned by the caller, who
        ' decides whether it is open.
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            For Each aspFilter In aspFilters
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    If TypeOf aspFilter.Value Is String Then
                        lstrWhere.Add("[" _
                        & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & aspFilter.ParameterName)
                    Else
                        lstrWhere.Add("[" _
                         & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                         & "] = " & aspFilter.ParameterName)
                    End If
                End If
            Next
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Feed the parameter values from the params array
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' All string parameters are compared using LIKE.
    ''' The data set is sorted by a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strOrderBy">The sort expression.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
        ' This combines FillLike filtering and FillSort ordering on the caller's connection.
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            For Each aspFilter In aspFilters
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    If TypeOf aspFilter.Value Is String Then
                        lstrWhere.Add("[" _
                        & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                        & "] LIKE " & aspFilter.ParameterName)
                    Else
                        lstrWhere.Add("[" _
                         & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                         & "] = " & aspFilter.ParameterName)
                    End If
                End If
            Next
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Build the ORDER BY clause.
            lstrSQL &= " ORDER BY " & CheckConfigOrderBy(strOrderBy)


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Feed the parameter values from the params array
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config" based on one primary key.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="strfldConfigKey">The primary  key.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal strfldConfigKey As String)
        ' The key is sent as a parameter, and scConnection is neither opened nor closed here
        ' beyond what SqlDataAdapter.Fill does for a closed connection.
        Try
            ' Load the table Config
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Set the parameters
                cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config" based on one primary key.
    ''' The data set is sorted by a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strOrderBy">The sort expression.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="strfldConfigKey">The primary  key.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal strfldConfigKey As String)
        Try
            ' Load the table Config
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config] WHERE [fldConfigKey] = @fldConfigKey"
            ' Build the ORDER BY clause.
            lstrSQL &= " ORDER BY " & CheckConfigOrderBy(strOrderBy)


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection)
                cmdSelect.CommandTimeout = 15
                ' Set the parameters
                cmdSelect.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="stTransaction">The transaction to be used.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        ' stTransaction must be the pending transaction begun on scConnection, or SqlClient
        ' refuses to run the command. The rows read include changes made earlier in that
        ' transaction that are not yet committed.
        Try
            ' Load the table Config
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
                ' The 15-second limit counts only the query, so time spent waiting on locks held
                ' by other transactions counts toward it.
                cmdSelect.CommandTimeout = 15
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' The data set is sorted by a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strOrderBy">The sort expression.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="stTransaction">The transaction to be used.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction)
        Try
            ' Load the table Config
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"
            ' Build the ORDER BY clause.
            lstrSQL &= " ORDER BY " & CheckConfigOrderBy(strOrderBy)


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="stTransaction">The transaction to be used.</param>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters follow the rules of Fill, and the query runs inside stTransaction, which must
        ' belong to scConnection.
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            For Each aspFilter In aspFilters
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    lstrWhere.Add("[" _
                     & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                     & "] = " & aspFilter.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' Feed the parameter values from the params array
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a data set with values from the table "Config".
    ''' The data set is sorted by a given sort expression.
    ''' </summary>
    ''' <param name="dsDataSet">The data set to be filled.</param>
    ''' <param name="strOrderBy">The sort expression.</param>
    ''' <param name="aspParams">An array of data parameters for filtering.</param>
    ''' <param name="scConnection">The connection to the database.</param>
    ''' <param name="stTransaction">The transaction to be used.</param>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Filters follow the rules of Fill, the ORDER BY follows them, and the query runs inside
        ' stTransaction on scConnection.
        Try
            ' Load the table Config
            Dim lstrWhere As New List(Of String)
            ' Build the SELECT clause.
            Dim lstrSQL As String = "SELECT [fldConfigKey], [fldConfigValue] FROM [Config]"

            ' Build the WHERE clause.
            Dim aspFilters() As SqlParameter = aspParams
            Dim aspFilter As SqlParameter
            For Each aspFilter In aspFilters
                If Not aspFilter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. Parameter: " _
                     & aspFilter.ParameterName)
                Else
                    lstrWhere.Add("[" _
                     & aspFilter.ParameterName.Trim(New Char() {"@"c}) _
                     & "] = " & aspFilter.ParameterName)
                End If
            Next
            If lstrWhere.Count > 0 Then
                lstrSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            End If

            ' Build the ORDER BY clause.
            lstrSQL &= " ORDER BY " & CheckConfigOrderBy(strOrderBy)


            ' Create command
            Using cmdSelect As New SqlCommand(lstrSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' Feed the parameter values from the params array
                cmdSelect.Parameters.AddRange(aspParams)
                ' Create data adapter
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsRalbetoDbConfig.Fill: Error retrieving data from table " & _
             """Config"": " & ex.Message, ex)
        End Try
    End Sub


End Class
