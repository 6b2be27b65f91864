Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbSalesShiftPayments

    ''' <summary>
    ''' Update one specific record in table "SalesShiftPayments" in database.
    ''' </summary>
    ''' <param name="scConnection">Active <c>SqlConnection</c> containing transaction</param>
    ''' <param name="drRow"><c>DataRow</c> containing data to update to database</param>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Sub Update(scConnection As SqlConnection, drRow As clsDrSalesShiftPayments)
        ' The caller owns the connection: it must already be open, and it is neither opened nor
        ' closed here. The command has no transaction, so this overload can only run on a
        ' connection with no pending local transaction; SqlClient rejects such a command
        ' otherwise. The affected-row count is discarded, so a key pair that matches no record
        ' updates nothing and raises no error.
        Try
            'Create SQL statement
            Dim strSQL As String = "" _
                                   & "UPDATE [SalesShiftPayments] SET" _
                                   & " [fldSalesShiftPaymentAmount] = @fldSalesShiftPaymentAmount" _
                                   & ", [fldSalesShiftPaymentDiffrence] = @fldSalesShiftPaymentDiffrence" _
                                   & ", [fldSalesShiftCountedAmount] = @fldSalesShiftCountedAmount" _
                                   & ", [fldSalesShiftPaymentCollected] = @fldSalesShiftPaymentCollected" _
                                   & " WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            'Create SqlCommand
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'Set command behaviour
                scmCommand.CommandTimeout = 30

                'Add parameters
                scmCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
                scmCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
                ' Values are taken from the row as they are, so DBNull in the row writes NULL.
                ' Money holds about ±922 trillion with four decimal places. A larger value fails
                ' on execution and arrives wrapped below.
                scmCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = drRow(FieldNamefldSalesShiftPaymentAmount)
                scmCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = drRow(FieldNamefldSalesShiftPaymentDiffrence)
                scmCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = drRow(FieldNamefldSalesShiftCountedAmount)
                scmCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = drRow(FieldNamefldSalesShiftPaymentCollected)

                'Execute UPDATE query
                scmCommand.ExecuteNonQuery()
            End Using
        Catch exLogged As ThreadAbortException
            ' A ThreadAbortException is rethrown unchanged, so an aborting thread is not reported
            ' as a database error and keeps its own type for callers that test for it.
            Throw
        Catch exLogged As Exception
            ' Every other failure keeps its original exception as InnerException, and its message
            ' is prefixed with the method and table name.
            Throw New ApplicationException("clsDbSalesShiftPayments.Update: Error updating record in table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try
    End Sub

    ''' <summary>
    ''' Update one field in one specific record in table "SalesShiftPayments" in database.
    ''' </summary>
    ''' <param name="scConnection">Active <c>SqlConnection</c> containing transaction</param>
    ''' <param name="lngfldSalesShiftID">Value specifying which record to update</param>
    ''' <param name="lngfldPaymentID">Value specifying which record to update</param>
    ''' <param name="aspParams">List of field names and <c>SqlParameter</c> to update in database.</param>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Sub Update(scConnection As SqlConnection, lngfldSalesShiftID As Long, lngfldPaymentID As Long, ParamArray aspParams() As SqlParameter)
        ' Only the columns named by the parameters are written; all other columns keep their
        ' values. The connection rules of the row overload apply here too: it must be open and
        ' owned by the caller, and it must have no pending transaction.
        Try
            'Create SQL statement
            Dim lstFields As New List(Of String)
            ' An empty parameter list leaves nothing after SET. The statement then fails as a
            ' syntax error, and this arrives as an ApplicationException.
            For Each spParam As SqlParameter In aspParams
                ' Each parameter name is used twice, as the column name and as the placeholder.
                ' Without the '@', the right-hand side would be read as the column itself and
                ' assign the column to itself.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, "@fldSalesShiftCountedAmount" gives "[fldSalesShiftCountedAmount] =
                ' @fldSalesShiftCountedAmount". Only leading '@' characters are removed. To write
                ' NULL, the Value must be DBNull.Value, because a parameter whose Value is Nothing
                ' is not sent and the command fails.
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' The names @fldSalesShiftID and @fldPaymentID are taken by the key parameters added
            ' below. A SET parameter with either name would be declared twice and fail.
            Dim strSQL As String = "UPDATE [SalesShiftPayments] SET " & String.Join(", ", lstFields.ToArray) & " WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            'Create SqlCommand
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                'Set command behaviour
                scmCommand.CommandTimeout = 30

                'Add parameters
                scmCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                scmCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
                ' A SqlParameter can belong to only one command's collection. The objects passed
                ' in stay attached to this command, so callers must build new ones for each call.
                scmCommand.Parameters.AddRange(aspParams)

                'Execute UPDATE query
                scmCommand.ExecuteNonQuery()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Update: Error updating record in table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try
    End Sub

    ''' <summary>
    ''' Update one specific record in table "SalesShiftPayments" in database.
    ''' </summary>
    ''' <param name="scConnection">Active <c>SqlConnection</c> containing transaction</param>
    ''' <param name="stTransaction"><c>SqlTransaction</c> object, specifying rollback-context</param>
    ''' <param name="lngfldSalesShiftID">Value specifying which record to update</param>
    ''' <param name="lngfldPaymentID">Value specifying which record to update</param>
    ''' <param name="decfldSalesShiftPaymentAmount">Value to update in field <c>fldSalesShiftPaymentAmount</c> in database</param>
    ''' <param name="decfldSalesShiftPaymentDiffrence">Value to update in field <c>fldSalesShiftPaymentDiffrence</c> in database</param>
    ''' <param name="decfldSalesShiftCountedAmount">Value to update in field <c>fldSalesShiftCountedAmount</c> in database</param>
    ''' <param name="decfldSalesShiftPaymentCollected">Value to update in field <c>fldSalesShiftPaymentCollected</c> in database</param>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldSalesShiftID As Long, lngfldPaymentID As Long, decfldSalesShiftPaymentAmount As Decimal, decfldSalesShiftPaymentDiffrence As Decimal, decfldSalesShiftCountedAmount As Decimal?, decfldSalesShiftPaymentCollected As Decimal?)
        ' The command is enlisted in stTransaction. That transaction must belong to scConnection,
        ' and committing or rolling back is left to the caller. Amount and difference are
        ' required, while counted and collected may be left empty.
        Try
            'Create SQL statement
            Dim strSQL As String = "" _
                                   & "UPDATE [SalesShiftPayments] SET" _
                                   & " [fldSalesShiftPaymentAmount] = @fldSalesShiftPaymentAmount" _
                                   & ", [fldSalesShiftPaymentDiffrence] = @fldSalesShiftPaymentDiffrence" _
                                   & ", [fldSalesShiftCountedAmount] = @fldSalesShiftCountedAmount" _
                                   & ", [fldSalesShiftPaymentCollected] = @fldSalesShiftPaymentCollected" _
                                   & " WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            'Create SqlCommand
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Set command behaviour
                scmCommand.CommandTimeout = 30

                'Add parameters
                scmCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                scmCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
                scmCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = decfldSalesShiftPaymentAmount
                scmCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = decfldSalesShiftPaymentDiffrence
                ' A missing value is written as SQL NULL. Passing the empty Nullable itself would
                ' not send the parameter.
                If Not decfldSalesShiftCountedAmount.HasValue Then
                    scmCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = decfldSalesShiftCountedAmount.Value
                End If
                If Not decfldSalesShiftPaymentCollected.HasValue Then
                    scmCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = DBNull.Value
                Else
                    scmCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = decfldSalesShiftPaymentCollected.Value
                End If

                'Execute UPDATE query
                scmCommand.ExecuteNonQuery()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Update: Error updating record in table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try
    End Sub

    ''' <summary>
    ''' Update one specific record in table "SalesShiftPayments" in database.
    ''' </summary>
    ''' <param name="scConnection">Active <c>SqlConnection</c> containing transaction</param>
    ''' <param name="stTransaction"><c>SqlTransaction</c> object, specifying rollback-context</param>
    ''' <param name="drRow"><c>DataRow</c> containing data to update to database</param>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsDrSalesShiftPayments)
        ' This is the same as the row overload without a transaction, but enlisted in
        ' stTransaction. Nothing is committed here, so the change stays pending until the caller
        ' commits.
        Try
            'Create SQL statement
            Dim strSQL As String = "" _
                                   & "UPDATE [SalesShiftPayments] SET" _
                                   & " [fldSalesShiftPaymentAmount] = @fldSalesShiftPaymentAmount" _
                                   & ", [fldSalesShiftPaymentDiffrence] = @fldSalesShiftPaymentDiffrence" _
                                   & ", [fldSalesShiftCountedAmount] = @fldSalesShiftCountedAmount" _
                                   & ", [fldSalesShiftPaymentCollected] = @fldSalesShiftPaymentCollected" _
                                   & " WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            'Create SqlCommand
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Set command behaviour
                scmCommand.CommandTimeout = 30

                'Add parameters
                scmCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
                scmCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
                scmCommand.Parameters.Add("@fldSalesShiftPaymentAmount", SqlDbType.Money).Value = drRow(FieldNamefldSalesShiftPaymentAmount)
                scmCommand.Parameters.Add("@fldSalesShiftPaymentDiffrence", SqlDbType.Money).Value = drRow(FieldNamefldSalesShiftPaymentDiffrence)
                scmCommand.Parameters.Add("@fldSalesShiftCountedAmount", SqlDbType.Money).Value = drRow(FieldNamefldSalesShiftCountedAmount)
                scmCommand.Parameters.Add("@fldSalesShiftPaymentCollected", SqlDbType.Money).Value = drRow(FieldNamefldSalesShiftPaymentCollected)

                'Execute UPDATE query
                scmCommand.ExecuteNonQuery()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Update: Error updating record in table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try
    End Sub

    ''' <summary>
    ''' Update one field in one specific record in table "SalesShiftPayments" in database.
    ''' </summary>
    ''' <param name="scConnection">Active <c>SqlConnection</c> containing transaction</param>
    ''' <param name="stTransaction"><c>SqlTransaction</c> object, specifying rollback-context</param>
    ''' <param name="lngfldSalesShiftID">Value specifying which record to update</param>
    ''' <param name="lngfldPaymentID">Value specifying which record to update</param>
    ''' <param name="aspParams">List of field names and <c>SqlParameter</c> to update in database.</param>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Sub Update(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldSalesShiftID As Long, lngfldPaymentID As Long, ParamArray aspParams() As SqlParameter)
        ' This is the same as the column-list overload without a transaction, but enlisted in
        ' stTransaction. The same rules apply: the list must not be empty, every name needs a
        ' leading '@', the key names are reserved, and the parameter objects must be new for each
        ' call.
        Try
            'Create SQL statement
            Dim lstFields As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            Dim strSQL As String = "UPDATE [SalesShiftPayments] SET " & String.Join(", ", lstFields.ToArray) & " WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            'Create SqlCommand
            Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                'Set command behaviour
                scmCommand.CommandTimeout = 30

                'Add parameters
                scmCommand.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                scmCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
                ' Like the non-transaction overload, the passed parameters become attached to this
                ' command and cannot be added to another one.
                scmCommand.Parameters.AddRange(aspParams)

                'Execute UPDATE query
                scmCommand.ExecuteNonQuery()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.Update: Error updating record in table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try
    End Sub

    ''' <summary>
    ''' Collect data from the database, placing data in a <c>DataRow</c>
    ''' </summary>
    ''' <returns><c>DataRow</c> object containing requested data.</returns>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Function GetDataRow() As clsDrSalesShiftPayments
        ' Nothing is returned when the table is empty.
        Dim drData As clsDrSalesShiftPayments = Nothing
        Try
            'Create SQL statement
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

            'Create connection
            Using scData As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open database connection
                scData.Open()

                'Create DataCommand
                Using scmData As New SqlClient.SqlCommand(strSQL, scData)
                    'Set command behaviour
                    scmData.CommandTimeout = 30

                    'Create DataAdapter
                    Using sdaData As New SqlClient.SqlDataAdapter(scmData)
                        'Create DataTable
                        Using dtData As New clsDtSalesShiftPayments()
                            'Retrieve data in DataAdapter, placing in DataTable
                            sdaData.Fill(dtData)

                            'Get data from DataTable into DataRow
                            If dtData.Rows.Count > 0 Then
                                ' The SELECT has no WHERE or ORDER BY, so which record comes first
                                ' is not defined. Repeated calls may return different rows.
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                'Close database connection
                scData.Close()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataRow: Error retrieving data from table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try

        ' The error path always throws, so Nothing here only means that no row was found.
        Return drData
    End Function

    ''' <summary>
    ''' Collect data from the database, placing data in a <c>DataRow</c>
    ''' </summary>
    ''' <param name="aspParams">List of field names and <c>SqlParameter</c> to use for filtering.</param>
    ''' <returns><c>DataRow</c> object containing requested data.</returns>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrSalesShiftPayments
        ' This returns Nothing when no record matches. With several matches, only the first is
        ' returned, and their order is not defined.
        Dim drData As clsDrSalesShiftPayments = Nothing
        Try
            'Create SQL statement
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim removes '@' from both ends, unlike the TrimStart used by Update. A name
                ' must still start with '@' to pass the check above.
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                ' All conditions are joined with AND, so a row must match every parameter. With no
                ' parameters there is no WHERE, and the first row of the whole table is returned.
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            'Create connection
            Using scData As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open database connection
                scData.Open()

                'Create DataCommand
                Using scmData As New SqlClient.SqlCommand(strSQL, scData)
                    'Set command behaviour
                    scmData.CommandTimeout = 30
                    ' These parameter objects become attached to this command and cannot be reused
                    ' in another call.
                    scmData.Parameters.AddRange(aspParams)

                    'Create DataAdapter
                    Using sdaData As New SqlClient.SqlDataAdapter(scmData)
                        'Create DataTable
                        Using dtData As New clsDtSalesShiftPayments()
                            'Retrieve data in DataAdapter, placing in DataTable
                            sdaData.Fill(dtData)

                            'Get data from DataTable into DataRow
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                'Close database connection
                scData.Close()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataRow: Error retrieving data from table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Collect data from the database, placing data in a <c>DataRow</c>
    ''' </summary>
    ''' <param name="aspParams">List of field names and <c>SqlParameter</c> to use for filtering.</param>
    ''' <returns><c>DataRow</c> object containing requested data.</returns>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrSalesShiftPayments
        ' The error messages here name GetDataRow, so a failure from this method reads the same as
        ' one from GetDataRow.
        Dim drData As clsDrSalesShiftPayments = Nothing
        Try
            'Create SQL statement
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice between LIKE and = depends on the runtime type of Value, not on its
                ' SqlDbType. For example, a String value "10%" matches anything starting with
                ' "10", while a DBNull or numeric value uses =. A string without % or _ acts as an
                ' equality test.
                If TypeOf spParam.Value Is String Then
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' An equality test against a DBNull value never matches under the default
                    ' ANSI_NULLS setting, so it filters out every row instead of finding NULLs.
                    lstFields.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            'Create connection
            Using scData As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open database connection
                scData.Open()

                'Create DataCommand
                Using scmData As New SqlClient.SqlCommand(strSQL, scData)
                    'Set command behaviour
                    scmData.CommandTimeout = 30
                    scmData.Parameters.AddRange(aspParams)

                    'Create DataAdapter
                    Using sdaData As New SqlClient.SqlDataAdapter(scmData)
                        'Create DataTable
                        Using dtData As New clsDtSalesShiftPayments()
                            'Retrieve data in DataAdapter, placing in DataTable
                            sdaData.Fill(dtData)

                            'Get data from DataTable into DataRow
                            If dtData.Rows.Count > 0 Then
                                ' Only the first match is kept. Since there is no ORDER BY, a
                                ' loose pattern can return any of several matching rows.
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                'Close database connection
                scData.Close()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataRow: Error retrieving data from table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Collect data from the database, placing data in a <c>DataRow</c>
    ''' </summary>
    ''' <param name="lngfldSalesShiftID">Value used for selecting which record to retrieve.</param>
    ''' <param name="lngfldPaymentID">Value used for selecting which record to retrieve.</param>
    ''' <returns><c>DataRow</c> object containing requested data.</returns>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Function GetDataRow(lngfldSalesShiftID As Long, lngfldPaymentID As Long) As clsDrSalesShiftPayments
        ' This returns Nothing when no record has this key pair, and the first row found if more
        ' than one does.
        Dim drData As clsDrSalesShiftPayments = Nothing
        Try
            'Create SQL statement
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] WHERE [fldSalesShiftID] = @fldSalesShiftID AND [fldPaymentID] = @fldPaymentID"

            'Create connection
            Using scData As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open database connection
                scData.Open()

                'Create DataCommand
                Using scmData As New SqlClient.SqlCommand(strSQL, scData)
                    'Set command behaviour
                    scmData.CommandTimeout = 30

                    'Add parameters
                    scmData.Parameters.AddWithValue("@fldSalesShiftID", lngfldSalesShiftID)
                    ' AddWithValue infers BigInt from the Long arguments, matching the explicit
                    ' types used by Update.
                    scmData.Parameters.AddWithValue("@fldPaymentID", lngfldPaymentID)

                    'Create DataAdapter
                    Using sdaData As New SqlClient.SqlDataAdapter(scmData)
                        'Create DataTable
                        Using dtData As New clsDtSalesShiftPayments()
                            'Retrieve data in DataAdapter, placing in DataTable
                            sdaData.Fill(dtData)

                            'Get data from DataTable into DataRow
                            If dtData.Rows.Count > 0 Then
                                drData = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using

                'Close database connection
                scData.Close()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataRow: Error retrieving data from table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try

        Return drData
    End Function

    ''' <summary>
    ''' Collect data from the database, placing data in a <c>DataTable</c>
    ''' </summary>
    ''' <returns><c>DataTable</c> object containing requested data.</returns>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Function GetDataTable() As clsDtSalesShiftPayments
        ' The returned table is not disposed here and belongs to the caller.
        Dim dtData As clsDtSalesShiftPayments = Nothing
        Try
            'Create SQL statement
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"

            'Create connection
            Using scData As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open database connection
                scData.Open()

                'Create DataCommand
                Using scmData As New SqlClient.SqlCommand(strSQL, scData)
                    'Set command behaviour
                    scmData.CommandTimeout = 30

                    'Create DataAdapter
                    Using sdaData As New SqlClient.SqlDataAdapter(scmData)
                        'Create DataTable
                        dtData = New clsDtSalesShiftPayments()

                        'Retrieve data from database, placing in DataTable
                        sdaData.Fill(dtData)
                    End Using
                End Using

                'Close database connection
                scData.Close()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try

        ' This is never Nothing: an empty result gives an empty table, and failures throw.
        Return dtData
    End Function

    ''' <summary>
    ''' Collect data from the database, placing data in a <c>DataTable</c>
    ''' </summary>
    ''' <param name="strOrderBy">Value for setting the table sort order.</param>
    ''' <returns><c>DataTable</c> object containing requested data.</returns>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtSalesShiftPayments
        ' strOrderBy goes into the statement text as it stands, so it must be a valid ORDER BY
        ' list, such as "[fldPaymentID] DESC". An empty value leaves the rows unsorted, and an
        ' invalid value fails as a syntax error.
        Dim dtData As clsDtSalesShiftPayments = Nothing
        Try
            'Create SQL statement
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments] ORDER BY " & OrderByTerm(strOrderBy)

            'Create connection
            Using scData As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open database connection
                scData.Open()

                'Create DataCommand
                Using scmData As New SqlClient.SqlCommand(strSQL, scData)
                    'Set command behaviour
                    scmData.CommandTimeout = 30

                    'Create DataAdapter
                    Using sdaData As New SqlClient.SqlDataAdapter(scmData)
                        'Create DataTable
                        dtData = New clsDtSalesShiftPayments()

                        'Retrieve data from database, placing in DataTable
                        sdaData.Fill(dtData)
                    End Using
                End Using

                'Close database connection
                scData.Close()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Collect data from the database, placing data in a <c>DataTable</c>
    ''' </summary>
    ''' <param name="aspParams">List of field names and <c>SqlParameter</c> to use for filtering.</param>
    ''' <returns><c>DataTable</c> object containing requested data.</returns>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDtSalesShiftPayments
        ' The filter rules are the same as for GetDataRow: each name needs a leading '@', all
        ' conditions are joined with AND, and an empty list returns the whole table. This is never
        ' Nothing; no match gives an empty table.
        Dim dtData As clsDtSalesShiftPayments = Nothing
        Try
            'Create SQL statement
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & Join(lstFields.ToArray, " AND ")
            End If

            'Create connection
            Using scData As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open database connection
                scData.Open()

                'Create DataCommand
                Using scmData As New SqlClient.SqlCommand(strSQL, scData)
                    'Set command behaviour
                    scmData.CommandTimeout = 30
                    ' These parameter objects become attached to this command and cannot be reused
                    ' in another call.
                    scmData.Parameters.AddRange(aspParams)

                    'Create DataAdapter
                    Using sdaData As New SqlClient.SqlDataAdapter(scmData)
                        'Create DataTable
                        dtData = New clsDtSalesShiftPayments()

                        'Retrieve data from database, placing in DataTable
                        sdaData.Fill(dtData)
                    End Using
                End Using

                'Close database connection
                scData.Close()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Collect data from the database, placing data in a <c>DataTable</c>
    ''' </summary>
    ''' <param name="strOrderBy">Value for setting the table sort order.</param>
    ''' <param name="aspParams">List of field names and <c>SqlParameter</c> to use for filtering.</param>
    ''' <returns><c>DataTable</c> object containing requested data.</returns>
    ''' <remarks>
    ''' History:
    ''' 	[11/20/2013]	Created
    ''' </remarks>
    Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtSalesShiftPayments
        ' The filter rules are the same as for GetDataTable, and the sort text is used as given,
        ' as in the other GetDataTableSort.
        Dim dtData As clsDtSalesShiftPayments = Nothing
        Try
            'Create SQL statement
            Dim lstFields As New List(Of String)
            Dim strSQL As String = "SELECT [fldSalesShiftID], [fldPaymentID], [fldSalesShiftPaymentAmount], [fldSalesShiftPaymentDiffrence], [fldSalesShiftCountedAmount], [fldSalesShiftPaymentCollected] FROM [SalesShiftPayments]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            If lstFields.Count > 0 Then
                strSQL &= " WHERE " & String.Join(" AND ", lstFields.ToArray)
            End If
            ' ORDER BY must come after the optional WHERE clause. strOrderBy is not checked, and an
            ' empty string leaves the rows unsorted.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            'Create connection
            Using scData As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                'Open database connection
                scData.Open()

                'Create DataCommand
                Using scmData As New SqlClient.SqlCommand(strSQL, scData)
                    'Set command behaviour
                    scmData.CommandTimeout = 30
                    ' These parameter objects become attached to this command and cannot be reused
                    ' in another call.
                    scmData.Parameters.AddRange(aspParams)

                    'Create DataAdapter
                    Using sdaData As New SqlClient.SqlDataAdapter(scmData)
                        'Create DataTable
                        dtData = New clsDtSalesShiftPayments()

                        'Retrieve data from database, placing in DataTable
                        sdaData.Fill(dtData)
                    End Using
                End Using

                'Close database connection
                scData.Close()
            End Using
        Catch exLogged As ThreadAbortException
            Throw
        Catch exLogged As Exception
            Throw New ApplicationException("clsDbSalesShiftPayments.GetDataTable: Error retrieving data from table ""SalesShiftPayments"": " & exLogged.Message, exLogged)
        End Try

        Return dtData
    End Function

End Class
