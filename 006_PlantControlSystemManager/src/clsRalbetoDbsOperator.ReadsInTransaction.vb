#Region "Imports"

Imports System
Imports System.Data
Imports System.Data.SqlClient

Imports LoyaltyAppApi

#End Region

Partial Friend NotInheritable Class clsRalbetoDbsOperator

#Region "Methods"

#Region "Select"

#Region "GetDataRow"

    ''' <summary>
    ''' Looks for a single sOperator by given parameters.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">Required filter parameters.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDrsOperator</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrsOperator
        ' Returns Nothing when no row matches. With no parameters there is no WHERE clause, so the
        ' first row of the whole table comes back. Passing Nothing instead of an array makes the
        ' loop throw a NullReferenceException, which is then wrapped below.
        Dim ooReturnValue As clsRalbetoDrsOperator = Nothing
        ' The '@' check sits inside the Try, so a bad parameter name reaches the caller wrapped in
        ' the ApplicationException below. Its message is then prefixed with the method and table
        ' text.
        Try
            Dim strSelectCommand As String
            Dim aspParam As SqlParameter

            ' The WHERE statement
            Dim strWhereStatement As New List(Of String)

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's get the filters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' The column name is the parameter name with every leading and trailing '@'
                ' removed, so the caller must name each parameter exactly after a column. For
                ' example "@EmployeeID" builds "[EmployeeID] = @EmployeeID", and two parameters
                ' joined give " WHERE [EmployeeID] = @EmployeeID AND [OperatorIsActive] =
                ' @OperatorIsActive".
                strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Let's add the filters
            If strWhereStatement.Count > 0 Then strSelectCommand &= " WHERE " & Join(strWhereStatement.ToArray(), " AND ")

            ' Let's execute and fill into a DRS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                ' A query that runs longer than this raises a SqlException, which is wrapped below
                ' like any other error.
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                ' The caller's parameter objects are attached to this command as they are. ADO.NET
                ' lets a SqlParameter belong to only one collection, so the same instances cannot
                ' be passed again to another call.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Using dStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                        ' Fill opens the connection if it is closed and closes it again
                        ' afterwards. An already open connection is left open. When the connection
                        ' has a pending local transaction, stTransaction must be that transaction
                        ' or the command is refused.
                        sdaAdapter.Fill(dStuff)
                        ' Only the first row is returned, even when the filters match several.
                        ' Without an ORDER BY, which of them comes first is up to the server. The
                        ' cast needs the typed table to produce clsRalbetoDrsOperator rows; otherwise
                        ' the InvalidCastException is wrapped below like any other failure.
                        If dStuff.Rows().Count > 0 Then ooReturnValue = DirectCast(dStuff.Rows(0), clsRalbetoDrsOperator)
                    Return ooReturnValue
                    End Using
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            ' This clause must come before the general Exception clause, which would otherwise
            ' catch it. That keeps a thread abort from being wrapped and lets it reach the caller
            ' as a ThreadAbortException.
            Throw
        Catch e As Exception
            ' The original exception is kept as InnerException, so callers can still inspect the
            ' SqlException number and stack.
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Looks for a single sOperator by given parameters. If the SqlParameter value is a string value, the LIKE statement will be used instead of = in the applying part.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">Required filter parameters.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDrsOperator</returns>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDrsOperator
        ' Same as GetDataRow, except that string values use LIKE. Returns Nothing when no row
        ' matches, and only the first of several matches otherwise.
        Dim ooReturnValue As clsRalbetoDrsOperator = Nothing
        Try
            Dim strSelectCommand As String
            Dim aspParam As SqlParameter

            ' The WHERE statement
            Dim strWhereStatement As New List(Of String)

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's get the filters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                ' Only a String value switches to LIKE. A Guid, a Boolean, a date, DBNull or
                ' Nothing all fall through to "=" because TypeOf is False for them.
                If TypeOf aspParam.Value Is String Then
                    ' A string value is compared with LIKE, so the caller's wildcards are
                    ' honoured. For example a value of "A%" matches every row whose column starts
                    ' with "A", and a value with no wildcard behaves like an exact match.
                    strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Let's add the filters
            If strWhereStatement.Count > 0 Then strSelectCommand &= " WHERE " & Join(strWhereStatement.ToArray(), " AND ")

            ' Let's execute and fill into a DRS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Using dStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                        sdaAdapter.Fill(dStuff)
                        ' Only the first match is returned. With a pattern filter, several rows
                        ' matching is the usual case, and their order is not fixed.
                        If dStuff.Rows().Count > 0 Then ooReturnValue = DirectCast(dStuff.Rows(0), clsRalbetoDrsOperator)
                    Return ooReturnValue
                    End Using
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Looks for a single sOperator by primary key.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="guidOperatorID">The primary key.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDrsOperator</returns>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOperatorID As Guid) As clsRalbetoDrsOperator
        ' Returns Nothing when no row has this OperatorID.
        Dim ooReturnValue As clsRalbetoDrsOperator = Nothing
        Try
            Dim strSelectCommand As String

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"

            ' Let's execute and fill into a DRS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                ' AddWithValue with a Guid sends the value as uniqueidentifier, which matches the
                ' type a Guid key column needs.
                scmdCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Using dStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                        sdaAdapter.Fill(dStuff)
                        If dStuff.Rows().Count > 0 Then ooReturnValue = DirectCast(dStuff.Rows(0), clsRalbetoDrsOperator)
                    Return ooReturnValue
                    End Using
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataRow: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region "GetDataTable"

    ''' <summary>
    ''' Retrives all available sOperator as DataTable with all columns and any string.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDtsOperator</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtsOperator
        ' Returns every row of the table. Without ORDER BY the row order is whatever the server
        ' chooses.
        Try
            Dim strSelectCommand As String

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's execute
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    ' The table is not put in a Using block because it is handed to the caller,
                    ' who then owns it and is responsible for disposing it.
                    Dim dsStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                    sdaAdapter.Fill(dsStuff)
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Retrives all available sOperator as DataTable with all columns and any string.
    ''' </summary>
    ''' <param name="strOrderBy">The order by command.</param>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDtsOperator</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtsOperator
        Try
            Dim strSelectCommand As String

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] ORDER BY " & OrderByTerm(strOrderBy)

            ' Let's execute
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                    sdaAdapter.Fill(dsStuff)
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Searches sOperator as DataTable; only retrieves available record by given parameters.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">Required filter parameters.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDtsOperator</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
        ' Exact-match filter over all rows. An empty parameter list returns the whole table, and a
        ' table with no rows is returned when nothing matches.
        Try
            Dim strSelectCommand As String
            Dim aspParam As SqlParameter

            ' The WHERE statement
            Dim strWhereStatement As New List(Of String)

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's get the filters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Let's add the filters
            If strWhereStatement.Count > 0 Then strSelectCommand &= " WHERE " & Join(strWhereStatement.ToArray(), " AND ")

            ' Let's execute and fill into a DTS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                    sdaAdapter.Fill(dsStuff)
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Searches sOperator as DataTable; only retrieves available record by given parameters.
    ''' </summary>
    ''' <param name="strOrderBy">The order by command.</param>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">Required filter parameters.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDtsOperator</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
        ' Same as the filtered GetDataTable, with the sort clause added after the filters.
        Try
            Dim strSelectCommand As String
            Dim aspParam As SqlParameter

            ' The WHERE statement
            Dim strWhereStatement As New List(Of String)

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's get the filters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Let's add the filters
            If strWhereStatement.Count > 0 Then strSelectCommand &= " WHERE " & Join(strWhereStatement.ToArray(), " AND ")

            ' ORDER BY must follow the WHERE clause in SQL, so this append has to stay after the
            ' filters are added.
            strSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Let's execute and fill into a DTS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                    sdaAdapter.Fill(dsStuff)
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Searches sOperator as DataTable; only retrieves available record by given parameters.
    ''' If the SqlParameter value is a string value, the LIKE statement will be used instead of = in the applying part.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">Required filter parameters.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDtsOperator</returns>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
        ' Same as the filtered GetDataTable, except that string values use LIKE. Numeric, Guid and
        ' Boolean values still compare with "=".
        Try
            Dim strSelectCommand As String
            Dim aspParam As SqlParameter

            ' The WHERE statement
            Dim strWhereStatement As New List(Of String)

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's get the filters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Let's add the filters
            If strWhereStatement.Count > 0 Then strSelectCommand &= " WHERE " & Join(strWhereStatement.ToArray(), " AND ")

            ' Let's execute and fill into a DTS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                    sdaAdapter.Fill(dsStuff)
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Searches sOperator as DataTable; only retrieves available record by given parameters.
    ''' If the SqlParameter value is a string value, the LIKE statement will be used instead of = in the applying part.
    ''' </summary>
    ''' <param name="strOrderBy">The order by command.</param>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">Required filter parameters.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDtsOperator</returns>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtsOperator
        ' Pattern filter and sort combined. String values use LIKE, and the ORDER BY is appended
        ' after the WHERE clause.
        Try
            Dim strSelectCommand As String
            Dim aspParam As SqlParameter

            ' The WHERE statement
            Dim strWhereStatement As New List(Of String)

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's get the filters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                If TypeOf aspParam.Value Is String Then
                    strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next

            ' Let's add the filters
            If strWhereStatement.Count > 0 Then strSelectCommand &= " WHERE " & Join(strWhereStatement.ToArray(), " AND ")

            ' Must stay after the WHERE clause is added, because SQL requires ORDER BY to come
            ' last.
            strSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Let's execute and fill into a DTS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                    sdaAdapter.Fill(dsStuff)
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Looks for a single sOperator by primary key. Retrieves the DataTable filled with it.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="guidOperatorID">The primary key.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDtsOperator</returns>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOperatorID As Guid) As clsRalbetoDtsOperator
        ' Returns the table filled with the rows for this OperatorID, which is empty when none
        ' match.
        Try
            Dim strSelectCommand As String

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID"

            ' Let's execute and fill into a DTS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                scmdCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                    sdaAdapter.Fill(dsStuff)
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Looks for a single sOperator by primary key. Retrieves the DataTable filled with it.
    ''' </summary>
    ''' <param name="strOrderBy">The order by command.</param>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="guidOperatorID">The primary key.</param>
    ''' <returns>clsRalbetoDbsOperator.clsRalbetoDtsOperator</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidOperatorID As Guid) As clsRalbetoDtsOperator
        Try
            Dim strSelectCommand As String

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] WHERE [OperatorID] = @OperatorID ORDER BY " & OrderByTerm(strOrderBy)

            ' Let's execute and fill into a DTS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                scmdCommand.Parameters.AddWithValue("@OperatorID", guidOperatorID)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDtsOperator = New clsRalbetoDtsOperator()
                    sdaAdapter.Fill(dsStuff)
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataTable: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Retrives all available sOperator as DataSet with all columns and any string.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <returns>clsRalbetoDssOperator</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDssOperator
        ' Fills the data set's "sOperator" table with every row and hands the data set to the
        ' caller to own.
        Try
            Dim strSelectCommand As String

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's execute
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDssOperator = New clsRalbetoDssOperator()
                    ' The adapter maps the result into the table named "sOperator". If the typed
                    ' data set already defines that table, the rows go into it; otherwise a new
                    ' table with that name is added.
                    sdaAdapter.Fill(dsStuff, "sOperator")
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Retrives all available sOperator as DataSet with all columns and any string.
    ''' </summary>
    ''' <param name="strOrderBy">The order by command.</param>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <returns>clsRalbetoDssOperator</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDssOperator
        Try
            Dim strSelectCommand As String

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator] ORDER BY " & OrderByTerm(strOrderBy)

            ' Let's execute
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDssOperator = New clsRalbetoDssOperator()
                    ' The table name must stay "sOperator" so that callers reading
                    ' dsStuff.Tables("sOperator") find the rows.
                    sdaAdapter.Fill(dsStuff, "sOperator")
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Searches sOperator as DataSet; only retrieves available record by given parameters.
    ''' </summary>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">Required filter parameters.</param>
    ''' <returns>clsRalbetoDssOperator</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator
        ' Exact-match filter into the data set's "sOperator" table. An empty parameter list
        ' returns all rows.
        Try
            Dim strSelectCommand As String
            Dim aspParam As SqlParameter

            ' The WHERE statement
            Dim strWhereStatement As New List(Of String)

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's get the filters
            For Each aspParam In aspParams
                ' The filter rule matches GetDataRow: a name without a leading '@' is rejected
                ' before any query is sent.
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Let's add the filters
            If strWhereStatement.Count > 0 Then strSelectCommand &= " WHERE " & Join(strWhereStatement.ToArray(), " AND ")

            ' Let's execute and fill into a DSS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                ' These parameter instances become part of this command's collection, so they
                ' cannot be reused in another command.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDssOperator = New clsRalbetoDssOperator()
                    sdaAdapter.Fill(dsStuff, "sOperator")
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

    ''' <summary>
    ''' Searches sOperator as DataSet; only retrieves available record by given parameters.
    ''' </summary>
    ''' <param name="strOrderBy">The order by command.</param>
    ''' <param name="scConnection">The connection to use.</param>
    ''' <param name="stTransaction">The transaction to use.</param>
    ''' <param name="aspParams">Required filter parameters.</param>
    ''' <returns>clsRalbetoDssOperator</returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDssOperator
        ' Exact-match filter plus sort into the data set's "sOperator" table.
        Try
            Dim strSelectCommand As String
            Dim aspParam As SqlParameter

            ' The WHERE statement
            Dim strWhereStatement As New List(Of String)

            ' Let's get the SELECT command
            strSelectCommand = "SELECT [OperatorID], [EmployeeID], [OperatorPassword], [OperatorIsActive], [OperatorCreated], [OperatorModified] FROM [sOperator]"

            ' Let's get the filters
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                strWhereStatement.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next

            ' Let's add the filters
            If strWhereStatement.Count > 0 Then strSelectCommand &= " WHERE " & Join(strWhereStatement.ToArray(), " AND ")

            ' Appended after the optional WHERE clause, so it works both with filters and with an
            ' empty parameter list.
            strSelectCommand &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Let's execute and fill into a DSS
            Using scmdCommand As SqlCommand = New SqlCommand(strSelectCommand, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 15 ' 15 seconds
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmdCommand)
                    Dim dsStuff As clsRalbetoDssOperator = New clsRalbetoDssOperator()
                    sdaAdapter.Fill(dsStuff, "sOperator")
                    Return dsStuff
                End Using
            End Using

        Catch thrAbort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsRalbetoDbsOperator.GetDataSet: Error retrieving data from table ""sOperator"": " & e.Message, e)
        End Try
    End Function

#End Region

#End Region

#End Region

End Class
