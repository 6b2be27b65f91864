Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbProcessor

    ''' <summary>
    ''' Checks that an ORDER BY list only holds column names with an optional ASC or DESC
    ''' </summary>
    ''' <param name="strOrderBy">The columns to sort by</param>
    ''' <remarks></remarks>
    Private Shared Function IsSafeProcessorOrderBy(ByVal strOrderBy As String) As Boolean
        ' Accepts a comma-separated list of column names, each optionally in square brackets,
        ' optionally prefixed by one qualifier and a dot, and optionally followed by ASC or DESC
        ' in any letter case. For example "[fldProcessorName] DESC, fldProcessorCode" passes,
        ' while a value with quotes, parentheses, semicolons or spaces inside a name fails.
        ' Nothing, an empty string or only whitespace also fails, because at least one name is
        ' required.
        Return strOrderBy IsNot Nothing AndAlso Regex.IsMatch(strOrderBy, "^\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*(\[?\w+\]?\.)?\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Gets a typed datatable from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="strOrderBy">This will be inserted directly into the SqlScript AFTER the words "ORDER BY", do not use untrusted values</param>
    ''' <param name="aspParams">String values are matched with LIKE, all other values with equals</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtProcessor
        ' Each parameter becomes one WHERE condition on the column whose name matches it, string
        ' values compared with LIKE and all others with equals. Bad parameter names are reported
        ' before a bad ORDER BY value, because the loop runs before the ORDER BY check.
        Try
            'Initialise varibles
            Dim strSqlScript As String
            Dim aspParam As SqlParameter
            Dim lstWhereClauses As New List(Of String)

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " &
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " &
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " &
                "[fldProcessorActive] FROM [Processor]"

            ' An empty parameter array adds no conditions, so every row is returned.
            For Each aspParam In aspParams
                ' The parameter name is used twice, once with "@" trimmed as the bracketed column
                ' name and once as the placeholder. For example "@fldProcessorCode" with value
                ' "Ab%" becomes "[fldProcessorCode] LIKE @fldProcessorCode". The name must
                ' therefore be a column name of Processor with a leading "@", or the query fails
                ' when it runs.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    'Build WHERE clause selection
                    If TypeOf aspParam.Value Is String Then
                        'Use like operator for strings
                        lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        'Use equals comparison for all other types
                        lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            'Add the where clause
            If lstWhereClauses.Count > 0 Then
                ' Conditions are joined with AND, so a row must satisfy every parameter. This has
                ' to be appended before the ORDER BY text, which SQL requires to come last.
                strSqlScript &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'Add the order by clause
            If Not IsSafeProcessorOrderBy(strOrderBy) Then
                ' This is thrown inside the Try, so the general handler below wraps it again.
                ' Callers see the prefixed message, with this exception as InnerException.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            ' strOrderBy is appended as text rather than as a parameter, since a column list
            ' cannot be passed as a parameter. It is only reached after passing the check above.
            strSqlScript &= " ORDER BY " & strOrderBy

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                ' 30 seconds. A slower query raises a SqlException, which reaches the caller
                ' wrapped in an ApplicationException.
                scmSelSql.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached here, not copies. A
                ' SqlParameter can be in only one command's collection at a time.
                scmSelSql.Parameters.AddRange(aspParams)

                ' Fill opens a closed connection and closes it again afterwards, but it leaves an
                ' already open connection open, so the caller keeps ownership of it.
                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataTableLikeSort = New clsDtProcessor
                    ' A new table is created on each call, so it holds only this query's rows. No
                    ' matching row gives an empty table, not an exception.
                    sdaSelSql.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Lets a thread abort pass through unchanged instead of being turned into an
            ' ApplicationException by the general handler below.
            Throw
        Catch Ex As Exception
            ' Every other failure becomes an ApplicationException with the original kept as
            ' InnerException, so callers catching SqlException will not see it directly.
            Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed datatable from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="lngfldProcessorID"></param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProcessorID As Int64) As clsDtProcessor
        ' Returns the rows whose fldProcessorID equals the given value, with no other filtering.
        Try
            'Initialise varibles
            Dim strSqlScript As String

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Int64 argument, which gives BigInt.
                scmSelSql.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataTable = New clsDtProcessor
                    ' An ID with no row yields an empty table rather than an exception.
                    sdaSelSql.Fill(GetDataTable)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed datatable from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="strOrderBy">This will be inserted directly into the SqlScript AFTER the words "ORDER BY", do not use untrusted values</param>
    ''' <param name="lngfldProcessorID"></param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProcessorID As Int64) As clsDtProcessor
        ' The sort text is checked before the script is built, so an invalid value never reaches
        ' SQL Server.
        Try
            'Initialise varibles
            Dim strSqlScript As String

            'Build the sqlscript
            If Not IsSafeProcessorOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " &
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " &
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " &
                "[fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID ORDER BY " & strOrderBy

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                scmSelSql.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataTableSort = New clsDtProcessor
                    sdaSelSql.Fill(GetDataTableSort)
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataTable: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProcessor
        ' Returns all rows of Processor. Without an ORDER BY, SQL Server guarantees no row order.
        Try
            'Initialise varibles
            Dim strSqlScript As String

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor]"

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataSet = New clsDsProcessor
                    ' Rows go into the data set table named "Processor". With the default schema
                    ' action, Fill creates a table of that name if the data set has none.
                    sdaSelSql.Fill(GetDataSet, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="strOrderBy">This will be inserted directly into the SqlScript AFTER the words "ORDER BY", do not use untrusted values</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsProcessor
        ' Same as GetDataSet without filters, but sorted by the checked strOrderBy text.
        Try
            'Initialise varibles
            Dim strSqlScript As String

            'Build the sqlscript
            If Not IsSafeProcessorOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor] ORDER BY " & strOrderBy

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataSetSort = New clsDsProcessor
                    sdaSelSql.Fill(GetDataSetSort, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="aspParams">These will be treated as literals</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor
        ' Unlike the Like variants, every parameter is compared with equals, string values
        ' included. A "%" in a string value is therefore matched as a literal character.
        Try
            'Initialise varibles
            Dim strSqlScript As String
            Dim aspParam As SqlParameter
            Dim lstWhereClauses As New List(Of String)

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor]"

            ' An empty parameter array gives no WHERE clause and returns every row.
            For Each aspParam In aspParams
                ' The name without "@" must be a column of Processor, since it becomes the
                ' bracketed column name in the condition.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    'Build WHERE clause selection
                    'There is no like logic here
                    lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            'Add the where clause
            If lstWhereClauses.Count > 0 Then
                strSqlScript &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                ' These are the caller's own parameter objects, so they stay held by this
                ' command's collection.
                scmSelSql.Parameters.AddRange(aspParams)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataSet = New clsDsProcessor
                    sdaSelSql.Fill(GetDataSet, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="strOrderBy">This will be inserted directly into the SqlScript AFTER the words "ORDER BY", do not use untrusted values</param>
    ''' <param name="aspParams">These will be treated as literals</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor
        ' Filters by equality only, then sorts. The ORDER BY check runs after the WHERE clause is
        ' built, so parameter name errors are reported first.
        Try
            'Initialise varibles
            Dim strSqlScript As String
            Dim aspParam As SqlParameter
            Dim lstWhereClauses As New List(Of String)

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    'Build WHERE clause selection
                    'There is no like logic here
                    lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            'Add the where clause
            If lstWhereClauses.Count > 0 Then
                strSqlScript &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'Add the order by clause
            If Not IsSafeProcessorOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSqlScript &= " ORDER BY " & strOrderBy

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                scmSelSql.Parameters.AddRange(aspParams)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataSetSort = New clsDsProcessor
                    sdaSelSql.Fill(GetDataSetSort, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="aspParams">String values are matched with LIKE, all other values with equals</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor
        ' Same as the equality GetDataSet, except that string values use LIKE. The caller supplies
        ' any wildcards, so "Ab" without "%" matches only values LIKE treats as equal to "Ab".
        Try
            'Initialise varibles
            Dim strSqlScript As String
            Dim aspParam As SqlParameter
            Dim lstWhereClauses As New List(Of String)

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " &
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " &
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " &
                "[fldProcessorActive] FROM [Processor]"

            ' A DBNull or Nothing value is not a String, so it takes the equals branch. Under SQL
            ' Server's default ANSI_NULLS setting, "= NULL" matches no rows.
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    'Build WHERE clause selection
                    If TypeOf aspParam.Value Is String Then
                        'Use like operator for strings
                        lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        'Use equals comparison for all other types
                        lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            'Add the where clause
            If lstWhereClauses.Count > 0 Then
                strSqlScript &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                scmSelSql.Parameters.AddRange(aspParams)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataSetLike = New clsDsProcessor
                    sdaSelSql.Fill(GetDataSetLike, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="strOrderBy">This will be inserted directly into the SqlScript AFTER the words "ORDER BY", do not use untrusted values</param>
    ''' <param name="aspParams">String values are matched with LIKE, all other values with equals</param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor
        ' Combines LIKE filtering for string values with the checked ORDER BY text. Zero
        ' parameters gives all rows, sorted.
        Try
            'Initialise varibles
            Dim strSqlScript As String
            Dim aspParam As SqlParameter
            Dim lstWhereClauses As New List(Of String)

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " &
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " &
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " &
                "[fldProcessorActive] FROM [Processor]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    'Build WHERE clause selection
                    If TypeOf aspParam.Value Is String Then
                        'Use like operator for strings
                        lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        'Use equals comparison for all other types
                        lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            'Add the where clause
            If lstWhereClauses.Count > 0 Then
                strSqlScript &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'Add the order by clause
            If Not IsSafeProcessorOrderBy(strOrderBy) Then
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSqlScript &= " ORDER BY " & strOrderBy

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                scmSelSql.Parameters.AddRange(aspParams)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataSetLikeSort = New clsDsProcessor
                    sdaSelSql.Fill(GetDataSetLikeSort, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="lngfldProcessorID"></param>
    ''' <remarks></remarks>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProcessorID As Int64) As clsDsProcessor
        ' Same query as GetDataTable by ID, returned as a data set table named "Processor".
        Try
            'Initialise varibles
            Dim strSqlScript As String

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                scmSelSql.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetDataSet = New clsDsProcessor
                    sdaSelSql.Fill(GetDataSet, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetDataSet: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="lngfldProcessorID"></param>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldProcessorID As Int64) As clsDsProcessor
        ' Runs the same query as GetDataSet by ID. Only the error message prefix differs.
        Try
            'Initialise varibles
            Dim strSqlScript As String

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor] WHERE [fldProcessorID] = @fldProcessorID"

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                scmSelSql.Parameters.AddWithValue("@fldProcessorID", lngfldProcessorID)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetRecord = New clsDsProcessor
                    ' Zero rows when no ID matches. Callers must check the row count before
                    ' reading a row.
                    sdaSelSql.Fill(GetRecord, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetRecord: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="aspParams">These will be treated as literals</param>
    ''' <remarks></remarks>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor
        ' Equality-only filter, the same as the GetDataSet overload with parameters, but with a
        ' GetRecord error prefix.
        Try
            'Initialise varibles
            Dim strSqlScript As String
            Dim aspParam As SqlParameter
            Dim lstWhereClauses As New List(Of String)

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    'Build WHERE clause selection
                    'There is no like logic here
                    lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                End If
            Next

            'Add the where clause
            If lstWhereClauses.Count > 0 Then
                strSqlScript &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                scmSelSql.Parameters.AddRange(aspParams)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetRecord = New clsDsProcessor
                    sdaSelSql.Fill(GetRecord, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetRecord: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Gets a typed dataset from database
    ''' </summary>
    ''' <param name="scConnection">and sql connection that is already open</param>
    ''' <param name="stTransaction">a sql transaction, or null</param>
    ''' <param name="aspParams">String values are matched with LIKE, all other values with equals</param>
    ''' <remarks></remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsProcessor
        ' String values use LIKE and all others use equals, so the result may hold several rows.
        Try
            'Initialise varibles
            Dim strSqlScript As String
            Dim aspParam As SqlParameter
            Dim lstWhereClauses As New List(Of String)

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " &
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " &
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " &
                "[fldProcessorActive] FROM [Processor]"

            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                Else
                    'Build WHERE clause selection
                    If TypeOf aspParam.Value Is String Then
                        'Use like operator for strings
                        lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        'Use equals comparison for all other types
                        lstWhereClauses.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"}) & "] = " & aspParam.ParameterName)
                    End If
                End If
            Next

            'Add the where clause
            If lstWhereClauses.Count > 0 Then
                strSqlScript &= " WHERE " & Join(lstWhereClauses.ToArray, " AND ")
            End If

            'Build the Sql command
            Using scmSelSql As New SqlCommand(strSqlScript, scConnection, stTransaction)
                scmSelSql.CommandTimeout = 30
                scmSelSql.Parameters.AddRange(aspParams)

                Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                    'Fill the dataset
                    GetRecordLike = New clsDsProcessor
                    sdaSelSql.Fill(GetRecordLike, "Processor")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.GetRecord: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Fill a data set
    ''' </summary>
    ''' <param name="dsDataSet">The dataset</param>
    ''' <remarks></remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Opens its own connection from Connection.PcsConnectionString, so this runs outside any
        ' transaction the caller holds.
        Try
            'Initialise sql strings
            Dim strSqlScript As String

            'Build the sqlscript
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor]"

            'Open a connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scmSelSql As New SqlCommand(strSqlScript, scConnection)
                    scmSelSql.CommandTimeout = 30

                    ' Fill adds rows to an existing "Processor" table. If that table has a primary
                    ' key, rows with a matching key are updated, otherwise calling again adds
                    ' duplicate rows.
                    Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                        'Fill the dataset
                        sdaSelSql.Fill(dsDataSet, "Processor")
                    End Using
                End Using

                'Close the connection
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a data set
    ''' </summary>
    ''' <param name="dsDataSet">The dataset</param>
    ''' <remarks></remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        ' strOrderBy must pass IsSafeProcessorOrderBy, and rows are added to dsDataSet in the same
        ' way as in Fill.
        Try
            'Initialise sql strings
            Dim strSqlScript As String

            'Build the sqlscript
            If Not IsSafeProcessorOrderBy(strOrderBy) Then
                ' Rejected before a connection is opened, so an invalid value uses no connection.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If
            strSqlScript = "SELECT [fldProcessorID], [fldProcessorCode], [fldProcessorName], [fldProcessorAddress], " & _
                "[fldProcessorCity], [fldProcessorState], [fldProcessorPostcode], [fldProcessorTel], [fldProcessorFax], " & _
                "[fldProcessorEmail], [fldProcessorWeb], [fldProcessorABN], [fldProcessorContact1], [fldProcessorContact2], " & _
                "[fldProcessorActive] FROM [Processor] ORDER BY " & strOrderBy

            'Open a connection
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scmSelSql As New SqlCommand(strSqlScript, scConnection)
                    scmSelSql.CommandTimeout = 30

                    Using sdaSelSql As New SqlDataAdapter(scmSelSql)
                        'Fill the dataset
                        sdaSelSql.Fill(dsDataSet, "Processor")
                    End Using
                End Using

                'Close the connection
                scConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbProcessor.Fill: Error retrieving data from table ""Processor"": " & Ex.Message, Ex)
        End Try
    End Sub

End Class
