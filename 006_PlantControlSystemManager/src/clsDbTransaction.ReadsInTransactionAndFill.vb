Option Explicit On
Option Strict On

Imports System.Data.SqlTypes
Imports System.Threading
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTransaction

#Region "Create, Edit, Delete Methods"

#End Region

#Region "Retrieve Data Methods"

#Region "SORT"

    ''' <summary>
    ''' Returns a clsDtTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The sort order of the columns.
    ''' </param>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <param name="lngfldTransactionID">
    ''' The TransactionID of the record to retrieve.
    ''' </param>
    ''' <returns>clsDtTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldTransactionID As Long) As clsDbTransaction.clsDtTransaction

        ' Runs the single-ID lookup with a caller-supplied ORDER BY and returns a typed DataTable
        ' rather than a DataSet. strOrderBy is placed into the SQL text as written, not as a
        ' parameter, so it must be a valid ORDER BY list such as "[fldTransactionDateTime] DESC".
        ' An empty string leaves the rows unsorted. A malformed string makes the server reject the
        ' statement, and that error comes back wrapped in ApplicationException.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction] " + _
             "WHERE [fldTransactionID] = @fldTransactionID " + _
             "ORDER BY " & OrderByTerm(strOrderBy)

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Add the keySearch parameter to the command object.
                cmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dtTransaction As New clsDbTransaction.clsDtTransaction
                    ' Fill(DataTable) loads rows straight into the new table. When no row has that
                    ' ID, the table comes back empty, not Nothing.
                    daTransaction.Fill(dtTransaction)

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dtTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetDataTable: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction) As clsDsTransaction

        ' Returns every row of [Transaction] with no filter and no ordering, so row order is
        ' whatever the server returns. stTransaction must belong to scConnection. If the
        ' connection has an open local transaction, SqlCommand throws InvalidOperationException
        ' unless that transaction is passed. Nothing may be passed when no transaction is pending.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction]"

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    ' Rows go into the table named "Transaction" in the new DataSet. The adapter
                    ' creates that table if the DataSet does not already define it.
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The sort order of the columns.
    ''' </param>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsTransaction

        ' Same as the unfiltered GetDataSet plus an ORDER BY built from strOrderBy. The
        ' ThreadAbortException catch below must stay ahead of the general catch, so that an abort
        ' reaches the caller as itself rather than wrapped as ApplicationException.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction] " + _
             "ORDER BY " & OrderByTerm(strOrderBy)

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    ' The adapter and command are disposed as the Return leaves the Using blocks.
                    ' The filled DataSet is disconnected and stays usable after that.
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <param name="aspParams">
    ''' A variable list of SqlParamater objects containing the search criteria.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction

        ' Builds an equality filter from the parameters: each parameter name, minus its '@', is
        ' taken as the column to compare. With no parameters the whole table is returned, the same
        ' as the parameterless overload.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction]"
            ' Example: parameters @fldProductCode = "ABC" and @fldBatchID = 7 give " WHERE
            ' [fldProductCode] = @fldProductCode AND [fldBatchID] = @fldBatchID".
            Dim strCriteria As New List(Of String)
            For Each spParameter As SqlParameter In aspParams
                ' This Throw sits inside the Try, so the general catch below wraps it again.
                ' Callers see an ApplicationException whose message starts with
                ' "clsDbTransaction.GetDataSet: Error retrieving data" and whose inner exception
                ' names the parameter.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' Trim removes '@' from both ends of the name, so the parameter must be named
                ' exactly after a column of [Transaction]. A name with no matching column fails on
                ' the server, not here.
                strCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' The WHERE clause is added only when at least one criterion exists. Criteria are
            ' joined with AND, so a row must match every parameter.
            If strCriteria.Count > 0 Then strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Add the keySearch parameter to the command object.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    ' A new DataSet is created on each call, so rows from earlier calls are never
                    ' merged in.
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The sort order of the columns.
    ''' </param>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <param name="aspParams">
    ''' A variable list of SqlParamater objects containing the search criteria.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction

        ' Equality filter plus ORDER BY.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction]"
            ' Criteria are collected first, and the clauses are appended WHERE then ORDER BY, the
            ' order T-SQL requires.
            Dim strCriteria As New List(Of String)
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' A parameter whose Value is DBNull still produces "= @name". That never matches a
                ' NULL column under the default ANSI_NULLS setting, so such a filter returns no
                ' rows.
                strCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' With no parameters the result is the whole table, sorted.
            If strCriteria.Count > 0 Then strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            ' Example: strOrderBy "[fldTransactionDateTime] DESC" with one parameter @fldBatchID
            ' gives "... FROM [Transaction] WHERE [fldBatchID] = @fldBatchID ORDER BY
            ' [fldTransactionDateTime] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Add the keySearch parameter to the command object.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    ' A server error from a bad column in strOrderBy or in a parameter name is
                    ' raised by this call, inside the Try, and is wrapped below.
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <param name="aspParams">
    ''' A variable list of SqlParamater objects containing the search criteria.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetDataSetLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction

        ' Pattern search: parameters with String values are compared with LIKE, all others with
        ' "=". The caller supplies any wildcards in the value. "ABC%" matches values starting with
        ' ABC, while "ABC" with no wildcard matches only ABC.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction]"
            Dim strCriteria As New List(Of String)
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' The test is on the runtime type of Value. A SqlString value
                ' (System.Data.SqlTypes) is not a String, so it gets "=" rather than LIKE. Nothing
                ' and DBNull also fall through to "=".
                If TypeOf spParameter.Value Is String Then
                    ' LIKE treats '%', '_' and '[' in the value as pattern characters. To match
                    ' one literally, the caller must escape it in the value, for example "[%]".
                    strCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    ' Numbers, dates and other non-string values are compared exactly.
                    strCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            ' Mixed example: @fldProductCode = "AB%" and @fldBatchID = 7 give " WHERE
            ' [fldProductCode] LIKE @fldProductCode AND [fldBatchID] = @fldBatchID".
            If strCriteria.Count > 0 Then strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Add the keySearch parameter to the command object.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    ' A query that runs past the 30-second CommandTimeout raises a SqlException
                    ' here, which the general catch wraps as ApplicationException.
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function

    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The sort order of the columns.
    ''' </param>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <param name="aspParams">
    ''' A variable list of SqlParamater objects containing the search criteria.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction

        ' Pattern search with server-side sorting. It follows the same LIKE rules as
        ' GetDataSetLike and the same strOrderBy rules as GetDataSetSort.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction]"
            Dim strCriteria As New List(Of String)
            For Each spParameter As SqlParameter In aspParams
                ' The '@' check runs before any SQL is sent, so a badly named parameter fails
                ' without touching the database.
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                If TypeOf spParameter.Value Is String Then
                    strCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    strCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            If strCriteria.Count > 0 Then strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")
            ' ORDER BY is added even when there are no parameters, so the whole table then comes
            ' back sorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Add the keySearch parameter to the command object.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function

#End Region


    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <param name="lngfldTransactionID">
    ''' The TransactionID of the record to retrieve.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetDataSet(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal lngfldTransactionID As Long) As clsDsTransaction

        ' Same statement as GetRecord with an ID. When the ID does not exist, the "Transaction"
        ' table of the returned DataSet is empty.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction] " + _
             "WHERE [fldTransactionID] = @fldTransactionID"

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Add the keySearch parameter to the command object.
                cmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetDataSet: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function


    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the record for a given TransactionID.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <param name="lngfldTransactionID">
    ''' The TransactionID of the record to retrieve.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal lngfldTransactionID As Long) As clsDsTransaction

        ' Looks up rows by fldTransactionID. AddWithValue infers SqlDbType.BigInt from the Long
        ' argument. The result is a DataSet, not a row, so callers check the row count of its
        ' "Transaction" table to tell found from not found.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction] " + _
             "WHERE [fldTransactionID] = @fldTransactionID"

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Add the keySearch parameter to the command object.
                cmdSelect.Parameters.AddWithValue("@fldTransactionID", lngfldTransactionID)

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    ' No row-count check is made. Whatever the server returns for that ID is
                    ' loaded.
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetRecord: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function


    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <param name="aspParams">
    ''' A variable list of SqlParamater objects containing the search criteria.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetRecord(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction

        ' This returns every row that matches all the parameters, and the whole table when none
        ' are given. It does not limit the result to one row.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction]"
            Dim strCriteria As New List(Of String)
            For Each spParameter As SqlParameter In aspParams
                ' Errors raised here reach callers with the prefix "clsDbTransaction.GetRecord".
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                strCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
            Next
            ' All criteria must hold at once, since they are joined with AND.
            If strCriteria.Count > 0 Then strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Add the keySearch parameter to the command object.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetRecord: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function


    ''' <summary>
    ''' Returns a clsDsTransaction object filled with the data for a given search.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A SqlConnection object to use for selecting data.<br/>
    ''' NOTE: The SqlConnection must be open before calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' A SqlTransaction object to use for selecting data from the database.
    ''' </param>
    ''' <param name="aspParams">
    ''' A variable list of SqlParamater objects containing the search criteria.
    ''' </param>
    ''' <returns>clsDsTransaction object filled with the data for a given search.</returns>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsTransaction

        ' Pattern version of GetRecord. String values use LIKE, so one call can return many rows;
        ' "%" on a string column matches every non-NULL value.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction]"
            Dim strCriteria As New List(Of String)
            For Each spParameter As SqlParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                ' The test is made per parameter, so one call can mix LIKE and "=" criteria.
                If TypeOf spParameter.Value Is String Then
                    strCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] LIKE " & spParameter.ParameterName)
                Else
                    strCriteria.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)
                End If
            Next
            ' With no parameters no WHERE is added, and every row is returned.
            If strCriteria.Count > 0 Then strSQL &= " WHERE " & Join(strCriteria.ToArray(), " AND ")

            ' Enclose the select statement in using blocks to ensure that all resources are
            ' released.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the timeout to thirty seconds.
                cmdSelect.CommandTimeout = 30

                ' Add the keySearch parameter to the command object.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet.
                Using daTransaction As New SqlDataAdapter(cmdSelect)

                    ' Fill the data set.
                    Dim dsTransaction As New clsDsTransaction
                    daTransaction.Fill(dsTransaction, "Transaction")

                    ' Finished with the data adapter. Let the data set go out of scope so that
                    ' the garbage collector can dispose of it.
                    Return dsTransaction
                End Using

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.GetRecord: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Function

    ''' <summary>
    ''' Fills a DataSet with all records from the Transaction table.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Any object derived from DataSet containing the resultset. This would typically be a clsDsTransaction.
    ''' </param>
    ''' <remarks>
    ''' The select query selects all records from the Transaction table.
    ''' </remarks>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Sub Fill(dsDataSet As DataSet)

        ' Opens its own connection from Connection.PcsConnectionString, so it never runs inside a
        ' caller's transaction. Rows are added to what dsDataSet already holds. Without a primary
        ' key on its "Transaction" table, a second call duplicates every row; with one, existing
        ' rows are refreshed in place. Clear the table first for a fresh load.
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction]"

            ' Create a new SqlConnection object.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Enclose the select statement in using blocks to ensure that all resources are
                ' released.
                Using cmdSelect As New SqlCommand(strSQL, scConnection)

                    ' Set the timeout to thirty seconds.
                    cmdSelect.CommandTimeout = 30

                    ' Create the DataAdapter & DataSet.
                    Using daTransaction As New SqlDataAdapter(cmdSelect)

                        ' Fill the data set.
                        daTransaction.Fill(dsDataSet, "Transaction")

                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a DataSet with all records from the Transaction table in the specified sort order.
    ''' </summary>
    ''' <param name="dsDataSet">
    ''' Any object derived from DataSet containing the resultset. This would typically be a clsDsTransaction.
    ''' </param>
    ''' <param name="strOrderBy">
    ''' The sort order as a string.
    ''' </param>
    ''' <remarks>
    ''' The select query selects all records from the Transaction table.
    ''' </remarks>
    ''' <date>2009-09-22 17:13:30</date>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)

        ' Same as Fill with an ORDER BY. A server error from it is raised by Fill and wrapped with
        ' the prefix "clsDbTransaction.Fill".
        Try

            ' Form the SQL statement.
            Dim strSQL As String = "SELECT " + _
             "[fldTransactionID], [fldProductCode], [fldGradeCode], [fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], [fldTransactionExpiryDate], [fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], [fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial] " + _
             "FROM [Transaction] ORDER BY " & OrderByTerm(strOrderBy)

            ' Create a new SqlConnection object.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Enclose the select statement in using blocks to ensure that all resources are
                ' released.
                Using cmdSelect As New SqlCommand(strSQL, scConnection)

                    ' Set the timeout to thirty seconds.
                    cmdSelect.CommandTimeout = 30

                    ' Create the DataAdapter & DataSet.
                    Using daTransaction As New SqlDataAdapter(cmdSelect)

                        ' Fill the data set.
                        daTransaction.Fill(dsDataSet, "Transaction")

                    End Using

                End Using

                ' Close the connection.
                scConnection.Close()

            End Using

        Catch exThread As ThreadAbortException

            ' Don't do anything.

            ' Re-throw the thread abort exception.
            Throw

        Catch exApp As Exception

            ' Throw an application exception.
            Throw New ApplicationException("clsDbTransaction.Fill: Error retrieving data from table ""Transaction"": " & exApp.Message, exApp)
        End Try

    End Sub

#End Region

End Class
