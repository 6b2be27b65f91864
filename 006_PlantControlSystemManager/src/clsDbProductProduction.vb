' Writes rows into the ProductProduction table through parameterized INSERT statements, with each
' column's name and SQL type kept as paired constants at the top. All six shared routines run the
' same nine-column statement. They differ in two ways: where the values come from, and who owns
' the connection. Values are either typed arguments, with Nothing turned into SQL NULL, or a
' clsDrProductProduction row read through the field-name constants. The connection is either a new
' one opened from Connection.PcsConnectionString, an open connection from the caller, or a
' caller's connection plus transaction. Every routine uses a 30-second command timeout, lets
' ThreadAbortException pass through unchanged, and wraps any other failure in an
' ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbProductProduction

#Region " Table Field Name Constants "

	''' <summary>
	''' Field-name constants give the exact column spellings that the InsertManualKeys routines use
	''' to look up values in the source row. Renaming a column means changing this constant, the
	''' INSERT column list and the matching parameter name in all six routines together.
	''' </summary>
	Public Const FieldNamefldProductCode As String = "fldProductCode"
	Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' The machine column is the second string column. Like the product code, it is bound as
	''' VarChar with no declared size, so SqlClient sizes the parameter from the string it receives.
	''' </summary>
	Public Const FieldNamefldProductProductionMachine As String = "fldProductProductionMachine"
	Public Const FieldTypefldProductProductionMachine As SqlDbType = SqlDbType.VarChar

	''' <summary>
	''' Money columns keep at most four digits after the decimal point. A Decimal such as 1.23456
	''' passed for packed quantity therefore cannot be stored exactly, while 12.5 is stored as
	''' 12.5000.
	''' </summary>
	Public Const FieldNamefldProductProductionPackedQTY As String = "fldProductProductionPackedQTY"
	Public Const FieldTypefldProductProductionPackedQTY As SqlDbType = SqlDbType.Money

	''' <summary>
	''' Packed weight shares the Money type with the quantity columns, so weights and counts are
	''' stored at the same fixed scale.
	''' </summary>
	Public Const FieldNamefldProductProductionPackedWeight As String = "fldProductProductionPackedWeight"
	Public Const FieldTypefldProductProductionPackedWeight As SqlDbType = SqlDbType.Money

	''' <summary>
	''' Packets is typed Money like the other measures, so callers pass it as Nullable(Of Decimal),
	''' not as an integer.
	''' </summary>
	Public Const FieldNamefldProductProductionPackets As String = "fldProductProductionPackets"
	Public Const FieldTypefldProductProductionPackets As SqlDbType = SqlDbType.Money

	''' <summary>
	''' Target quantity is optional like every Money column here. A Nothing from the caller is
	''' written as SQL NULL, not as zero.
	''' </summary>
	Public Const FieldNamefldProductProductionTargetQTY As String = "fldProductProductionTargetQTY"
	Public Const FieldTypefldProductProductionTargetQTY As SqlDbType = SqlDbType.Money

	''' <summary>
	''' Target weight follows the same rule: a value of 0 is written as 0, which is distinct from
	''' the NULL written for Nothing.
	''' </summary>
	Public Const FieldNamefldProductProductionTargetWGT As String = "fldProductProductionTargetWGT"
	Public Const FieldTypefldProductProductionTargetWGT As SqlDbType = SqlDbType.Money

	''' <summary>
	''' Picked is the last Money column in the INSERT. The routines add parameters in column order,
	''' but SqlClient matches named parameters by name, not position.
	''' </summary>
	Public Const FieldNamefldProductProductionPicked As String = "fldProductProductionPicked"
	Public Const FieldTypefldProductProductionPicked As SqlDbType = SqlDbType.Money

	''' <summary>
	''' The only integer column. It is bound as SqlDbType.Int, and the Nullable(Of Integer) argument
	''' type already keeps caller values within Int32 range.
	''' </summary>
	Public Const FieldNamefldProductProductionConfigCode As String = "fldProductProductionConfigCode"
	Public Const FieldTypefldProductProductionConfigCode As SqlDbType = SqlDbType.Int

#End Region '" Table Field Name Constants "

#Region " Insert Methods "

	''' <summary>
	''' Creates and executes an insert query on table ProductProduction
	''' </summary>
	''' <param name="strfldProductCode">Required value for column fldProductCode</param>
	''' <param name="strfldProductProductionMachine">Required value for column fldProductProductionMachine</param>
	''' <param name="decfldProductProductionPackedQTY">Optional value for column fldProductProductionPackedQTY (Pass Nothing for NULL)</param>
	''' <param name="decfldProductProductionPackedWeight">Optional value for column fldProductProductionPackedWeight (Pass Nothing for NULL)</param>
	''' <param name="decfldProductProductionPackets">Optional value for column fldProductProductionPackets (Pass Nothing for NULL)</param>
	''' <param name="decfldProductProductionTargetQTY">Optional value for column fldProductProductionTargetQTY (Pass Nothing for NULL)</param>
	''' <param name="decfldProductProductionTargetWGT">Optional value for column fldProductProductionTargetWGT (Pass Nothing for NULL)</param>
	''' <param name="decfldProductProductionPicked">Optional value for column fldProductProductionPicked (Pass Nothing for NULL)</param>
	''' <param name="intfldProductProductionConfigCode">Optional value for column fldProductProductionConfigCode (Pass Nothing for NULL)</param>
	''' <remarks>Do not use this for tables where non-key fields are also manually auto-populated (e.g. MAX value + 1)</remarks>
	Friend Shared Sub Insert(ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String, ByVal decfldProductProductionPackedQTY As Nullable(Of Decimal), ByVal decfldProductProductionPackedWeight As Nullable(Of Decimal), ByVal decfldProductProductionPackets As Nullable(Of Decimal), ByVal decfldProductProductionTargetQTY As Nullable(Of Decimal), ByVal decfldProductProductionTargetWGT As Nullable(Of Decimal), ByVal decfldProductProductionPicked As Nullable(Of Decimal), ByVal intfldProductProductionConfigCode As Nullable(Of Integer))

        ' Opens and closes its own connection, so each call runs as its own autocommitted
        ' statement. To group this insert with other statements, use the overloads below that take
        ' a connection or a transaction.
        Try

            ' The column list, the VALUES list and the parameter names added below must stay in
            ' the same order and spelling. This statement text is repeated verbatim in all six
            ' routines, so an edit here must be copied to the others.
            Dim strQuery As String = "INSERT INTO [ProductProduction] " & _
             "([fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode]) " & _
             "VALUES (@fldProductCode, @fldProductProductionMachine, @fldProductProductionPackedQTY, @fldProductProductionPackedWeight, @fldProductProductionPackets, @fldProductProductionTargetQTY, @fldProductProductionTargetWGT, @fldProductProductionPicked, @fldProductProductionConfigCode)"

            ' Using disposes the connection even when Open or the insert throws. That exception
            ' then reaches the Catch blocks at the end of the method.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strQuery, scConnection)
                    ' Thirty seconds bounds the INSERT itself. A longer wait, for example on a
                    ' locked table, raises a SqlException, which the general Catch below wraps.
                    scCommand.CommandTimeout = 30

                    ' Both string values are assigned as given, with no Nothing check. A Nothing
                    ' here leaves the parameter value null, which SqlClient treats as a parameter
                    ' that was not supplied, so callers must pass real strings for product code
                    ' and machine.
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    scCommand.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = strfldProductProductionMachine
                    ' Each optional value is tested before binding because boxing an empty
                    ' Nullable yields Nothing, which SqlClient reports as a missing parameter.
                    ' DBNull.Value is what sends SQL NULL. For example, PackedQTY = Nothing binds
                    ' DBNull.Value and stores NULL, while PackedQTY = 12.5D binds 12.5 and stores
                    ' 12.5000.
                    If decfldProductProductionPackedQTY Is Nothing Then
                        scCommand.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' Assigning the Nullable to Value boxes its underlying Decimal, so the
                        ' parameter carries a plain Decimal.
                        scCommand.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = decfldProductProductionPackedQTY
                    End If
                    ' Packed weight uses the same Nothing-to-DBNull test, and so does each
                    ' following optional column.
                    If decfldProductProductionPackedWeight Is Nothing Then
                        scCommand.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = decfldProductProductionPackedWeight
                    End If
                    If decfldProductProductionPackets Is Nothing Then
                        scCommand.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = decfldProductProductionPackets
                    End If
                    If decfldProductProductionTargetQTY Is Nothing Then
                        scCommand.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = decfldProductProductionTargetQTY
                    End If
                    If decfldProductProductionTargetWGT Is Nothing Then
                        scCommand.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = decfldProductProductionTargetWGT
                    End If
                    ' Every optional column still gets its Add call on both branches. The
                    ' statement names all nine parameters, and leaving one out makes the server
                    ' reject the whole insert.
                    If decfldProductProductionPicked Is Nothing Then
                        scCommand.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = decfldProductProductionPicked
                    End If
                    ' The config code uses the same Nothing test but binds as Int: 3 stores 3, and
                    ' Nothing stores NULL.
                    If intfldProductProductionConfigCode Is Nothing Then
                        scCommand.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = intfldProductProductionConfigCode
                    End If

                    ' The row count returned by ExecuteNonQuery is discarded. Failures surface
                    ' only as exceptions, such as a key or constraint violation raised by the
                    ' server.
                    scCommand.ExecuteNonQuery()
                End Using

                ' This Close covers the success path. If an exception is thrown earlier, the
                ' enclosing Using still disposes the connection.
                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            ' ThreadAbortException gets its own Catch so that it is rethrown in its original type
            ' and never converted into ApplicationException by the general handler.
            Throw
        Catch ex As Exception
            ' Every other exception, including SqlException, is wrapped with the table name in its
            ' message and kept as InnerException. Callers that need the database error number must
            ' read it from InnerException.
            Throw New ApplicationException("clsDbProductProduction.Insert: " & _
             "Error inserting record to table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Creates and executes an insert query on table ProductProduction
    ''' </summary>
    ''' <param name="drRow">source DataRow</param>
    ''' <remarks>Use this for tables with keys being manually auto-populated (e.g. MAX value + 1).</remarks>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrProductProduction)

        ' Same statement, connection handling and timeout as the first Insert. The nine values are
        ' read from drRow by column name instead of being passed one by one.
        Try

            Dim strQuery As String = "INSERT INTO [ProductProduction] " & _
             "([fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode]) " & _
             "VALUES (@fldProductCode, @fldProductProductionMachine, @fldProductProductionPackedQTY, @fldProductProductionPackedWeight, @fldProductProductionPackets, @fldProductProductionTargetQTY, @fldProductProductionTargetWGT, @fldProductProductionPicked, @fldProductProductionConfigCode)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strQuery, scConnection)
                    scCommand.CommandTimeout = 30

                    ' Values reach the parameters exactly as drRow returns them, with no
                    ' Nothing-to-DBNull step, so a column meant to be NULL must already hold
                    ' DBNull.Value in the row. Each lookup also needs drRow to recognise the exact
                    ' name held in the constant.
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    scCommand.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = drRow(FieldNamefldProductProductionMachine)
                    ' SqlClient converts the row value to Money when the command runs. A value
                    ' that cannot be converted fails the insert and is reported through the
                    ' ApplicationException below.
                    scCommand.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedQTY)
                    scCommand.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedWeight)
                    scCommand.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackets)
                    scCommand.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetQTY)
                    scCommand.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetWGT)
                    scCommand.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPicked)
                    ' The config code is read the same way and bound as Int, so the row must hold
                    ' an integer value or DBNull.Value for it.
                    scCommand.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = drRow(FieldNamefldProductProductionConfigCode)

                    ' Any database error here, such as a duplicate key, stops the routine before
                    ' the connection's explicit Close. The Using block then disposes the
                    ' connection.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message prefix reads Insert, the same text as the typed-argument routines. The
            ' inner exception's stack trace is what shows that InsertManualKeys failed.
            Throw New ApplicationException("clsDbProductProduction.Insert: " & _
             "Error inserting record to table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Creates and executes an insert query on table ProductProduction
    ''' </summary>
    ''' <param name="scConnection">Required connection for the insert operation</param>
    ''' <param name="strfldProductCode">Required value for column fldProductCode</param>
    ''' <param name="strfldProductProductionMachine">Required value for column fldProductProductionMachine</param>
    ''' <param name="decfldProductProductionPackedQTY">Optional value for column fldProductProductionPackedQTY (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionPackedWeight">Optional value for column fldProductProductionPackedWeight (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionPackets">Optional value for column fldProductProductionPackets (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionTargetQTY">Optional value for column fldProductProductionTargetQTY (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionTargetWGT">Optional value for column fldProductProductionTargetWGT (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionPicked">Optional value for column fldProductProductionPicked (Pass Nothing for NULL)</param>
    ''' <param name="intfldProductProductionConfigCode">Optional value for column fldProductProductionConfigCode (Pass Nothing for NULL)</param>
    ''' <remarks>Do not use this for tables where non-key fields are also manually auto-populated (e.g. MAX value + 1)</remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String, ByVal decfldProductProductionPackedQTY As Nullable(Of Decimal), ByVal decfldProductProductionPackedWeight As Nullable(Of Decimal), ByVal decfldProductProductionPackets As Nullable(Of Decimal), ByVal decfldProductProductionTargetQTY As Nullable(Of Decimal), ByVal decfldProductProductionTargetWGT As Nullable(Of Decimal), ByVal decfldProductProductionPicked As Nullable(Of Decimal), ByVal intfldProductProductionConfigCode As Nullable(Of Integer))

        ' Uses a connection owned by the caller. It must already be open, because SqlCommand needs
        ' an open connection to execute. This routine neither opens nor closes it, so one
        ' connection can serve several inserts in a row.
        Try

            Dim strQuery As String = "INSERT INTO [ProductProduction] " & _
             "([fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode]) " & _
             "VALUES (@fldProductCode, @fldProductProductionMachine, @fldProductProductionPackedQTY, @fldProductProductionPackedWeight, @fldProductProductionPackets, @fldProductProductionTargetQTY, @fldProductProductionTargetWGT, @fldProductProductionPicked, @fldProductProductionConfigCode)"

            ' No transaction is passed to the command. If the caller has begun a local transaction
            ' on scConnection, SqlClient refuses to run this command, so the stTransaction
            ' overload must be used instead.
            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scCommand.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = strfldProductProductionMachine
                ' The same Nothing-to-DBNull rule as the first Insert applies to all seven
                ' optional columns: Nothing stores NULL, and any value is stored as given.
                If decfldProductProductionPackedQTY Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = decfldProductProductionPackedQTY
                End If
                If decfldProductProductionPackedWeight Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = decfldProductProductionPackedWeight
                End If
                If decfldProductProductionPackets Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = decfldProductProductionPackets
                End If
                If decfldProductProductionTargetQTY Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = decfldProductProductionTargetQTY
                End If
                If decfldProductProductionTargetWGT Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = decfldProductProductionTargetWGT
                End If
                If decfldProductProductionPicked Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = decfldProductProductionPicked
                End If
                If intfldProductProductionConfigCode Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = intfldProductProductionConfigCode
                End If

                ' Without a transaction, the inserted row is committed as soon as this call
                ' returns, even if the caller's later statements on the same connection fail.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            ' Rethrown unchanged for the same reason as in the first Insert. The caller's
            ' connection is left open in every outcome.
            Throw
        Catch ex As Exception
            ' On failure the caller's connection stays open and usable. Only the exception is
            ' wrapped, with the original kept as InnerException.
            Throw New ApplicationException("clsDbProductProduction.Insert: " & _
             "Error inserting record to table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Creates and executes an insert query on table ProductProduction
    ''' </summary>
    ''' <param name="scConnection">Required connection for the insert operation</param>
    ''' <param name="drRow">source DataRow</param>
    ''' <remarks>Use this for tables with keys being manually auto-populated (e.g. MAX value + 1).</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrProductProduction)

        ' Caller-connection form of the row-based insert. It reads values from drRow like the
        ' first InsertManualKeys and leaves opening, closing and reuse of scConnection to the
        ' caller.
        Try

            Dim strQuery As String = "INSERT INTO [ProductProduction] " & _
             "([fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode]) " & _
             "VALUES (@fldProductCode, @fldProductProductionMachine, @fldProductProductionPackedQTY, @fldProductProductionPackedWeight, @fldProductProductionPackets, @fldProductProductionTargetQTY, @fldProductProductionTargetWGT, @fldProductProductionPicked, @fldProductProductionConfigCode)"

            ' The command takes no transaction, so the caller must not have a pending local
            ' transaction on scConnection, or SqlClient rejects the command.
            Using scCommand As New SqlCommand(strQuery, scConnection)
                scCommand.CommandTimeout = 30

                ' Row values are bound without conversion, so DBNull.Value in a column of drRow
                ' becomes SQL NULL, and a Nothing value leaves that parameter unsupplied.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = drRow(FieldNamefldProductProductionMachine)
                scCommand.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedQTY)
                scCommand.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedWeight)
                scCommand.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackets)
                scCommand.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetQTY)
                scCommand.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetWGT)
                scCommand.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPicked)
                scCommand.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = drRow(FieldNamefldProductProductionConfigCode)

                ' A failure here leaves scConnection open, and the exception passes through the
                ' Catch blocks below.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' The message text is identical to the other routines, so the inner exception is the
            ' only thing that distinguishes which routine and which column failed.
            Throw New ApplicationException("clsDbProductProduction.Insert: " & _
             "Error inserting record to table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Creates and executes an insert query on table ProductProduction
    ''' </summary>
    ''' <param name="scConnection">Required connection for the insert operation</param>
    ''' <param name="stTransaction">Required transaction for the insert operation</param>
    ''' <param name="strfldProductCode">Required value for column fldProductCode</param>
    ''' <param name="strfldProductProductionMachine">Required value for column fldProductProductionMachine</param>
    ''' <param name="decfldProductProductionPackedQTY">Optional value for column fldProductProductionPackedQTY (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionPackedWeight">Optional value for column fldProductProductionPackedWeight (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionPackets">Optional value for column fldProductProductionPackets (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionTargetQTY">Optional value for column fldProductProductionTargetQTY (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionTargetWGT">Optional value for column fldProductProductionTargetWGT (Pass Nothing for NULL)</param>
    ''' <param name="decfldProductProductionPicked">Optional value for column fldProductProductionPicked (Pass Nothing for NULL)</param>
    ''' <param name="intfldProductProductionConfigCode">Optional value for column fldProductProductionConfigCode (Pass Nothing for NULL)</param>
    ''' <remarks>Do not use this for tables where non-key fields are also manually auto-populated (e.g. MAX value + 1)</remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldProductCode As String, ByVal strfldProductProductionMachine As String, ByVal decfldProductProductionPackedQTY As Nullable(Of Decimal), ByVal decfldProductProductionPackedWeight As Nullable(Of Decimal), ByVal decfldProductProductionPackets As Nullable(Of Decimal), ByVal decfldProductProductionTargetQTY As Nullable(Of Decimal), ByVal decfldProductProductionTargetWGT As Nullable(Of Decimal), ByVal decfldProductProductionPicked As Nullable(Of Decimal), ByVal intfldProductProductionConfigCode As Nullable(Of Integer))

        ' Runs inside the caller's transaction. stTransaction must belong to scConnection, and the
        ' inserted row becomes permanent only when the caller commits that transaction.
        Try

            Dim strQuery As String = "INSERT INTO [ProductProduction] " & _
             "([fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode]) " & _
             "VALUES (@fldProductCode, @fldProductProductionMachine, @fldProductProductionPackedQTY, @fldProductProductionPackedWeight, @fldProductProductionPackets, @fldProductProductionTargetQTY, @fldProductProductionTargetWGT, @fldProductProductionPicked, @fldProductProductionConfigCode)"

            ' Passing stTransaction enlists the command in that transaction. Without it, SqlClient
            ' rejects commands on a connection that has a pending local transaction.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The two string values again get no DBNull substitution, so a Nothing here fails
                ' the insert and leaves the transaction for the caller to roll back.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scCommand.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = strfldProductProductionMachine
                If decfldProductProductionPackedQTY Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = decfldProductProductionPackedQTY
                End If
                If decfldProductProductionPackedWeight Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = decfldProductProductionPackedWeight
                End If
                If decfldProductProductionPackets Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = decfldProductProductionPackets
                End If
                If decfldProductProductionTargetQTY Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = decfldProductProductionTargetQTY
                End If
                If decfldProductProductionTargetWGT Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = decfldProductProductionTargetWGT
                End If
                If decfldProductProductionPicked Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = decfldProductProductionPicked
                End If
                ' The config code follows the same pattern inside the transaction: Nothing binds
                ' DBNull.Value, and 7 binds 7.
                If intfldProductProductionConfigCode Is Nothing Then
                    scCommand.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = intfldProductProductionConfigCode
                End If

                ' Until the caller commits, other sessions reading ProductProduction may be
                ' blocked by or not see this row, depending on their isolation level.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            ' No rollback is attempted here. Whether the exception passes through as
            ' ThreadAbortException or is wrapped, the transaction stays open for the caller to
            ' roll back or commit.
            Throw
        Catch ex As Exception
            ' The wrapped exception carries the server error from the failed statement as its
            ' inner exception. The caller then chooses whether to roll back everything done in
            ' stTransaction.
            Throw New ApplicationException("clsDbProductProduction.Insert: " & _
             "Error inserting record to table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Creates and executes an insert query on table ProductProduction
    ''' </summary>
    ''' <param name="scConnection">Required connection for the insert operation</param>
    ''' <param name="stTransaction">Required transaction for the insert operation</param>
    ''' <param name="drRow">source DataRow</param>
    ''' <remarks>Use this for tables with keys being manually auto-populated (e.g. MAX value + 1).</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrProductProduction)

        ' Transactional form of the row-based insert. Values come from drRow, the command joins
        ' stTransaction on scConnection, and commit or rollback stays with the caller.
        Try

            Dim strQuery As String = "INSERT INTO [ProductProduction] " & _
             "([fldProductCode], [fldProductProductionMachine], [fldProductProductionPackedQTY], [fldProductProductionPackedWeight], [fldProductProductionPackets], [fldProductProductionTargetQTY], [fldProductProductionTargetWGT], [fldProductProductionPicked], [fldProductProductionConfigCode]) " & _
             "VALUES (@fldProductCode, @fldProductProductionMachine, @fldProductProductionPackedQTY, @fldProductProductionPackedWeight, @fldProductProductionPackets, @fldProductProductionTargetQTY, @fldProductProductionTargetWGT, @fldProductProductionPicked, @fldProductProductionConfigCode)"

            ' Both scConnection and stTransaction are needed because the transaction must belong
            ' to the same connection the command runs on. A transaction from another connection
            ' makes SqlClient reject the command.
            Using scCommand As New SqlCommand(strQuery, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Values are copied straight from the row, so the row must already carry
                ' DBNull.Value for any NULL column, as in the other InsertManualKeys routines.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldProductProductionMachine", SqlDbType.VarChar).Value = drRow(FieldNamefldProductProductionMachine)
                scCommand.Parameters.Add("@fldProductProductionPackedQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedQTY)
                scCommand.Parameters.Add("@fldProductProductionPackedWeight", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackedWeight)
                scCommand.Parameters.Add("@fldProductProductionPackets", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPackets)
                scCommand.Parameters.Add("@fldProductProductionTargetQTY", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetQTY)
                scCommand.Parameters.Add("@fldProductProductionTargetWGT", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionTargetWGT)
                scCommand.Parameters.Add("@fldProductProductionPicked", SqlDbType.Money).Value = drRow(FieldNamefldProductProductionPicked)
                scCommand.Parameters.Add("@fldProductProductionConfigCode", SqlDbType.Int).Value = drRow(FieldNamefldProductProductionConfigCode)

                ' Once this succeeds, the row exists only within the open transaction until the
                ' caller commits it. A later rollback by the caller removes it again.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As ThreadAbortException
            Throw
        Catch ex As Exception
            ' The same wrapping as every other routine. The message names Insert, and
            ' InnerException holds the original error raised during the transactional insert.
            Throw New ApplicationException("clsDbProductProduction.Insert: " & _
             "Error inserting record to table ""ProductProduction"": " & ex.Message, ex)
        End Try

    End Sub


#End Region '" Insert Methods "

End Class
