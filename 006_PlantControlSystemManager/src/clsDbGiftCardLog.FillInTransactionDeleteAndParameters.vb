Partial Friend NotInheritable Class clsDbGiftCardLog

#Region " Partial Class: FillSort() "

    ''' <summary>
    ''' Selects rows of data from the [GiftCardLog] table, where any specified parameters match, and returns the full rows in a table.
    ''' </summary>
    ''' <param name="dsDataSet">A dataset to place the data into (as a table named "GiftCardLog").</param>
    ''' <param name="strOrderBy">The ORDER BY clause.</param>
    ''' <param name="scConnection">This command needs to be executed on an existing open transaction. Pass in the SqlConnection.</param>
    ''' <param name="stTransaction">This command needs to be executed on an existing open transaction. Pass in the SqlTransaction.</param>
    ''' <param name="aspParams">Values to filter data on. Just specify as many parameters as you want.
    '''  The names of these parameters MUST match the column names of the database table.
    '''  They must also be prefixed with a "@", so the parameter knows that it's a parameter and not a value to filter on.
    '''  For example: passing ParamGiftCardID(5) will filter records on the Gift Card ID, only returning rows where the Gift Card ID equals 5.
    '''  You never specify all fields, only the ones you want to filter on.</param>
    ''' <remarks>Will return ALL rows in the table if no SqlParameters are passed.</remarks>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As System.Data.DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            ' These fields have a special naming convention, for Select statements with a Where clause.
            Dim strWhereField As String
            Dim aListWhereFields As List(Of String)

            '// Start with basic SELECT statement.
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            '// If parameters are present, then add a WHERE clause.
            aListWhereFields = New List(Of String)
            For Each paramField As SqlClient.SqlParameter In aspParams
                ' The name serves both as the SQL placeholder and, once stripped, as the column
                ' name. A name without "@" is therefore refused before any SQL is built.
                If paramField.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramField.ParameterName)
                End If
                ' Trim strips "@" from both ends, and the rest becomes the bracketed column name,
                ' so a parameter's name must be its column name. Example: "@GiftCardID" gives
                ' "[GiftCardID] = @GiftCardID".
                strWhereField = paramField.ParameterName.Trim("@"c)
                aListWhereFields.Add("[" + strWhereField + "] = " + paramField.ParameterName)
            Next paramField
            ' Filters are joined with AND, so a row must match every one. GiftCardID and
            ' Operation, for example, give "WHERE [GiftCardID] = @GiftCardID AND [Operation] =
            ' @Operation".
            If aListWhereFields.Count > 0 Then strSQL &= " WHERE " & Join(aListWhereFields.ToArray(), " AND ")

            ' ORDER BY cannot take a parameter, so strOrderBy goes into the SQL as text. It must
            ' be a valid column list such as "[TimestampUTC] DESC", and it has to follow the WHERE
            ' clause.
            strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)

            '// Execute query.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                ' The timeout is in seconds.
                cmdToExecute.CommandTimeout = 30
                ' A SqlParameter can belong to only one SqlParameterCollection, so the objects
                ' passed in become tied to this command. Build new ones with the Param functions
                ' for each call instead of reusing them, or adding them raises an
                ' ArgumentException.
                cmdToExecute.Parameters.AddRange(aspParams)
                ' SqlClient requires the command's Transaction to be the pending transaction on
                ' the connection. Without this line the query fails with an
                ' InvalidOperationException while a transaction is open.
                cmdToExecute.Transaction = stTransaction
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Fill adds rows to an existing "GiftCardLog" table in the DataSet, or creates
                    ' that table. If the table has a primary key, a fetched row whose key is
                    ' already present updates that row instead of adding a second one. The open
                    ' connection is left open.
                    daAdapter.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            ' Every other failure, including the "@" check above, is wrapped once, with the
            ' original kept as InnerException for its type and stack.
            Throw New ApplicationException("clsDbGiftCardLog.Fill: Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Partial Class: FillLike() "

    ''' <summary>
    ''' Selects rows of data from the [GiftCardLog] table, where any specified parameters match, and returns the full rows in a table.
    ''' </summary>
    ''' <param name="dsDataSet">A dataset to place the data into (as a table named "GiftCardLog").</param>
    ''' <param name="scConnection">This command needs to be executed on an existing open transaction. Pass in the SqlConnection.</param>
    ''' <param name="stTransaction">This command needs to be executed on an existing open transaction. Pass in the SqlTransaction.</param>
    ''' <param name="aspParams">Values to filter data on. Just specify as many parameters as you want.
    '''  The names of these parameters MUST match the column names of the database table.
    '''  They must also be prefixed with a "@", so the parameter knows that it's a parameter and not a value to filter on.
    '''  String values are compared with LIKE, all other values with "=".
    '''  For example: passing ParamGiftCardID(5) will filter records on the Gift Card ID, only returning rows where the Gift Card ID equals 5.
    '''  You never specify all fields, only the ones you want to filter on.</param>
    ''' <remarks>Will return ALL rows in the table if no SqlParameters are passed.</remarks>
    Friend Overloads Shared Sub FillLike( _
        ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            ' These fields have a special naming convention, for Select statements with a Where clause.
            Dim strWhereField As String
            Dim aListWhereFields As List(Of String)

            '// Start with basic SELECT statement.
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            '// If parameters are present, then add a WHERE clause.
            aListWhereFields = New List(Of String)
            For Each paramField As SqlClient.SqlParameter In aspParams
                If paramField.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramField.ParameterName)
                End If
                strWhereField = paramField.ParameterName.Trim("@"c)
                ' Only a String value switches to LIKE, and the caller supplies any wildcards, for
                ' example through LikeParamOperation. A DBNull value is not a String, so it gets
                ' "=", which matches no rows under the default ANSI_NULLS setting.
                If TypeOf paramField.Value Is String Then
                    aListWhereFields.Add("[" + strWhereField + "] LIKE " + paramField.ParameterName)
                Else
                    aListWhereFields.Add("[" + strWhereField + "] = " + paramField.ParameterName)
                End If
            Next paramField
            ' No ORDER BY is added, so SQL Server returns the rows in no guaranteed order; use
            ' FillLikeSort when order matters.
            If aListWhereFields.Count > 0 Then strSQL &= " WHERE " & Join(aListWhereFields.ToArray(), " AND ")

            '// Execute query.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.Transaction = stTransaction
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Fill: Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Partial Class: FillLikeSort() "

    ''' <summary>
    ''' Selects rows of data from the [GiftCardLog] table, where any specified parameters match, and returns the full rows in a table.
    ''' </summary>
    ''' <param name="dsDataSet">A dataset to place the data into (as a table named "GiftCardLog").</param>
    ''' <param name="strOrderBy">The ORDER BY clause.</param>
    ''' <param name="scConnection">This command needs to be executed on an existing open transaction. Pass in the SqlConnection.</param>
    ''' <param name="stTransaction">This command needs to be executed on an existing open transaction. Pass in the SqlTransaction.</param>
    ''' <param name="aspParams">Values to filter data on. Just specify as many parameters as you want.
    '''  The names of these parameters MUST match the column names of the database table.
    '''  They must also be prefixed with a "@", so the parameter knows that it's a parameter and not a value to filter on.
    '''  String values are compared with LIKE, all other values with "=".
    '''  For example: passing ParamGiftCardID(5) will filter records on the Gift Card ID, only returning rows where the Gift Card ID equals 5.
    '''  You never specify all fields, only the ones you want to filter on.</param>
    ''' <remarks>Will return ALL rows in the table if no SqlParameters are passed.</remarks>
    Friend Overloads Shared Sub FillLikeSort( _
        ByVal dsDataSet As System.Data.DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Try
            Dim strSQL As String
            ' These fields have a special naming convention, for Select statements with a Where clause.
            Dim strWhereField As String
            Dim aListWhereFields As List(Of String)

            '// Start with basic SELECT statement.
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog]"

            '// If parameters are present, then add a WHERE clause.
            aListWhereFields = New List(Of String)
            For Each paramField As SqlClient.SqlParameter In aspParams
                If paramField.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramField.ParameterName)
                End If
                strWhereField = paramField.ParameterName.Trim("@"c)
                ' Same rule as FillLike: only String values use LIKE, and everything else uses
                ' "=".
                If TypeOf paramField.Value Is String Then
                    aListWhereFields.Add("[" + strWhereField + "] LIKE " + paramField.ParameterName)
                Else
                    aListWhereFields.Add("[" + strWhereField + "] = " + paramField.ParameterName)
                End If
            Next paramField
            If aListWhereFields.Count > 0 Then strSQL &= " WHERE " & Join(aListWhereFields.ToArray(), " AND ")

            ' Here ORDER BY follows the LIKE/"=" WHERE clause, and strOrderBy goes in as SQL text
            ' just as in FillSort.
            strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)

            '// Execute query.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.Transaction = stTransaction
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Fill: Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Fill() "
    ''' <summary>
    ''' Selects a single row of data from the [GiftCardLog] table.
    ''' </summary>
    ''' <param name="dsDataSet">A dataset to place the data into (as a table named "GiftCardLog").</param>
    ''' <param name="scConnection">This command needs to be executed on an existing open transaction. Pass in the SqlConnection.</param>
    ''' <param name="stTransaction">This command needs to be executed on an existing open transaction. Pass in the SqlTransaction.</param>
    ''' <param name="guidGiftCardLogID">The value for the [GiftCardLogID] field.</param>
    ''' <remarks>Will return only the one row, or no rows if the row is not found.</remarks>
    Friend Overloads Shared Sub Fill( _
        ByVal dsDataSet As System.Data.DataSet, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal guidGiftCardLogID As System.Guid _
    )

        Try
            Dim strSQL As String

            '// Start with basic SELECT and WHERE statements.
            strSQL = "SELECT [GiftCardLogID], [GiftCardID], [TimestampUTC], [Operation], [AmountAdded], [AmountDeducted], [NewBalance] FROM [GiftCardLog] WHERE [GiftCardLogID] = @GiftCardLogID"

            '// Execute query.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                ' Rows are added to the DataSet table as in FillSort, so calling this for several
                ' keys collects them all in one table.
                cmdToExecute.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)
                cmdToExecute.Transaction = stTransaction
                Using daAdapter As New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "GiftCardLog")
                End Using
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Fill: Error retrieving data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region " Delete() "

    ''' <summary>
    ''' Deletes a row from the [GiftCardLog] table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal guidGiftCardLogID As System.Guid)
        Try
            Dim strSQL As String

            '// Start with basic DELETE and WHERE statements.
            strSQL = "DELETE FROM [GiftCardLog] WHERE [GiftCardLogID] = @GiftCardLogID"

            '// Open a new connection.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' This overload opens its own connection and sets no transaction, so the delete
                ' commits on its own as soon as it runs, apart from any transaction the caller
                ' holds. If that transaction holds locks on the row, this call waits until the
                ' 30-second timeout.
                scConnection.Open()

                '// Execute the update.
                Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                    cmdToExecute.CommandText = strSQL
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)
                    ' The affected-row count is not checked, so a key with no row deletes nothing
                    ' and raises no error.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using


        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Delete: Error deleting data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes a row(s) from the [GiftCardLog] table, where any specified parameters match.
    ''' </summary>
    ''' <param name="aspParams">Values to filter data on. Just specify as many parameters as you want.
    '''  The names of these parameters MUST match the column names of the database table.
    '''  They must also be prefixed with a "@", so the parameter knows that it's a parameter and not a value to filter on.
    '''  For example: passing ParamGiftCardID(5) will delete records with a Gift Card ID of 5.
    '''  You never specify all fields, only the ones you want to filter on.</param>
    ''' <remarks>WARNING: Will delete ALL rows in the table if no SqlParameters are passed.</remarks>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            ' These fields have a special naming convention, for Select statements with a Where clause.
            Dim strWhereField As String
            Dim aListWhereFields As List(Of String)

            '// Start with basic DELETE statement.
            strSQL = "DELETE FROM [GiftCardLog]"

            '// Open a new connection.
            Using scConnection As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Like the single-key overload, this runs on its own connection in autocommit
                ' mode, outside any caller transaction.
                scConnection.Open()

                '// If parameters are present, then add a WHERE clause.
                aListWhereFields = New List(Of String)
                ' A name without "@" throws here after the connection has opened but before any
                ' statement runs, so nothing is deleted.
                For Each paramField As SqlClient.SqlParameter In aspParams
                    If paramField.ParameterName.StartsWith("@") = False Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramField.ParameterName)
                    End If
                    strWhereField = paramField.ParameterName.Trim("@"c)
                    ' Each filter is an equality test and the filters are ANDed, so adding a
                    ' parameter only narrows what is deleted.
                    aListWhereFields.Add("[" + strWhereField + "] = " + paramField.ParameterName)
                Next paramField
                If aListWhereFields.Count > 0 Then strSQL &= " WHERE " & Join(aListWhereFields.ToArray, " AND ")

                '// Execute update.
                Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                    cmdToExecute.CommandText = strSQL
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    ' All matching rows are removed by one statement, which SQL Server applies as
                    ' a whole or not at all.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Delete: Error deleting data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes a single row from the [GiftCardLog] table, where the primary key is the one specified.
    ''' </summary>
    ''' <param name="scConnection">This command needs to be executed on an existing open connection. Pass in the SqlConnection.</param>
    Friend Shared Sub Delete( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal guidGiftCardLogID As System.Guid _
    )
        Try
            Dim strSQL As String

            '// Start with basic DELETE and WHERE statements.
            strSQL = "DELETE FROM [GiftCardLog] WHERE [GiftCardLogID] = @GiftCardLogID"

            '// Execute update.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Delete: Error deleting data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes a row(s) from the [GiftCardLog] table, where any specified parameters match.
    ''' </summary>
    ''' <param name="scConnection">This command needs to be executed on an existing open connection. Pass in the SqlConnection.</param>
    ''' <param name="aspParams">Values to filter data on. Just specify as many parameters as you want.
    '''  The names of these parameters MUST match the column names of the database table.
    '''  They must also be prefixed with a "@", so the parameter knows that it's a parameter and not a value to filter on.
    '''  For example: passing ParamGiftCardID(5) will delete records with a Gift Card ID of 5.
    '''  You never specify all fields, only the ones you want to filter on.</param>
    ''' <remarks>WARNING: Will delete ALL rows in the table if no SqlParameters are passed.</remarks>
    Friend Shared Sub Delete( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            ' These fields have a special naming convention, for Select statements with a Where clause.
            Dim strWhereField As String
            Dim aListWhereFields As List(Of String)

            '// Start with basic DELETE statement.
            strSQL = "DELETE FROM [GiftCardLog]"

            '// If parameters are present, then add a WHERE clause.
            aListWhereFields = New List(Of String)
            ' No Transaction is set here either. Use the overload that takes stTransaction when
            ' the connection has one open.
            For Each paramField As SqlClient.SqlParameter In aspParams
                If paramField.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramField.ParameterName)
                End If
                strWhereField = paramField.ParameterName.Trim("@"c)
                aListWhereFields.Add("[" + strWhereField + "] = " + paramField.ParameterName)
            Next paramField
            If aListWhereFields.Count > 0 Then strSQL &= " WHERE " & Join(aListWhereFields.ToArray, " AND ")

            '// Execute update.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Delete: Error deleting data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes a single row from the [GiftCardLog] table, where the primary key is the one specified.
    ''' </summary>
    ''' <param name="scConnection">This command needs to be executed on an existing open transaction. Pass in the SqlConnection.</param>
    ''' <param name="stTransaction">This command needs to be executed on an existing open transaction. Pass in the SqlTransaction.</param>
    Friend Shared Sub Delete( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal guidGiftCardLogID As System.Guid _
    )
        Try
            Dim strSQL As String

            '// Start with basic DELETE and WHERE statements.
            strSQL = "DELETE FROM [GiftCardLog] WHERE [GiftCardLogID] = @GiftCardLogID"

            '// Execute update.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@GiftCardLogID", guidGiftCardLogID)
                ' The delete then commits or rolls back together with the caller's transaction.
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Delete: Error deleting data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes a row(s) from the [GiftCardLog] table, where any specified parameters match.
    ''' </summary>
    ''' <param name="scConnection">This command needs to be executed on an existing open transaction. Pass in the SqlConnection.</param>
    ''' <param name="stTransaction">This command needs to be executed on an existing open transaction. Pass in the SqlTransaction.</param>
    ''' <param name="aspParams">Values to filter data on. Just specify as many parameters as you want.
    '''  The names of these parameters MUST match the column names of the database table.
    '''  They must also be prefixed with a "@", so the parameter knows that it's a parameter and not a value to filter on.
    '''  For example: passing ParamGiftCardID(5) will delete records with a Gift Card ID of 5.
    '''  You never specify all fields, only the ones you want to filter on.</param>
    ''' <remarks>WARNING: Will delete ALL rows in the table if no SqlParameters are passed.</remarks>
    Friend Shared Sub Delete( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal stTransaction As System.Data.SqlClient.SqlTransaction, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try
            Dim strSQL As String
            ' These fields have a special naming convention, for Select statements with a Where clause.
            Dim strWhereField As String
            Dim aListWhereFields As List(Of String)

            '// Start with basic DELETE statement.
            strSQL = "DELETE FROM [GiftCardLog]"

            '// If parameters are present, then add a WHERE clause.
            aListWhereFields = New List(Of String)
            For Each paramField As SqlClient.SqlParameter In aspParams
                ' A bad name throws before ExecuteNonQuery, so this call leaves the caller's
                ' transaction untouched.
                If paramField.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramField.ParameterName)
                End If
                strWhereField = paramField.ParameterName.Trim("@"c)
                aListWhereFields.Add("[" + strWhereField + "] = " + paramField.ParameterName)
            Next paramField
            If aListWhereFields.Count > 0 Then strSQL &= " WHERE " & Join(aListWhereFields.ToArray, " AND ")

            '// Execute update.
            Using cmdToExecute As SqlClient.SqlCommand = scConnection.CreateCommand
                cmdToExecute.CommandText = strSQL
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                ' The delete is undone if the caller rolls back stTransaction.
                cmdToExecute.Transaction = stTransaction
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.Delete: Error deleting data from table ""GiftCardLog"": " & ex.Message, ex)

        End Try
    End Sub

#End Region

#Region " LookupDataRowFromTable() "

    ''' <summary>
    ''' Returns a clsDrGiftCardLog object with data filtered from the specified table.
    ''' </summary>
    ''' <param name="dtTable">The datatable to filter on.</param>
    ''' <param name="aspParams">Parameters with values to filter by.</param>
    ''' <returns>An initialized clsDrGiftCardLog object if successful, or Nothing if no rows found.</returns>
    Friend Overloads Shared Function LookupDataRowFromTable( _
        ByVal dtTable As clsDtGiftCardLog, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrGiftCardLog

        Dim aListWhere As New List(Of String)
        Dim adrResults() As clsDrGiftCardLog
        Dim drFirst As clsDrGiftCardLog

        Try
            '// Make a Where clause with filters given.
            For Each paramField As SqlClient.SqlParameter In aspParams
                If paramField.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramField.ParameterName)
                End If
                If TypeOf paramField.Value Is String Then
                    ' This builds a DataTable.Select filter expression, not SQL. Single quotes are
                    ' doubled to keep the literal closed, so it's becomes 'it''s'.
                    aListWhere.Add(paramField.ParameterName.Substring(1) & " = '" & CType(paramField.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf paramField.Value Is Boolean Then
                    ' CStr gives "True" or "False", which the expression parser reads as Boolean
                    ' literals.
                    aListWhere.Add(paramField.ParameterName.Substring(1) & " = " & CStr(CType(paramField.Value, Boolean)))
                ElseIf TypeOf paramField.Value Is DateTime Then
                    ' Dates go between # marks in invariant culture form, with all seven fractional
                    ' digits, so the expression parser reads them the same way whatever the thread's culture.
                    aListWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        paramField.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", paramField.Value))
                ElseIf IsNumeric(paramField.Value) Then
                    ' Strings were handled above, so IsNumeric only sees actual numbers here.
                    ' Invariant format keeps "." as the decimal separator: 12.5 gives "NewBalance
                    ' = 12.5" even where the culture writes "12,5".
                    aListWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        paramField.ParameterName.Substring(1) & " = {0}", paramField.Value))
                ElseIf TypeOf paramField.Value Is Guid Then
                    ' The Guid is written as a quoted string in its 36-character form with
                    ' hyphens.
                    aListWhere.Add(paramField.ParameterName.Substring(1) & " = '" & CType(paramField.Value, Guid).ToString & "'")
                Else
                    ' DBNull, which ParamAmountAdded and ParamAmountDeducted produce for a missing
                    ' amount, has no branch and ends up here. A null filter therefore cannot be
                    ' used in a lookup.
                    Throw New ApplicationException("Cannot select by data type '" & paramField.Value.GetType.ToString & "' on field [" & paramField.ParameterName.Substring(1) & "]")
                End If
            Next paramField

            '// Select records.
            adrResults = CType(dtTable.Select(String.Join(" AND ", aListWhere.ToArray)), clsDrGiftCardLog())

            '// Return first record (or null of there are no records).
            If adrResults Is Nothing OrElse adrResults.Length = 0 Then
                Return Nothing
            End If
            ' No sort expression is passed, so when several rows match, the one returned follows
            ' the table's own ordering rather than any column value.
            drFirst = adrResults(0)
            Return drFirst

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.LookupDataRowFromTable: Error filtering data in table ""GiftCardLog"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region " LookupDataTableFromTable() "

    ''' <summary>
    ''' Returns a clsDtGiftCardLog object holding copies of the rows filtered from the specified table.
    ''' </summary>
    ''' <param name="dtTable">The datatable to filter on.</param>
    ''' <param name="aspParams">Parameters with values to filter by.</param>
    ''' <returns>An initialized clsDtGiftCardLog object, which is empty if no rows found.</returns>
    Friend Overloads Shared Function LookupDataTableFromTable( _
        ByVal dtTable As clsDtGiftCardLog, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtGiftCardLog

        Dim aListWhere As New List(Of String)
        Dim adrResults() As clsDrGiftCardLog
        Dim drRow As clsDrGiftCardLog
        Dim dtNew As clsDtGiftCardLog

        ' dtNew is returned only when filtering succeeds. Any error leaves through the Catch as a
        ' wrapped exception instead of a partial table.
        Try
            '// Instantiate output table.
            dtNew = New clsDtGiftCardLog

            '// Make a Where clause with filters given.
            For Each paramField As SqlClient.SqlParameter In aspParams
                ' The filter expression is built exactly as in LookupDataRowFromTable.
                If paramField.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & paramField.ParameterName)
                End If
                If TypeOf paramField.Value Is String Then
                    aListWhere.Add(paramField.ParameterName.Substring(1) & " = '" & CType(paramField.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf paramField.Value Is Boolean Then
                    aListWhere.Add(paramField.ParameterName.Substring(1) & " = " & CStr(CType(paramField.Value, Boolean)))
                ElseIf TypeOf paramField.Value Is DateTime Then
                    aListWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                        paramField.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", paramField.Value))
                ElseIf IsNumeric(paramField.Value) Then
                    aListWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                        paramField.ParameterName.Substring(1) & " = {0}", paramField.Value))
                ElseIf TypeOf paramField.Value Is Guid Then
                    aListWhere.Add(paramField.ParameterName.Substring(1) & " = '" & CType(paramField.Value, Guid).ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & paramField.Value.GetType.ToString & "' on field [" & paramField.ParameterName.Substring(1) & "]")
                End If
            Next paramField

            '// Select records.
            adrResults = CType(dtTable.Select(String.Join(" AND ", aListWhere.ToArray)), clsDrGiftCardLog())

            '// Copy rows to output table.
            If adrResults Is Nothing = False Then
                For Each drRow In adrResults
                    ' ImportRow copies each row into dtNew together with its values and RowState.
                    ' The source table is not changed, and edits to dtNew do not reach it.
                    dtNew.ImportRow(drRow)
                Next
            End If

        Catch ex As System.Threading.ThreadAbortException
            ' Do not log ThreadAbortExceptions
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbGiftCardLog.LookupDataTableFromTable: Error filtering data in table ""GiftCardLog"": " & ex.Message, ex)

        End Try

        '// Return datatable created, even if no rows found.
        Return dtNew

    End Function

#End Region


#Region " Column Parameters "

    ''' <summary>
    ''' Creates a SqlClient.Parameter for the [GiftCardLogID] column in the [GiftCardLog] table.
    ''' </summary>
    Friend Shared Function ParamGiftCardLogID(ByVal guidGiftCardLogID As System.Guid) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As New System.Data.SqlClient.SqlParameter

        '// GiftCardLogID uniqueidentifier(16,0) NOT NULL 
        sqlParam.ParameterName = "@GiftCardLogID"
        sqlParam.SqlDbType = System.Data.SqlDbType.UniqueIdentifier
        sqlParam.Value = guidGiftCardLogID
        Return sqlParam

    End Function

    ''' <summary>
    ''' Creates a SqlClient.Parameter for the [GiftCardID] column in the [GiftCardLog] table.
    ''' </summary>
    Friend Shared Function ParamGiftCardID(ByVal intGiftCardID As Integer) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As New System.Data.SqlClient.SqlParameter

        '// GiftCardID int(4,0) NOT NULL 
        sqlParam.ParameterName = "@GiftCardID"
        sqlParam.SqlDbType = System.Data.SqlDbType.Int
        sqlParam.Value = intGiftCardID
        Return sqlParam

    End Function

    ''' <summary>
    ''' Creates a SqlClient.Parameter for the [TimestampUTC] column in the [GiftCardLog] table.
    ''' </summary>
    Friend Shared Function ParamTimestampUTC(ByVal dtTimestampUTC As System.DateTime) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As New System.Data.SqlClient.SqlParameter

        '// TimestampUTC datetime2(8,0) NOT NULL 
        sqlParam.ParameterName = "@TimestampUTC"
        sqlParam.SqlDbType = System.Data.SqlDbType.DateTime2
        sqlParam.Value = dtTimestampUTC
        Return sqlParam

    End Function

    ''' <summary>
    ''' Creates a SqlClient.Parameter for the [Operation] column in the [GiftCardLog] table.
    ''' </summary>
    Friend Shared Function ParamOperation(ByVal strOperation As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As New System.Data.SqlClient.SqlParameter

        '// Operation varchar(50,0) NOT NULL 
        sqlParam.ParameterName = "@Operation"
        sqlParam.SqlDbType = System.Data.SqlDbType.VarChar
        sqlParam.Value = strOperation
        Return sqlParam

    End Function

    ''' <summary>
    ''' Creates a SqlClient.Parameter for the [Operation] column in the [GiftCardLog] table.
    ''' </summary>
    ''' <returns>A default SqlClient.Parameter with its value set to:
    '''  "%" + EscapeLikeWildcards(strOperation) + "%".
    '''  This forces the value to be escaped.
    '''  This is useful if you want to filter the value on a Like statement.</returns>
    Friend Shared Function LikeParamOperation(ByVal strOperation As String) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As New System.Data.SqlClient.SqlParameter

        '// Operation varchar(50,0) NOT NULL 
        sqlParam.ParameterName = "@Operation"
        sqlParam.SqlDbType = System.Data.SqlDbType.VarChar
        ' Brackets make a "[", "%" or "_" inside the text a literal character, and the outer "%" marks let the
        ' value match anywhere in the column. Example: "10%" becomes "%10[%]%", matching any
        ' Operation that contains "10%". Nothing for strOperation throws a NullReferenceException
        ' from Replace.
        sqlParam.Value = "%" + EscapeLikeWildcards(strOperation) + "%"
        Return sqlParam

    End Function

    ''' <summary>
    ''' Creates a SqlClient.Parameter for the [AmountAdded] column in the [GiftCardLog] table.
    ''' </summary>
    Friend Shared Function ParamAmountAdded(ByVal decAmountAdded As System.Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As New System.Data.SqlClient.SqlParameter

        '// AmountAdded decimal(9,2) NULL 
        sqlParam.ParameterName = "@AmountAdded"
        sqlParam.SqlDbType = System.Data.SqlDbType.Decimal
        If decAmountAdded.HasValue = False Then
            ' A Nullable without a value becomes DBNull, which SQL Server receives as NULL.
            sqlParam.Value = DBNull.Value
        Else
            ' A Nullable with a value boxes to a plain Decimal, so filter code sees a number, not
            ' a Nullable.
            sqlParam.Value = decAmountAdded
        End If
        Return sqlParam

    End Function

    ''' <summary>
    ''' Creates a SqlClient.Parameter for the [AmountDeducted] column in the [GiftCardLog] table.
    ''' </summary>
    Friend Shared Function ParamAmountDeducted(ByVal decAmountDeducted As System.Nullable(Of Decimal)) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As New System.Data.SqlClient.SqlParameter

        '// AmountDeducted decimal(9,2) NULL 
        sqlParam.ParameterName = "@AmountDeducted"
        sqlParam.SqlDbType = System.Data.SqlDbType.Decimal
        If decAmountDeducted.HasValue = False Then
            sqlParam.Value = DBNull.Value
        Else
            sqlParam.Value = decAmountDeducted
        End If
        Return sqlParam

    End Function

    ''' <summary>
    ''' Creates a SqlClient.Parameter for the [NewBalance] column in the [GiftCardLog] table.
    ''' </summary>
    Friend Shared Function ParamNewBalance(ByVal decNewBalance As Decimal) As System.Data.SqlClient.SqlParameter

        Dim sqlParam As New System.Data.SqlClient.SqlParameter

        '// NewBalance decimal(9,2) NOT NULL 
        sqlParam.ParameterName = "@NewBalance"
        sqlParam.SqlDbType = System.Data.SqlDbType.Decimal
        sqlParam.Value = decNewBalance
        Return sqlParam

    End Function

#End Region

#Region " Typed Data Table: clsDtGiftCardLog"

    ''' <summary>
    ''' A strongly-typed data table to hold rows from the [GiftCardLog] table.
    ''' </summary>
    Friend Partial Class clsDtGiftCardLog

        Inherits System.Data.TypedTableBase(Of clsDrGiftCardLog)

        '// Declare column references.
        Private m_dcGiftCardLogID As System.Data.DataColumn
        Private m_dcGiftCardID As System.Data.DataColumn
        Private m_dcTimestampUTC As System.Data.DataColumn
        Private m_dcOperation As System.Data.DataColumn
        Private m_dcAmountAdded As System.Data.DataColumn
        Private m_dcAmountDeducted As System.Data.DataColumn
        Private m_dcNewBalance As System.Data.DataColumn

        Public Sub New()
            ' This name matches the table name the Fill methods use, "GiftCardLog".
            Me.TableName = "GiftCardLog"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            ' Settings are copied only where they differ from the source's DataSet, so settings
            ' left at the DataSet's values keep following whichever DataSet this table joins. The
            ' source table must belong to a DataSet; otherwise table.DataSet is Nothing and these
            ' comparisons throw.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The base constructor rebuilds the table from the serialized data before InitVars
            ' runs.
            MyBase.New(info, context)
            InitVars()
        End Sub

        Public ReadOnly Property GiftCardLogIDColumn() As System.Data.DataColumn
            Get
                Return m_dcGiftCardLogID
            End Get
        End Property

        Public ReadOnly Property GiftCardIDColumn() As System.Data.DataColumn
            Get
                Return m_dcGiftCardID
            End Get
        End Property

        Public ReadOnly Property TimestampUTCColumn() As System.Data.DataColumn
            Get
                Return m_dcTimestampUTC
            End Get
        End Property

        Public ReadOnly Property OperationColumn() As System.Data.DataColumn
            Get
                Return m_dcOperation
            End Get
        End Property

        Public ReadOnly Property AmountAddedColumn() As System.Data.DataColumn
            Get
                Return m_dcAmountAdded
            End Get
        End Property

        Public ReadOnly Property AmountDeductedColumn() As System.Data.DataColumn
            Get
                Return m_dcAmountDeducted
            End Get
        End Property

        Public ReadOnly Property NewBalanceColumn() As System.Data.DataColumn
            Get
                Return m_dcNewBalance
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                ' Rows.Count includes rows marked Deleted until AcceptChanges removes them.
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrGiftCardLog
            Get
                ' Rows throws IndexOutOfRangeException for an index outside 0 to Count - 1, and
                ' DirectCast throws InvalidCastException for a row that is not a clsDrGiftCardLog.
                Return DirectCast(Me.Rows(index), clsDrGiftCardLog)
            End Get
        End Property

    End Class

#End Region

End Class
