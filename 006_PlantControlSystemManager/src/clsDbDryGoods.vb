' Writes single rows of the DryGoods table with parameterized SQL. There is an INSERT of all ten
' columns and an UPDATE of the nine non-key columns, matched on fldDryGoodCode. Each statement has
' overloads that take either the column values one by one or a clsDrDryGoods row read through the
' FieldName constants. Insert comes in three forms: on a connection it opens and closes itself
' from Connection.PcsConnectionString, on a caller's open connection, or on a caller's connection
' inside the caller's transaction. Update only opens its own connection. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as InnerException.
Partial Friend NotInheritable Class clsDbDryGoods

#Region " Constants "

    ''' <summary>
    ''' Column names and SQL types of DryGoods, one pair per column. The FieldName strings are the
    ''' keys used to read values out of a clsDrDryGoods row, so each must match that row's column
    ''' name exactly.
    ''' </summary>
    Public Const FieldNamefldDryGoodCode As String = "fldDryGoodCode"
    ''' <summary>
    ''' The FieldType values repeat the SqlDbType passed to Parameters.Add in the statements below.
    ''' Those calls name their types directly, so changing a constant here does not change them.
    ''' </summary>
    Public Const FieldTypefldDryGoodCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldDryGoodDescription As String = "fldDryGoodDescription"
    Public Const FieldTypefldDryGoodDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldDryGoodPrice As String = "fldDryGoodPrice"
    ''' <summary>
    ''' Price is typed Decimal, while the stock levels below are Money. Money keeps four decimal
    ''' places, so a level passed as 12.5 is stored as 12.5000.
    ''' </summary>
    Public Const FieldTypefldDryGoodPrice As SqlDbType = SqlDbType.Decimal
    Public Const FieldNamefldDryGoodLevel As String = "fldDryGoodLevel"
    Public Const FieldTypefldDryGoodLevel As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldDryGoodMinLevel As String = "fldDryGoodMinLevel"
    Public Const FieldTypefldDryGoodMinLevel As SqlDbType = SqlDbType.Money
    Public Const FieldNamefldDryGoodReorderLevel As String = "fldDryGoodReorderLevel"
    Public Const FieldTypefldDryGoodReorderLevel As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' Bit column: a Boolean True is sent as 1 and False as 0.
    ''' </summary>
    Public Const FieldNamefldDryGoodActive As String = "fldDryGoodActive"
    Public Const FieldTypefldDryGoodActive As SqlDbType = SqlDbType.Bit
    Public Const FieldNamefldUnitMeasure As String = "fldUnitMeasure"
    Public Const FieldTypefldUnitMeasure As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldSupplierCode As String = "fldSupplierCode"
    Public Const FieldTypefldSupplierCode As SqlDbType = SqlDbType.VarChar
    ''' <summary>
    ''' The casing ReadLEvel is spelled the same way in every SQL string and parameter name below.
    ''' Keep all of them identical when renaming.
    ''' </summary>
    Public Const FieldNamefldDryGoodReadLEvel As String = "fldDryGoodReadLEvel"
    Public Const FieldTypefldDryGoodReadLEvel As SqlDbType = SqlDbType.Money

#End Region 'Constants

#Region " Insert "

#Region " Insert without connection/transaction "

    ''' <summary>
    ''' Inserts one row from explicit values and opens a dedicated connection for that one
    ''' statement. The row therefore commits on its own and cannot join a caller's transaction; use
    ''' the scConnection overloads to group it with other writes.
    ''' </summary>
    Friend Overloads Shared Sub Insert( _
     ByVal strfldDryGoodCode As String, _
     ByVal strfldDryGoodDescription As String, _
     ByVal decfldDryGoodPrice As Decimal, _
     ByVal decfldDryGoodLevel As Decimal, _
     ByVal decfldDryGoodMinLevel As Decimal, _
     ByVal decfldDryGoodReorderLevel As Decimal, _
     ByVal blnfldDryGoodActive As Boolean, _
     ByVal strfldUnitMeasure As String, _
     ByVal strfldSupplierCode As String, _
     ByVal decfldDryGoodReadLEvel As Decimal)

        ' Opening the connection is inside the Try as well. A bad connection string or an
        ' unreachable server therefore also surfaces as the wrapped ApplicationException.
        Try
            ' Each @name in VALUES matches the column at the same position in the column list.
            ' Reordering one list without the other stores values in the wrong columns, while the
            ' Add calls bind by name and need no particular order.
            Dim strSQL As String = "INSERT INTO [DryGoods] (" _
           & "[fldDryGoodCode], " _
           & "[fldDryGoodDescription], " _
           & "[fldDryGoodPrice], " _
           & "[fldDryGoodLevel], " _
           & "[fldDryGoodMinLevel], " _
           & "[fldDryGoodReorderLevel], " _
           & "[fldDryGoodActive], " _
           & "[fldUnitMeasure], " _
           & "[fldSupplierCode], " _
           & "[fldDryGoodReadLEvel]" _
           & ") VALUES (" _
           & "@fldDryGoodCode, " _
           & "@fldDryGoodDescription, " _
           & "@fldDryGoodPrice, " _
           & "@fldDryGoodLevel, " _
           & "@fldDryGoodMinLevel, " _
           & "@fldDryGoodReorderLevel, " _
           & "@fldDryGoodActive, " _
           & "@fldUnitMeasure, " _
           & "@fldSupplierCode, " _
           & "@fldDryGoodReadLEvel" _
           & ")"


            ' Using disposes the connection even when ExecuteNonQuery throws, so a failed insert
            ' still returns the connection.
            Using scControl As New Data.SqlClient.SqlConnection(Connection.PcsConnectionString)

                scControl.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scControl)

                    ' Thirty seconds. A statement that runs longer is cancelled, and the timeout
                    ' SqlException is wrapped like any other failure.
                    scCommand.CommandTimeout = 30

                    '' Primary Key - Manual
                    scCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode

                    ' A String argument of Nothing leaves the parameter value unset, and SQL
                    ' Server rejects it as a parameter that was not supplied. These typed
                    ' overloads therefore cannot store NULL in the VarChar columns.
                    scCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = strfldDryGoodDescription

                    ' No precision or scale is set, so SqlClient takes them from the Decimal value
                    ' itself.
                    scCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = decfldDryGoodPrice

                    scCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = decfldDryGoodLevel

                    scCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = decfldDryGoodMinLevel

                    scCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = decfldDryGoodReorderLevel

                    scCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = blnfldDryGoodActive

                    scCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

                    scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode

                    scCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = decfldDryGoodReadLEvel

                    ' The affected-row count is discarded, so success means only that SQL Server
                    ' raised no error. A duplicate code or any constraint the table enforces comes
                    ' back as a SqlException, which the handler below wraps.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Reached only on success. On failure the enclosing Using still disposes the
                ' connection, which closes it.
                scControl.Close()

            End Using

        Catch exp As Threading.ThreadAbortException

            ' Rethrown as is, so that the handler below does not turn an aborting thread into an
            ' ApplicationException.
            Throw

        Catch exp As Exception

            ' The original exception stays as InnerException, and its message is also appended. A
            ' log that prints only Message therefore still shows the SQL Server error text.
            Throw New ApplicationException("clsDbDryGoods.Insert: Error inserting record to table ""DryGoods"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same INSERT as the value overload, but reads each value from drRow through the
    ''' FieldName constants, so the row must carry all ten columns. Whatever object the row returns
    ''' is bound unchanged; if it is DBNull.Value, SQL NULL is sent, which the typed overloads
    ''' cannot do.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys( _
     ByVal drRow As clsDrDryGoods)

        Try
            ' Identical to the statement in Insert. When a column is added or renamed, all six
            ' INSERT strings must be kept in step.
            Dim strSQL As String = "INSERT INTO [DryGoods] (" _
           & "[fldDryGoodCode], " _
           & "[fldDryGoodDescription], " _
           & "[fldDryGoodPrice], " _
           & "[fldDryGoodLevel], " _
           & "[fldDryGoodMinLevel], " _
           & "[fldDryGoodReorderLevel], " _
           & "[fldDryGoodActive], " _
           & "[fldUnitMeasure], " _
           & "[fldSupplierCode], " _
           & "[fldDryGoodReadLEvel]" _
           & ") VALUES (" _
           & "@fldDryGoodCode, " _
           & "@fldDryGoodDescription, " _
           & "@fldDryGoodPrice, " _
           & "@fldDryGoodLevel, " _
           & "@fldDryGoodMinLevel, " _
           & "@fldDryGoodReorderLevel, " _
           & "@fldDryGoodActive, " _
           & "@fldUnitMeasure, " _
           & "@fldSupplierCode, " _
           & "@fldDryGoodReadLEvel" _
           & ")"


            ' As in Insert, each call gets its own connection, so the row is written in a
            ' statement that commits independently.
            Using scControl As New Data.SqlClient.SqlConnection(Connection.PcsConnectionString)

                scControl.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scControl)

                    scCommand.CommandTimeout = 30

                    '' Primary Key - Manual
                    scCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodCode)

                    ' The object from drRow is assigned as is, and SqlClient converts it to
                    ' VarChar only at execution. A value of an unsuitable type therefore fails at
                    ' ExecuteNonQuery, inside the Try.
                    scCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodDescription)

                    scCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = drRow(FieldNamefldDryGoodPrice)

                    scCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodLevel)

                    scCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodMinLevel)

                    scCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodReorderLevel)

                    ' The row's value here must convert to a boolean; DBNull.Value is sent as
                    ' NULL.
                    scCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = drRow(FieldNamefldDryGoodActive)

                    scCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)

                    scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)

                    scCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodReadLEvel)

                    ' As in Insert, the number of affected rows is not checked.
                    scCommand.ExecuteNonQuery()

                End Using

                scControl.Close()

            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            ' This text names Insert for this method too. The stack trace, not the message, shows
            ' which of the two overloads failed.
            Throw New ApplicationException("clsDbDryGoods.Insert: Error inserting record to table ""DryGoods"": " & exp.Message, exp)

        End Try

    End Sub

#End Region 'Insert without connection/transaction

#Region " Insert with connection, without transaction "

    ''' <summary>
    ''' Runs the INSERT on a connection the caller owns. It must already be open, and it is not
    ''' opened, closed or disposed here, so the caller can reuse it. If a transaction is active on
    ''' that connection, call the overload taking stTransaction, because SqlClient refuses to
    ''' execute a command without its transaction in that case.
    ''' </summary>
    Friend Overloads Shared Sub Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal strfldDryGoodCode As String, _
     ByVal strfldDryGoodDescription As String, _
     ByVal decfldDryGoodPrice As Decimal, _
     ByVal decfldDryGoodLevel As Decimal, _
     ByVal decfldDryGoodMinLevel As Decimal, _
     ByVal decfldDryGoodReorderLevel As Decimal, _
     ByVal blnfldDryGoodActive As Boolean, _
     ByVal strfldUnitMeasure As String, _
     ByVal strfldSupplierCode As String, _
     ByVal decfldDryGoodReadLEvel As Decimal)

        ' Only the command is created and disposed inside this Try. A connection that is not open
        ' shows up as an InvalidOperationException from ExecuteNonQuery, which is wrapped below.
        Try
            Dim strSQL As String = "INSERT INTO [DryGoods] (" _
           & "[fldDryGoodCode], " _
           & "[fldDryGoodDescription], " _
           & "[fldDryGoodPrice], " _
           & "[fldDryGoodLevel], " _
           & "[fldDryGoodMinLevel], " _
           & "[fldDryGoodReorderLevel], " _
           & "[fldDryGoodActive], " _
           & "[fldUnitMeasure], " _
           & "[fldSupplierCode], " _
           & "[fldDryGoodReadLEvel]" _
           & ") VALUES (" _
           & "@fldDryGoodCode, " _
           & "@fldDryGoodDescription, " _
           & "@fldDryGoodPrice, " _
           & "@fldDryGoodLevel, " _
           & "@fldDryGoodMinLevel, " _
           & "@fldDryGoodReorderLevel, " _
           & "@fldDryGoodActive, " _
           & "@fldUnitMeasure, " _
           & "@fldSupplierCode, " _
           & "@fldDryGoodReadLEvel" _
           & ")"

            ' The command is bound to scConnection with no transaction. Disposing it at End Using
            ' leaves the connection open for the caller.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                '' Primary Key - Manual
                scCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode

                scCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = strfldDryGoodDescription

                scCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = decfldDryGoodPrice

                scCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = decfldDryGoodLevel

                scCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = decfldDryGoodMinLevel

                scCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = decfldDryGoodReorderLevel

                scCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = blnfldDryGoodActive

                scCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode

                scCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = decfldDryGoodReadLEvel

                ' With no transaction the statement auto-commits, so the row is permanent as soon
                ' as this returns, whatever later statements on the connection do.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            ' Same wrapping as the other inserts; the caller's connection stays open even after a
            ' failure.
            Throw New ApplicationException("clsDbDryGoods.Insert: Error inserting record to table ""DryGoods"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based counterpart of the connection overload of Insert: values come from drRow by column
    ''' name, and the caller's open connection is used and left open.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal drRow As clsDrDryGoods)

        Try
            Dim strSQL As String = "INSERT INTO [DryGoods] (" _
           & "[fldDryGoodCode], " _
           & "[fldDryGoodDescription], " _
           & "[fldDryGoodPrice], " _
           & "[fldDryGoodLevel], " _
           & "[fldDryGoodMinLevel], " _
           & "[fldDryGoodReorderLevel], " _
           & "[fldDryGoodActive], " _
           & "[fldUnitMeasure], " _
           & "[fldSupplierCode], " _
           & "[fldDryGoodReadLEvel]" _
           & ") VALUES (" _
           & "@fldDryGoodCode, " _
           & "@fldDryGoodDescription, " _
           & "@fldDryGoodPrice, " _
           & "@fldDryGoodLevel, " _
           & "@fldDryGoodMinLevel, " _
           & "@fldDryGoodReorderLevel, " _
           & "@fldDryGoodActive, " _
           & "@fldUnitMeasure, " _
           & "@fldSupplierCode, " _
           & "@fldDryGoodReadLEvel" _
           & ")"

            ' Only the command belongs to this method; the connection stays with the caller.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                '' Primary Key - Manual
                scCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodCode)

                scCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodDescription)

                scCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = drRow(FieldNamefldDryGoodPrice)

                scCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodLevel)

                scCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodMinLevel)

                scCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodReorderLevel)

                scCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = drRow(FieldNamefldDryGoodActive)

                scCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)

                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)

                scCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodReadLEvel)

                ' Runs in auto-commit mode, as in the value overload above.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            ' The text names Insert here as well.
            Throw New ApplicationException("clsDbDryGoods.Insert: Error inserting record to table ""DryGoods"": " & exp.Message, exp)

        End Try

    End Sub

#End Region 'Insert with connection, without transaction

#Region " Insert with connection and transaction "

    ''' <summary>
    ''' Runs the INSERT on the caller's connection inside the caller's transaction. The row becomes
    ''' permanent only when the caller commits and is removed on rollback. stTransaction must have
    ''' been started on scConnection, because SqlClient rejects a command whose transaction belongs
    ''' to another connection.
    ''' </summary>
    Friend Overloads Shared Sub Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal strfldDryGoodCode As String, _
     ByVal strfldDryGoodDescription As String, _
     ByVal decfldDryGoodPrice As Decimal, _
     ByVal decfldDryGoodLevel As Decimal, _
     ByVal decfldDryGoodMinLevel As Decimal, _
     ByVal decfldDryGoodReorderLevel As Decimal, _
     ByVal blnfldDryGoodActive As Boolean, _
     ByVal strfldUnitMeasure As String, _
     ByVal strfldSupplierCode As String, _
     ByVal decfldDryGoodReadLEvel As Decimal)

        ' On error this method does not roll back. The wrapped exception leaves the choice between
        ' commit and rollback to the caller.
        Try
            Dim strSQL As String = "INSERT INTO [DryGoods] (" _
           & "[fldDryGoodCode], " _
           & "[fldDryGoodDescription], " _
           & "[fldDryGoodPrice], " _
           & "[fldDryGoodLevel], " _
           & "[fldDryGoodMinLevel], " _
           & "[fldDryGoodReorderLevel], " _
           & "[fldDryGoodActive], " _
           & "[fldUnitMeasure], " _
           & "[fldSupplierCode], " _
           & "[fldDryGoodReadLEvel]" _
           & ") VALUES (" _
           & "@fldDryGoodCode, " _
           & "@fldDryGoodDescription, " _
           & "@fldDryGoodPrice, " _
           & "@fldDryGoodLevel, " _
           & "@fldDryGoodMinLevel, " _
           & "@fldDryGoodReorderLevel, " _
           & "@fldDryGoodActive, " _
           & "@fldUnitMeasure, " _
           & "@fldSupplierCode, " _
           & "@fldDryGoodReadLEvel" _
           & ")"

            ' Passing stTransaction to the constructor enlists the command. This is required,
            ' because SqlClient will not run a command without it on a connection that has an open
            ' transaction.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                '' Primary Key - Manual
                scCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode

                scCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = strfldDryGoodDescription

                scCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = decfldDryGoodPrice

                scCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = decfldDryGoodLevel

                scCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = decfldDryGoodMinLevel

                scCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = decfldDryGoodReorderLevel

                scCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = blnfldDryGoodActive

                scCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode

                scCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = decfldDryGoodReadLEvel

                ' Until the caller commits, the new row is part of the pending transaction.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            ' The transaction is left as it was; the caller decides what happens to it.
            Throw New ApplicationException("clsDbDryGoods.Insert: Error inserting record to table ""DryGoods"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Row-based version of the transactional Insert, which lets several rows be written as one
    ''' unit. For example, three InsertManualKeys calls followed by one commit store all three rows,
    ''' while a rollback instead stores none.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal stTransaction As SqlClient.SqlTransaction, _
     ByVal drRow As clsDrDryGoods)

        Try
            Dim strSQL As String = "INSERT INTO [DryGoods] (" _
           & "[fldDryGoodCode], " _
           & "[fldDryGoodDescription], " _
           & "[fldDryGoodPrice], " _
           & "[fldDryGoodLevel], " _
           & "[fldDryGoodMinLevel], " _
           & "[fldDryGoodReorderLevel], " _
           & "[fldDryGoodActive], " _
           & "[fldUnitMeasure], " _
           & "[fldSupplierCode], " _
           & "[fldDryGoodReadLEvel]" _
           & ") VALUES (" _
           & "@fldDryGoodCode, " _
           & "@fldDryGoodDescription, " _
           & "@fldDryGoodPrice, " _
           & "@fldDryGoodLevel, " _
           & "@fldDryGoodMinLevel, " _
           & "@fldDryGoodReorderLevel, " _
           & "@fldDryGoodActive, " _
           & "@fldUnitMeasure, " _
           & "@fldSupplierCode, " _
           & "@fldDryGoodReadLEvel" _
           & ")"

            ' Enlisted in stTransaction for the same reason as in the transactional Insert.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                scCommand.CommandTimeout = 30

                '' Primary Key - Manual
                scCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodCode)

                scCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodDescription)

                scCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = drRow(FieldNamefldDryGoodPrice)

                scCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodLevel)

                scCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodMinLevel)

                scCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodReorderLevel)

                scCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = drRow(FieldNamefldDryGoodActive)

                scCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)

                scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)

                scCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodReadLEvel)

                ' Row count not checked. A failure here leaves any earlier inserts in the same
                ' transaction pending for the caller.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            ' Wrapped like the other inserts; no rollback is attempted.
            Throw New ApplicationException("clsDbDryGoods.Insert: Error inserting record to table ""DryGoods"": " & exp.Message, exp)

        End Try

    End Sub

#End Region 'Insert with connection and transaction

#End Region 'Insert

#Region " Update "

#Region " Update without connection/transaction "

    ''' <summary>
    ''' Overwrites the nine non-key columns of the row whose fldDryGoodCode equals
    ''' strfldDryGoodCode. The code itself appears only in the WHERE clause and is never changed.
    ''' Every column is written, so a caller changing one field must still pass the current values
    ''' of the others, or they are overwritten with what was passed.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal strfldDryGoodCode As String, _
     ByVal strfldDryGoodDescription As String, _
     ByVal decfldDryGoodPrice As Decimal, _
     ByVal decfldDryGoodLevel As Decimal, _
     ByVal decfldDryGoodMinLevel As Decimal, _
     ByVal decfldDryGoodReorderLevel As Decimal, _
     ByVal blnfldDryGoodActive As Boolean, _
     ByVal strfldUnitMeasure As String, _
     ByVal strfldSupplierCode As String, _
     ByVal decfldDryGoodReadLEvel As Decimal)

        Try
            ' The key is matched only by equality on @fldDryGoodCode, the same value INSERT stores
            ' in that column.
            Dim strSQL As String = "UPDATE [DryGoods] SET " _
           & "[fldDryGoodDescription] = @fldDryGoodDescription, " _
           & "[fldDryGoodPrice] = @fldDryGoodPrice, " _
           & "[fldDryGoodLevel] = @fldDryGoodLevel, " _
           & "[fldDryGoodMinLevel] = @fldDryGoodMinLevel, " _
           & "[fldDryGoodReorderLevel] = @fldDryGoodReorderLevel, " _
           & "[fldDryGoodActive] = @fldDryGoodActive, " _
           & "[fldUnitMeasure] = @fldUnitMeasure, " _
           & "[fldSupplierCode] = @fldSupplierCode, " _
           & "[fldDryGoodReadLEvel] = @fldDryGoodReadLEvel" _
           & " WHERE [fldDryGoodCode] = @fldDryGoodCode"

            ' Update always opens its own connection, so it commits by itself and cannot be rolled
            ' back together with the transactional inserts.
            Using scControl As New Data.SqlClient.SqlConnection(Connection.PcsConnectionString)

                scControl.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scControl)

                    ' Same thirty-second limit as the inserts.
                    scCommand.CommandTimeout = 30

                    ' Bound first although WHERE uses it last. Parameters are matched by name, so
                    ' the order of these Add calls does not matter.
                    scCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = strfldDryGoodCode

                    scCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = strfldDryGoodDescription

                    scCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = decfldDryGoodPrice

                    scCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = decfldDryGoodLevel

                    scCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = decfldDryGoodMinLevel

                    scCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = decfldDryGoodReorderLevel

                    scCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = blnfldDryGoodActive

                    scCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = strfldUnitMeasure

                    scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = strfldSupplierCode

                    scCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = decfldDryGoodReadLEvel

                    ' The row count is ignored, so when no row has the given code nothing changes
                    ' and no error is raised. For example, updating code X when only A and B exist
                    ' returns normally.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Reached only on success; Using closes the connection on failure.
                scControl.Close()

            End Using

        Catch exp As Threading.ThreadAbortException

            ' Rethrown unchanged, as in the inserts.
            Throw

        Catch exp As Exception

            ' Same wrapping as the inserts, with the SqlException kept as InnerException.
            Throw New ApplicationException("clsDbDryGoods.Update: Error updating record in table ""DryGoods"": " & exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Runs the same UPDATE with the key and the nine values read from drRow through the FieldName
    ''' constants. The code read from the row decides which record is overwritten, so changing that
    ''' value in the row redirects the update rather than renaming the record.
    ''' </summary>
    Friend Shared Sub Update( _
     ByVal drRow As clsDrDryGoods)

        Try
            Dim strSQL As String = "UPDATE [DryGoods] SET " _
           & "[fldDryGoodDescription] = @fldDryGoodDescription, " _
           & "[fldDryGoodPrice] = @fldDryGoodPrice, " _
           & "[fldDryGoodLevel] = @fldDryGoodLevel, " _
           & "[fldDryGoodMinLevel] = @fldDryGoodMinLevel, " _
           & "[fldDryGoodReorderLevel] = @fldDryGoodReorderLevel, " _
           & "[fldDryGoodActive] = @fldDryGoodActive, " _
           & "[fldUnitMeasure] = @fldUnitMeasure, " _
           & "[fldSupplierCode] = @fldSupplierCode, " _
           & "[fldDryGoodReadLEvel] = @fldDryGoodReadLEvel" _
           & " WHERE [fldDryGoodCode] = @fldDryGoodCode"

            Using scControl As New Data.SqlClient.SqlConnection(Connection.PcsConnectionString)

                scControl.Open()

                Using scCommand As New SqlClient.SqlCommand(strSQL, scControl)

                    scCommand.CommandTimeout = 30

                    ' Under the default ANSI_NULLS setting, a DBNull code makes the WHERE compare
                    ' against NULL. That matches no row, so the call changes nothing and raises no
                    ' error.
                    scCommand.Parameters.Add("@fldDryGoodCode", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodCode)

                    scCommand.Parameters.Add("@fldDryGoodDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldDryGoodDescription)

                    scCommand.Parameters.Add("@fldDryGoodPrice", SqlDbType.Decimal).Value = drRow(FieldNamefldDryGoodPrice)

                    scCommand.Parameters.Add("@fldDryGoodLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodLevel)

                    scCommand.Parameters.Add("@fldDryGoodMinLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodMinLevel)

                    scCommand.Parameters.Add("@fldDryGoodReorderLevel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodReorderLevel)

                    scCommand.Parameters.Add("@fldDryGoodActive", SqlDbType.Bit).Value = drRow(FieldNamefldDryGoodActive)

                    scCommand.Parameters.Add("@fldUnitMeasure", SqlDbType.VarChar).Value = drRow(FieldNamefldUnitMeasure)

                    scCommand.Parameters.Add("@fldSupplierCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSupplierCode)

                    scCommand.Parameters.Add("@fldDryGoodReadLEvel", SqlDbType.Money).Value = drRow(FieldNamefldDryGoodReadLEvel)

                    ' As in the value overload, zero matched rows is not treated as an error.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Reached only on success; the Using block releases the connection on failure.
                scControl.Close()

            End Using

        Catch exp As Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            ' The text names Update for both overloads; the stack trace shows which one ran.
            Throw New ApplicationException("clsDbDryGoods.Update: Error updating record in table ""DryGoods"": " & exp.Message, exp)

        End Try

    End Sub

#End Region 'Update without connection/transaction

#End Region 'Update

End Class 'clsDbDryGoods
