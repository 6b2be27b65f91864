Partial Friend NotInheritable Class clsDbTransaction

#Region "Data access methods: Get tables"

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDtTransaction object.
    ''' </summary>
    ''' <returns>clsDtTransaction</returns>
    ''' <param name="strOrderBy">The column list of the ORDER BY clause of the SELECT statement, ie. the "[fldColumnRef] DESC" part of "SELECT [fldColumnRef1] FROM [Table] WHERE [fldColumnRef2] = 1 ORDER BY [fldColumnRef] DESC".</param>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <param name="aspParams">May contain a list of SQL parameters to add WHERE clause to the SELECT statement, referencing the columns as [fldColumnRef]; string values are matched with LIKE, all others with =.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataTableLikeSort( _
           ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtTransaction

        ' strOrderBy is appended after the WHERE clause exactly as given, so it must be a valid
        ' column list.
        Try

            Dim strSQL As String
            Dim spCurrentParam As SqlClient.SqlParameter
            Dim liCurrentConstraint As List(Of String) = New List(Of String)

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Create the WHERE clause
            For Each spCurrentParam In aspParams
                ' The name is checked before it is used as a column. A name without "@" stops the
                ' whole call here, before any SQL is sent.
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    ' The general handler below catches this exception, so callers receive it
                    ' wrapped in a second ApplicationException, with this one as InnerException.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                ' The choice follows the runtime type of Value, not SqlDbType. Only a String value
                ' gets LIKE; a number, Nothing or DBNull gets "=", even when the parameter is
                ' typed as a text column.
                If TypeOf spCurrentParam.Value Is String Then
                    ' The column name is the parameter name with every leading and trailing "@"
                    ' trimmed. For example, "@fldBatchID" holding "B12%" becomes "[fldBatchID]
                    ' LIKE @fldBatchID" and matches every batch whose ID starts with "B12".
                    ' Callers supply any wildcards themselves; a string without wildcards matches
                    ' only the whole value.
                    liCurrentConstraint.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrentParam.ParameterName)
                Else
                    liCurrentConstraint.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
                End If
            Next
            ' With no parameters, no WHERE clause is added and every row of the table is returned.
            ' The constraints are joined with AND, so each added parameter narrows the result.
            If liCurrentConstraint.Count > 0 Then
                strSQL &= " WHERE " & Join(liCurrentConstraint.ToArray(), " AND ")
            End If

            'Add ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds. A query running longer fails with a SqlException,
                ' which is wrapped below.
                scCommand.CommandTimeout = 30
                ' The same parameter objects that named the columns are bound here, so the names
                ' in the WHERE text and in the command always agree. A SqlParameter stays attached
                ' to this command's collection after the call, so each call needs new parameter
                ' objects rather than ones already used in another command.
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDtTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    ' The result is created only after the command and adapter exist. Any failure
                    ' before or during Fill ends in the Throw below, so the function never returns
                    ' a partly filled result.
                    GetDataTableLikeSort = New clsDtTransaction()
                    ' Fill opens a closed connection and closes it again afterwards, so the
                    ' connection is left open only when the caller opened it beforehand. When no
                    ' rows match, the table is empty, not Nothing.
                    sdaDataAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            ' This handler sits ahead of the general catch so that a thread abort reaches the
            ' caller as itself rather than wrapped in an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including the missing "@" check, timeouts and SQL errors,
            ' reaches callers as an ApplicationException, with the original exception kept as
            ' InnerException.
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects a single record as a clsDtTransaction from the "Transaction" table based on its primary key.
    ''' </summary>
    ''' <returns>clsDtTransaction</returns>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <param name="lngfldTransactionID">Contains the value for the "fldTransactionID" column to identify the record to be retrieved.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataTable( _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal lngfldTransactionID As Long) As clsDtTransaction

        Try

            Dim strSQL As String

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The Long is bound as a bigint parameter. With no row for this ID, the returned
                ' table is empty.
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDtTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTable = New clsDtTransaction()
                    ' Only rows whose fldTransactionID equals the argument are loaded. As above,
                    ' Fill leaves an open connection open and returns a closed one to closed.
                    sdaDataAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDtTransaction object.
    ''' </summary>
    ''' <returns>clsDtTransaction</returns>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataTableSort( _
           ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal lngfldTransactionID As Long) As clsDtTransaction

        ' This is the same single-ID query as GetDataTable, with strOrderBy appended after the
        ' WHERE clause as given; an empty strOrderBy leaves the rows unsorted.
        Try

            Dim strSQL As String

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDtTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataTableSort = New clsDtTransaction()
                    sdaDataAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Data access methods: Get data sets"

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDsTransaction object.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataSet( _
           ByVal scConnection As SqlClient.SqlConnection) As clsDsTransaction

        ' There is no WHERE clause, so every row of the table is loaded into memory in one Fill.
        Try

            Dim strSQL As String

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsTransaction()
                    ' Rows go into the set's table named "Transaction". A different name here
                    ' would make Fill add a separate table to the set instead of filling the typed
                    ' one.
                    sdaDataAdapter.Fill(GetDataSet, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDsTransaction object.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="strOrderBy">The column list of the ORDER BY clause of the SELECT statement, ie. the "[fldColumnRef] DESC" part of "SELECT [fldColumnRef1] FROM [Table] WHERE [fldColumnRef2] = 1 ORDER BY [fldColumnRef] DESC".</param>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataSetSort( _
           ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection) As clsDsTransaction

        ' Every row is loaded, ordered by strOrderBy appended as given.
        Try

            Dim strSQL As String

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsTransaction()
                    ' Rows are added to the table in the order SQL Server returns them, so the
                    ' strOrderBy order is kept in the table's Rows collection.
                    sdaDataAdapter.Fill(GetDataSetSort, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDsTransaction object.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <param name="aspParams">May contain a list of SQL parameters to add WHERE clause to the SELECT statement, referencing the columns as [fldColumnRef].</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataSet( _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransaction

        Try

            Dim strSQL As String
            Dim spCurrentParam As SqlClient.SqlParameter
            Dim liCurrentConstraint As List(Of String) = New List(Of String)

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Create the WHERE clause
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                ' Unlike the Like variants, every value, strings included, is compared with "=". A
                ' string holding "%" or "_" therefore matches only that exact text.
                liCurrentConstraint.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next
            If liCurrentConstraint.Count > 0 Then
                strSQL &= " WHERE " & Join(liCurrentConstraint.ToArray(), " AND ")
            End If

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' As in GetDataTableLikeSort, these parameter objects stay attached to this
                ' command, so each call needs new ones.
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsTransaction()
                    sdaDataAdapter.Fill(GetDataSet, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDsTransaction object.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="strOrderBy">The column list of the ORDER BY clause of the SELECT statement, ie. the "[fldColumnRef] DESC" part of "SELECT [fldColumnRef1] FROM [Table] WHERE [fldColumnRef2] = 1 ORDER BY [fldColumnRef] DESC".</param>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <param name="aspParams">May contain a list of SQL parameters to add WHERE clause to the SELECT statement, referencing the columns as [fldColumnRef].</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataSetSort( _
           ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransaction

        ' This applies the equality filter of GetDataSet with parameters, then appends strOrderBy
        ' after the WHERE clause.
        Try

            Dim strSQL As String
            Dim spCurrentParam As SqlClient.SqlParameter
            Dim liCurrentConstraint As List(Of String) = New List(Of String)

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Create the WHERE clause
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                ' Every value is matched with "=", as in GetDataSet; only the Like variants use
                ' LIKE, and only for String values.
                liCurrentConstraint.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next
            If liCurrentConstraint.Count > 0 Then
                strSQL &= " WHERE " & Join(liCurrentConstraint.ToArray(), " AND ")
            End If

            'Add ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' These parameter objects stay attached to this command after the call and cannot
                ' be added to another command.
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsTransaction()
                    sdaDataAdapter.Fill(GetDataSetSort, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDsTransaction object.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataSetLike( _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransaction

        ' String values are matched with LIKE and all other values with "=", as in
        ' GetDataTableLikeSort. With no parameters, every row is returned.
        Try

            Dim strSQL As String
            Dim spCurrentParam As SqlClient.SqlParameter
            Dim liCurrentConstraint As List(Of String) = New List(Of String)

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Create the WHERE clause
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                If TypeOf spCurrentParam.Value Is String Then
                    liCurrentConstraint.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrentParam.ParameterName)
                Else
                    liCurrentConstraint.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
                End If
            Next
            If liCurrentConstraint.Count > 0 Then
                strSQL &= " WHERE " & Join(liCurrentConstraint.ToArray(), " AND ")
            End If

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The names bound here are the same ones written into the WHERE text above, so
                ' each LIKE or "=" finds its value.
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLike = New clsDsTransaction()
                    sdaDataAdapter.Fill(GetDataSetLike, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDsTransaction object.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="strOrderBy">The column list of the ORDER BY clause of the SELECT statement, ie. the "[fldColumnRef] DESC" part of "SELECT [fldColumnRef1] FROM [Table] WHERE [fldColumnRef2] = 1 ORDER BY [fldColumnRef] DESC".</param>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <param name="aspParams">May contain a list of SQL parameters to add WHERE clause to the SELECT statement, referencing the columns as [fldColumnRef]; string values are matched with LIKE, all others with =.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataSetLikeSort( _
           ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransaction

        ' This is the data-set counterpart of GetDataTableLikeSort: LIKE for String values, "="
        ' for the rest, then strOrderBy appended after the WHERE clause.
        Try

            Dim strSQL As String
            Dim spCurrentParam As SqlClient.SqlParameter
            Dim liCurrentConstraint As List(Of String) = New List(Of String)

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Create the WHERE clause
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                If TypeOf spCurrentParam.Value Is String Then
                    liCurrentConstraint.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spCurrentParam.ParameterName)
                Else
                    liCurrentConstraint.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
                End If
            Next
            If liCurrentConstraint.Count > 0 Then
                strSQL &= " WHERE " & Join(liCurrentConstraint.ToArray(), " AND ")
            End If

            'Add ORDER BY clause
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' As in GetDataTableLikeSort, a new set of SqlParameter objects is needed on each
                ' call.
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetLikeSort = New clsDsTransaction()
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects a single record as a clsDsTransaction from the "Transaction" table based on its primary key.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <param name="lngfldTransactionID">Contains the value for the "fldTransactionID" column to identify the record to be retrieved.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataSet( _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal lngfldTransactionID As Long) As clsDsTransaction

        ' This returns the rows whose fldTransactionID equals the argument, in the set's
        ' "Transaction" table. With no match, that table is empty.
        Try

            Dim strSQL As String

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSet = New clsDsTransaction()
                    sdaDataAdapter.Fill(GetDataSet, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDsTransaction object.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="strOrderBy">The column list of the ORDER BY clause of the SELECT statement, ie. the "[fldColumnRef] DESC" part of "SELECT [fldColumnRef1] FROM [Table] WHERE [fldColumnRef2] = 1 ORDER BY [fldColumnRef] DESC".</param>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetDataSetSort( _
           ByVal strOrderBy As String, _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal lngfldTransactionID As Long) As clsDsTransaction

        ' This is the single-ID query with strOrderBy appended as given after the WHERE clause.
        Try

            Dim strSQL As String

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID ORDER BY " & OrderByTerm(strOrderBy)

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetDataSetSort = New clsDsTransaction()
                    sdaDataAdapter.Fill(GetDataSetSort, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "Data access methods: Get records"

    ''' <summary>
    ''' Selects a single record from the "Transaction" table based on its primary key.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <param name="lngfldTransactionID">Contains the value for the "fldTransactionID" column to identify the record to be retrieved.</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetRecord( _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal lngfldTransactionID As Long) As clsDsTransaction

        ' GetRecord returns the whole data set rather than a row. Callers read the row from its
        ' "Transaction" table and must handle an empty table when the ID is absent.
        Try

            Dim strSQL As String

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction] WHERE [fldTransactionID] = @fldTransactionID"

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The ID is bound as a bigint parameter, so the key value never becomes part of
                ' the SQL text.
                scCommand.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsTransaction()
                    sdaDataAdapter.Fill(GetRecord, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetRecord: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Selects rows from the "Transaction" table into a clsDsTransaction object.
    ''' </summary>
    ''' <returns>clsDsTransaction</returns>
    ''' <param name="scConnection">The pre-existing (and pre-opened) SqlConnection object to be used.</param>
    ''' <param name="aspParams">May contain a list of SQL parameters to add WHERE clause to the SELECT statement, referencing the columns as [fldColumnRef].</param>
    ''' <remarks>
    ''' In order to enhance efficiency, this method leaves the SqlConnection object open upon return.
    ''' </remarks>
    Friend Shared Function GetRecord( _
           ByVal scConnection As SqlClient.SqlConnection, _
           ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsTransaction

        ' This overload returns every row that matches the equality filters, which can be many
        ' rows, and returns all rows when no parameters are given.
        Try

            Dim strSQL As String
            Dim spCurrentParam As SqlClient.SqlParameter
            Dim liCurrentConstraint As List(Of String) = New List(Of String)

            'Define the SELECT statement
            strSQL = "SELECT [fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] FROM [Transaction]"

            'Create the WHERE clause
            For Each spCurrentParam In aspParams
                If Not spCurrentParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrentParam.ParameterName)
                End If
                ' Strings are compared with "=" here too, so no wildcards apply.
                liCurrentConstraint.Add("[" & spCurrentParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrentParam.ParameterName)
            Next
            If liCurrentConstraint.Count > 0 Then
                strSQL &= " WHERE " & Join(liCurrentConstraint.ToArray(), " AND ")
            End If

            'Execute the SELECT statement with a new SqlCommand object
            Using scCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' The WHERE text and the bound parameters come from the same array, so their names
                ' always agree.
                scCommand.Parameters.AddRange(aspParams)

                'Create a SqlDataAdapter to retrieve the data from the database, then fill the clsDsTransaction
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(scCommand)
                    GetRecord = New clsDsTransaction()
                    sdaDataAdapter.Fill(GetRecord, "Transaction")
                End Using
            End Using
        Catch tex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbTransaction.GetRecord: Error retrieving data from table ""Transaction"": " & ex.Message, ex)
        End Try

    End Function

#End Region

End Class
