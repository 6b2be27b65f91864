' Reads rows of the PosPriceBreak table into datasets, and every query selects the same twelve
' columns. The GetDataSet and GetRecord families run on a connection and transaction that the
' caller supplies, and each returns a new clsDsPosPriceBreak. The Fill family opens its own
' connection from Connection.PcsConnectionString and loads the rows into a DataSet that the caller
' supplies. Filters arrive as SqlParameters: each name, with its '@' removed, becomes a column
' test, and the tests are joined with AND. The Like variants switch String values to LIKE, and the
' Sort variants check an ORDER BY text against ORDER_BY_PATTERN before appending it. Every failure
' except a thread abort is rewrapped in an ApplicationException that keeps the original exception
' as its inner exception.
Option Explicit On
Option Strict On

Imports System.Text.RegularExpressions
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPosPriceBreak

    'Allowed ORDER BY clause: column names (optionally bracketed or qualified) with ASC/DESC
    Private Const ORDER_BY_PATTERN As String = "^\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?(\s*,\s*(\[[^\]]+\]|\w+)(\.(\[[^\]]+\]|\w+))?(\s+(ASC|DESC))?)*\s*$"

#Region "Retrieve"

#Region "Retrieve Multiple Records"

    'Retrieve all records from table PosPriceBreak 
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' Unfiltered read of every row inside the caller's transaction. The transaction must
            ' belong to scConnection. When that connection has a pending local transaction,
            ' SqlCommand refuses to run with no transaction or with one from another connection.
            ' Because the read runs inside the transaction, the caller sees rows it has inserted
            ' or changed but not yet committed. A call that passes only a connection and a
            ' transaction binds to this overload, not to the ParamArray one.
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                ' SqlDataAdapter.Fill opens the connection if it is closed and closes it again
                ' afterwards, but leaves an open connection open. The caller's connection is
                ' therefore in the same state after the call as before. Rows go into the DataTable
                ' named PosPriceBreak, and Fill creates that table if the dataset lacks it.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetDataSet = New clsDsPosPriceBreak

                    'Fill DataSet
                    daAdapter.Fill(GetDataSet, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the general handler below never turns it
            ' into an ApplicationException. Throw with no argument keeps the original stack trace.
            Throw
        Catch Ex As Exception
            ' Any other failure, such as a SQL error, the 30-second timeout, or a closed or
            ' mismatched connection, is wrapped with the method prefix and the table name. The
            ' original exception is kept as InnerException.
            Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataSet

    'Retrieve and sort all records from table PosPriceBreak 
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' The sort text is appended to the SQL verbatim, so it is checked first. The pattern
            ' accepts one or more comma-separated names, each a word or a bracketed name, with one
            ' optional qualifier and an optional ASC or DESC in any letter case. For example,
            ' "[StartDate] DESC, Name" passes, while "Name;" and an empty string fail. A Nothing
            ' value makes Regex.IsMatch throw ArgumentNullException. Both exceptions are caught
            ' below and rewrapped.
            If Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The column list is the same as in the unsorted read, and the ORDER BY is the only
            ' difference, so rows in the returned table follow the validated sort text.
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]" &
            " ORDER BY " & strOrderBy

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                ' A sort naming a column that is not in PosPriceBreak still passes the pattern. It
                ' then fails on the server and reaches the caller as a wrapped SqlException from
                ' Fill.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetDataSetSort = New clsDsPosPriceBreak

                    'Fill DataSet
                    daAdapter.Fill(GetDataSetSort, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' The "Invalid sort order" exception thrown above also lands here. The caller
            ' therefore sees it nested as InnerException, and its text appears inside the outer
            ' message.
            Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataSetSort

    'Retrieve records from table PosPriceBreak based on field values
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' Holds one condition per parameter. The conditions are joined with AND, so a row must
            ' match every supplied field to be returned.
            Dim arlWhere As New List(Of String)
            'SQL SELECT statement
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"
            ' Each parameter's name also serves as the column to filter on, so callers name
            ' parameters after PosPriceBreak columns, for example "@LocationID". A name that is
            ' not a column passes this loop and then fails on the server.
            For Each spParam As SqlParameter In aspParams
                ' Every parameter is checked before any SQL is sent. One badly named parameter
                ' therefore stops the whole read with nothing executed.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name, and the bracketed column is
                ' compared with the parameter itself. For example, "@Active" and "@LocationID"
                ' give " WHERE [Active] = @Active AND [LocationID] = @LocationID". A DBNull Value
                ' yields an "= NULL" test, which matches no rows under SQL Server's default
                ' ANSI_NULLS setting.
                arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With an empty ParamArray no WHERE clause is added and every row is returned, the
            ' same result as the parameterless overload.
            If arlWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                'Add parameters 
                cmdToExecute.Parameters.AddRange(aspParams)
                ' An SqlParameter can belong to only one parameter collection at a time. Callers
                ' should therefore pass new SqlParameter objects on each call rather than reuse
                ' objects already attached to another command.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetDataSet = New clsDsPosPriceBreak()
                    'Fill DataSet
                    daAdapter.Fill(GetDataSet, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' This also wraps the missing-'@' exception thrown in the loop, which ends up as
            ' InnerException.
            Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataSet

    'Retrieve and sort records from table PosPriceBreak based on field values
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' Combines the equality filter with a validated sort. The WHERE clause is built first
            ' because ORDER BY must come after it in the statement.
            Dim arlWhere As New List(Of String)
            'SQL SELECT statement
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"
            For Each spParam As SqlParameter In aspParams
                ' Parameter names are checked before the sort text. A call with both a bad name
                ' and a bad sort therefore reports the name.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "@Grade" produces "[Grade] = @Grade".
                arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' This step is skipped for an empty ParamArray, which gives a sorted read of the whole
            ' table.
            If arlWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            ' The sort is validated after the WHERE text is assembled but before the command is
            ' created, so an invalid sort never reaches the server.
            If Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' The sort is appended last, so the statement reads SELECT, FROM, WHERE, ORDER BY. For
            ' example, "@Active" with "Name DESC" gives "... WHERE [Active] = @Active ORDER BY
            ' Name DESC".
            strSQL &= " ORDER BY " & strOrderBy

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                'Add parameters 
                cmdToExecute.Parameters.AddRange(aspParams)
                ' SQL Server binds the attached parameters by name to the placeholders written
                ' into the WHERE text. The text and the collection therefore always use the same
                ' names, because both come from the same objects.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetDataSetSort = New clsDsPosPriceBreak()
                    'Fill DataSet
                    daAdapter.Fill(GetDataSetSort, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataSetSort

    'Retrieve records from table PosPriceBreak based on field values
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' Pattern-matching form of the filtered read. String-valued parameters are compared
            ' with LIKE, and all others with equality.
            Dim arlWhere As New List(Of String)
            'SQL SELECT statement
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The test looks at the runtime type of Value, not at the parameter's SqlDbType. A
                ' Nothing or DBNull value is not a String, so it gets the equality branch.
                If TypeOf spParam.Value Is String Then
                    ' Callers supply any wildcards inside the value itself. "Std%" matches names
                    ' that start with Std, while a value with no % or _ behaves like an exact
                    ' match. For example, @Name = "Std%" and @Active = True give " WHERE [Name]
                    ' LIKE @Name AND [Active] = @Active".
                    arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Non-string values such as Guid, Boolean or DateTime keep the plain equality
                    ' test that GetDataSet uses.
                    arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters this returns the whole table, just as GetDataSet does.
            If arlWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                'Add parameters 
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetDataSetLike = New clsDsPosPriceBreak()
                    'Fill DataSet
                    daAdapter.Fill(GetDataSetLike, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Besides server errors, this wraps the missing-'@' exception raised in the loop.
            Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataSetLike

    'Retrieve and sort records from table PosPriceBreak based on field values
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' Combines the LIKE and equality filter of GetDataSetLike with a validated ORDER BY
            ' placed after the WHERE clause.
            Dim arlWhere As New List(Of String)
            'SQL SELECT statement
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Uses the same runtime-type choice as GetDataSetLike: String values get LIKE, and
                ' everything else gets equality.
                If TypeOf spParam.Value Is String Then
                    arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If arlWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            ' The sort is checked after the WHERE text exists but before the command does, so a
            ' rejected sort sends nothing to the server.
            If Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' For example, @Name = "%Promo%" with "StartDate DESC" gives "... WHERE [Name] LIKE
            ' @Name ORDER BY StartDate DESC".
            strSQL &= " ORDER BY " & strOrderBy

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                'Add parameters 
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Parameters attached above are bound by name to the LIKE and = placeholders.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetDataSetLikeSort = New clsDsPosPriceBreak()
                    'Fill DataSet
                    daAdapter.Fill(GetDataSetLikeSort, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataSetLikeSort

#End Region 'Retrive Multiple Records

#Region "Retrieve Single Record"

    'Retrieve single record from PosPriceBreak by sp key
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidPriceBreakID As Guid) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' Reads by PriceBreakID inside the caller's transaction. The returned table holds the
            ' rows whose PriceBreakID equals the Guid, or no rows when none match, so callers
            ' check the row count. A Guid argument binds to this overload, not to the ParamArray
            ' one.
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]" &
            " WHERE" &
            " [PriceBreakID] = @PriceBreakID"

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Guid, so the parameter is a
                ' uniqueidentifier. Guid.Empty is sent like any other value.
                cmdToExecute.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetDataSet = New clsDsPosPriceBreak

                    'Fill DataSet
                    daAdapter.Fill(GetDataSet, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.GetDataSet: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetDataSet

    'Retrieve single record from PosPriceBreak by unique key
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal guidPriceBreakID As Guid) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' Runs exactly the same SQL as the Guid overload of GetDataSet. The only difference is
            ' the GetRecord prefix in the wrapped error message.
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]" &
            " WHERE" &
            " [PriceBreakID] = @PriceBreakID"

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                ' This name must match the @PriceBreakID placeholder in the WHERE text above.
                cmdToExecute.Parameters.AddWithValue("@PriceBreakID", guidPriceBreakID)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetRecord = New clsDsPosPriceBreak

                    'Fill DataSet
                    daAdapter.Fill(GetRecord, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Wrapped with the GetRecord prefix; the inner exception keeps the original cause.
            Throw New ApplicationException("clsDbPosPriceBreak.GetRecord: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetRecord

    'Retrieve a single record based on field values
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' Builds the same equality filter as the filtered GetDataSet. Nothing in the statement
            ' limits the row count, so every matching row is loaded, and the whole table is loaded
            ' when no parameters are given.
            Dim arlWhere As New List(Of String) 'Will contain the WHERE fields
            'SQL SELECT statement
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"
            For Each spParam As SqlParameter In aspParams
                ' Checked before any SQL is built, so a bad name stops the read early.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "@PriceBreakID" gives "[PriceBreakID] = @PriceBreakID".
                arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so more parameters narrow the result.
            If arlWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                'Add parameters 
                cmdToExecute.Parameters.AddRange(aspParams)
                ' Callers that expect one record pick it from the returned table.
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetRecord = New clsDsPosPriceBreak()
                    'Fill DataSet
                    daAdapter.Fill(GetRecord, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.GetRecord: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetRecord

    'Retrieve a single record based on field values
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPosPriceBreak
        'Build SQL Select statement
        Try
            ' LIKE form of GetRecord. Because String values match by pattern, a wildcard value can
            ' match several rows, and all of them are loaded.
            Dim arlWhere As New List(Of String) 'Will contain the WHERE fields
            'SQL SELECT statement
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Nothing, DBNull and non-string values fall to the equality branch.
                If TypeOf spParam.Value Is String Then
                    ' A value such as "%Shelf%" matches any Name that contains Shelf.
                    arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters the whole table is loaded.
            If arlWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")

            'Create SQL Command
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                'Set command timeout
                cmdToExecute.CommandTimeout = 30
                'Add parameters 
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As New SqlDataAdapter(cmdToExecute)
                    'Instantiate DataSet
                    GetRecordLike = New clsDsPosPriceBreak()
                    'Fill DataSet
                    daAdapter.Fill(GetRecordLike, "PosPriceBreak")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Uses the GetRecord prefix, so the message does not show the Like variant.
            Throw New ApplicationException("clsDbPosPriceBreak.GetRecord: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Function 'GetRecordLike

#End Region 'Retrieve Single Data record

#End Region 'Retrieve

#Region "Retrieve for Export"

    'Retrieve records for data export
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        'Build SQL Select statement
        Try
            ' Export read that takes no connection or transaction. It opens its own connection
            ' from Connection.PcsConnectionString, so it runs outside any transaction the caller
            ' holds. It does not see that transaction's uncommitted changes and may wait on rows
            ' the transaction has locked, up to the 30-second command timeout.
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"

            'Create connection
            Using cnToExecute As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Opened before Fill, so the adapter leaves it open and the Using block controls
                ' its lifetime.
                cnToExecute.Open()
                'Create SQL command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnToExecute)
                    'Set command timeout
                    cmdToExecute.CommandTimeout = 30
                    ' Rows are added to the caller's DataSet in the table named PosPriceBreak,
                    ' which is created if absent. If that table already has a primary key, rows
                    ' with matching keys are refreshed in place. Without a key, a second Fill adds
                    ' every row again.
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        'Fill DataSet
                        daAdapter.Fill(dsDataSet, "PosPriceBreak")
                    End Using
                End Using
                ' Dispose at End Using follows this Close. If an exception skips the Close,
                ' Dispose still releases the connection.
                cnToExecute.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' A Nothing dsDataSet also fails inside Fill and is wrapped here.
            Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Sub 'Fill

    'Retrieve and sort records for data export
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        'Build SQL Select statement
        Try
            ' Validated before any connection is opened, so a rejected sort costs no round trip.
            If Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' Same export column list, ordered by the validated text.
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]" &
            " ORDER BY " & strOrderBy

            'Create connection
            Using cnToExecute As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' Opened only after validation has passed.
                cnToExecute.Open()
                'Create SQL command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnToExecute)
                    'Set command timeout
                    cmdToExecute.CommandTimeout = 30
                    ' Rows are loaded in the sorted order. Appending to an existing table places
                    ' them after the rows already in it.
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        'Fill DataSet
                        daAdapter.Fill(dsDataSet, "PosPriceBreak")
                    End Using
                End Using
                cnToExecute.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Shares the Fill prefix with the unsorted export.
            Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Sub 'FillSort

    'Retrieve records based on field values
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        'Build SQL Select statement
        Try
            ' Export read with the equality filter, run on a fresh connection.
            Dim arlWhere As New List(Of String)
            'SQL SELECT statement
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"
            For Each spParam As SqlParameter In aspParams
                ' Parameter names are checked before the connection opens, so a bad name never
                ' opens a connection.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For example, "@CategoryID" gives "[CategoryID] = @CategoryID".
                arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With an empty ParamArray this exports the whole table.
            If arlWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")

            'Create connection
            Using cnToExecute As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnToExecute.Open()
                'Create SQL command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnToExecute)
                    'Set command timeout
                    cmdToExecute.CommandTimeout = 30
                    'Add parameters 
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' The parameters stay attached to this command's collection, so pass new
                    ' objects for each export call.
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        'Fill DataSet
                        daAdapter.Fill(dsDataSet, "PosPriceBreak")
                    End Using
                End Using
                cnToExecute.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Sub 'Fill

    'Retrieve and sort records based on field values
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter)
        'Build SQL Select statement
        Try
            ' Export form that combines the equality filter with a validated sort on its own
            ' connection.
            Dim arlWhere As New List(Of String)
            'SQL SELECT statement
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Same name-to-column mapping as the other equality filters.
                arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If arlWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")
            ' All validation finishes before the connection opens: parameter names first, then the
            ' sort.
            If Not Regex.IsMatch(strOrderBy, ORDER_BY_PATTERN, RegexOptions.IgnoreCase) Then _
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            ' Appended after any WHERE clause so the statement stays valid.
            strSQL &= " ORDER BY " & strOrderBy

            'Create connection
            Using cnToExecute As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnToExecute.Open()
                'Create SQL command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnToExecute)
                    'Set command timeout
                    cmdToExecute.CommandTimeout = 30
                    'Add parameters 
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' Fills the caller's PosPriceBreak table, adding or refreshing rows as
                    ' described for Fill.
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        'Fill DataSet
                        daAdapter.Fill(dsDataSet, "PosPriceBreak")
                    End Using
                End Using
                cnToExecute.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Uses the same Fill prefix as the other exports, with the cause kept as
            ' InnerException.
            Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Sub 'FillSort

    'Retrieve records based on field values
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlParameter)
        'Build SQL Select statement
        Try
            ' Export form with the LIKE rule: String values are pattern-matched and other values
            ' are compared for equality.
            Dim arlWhere As New List(Of String)
            'SQL SELECT statement
            Dim strSQL As String = "SELECT " &
            "[PriceBreakID], " &
            "[Name], " &
            "[CategoryID], " &
            "[TypeID], " &
            "[LocationID], " &
            "[Grade], " &
            "[Package], " &
            "[ShelfSize], " &
            "[StartDate], " &
            "[EndDate], " &
            "[AvailableDays], " &
            "[Active]" &
            " FROM [PosPriceBreak]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, so Nothing and DBNull take the
                ' equality branch.
                If TypeOf spParam.Value Is String Then
                    ' Wildcards come from the value itself, for example "A%" for names that start
                    ' with A.
                    arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    arlWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters every row is exported.
            If arlWhere.Count > 0 Then _
                strSQL &= " WHERE " & Join(arlWhere.ToArray, " AND ")

            'Create connection
            Using cnToExecute As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                ' The connection opens only after every parameter name has passed its check.
                cnToExecute.Open()
                'Create SQL command
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, cnToExecute)
                    'Set command timeout
                    cmdToExecute.CommandTimeout = 30
                    'Add parameters 
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' Parameters are bound by name to the placeholders built in the loop above.
                    Using daAdapter As New SqlDataAdapter(cmdToExecute)
                        'Fill DataSet
                        daAdapter.Fill(dsDataSet, "PosPriceBreak")
                    End Using
                End Using
                cnToExecute.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' Uses the same Fill prefix as the other exports, with the original exception kept as
            ' InnerException.
            Throw New ApplicationException("clsDbPosPriceBreak.Fill: Error retrieving data from table ""PosPriceBreak"": " & Ex.Message, Ex)
        End Try
    End Sub 'FillLike

#End Region

End Class 'clsDbPosPriceBreak
