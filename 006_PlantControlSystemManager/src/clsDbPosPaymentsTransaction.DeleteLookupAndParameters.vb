' Reads, deletes and filters rows of the PosPaymentsTransaction table, builds typed SqlParameters
' for its columns, and sums a sale's payment amounts. The Param and LikeParam functions name each
' parameter "@" plus its column name. The Fill, Delete and Lookup methods then strip the "@" to
' get the column for each filter, so the parameter name is what picks the column. Overloads that
' take a connection, and optionally a transaction, run inside the caller's unit of work. The
' others open and close their own connection. Failures come back as ApplicationException with the
' original exception as the inner exception, except thread aborts, which pass through unchanged.
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Globalization

Partial Friend NotInheritable Class clsDbPosPaymentsTransaction

    ''' <summary>
    ''' Loads matching rows into the "PosPaymentsTransaction" table of dsDataSet through the
    ''' caller's connection and transaction. Each parameter adds one ANDed condition, and with no
    ''' parameters the whole table is read. Each SqlParameter can belong to only one command's
    ''' collection, so pass freshly built parameters on every call.
    ''' </summary>
    Friend Shared Sub FillLike(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        Try
            Dim listFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            ' The column list is the same in every SELECT here, so a DataSet filled by any of
            ' these methods gets the same table shape.
            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
            For Each spParam In aspParams
                ' The column name comes from the parameter name, so a name without the leading "@"
                ' cannot be mapped to a column and is rejected before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A string value is compared with LIKE and any other value with "=". For example,
                ' LikeParamTransactionRef plus ParamTransactionSaleID gives "[TransactionRef] LIKE
                ' @TransactionRef AND [TransactionSaleID] = @TransactionSaleID". A plain
                ' ParamTransactionRef value also goes through LIKE, so any % or _ inside it acts
                ' as a wildcard. A DBNull value takes the "=" branch.
                If TypeOf spParam.Value Is String Then listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName) _
                Else listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so each extra parameter narrows the result. The
            ' values are bound as parameters, not spliced into the text.
            If listFilters.Count > 0 Then strSql &= " WHERE " & Join(listFilters.ToArray, " AND ")
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Parameter names were checked above to match the placeholders written into the
                ' WHERE clause, so each placeholder binds to its own parameter.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using apPosPaymentsTransaction As New SqlDataAdapter(cmdToExecute)
                    ' Fill adds rows to an existing table of that name or creates it, so repeated
                    ' calls accumulate rows in the same DataTable.
                    apPosPaymentsTransaction.Fill(dsDataSet, "PosPaymentsTransaction")
                End Using
            End Using
        Catch odEx As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as-is so it is not hidden inside the ApplicationException
            ' wrapper below.
            Throw
        Catch ex As Exception
            ' The "@" check and any SQL error both land here and reach the caller wrapped, with
            ' the original kept as InnerException.
            Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Filters like FillLike and adds an ORDER BY built from strOrderBy.
    ''' </summary>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        Try
            Dim listFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName) _
                Else listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If listFilters.Count > 0 Then strSql &= " WHERE " & Join(listFilters.ToArray, " AND ")
            ' The sort text is checked against SortListOrBlankPattern before it is concatenated
            ' into the SQL, because it cannot be bound as a parameter. A Nothing value skips the
            ' check and goes straight to OrderByTerm.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' ORDER BY is appended after the WHERE clause, as SQL requires. The exact term comes
            ' from OrderByTerm.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using apPosPaymentsTransaction As New SqlDataAdapter(cmdToExecute)
                    apPosPaymentsTransaction.Fill(dsDataSet, "PosPaymentsTransaction")
                End Using
            End Using
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads at most the rows whose primary key-like TransactionGuid equals the given value, inside
    ''' the caller's transaction.
    ''' </summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, scConnection As SqlConnection, stTransaction As SqlTransaction, guidTransactionGuid As Guid)
        Try
            Dim strSql As String = "SELECT [TransactionGuid], [TransactionSaleID], [TransactionPaymentID], [TransactionAmount], [TransactionAmount2], [TransactonReceipt], [TransactionRef], [TransactionAuthNo], [TransactionTimestamp], [TransactionReversed], [TransactionReversal], [TransactionReversalOf], [TransactionAmountRounded] FROM [PosPaymentsTransaction] WHERE [TransactionGuid] = @TransactionGuid"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' AddWithValue infers the UniqueIdentifier type from the Guid argument.
                cmdToExecute.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                Using apPosPaymentsTransaction As New SqlDataAdapter(cmdToExecute)
                    apPosPaymentsTransaction.Fill(dsDataSet, "PosPaymentsTransaction")
                End Using
            End Using
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.Fill: Error retrieving data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by TransactionGuid on a connection of its own, so the delete is not part of any
    ''' caller transaction and takes effect as soon as the statement completes.
    ''' </summary>
    Friend Shared Sub Delete(guidTransactionGuid As Guid)
        Try
            Dim strSql As String = "DELETE FROM [PosPaymentsTransaction] WHERE [TransactionGuid] = @TransactionGuid"
            ' The Using block disposes the connection even when ExecuteNonQuery throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.Delete: Error deleting data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes rows matching every parameter, on its own connection. With no parameters there is no
    ''' WHERE clause and every row of the table is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ParamArray aspParams() As SqlParameter)
        Try
            Dim listFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "DELETE FROM [PosPaymentsTransaction]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' The connection is already open when names are checked; a bad name throws inside
                ' the Using, so the connection is still disposed.
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    ' Unlike FillLike, every condition here uses "=", including strings, so
                    ' LikeParam values with their added % marks are compared literally.
                    listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                Next
                ' An empty filter list leaves the bare "DELETE FROM [PosPaymentsTransaction]"
                ' statement.
                If listFilters.Count > 0 Then strSql &= " WHERE " & Join(listFilters.ToArray, " AND ")
                Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.Delete: Error deleting data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open. No transaction is attached, so if
    ''' the connection has a pending local transaction SqlClient refuses to run the command; use the
    ''' overload taking stTransaction then.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, guidTransactionGuid As Guid)
        Try
            Dim strSql As String = "DELETE FROM [PosPaymentsTransaction] WHERE [TransactionGuid] = @TransactionGuid"
            ' The connection is not closed here; its lifetime belongs to the caller.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.Delete: Error deleting data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same filter rules as the self-connecting ParamArray Delete, including deleting every row
    ''' when no parameters are passed, but on the caller's open connection without a transaction.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        Try
            Dim listFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "DELETE FROM [PosPaymentsTransaction]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            ' Zero parameters means no WHERE clause and a delete of the entire table.
            If listFilters.Count > 0 Then strSql &= " WHERE " & Join(listFilters.ToArray, " AND ")
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.Delete: Error deleting data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by TransactionGuid as part of stTransaction, so the row is removed only if the
    ''' caller commits.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, guidTransactionGuid As Guid)
        Try
            Dim strSql As String = "DELETE FROM [PosPaymentsTransaction] WHERE [TransactionGuid] = @TransactionGuid"
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@TransactionGuid", guidTransactionGuid)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.Delete: Error deleting data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every row that equals all given parameter values within stTransaction. No parameters
    ''' means all rows, undone only if the caller rolls back.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        Try
            Dim listFilters As New List(Of String)
            Dim strSql As String
            Dim spParam As SqlParameter
            strSql = "DELETE FROM [PosPaymentsTransaction]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                listFilters.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If listFilters.Count > 0 Then strSql &= " WHERE " & Join(listFilters.ToArray, " AND ")
            Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.Delete: Error deleting data from table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Sub

#Region " Shared Filter Methods "

    ''' <summary>
    ''' Searches an already loaded table in memory with a DataTable.Select expression built from the
    ''' parameters, without touching the database. Returns the first element of the match array, or
    ''' Nothing when no row matches.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtPosPaymentsTransaction, ParamArray aspParams() As SqlParameter) As clsDrPosPaymentsTransaction
        Dim listFilters As New List(Of String)
        Try
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                ' Here the column name is the parameter name minus its first character, via
                ' Substring(1), instead of the Trim used in the SQL builders.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' String literals are single-quoted with embedded quotes doubled, so "O'Neil"
                    ' becomes 'O''Neil'. The order of the type tests matters: String is tested
                    ' before IsNumeric because IsNumeric("42") is True.
                    listFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Concatenating a Boolean yields True or False, which the DataTable expression
                    ' syntax accepts as literals.
                    listFilters.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates use the #...# literal form in invariant culture with seven
                    ' fractional-second digits, so the text does not depend on the machine's
                    ' regional settings.
                    listFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant number formatting keeps "." as the decimal separator; 12.5D gives
                    ' "TransactionAmount = 12.5" on any culture.
                    listFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    ' A Guid is compared as its quoted string form.
                    listFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    ' DBNull and any other unlisted type land here. The nullable Param functions
                    ' set DBNull when given no value, so those parameters cannot be used for
                    ' in-memory lookups.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' With no parameters the joined filter is an empty string, and Select returns every
            ' row, so the first row of the table comes back.
            Dim drReturn As clsDrPosPaymentsTransaction() = DirectCast(dtTable.Select(String.Join(" AND ", listFilters.ToArray)), clsDrPosPaymentsTransaction())

            If drReturn Is Nothing OrElse drReturn.Length = 0 Then
                Return Nothing
            End If
            ' When several rows match, only the first one in Select's result is returned.
            Return drReturn(0)
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.LookupDataRowFromTable: Error filtering data in table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same in-memory filter rules as LookupDataRowFromTable but returns all matches,
    ''' copied into a new table. The result is empty rather than Nothing when nothing matches.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtPosPaymentsTransaction, ParamArray aspParams() As SqlParameter) As clsDtPosPaymentsTransaction
        Dim listFilters As New List(Of String)
        Dim spParam As SqlParameter
        Dim drReturn As clsDrPosPaymentsTransaction()
        Dim drResult As clsDrPosPaymentsTransaction
        Dim dtResult As clsDtPosPaymentsTransaction
        Try
            ' The result table is created before filtering so an empty table, not Nothing, is
            ' returned on no match.
            dtResult = New clsDtPosPaymentsTransaction
            ' Set up Filtered Table
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    listFilters.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    listFilters.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is Date Then
                    listFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    listFilters.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    listFilters.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            ' The filter expression is built exactly as in LookupDataRowFromTable, so both methods
            ' treat each value type the same way.
            drReturn = DirectCast(dtTable.Select(String.Join(" AND ", listFilters.ToArray)), clsDrPosPaymentsTransaction())

            If Not drReturn Is Nothing Then
                For Each drResult In drReturn
                    ' ImportRow copies each row with its values and row state into dtResult, so
                    ' later edits to the result do not alter dtTable.
                    dtResult.ImportRow(drResult)
                Next
            End If
        Catch odEx As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPosPaymentsTransaction.LookupDataTableFromTable: Error filtering data in table ""PosPaymentsTransaction"": " & ex.Message, ex)
        End Try
        ' Reached only when no exception was thrown, since every Catch above rethrows.
        Return dtResult
    End Function


#End Region

#Region " Shared Parameter Methods "

    Friend Shared Function ParamTransactionGuid(guidTransactionGuid As Guid) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionGuid"
        spReturn.SqlDbType = SqlDbType.UniqueIdentifier
        spReturn.Value = guidTransactionGuid
        Return spReturn
    End Function

    ''' <summary>
    ''' Non-nullable ID parameters always carry a value, so they always produce an "=" condition.
    ''' </summary>
    Friend Shared Function ParamTransactionSaleID(lngTransactionSaleID As Long) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionSaleID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngTransactionSaleID
        Return spReturn
    End Function

    Friend Shared Function ParamTransactionPaymentID(lngTransactionPaymentID As Long) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionPaymentID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngTransactionPaymentID
        Return spReturn
    End Function

    Friend Shared Function ParamTransactionAmount(decTransactionAmount As Decimal) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionAmount"
        spReturn.SqlDbType = SqlDbType.Decimal
        spReturn.Value = decTransactionAmount
        Return spReturn
    End Function

    ''' <summary>
    ''' Nothing maps to DBNull so the parameter can write a SQL NULL. In FillLike a DBNull value
    ''' takes the "=" branch, and LookupDataRowFromTable rejects it.
    ''' </summary>
    Friend Shared Function ParamTransactionAmount2(decTransactionAmount2 As System.Nullable(Of Decimal)) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionAmount2"
        spReturn.SqlDbType = SqlDbType.Decimal
        If decTransactionAmount2.HasValue = False Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = decTransactionAmount2
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamTransactonReceipt(strTransactonReceipt As String) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactonReceipt"
        spReturn.SqlDbType = SqlDbType.VarChar
        ' Only Nothing becomes DBNull; an empty string is kept as an empty VarChar value.
        If strTransactonReceipt Is Nothing Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = strTransactonReceipt
        End If
        Return spReturn
    End Function

    Friend Shared Function LikeParamTransactonReceipt(strTransactonReceipt As String) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactonReceipt"
        spReturn.SqlDbType = SqlDbType.VarChar
        ' Wrapping the escaped text in % makes the match a contains-search: the receipt text may
        ' appear anywhere in the column.
        spReturn.Value = "%" & EscapeLikeWildcards(strTransactonReceipt) & "%"
        Return spReturn
    End Function

    Friend Shared Function ParamTransactionRef(strTransactionRef As String) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionRef"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strTransactionRef Is Nothing Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = strTransactionRef
        End If
        Return spReturn
    End Function

    Friend Shared Function LikeParamTransactionRef(strTransactionRef As String) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionRef"
        spReturn.SqlDbType = SqlDbType.VarChar
        spReturn.Value = "%" & EscapeLikeWildcards(strTransactionRef) & "%"
        Return spReturn
    End Function

    Friend Shared Function ParamTransactionAuthNo(strTransactionAuthNo As String) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionAuthNo"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strTransactionAuthNo Is Nothing Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = strTransactionAuthNo
        End If
        Return spReturn
    End Function

    Friend Shared Function LikeParamTransactionAuthNo(strTransactionAuthNo As String) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionAuthNo"
        spReturn.SqlDbType = SqlDbType.VarChar
        spReturn.Value = "%" & EscapeLikeWildcards(strTransactionAuthNo) & "%"
        Return spReturn
    End Function

    ''' <summary>
    ''' Sent as SqlDbType.DateTime; a missing value becomes DBNull.
    ''' </summary>
    Friend Shared Function ParamTransactionTimestamp(dtTransactionTimestamp As System.Nullable(Of Date)) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionTimestamp"
        spReturn.SqlDbType = SqlDbType.DateTime
        If dtTransactionTimestamp.HasValue = False Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = dtTransactionTimestamp
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamTransactionReversed(blnTransactionReversed As System.Nullable(Of Boolean)) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionReversed"
        spReturn.SqlDbType = SqlDbType.Bit
        If blnTransactionReversed.HasValue = False Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = blnTransactionReversed
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamTransactionReversal(blnTransactionReversal As System.Nullable(Of Boolean)) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionReversal"
        spReturn.SqlDbType = SqlDbType.Bit
        If blnTransactionReversal.HasValue = False Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = blnTransactionReversal
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamTransactionReversalOf(guidTransactionReversalOf As System.Nullable(Of Guid)) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionReversalOf"
        spReturn.SqlDbType = SqlDbType.UniqueIdentifier
        If guidTransactionReversalOf.HasValue = False Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = guidTransactionReversalOf
        End If
        Return spReturn
    End Function

    Friend Shared Function ParamTransactionAmountRounded(decTransactionAmountRounded As System.Nullable(Of Decimal)) As SqlParameter
        Dim spReturn As New SqlParameter
        spReturn.ParameterName = "@TransactionAmountRounded"
        spReturn.SqlDbType = SqlDbType.Decimal
        If decTransactionAmountRounded.HasValue = False Then
            spReturn.Value = System.DBNull.Value
        Else
            spReturn.Value = decTransactionAmountRounded
        End If
        Return spReturn
    End Function

#End Region

    ''' <summary>
    ''' Returns the sum of TransactionAmount over every row for the sale, on a connection of its own
    ''' and outside any transaction. Every row for the sale counts, whatever its reversal columns
    ''' hold. There is no Try here, so errors reach the caller unwrapped.
    ''' </summary>
    Friend Shared Function GetSaleTotal(lngSaleID As Long) As Decimal
        Dim strSql As String
        ' SUM over zero rows yields SQL NULL rather than 0.
        strSql = "SELECT SUM([PosPaymentsTransaction].[TransactionAmount]) " & _
                 "FROM [PosPaymentsTransaction] " & _
                 "WHERE [PosPaymentsTransaction].[TransactionSaleID] = @fldSaleID"

        Dim objTotal As Object
        Dim decTotal As Decimal
        Using scConnection As New SqlConnection(Connection.PcsConnectionString)
            scConnection.Open()
            Using cmdToExecute As New SqlCommand(strSql, scConnection)
                cmdToExecute.Parameters.AddWithValue("@fldSaleID", lngSaleID)

                objTotal = cmdToExecute.ExecuteScalar
                ' ExecuteScalar returns DBNull for that NULL sum, so decTotal keeps its default of
                ' 0. A sale with no payment rows therefore reports 0.
                If Not objTotal Is Nothing AndAlso (Not TypeOf objTotal Is DBNull) Then
                    decTotal = CDec(objTotal)
                End If
            End Using
            scConnection.Close()
        End Using
        ' A total of 0 can mean either no rows or rows that add up to zero.
        Return decTotal
    End Function

End Class
