' Reads rows of the CaterCareProcessedFile table into typed DataTable or DataSet objects, always
' on a connection and transaction supplied by the caller. Each method builds one SELECT of the
' same five columns and may add a WHERE clause built from SqlParameter names. It may also append
' an ORDER BY, which must first pass SafeProcessedFileOrderBy, and then lets a SqlDataAdapter fill
' a new result object. No state is shared between calls, and every query runs with a 15-second
' command timeout. Any failure other than a thread abort is rethrown as an ApplicationException
' that keeps the original as its inner exception.
Option Explicit On
Option Strict On
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsRalbetoDbCaterCareProcessedFile

    ''' <summary>
    ''' Whitelist check for the sort text that is spliced into ORDER BY, because column names and
    ''' directions can't be sent as SqlParameters. It returns the input unchanged only when the
    ''' whole string is a comma-separated list of the five known columns, each optionally bracketed
    ''' and optionally followed by ASC or DESC; otherwise it throws ArgumentException.
    ''' </summary>
    Private Shared Function SafeProcessedFileOrderBy(ByVal strOrderBy As String) As String
        ' Pattern for one sort term: an optional "[", the column name, an optional "]", then
        ' whitespace and a direction. For example "[Supplier] desc" matches, but "SupplierDESC" is
        ' rejected because the direction needs at least one whitespace character before it.
        Dim strItem As String = "\[?(ProcessedFileID|FileType|Supplier|Identifier|Disposition)\]?(\s+(ASC|DESC))?"
        ' The ^ and $ anchors force the entire string to match, so trailing text such as
        ' "Supplier; ..." fails. An empty string fails because at least one term is required, and
        ' IgnoreCase lets "supplier asc" pass. The Nothing test comes first so that OrElse
        ' short-circuits before Regex.IsMatch, which would throw ArgumentNullException on a null
        ' input.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ArgumentException("Invalid sort order: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

    ''' <summary>
    ''' Returns every row of the table in the order given by strOrderBy. The sort check runs inside
    ''' the Try, so a rejected sort string reaches the caller as an ApplicationException wrapping
    ''' the ArgumentException, not as the ArgumentException itself.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile] ORDER BY " & SafeProcessedFileOrderBy(strOrderBy)
            ' The transaction must be passed when the connection has a pending local transaction,
            ' because SqlCommand refuses to execute on such a connection without it; Nothing is
            ' accepted when no transaction is open.
            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                ' CommandTimeout is in seconds. A SELECT that runs past 15 seconds raises a
                ' SqlException, which the catch below wraps like any other failure.
                sqCmd.CommandTimeout = 15
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dtTable As New clsRalbetoDtCaterCareProcessedFile
                    ' Fill opens a closed connection and closes it again afterwards, while an
                    ' already-open connection is left open; an active transaction requires it to
                    ' be open. Result columns are matched to the typed table's columns by name.
                    sqAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch eX As Exception
            ' The original exception stays reachable as InnerException, so SqlException details
            ' such as error numbers are not lost to callers.
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Filters by exact equality on each supplied parameter and ANDs the conditions together, using
    ''' the parameter name, without its "@", as the column name. With no parameters no WHERE is
    ''' added and the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]"
            For Each spParam As SqlParameter In aspParams
                ' A name without the leading "@" is rejected because it serves both as the
                ' placeholder and, once stripped, as the column. This ApplicationException is
                ' itself caught by the handler below and wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                         spParam.ParameterName)
                End If
                ' For example, a parameter "@Supplier" becomes "[Supplier] = @Supplier"; Trim
                ' removes "@" from both ends of the name. A DBNull value produces an "= NULL"
                ' comparison, which under SQL Server's default ANSI_NULLS setting matches no rows.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                ' Parameters @FileType and @Supplier give " WHERE [FileType] = @FileType AND
                ' [Supplier] = @Supplier". Join keeps the order in which the parameters were
                ' passed.
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15
                ' The caller's SqlParameter objects themselves are attached. A SqlParameter can
                ' belong to only one SqlParameterCollection, so an object still held by another
                ' command is rejected here, and that error comes back wrapped.
                sqCmd.Parameters.AddRange(aspParams)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dtTable As New clsRalbetoDtCaterCareProcessedFile
                    ' Returning inside the Using blocks still disposes the adapter and the command
                    ' before the caller receives the table; the filled table itself is not
                    ' disposed.
                    sqAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Combines the equality filter with a validated sort. WHERE must precede ORDER BY, so the sort
    ''' is appended only after the filter text is complete.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                         spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' The sort is validated only after the parameter loop, so a bad parameter name is
            ' reported before a bad sort string.
            strSql &= " ORDER BY " & SafeProcessedFileOrderBy(strOrderBy)

            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15
                sqCmd.Parameters.AddRange(aspParams)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dtTable As New clsRalbetoDtCaterCareProcessedFile
                    sqAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Works like the equality filter, except that string-valued parameters are compared with LIKE.
    ''' No wildcards are added, so the caller puts "%" or "_" into the value itself; a string
    ''' without them behaves close to an equality test.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                         spParam.ParameterName)
                End If
                ' The choice depends on the .NET type of Value. "@Supplier" holding "Fresh%" gives
                ' "[Supplier] LIKE @Supplier", while "@ProcessedFileID" holding 5, or any
                ' parameter whose Value is DBNull or Nothing, gets an "=" test.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15
                sqCmd.Parameters.AddRange(aspParams)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dtTable As New clsRalbetoDtCaterCareProcessedFile
                    sqAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' LIKE filter for string values plus a validated sort; the ORDER BY is appended after the
    ''' WHERE clause is finished.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                         spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            strSql &= " ORDER BY " & SafeProcessedFileOrderBy(strOrderBy)

            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15
                sqCmd.Parameters.AddRange(aspParams)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dtTable As New clsRalbetoDtCaterCareProcessedFile
                    sqAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows whose ProcessedFileID equals the given value. When no row matches, the
    ''' result is an empty typed table, not an error.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProcessedFileID As Integer) As clsRalbetoDtCaterCareProcessedFile
        Try
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID"
            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                ' AddWithValue infers SqlDbType.Int from the Integer argument, so the ID is sent
                ' as a typed parameter and never becomes part of the SQL text.
                sqCmd.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dtTable As New clsRalbetoDtCaterCareProcessedFile
                    sqAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Same key lookup with a validated ORDER BY. The sort affects only the order among rows that
    ''' share that ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProcessedFileID As Integer) As clsRalbetoDtCaterCareProcessedFile
        Try
            ' The sort check runs while this string is built, inside the Try, so an invalid sort
            ' fails before any round trip to the database.
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID" &
                    " ORDER BY " & SafeProcessedFileOrderBy(strOrderBy)
            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                sqCmd.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dtTable As New clsRalbetoDtCaterCareProcessedFile
                    sqAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataTable: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Fills the whole table into a new typed DataSet instead of a standalone DataTable.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]"
            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dsDataSet As New clsRalbetoDsCaterCareProcessedFile
                    ' Passing "CaterCareProcessedFile" as the source table name sends the rows
                    ' into the DataSet table of that name rather than a default "Table". If the
                    ' typed DataSet had no table by that name, Fill would create a separate
                    ' untyped one.
                    sqAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
                    Return dsDataSet
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Whole table ordered by strOrderBy into the typed DataSet. As with the DataTable variants, a
    ''' rejected sort string surfaces wrapped in an ApplicationException.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]" &
                    " ORDER BY " & SafeProcessedFileOrderBy(strOrderBy)
            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dsDataSet As New clsRalbetoDsCaterCareProcessedFile
                    sqAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
                    Return dsDataSet
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of the equality filter, with the same "@" naming rule and AND join. An
    ''' empty parameter list returns the whole table.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                         spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                ' Parameters are attached only after the SQL text is final. They are matched to
                ' the placeholders by name, so each "[X] = @X" condition finds its value.
                sqCmd.Parameters.AddRange(aspParams)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dsDataSet As New clsRalbetoDsCaterCareProcessedFile
                    sqAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
                    Return dsDataSet
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' DataSet with the equality filter and a validated sort appended after the WHERE clause.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                         spParam.ParameterName)
                End If
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' ORDER BY goes last, after the optional WHERE; when no parameters are passed it
            ' follows the FROM clause directly.
            strSql &= " ORDER BY " & SafeProcessedFileOrderBy(strOrderBy)
            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                sqCmd.Parameters.AddRange(aspParams)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dsDataSet As New clsRalbetoDsCaterCareProcessedFile
                    sqAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
                    Return dsDataSet
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' DataSet counterpart of the LIKE filter. Non-string values still use "=", so a mixed call
    ''' such as a Supplier pattern plus an ID compares each column in its own way.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                         spParam.ParameterName)
                End If
                ' An empty string value yields "LIKE ''", which does not match every row, so the
                ' caller should leave out a parameter that should not filter.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                sqCmd.Parameters.AddRange(aspParams)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dsDataSet As New clsRalbetoDsCaterCareProcessedFile
                    sqAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
                    Return dsDataSet
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' DataSet with the LIKE filter for strings and a validated sort.
    ''' </summary>
    Friend Overloads Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim lstParams As New List(Of String)
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                         spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            If lstParams.Count > 0 Then
                strSql &= " WHERE " & Join(lstParams.ToArray, " AND ")
            End If

            ' Appended after the WHERE clause, so the sort applies only to the rows that already
            ' passed the filter.
            strSql &= " ORDER BY " & SafeProcessedFileOrderBy(strOrderBy)
            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                sqCmd.Parameters.AddRange(aspParams)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dsDataSet As New clsRalbetoDsCaterCareProcessedFile
                    sqAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
                    Return dsDataSet
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' DataSet holding the rows with the given ProcessedFileID, or an empty table when none match.
    ''' </summary>
    Friend Overloads Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProcessedFileID As Integer) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID"
            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                sqCmd.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dsDataSet As New clsRalbetoDsCaterCareProcessedFile
                    sqAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
                    Return dsDataSet
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetDataSet: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same key lookup as the GetDataSet overload that takes an ID; the two differ only in
    ''' the method name in the error message. Callers must check the row count, because a missing ID
    ''' returns an empty DataSet rather than throwing.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProcessedFileID As Integer) As clsRalbetoDsCaterCareProcessedFile
        Try
            Dim strSql As String = "SELECT [ProcessedFileID], [FileType], [Supplier], [Identifier], [Disposition] " &
                    "FROM [CaterCareProcessedFile] WHERE [ProcessedFileID] = @ProcessedFileID"
            Using sqCmd As New SqlCommand(strSql, scConnection, stTransaction)
                sqCmd.CommandTimeout = 15

                sqCmd.Parameters.AddWithValue("@ProcessedFileID", intProcessedFileID)
                Using sqAdapter As New SqlDataAdapter(sqCmd)
                    Dim dsDataSet As New clsRalbetoDsCaterCareProcessedFile
                    sqAdapter.Fill(dsDataSet, "CaterCareProcessedFile")
                    ' The DataSet is returned even when the query found nothing, so Rows.Count of
                    ' zero is how a missing record shows up.
                    Return dsDataSet
                End Using
            End Using
        Catch eX As Threading.ThreadAbortException
            Throw
        Catch eX As Exception
            ' Naming GetRecord in the message separates failures of this method from the
            ' GetDataSet overloads, which run identical SQL.
            Throw New ApplicationException( _
                    "clsRalbetoDbCaterCareProcessedFile.GetRecord: Error retrieving data from table ""CaterCareProcessedFile"": " & _
                    eX.Message, eX)
        End Try

    End Function

End Class
