Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbTransaction

#Region " GetRecord and GetRecordLike functions "

    ' Gets a group rows from the table that match the search criteria and returns this in a clsDsTransaction object
    ' An empty clsDsTransaction object is returned if no rows are found. A ApplicationException is thrown if an error occurs.
    ' Synopsis: GetRecordLike(Connection, [ParameterName := ParameterValue [,...] ]) As clsDsTransaction
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             aspParams - zero or more parameters on the form '@fldName := Value' specifying the search criteria.
    '                         @fieldName = Value will be concatenated with AND in the WHERE clause and will do an exact match
    '                         @fieldName LIKE Value will be concatenated with AND in the WHERE clause and will do a wildcard match if Value is a string
    ' Returns: a clsDsTransaction object holding zero or more rows from the table
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
            ' Each parameter name, minus its '@', is used as the column name, so a name must be a
            ' column of the table prefixed by '@'. For example, "@fldBatchID" yields "[fldBatchID]
            ' = @fldBatchID".
            For Each spParam In aspParams
                ' The check runs before Trim, so only a leading '@' satisfies it. Trim also strips
                ' any trailing '@' from the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only a String value gets LIKE, so '%' and '_' in it act as wildcards, and a
                    ' string without them matches like equality. Numbers, dates and other types
                    ' use "=". A value of Nothing or DBNull also takes "=", and "= NULL" matches
                    ' no row under the default ANSI_NULLS setting.
                    If TypeOf spParam.Value Is String Then
                        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            ' With no parameters, no WHERE clause is added and every row is returned. With
            ' @fldBatchID = 5 and @fldProductCode = "AB%", this appends " WHERE [fldBatchID] =
            ' @fldBatchID AND [fldProductCode] LIKE @fldProductCode".
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' No SqlTransaction is given, so this command runs outside any transaction. SqlClient
            ' refuses to execute it, with an InvalidOperationException, while a local transaction
            ' is pending on the connection.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' 30 seconds. A query running longer ends in a SqlException, which the handler
                ' below wraps.
                scCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one parameter collection at a time, and
                ' disposing the command does not release it. Callers must therefore pass new
                ' SqlParameter objects on every call, or AddRange rejects them.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsTransaction

                    ' Rows go into the data set's table named "Transaction"; Fill creates that
                    ' table if the data set has none of that name.
                    sdaAdapter.Fill(dsDataSet, "Transaction")

                    ' The data set is not disposed here, so the caller owns it. Returning from
                    ' inside the Using blocks disposes the adapter and command, which the filled
                    ' data does not need.
                    Return dsDataSet
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This handler must stay before the general one, so a thread abort is rethrown as is
            ' rather than wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Everything else is wrapped here, including the ApplicationException thrown above for
            ' a missing '@'. The caller sees this message, with the original exception as
            ' InnerException.
            Throw New ApplicationException("clsDbTransaction.GetRecord: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region " GetDataRow and GetDataRowLike functions "

    ' Get a data row from the table and returns this in a clsDrTransaction object.
    ' If more rows match the criteria only the first is returned. Null is returned if no rows are found
    ' A ApplicationException is thrown if an error occurs
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbTransaction.clsDrTransaction
        ' Stays Nothing unless a row is read; that is what the caller gets when nothing matches.
        Dim drDataRow As clsDbTransaction.clsDrTransaction = Nothing

        Try
            Dim strSQL As String

            ' There is no WHERE and no ORDER BY. All rows are read, and the row kept is whichever
            ' the server returns first, which SQL does not guarantee to be the same between calls.
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
            ' stTransaction may be Nothing. If given, it must belong to scConnection, or the
            ' command throws when the query executes.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Disposing this table on leaving the block does not clear its rows, so the
                    ' returned row keeps its values.
                    Using dtDataTable As New clsDbTransaction.clsDtTransaction

                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataRow: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

    ' Get a data row from the table and returns this in a clsDrTransaction object based on the parameters
    ' passed as criterias in the WHERE clause. If more rows match the criteria only the first is returned. A null is returned if the no rows are found
    ' Synopsis: GetDataRow(Connection, Transaction, [ParameterName := ParameterValue [,...] ]) As clsDrTransaction
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             aspParams - zero or more parameters on the form '@fldName := Value' specifying the search criteria.
    '                         @fieldName = Value will be concatenated with AND in the WHERE clause and will do an exact match
    ' Returns: a clsDrTransaction object holding one row from the table
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbTransaction.clsDrTransaction
        Dim drDataRow As clsDbTransaction.clsDrTransaction = Nothing

        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
            ' Unlike the Like variants, every value here is compared with "=", strings included,
            ' so '%' and '_' are matched literally.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Parameters already held by another command's collection are rejected, so each
                ' call needs fresh SqlParameter objects.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDbTransaction.clsDtTransaction

                        sdaAdapter.Fill(dtDataTable)
                        ' With several matches, row 0 is whichever the server returned first.
                        ' There is no ORDER BY to make that choice predictable.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Also wraps the missing-'@' exception thrown in the loop above; the original is kept
            ' as InnerException.
            Throw New ApplicationException("clsDbTransaction.GetDataRow: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

    ' Get a data row from the table and returns this in a clsDrTransaction object based on the parameters
    ' passed as criterias in the WHERE clause. If more rows match the criteria only the first is returned. A null is returned if the no rows are found
    ' Synopsis: GetDataRowLike(Connection, Transaction, [ParameterName := ParameterValue [,...] ]) As clsDrTransaction
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             aspParams - zero or more parameters on the form '@fldName := Value' specifying the search criteria.
    '                         @fieldName = Value will be concatenated with AND in the WHERE clause and will do an exact match
    '                         @fieldName LIKE Value will be concatenated with AND in the WHERE clause and will do a wildcard match if Value is a string
    ' Returns: a clsDrTransaction object holding one row from the table
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbTransaction.clsDrTransaction
        Dim drDataRow As clsDbTransaction.clsDrTransaction = Nothing

        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' String values use LIKE, so a pattern such as "AB%" can match several rows.
                    ' Only the first one the server returns is kept.
                    If TypeOf spParam.Value Is String Then
                        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The same SqlParameter objects cannot be reused in a later call, because they
                ' stay attached to this command's collection.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDbTransaction.clsDtTransaction

                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataRow: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

    ' Gets a row from the table that match the search criteria and returns this in a clsDrTransaction object.
    ' A null is returned if the no rows are found. A ApplicationException is thrown if an error occurs.
    ' Synopsis: GetDataRow(Connection, Transaction, TransactionID) As clsDrTransaction
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             lngfldTransactionID - the unique identifier
    ' Returns: a clsDrTransaction object holding one row from the table
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldTransactionID As Long) As clsDbTransaction.clsDrTransaction
        Dim drDataRow As clsDbTransaction.clsDrTransaction = Nothing

        Try
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue with a Long sends a bigint parameter.
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Using dtDataTable As New clsDbTransaction.clsDtTransaction

                        sdaAdapter.Fill(dtDataTable)
                        ' Nothing is returned when no row has this ID.
                        If dtDataTable.Rows.Count > 0 Then
                            drDataRow = dtDataTable.Rows(0)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataRow: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

        Return drDataRow
    End Function

#End Region

#Region " GetDataTable, GetDataTableSort, GetDataTableLike and GetDataTableLikeSort functions "

    ' Gets all rows from the table and returns this in a clsDtTransaction object.
    ' An empty clsDtTransaction object is returned if no rows are found. A ApplicationException is thrown if an error occurs.
    ' Synopsis: GetDataTable(Connection, Transaction) As clsDtTransaction
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    ' Returns: a clsDtTransaction object holding zero or more rows from the table
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbTransaction.clsDtTransaction
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    ' Not in a Using block because the caller takes ownership of the table. When
                    ' there are no rows, an empty table is returned rather than Nothing.
                    Dim dtDataTable As New clsDbTransaction.clsDtTransaction

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try
    End Function

    ' Gets all rows from the table and returns this in a clsDtTransaction object
    ' An empty clsDtTransaction object is returned if no rows are found. A ApplicationException is thrown if an error occurs.
    ' Synopsis: GetDataTableSort(Order, Connection, Transaction) As clsDtTransaction
    '           - Order is a string holding fieldnames and (optional) the key word DESC (descending sort). Its format is:
    '             (fldName [DESC]) [, ...]
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             strOrderBy - a string specifying the sort order
    ' Returns: a clsDtTransaction object holding zero or more rows from the table
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDbTransaction.clsDtTransaction
        Try
            Dim strSQL As String

            ' Accepts only a comma-separated list of column names, each optionally in square
            ' brackets and followed by ASC or DESC, in any letter case. For example, "fldBatchID
            ' DESC, [fldTransactionDateTime] asc" passes, while text with semicolons, dots, quotes
            ' or parentheses fails. Names are not checked against the table, so an unknown one
            ' fails at the server and is wrapped below. An empty or blank string fails the match,
            ' and Nothing makes IsMatch throw, which is wrapped as well.
            If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
                ' Thrown inside the Try, so the caller receives it wrapped in the "Error
                ' retrieving data" ApplicationException, with this one as InnerException.
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' The validated text is appended unchanged, so the pattern above is the only limit on
            ' what reaches ORDER BY.
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] ORDER BY " & strOrderBy
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDbTransaction.clsDtTransaction

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try
    End Function

    ' Gets a group rows from the table that match the search criteria and returns this in a clsDtTransaction object
    ' An empty clsDtTransaction object is returned if no rows are found. A ApplicationException is thrown if an error occurs.
    ' Synopsis: GetDataTable(Connection, Transaction, [ParameterName := ParameterValue [,...] ]) As clsDtTransaction
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             aspParams - zero or more parameters on the form '@fldName := Value' specifying the search criteria.
    '                         @fieldName = Value will be concatenated with AND in the WHERE clause and will do an exact match
    ' Returns: a clsDtTransaction object holding zero or more rows from the table
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbTransaction.clsDtTransaction
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Every value, strings included, is compared with "=", so wildcard characters
                    ' are matched literally.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' With no parameters every row is returned, the same as the overload without criteria.
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Fresh SqlParameter objects are needed per call, since a parameter attached to
                ' another collection is rejected.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDbTransaction.clsDtTransaction

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try
    End Function


    ' Gets a group rows from the table that match the search criteria and returns this in a clsDtTransaction object
    ' An empty clsDtTransaction object is returned if no rows are found. A ApplicationException is thrown if an error occurs.
    ' Synopsis: GetDataTableSort(Order, Connection, Transaction, [ParameterName := ParameterValue [,...] ]) As clsDtTransaction
    '           - Order is a string holding fieldnames and (optional) the key word DESC (descending sort). Its format is:
    '             (fldName [DESC]) [, ...]
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             strOrderBy - a string specifying the sort order
    '             aspParams - zero or more parameters on the form '@fldName := Value' specifying the search criteria.
    '                         @fieldName = Value will be concatenated with AND in the WHERE clause and will do an exact match
    ' Returns: a clsDtTransaction object holding zero or more rows from the table
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbTransaction.clsDtTransaction
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Exact match only; use GetDataTableLikeSort for wildcard matching on strings.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' The sort text is checked only after the WHERE clause is built, so a bad parameter
            ' name is reported before a bad sort order.
            If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' ORDER BY must follow WHERE in the statement, so it is appended last.
            strSQL &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDbTransaction.clsDtTransaction

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try
    End Function

    ' Gets a group rows from the table that match the search criteria and returns this in a clsDtTransaction object
    ' An empty clsDtTransaction object is returned if no rows are found. A ApplicationException is thrown if an error occurs.
    ' Synopsis: GetDataTableLike(Connection, Transaction, [ParameterName := ParameterValue [,...] ]) As clsDtTransaction
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             aspParams - zero or more parameters on the form '@fldName := Value' specifying the search criteria.
    '                         @fieldName = Value will be concatenated with AND in the WHERE clause and will do an exact match
    '                         @fieldName LIKE Value will be concatenated with AND in the WHERE clause and will do a wildcard match if Value is a string
    ' Returns: a clsDtTransaction object holding zero or more rows from the table
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbTransaction.clsDtTransaction
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Only String values get LIKE; other types, and Nothing or DBNull, fall
                    ' through to "=".
                    If TypeOf spParam.Value Is String Then
                        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDbTransaction.clsDtTransaction

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try
    End Function

    ' Gets a group rows from the table that match the search criteria and returns this in a clsDtTransaction object
    ' An empty clsDtTransaction object is returned if no rows are found. A ApplicationException is thrown if an error occurs.
    ' Synopsis: GetDataTableLikeSort(Order, Connection, Transaction, [ParameterName := ParameterValue [,...] ]) As clsDtTransaction
    '           - Order is a string holding fieldnames and (optional) the key word DESC (descending sort). Its format is:
    '             (fldName [DESC]) [, ...]
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             strOrderBy - a string specifying the sort order
    '             aspParams - zero or more parameters on the form '@fldName := Value' specifying the search criteria.
    '                         @fieldName = Value will be concatenated with AND in the WHERE clause and will do an exact match
    '                         @fieldName LIKE Value will be concatenated with AND in the WHERE clause and will do a wildcard match if Value is a string
    ' Returns: a clsDtTransaction object holding zero or more rows from the table
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDbTransaction.clsDtTransaction
        Try
            Dim strSQL As String
            Dim aList As New List(Of String)
            Dim spParam As SqlParameter

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    If TypeOf spParam.Value Is String Then
                        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] LIKE " & spParam.ParameterName)
                    Else
                        aList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"}) & "] = " & spParam.ParameterName)
                    End If
                End If
            Next
            If aList.Count > 0 Then
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If
            ' Same pattern as GetDataTableSort: column names with optional brackets and ASC or
            ' DESC, separated by commas. A failure here is wrapped by the handler below.
            If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
                Throw New ApplicationException("Invalid sort order: " & strOrderBy)
            End If
            ' Appended after the WHERE clause, so the order of the two blocks above must be kept.
            strSQL &= " ORDER BY " & strOrderBy

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These SqlParameter objects stay attached to this command's collection, so they
                ' cannot be passed to another call.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDbTransaction.clsDtTransaction

                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try
    End Function

    ' Gets the rows from the table that match the unique identifier and returns this in a clsDtTransaction object
    ' An empty clsDtTransaction object is returned if no rows are found. A ApplicationException is thrown if an error occurs.
    ' Synopsis: GetDataTable(Connection, Transaction, TransactionID) As clsDtTransaction
    ' Parameters: scConnection - an open SqlConnection object that specify the connection to use
    '             lngfldTransactionID - the unique identifier
    ' Returns: a clsDtTransaction object holding zero or more rows from the table
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldTransactionID As Long) As clsDbTransaction.clsDtTransaction
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue with a Long sends a bigint parameter.
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtDataTable As New clsDbTransaction.clsDtTransaction

                    ' An ID with no row gives an empty table, unlike the GetDataRow overload,
                    ' which returns Nothing.
                    sdaAdapter.Fill(dtDataTable)

                    Return dtDataTable
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
