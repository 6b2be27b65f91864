' Inserts single rows into the GoodsReceivedDetails table using parameterised INSERT statements,
' all built from one identical column list. The Insert overloads take each column as a separate
' argument and turn Nothing in the four optional columns into SQL NULL. The InsertManualKeys
' overloads read the same columns from a clsDrGoodsReceivedDetails row by indexing it with the
' FieldName constants. Each family comes in three connection modes: it opens and closes its own
' connection from Connection.PcsConnectionString, it uses a caller's already-open connection, or
' it uses a caller's connection together with a transaction the caller commits or rolls back.
' Every failure except ThreadAbortException is rethrown as an ApplicationException that keeps the
' original as its inner exception.
Partial Friend NotInheritable Class clsDbGoodsReceivedDetails

#Region " Constants "

    ''' <summary>
    ''' Each column has a name constant and a type constant. The names must equal the
    ''' GoodsReceivedDetails column names because InsertManualKeys uses them as keys into the row
    ''' object. Every method repeats the SqlDbType inline in Parameters.Add instead of reading these
    ''' type constants, so a column type change has to be made here and in all six methods.
    ''' </summary>
    Public Const FieldNamefldGoodsReceivedID As String = "fldGoodsReceivedID"
    Public Const FieldTypefldGoodsReceivedID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldProductCode As String = "fldProductCode"
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGoodsReceivedWeight As String = "fldGoodsReceivedWeight"
    ''' <summary>
    ''' Money is SQL Server's fixed four-decimal type, so a weight of 12.5 is stored as 12.5000, and
    ''' a value outside the money range (roughly plus or minus 922 trillion) makes the insert fail.
    ''' </summary>
    Public Const FieldTypefldGoodsReceivedWeight As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldGoodsReceivedQty As String = "fldGoodsReceivedQty"
    ''' <summary>
    ''' Quantity is also sent as Money, so a fractional quantity such as 2.25 is stored as 2.2500
    ''' rather than being cut to a whole number.
    ''' </summary>
    Public Const FieldTypefldGoodsReceivedQty As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldGoodsReceivedType As String = "fldGoodsReceivedType"
    Public Const FieldTypefldGoodsReceivedType As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGoodsReceivedItemProcessed As String = "fldGoodsReceivedItemProcessed"
    ''' <summary>
    ''' Bit stores the Boolean as 1 for True and 0 for False.
    ''' </summary>
    Public Const FieldTypefldGoodsReceivedItemProcessed As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldGoodsReceivedBatchNo As String = "fldGoodsReceivedBatchNo"
    Public Const FieldTypefldGoodsReceivedBatchNo As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldGoodsReceivedUsedBy As String = "fldGoodsReceivedUsedBy"
    ''' <summary>
    ''' UsedBy is optional: the Insert overloads send SQL NULL when the caller passes a Nullable(Of
    ''' Date) without a value.
    ''' </summary>
    Public Const FieldTypefldGoodsReceivedUsedBy As SqlDbType = SqlDbType.DateTime

    Public Const FieldNamefldGoodsReceivedTemp As String = "fldGoodsReceivedTemp"
    ''' <summary>
    ''' Temperature is optional and uses Money too, so a reading of -18 is stored as -18.0000 and a
    ''' missing reading becomes NULL.
    ''' </summary>
    Public Const FieldTypefldGoodsReceivedTemp As SqlDbType = SqlDbType.Money

    Public Const FieldNamefldGoodsReceivedItemNote As String = "fldGoodsReceivedItemNote"
    Public Const FieldTypefldGoodsReceivedItemNote As SqlDbType = SqlDbType.VarChar

#End Region

#Region " Insert Method "
    ''' <summary>
    ''' Opens a fresh connection, inserts one row and closes the connection again. The row is
    ''' therefore committed on its own and independently of any transaction the caller may hold on
    ''' another connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldGoodsReceivedID As Long,
                             ByVal strfldProductCode As String,
                             ByVal decfldGoodsReceivedWeight As Decimal,
                             ByVal decfldGoodsReceivedQty As Decimal,
                             ByVal strfldGoodsReceivedType As String,
                             ByVal blnfldGoodsReceivedItemProcessed As Boolean,
                             ByVal strfldGoodsReceivedBatchNo As String,
                             ByVal dtfldGoodsReceivedUsedBy As Nullable(Of Date),
                             ByVal decfldGoodsReceivedTemp As Nullable(Of Decimal),
                             ByVal strfldGoodsReceivedItemNote As String)
        Try

            ' The column list and the VALUES placeholders pair up by position. Adding a column
            ' means changing both lists, adding a matching Parameters.Add and repeating the change
            ' in the other five copies of this statement. Because values travel only as
            ' parameters, quotes in product codes or notes are stored as plain text.
            Const strSqlStatement As String = "INSERT INTO [GoodsReceivedDetails] " &
                                "([fldGoodsReceivedID], " &
                                "[fldProductCode], " &
                                "[fldGoodsReceivedWeight], " &
                                "[fldGoodsReceivedQty], " &
                                "[fldGoodsReceivedType], " &
                                "[fldGoodsReceivedItemProcessed], " &
                                "[fldGoodsReceivedBatchNo], " &
                                "[fldGoodsReceivedUsedBy], " &
                                "[fldGoodsReceivedTemp], " &
                                "[fldGoodsReceivedItemNote])" &
                              " VALUES (" &
                                "@fldGoodsReceivedID, " &
                                "@fldProductCode, " &
                                "@fldGoodsReceivedWeight, " &
                                "@fldGoodsReceivedQty, " &
                                "@fldGoodsReceivedType, " &
                                "@fldGoodsReceivedItemProcessed, " &
                                "@fldGoodsReceivedBatchNo, " &
                                "@fldGoodsReceivedUsedBy, " &
                                "@fldGoodsReceivedTemp, " &
                                "@fldGoodsReceivedItemNote)"
            ' Using disposes the connection even when Open or ExecuteNonQuery throws, so a failed
            ' insert does not leave a connection held open.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scConnection)
                    ' Limits execution to 30 seconds. A statement that is blocked longer raises a
                    ' SqlException, which the general handler below wraps.
                    cmdToExecute.CommandTimeout = 30
                    ' Parameters bind to the placeholders by name, so the order of the Add calls
                    ' does not matter, but each name must match its placeholder exactly.
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                    ' VarChar is given no size, so SqlClient takes the size from each value. A
                    ' Nothing product code or type is not mapped to DBNull, so the parameter is
                    ' sent without a value and the insert fails with a wrapped error.
                    cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = decfldGoodsReceivedWeight
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = decfldGoodsReceivedQty
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = strfldGoodsReceivedType
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedItemProcessed
                    ' A parameter whose Value is Nothing is not sent at all, so the optional
                    ' columns swap Nothing for DBNull.Value, which writes SQL NULL. An empty
                    ' string is not Nothing and is stored as an empty string, not as NULL.
                    If strfldGoodsReceivedBatchNo Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = strfldGoodsReceivedBatchNo
                    End If
                    ' For a Nullable(Of Date), Is Nothing is true when it has no value. Otherwise
                    ' boxing hands the underlying Date to the parameter.
                    If dtfldGoodsReceivedUsedBy Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = dtfldGoodsReceivedUsedBy
                    End If
                    ' Zero is a value, not Nothing, so a temperature of 0 is stored as 0.0000.
                    ' Only a Nullable without a value becomes NULL.
                    If decfldGoodsReceivedTemp Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = decfldGoodsReceivedTemp
                    End If
                    If strfldGoodsReceivedItemNote Is Nothing Then
                        cmdToExecute.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = System.DBNull.Value
                    Else
                        cmdToExecute.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = strfldGoodsReceivedItemNote
                    End If

                    ' The affected-row count returned here is discarded, so a failed insert is
                    ' reported only through an exception.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that the general handler below does
            ' not wrap it. The catch order matters, because the first matching Catch wins.
            Throw
        Catch ex As Exception
            ' Any other failure, whether while connecting, on a timeout, on a constraint violation
            ' or on a money overflow, becomes an ApplicationException. Its message puts the class,
            ' method and table in front of the original message, and the original exception stays
            ' available as InnerException for details such as the SqlException number.
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Insert: Error inserting record to table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same statement, but takes each value from the row's indexer using the FieldName
    ''' constants. Values are passed exactly as returned, with no Nothing-to-DBNull mapping and no
    ''' conversion. The row must therefore already hold DBNull for absent optional columns and
    ''' values convertible to each declared SqlDbType.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrGoodsReceivedDetails)
        Try

            Const strSqlStatement As String = "INSERT INTO [GoodsReceivedDetails] " &
                                "([fldGoodsReceivedID], " &
                                "[fldProductCode], " &
                                "[fldGoodsReceivedWeight], " &
                                "[fldGoodsReceivedQty], " &
                                "[fldGoodsReceivedType], " &
                                "[fldGoodsReceivedItemProcessed], " &
                                "[fldGoodsReceivedBatchNo], " &
                                "[fldGoodsReceivedUsedBy], " &
                                "[fldGoodsReceivedTemp], " &
                                "[fldGoodsReceivedItemNote])" &
                              " VALUES (" &
                                "@fldGoodsReceivedID, " &
                                "@fldProductCode, " &
                                "@fldGoodsReceivedWeight, " &
                                "@fldGoodsReceivedQty, " &
                                "@fldGoodsReceivedType, " &
                                "@fldGoodsReceivedItemProcessed, " &
                                "@fldGoodsReceivedBatchNo, " &
                                "@fldGoodsReceivedUsedBy, " &
                                "@fldGoodsReceivedTemp, " &
                                "@fldGoodsReceivedItemNote)"
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The lookup keys come from the constants, while the SQL text spells the
                    ' column names literally, so renaming a column requires changing both.
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsReceivedID)
                    cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedWeight)
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedQty)
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedType)
                    ' A value that cannot convert to the parameter's SqlDbType, such as
                    ' non-Boolean text for Bit, fails only when the command executes and is then
                    ' wrapped by the handler below.
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedItemProcessed)
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedBatchNo)
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedUsedBy)
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedTemp)
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedItemNote)

                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' The connection is closed here on success. On failure, End Using still releases
                ' it before the exception leaves the method.
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Gives the same wrapping and message as the Insert overloads, with the original
            ' exception kept as InnerException.
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Insert: Error inserting record to table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a connection the caller supplies and never opens or closes it. The caller must open
    ''' it first and keeps ownership of it, which lets several inserts share one connection. If that
    ''' connection has a pending local transaction, SqlClient refuses a command that is not enlisted
    ''' in it, so the transaction overload must be used instead.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection,
                             ByVal lngfldGoodsReceivedID As Long,
                             ByVal strfldProductCode As String,
                             ByVal decfldGoodsReceivedWeight As Decimal,
                             ByVal decfldGoodsReceivedQty As Decimal,
                             ByVal strfldGoodsReceivedType As String,
                             ByVal blnfldGoodsReceivedItemProcessed As Boolean,
                             ByVal strfldGoodsReceivedBatchNo As String,
                             ByVal dtfldGoodsReceivedUsedBy As Nullable(Of Date),
                             ByVal decfldGoodsReceivedTemp As Nullable(Of Decimal),
                             ByVal strfldGoodsReceivedItemNote As String)
        Try

            Const strSqlStatement As String = "INSERT INTO [GoodsReceivedDetails] " &
                                "([fldGoodsReceivedID], " &
                                "[fldProductCode], " &
                                "[fldGoodsReceivedWeight], " &
                                "[fldGoodsReceivedQty], " &
                                "[fldGoodsReceivedType], " &
                                "[fldGoodsReceivedItemProcessed], " &
                                "[fldGoodsReceivedBatchNo], " &
                                "[fldGoodsReceivedUsedBy], " &
                                "[fldGoodsReceivedTemp], " &
                                "[fldGoodsReceivedItemNote])" &
                              " VALUES (" &
                                "@fldGoodsReceivedID, " &
                                "@fldProductCode, " &
                                "@fldGoodsReceivedWeight, " &
                                "@fldGoodsReceivedQty, " &
                                "@fldGoodsReceivedType, " &
                                "@fldGoodsReceivedItemProcessed, " &
                                "@fldGoodsReceivedBatchNo, " &
                                "@fldGoodsReceivedUsedBy, " &
                                "@fldGoodsReceivedTemp, " &
                                "@fldGoodsReceivedItemNote)"
            ' Only the command is disposed here. The connection stays open for the caller's next
            ' statement.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdToExecute.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = decfldGoodsReceivedWeight
                cmdToExecute.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = decfldGoodsReceivedQty
                cmdToExecute.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = strfldGoodsReceivedType
                cmdToExecute.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedItemProcessed
                ' Uses the same Nothing-to-DBNull mapping for the four optional columns as the
                ' first Insert overload.
                If strfldGoodsReceivedBatchNo Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = strfldGoodsReceivedBatchNo
                End If
                If dtfldGoodsReceivedUsedBy Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = dtfldGoodsReceivedUsedBy
                End If
                If decfldGoodsReceivedTemp Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = decfldGoodsReceivedTemp
                End If
                If strfldGoodsReceivedItemNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = strfldGoodsReceivedItemNote
                End If

                ' If the caller's connection is not open, this throws an
                ' InvalidOperationException, which is then wrapped by the handler below.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The caller's connection is left open after a failure, so the caller decides whether
            ' to continue using it.
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Insert: Error inserting record to table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the caller-owned connection of the previous overload with row-based values. The
    ''' same requirements apply: the connection must be open, and the row must already hold DBNull
    ''' where a column has no value.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection,
                             ByVal drRow As clsDrGoodsReceivedDetails)
        Try

            Const strSqlStatement As String = "INSERT INTO [GoodsReceivedDetails] " &
                                "([fldGoodsReceivedID], " &
                                "[fldProductCode], " &
                                "[fldGoodsReceivedWeight], " &
                                "[fldGoodsReceivedQty], " &
                                "[fldGoodsReceivedType], " &
                                "[fldGoodsReceivedItemProcessed], " &
                                "[fldGoodsReceivedBatchNo], " &
                                "[fldGoodsReceivedUsedBy], " &
                                "[fldGoodsReceivedTemp], " &
                                "[fldGoodsReceivedItemNote])" &
                              " VALUES (" &
                                "@fldGoodsReceivedID, " &
                                "@fldProductCode, " &
                                "@fldGoodsReceivedWeight, " &
                                "@fldGoodsReceivedQty, " &
                                "@fldGoodsReceivedType, " &
                                "@fldGoodsReceivedItemProcessed, " &
                                "@fldGoodsReceivedBatchNo, " &
                                "@fldGoodsReceivedUsedBy, " &
                                "@fldGoodsReceivedTemp, " &
                                "@fldGoodsReceivedItemNote)"
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Each indexer result goes straight into Value, so a Nothing returned by the row
                ' would leave the parameter unsent and make the insert fail.
                cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsReceivedID)
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedWeight)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedQty)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedType)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedItemProcessed)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedBatchNo)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedUsedBy)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedTemp)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedItemNote)

                ' Executes on the caller's connection and leaves that connection open whether the
                ' insert succeeds or fails.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Insert: Error inserting record to table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enlists the insert in the caller's transaction, so the row becomes permanent only when the
    ''' caller commits and disappears if the caller rolls back. The transaction must belong to
    ''' scConnection. A failure here does not roll anything back, so ending the transaction stays
    ''' with the caller.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection,
                             ByVal stTransaction As SqlClient.SqlTransaction,
                             ByVal lngfldGoodsReceivedID As Long,
                             ByVal strfldProductCode As String,
                             ByVal decfldGoodsReceivedWeight As Decimal,
                             ByVal decfldGoodsReceivedQty As Decimal,
                             ByVal strfldGoodsReceivedType As String,
                             ByVal blnfldGoodsReceivedItemProcessed As Boolean,
                             ByVal strfldGoodsReceivedBatchNo As String,
                             ByVal dtfldGoodsReceivedUsedBy As Nullable(Of Date),
                             ByVal decfldGoodsReceivedTemp As Nullable(Of Decimal),
                             ByVal strfldGoodsReceivedItemNote As String)
        Try

            Const strSqlStatement As String = "INSERT INTO [GoodsReceivedDetails] " &
                                "([fldGoodsReceivedID], " &
                                "[fldProductCode], " &
                                "[fldGoodsReceivedWeight], " &
                                "[fldGoodsReceivedQty], " &
                                "[fldGoodsReceivedType], " &
                                "[fldGoodsReceivedItemProcessed], " &
                                "[fldGoodsReceivedBatchNo], " &
                                "[fldGoodsReceivedUsedBy], " &
                                "[fldGoodsReceivedTemp], " &
                                "[fldGoodsReceivedItemNote])" &
                              " VALUES (" &
                                "@fldGoodsReceivedID, " &
                                "@fldProductCode, " &
                                "@fldGoodsReceivedWeight, " &
                                "@fldGoodsReceivedQty, " &
                                "@fldGoodsReceivedType, " &
                                "@fldGoodsReceivedItemProcessed, " &
                                "@fldGoodsReceivedBatchNo, " &
                                "@fldGoodsReceivedUsedBy, " &
                                "@fldGoodsReceivedTemp, " &
                                "@fldGoodsReceivedItemNote)"
            ' Passing stTransaction to the constructor sets the command's Transaction. Without it,
            ' SqlClient would reject the command while the connection's transaction is pending.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = lngfldGoodsReceivedID
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdToExecute.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = decfldGoodsReceivedWeight
                cmdToExecute.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = decfldGoodsReceivedQty
                cmdToExecute.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = strfldGoodsReceivedType
                cmdToExecute.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = blnfldGoodsReceivedItemProcessed
                ' Optional columns are mapped from Nothing to DBNull inside the transaction
                ' exactly as in the non-transactional overloads.
                If strfldGoodsReceivedBatchNo Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = strfldGoodsReceivedBatchNo
                End If
                If dtfldGoodsReceivedUsedBy Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = dtfldGoodsReceivedUsedBy
                End If
                If decfldGoodsReceivedTemp Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = decfldGoodsReceivedTemp
                End If
                If strfldGoodsReceivedItemNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = strfldGoodsReceivedItemNote
                End If

                ' A constraint violation raised here does not end the transaction by itself. The
                ' caller must still call Commit or Rollback.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' After this exception the transaction is still open, so the caller should roll it
            ' back rather than commit a partial set of rows.
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Insert: Error inserting record to table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based insert inside the caller's transaction. It keeps the rules of both the other
    ''' InsertManualKeys overloads and the transactional Insert: the connection must be open and own
    ''' the transaction, and the caller ends the transaction.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection,
                             ByVal stTransaction As SqlClient.SqlTransaction,
                             ByVal drRow As clsDrGoodsReceivedDetails)
        Try

            Const strSqlStatement As String = "INSERT INTO [GoodsReceivedDetails] " &
                                "([fldGoodsReceivedID], " &
                                "[fldProductCode], " &
                                "[fldGoodsReceivedWeight], " &
                                "[fldGoodsReceivedQty], " &
                                "[fldGoodsReceivedType], " &
                                "[fldGoodsReceivedItemProcessed], " &
                                "[fldGoodsReceivedBatchNo], " &
                                "[fldGoodsReceivedUsedBy], " &
                                "[fldGoodsReceivedTemp], " &
                                "[fldGoodsReceivedItemNote])" &
                              " VALUES (" &
                                "@fldGoodsReceivedID, " &
                                "@fldProductCode, " &
                                "@fldGoodsReceivedWeight, " &
                                "@fldGoodsReceivedQty, " &
                                "@fldGoodsReceivedType, " &
                                "@fldGoodsReceivedItemProcessed, " &
                                "@fldGoodsReceivedBatchNo, " &
                                "@fldGoodsReceivedUsedBy, " &
                                "@fldGoodsReceivedTemp, " &
                                "@fldGoodsReceivedItemNote)"
            ' The command is enlisted in stTransaction, so this row commits or rolls back together
            ' with the caller's other statements.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.Add("@fldGoodsReceivedID", SqlDbType.BigInt).Value = drRow(FieldNamefldGoodsReceivedID)
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedWeight", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedWeight)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedQty", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedQty)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedType", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedType)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedItemProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldGoodsReceivedItemProcessed)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedBatchNo)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldGoodsReceivedUsedBy)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedTemp", SqlDbType.Money).Value = drRow(FieldNamefldGoodsReceivedTemp)
                cmdToExecute.Parameters.Add("@fldGoodsReceivedItemNote", SqlDbType.VarChar).Value = drRow(FieldNamefldGoodsReceivedItemNote)

                ' Inside the transaction, the inserted row stays uncommitted until the caller
                ' commits.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps the failure like the other overloads and leaves the transaction for the caller
            ' to roll back.
            Throw New System.ApplicationException("clsDbGoodsReceivedDetails.Insert: Error inserting record to table ""GoodsReceivedDetails"": " & ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
