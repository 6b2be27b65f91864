' Writes new rows to the FreshStock table through SqlClient, in overloads that differ in where the
' values come from and who owns the connection. Values arrive either as typed arguments or from a
' clsDrFreshStock row, which is read through the column-name constants declared at the top.
' Auto-key variants leave fldFreshStockID to the server and read it back with SELECT @@Identity on
' the same connection, then return it or store it in the row. Manual-key variants send the ID
' explicitly. Overloads without a connection argument open and dispose their own from
' modGlobals.Connection.PcsConnectionString, while the others use the caller's open connection
' and, in one case, the caller's transaction.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbFreshStock
    ''' <summary>
    ''' Column names and SQL types of FreshStock, one pair per column. The row-based overloads index
    ''' clsDrFreshStock by these names, so each name must match a column of that row exactly, or the
    ''' lookup fails before any SQL is sent.
    ''' </summary>
    Public Const FieldNamefldFreshStockID As String = "fldFreshStockID"
    Public Const FieldTypefldFreshStockID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' Quantity is stored as SQL money, which keeps four decimal places, so a Decimal argument with
    ''' a finer scale does not reach the table unchanged.
    ''' </summary>
    Public Const FieldNamefldFreshStockQuantity As String = "fldFreshStockQuantity"
    Public Const FieldTypefldFreshStockQuantity As SqlDbType = SqlDbType.Money

    ''' <summary>
    ''' SQL datetime has a narrower range than .NET Date. An uninitialized Date (Date.MinValue)
    ''' falls outside it and makes the insert fail, which reaches the caller as the wrapped
    ''' ApplicationException.
    ''' </summary>
    Public Const FieldNamefldFreshStockDateTime As String = "fldFreshStockDateTime"
    Public Const FieldTypefldFreshStockDateTime As SqlDbType = SqlDbType.DateTime

    Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
    Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt

    ''' <summary>
    ''' Bit receives the Boolean as 1 for True and 0 for False.
    ''' </summary>
    Public Const FieldNamefldFreshStockState As String = "fldFreshStockState"
    Public Const FieldTypefldFreshStockState As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Barcode and product code are VarChar parameters added without a size, so SqlClient sizes
    ''' each parameter from the string it is given.
    ''' </summary>
    Public Const FieldNamefldFreshStockBarcode As String = "fldFreshStockBarcode"
    Public Const FieldTypefldFreshStockBarcode As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' BigInt pairs with the Long arguments and matches fldFreshStockID, which is also BigInt.
    ''' </summary>
    Public Const FieldNamefldFreshStockTypeID As String = "fldFreshStockTypeID"
    Public Const FieldTypefldFreshStockTypeID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldProductCode As String = "fldProductCode"
    Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar

#Region "InsertDatabaseRecords"

    Friend Shared Function Insert(ByVal decfldFreshStockQuantity As Decimal, ByVal dtfldFreshStockDateTime As Date, ByVal shtfldOperatorCode As Short, ByVal blnfldFreshStockState As Boolean, ByVal strfldFreshStockBarcode As String, ByVal lngfldFreshStockTypeID As Long, ByVal strfldProductCode As String) As Long
        Try

            ' fldFreshStockID is left out of the column list so the server assigns it.
            Const strSQL As String = "INSERT INTO [FreshStock] " & _
                "([fldFreshStockQuantity], " & _
                "[fldFreshStockDateTime], " & _
                "[fldOperatorCode], " & _
                "[fldFreshStockState], " & _
                "[fldFreshStockBarcode], " & _
                "[fldFreshStockTypeID], " & _
                "[fldProductCode]) " & _
                "VALUES (@fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, @fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened here and closed by the Using block, so nothing outlives
                ' the call, even when an exception leaves the block early.
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The timeout is in seconds and applies to each command separately.
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = decfldFreshStockQuantity
                    scCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = dtfldFreshStockDateTime
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    scCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = blnfldFreshStockState
                    scCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = strfldFreshStockBarcode
                    scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    scCommand.ExecuteNonQuery()
                End Using

                ' This query runs only after ExecuteNonQuery has returned, on the same still-open
                ' connection, so the session still holds the identity from the row just inserted.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' ExecuteScalar returns @@Identity as a boxed numeric value, and CType
                    ' converts it to Long. If the session produced no identity, the result is
                    ' DBNull, the conversion throws, and the error is wrapped below.
                    Insert = CType(scCommand.ExecuteScalar, Long)
                End Using

                ' The explicit Close runs only on success. On any failure, leaving the Using block
                ' disposes the connection instead.
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            ' A thread abort is rethrown as is, so it is not wrapped in an ApplicationException
            ' like other failures and callers see the abort itself.
            Throw
        Catch ex As Exception
            ' Every other failure, whether it comes from opening the connection, a constraint, a
            ' timeout or the cast, becomes an ApplicationException. The message names the method
            ' and table, and the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbFreshStock.Insert: Error inserting record to table ""FreshStock"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row with a caller-chosen fldFreshStockID on a private connection. The batch
    ''' switches IDENTITY_INSERT on for FreshStock, inserts the row, and switches it off again. It
    ''' returns nothing, because the caller already knows the key. A duplicate ID makes the server
    ''' reject the insert, and that failure is wrapped like any other.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldFreshStockID As Long, ByVal decfldFreshStockQuantity As Decimal, ByVal dtfldFreshStockDateTime As Date, ByVal shtfldOperatorCode As Short, ByVal blnfldFreshStockState As Boolean, ByVal strfldFreshStockBarcode As String, ByVal lngfldFreshStockTypeID As Long, ByVal strfldProductCode As String)
        Try

            ' IDENTITY_INSERT is a session setting, so turning it on and off inside this one batch
            ' on this connection keeps it from affecting other connections. Without it, the server
            ' refuses an explicit value for the identity column.
            Const strSQL As String = "SET IDENTITY_INSERT [FreshStock] ON; INSERT INTO [FreshStock] " & _
                "([fldFreshStockID], " & _
                "[fldFreshStockQuantity], " & _
                "[fldFreshStockDateTime], " & _
                "[fldOperatorCode], " & _
                "[fldFreshStockState], " & _
                "[fldFreshStockBarcode], " & _
                "[fldFreshStockTypeID], " & _
                "[fldProductCode]) " & _
                "VALUES (@fldFreshStockID, @fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, @fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode); SET IDENTITY_INSERT [FreshStock] OFF"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = lngfldFreshStockID
                    scCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = decfldFreshStockQuantity
                    scCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = dtfldFreshStockDateTime
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    scCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = blnfldFreshStockState
                    scCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = strfldFreshStockBarcode
                    scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    scCommand.ExecuteNonQuery()
                End Using

                ' As in the first overload, this Close runs only on success, and disposal covers
                ' the failure paths.
                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Insert: Error inserting record to table ""FreshStock"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based counterpart of the first Insert. It takes every value from drRow by column name
    ''' and, after the insert, writes the generated identity back into the row's fldFreshStockID
    ''' column instead of returning it. Because values come straight from the row, a DBNull field is
    ''' sent as SQL NULL, and the table's own constraints then decide whether the row is accepted.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrFreshStock)
        Try

            Const strSQL As String = "INSERT INTO [FreshStock] " & _
                "([fldFreshStockQuantity], " & _
                "[fldFreshStockDateTime], " & _
                "[fldOperatorCode], " & _
                "[fldFreshStockState], " & _
                "[fldFreshStockBarcode], " & _
                "[fldFreshStockTypeID], " & _
                "[fldProductCode]) " & _
                "VALUES (@fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, @fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Each value is read from the row through its column-name constant; the
                    ' parameter type set here controls how SqlClient converts the object it
                    ' receives.
                    scCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldFreshStockQuantity)
                    scCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldFreshStockDateTime)
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    scCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockState)
                    scCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockBarcode)
                    scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    scCommand.ExecuteNonQuery()
                End Using

                ' The identity query must follow the insert on the same connection, or @@Identity
                ' would not refer to this row.
                Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scCommand.CommandTimeout = 30
                    ' The raw scalar is assigned without a cast, so any conversion to the column's
                    ' type is left to clsDrFreshStock's indexer.
                    drRow(FieldNamefldFreshStockID) = scCommand.ExecuteScalar
                End Using

                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.InsertAutoKeys: Error inserting record to table ""FreshStock"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based counterpart of the explicit-ID Insert. It sends the row's own fldFreshStockID
    ''' inside the same IDENTITY_INSERT ON/OFF batch and leaves the row unchanged. The ID must
    ''' already be set in the row and must not exist in the table, or the server rejects the insert.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrFreshStock)
        Try

            Const strSQL As String = "SET IDENTITY_INSERT [FreshStock] ON; INSERT INTO [FreshStock] " & _
                "([fldFreshStockID], " & _
                "[fldFreshStockQuantity], " & _
                "[fldFreshStockDateTime], " & _
                "[fldOperatorCode], " & _
                "[fldFreshStockState], " & _
                "[fldFreshStockBarcode], " & _
                "[fldFreshStockTypeID], " & _
                "[fldProductCode]) " & _
                "VALUES (@fldFreshStockID, @fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, @fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode); SET IDENTITY_INSERT [FreshStock] OFF"
            ' The connection is private to this call, so the IDENTITY_INSERT setting in the batch
            ' ends with it.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockID)
                    scCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldFreshStockQuantity)
                    scCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldFreshStockDateTime)
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    scCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockState)
                    scCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockBarcode)
                    scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using
        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Insert: Error inserting record to table ""FreshStock"": " + ex.Message, ex)
        End Try
    End Sub

    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal decfldFreshStockQuantity As Decimal, ByVal dtfldFreshStockDateTime As Date, ByVal shtfldOperatorCode As Short, ByVal blnfldFreshStockState As Boolean, ByVal strfldFreshStockBarcode As String, ByVal lngfldFreshStockTypeID As Long, ByVal strfldProductCode As String) As Long
        Try

            Const strSQL As String = "INSERT INTO [FreshStock] " & _
                "([fldFreshStockQuantity], " & _
                "[fldFreshStockDateTime], " & _
                "[fldOperatorCode], " & _
                "[fldFreshStockState], " & _
                "[fldFreshStockBarcode], " & _
                "[fldFreshStockTypeID], " & _
                "[fldProductCode]) " & _
                "VALUES (@fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, @fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"
            ' The SQL text matches the private-connection version; only the connection source
            ' differs.
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = decfldFreshStockQuantity
                scCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = dtfldFreshStockDateTime
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = blnfldFreshStockState
                scCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = strfldFreshStockBarcode
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scCommand.ExecuteNonQuery()
            End Using

            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                ' The conversion and DBNull behaviour are as in the first overload.
                Insert = CType(scCommand.ExecuteScalar, Long)
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Insert: Error inserting record to table ""FreshStock"": " + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Explicit-ID insert on the caller's connection. Unlike the private-connection version, this
    ''' SQL does not switch IDENTITY_INSERT, so the caller must have turned it on for FreshStock on
    ''' this connection beforehand. Otherwise the server refuses the explicit fldFreshStockID value.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldFreshStockID As Long, ByVal decfldFreshStockQuantity As Decimal, ByVal dtfldFreshStockDateTime As Date, ByVal shtfldOperatorCode As Short, ByVal blnfldFreshStockState As Boolean, ByVal strfldFreshStockBarcode As String, ByVal lngfldFreshStockTypeID As Long, ByVal strfldProductCode As String)
        Try

            ' The batch has no SET IDENTITY_INSERT, which leaves that session setting entirely to
            ' whoever owns the connection.
            Const strSQL As String = "INSERT INTO [FreshStock] " & _
                "([fldFreshStockID], " & _
                "[fldFreshStockQuantity], " & _
                "[fldFreshStockDateTime], " & _
                "[fldOperatorCode], " & _
                "[fldFreshStockState], " & _
                "[fldFreshStockBarcode], " & _
                "[fldFreshStockTypeID], " & _
                "[fldProductCode]) " & _
                "VALUES (@fldFreshStockID, @fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, @fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = lngfldFreshStockID
                scCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = decfldFreshStockQuantity
                scCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = dtfldFreshStockDateTime
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = blnfldFreshStockState
                scCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = strfldFreshStockBarcode
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Insert: Error inserting record to table ""FreshStock"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based auto-key insert on the caller's open connection. The generated fldFreshStockID is
    ''' written back into drRow, and the connection stays open for the caller's next statements.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrFreshStock)
        Try

            Const strSQL As String = "INSERT INTO [FreshStock] " & _
                "([fldFreshStockQuantity], " & _
                "[fldFreshStockDateTime], " & _
                "[fldOperatorCode], " & _
                "[fldFreshStockState], " & _
                "[fldFreshStockBarcode], " & _
                "[fldFreshStockTypeID], " & _
                "[fldProductCode]) " & _
                "VALUES (@fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, @fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldFreshStockQuantity)
                scCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldFreshStockDateTime)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockState)
                scCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockBarcode)
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.ExecuteNonQuery()
            End Using

            ' This runs directly after the insert on the caller's connection, so the identity it
            ' reads belongs to this row.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scCommand.CommandTimeout = 30
                drRow(FieldNamefldFreshStockID) = scCommand.ExecuteScalar
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.InsertAutoKeys: Error inserting record to table ""FreshStock"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based explicit-ID insert on the caller's connection. Like the other caller-connection
    ''' variant with an explicit key, it relies on the caller having enabled IDENTITY_INSERT for
    ''' FreshStock on that session. The row's ID is sent as is, and the row is not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrFreshStock)
        Try

            ' The SQL contains no IDENTITY_INSERT statements, in contrast to the
            ' private-connection InsertManualKeys.
            Const strSQL As String = "INSERT INTO [FreshStock] " & _
                "([fldFreshStockID], " & _
                "[fldFreshStockQuantity], " & _
                "[fldFreshStockDateTime], " & _
                "[fldOperatorCode], " & _
                "[fldFreshStockState], " & _
                "[fldFreshStockBarcode], " & _
                "[fldFreshStockTypeID], " & _
                "[fldProductCode]) " & _
                "VALUES (@fldFreshStockID, @fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, @fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"
            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldFreshStockID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockID)
                scCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = drRow(FieldNamefldFreshStockQuantity)
                scCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldFreshStockDateTime)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockState)
                scCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockBarcode)
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Insert: Error inserting record to table ""FreshStock"": " + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Auto-key insert inside a transaction the caller owns. Both the insert and the identity query
    ''' are enlisted in stTransaction, because SqlClient refuses to run a command on a connection
    ''' with a pending local transaction unless the command carries that transaction. The returned
    ''' ID is valid only if the caller commits. After a rollback, the row is gone, but the value has
    ''' already been returned.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal decfldFreshStockQuantity As Decimal, ByVal dtfldFreshStockDateTime As Date, ByVal shtfldOperatorCode As Short, ByVal blnfldFreshStockState As Boolean, ByVal strfldFreshStockBarcode As String, ByVal lngfldFreshStockTypeID As Long, ByVal strfldProductCode As String) As Long
        Try

            Const strSQL As String = "INSERT INTO [FreshStock] " & _
                "([fldFreshStockQuantity], " & _
                "[fldFreshStockDateTime], " & _
                "[fldOperatorCode], " & _
                "[fldFreshStockState], " & _
                "[fldFreshStockBarcode], " & _
                "[fldFreshStockTypeID], " & _
                "[fldProductCode]) " & _
                "VALUES (@fldFreshStockQuantity, @fldFreshStockDateTime, @fldOperatorCode, @fldFreshStockState, @fldFreshStockBarcode, @fldFreshStockTypeID, @fldProductCode)"
            ' The transaction is passed to the constructor, so the command joins it; the
            ' connection must be the one stTransaction was started on.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldFreshStockQuantity", SqlDbType.Money).Value = decfldFreshStockQuantity
                scCommand.Parameters.Add("@fldFreshStockDateTime", SqlDbType.DateTime).Value = dtfldFreshStockDateTime
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scCommand.Parameters.Add("@fldFreshStockState", SqlDbType.Bit).Value = blnfldFreshStockState
                scCommand.Parameters.Add("@fldFreshStockBarcode", SqlDbType.VarChar).Value = strfldFreshStockBarcode
                scCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scCommand.ExecuteNonQuery()
            End Using

            ' The identity query joins the same transaction and session, so it sees the row
            ' inserted just above even before a commit.
            Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The cast and DBNull behaviour are as in the other returning overloads. A failure
                ' here leaves the transaction open for the caller to roll back.
                Insert = CType(scCommand.ExecuteScalar, Long)
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbFreshStock.Insert: Error inserting record to table ""FreshStock"": " + ex.Message, ex)
        End Try
    End Function

#End Region

End Class
