' Reads rows of the GiftCardLog table with ADO.NET and returns them as a typed dataset, a typed
' data table, or only the first matching row. Each reader builds one SELECT over the same seven
' columns. It may add a WHERE clause built from the names of caller-supplied SqlParameters, and an
' ORDER BY list that GetSafeOrderBy has checked against a fixed column list, before a
' SqlDataAdapter fills the result. The dataset readers run on the bare connection, while the
' data-row and data-table readers also take a SqlTransaction so they can read inside a caller's
' open transaction. Every failure except a thread abort reaches the caller as an
' ApplicationException that wraps the original error.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Imports LoyaltyAppApi

Partial Friend NotInheritable Class clsDbGiftCardLog

    ''' <summary>
    ''' Column names accepted in a caller-supplied sort order. Matches ignore case, and brackets
    ''' around a name are removed before comparing, so "giftcardid" and "[GiftCardID]" both pass.
    ''' </summary>
    Private Shared ReadOnly astrOrderByColumns As String() = {"GiftCardLogID", "GiftCardID", "TimestampUTC", "Operation", "AmountAdded", "AmountDeducted", "NewBalance"}

    ''' <summary>
    ''' Checks that an ORDER BY list only names columns of the Gift Card Log
    ''' table, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function GetSafeOrderBy(ByVal strOrderBy As String) As String
        ' Each comma-separated item is checked on its own and must be a listed column, optionally
        ' followed by ASC or DESC. For example, "TimestampUTC DESC, [GiftCardLogID]" passes,
        ' "NewBalance DESC NULLS" fails because it has three words, and "Amount" fails because it
        ' names no listed column.
        Dim strItem As String
        ' Nothing is treated as an empty string. Splitting an empty string yields one item with no
        ' words, so an empty or missing sort order throws instead of producing a bare ORDER BY,
        ' and a trailing comma fails the same way.
        For Each strItem In If(strOrderBy, "").Split(","c)
            ' Spaces, tabs, carriage returns and line feeds all separate words, and runs of them
            ' collapse because empty entries are dropped, so "GiftCardID   ASC" still counts as
            ' two words.
            Dim astrWords() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim blnValid As Boolean = False
            ' An item with zero words or more than two leaves blnValid False and is rejected
            ' below.
            If astrWords.Length = 1 OrElse astrWords.Length = 2 Then
                ' Only brackets at the two ends are removed, so "[Operation]" is compared as
                ' "Operation".
                Dim strColumn As String = astrWords(0).Trim("["c, "]"c)
                ' The loop does not stop at a match, and inside it blnValid only ever changes from
                ' False to True.
                For Each strAllowed As String In astrOrderByColumns
                    If String.Equals(strAllowed, strColumn, StringComparison.OrdinalIgnoreCase) Then
                        blnValid = True
                    End If
                Next
                ' A second word other than ASC or DESC, in any letter case, cancels a column
                ' match, so "GiftCardID UP" is rejected.
                If astrWords.Length = 2 AndAlso _
                   Not (String.Equals(astrWords(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse _
                        String.Equals(astrWords(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then
                    blnValid = False
                End If
            End If
            ' The first bad item throws, with the whole original string in the message. Every
            ' caller invokes this inside its Try block, so the error reaches the caller's caller
            ' wrapped in an ApplicationException.
            If Not blnValid Then
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If
        Next
        ' Only after every item has passed is the original string handed to OrderByTerm, whose
        ' result becomes the text after ORDER BY.
        Return OrderByTerm(strOrderBy)
    End Function

#Region "DataSetLike functions returning clsDsGiftCardLog"

    ''' <summary>
    ''' Gets a new typed dataset filled with data from the Gift Card Log
    ''' table in the database.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <param name="aspParams">SqlParameters to match field values.</param>
    ''' <returns>Data loaded from the Gift Card Log table in the
    ''' database where LIKE matches the values specified.</returns>
    ''' <remarks>
    ''' All SqlParameters must be named after the column of the field
    ''' they are to be matched with prefixed with '@'.
    ''' </remarks>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog

        ' Returns every matching row in a new clsDsGiftCardLog, in its table named "GiftCardLog".
        ' With no parameters, the WHERE clause is left out and the whole table is read.
        Try

            ' Holds one predicate per parameter, and the predicates are later joined with AND, so
            ' a row must satisfy all of them.
            Dim strWhereFieldList As New List(Of String)
            Dim sqlParameter As SqlParameter

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            ' Parameter names double as column names. "@Operation" with a String value becomes
            ' "[Operation] LIKE @Operation", so % and _ in the value act as wildcards. A Guid or
            ' numeric value becomes an equality test such as "[GiftCardID] = @GiftCardID".
            For Each sqlParameter In aspParams

                ' A name without the leading '@' would not match its placeholder in the SQL text.
                ' The ApplicationException thrown here is caught by the handler below and rethrown
                ' wrapped in a second ApplicationException.
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                ElseIf TypeOf sqlParameter.Value Is String Then
                    ' Trim removes '@' from both ends of the name before it is bracketed as a
                    ' column. The untrimmed name stays as the placeholder, so the SQL text and the
                    ' parameter collection refer to the same name.
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParameter.ParameterName)
                Else
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameter.ParameterName)
                End If

            Next

            ' Leaving out WHERE when the list is empty keeps the statement valid when no
            ' parameters are passed.
            If strWhereFieldList.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strWhereFieldList.ToArray, " AND ")
            End If

            ' No transaction is attached to this command. SqlClient refuses commands on a
            ' connection that has a pending local transaction unless they carry it, so callers
            ' inside a transaction need the transaction overloads further down.
            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                ' The timeout is in seconds and applies to the SELECT that Fill executes.
                scCommand.CommandTimeout = 30
                ' The caller's own parameter objects are added to this command, so their values
                ' travel as SQL parameters and are never spliced into the statement text.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsGiftCardLog
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and leaves an already open connection open. Rows go into the dataset table
                    ' named "GiftCardLog".
                    sdaAdapter.Fill(dsDataSet, "GiftCardLog")
                    Return dsDataSet
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged instead of being wrapped by the general handler
            ' below.
            Throw
        Catch excError As Exception
            ' Any other error is wrapped with the table name, keeping the original as
            ' InnerException. This includes the parameter-name check above and SQL errors such as
            ' an unknown column taken from a parameter name.
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try
    End Function

    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                                 ByVal scConnection As SqlConnection, _
                                                 ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog

        ' Filters exactly as GetDataSetLike does, then appends a validated ORDER BY. An invalid
        ' sort order arrives wrapped in an ApplicationException, with the ArgumentException from
        ' GetSafeOrderBy as its InnerException.
        Try

            Dim strWhereFieldList As New List(Of String)
            Dim sqlParameter As SqlParameter

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            ' String values give LIKE predicates and all other values give equality predicates, as
            ' in GetDataSetLike.
            For Each sqlParameter In aspParams

                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                ElseIf TypeOf sqlParameter.Value Is String Then
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParameter.ParameterName)
                Else
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameter.ParameterName)
                End If

            Next

            If strWhereFieldList.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strWhereFieldList.ToArray, " AND ")
            End If

            ' ORDER BY has to come after WHERE. Because validation runs after the parameter loop,
            ' a missing '@' is reported before a bad sort order.
            strSqlSelect &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

            ' The statement is complete at this point, so the command sends the caller's
            ' parameters together with the checked ORDER BY text.
            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsGiftCardLog
                    sdaAdapter.Fill(dsDataSet, "GiftCardLog")
                    Return dsDataSet
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try
    End Function



#End Region
#Region "DataSet functions returning clsDsGiftCardLog"

    ''' <summary>
    ''' Gets a new typed dataset filled with data from the Gift Card Log
    ''' table in the database.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <returns>Data loaded from the Gift Card Log table in the
    ''' database.</returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
                                      ByVal guidGiftCardLogID As Guid) As clsDsGiftCardLog

        ' Matches one GiftCardLogID value. When no row has that ID, the dataset comes back with an
        ' empty GiftCardLog table, not Nothing.
        Try

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]" & _
                " WHERE [GiftCardLogID] = @GiftCardLogID"

            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 30
                ' AddWithValue takes the SQL type from the Guid value, so the ID is sent as a
                ' uniqueidentifier parameter.
                scCommand.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsGiftCardLog
                    sdaAdapter.Fill(dsDataSet, "GiftCardLog")
                    Return dsDataSet
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try
    End Function

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                             ByVal scConnection As SqlConnection, _
                                             ByVal guidGiftCardLogID As Guid) As clsDsGiftCardLog

        ' The sort order is validated while the SQL string is built, before any command exists, so
        ' an invalid order fails without contacting the database.
        Try

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]" & _
                " WHERE [GiftCardLogID] = @GiftCardLogID" & _
                " ORDER BY " & GetSafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 30
                ' The ID is the only parameter here. Callers cannot add further filters; they only
                ' choose the sort.
                scCommand.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsGiftCardLog
                    sdaAdapter.Fill(dsDataSet, "GiftCardLog")
                    Return dsDataSet
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataSet: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try
    End Function


    ''' <summary>
    ''' Gets a new typed dataset filled with data from the Gift Card Log
    ''' table in the database.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <returns>Data loaded from the Gift Card Log table in the
    ''' database.</returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                      ByVal guidGiftCardLogID As Guid) As clsDsGiftCardLog

        ' Runs the same query and returns the same shape as GetDataSet with a Guid. Only the text
        ' of the wrapping error differs.
        Try

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]" & _
                " WHERE [GiftCardLogID] = @GiftCardLogID"

            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsGiftCardLog
                    sdaAdapter.Fill(dsDataSet, "GiftCardLog")
                    Return dsDataSet
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetRecord: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog

        ' Every parameter becomes an equality test, string values included, so a String value of
        ' "abc%" matches only that literal text and not a pattern.
        Try

            Dim strWhereFieldList As New List(Of String)
            Dim sqlParameter As SqlParameter

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            For Each sqlParameter In aspParams

                ' A missing '@' is rejected here as in the other readers, and then wrapped again
                ' by the handler at the end.
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)

                Else
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameter.ParameterName)
                End If

            Next

            ' With no parameters, this overload returns the whole table, not a single record.
            If strWhereFieldList.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strWhereFieldList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsGiftCardLog
                    sdaAdapter.Fill(dsDataSet, "GiftCardLog")
                    Return dsDataSet
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetRecord: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try
    End Function

    ''' <summary>
    ''' Gets a new typed dataset filled with data from the Gift Card Log
    ''' table in the database.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <returns>Data loaded from the Gift Card Log table in the
    ''' database where LIKE matches the values specified.</returns>
    ''' <remarks>
    ''' All SqlParameters must be named after the column of the field
    ''' they are to be matched with prefixed with '@'.
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDsGiftCardLog

        ' Uses the same LIKE-for-strings and equality-for-everything-else rule as GetDataSetLike,
        ' and also returns every matching row in a dataset.
        Try

            Dim strWhereFieldList As New List(Of String)
            Dim sqlParameter As SqlParameter

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            For Each sqlParameter In aspParams

                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                ElseIf TypeOf sqlParameter.Value Is String Then
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParameter.ParameterName)
                Else
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameter.ParameterName)
                End If

            Next

            If strWhereFieldList.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strWhereFieldList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlSelect, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsGiftCardLog
                    sdaAdapter.Fill(dsDataSet, "GiftCardLog")
                    Return dsDataSet
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetRecord: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try
    End Function

#End Region
#Region "DataRow functions returning clsDbGiftCardLog.clsDrGiftCardLog"

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction) As clsDbGiftCardLog.clsDrGiftCardLog

        ' Stays Nothing when the query returns no rows, so callers must check for Nothing and not
        ' expect an exception.
        Dim drDataRow As clsDbGiftCardLog.clsDrGiftCardLog = Nothing

        ' Reads the whole table and keeps only its first row. There is no ORDER BY, so the server
        ' decides which row comes first.
        Try

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            ' Passing the transaction lets this read run on a connection with a pending local
            ' transaction and see that transaction's own changes. Nothing may be passed when no
            ' transaction is open.
            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtdDataTable As New clsDtGiftCardLog
                        ' Fill(DataTable) loads the typed table directly, with no dataset around
                        ' it.
                        sdaAdapter.Fill(dtdDataTable)
                        If (dtdDataTable.Rows.Count > 0) Then
                            ' Only row 0 is kept, and it is cast to the typed row class. Any
                            ' further rows are dropped with the table.
                            drDataRow = CType(dtdDataTable.Rows(0), clsDrGiftCardLog)
                        End If
                    End Using
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataRow: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try

        Return drDataRow
    End Function


    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal ParamArray aspParams() As SqlParameter) As clsDbGiftCardLog.clsDrGiftCardLog

        Dim drDataRow As clsDbGiftCardLog.clsDrGiftCardLog = Nothing

        ' All parameters become equality tests, as in GetRecord, and only the first row of the
        ' result is returned.
        Try

            Dim strWhereFieldList As New List(Of String)
            Dim sqlParameter As SqlParameter

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            For Each sqlParameter In aspParams

                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                Else

                    ' The parameter's own name, minus its '@', is used as the column name, so a
                    ' parameter named "@NewBalance" filters on [NewBalance].
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameter.ParameterName)

                End If

            Next

            If strWhereFieldList.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strWhereFieldList.ToArray, " AND ")
            End If

            ' The transaction is attached to the command, so this read can run inside the caller's
            ' open transaction.
            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtdDataTable As New clsDtGiftCardLog
                        sdaAdapter.Fill(dtdDataTable)
                        If (dtdDataTable.Rows.Count > 0) Then
                            drDataRow = CType(dtdDataTable.Rows(0), clsDrGiftCardLog)
                        End If
                    End Using
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataRow: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try

        Return drDataRow
    End Function

    ''' <summary>
    ''' Gets the first row of data from the Gift Card Log
    ''' table in the database.
    ''' </summary>
    ''' <param name="scConnection">SQL Connection.</param>
    ''' <returns>The first row loaded from the Gift Card Log table in the
    ''' database where LIKE matches the values specified.</returns>
    ''' <remarks>
    ''' All SqlParameters must be named after the column of the field
    ''' they are to be matched with prefixed with '@'.
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                          ByVal ParamArray aspParams() As SqlParameter) As clsDbGiftCardLog.clsDrGiftCardLog

        Dim drDataRow As clsDbGiftCardLog.clsDrGiftCardLog = Nothing

        ' Works like the parameter overload of GetDataRow, except that String values match with
        ' LIKE. The Operation value "a%" therefore returns the first row whose Operation starts
        ' with "a".
        Try

            Dim strWhereFieldList As New List(Of String)
            Dim sqlParameter As SqlParameter

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            For Each sqlParameter In aspParams

                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                ElseIf TypeOf sqlParameter.Value Is String Then
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sqlParameter.ParameterName)
                Else
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameter.ParameterName)
                End If

            Next

            If strWhereFieldList.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strWhereFieldList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtdDataTable As New clsDtGiftCardLog
                        sdaAdapter.Fill(dtdDataTable)
                        If (dtdDataTable.Rows.Count > 0) Then
                            ' When several rows match, which one is first is not fixed, because
                            ' the statement has no ORDER BY.
                            drDataRow = CType(dtdDataTable.Rows(0), clsDrGiftCardLog)
                        End If
                    End Using
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataRow: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try

        Return drDataRow
    End Function

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                         ByVal stTransaction As SqlTransaction, _
                                         ByVal guidGiftCardLogID As Guid) As clsDbGiftCardLog.clsDrGiftCardLog

        Dim drDataRow As clsDbGiftCardLog.clsDrGiftCardLog = Nothing

        ' Returns the row with the given ID, or Nothing when no row has it.
        Try

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]" & _
                " WHERE [GiftCardLogID] = @GiftCardLogID"

            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The ID is added with AddWithValue. Because the command carries the transaction,
                ' a row inserted earlier in the same transaction is also found.
                scCommand.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtdDataTable As New clsDtGiftCardLog
                        sdaAdapter.Fill(dtdDataTable)
                        If (dtdDataTable.Rows.Count > 0) Then
                            drDataRow = CType(dtdDataTable.Rows(0), clsDrGiftCardLog)
                        End If
                    End Using
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataRow: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try

        Return drDataRow
    End Function

#End Region
#Region "DataTable functions returning clsDbGiftCardLog.clsDtGiftCardLog"

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction) As clsDbGiftCardLog.clsDtGiftCardLog

        Dim dtdDataTable As clsDbGiftCardLog.clsDtGiftCardLog

        ' Returns every row of the table. When the table is empty, the result is an empty typed
        ' table, not Nothing.
        Try

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' The table is created inside the Using blocks. If Fill or anything before it
                    ' fails, the handler below throws, so the Return is reached only after a
                    ' successful Fill.
                    dtdDataTable = New clsDtGiftCardLog
                    sdaAdapter.Fill(dtdDataTable)
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try

        Return dtdDataTable
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlConnection, _
                                               ByVal stTransaction As SqlTransaction) As clsDbGiftCardLog.clsDtGiftCardLog

        Dim dtdDataTable As clsDbGiftCardLog.clsDtGiftCardLog

        ' Reads the whole table in the validated sort order, inside the given transaction when one
        ' is passed.
        Try

            ' GetSafeOrderBy runs while this string is built, so an empty sort order throws before
            ' the command is created.
            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]" & _
                " ORDER BY " & GetSafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtdDataTable = New clsDtGiftCardLog
                    sdaAdapter.Fill(dtdDataTable)
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try

        Return dtdDataTable
    End Function

    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDbGiftCardLog.clsDtGiftCardLog

        Dim dtdDataTable As clsDbGiftCardLog.clsDtGiftCardLog

        ' Every parameter becomes an equality test. With no parameters, the result is the whole
        ' table.
        Try

            Dim strWhereFieldList As New List(Of String)
            Dim sqlParameter As SqlParameter

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            ' Any parameter whose name lacks '@' stops the read before the command is built.
            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                Else
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameter.ParameterName)
                End If
            Next

            If strWhereFieldList.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strWhereFieldList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtdDataTable = New clsDtGiftCardLog
                    sdaAdapter.Fill(dtdDataTable)
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try

        Return dtdDataTable
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                               ByVal scConnection As SqlConnection, _
                                               ByVal stTransaction As SqlTransaction, _
                                               ByVal ParamArray aspParams() As SqlParameter) As clsDbGiftCardLog.clsDtGiftCardLog

        Dim dtdDataTable As clsDbGiftCardLog.clsDtGiftCardLog

        ' Combines the equality filter of the parameter overload of GetDataTable with a validated
        ' ORDER BY, inside the given transaction.
        Try

            Dim strWhereFieldList As New List(Of String)
            Dim sqlParameter As SqlParameter

            Dim strSqlSelect As String = _
                "SELECT [GiftCardLogID]" & _
                ", [GiftCardID]" & _
                ", [TimestampUTC]" & _
                ", [Operation]" & _
                ", [AmountAdded]" & _
                ", [AmountDeducted]" & _
                ", [NewBalance]" & _
                " FROM [GiftCardLog]"

            For Each sqlParameter In aspParams
                If Not sqlParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sqlParameter.ParameterName)
                Else
                    strWhereFieldList.Add("[" & sqlParameter.ParameterName.Trim(New Char() {"@"c}) & "] = " & sqlParameter.ParameterName)
                End If
            Next

            If strWhereFieldList.Count > 0 Then
                strSqlSelect &= " WHERE " & Join(strWhereFieldList.ToArray, " AND ")
            End If

            ' The sort is validated only after the parameters have been checked, so a
            ' parameter-name error is reported first.
            strSqlSelect &= " ORDER BY " & GetSafeOrderBy(strOrderBy)

            Using scCommand As New SqlCommand(strSqlSelect, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    dtdDataTable = New clsDtGiftCardLog
                    ' Rows arrive in the requested order, because the ORDER BY is part of the
                    ' statement that Fill executes.
                    sdaAdapter.Fill(dtdDataTable)
                End Using
            End Using

        Catch thrdAbort As Threading.ThreadAbortException
            Throw
        Catch excError As Exception
            Throw New ApplicationException("clsDbGiftCardLog.GetDataTable: Error retrieving data from table ""GiftCardLog"": " & excError.Message, excError)
        End Try

        Return dtdDataTable
    End Function

#End Region

End Class
