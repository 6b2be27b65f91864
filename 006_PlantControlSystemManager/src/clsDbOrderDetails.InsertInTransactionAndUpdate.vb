' Writes OrderDetails rows to SQL Server. There is one insert, which runs inside a caller's
' transaction, and several update overloads that rewrite a row found by its order ID and product
' code. The overloads differ in where the values come from: separate typed arguments, a
' clsDrOrderDetails row read through field-name keys, or caller-built SqlParameters that name only
' the columns to change. They also differ in who owns the connection: some open and close it per
' call from modGlobals.Connection.PcsConnectionString, and others take one the caller has already
' opened. Every method wraps failures in an ApplicationException with the original as
' InnerException, except ThreadAbortException, which passes through unchanged.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Runtime.InteropServices

Partial Friend NotInheritable Class clsDbOrderDetails

    ''' <summary>
    ''' Inserts one OrderDetails row with both key columns, fldOrderID and fldProductCode, taken
    ''' from drRow and written in the column list. scConnection must already be open and
    ''' stTransaction must belong to it. The insert becomes permanent only when the caller commits,
    ''' and a rollback removes it. This method never opens or closes the connection.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                       ByVal stTransaction As SqlTransaction, _
                                       ByVal drRow As clsDrOrderDetails)
        Try
            ' The column list and the VALUES list pair up by position. Adding a column means
            ' adding it to both lists and adding a matching parameter below.
            Const strSql As String = "INSERT INTO [OrderDetails] ([fldOrderID], [fldProductCode], [fldOrderDetailsUnitPrice], [fldOrderDetailsQTYOrdered], [fldOrderDetailsQTYReceived], [fldOrderDetailsItemNote], [fldOrderDetailsQTYWeightOrdered], [fldOrderDetailsQTYWeightReceived], [fldOrderDetailsQTY], [fldOrderDetailsItemType], [fldOrderDetailsItemWeightBase], [fldOrderDetailsItemPicked], [fldOrderDetailsItemTax]) VALUES (@fldOrderID, @fldProductCode, @fldOrderDetailsUnitPrice, @fldOrderDetailsQTYOrdered, @fldOrderDetailsQTYReceived, @fldOrderDetailsItemNote, @fldOrderDetailsQTYWeightOrdered, @fldOrderDetailsQTYWeightReceived, @fldOrderDetailsQTY, @fldOrderDetailsItemType, @fldOrderDetailsItemWeightBase, @fldOrderDetailsItemPicked, @fldOrderDetailsItemTax)"
            ' Passing stTransaction to the constructor enlists the command in it. SqlClient
            ' refuses to execute a command that lacks the transaction on a connection with a
            ' pending local transaction.
            Using cmdInsert As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                ' The timeout is in seconds. If the server has not finished within 30 s,
                ' ExecuteNonQuery throws a SqlException, which the general catch below wraps.
                cmdInsert.CommandTimeout = 30
                ' Each value is read from drRow through its field-name key and assigned as Object.
                ' SqlClient converts it to the declared SqlDbType only when the command executes,
                ' so a value that cannot convert fails at ExecuteNonQuery, not here.
                cmdInsert.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldOrderID)
                ' A VarChar parameter with no explicit size lets SqlClient size it from the length
                ' of the value.
                cmdInsert.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                ' Money parameters carry the price and the quantity and weight figures below. The
                ' tax field is the only Int and the two flags are Bit.
                cmdInsert.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsUnitPrice)
                cmdInsert.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYOrdered)
                cmdInsert.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYReceived)
                cmdInsert.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldOrderDetailsItemNote)
                cmdInsert.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYWeightOrdered)
                cmdInsert.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYWeightReceived)
                cmdInsert.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTY)
                cmdInsert.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldOrderDetailsItemType)
                cmdInsert.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = drRow.Item(FieldNamefldOrderDetailsItemWeightBase)
                cmdInsert.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = drRow.Item(FieldNamefldOrderDetailsItemPicked)
                cmdInsert.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = drRow.Item(FieldNamefldOrderDetailsItemTax)
                ' A server error from the insert surfaces here as a SqlException and is wrapped by
                ' the catch. Committing or rolling back stays with the caller.
                cmdInsert.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            ' Rethrowing keeps ThreadAbortException out of the ApplicationException wrapper, so
            ' code that handles thread aborts still sees the original type.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so the SQL error number and stack
            ' remain reachable.
            Throw New ApplicationException("clsDbOrderDetails.Insert: Error inserting record to table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the row whose fldOrderID and fldProductCode match the first two arguments,
    ''' overwriting all eleven other columns with the remaining arguments. It opens its own
    ''' connection, so the change commits by itself and cannot join a caller's transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldOrderID As Long, _
                             ByVal strfldProductCode As String, _
                             ByVal decfldOrderDetailsUnitPrice As Decimal, _
                             ByVal decfldOrderDetailsQTYOrdered As Decimal, _
                             ByVal decfldOrderDetailsQTYReceived As Decimal, _
                             ByVal strfldOrderDetailsItemNote As String, _
                             ByVal decfldOrderDetailsQTYWeightOrdered As Decimal, _
                             ByVal decfldOrderDetailsQTYWeightReceived As Decimal, _
                             ByVal decfldOrderDetailsQTY As Decimal, _
                             ByVal strfldOrderDetailsItemType As String, _
                             ByVal blnfldOrderDetailsItemWeightBase As Boolean, _
                             ByVal blnfldOrderDetailsItemPicked As Boolean, _
                             ByVal intfldOrderDetailsItemTax As Integer)
        Try
            ' The two key columns appear only in WHERE, never in SET, so this statement cannot
            ' change a row's order ID or product code.
            Const strSql As String = "UPDATE [OrderDetails] SET [fldOrderDetailsUnitPrice] = @fldOrderDetailsUnitPrice, [fldOrderDetailsQTYOrdered] = @fldOrderDetailsQTYOrdered, [fldOrderDetailsQTYReceived] = @fldOrderDetailsQTYReceived, [fldOrderDetailsItemNote] = @fldOrderDetailsItemNote, [fldOrderDetailsQTYWeightOrdered] = @fldOrderDetailsQTYWeightOrdered, [fldOrderDetailsQTYWeightReceived] = @fldOrderDetailsQTYWeightReceived, [fldOrderDetailsQTY] = @fldOrderDetailsQTY, [fldOrderDetailsItemType] = @fldOrderDetailsItemType, [fldOrderDetailsItemWeightBase] = @fldOrderDetailsItemWeightBase, [fldOrderDetailsItemPicked] = @fldOrderDetailsItemPicked, [fldOrderDetailsItemTax] = @fldOrderDetailsItemTax WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"
            ' The connection is local to this call. It is opened here and released by Using even
            ' when ExecuteNonQuery throws.
            Using cnPCS As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnPCS.Open()
                Using cmdUpdate As SqlCommand = New SqlCommand(strSql, cnPCS)
                    cmdUpdate.CommandTimeout = 30
                    cmdUpdate.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = lngfldOrderID
                    cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' Decimal arguments map straight to money. A value outside the money range
                    ' fails at execution and is wrapped by the catch.
                    cmdUpdate.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = decfldOrderDetailsUnitPrice
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYOrdered
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYReceived
                    ' A Nothing string leaves the parameter without a value, and SQL Server then
                    ' rejects the statement as missing that parameter. Callers therefore pass real
                    ' strings for the product code, note and item type.
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = strfldOrderDetailsItemNote
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightOrdered
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightReceived
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = decfldOrderDetailsQTY
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = strfldOrderDetailsItemType
                    ' Boolean arguments go to the bit columns as 1 for True and 0 for False.
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = blnfldOrderDetailsItemWeightBase
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = blnfldOrderDetailsItemPicked
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = intfldOrderDetailsItemTax
                    ' The affected-row count is discarded. A key pair that matches no row finishes
                    ' without error and changes nothing.
                    cmdUpdate.ExecuteNonQuery()
                End Using
                ' The explicit Close runs only on success. On failure, the Using block's Dispose
                ' closes the connection instead.
                cnPCS.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' All Update overloads share this message text, so only the inner exception and stack
            ' trace show which overload failed.
            Throw New ApplicationException("clsDbOrderDetails.Update: Error updating record in table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same statement as the typed overload, but every value is read from drRow by its
    ''' field-name key, including the two keys. It opens and closes its own connection.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrOrderDetails)
        Try
            Const strSql As String = "UPDATE [OrderDetails] SET [fldOrderDetailsUnitPrice] = @fldOrderDetailsUnitPrice, [fldOrderDetailsQTYOrdered] = @fldOrderDetailsQTYOrdered, [fldOrderDetailsQTYReceived] = @fldOrderDetailsQTYReceived, [fldOrderDetailsItemNote] = @fldOrderDetailsItemNote, [fldOrderDetailsQTYWeightOrdered] = @fldOrderDetailsQTYWeightOrdered, [fldOrderDetailsQTYWeightReceived] = @fldOrderDetailsQTYWeightReceived, [fldOrderDetailsQTY] = @fldOrderDetailsQTY, [fldOrderDetailsItemType] = @fldOrderDetailsItemType, [fldOrderDetailsItemWeightBase] = @fldOrderDetailsItemWeightBase, [fldOrderDetailsItemPicked] = @fldOrderDetailsItemPicked, [fldOrderDetailsItemTax] = @fldOrderDetailsItemTax WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"
            Using cnPCS As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnPCS.Open()
                Using cmdUpdate As SqlCommand = New SqlCommand(strSql, cnPCS)
                    cmdUpdate.CommandTimeout = 30
                    ' Because the keys also come from drRow, the row's current key values select
                    ' the record. If they were changed after loading, a different row, or none, is
                    ' updated.
                    cmdUpdate.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldOrderID)
                    cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsUnitPrice)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYOrdered)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYReceived)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldOrderDetailsItemNote)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYWeightOrdered)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYWeightReceived)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTY)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldOrderDetailsItemType)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = drRow.Item(FieldNamefldOrderDetailsItemWeightBase)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = drRow.Item(FieldNamefldOrderDetailsItemPicked)
                    cmdUpdate.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = drRow.Item(FieldNamefldOrderDetailsItemTax)
                    cmdUpdate.ExecuteNonQuery()
                End Using
                cnPCS.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Update: Error updating record in table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only the columns named by aspParams on the row matching the two keys. Each
    ''' parameter's name, minus its leading '@', is used as the column name, so the names must match
    ''' OrderDetails columns exactly. Type, size and value come from the caller's SqlParameter as it
    ''' was built.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldOrderID As Long, _
                             ByVal strfldProductCode As String, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            ' Collects one "column = placeholder" fragment per parameter, in the order the
            ' parameters were given.
            Dim lstFields As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                ' Every name is checked before the connection is opened, so a malformed name fails
                ' without any database round trip.
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a parameter named "@fldOrderDetailsItemPicked" yields
                ' "[fldOrderDetailsItemPicked] = @fldOrderDetailsItemPicked". TrimStart removes
                ' every leading '@', not just the first.
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' With two parameters, @a and @b, the fragments join as "[a] = @a, [b] = @b", followed
            ' by the fixed WHERE on the key pair.
            strSql = "UPDATE [OrderDetails] SET " & String.Join(", ", lstFields.ToArray) & " WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            Using scConnection As SqlConnection = New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using cmUpdate As SqlCommand = New SqlCommand(strSql, scConnection)
                    cmUpdate.CommandTimeout = 30
                    ' The key parameters are added here under these names, so aspParams must not
                    ' use @fldOrderID or @fldProductCode.
                    cmUpdate.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = lngfldOrderID
                    cmUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    ' AddRange places the caller's SqlParameter objects in this command's
                    ' collection. A SqlParameter can belong to only one collection at a time, so
                    ' callers build fresh parameters for each call.
                    cmUpdate.Parameters.AddRange(aspParams)
                    cmUpdate.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Update: Error updating record in table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Typed-argument overload that runs on the caller's connection, which must already be open.
    ''' The command borrows it, and the connection is left open afterwards for the caller's next
    ''' statement.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal lngfldOrderID As Long, _
                             ByVal strfldProductCode As String, _
                             ByVal decfldOrderDetailsUnitPrice As Decimal, _
                             ByVal decfldOrderDetailsQTYOrdered As Decimal, _
                             ByVal decfldOrderDetailsQTYReceived As Decimal, _
                             ByVal strfldOrderDetailsItemNote As String, _
                             ByVal decfldOrderDetailsQTYWeightOrdered As Decimal, _
                             ByVal decfldOrderDetailsQTYWeightReceived As Decimal, _
                             ByVal decfldOrderDetailsQTY As Decimal, _
                             ByVal strfldOrderDetailsItemType As String, _
                             ByVal blnfldOrderDetailsItemWeightBase As Boolean, _
                             ByVal blnfldOrderDetailsItemPicked As Boolean, _
                             ByVal intfldOrderDetailsItemTax As Integer)
        Try
            Const strSql As String = "UPDATE [OrderDetails] SET [fldOrderDetailsUnitPrice] = @fldOrderDetailsUnitPrice, [fldOrderDetailsQTYOrdered] = @fldOrderDetailsQTYOrdered, [fldOrderDetailsQTYReceived] = @fldOrderDetailsQTYReceived, [fldOrderDetailsItemNote] = @fldOrderDetailsItemNote, [fldOrderDetailsQTYWeightOrdered] = @fldOrderDetailsQTYWeightOrdered, [fldOrderDetailsQTYWeightReceived] = @fldOrderDetailsQTYWeightReceived, [fldOrderDetailsQTY] = @fldOrderDetailsQTY, [fldOrderDetailsItemType] = @fldOrderDetailsItemType, [fldOrderDetailsItemWeightBase] = @fldOrderDetailsItemWeightBase, [fldOrderDetailsItemPicked] = @fldOrderDetailsItemPicked, [fldOrderDetailsItemTax] = @fldOrderDetailsItemTax WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"
            ' Disposing this command at the end of the Using block does not close scConnection.
            Using cmdUpdate As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = lngfldOrderID
                cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdUpdate.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = decfldOrderDetailsUnitPrice
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYOrdered
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYReceived
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = strfldOrderDetailsItemNote
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightOrdered
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = decfldOrderDetailsQTYWeightReceived
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = decfldOrderDetailsQTY
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = strfldOrderDetailsItemType
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = blnfldOrderDetailsItemWeightBase
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = blnfldOrderDetailsItemPicked
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = intfldOrderDetailsItemTax
                ' On failure the exception is wrapped below and scConnection stays open, so the
                ' caller decides whether to close it or carry on.
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Update: Error updating record in table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based overload on the caller's open connection. Keys and values come from drRow exactly
    ''' as in the row overload that opens its own connection, and the connection stays open
    ''' afterwards.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal drRow As clsDrOrderDetails)
        Try
            Const strSql As String = "UPDATE [OrderDetails] SET [fldOrderDetailsUnitPrice] = @fldOrderDetailsUnitPrice, [fldOrderDetailsQTYOrdered] = @fldOrderDetailsQTYOrdered, [fldOrderDetailsQTYReceived] = @fldOrderDetailsQTYReceived, [fldOrderDetailsItemNote] = @fldOrderDetailsItemNote, [fldOrderDetailsQTYWeightOrdered] = @fldOrderDetailsQTYWeightOrdered, [fldOrderDetailsQTYWeightReceived] = @fldOrderDetailsQTYWeightReceived, [fldOrderDetailsQTY] = @fldOrderDetailsQTY, [fldOrderDetailsItemType] = @fldOrderDetailsItemType, [fldOrderDetailsItemWeightBase] = @fldOrderDetailsItemWeightBase, [fldOrderDetailsItemPicked] = @fldOrderDetailsItemPicked, [fldOrderDetailsItemTax] = @fldOrderDetailsItemTax WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"
            Using cmdUpdate As SqlCommand = New SqlCommand(strSql, scConnection)
                cmdUpdate.CommandTimeout = 30
                cmdUpdate.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldOrderID)
                cmdUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
                cmdUpdate.Parameters.Add("@fldOrderDetailsUnitPrice", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsUnitPrice)
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTYOrdered", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYOrdered)
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTYReceived", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYReceived)
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldOrderDetailsItemNote)
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTYWeightOrdered", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYWeightOrdered)
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTYWeightReceived", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTYWeightReceived)
                cmdUpdate.Parameters.Add("@fldOrderDetailsQTY", SqlDbType.Money).Value = drRow.Item(FieldNamefldOrderDetailsQTY)
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemType", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldOrderDetailsItemType)
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemWeightBase", SqlDbType.Bit).Value = drRow.Item(FieldNamefldOrderDetailsItemWeightBase)
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemPicked", SqlDbType.Bit).Value = drRow.Item(FieldNamefldOrderDetailsItemPicked)
                cmdUpdate.Parameters.Add("@fldOrderDetailsItemTax", SqlDbType.Int).Value = drRow.Item(FieldNamefldOrderDetailsItemTax)
                cmdUpdate.ExecuteNonQuery()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Update: Error updating record in table ""OrderDetails"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Partial-column update on the caller's open connection. It builds its SET clause from
    ''' aspParams the same way as the ParamArray overload that opens its own connection, with the
    ''' same naming rules.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal lngfldOrderID As Long, _
                             ByVal strfldProductCode As String, _
                             ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim strSql As String
            Dim lstFields As New List(Of String)

            ' The name check runs before any command is built, so a bad name throws before the
            ' caller's connection is used.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@"c) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            strSql = "UPDATE [OrderDetails] SET " & String.Join(", ", lstFields.ToArray) & " WHERE [fldOrderID] = @fldOrderID AND [fldProductCode] = @fldProductCode"

            Using cmUpdate As SqlCommand = New SqlCommand(strSql, scConnection)
                cmUpdate.CommandTimeout = 30
                cmUpdate.Parameters.Add("@fldOrderID", SqlDbType.BigInt).Value = lngfldOrderID
                cmUpdate.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                ' Adding aspParams after the key parameters is fine because SqlClient binds
                ' parameters by name, not by position.
                cmUpdate.Parameters.AddRange(aspParams)
                ' As in the other updates, the affected count is ignored, so a key pair matching
                ' no row is not reported.
                cmUpdate.ExecuteNonQuery()
            End Using

        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbOrderDetails.Update: Error updating record in table ""OrderDetails"": " & ex.Message, ex)
        End Try

    End Sub

End Class
