' Reads and updates rows of the GoodsReceived table for clsDbGoodsReceived, keying updates and
' single-row lookups on fldGoodsReceivedID. The Update overloads run on a connection and an
' optional transaction that the caller supplies and owns, so they can share a transaction with the
' caller's other writes. The read methods open and close their own connection from
' modGlobals.Connection.PcsConnectionString. Several overloads build SET or WHERE text from the
' names of caller-supplied SqlParameter objects, so each name must be '@' plus a real column name,
' and the same objects are then bound to the command. Sort text passes through BuildOrderByClause,
' which admits only known columns and ASC or DESC. Each Update and Get method rethrows
' ThreadAbortException as is and wraps any other failure in an ApplicationException that names the
' method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGoodsReceived

#Region " Field Name Constants "

#End Region

#Region " Methods (UPDATE) "

    ''' <summary>
    ''' Updates a record in the database.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A connection to the database server.  Should be open.
    ''' </param>
    ''' <param name="stTransaction">
    ''' The transaction object on which the update takes place,
    ''' or NULL to perform the update outside of a transaction.
    ''' </param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal lngfldGoodsReceivedID As Int64, _
                             ByVal dtfldGoodsReceivedDate As Date, _
                             ByVal shtfldOperatorCode As Int16, _
                             ByVal strfldGoodsReceivedNote As String, _
                             ByVal strfldGoodsReceivedSupplierName As String, _
                             ByVal strfldGoodsReceivedOrderNo As String, _
                             ByVal blnfldGoodsReceivedProcessed As Nullable(Of Boolean))
        ' The ThreadAbortException catch comes first so that a thread abort passes through
        ' unwrapped. Every other error, including a SqlException from the server, is rethrown as
        ' ApplicationException with the original kept as InnerException.
        Try
            ' All six non-key columns are overwritten on every call, so a caller changing one
            ' field must pass the current values for the rest. A missing ID updates nothing and
            ' raises no error, since the affected-row count from ExecuteNonQuery is ignored.
            Dim strSQL As String _
             = "UPDATE [GoodsReceived] SET " _
             & "[fldGoodsReceivedDate] = @fldGoodsReceivedDate, " _
             & "[fldOperatorCode] = @fldOperatorCode, " _
             & "[fldGoodsReceivedNote] = @fldGoodsReceivedNote, " _
             & "[fldGoodsReceivedSupplierName] = @fldGoodsReceivedSupplierName, " _
             & "[fldGoodsReceivedOrderNo] = @fldGoodsReceivedOrderNo, " _
             & "[fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed " _
             & "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"
            ' Passing Nothing as stTransaction runs the statement outside a transaction. If the
            ' connection already has an open local transaction, SqlClient requires the command to
            ' be given it, so callers inside a transaction must pass it here. This method neither
            ' opens nor closes the connection.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Timeout is in seconds.
                cmdToExecute.CommandTimeout = 30
                ' Each parameter's SqlDbType is set explicitly rather than inferred, so the server
                ' receives BigInt, DateTime, SmallInt, VarChar and Bit values.
                cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                cmdToExecute.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = dtfldGoodsReceivedDate
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdToExecute.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = strfldGoodsReceivedNote
                ' Nothing is turned into DBNull.Value so the column is written as SQL NULL. An
                ' empty string is not Nothing and is stored as an empty string.
                If strfldGoodsReceivedSupplierName Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = strfldGoodsReceivedSupplierName
                End If
                If strfldGoodsReceivedOrderNo Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = strfldGoodsReceivedOrderNo
                End If
                ' A Nullable(Of Boolean) with no value compares as Nothing here and writes NULL.
                ' True or False are written as 1 or 0 in the Bit column.
                If blnfldGoodsReceivedProcessed Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedProcessed
                End If
                cmdToExecute.ExecuteNonQuery()
            End Using 'cmdToExecute
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            ' The message prefix names this method and the table and repeats Ex.Message. Ex is
            ' kept as InnerException, so callers catching ApplicationException can still reach the
            ' SqlException details.
            Throw New System.ApplicationException("clsDbGoodsReceived.Update: Error updating record in table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Sub


    ''' <summary>
    ''' Updates a record in the database.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A connection to the database server.  Should be open.
    ''' </param>
    ''' <param name="stTransaction">
    ''' The transaction object on which the update takes place,
    ''' or NULL to perform the update outside of a transaction.
    ''' </param>
    ''' <param name="drRow">
    ''' A data row object with the values to update.
    ''' </param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal drRow As clsDbGoodsReceived.clsDrGoodsReceived)
        Try
            ' This is the same statement as the field-by-field overload, but the values come from
            ' the typed row, so the row's fldGoodsReceivedID chooses the record to overwrite.
            Dim strSQL As String _
             = "UPDATE [GoodsReceived] SET " _
             & "[fldGoodsReceivedDate] = @fldGoodsReceivedDate, " _
             & "[fldOperatorCode] = @fldOperatorCode, " _
             & "[fldGoodsReceivedNote] = @fldGoodsReceivedNote, " _
             & "[fldGoodsReceivedSupplierName] = @fldGoodsReceivedSupplierName, " _
             & "[fldGoodsReceivedOrderNo] = @fldGoodsReceivedOrderNo, " _
             & "[fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed " _
             & "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"
            ' Connection and transaction handling are as in the field-by-field overload: the
            ' caller's connection must already be open.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' Row items go into the parameters as objects, so a DBNull in any row column is
                ' written as NULL without explicit Nothing checks. Items are looked up by the
                ' FieldName constants, so those must match the row's column names. A drRow of
                ' Nothing fails here with NullReferenceException, which the Catch wraps.
                cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedID)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedDate", SqlDbType.DateTime).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedDate)
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldOperatorCode)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedNote", SqlDbType.VarChar).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedNote)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedSupplierName", SqlDbType.VarChar).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedSupplierName)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedOrderNo", SqlDbType.VarChar).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedOrderNo)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedProcessed", SqlDbType.Bit).Value = drRow.Item(clsDbGoodsReceived.FieldNamefldGoodsReceivedProcessed)
                cmdToExecute.ExecuteNonQuery()
            End Using 'cmdToExecute
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Update: Error updating record in table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the database.
    ''' </summary>
    ''' <param name="scConnection">
    ''' A connection to the database server.  Should be open.
    ''' </param>
    ''' <param name="stTransaction">
    ''' The transaction object on which the update takes place,
    ''' or NULL to perform the update outside of a transaction.
    ''' </param>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal lngfldGoodsReceivedID As Int64, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim lstColumnUpdates As New List(Of String)
        Try
            ' Each parameter's name doubles as its column name. For example, @fldOperatorCode
            ' becomes [fldOperatorCode] = @fldOperatorCode. Only columns given a parameter are
            ' changed, and all others keep their stored values.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' This check throws inside the Try, so the caller sees it wrapped by the generic
                ' Catch with the Update prefix added. Names are not checked against the table, so
                ' an unknown column is reported by the server.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart strips every leading '@', so '@@x' would produce [x] = @@x.
                lstColumnUpdates.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam

            ' With @fldOperatorCode and @fldGoodsReceivedProcessed this gives UPDATE
            ' [GoodsReceived] SET [fldOperatorCode] = @fldOperatorCode,
            ' [fldGoodsReceivedProcessed] = @fldGoodsReceivedProcessed WHERE [fldGoodsReceivedID]
            ' = @fldGoodsReceivedID. With no parameters the SET list is empty, the server rejects
            ' the statement, and the error comes back wrapped.
            strSQL = "UPDATE [GoodsReceived] SET " & String.Join(", ", lstColumnUpdates.ToArray) & " WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"

            ' Like the other Update overloads, this runs on the caller's connection and
            ' transaction and does not open or close the connection.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                ' The key parameter is added here under its fixed name, so aspParams must not also
                ' carry @fldGoodsReceivedID; otherwise the command would hold that name twice.
                cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                ' The caller's own SqlParameter objects are attached to this command, with
                ' whatever type and value the caller set on them.
                cmdToExecute.Parameters.AddRange(aspParams)
                cmdToExecute.ExecuteNonQuery()
            End Using 'cmdToExecute
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.Update: Error updating record in table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Sub

#End Region 'Methods

#Region " Methods (SELECT) "

    ''' <summary>
    ''' Retrieve a single record as data row object.
    ''' </summary>
    ''' <returns>A data row object.</returns>
    ''' <remarks>Returns NULL if no record is found.</remarks>
    Friend Shared Function GetDataRow() As clsDbGoodsReceived.clsDrGoodsReceived
        ' This stays Nothing unless the query returns at least one row, so an empty table gives
        ' the caller Nothing.
        Dim drReturn As clsDbGoodsReceived.clsDrGoodsReceived = Nothing
        Try
            ' There is no WHERE or ORDER BY, so the whole table is read and the row returned is
            ' whichever one the server sends first. SQL gives no order guarantee without ORDER BY.
            Dim strSQL As String _
             = "SELECT " _
                & "[fldGoodsReceivedID], " _
                & "[fldGoodsReceivedDate], " _
                & "[fldOperatorCode], " _
                & "[fldGoodsReceivedNote], " _
                & "[fldGoodsReceivedSupplierName], " _
                & "[fldGoodsReceivedOrderNo], " _
                & "[fldGoodsReceivedProcessed] " _
             & "FROM [GoodsReceived]"
            ' Unlike Update, each read opens its own connection from the global connection string
            ' and closes it before returning, so reads never join a caller's transaction.
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtDataTable As clsDbGoodsReceived.clsDtGoodsReceived = New clsDbGoodsReceived.clsDtGoodsReceived
                            ' Fill loads every row of the result into memory, even though only the
                            ' first is kept.
                            daAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                ' The cast requires clsDtGoodsReceived to create
                                ' clsDrGoodsReceived rows. The row is returned even though its
                                ' table is disposed when the Using block ends.
                                drReturn = CType(dtDataTable.Rows(0), clsDbGoodsReceived.clsDrGoodsReceived)
                            End If
                        End Using 'dtDataTable
                    End Using 'daAdapter
                End Using 'cmdToExecute
                cnConnection.Close()
            End Using 'cnConnection
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
        ' This line is reached only when nothing was thrown; an exception leaves through the Catch
        ' instead.
        Return drReturn
    End Function

    ''' <summary>
    ''' Retrieve a single record as data row object.
    ''' </summary>
    ''' <returns>A data row object.</returns>
    ''' <remarks>Returns NULL if no record is found.</remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGoodsReceived.clsDrGoodsReceived
        Dim drReturn As clsDbGoodsReceived.clsDrGoodsReceived = Nothing
        Try
            Dim strSQL As String
            ' Collects the WHERE conditions, one per parameter.
            Dim lstColumnUpdates As New List(Of String)
            strSQL = "SELECT " _
                    & "[fldGoodsReceivedID], " _
                    & "[fldGoodsReceivedDate], " _
                    & "[fldOperatorCode], " _
                    & "[fldGoodsReceivedNote], " _
                    & "[fldGoodsReceivedSupplierName], " _
                    & "[fldGoodsReceivedOrderNo], " _
                    & "[fldGoodsReceivedProcessed] " _
                  & "FROM [GoodsReceived]"
            ' Each parameter becomes an equality test on the column named by its parameter name.
            ' For example, @fldOperatorCode with value 7 yields [fldOperatorCode] =
            ' @fldOperatorCode. A parameter whose value is DBNull compares with = NULL, which
            ' matches no row under the default ANSI_NULLS setting.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends of the name, unlike the TrimStart used by
                ' Update; only the start is checked above.
                lstColumnUpdates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' With no parameters no WHERE is added, so this behaves like the parameterless
            ' GetDataRow and returns whichever row comes first.
            If lstColumnUpdates.Count > 0 Then
                ' Conditions are combined with AND, so a row must satisfy all of them. Join here
                ' is the Visual Basic runtime function taking the array and separator.
                strSQL &= " WHERE " & Join(lstColumnUpdates.ToArray, " AND ")
            End If
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' This binds the same objects whose names built the WHERE text, so each
                    ' placeholder in the statement has a value.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtDataTable As clsDbGoodsReceived.clsDtGoodsReceived = New clsDbGoodsReceived.clsDtGoodsReceived
                            daAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                drReturn = CType(dtDataTable.Rows(0), clsDbGoodsReceived.clsDrGoodsReceived)
                            End If
                        End Using 'dtDataTable
                    End Using 'daAdapter
                End Using 'cmdToExecute
                cnConnection.Close()
            End Using 'cnConnection
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Retrieve a single record as data row object.
    ''' </summary>
    ''' <returns>A data row object.</returns>
    ''' <remarks>Returns NULL if no record is found.</remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGoodsReceived.clsDrGoodsReceived
        Dim drReturn As clsDbGoodsReceived.clsDrGoodsReceived = Nothing
        Try
            Dim strSQL As String
            Dim lstColumnUpdates As New List(Of String)
            strSQL = "SELECT " _
                    & "[fldGoodsReceivedID], " _
                    & "[fldGoodsReceivedDate], " _
                    & "[fldOperatorCode], " _
                    & "[fldGoodsReceivedNote], " _
                    & "[fldGoodsReceivedSupplierName], " _
                    & "[fldGoodsReceivedOrderNo], " _
                    & "[fldGoodsReceivedProcessed] " _
                  & "FROM [GoodsReceived]"
            ' The operator is chosen from the runtime type of each parameter's Value, not from its
            ' SqlDbType.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' A String value gives a LIKE test, so the caller supplies the wildcards. 'ABC%'
                ' matches values starting with ABC, while 'ABC' alone matches only that text. Any
                ' other value, including DBNull, gives an equality test.
                If TypeOf spParam.Value Is String Then
                    lstColumnUpdates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstColumnUpdates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstColumnUpdates.Count > 0 Then
                ' Conditions are joined with AND. For example, a supplier-name parameter of
                ' '%Steel%' and a processed parameter of False give [fldGoodsReceivedSupplierName]
                ' LIKE @fldGoodsReceivedSupplierName AND [fldGoodsReceivedProcessed] =
                ' @fldGoodsReceivedProcessed.
                strSQL &= " WHERE " & Join(lstColumnUpdates.ToArray, " AND ")
            End If
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtDataTable As clsDbGoodsReceived.clsDtGoodsReceived = New clsDbGoodsReceived.clsDtGoodsReceived
                            daAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                ' Only the first matching row is returned. With several matches
                                ' and no ORDER BY, which one comes back is not defined.
                                drReturn = CType(dtDataTable.Rows(0), clsDbGoodsReceived.clsDrGoodsReceived)
                            End If
                        End Using 'dtDataTable
                    End Using 'daAdapter
                End Using 'cmdToExecute
                cnConnection.Close()
            End Using 'cnConnection
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Retrieve a single row of data as a row object.
    ''' </summary>
    ''' <param name="lngfldGoodsReceivedID">
    ''' Used in WHERE clause in SELECT statement.
    ''' </param>
    ''' <returns>A row object.</returns>
    ''' <remarks>Returns NULL if no record is found.</remarks>
    Friend Shared Function GetDataRow(ByVal lngfldGoodsReceivedID As Int64) As clsDbGoodsReceived.clsDrGoodsReceived
        Dim drReturn As clsDbGoodsReceived.clsDrGoodsReceived = Nothing
        Try
            ' Filters on fldGoodsReceivedID; Nothing comes back when no row has this ID.
            Dim strSQL As String _
             = "SELECT " _
                & "[fldGoodsReceivedID], " _
                & "[fldGoodsReceivedDate], " _
                & "[fldOperatorCode], " _
                & "[fldGoodsReceivedNote], " _
                & "[fldGoodsReceivedSupplierName], " _
                & "[fldGoodsReceivedOrderNo], " _
                & "[fldGoodsReceivedProcessed] " _
             & "FROM [GoodsReceived] " _
             & "WHERE [fldGoodsReceivedID] = @fldGoodsReceivedID"
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' AddWithValue infers the parameter type from the Int64 argument, which maps
                    ' to BigInt.
                    cmdToExecute.Parameters.AddWithValue("@fldGoodsReceivedID", lngfldGoodsReceivedID)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        Using dtDataTable As clsDbGoodsReceived.clsDtGoodsReceived = New clsDbGoodsReceived.clsDtGoodsReceived
                            daAdapter.Fill(dtDataTable)
                            If dtDataTable.Rows.Count > 0 Then
                                drReturn = CType(dtDataTable.Rows(0), clsDbGoodsReceived.clsDrGoodsReceived)
                            End If
                        End Using 'dtDataTable
                    End Using 'daAdapter
                End Using 'cmdToExecute
                cnConnection.Close()
            End Using 'cnConnection
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataRow: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
        Return drReturn
    End Function

    ''' <summary>
    ''' Retrieve all records in the database table as a data table object.
    ''' </summary>
    ''' <returns>A data table object.</returns>
    Friend Shared Function GetDataTable() As clsDbGoodsReceived.clsDtGoodsReceived
        Try
            ' Reads every row, with no filter and no ordering.
            Dim strSQL As String _
             = "SELECT " _
                & "[fldGoodsReceivedID], " _
                & "[fldGoodsReceivedDate], " _
                & "[fldOperatorCode], " _
                & "[fldGoodsReceivedNote], " _
                & "[fldGoodsReceivedSupplierName], " _
                & "[fldGoodsReceivedOrderNo], " _
                & "[fldGoodsReceivedProcessed] " _
             & "FROM [GoodsReceived]"
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        ' The table is not wrapped in Using because it is handed to the caller,
                        ' who then owns it and is responsible for disposing it.
                        Dim dtDataTable As New clsDbGoodsReceived.clsDtGoodsReceived
                        daAdapter.Fill(dtDataTable)
                        ' Assigning to the function name sets the return value, and the enclosing
                        ' Using blocks still dispose the adapter, command and connection on the
                        ' way out.
                        GetDataTable = dtDataTable
                    End Using 'daAdapter
                End Using 'cmdToExecute
                cnConnection.Close()
            End Using 'cnConnection
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the ORDER BY column list from a comma separated list of
    ''' column names, each optionally followed by ASC or DESC.
    ''' </summary>
    Private Shared Function BuildOrderByClause(ByVal strOrderBy As String) As String
        ' These are the allowed sort columns. Only names taken from this array reach the SQL,
        ' which is why the clause can be built by concatenation; SQL parameters cannot stand for
        ' column names.
        Dim astrColumns() As String = {FieldNamefldGoodsReceivedID, FieldNamefldGoodsReceivedDate, FieldNamefldOperatorCode, _
                                       FieldNamefldGoodsReceivedNote, FieldNamefldGoodsReceivedSupplierName, _
                                       FieldNamefldGoodsReceivedOrderNo, FieldNamefldGoodsReceivedProcessed}
        Dim lstTerms As New List(Of String)
        ' Each comma-separated term is handled on its own. An empty term, from '' or from a
        ' trailing comma as in 'fldOperatorCode,', has no parts and is rejected below. A
        ' strOrderBy of Nothing fails on Split with NullReferenceException.
        For Each strTerm As String In strOrderBy.Split(","c)
            ' Splitting on spaces, tabs and line breaks, with empty entries removed, lets
            ' 'fldOperatorCode   DESC' yield exactly two parts.
            Dim astrParts() As String = strTerm.Trim().Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            ' A term must be a column alone or a column followed by one direction word. A third
            ' word, as in 'fldOperatorCode DESC x', throws.
            If astrParts.Length < 1 OrElse astrParts.Length > 2 Then Throw New System.ApplicationException("Invalid sort expression: " & strOrderBy)
            Dim strColumn As String = astrParts(0)
            ' One pair of enclosing brackets is accepted and removed. '[]' alone is left as it is
            ' and then fails the column lookup.
            If strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") AndAlso strColumn.Length > 2 Then
                strColumn = strColumn.Substring(1, strColumn.Length - 2)
            End If
            ' The match ignores case, but strMatch takes its spelling from the array, so
            ' 'FLDOPERATORCODE' is emitted as [fldOperatorCode].
            Dim strMatch As String = Array.Find(astrColumns, Function(s As String) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase))
            If strMatch Is Nothing Then Throw New System.ApplicationException("Invalid sort column: " & astrParts(0))
            Dim strTermSql As String = "[" & strMatch & "]"
            ' Without a direction word nothing is appended, and the server's ascending default
            ' applies.
            If astrParts.Length = 2 Then
                If String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) Then
                    strTermSql &= " ASC"
                ElseIf String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase) Then
                    strTermSql &= " DESC"
                Else
                    Throw New System.ApplicationException("Invalid sort direction: " & astrParts(1))
                End If
            End If
            lstTerms.Add(strTermSql)
        Next strTerm
        ' Example: 'fldGoodsReceivedDate desc, [fldOperatorCode]' returns '[fldGoodsReceivedDate]
        ' DESC, [fldOperatorCode]'.
        Return String.Join(", ", lstTerms.ToArray)
    End Function

    ''' <summary>
    ''' Retrieve all records in the database table as a data table object.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' Used in ORDER BY clause in SELECT statement.
    ''' </param>
    ''' <returns>A data table object.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbGoodsReceived.clsDtGoodsReceived
        Try
            ' BuildOrderByClause runs while this string is built, inside the Try. An invalid sort
            ' expression therefore reaches the caller as ApplicationException with the
            ' GetDataTable prefix, and no query is sent.
            Dim strSQL As String _
             = "SELECT " _
                & "[fldGoodsReceivedID], " _
                & "[fldGoodsReceivedDate], " _
                & "[fldOperatorCode], " _
                & "[fldGoodsReceivedNote], " _
                & "[fldGoodsReceivedSupplierName], " _
                & "[fldGoodsReceivedOrderNo], " _
                & "[fldGoodsReceivedProcessed] " _
             & "FROM [GoodsReceived] ORDER BY " & BuildOrderByClause(strOrderBy)
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        ' The caller owns the returned table.
                        Dim dtDataTable As New clsDbGoodsReceived.clsDtGoodsReceived
                        daAdapter.Fill(dtDataTable)
                        GetDataTableSort = dtDataTable
                    End Using 'daAdapter
                End Using 'cmdToExecute
                cnConnection.Close()
            End Using 'cnConnection
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve selected records as a data table object.
    ''' </summary>
    ''' <param name="aspParams">
    ''' Used in generating the WHERE clause in the SELECT statement.
    ''' </param>
    ''' <returns>A data table object.</returns>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGoodsReceived.clsDtGoodsReceived
        Try
            Dim strSQL As String
            Dim lstColumnUpdates As New List(Of String)
            strSQL = "SELECT " _
                    & "[fldGoodsReceivedID], " _
                    & "[fldGoodsReceivedDate], " _
                    & "[fldOperatorCode], " _
                    & "[fldGoodsReceivedNote], " _
                    & "[fldGoodsReceivedSupplierName], " _
                    & "[fldGoodsReceivedOrderNo], " _
                    & "[fldGoodsReceivedProcessed] " _
                  & "FROM [GoodsReceived]"
            ' Builds the same equality-only WHERE as GetDataRow with parameters, but every
            ' matching row is returned rather than the first.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstColumnUpdates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            ' With no parameters the whole table is returned, as in the parameterless
            ' GetDataTable.
            If lstColumnUpdates.Count > 0 Then
                strSQL &= " WHERE " & Join(lstColumnUpdates.ToArray, " AND ")
            End If
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        ' The caller owns the returned table.
                        Dim dtDataTable As New clsDbGoodsReceived.clsDtGoodsReceived
                        daAdapter.Fill(dtDataTable)
                        GetDataTable = dtDataTable
                    End Using 'daAdapter
                End Using 'cmdToExecute
                cnConnection.Close()
            End Using 'cnConnection
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve selected records as a data table object.
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' Used in ORDER BY clause in SELECT statement.
    ''' </param>
    ''' <param name="aspParams">
    ''' Used in generating the WHERE clause in the SELECT statement.
    ''' </param>
    ''' <returns>A data table object.</returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGoodsReceived.clsDtGoodsReceived
        Try
            Dim strSQL As String
            Dim lstColumnUpdates As New List(Of String)
            strSQL = "SELECT " _
                    & "[fldGoodsReceivedID], " _
                    & "[fldGoodsReceivedDate], " _
                    & "[fldOperatorCode], " _
                    & "[fldGoodsReceivedNote], " _
                    & "[fldGoodsReceivedSupplierName], " _
                    & "[fldGoodsReceivedOrderNo], " _
                    & "[fldGoodsReceivedProcessed] " _
                  & "FROM [GoodsReceived]"
            ' WHERE conditions are built exactly as in GetDataTable with parameters.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstColumnUpdates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next spParam
            If lstColumnUpdates.Count > 0 Then
                strSQL &= " WHERE " & Join(lstColumnUpdates.ToArray, " AND ")
            End If
            ' ORDER BY is appended after WHERE, the order SQL requires. Its text comes only from
            ' BuildOrderByClause, so an invalid sort throws before the connection is opened.
            strSQL &= " ORDER BY " & BuildOrderByClause(strOrderBy)
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Parameters are bound after the text is complete; the ORDER BY part uses
                    ' none.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        Dim dtDataTable As New clsDbGoodsReceived.clsDtGoodsReceived
                        daAdapter.Fill(dtDataTable)
                        GetDataTableSort = dtDataTable
                    End Using 'daAdapter
                End Using 'cmdToExecute
                cnConnection.Close()
            End Using 'cnConnection
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Retrieve selected records as a data table object.
    ''' </summary>
    ''' <param name="aspParams">
    ''' Used in generating the WHERE clause in the SELECT statement.
    ''' </param>
    ''' <returns>A data table object.</returns>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbGoodsReceived.clsDtGoodsReceived
        Try
            Dim strSQL As String
            Dim lstColumnUpdates As New List(Of String)
            strSQL = "SELECT " _
                    & "[fldGoodsReceivedID], " _
                    & "[fldGoodsReceivedDate], " _
                    & "[fldOperatorCode], " _
                    & "[fldGoodsReceivedNote], " _
                    & "[fldGoodsReceivedSupplierName], " _
                    & "[fldGoodsReceivedOrderNo], " _
                    & "[fldGoodsReceivedProcessed] " _
                  & "FROM [GoodsReceived]"
            ' Uses LIKE for String values and = for anything else, as in GetDataRowLike, but
            ' returns all matching rows.
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    ' A string without wildcards still goes through LIKE. Characters such as %, _
                    ' and [ inside it act as pattern characters, so a literal one must be
                    ' bracketed by the caller, for example [%].
                    lstColumnUpdates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstColumnUpdates.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next spParam
            If lstColumnUpdates.Count > 0 Then
                strSQL &= " WHERE " & Join(lstColumnUpdates.ToArray, " AND ")
            End If
            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        ' The caller owns the returned table.
                        Dim dtDataTable As New clsDbGoodsReceived.clsDtGoodsReceived
                        daAdapter.Fill(dtDataTable)
                        GetDataTableLike = dtDataTable
                    End Using 'daAdapter
                End Using 'cmdToExecute
                cnConnection.Close()
            End Using 'cnConnection
        Catch Ex As Threading.ThreadAbortException
            Throw
        Catch Ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceived.GetDataTable: Error retrieving data from table ""GoodsReceived"": " & Ex.Message, Ex)
        End Try
    End Function


#End Region

End Class
