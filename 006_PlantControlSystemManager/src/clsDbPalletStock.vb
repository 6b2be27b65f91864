' Writes single rows into the PalletStock SQL Server table using parameterised INSERT statements
' that list all fourteen columns. Paired constants give each column's name and SqlDbType. The
' Insert overloads take one argument per column and turn Nothing into SQL NULL for the nullable
' ones; the InsertManualKeys overloads instead read each value by column name from a
' clsDrPalletStock row. Overloads without a connection open and close their own from
' Connection.PcsConnectionString, those given a connection use it as it is, and one overload also
' enlists the insert in a caller's transaction. Every method rethrows ThreadAbortException
' unchanged and wraps any other failure in an ApplicationException.
Partial Friend NotInheritable Class clsDbPalletStock

	''' <summary>
	''' Each column has a FieldName constant with its exact name and a FieldType constant with the
	''' SqlDbType its parameter is bound with below; renaming a column means changing this constant,
	''' both SQL lists and every Parameters.Add call together.
	''' </summary>
	Public Const FieldNamefldPalletStockID As String = "fldPalletStockID"
	''' <summary>
	''' BigInt matches the Long argument, so the full 64-bit key range passes through unchanged.
	''' </summary>
	Public Const FieldTypefldPalletStockID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldPalletStockDateTime As String = "fldPalletStockDateTime"
	''' <summary>
	''' SQL datetime is stored in steps of about 3.33 ms, so a time read back can differ from the
	''' Date passed in by up to a few milliseconds.
	''' </summary>
	Public Const FieldTypefldPalletStockDateTime As SqlDbType = SqlDbType.DateTime
	Public Const FieldNamefldPalletStockProductCode As String = "fldPalletStockProductCode"
	Public Const FieldTypefldPalletStockProductCode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldPalletStockProductDescription As String = "fldPalletStockProductDescription"
	Public Const FieldTypefldPalletStockProductDescription As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldPalletStockQuantity As String = "fldPalletStockQuantity"
	''' <summary>
	''' Money keeps four decimal places, so a quantity passed as 12.34567 is stored to four places
	''' rather than exactly as given.
	''' </summary>
	Public Const FieldTypefldPalletStockQuantity As SqlDbType = SqlDbType.Money
	Public Const FieldNamefldPalletStockWeight As String = "fldPalletStockWeight"
	Public Const FieldTypefldPalletStockWeight As SqlDbType = SqlDbType.Money
	Public Const FieldNamefldPalletStockUsedBy As String = "fldPalletStockUsedBy"
	''' <summary>
	''' Bound as a DateTime from a non-nullable Date in the Insert overloads, so this column always
	''' receives a value from them.
	''' </summary>
	Public Const FieldTypefldPalletStockUsedBy As SqlDbType = SqlDbType.DateTime
	Public Const FieldNamefldPalletStockBatchNo As String = "fldPalletStockBatchNo"
	Public Const FieldTypefldPalletStockBatchNo As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldPalletStockState As String = "fldPalletStockState"
	''' <summary>
	''' Bit carries a Boolean as 0 or 1; State is a plain Boolean in Insert and can never be NULL
	''' there, while Completed is nullable.
	''' </summary>
	Public Const FieldTypefldPalletStockState As SqlDbType = SqlDbType.Bit
	Public Const FieldNamefldPalletStockCompleted As String = "fldPalletStockCompleted"
	Public Const FieldTypefldPalletStockCompleted As SqlDbType = SqlDbType.Bit

	''' <summary>
	''' These names are used verbatim in the SQL text and in the row lookups of InsertManualKeys, so
	''' they must match the table's column names exactly.
	''' </summary>
	Public Const FieldNamefldPalletLocationID As String = "fldPalletLocationID"
	Public Const FieldTypefldPalletLocationID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldPalletStockBayCode As String = "fldPalletStockBayCode"
	Public Const FieldTypefldPalletStockBayCode As SqlDbType = SqlDbType.VarChar
	Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
    ''' <summary>
    ''' SmallInt matches the Short argument, giving operator codes a range of -32768 to 32767.
    ''' </summary>
    Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt
    Public Const FieldNamefldPalletStockNote As String = "fldPalletStockNote"
    Public Const FieldTypefldPalletStockNote As SqlDbType = SqlDbType.VarChar


    ''' <summary>
    ''' Opens its own connection, binds one argument per column and runs a single INSERT; the
    ''' nullable reference and Nullable arguments become SQL NULL when Nothing.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date, ByVal strfldPalletStockProductCode As String, ByVal strfldPalletStockProductDescription As String, ByVal decfldPalletStockQuantity As Decimal, ByVal decfldPalletStockWeight As Decimal, ByVal dtfldPalletStockUsedBy As Date, ByVal strfldPalletStockBatchNo As String, ByVal blnfldPalletStockState As Boolean, ByVal blnfldPalletStockCompleted As System.Nullable(Of Boolean), ByVal lngfldPalletLocationID As System.Nullable(Of Long), ByVal strfldPalletStockBayCode As String, ByVal shtfldOperatorCode As Short, ByVal strfldPalletStockNote As String)
        Try
            ' The column list and VALUES list are matched by position, while the parameters are
            ' matched by name, so the order of the Add calls below does not matter but the two
            ' lists must stay aligned.
            Const strSqlCommand As String = "INSERT INTO [PalletStock] ([fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote]) VALUES (@fldPalletStockID, @fldPalletStockDateTime, @fldPalletStockProductCode, @fldPalletStockProductDescription, @fldPalletStockQuantity, @fldPalletStockWeight, @fldPalletStockUsedBy, @fldPalletStockBatchNo, @fldPalletStockState, @fldPalletStockCompleted, @fldPalletLocationID, @fldPalletStockBayCode, @fldOperatorCode, @fldPalletStockNote)"
            ' The Using block disposes the connection even when the insert throws, so no
            ' connection is left open on failure.
            Using cnSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlCommand, cnSQL)
                    ' Thirty seconds; if the server has not finished by then ExecuteNonQuery
                    ' raises a SqlException, which the catch below wraps.
                    cmSQL.CommandTimeout = 30
                    ' Value-type arguments such as Long, Date, Decimal and Boolean cannot be
                    ' Nothing, so they are bound without a null check.
                    cmSQL.Parameters.Add("@fldPalletStockID", SqlDbType.BigInt).Value = lngfldPalletStockID
                    cmSQL.Parameters.Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = dtfldPalletStockDateTime
                    cmSQL.Parameters.Add("@fldPalletStockProductCode", SqlDbType.VarChar).Value = strfldPalletStockProductCode
                    ' SqlClient sends DBNull.Value as SQL NULL, whereas a parameter whose Value is
                    ' Nothing is treated as not supplied and makes the statement fail, hence the
                    ' explicit swap.
                    If strfldPalletStockProductDescription Is Nothing Then
                        cmSQL.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmSQL.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = strfldPalletStockProductDescription
                    End If
                    cmSQL.Parameters.Add("@fldPalletStockQuantity", SqlDbType.Money).Value = decfldPalletStockQuantity
                    cmSQL.Parameters.Add("@fldPalletStockWeight", SqlDbType.Money).Value = decfldPalletStockWeight
                    ' A Date left at its default value lies below the range of SQL datetime, so
                    ' the insert throws here and the error is wrapped below.
                    cmSQL.Parameters.Add("@fldPalletStockUsedBy", SqlDbType.DateTime).Value = dtfldPalletStockUsedBy
                    If strfldPalletStockBatchNo Is Nothing Then
                        cmSQL.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmSQL.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = strfldPalletStockBatchNo
                    End If
                    cmSQL.Parameters.Add("@fldPalletStockState", SqlDbType.Bit).Value = blnfldPalletStockState
                    ' A Nullable(Of Boolean) is Nothing when it has no value; otherwise assigning
                    ' it to Value boxes the underlying Boolean, which SqlClient sends as a bit.
                    If blnfldPalletStockCompleted Is Nothing Then
                        cmSQL.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmSQL.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = blnfldPalletStockCompleted
                    End If
                    ' Same rule for the location: no value gives NULL, otherwise the Long inside
                    ' is sent as a BigInt.
                    If lngfldPalletLocationID Is Nothing Then
                        cmSQL.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmSQL.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
                    End If
                    If strfldPalletStockBayCode Is Nothing Then
                        cmSQL.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmSQL.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = strfldPalletStockBayCode
                    End If
                    ' The operator code is a plain Short and is always sent, never NULL.
                    cmSQL.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    If strfldPalletStockNote Is Nothing Then
                        cmSQL.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmSQL.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = strfldPalletStockNote
                    End If

                    ' The affected-row count returned here is discarded; the insert is taken as
                    ' successful simply because no exception was raised.
                    cmSQL.ExecuteNonQuery()
                End Using
                ' Closing before the Using ends releases the connection while the method is still
                ' inside the Try block.
                cnSQL.Close()
            End Using
        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            ' Any other failure, including a SqlException for a rejected row, becomes an
            ' ApplicationException whose message carries the original text and whose
            ' InnerException keeps the original exception.
            Throw New ApplicationException("clsDbPalletStock.Insert: Error inserting record to table ""PalletStock"": " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Opens its own connection and inserts the values held in drRow, read one column at a time
    ''' through its indexer using the FieldName constants.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPalletStock.clsDrPalletStock)
        Try
            Const strSqlCommand As String = "INSERT INTO [PalletStock] ([fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote]) VALUES (@fldPalletStockID, @fldPalletStockDateTime, @fldPalletStockProductCode, @fldPalletStockProductDescription, @fldPalletStockQuantity, @fldPalletStockWeight, @fldPalletStockUsedBy, @fldPalletStockBatchNo, @fldPalletStockState, @fldPalletStockCompleted, @fldPalletLocationID, @fldPalletStockBayCode, @fldOperatorCode, @fldPalletStockNote)"
            Using cnSQL As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnSQL.Open()
                Using cmSQL As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlCommand, cnSQL)
                    cmSQL.CommandTimeout = 30
                    ' Unlike Insert, no Nothing-to-DBNull step is made here, so whatever the row's
                    ' indexer returns for each column is bound exactly as returned.
                    cmSQL.Parameters.Add("@fldPalletStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletStockID)
                    cmSQL.Parameters.Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockDateTime)
                    cmSQL.Parameters.Add("@fldPalletStockProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockProductCode)
                    cmSQL.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockProductDescription)
                    cmSQL.Parameters.Add("@fldPalletStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldPalletStockQuantity)
                    cmSQL.Parameters.Add("@fldPalletStockWeight", SqlDbType.Money).Value = drRow(FieldNamefldPalletStockWeight)
                    cmSQL.Parameters.Add("@fldPalletStockUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockUsedBy)
                    ' The SqlDbType set on each parameter still governs how the value is sent, so
                    ' a row value of another type is converted by SqlClient when the command runs.
                    cmSQL.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockBatchNo)
                    cmSQL.Parameters.Add("@fldPalletStockState", SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockState)
                    cmSQL.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockCompleted)
                    cmSQL.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
                    cmSQL.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockBayCode)
                    cmSQL.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    cmSQL.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockNote)

                    ' Runs the insert on the connection opened above; the row object itself is
                    ' only read, never changed.
                    cmSQL.ExecuteNonQuery()
                End Using
                ' Explicit close before disposal, matching the Insert overload that opens its own
                ' connection.
                cnSQL.Close()
            End Using
        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            ' Failures are wrapped the same way as in Insert, with the original exception kept as
            ' InnerException.
            Throw New ApplicationException("clsDbPalletStock.Insert: Error inserting record to table ""PalletStock"": " & exSQL.Message, exSQL)
        End Try
    End Sub


    ''' <summary>
    ''' Uses the caller's connection instead of opening one; the connection must already be open,
    ''' and it is neither opened, closed nor disposed here.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date, ByVal strfldPalletStockProductCode As String, ByVal strfldPalletStockProductDescription As String, ByVal decfldPalletStockQuantity As Decimal, ByVal decfldPalletStockWeight As Decimal, ByVal dtfldPalletStockUsedBy As Date, ByVal strfldPalletStockBatchNo As String, ByVal blnfldPalletStockState As Boolean, ByVal blnfldPalletStockCompleted As System.Nullable(Of Boolean), ByVal lngfldPalletLocationID As System.Nullable(Of Long), ByVal strfldPalletStockBayCode As String, ByVal shtfldOperatorCode As Short, ByVal strfldPalletStockNote As String)
        Try
            Const strSqlCommand As String = "INSERT INTO [PalletStock] ([fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote]) VALUES (@fldPalletStockID, @fldPalletStockDateTime, @fldPalletStockProductCode, @fldPalletStockProductDescription, @fldPalletStockQuantity, @fldPalletStockWeight, @fldPalletStockUsedBy, @fldPalletStockBatchNo, @fldPalletStockState, @fldPalletStockCompleted, @fldPalletLocationID, @fldPalletStockBayCode, @fldOperatorCode, @fldPalletStockNote)"
            ' The command has no transaction set, so SqlClient refuses to run it on a connection
            ' with a pending local transaction; use the overload that takes a transaction in that
            ' case.
            Using cmSQL As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlCommand, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.Add("@fldPalletStockID", SqlDbType.BigInt).Value = lngfldPalletStockID
                cmSQL.Parameters.Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = dtfldPalletStockDateTime
                cmSQL.Parameters.Add("@fldPalletStockProductCode", SqlDbType.VarChar).Value = strfldPalletStockProductCode
                ' Nothing is turned into DBNull.Value exactly as in the self-contained Insert, so
                ' both overloads store NULL for the same inputs.
                If strfldPalletStockProductDescription Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = strfldPalletStockProductDescription
                End If
                cmSQL.Parameters.Add("@fldPalletStockQuantity", SqlDbType.Money).Value = decfldPalletStockQuantity
                cmSQL.Parameters.Add("@fldPalletStockWeight", SqlDbType.Money).Value = decfldPalletStockWeight
                cmSQL.Parameters.Add("@fldPalletStockUsedBy", SqlDbType.DateTime).Value = dtfldPalletStockUsedBy
                If strfldPalletStockBatchNo Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = strfldPalletStockBatchNo
                End If
                cmSQL.Parameters.Add("@fldPalletStockState", SqlDbType.Bit).Value = blnfldPalletStockState
                If blnfldPalletStockCompleted Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = blnfldPalletStockCompleted
                End If
                If lngfldPalletLocationID Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
                End If
                If strfldPalletStockBayCode Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = strfldPalletStockBayCode
                End If
                cmSQL.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                If strfldPalletStockNote Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = strfldPalletStockNote
                End If

                ' Any error leaves the caller's connection open and still owned by the caller,
                ' since only the command is disposed.
                cmSQL.ExecuteNonQuery()
            End Using
        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbPalletStock.Insert: Error inserting record to table ""PalletStock"": " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the values from drRow like the other InsertManualKeys, but runs the insert on the
    ''' caller's already open connection and leaves it open.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbPalletStock.clsDrPalletStock)
        Try
            Const strSqlCommand As String = "INSERT INTO [PalletStock] ([fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote]) VALUES (@fldPalletStockID, @fldPalletStockDateTime, @fldPalletStockProductCode, @fldPalletStockProductDescription, @fldPalletStockQuantity, @fldPalletStockWeight, @fldPalletStockUsedBy, @fldPalletStockBatchNo, @fldPalletStockState, @fldPalletStockCompleted, @fldPalletLocationID, @fldPalletStockBayCode, @fldOperatorCode, @fldPalletStockNote)"
            ' No transaction is attached, so this overload also cannot be used while the
            ' connection has a pending local transaction.
            Using cmSQL As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlCommand, scConnection)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.Add("@fldPalletStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletStockID)
                cmSQL.Parameters.Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockDateTime)
                cmSQL.Parameters.Add("@fldPalletStockProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockProductCode)
                cmSQL.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockProductDescription)
                cmSQL.Parameters.Add("@fldPalletStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldPalletStockQuantity)
                cmSQL.Parameters.Add("@fldPalletStockWeight", SqlDbType.Money).Value = drRow(FieldNamefldPalletStockWeight)
                cmSQL.Parameters.Add("@fldPalletStockUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletStockUsedBy)
                cmSQL.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockBatchNo)
                cmSQL.Parameters.Add("@fldPalletStockState", SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockState)
                cmSQL.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = drRow(FieldNamefldPalletStockCompleted)
                cmSQL.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
                cmSQL.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockBayCode)
                cmSQL.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                cmSQL.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletStockNote)

                ' The row is inserted at once and committed by the server on its own, as no
                ' transaction is involved.
                cmSQL.ExecuteNonQuery()
            End Using
        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            Throw New ApplicationException("clsDbPalletStock.Insert: Error inserting record to table ""PalletStock"": " & exSQL.Message, exSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the insert inside the caller's transaction on the caller's connection; nothing is
    ''' committed or rolled back here, so the row becomes permanent only if the caller commits.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldPalletStockID As Long, ByVal dtfldPalletStockDateTime As Date, ByVal strfldPalletStockProductCode As String, ByVal strfldPalletStockProductDescription As String, ByVal decfldPalletStockQuantity As Decimal, ByVal decfldPalletStockWeight As Decimal, ByVal dtfldPalletStockUsedBy As Date, ByVal strfldPalletStockBatchNo As String, ByVal blnfldPalletStockState As Boolean, ByVal blnfldPalletStockCompleted As System.Nullable(Of Boolean), ByVal lngfldPalletLocationID As System.Nullable(Of Long), ByVal strfldPalletStockBayCode As String, ByVal shtfldOperatorCode As Short, ByVal strfldPalletStockNote As String)
        Try
            Const strSqlCommand As String = "INSERT INTO [PalletStock] ([fldPalletStockID], [fldPalletStockDateTime], [fldPalletStockProductCode], [fldPalletStockProductDescription], [fldPalletStockQuantity], [fldPalletStockWeight], [fldPalletStockUsedBy], [fldPalletStockBatchNo], [fldPalletStockState], [fldPalletStockCompleted], [fldPalletLocationID], [fldPalletStockBayCode], [fldOperatorCode], [fldPalletStockNote]) VALUES (@fldPalletStockID, @fldPalletStockDateTime, @fldPalletStockProductCode, @fldPalletStockProductDescription, @fldPalletStockQuantity, @fldPalletStockWeight, @fldPalletStockUsedBy, @fldPalletStockBatchNo, @fldPalletStockState, @fldPalletStockCompleted, @fldPalletLocationID, @fldPalletStockBayCode, @fldOperatorCode, @fldPalletStockNote)"
            ' Passing stTransaction to the command satisfies SqlClient's rule that commands on a
            ' connection with a pending transaction must name it; the transaction must belong to
            ' scConnection.
            Using cmSQL As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlCommand, scConnection, stTransaction)
                cmSQL.CommandTimeout = 30
                cmSQL.Parameters.Add("@fldPalletStockID", SqlDbType.BigInt).Value = lngfldPalletStockID
                cmSQL.Parameters.Add("@fldPalletStockDateTime", SqlDbType.DateTime).Value = dtfldPalletStockDateTime
                cmSQL.Parameters.Add("@fldPalletStockProductCode", SqlDbType.VarChar).Value = strfldPalletStockProductCode
                ' The NULL handling matches the other Insert overloads, so the same arguments give
                ' the same row whichever overload is called.
                If strfldPalletStockProductDescription Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockProductDescription", SqlDbType.VarChar).Value = strfldPalletStockProductDescription
                End If
                cmSQL.Parameters.Add("@fldPalletStockQuantity", SqlDbType.Money).Value = decfldPalletStockQuantity
                cmSQL.Parameters.Add("@fldPalletStockWeight", SqlDbType.Money).Value = decfldPalletStockWeight
                cmSQL.Parameters.Add("@fldPalletStockUsedBy", SqlDbType.DateTime).Value = dtfldPalletStockUsedBy
                If strfldPalletStockBatchNo Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockBatchNo", SqlDbType.VarChar).Value = strfldPalletStockBatchNo
                End If
                cmSQL.Parameters.Add("@fldPalletStockState", SqlDbType.Bit).Value = blnfldPalletStockState
                If blnfldPalletStockCompleted Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockCompleted", SqlDbType.Bit).Value = blnfldPalletStockCompleted
                End If
                If lngfldPalletLocationID Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
                End If
                If strfldPalletStockBayCode Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockBayCode", SqlDbType.VarChar).Value = strfldPalletStockBayCode
                End If
                cmSQL.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                If strfldPalletStockNote Is Nothing Then
                    cmSQL.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldPalletStockNote", SqlDbType.VarChar).Value = strfldPalletStockNote
                End If

                ' On failure the exception is wrapped below, and the caller remains responsible
                ' for rolling back the transaction.
                cmSQL.ExecuteNonQuery()
            End Using
        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exSQL As Exception
            ' The wrapped ApplicationException does not touch the transaction, so the caller's own
            ' handler must decide whether to roll back.
            Throw New ApplicationException("clsDbPalletStock.Insert: Error inserting record to table ""PalletStock"": " & exSQL.Message, exSQL)
        End Try
    End Sub

End Class
