' Writes rows of the ProductException table with parameterized INSERT and UPDATE statements,
' identifying a row by the pair ProductID and CompanyID. Each operation has three kinds of
' overload: one opens its own connection from modGlobals.Connection.RalbetoConnectionString, one
' runs on a connection the caller has already opened, and, for inserts only, one also enlists the
' caller's transaction. Values arrive either as typed arguments or from a
' clsRalbetoDrProductException read by column name. The Public constants pair each column name
' with its SqlDbType, and each parameter name is built as "@" plus that column name. Each method
' wraps any failure other than a thread abort in an ApplicationException that keeps the original
' as its inner exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsRalbetoDbProductException

    ''' <summary>
    ''' Column names double as parameter names once "@" is prefixed, and also as the keys read from
    ''' a clsRalbetoDrProductException row. The SQL strings below spell the placeholders out
    ''' literally, so renaming a constant means editing every statement to match.
    ''' </summary>
    Public Const FieldNameProductID As String = "ProductID"
    ''' <summary>
    ''' Each FieldType constant is the SqlDbType given when the matching parameter is added. The
    ''' value is therefore sent as that server type rather than one inferred from the .NET value.
    ''' </summary>
    Public Const FieldTypeProductID As SqlDbType = SqlDbType.Int

    ''' <summary>
    ''' CompanyID and ProductID together form the WHERE key of every UPDATE here. Inserts write
    ''' both, but no update ever changes either one.
    ''' </summary>
    Public Const FieldNameCompanyID As String = "CompanyID"
    Public Const FieldTypeCompanyID As SqlDbType = SqlDbType.Int

    Public Const FieldNameExceptionPrice As String = "ExceptionPrice"
    ''' <summary>
    ''' ExceptionPrice is sent as Money, not Decimal. A value outside the money range fails at
    ''' execution and reaches the caller wrapped in ApplicationException.
    ''' </summary>
    Public Const FieldTypeExceptionPrice As SqlDbType = SqlDbType.Money

    Public Const FieldNameExceptionStartDate As String = "ExceptionStartDate"
    ''' <summary>
    ''' Sent as SQL datetime, whose range starts far later than Date.MinValue. An unset Date
    ''' argument therefore fails at execution instead of storing a default.
    ''' </summary>
    Public Const FieldTypeExceptionStartDate As SqlDbType = SqlDbType.DateTime

    ''' <summary>
    ''' Nothing here checks that the end date falls on or after the start date. Whatever pair the
    ''' caller supplies is stored as given.
    ''' </summary>
    Public Const FieldNameExceptionEndDate As String = "ExceptionEndDate"
    Public Const FieldTypeExceptionEndDate As SqlDbType = SqlDbType.DateTime

    Public Const FieldNameExceptionDateRequired As String = "ExceptionDateRequired"
    ''' <summary>
    ''' A Boolean sent as bit is stored as 1 for True and 0 for False.
    ''' </summary>
    Public Const FieldTypeExceptionDateRequired As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Also bit. It is written by every insert and by both full updates, but only by the ParamArray
    ''' updates if the caller passes it.
    ''' </summary>
    Public Const FieldNameExceptionActive As String = "ExceptionActive"
    Public Const FieldTypeExceptionActive As SqlDbType = SqlDbType.Bit


    ''' <summary>
    ''' Inserts one row from typed values over a connection it opens and disposes itself. Each call
    ''' is therefore its own unit of work and cannot join a caller's transaction; use the connection
    ''' or transaction overloads to group several writes.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intProductID As Int32, ByVal intCompanyID As Int32, ByVal decExceptionPrice As Decimal, ByVal dtExceptionStartDate As Date, ByVal dtExceptionEndDate As Date, ByVal blnExceptionDateRequired As Boolean, ByVal blnExceptionActive As Boolean)

        ' The SQL build, open and execute steps all sit inside the Try, so each of them fails with
        ' the same wrapped exception.
        Try

            ' Build SQL string
            Dim strSQL = _
                "INSERT INTO [ProductException] (" & _
                    "[ProductID], " & _
                    "[CompanyID], " & _
                    "[ExceptionPrice], " & _
                    "[ExceptionStartDate], " & _
                    "[ExceptionEndDate], " & _
                    "[ExceptionDateRequired], " & _
                    "[ExceptionActive]" & _
                ") VALUES (" & _
                    "@ProductID, " & _
                    "@CompanyID, " & _
                    "@ExceptionPrice, " & _
                    "@ExceptionStartDate, " & _
                    "@ExceptionEndDate, " & _
                    "@ExceptionDateRequired, " & _
                    "@ExceptionActive" & _
                ")"

            ' Open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Open must come before ExecuteNonQuery. If it fails, for example because the
                ' server can't be reached, the error is wrapped like any other.
                scConnection.Open()

                ' Initialise insert command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' Fifteen seconds, half the SqlCommand default. A statement still running when
                    ' this lapses raises a SqlException, which is wrapped below.
                    scCommand.CommandTimeout = 15

                    ' Insert record
                    scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = intProductID
                    ' SqlClient binds parameters by name, so the order of these Adds need not
                    ' follow the column order in the SQL text.
                    scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = intCompanyID
                    scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = decExceptionPrice
                    scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = dtExceptionStartDate
                    scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = dtExceptionEndDate
                    scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = blnExceptionDateRequired
                    scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = blnExceptionActive
                    ' The affected-row count is discarded. A failed insert shows up only as an
                    ' exception, such as when the server rejects the row.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection
                scConnection.Close()
            End Using

        Catch exABort As ThreadAbortException
            ' This clause comes before the general one, so a thread abort is rethrown unchanged
            ' instead of being wrapped in ApplicationException.
            Throw
        Catch ex As Exception
            ' Prefixes the method and table to the inner message: a server message M becomes
            ' 'clsRalbetoDbProductException.Insert: Error inserting record to table
            ' "ProductException": M'. The original is kept as InnerException for the full details
            ' and stack.
            Throw New ApplicationException("clsRalbetoDbProductException.Insert: Error inserting record to table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same INSERT as the typed overload, but every value, keys included, comes from
    ''' drRow.Item by column name. The object returned is assigned to the parameter as is, so the
    ''' row must hold each Field column with values that convert to the declared SqlDbTypes.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrProductException)

        Try

            ' Build SQL string
            Dim strSQL = _
                "INSERT INTO [ProductException] (" & _
                    "[ProductID], " & _
                    "[CompanyID], " & _
                    "[ExceptionPrice], " & _
                    "[ExceptionStartDate], " & _
                    "[ExceptionEndDate], " & _
                    "[ExceptionDateRequired], " & _
                    "[ExceptionActive]" & _
                ") VALUES (" & _
                    "@ProductID, " & _
                    "@CompanyID, " & _
                    "@ExceptionPrice, " & _
                    "@ExceptionStartDate, " & _
                    "@ExceptionEndDate, " & _
                    "@ExceptionDateRequired, " & _
                    "@ExceptionActive" & _
                ")"

            ' Open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection opened here is owned by the Using block. It is disposed even when
                ' the insert throws, so no connection leaks on failure.
                scConnection.Open()

                ' Initialise insert command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The timeout applies only to this command. Each overload sets its own value.
                    scCommand.CommandTimeout = 15

                    ' Insert record
                    scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = drRow.Item(FieldNameProductID)
                    ' The key pair written is whatever the row holds. No check here stops a key
                    ' pair that already exists, so any rejection comes from the server.
                    scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = drRow.Item(FieldNameCompanyID)
                    scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = drRow.Item(FieldNameExceptionPrice)
                    scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = drRow.Item(FieldNameExceptionStartDate)
                    scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = drRow.Item(FieldNameExceptionEndDate)
                    scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = drRow.Item(FieldNameExceptionDateRequired)
                    scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = drRow.Item(FieldNameExceptionActive)
                    ' The row count is ignored here too. Success means only that no exception was
                    ' raised.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection
                scConnection.Close()
            End Using

        Catch exABort As ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbProductException.Insert: Error inserting record to table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the caller's connection, which must already be open; this method neither opens nor
    ''' closes it, so several writes can share one connection. If a SqlTransaction is pending on
    ''' that connection, this overload fails, because its command carries no transaction. Use the
    ''' stTransaction overload in that case.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intProductID As Int32, ByVal intCompanyID As Int32, ByVal decExceptionPrice As Decimal, ByVal dtExceptionStartDate As Date, ByVal dtExceptionEndDate As Date, ByVal blnExceptionDateRequired As Boolean, ByVal blnExceptionActive As Boolean)

        ' No connection is created inside this Try, so the only object disposed here is the
        ' command.
        Try

            ' Build SQL string
            Dim strSQL = _
                "INSERT INTO [ProductException] (" & _
                    "[ProductID], " & _
                    "[CompanyID], " & _
                    "[ExceptionPrice], " & _
                    "[ExceptionStartDate], " & _
                    "[ExceptionEndDate], " & _
                    "[ExceptionDateRequired], " & _
                    "[ExceptionActive]" & _
                ") VALUES (" & _
                    "@ProductID, " & _
                    "@CompanyID, " & _
                    "@ExceptionPrice, " & _
                    "@ExceptionStartDate, " & _
                    "@ExceptionEndDate, " & _
                    "@ExceptionDateRequired, " & _
                    "@ExceptionActive" & _
                ")"

            ' Initialise insert command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout covers this one statement, not the lifetime of the caller's
                ' connection.
                scCommand.CommandTimeout = 15

                ' Insert record
                scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = intProductID
                scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = intCompanyID
                scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = decExceptionPrice
                scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = dtExceptionStartDate
                scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = dtExceptionEndDate
                scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = blnExceptionDateRequired
                scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = blnExceptionActive
                ' Leaving the Using disposes only the command. scConnection stays open for the
                ' caller to reuse or close.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exABort As ThreadAbortException
            ' Thread aborts pass through unwrapped here, as in the other overloads.
            Throw
        Catch ex As Exception
            ' The wrapped error leaves the caller's connection open. The caller decides whether to
            ' keep using it.
            Throw New ApplicationException("clsRalbetoDbProductException.Insert: Error inserting record to table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines the row-based value source with a caller-owned open connection. The same
    ''' column-name and type rules as the other row overloads apply, and the connection is left open
    ''' afterwards.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrProductException)

        Try

            ' Build SQL string
            Dim strSQL = _
                "INSERT INTO [ProductException] (" & _
                    "[ProductID], " & _
                    "[CompanyID], " & _
                    "[ExceptionPrice], " & _
                    "[ExceptionStartDate], " & _
                    "[ExceptionEndDate], " & _
                    "[ExceptionDateRequired], " & _
                    "[ExceptionActive]" & _
                ") VALUES (" & _
                    "@ProductID, " & _
                    "@CompanyID, " & _
                    "@ExceptionPrice, " & _
                    "@ExceptionStartDate, " & _
                    "@ExceptionEndDate, " & _
                    "@ExceptionDateRequired, " & _
                    "@ExceptionActive" & _
                ")"

            ' Initialise insert command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The same fifteen-second limit as the other overloads.
                scCommand.CommandTimeout = 15

                ' Insert record
                scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = drRow.Item(FieldNameProductID)
                ' CompanyID is read from the row like every other value. An absent or mistyped
                ' value fails when the parameter is set or the command runs, and is wrapped below.
                scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = drRow.Item(FieldNameCompanyID)
                scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = drRow.Item(FieldNameExceptionPrice)
                scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = drRow.Item(FieldNameExceptionStartDate)
                scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = drRow.Item(FieldNameExceptionEndDate)
                scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = drRow.Item(FieldNameExceptionDateRequired)
                scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = drRow.Item(FieldNameExceptionActive)
                ' A single statement runs on the shared connection. Nothing is committed or rolled
                ' back here.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exABort As ThreadAbortException
            ' The abort is rethrown as itself, so the caller's connection state stays the caller's
            ' concern.
            Throw
        Catch ex As Exception
            ' The inner exception holds the SqlClient error, including any server error number a
            ' caller may want to inspect.
            Throw New ApplicationException("clsRalbetoDbProductException.Insert: Error inserting record to table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Enlists the command in stTransaction, which must belong to scConnection. The row becomes
    ''' permanent only when the caller commits, and a rollback removes it. This method never commits
    ''' or rolls back, even when it throws, so the caller must do so in its own error handling.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intProductID As Int32, ByVal intCompanyID As Int32, ByVal decExceptionPrice As Decimal, ByVal dtExceptionStartDate As Date, ByVal dtExceptionEndDate As Date, ByVal blnExceptionDateRequired As Boolean, ByVal blnExceptionActive As Boolean)

        Try

            ' Build SQL string
            Dim strSQL = _
                "INSERT INTO [ProductException] (" & _
                    "[ProductID], " & _
                    "[CompanyID], " & _
                    "[ExceptionPrice], " & _
                    "[ExceptionStartDate], " & _
                    "[ExceptionEndDate], " & _
                    "[ExceptionDateRequired], " & _
                    "[ExceptionActive]" & _
                ") VALUES (" & _
                    "@ProductID, " & _
                    "@CompanyID, " & _
                    "@ExceptionPrice, " & _
                    "@ExceptionStartDate, " & _
                    "@ExceptionEndDate, " & _
                    "@ExceptionDateRequired, " & _
                    "@ExceptionActive" & _
                ")"

            ' Initialise insert command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' A timeout here fails the statement, but the transaction stays open until the
                ' caller ends it.
                scCommand.CommandTimeout = 15

                ' Insert record
                scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = intProductID
                ' Values are sent exactly as passed. No defaults are applied here.
                scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = intCompanyID
                scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = decExceptionPrice
                scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = dtExceptionStartDate
                scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = dtExceptionEndDate
                scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = blnExceptionDateRequired
                scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = blnExceptionActive
                ' Inside the caller's transaction, the inserted row is visible to other
                ' connections only as their isolation level allows, until the commit.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exABort As ThreadAbortException
            ' Thread aborts are not wrapped. The caller should still roll back its transaction.
            Throw
        Catch ex As Exception
            ' Wrapping does not roll back stTransaction. A caller that catches this exception must
            ' end the transaction itself.
            Throw New ApplicationException("clsRalbetoDbProductException.Insert: Error inserting record to table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Takes its values from drRow and enlists the caller's transaction on the caller's open
    ''' connection. A failure leaves the transaction open for the caller to roll back.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrProductException)

        Try

            ' Build SQL string
            Dim strSQL = _
                "INSERT INTO [ProductException] (" & _
                    "[ProductID], " & _
                    "[CompanyID], " & _
                    "[ExceptionPrice], " & _
                    "[ExceptionStartDate], " & _
                    "[ExceptionEndDate], " & _
                    "[ExceptionDateRequired], " & _
                    "[ExceptionActive]" & _
                ") VALUES (" & _
                    "@ProductID, " & _
                    "@CompanyID, " & _
                    "@ExceptionPrice, " & _
                    "@ExceptionStartDate, " & _
                    "@ExceptionEndDate, " & _
                    "@ExceptionDateRequired, " & _
                    "@ExceptionActive" & _
                ")"

            ' Initialise insert command
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The limit applies per statement, so a batch of calls inside one transaction can
                ' take longer than fifteen seconds in total.
                scCommand.CommandTimeout = 15

                ' Insert record
                scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = drRow.Item(FieldNameProductID)
                ' The key columns come from the row, so each row in a batch chooses its own
                ' ProductID and CompanyID pair.
                scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = drRow.Item(FieldNameCompanyID)
                scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = drRow.Item(FieldNameExceptionPrice)
                scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = drRow.Item(FieldNameExceptionStartDate)
                scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = drRow.Item(FieldNameExceptionEndDate)
                scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = drRow.Item(FieldNameExceptionDateRequired)
                scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = drRow.Item(FieldNameExceptionActive)
                ' Runs inside stTransaction. The caller keeps ownership of both the connection and
                ' the transaction after this returns.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exABort As ThreadAbortException
            ' As in the other overloads, a thread abort is rethrown untouched.
            Throw
        Catch ex As Exception
            ' The caller sees an ApplicationException whose inner exception explains the failure.
            ' The transaction is left for the caller to resolve.
            Throw New ApplicationException("clsRalbetoDbProductException.Insert: Error inserting record to table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the five non-key columns of the row matching both ProductID and CompanyID. The
    ''' keys appear only in WHERE, so this cannot move a row to another key. If no row matches, zero
    ''' rows are affected and the method returns normally, because the count from ExecuteNonQuery is
    ''' ignored.
    ''' </summary>
    Friend Shared Sub Update(ByVal intProductID As Int32, ByVal intCompanyID As Int32, ByVal decExceptionPrice As Decimal, ByVal dtExceptionStartDate As Date, ByVal dtExceptionEndDate As Date, ByVal blnExceptionDateRequired As Boolean, ByVal blnExceptionActive As Boolean)

        ' Building the SQL, opening the connection and executing all report through the single
        ' wrapped exception below.
        Try

            ' Initialise SQL string
            Dim strSQL = _
                "UPDATE [ProductException] SET " & _
                    "[ExceptionPrice] = @ExceptionPrice, " & _
                    "[ExceptionStartDate] = @ExceptionStartDate, " & _
                    "[ExceptionEndDate] = @ExceptionEndDate, " & _
                    "[ExceptionDateRequired] = @ExceptionDateRequired, " & _
                    "[ExceptionActive] = @ExceptionActive " & _
                "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            ' Open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' Each call opens a fresh connection, so a series of updates made this way is not
                ' atomic as a whole.
                scConnection.Open()

                ' Initialise update command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' A timeout surfaces as a SqlException, which is wrapped below.
                    scCommand.CommandTimeout = 15

                    ' Set parameters
                    scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = intProductID
                    ' The key parameters feed only the WHERE clause, while the other five feed
                    ' SET. Binding is by name, so their order here is free.
                    scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = intCompanyID
                    scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = decExceptionPrice
                    scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = dtExceptionStartDate
                    scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = dtExceptionEndDate
                    scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = blnExceptionDateRequired
                    scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = blnExceptionActive
                    ' A missing key pair is not reported. Callers that need to know whether a row
                    ' changed cannot learn it from this method.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection
                scConnection.Close()
            End Using

        Catch exABort As ThreadAbortException
            ' A thread abort is rethrown as is.
            Throw
        Catch ex As Exception
            ' The message names Update and the table. The original exception is kept as inner.
            Throw New ApplicationException("clsRalbetoDbProductException.Update: Error updating record in table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same full update, with the key and all five values read from drRow by column name.
    ''' The key held in the row picks the target, so changing the row's key values points the update
    ''' at a different record instead of renaming one.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrProductException)

        ' A missing column in the row fails inside this Try and is wrapped like a database error.
        Try

            ' Initialise SQL string
            Dim strSQL = _
                "UPDATE [ProductException] SET " & _
                    "[ExceptionPrice] = @ExceptionPrice, " & _
                    "[ExceptionStartDate] = @ExceptionStartDate, " & _
                    "[ExceptionEndDate] = @ExceptionEndDate, " & _
                    "[ExceptionDateRequired] = @ExceptionDateRequired, " & _
                    "[ExceptionActive] = @ExceptionActive " & _
                "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            ' Open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection belongs to this call and is disposed when the Using ends, whether
                ' or not the update succeeds.
                scConnection.Open()

                ' Initialise update command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The same fifteen-second limit as the other statements in this class.
                    scCommand.CommandTimeout = 15

                    ' Set parameters
                    scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = drRow.Item(FieldNameProductID)
                    ' CompanyID is taken from the row as well. Both parts of the key must hold the
                    ' values of an existing record for any row to change.
                    scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = drRow.Item(FieldNameCompanyID)
                    scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = drRow.Item(FieldNameExceptionPrice)
                    scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = drRow.Item(FieldNameExceptionStartDate)
                    scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = drRow.Item(FieldNameExceptionEndDate)
                    scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = drRow.Item(FieldNameExceptionDateRequired)
                    scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = drRow.Item(FieldNameExceptionActive)
                    ' Zero affected rows is not treated as an error.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection
                scConnection.Close()
            End Using

        Catch exABort As ThreadAbortException
            ' The abort is rethrown unchanged.
            Throw
        Catch ex As Exception
            ' Errors from reading drRow and from the server both arrive as this one exception
            ' type.
            Throw New ApplicationException("clsRalbetoDbProductException.Update: Error updating record in table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal intProductID As Int32, ByVal intCompanyID As Int32, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String

        ' Initialise param list
        Dim aList As New List(Of String)

        ' The name checks and SQL building sit inside the Try, so their errors are wrapped too.
        Try

            ' Names are checked before any connection opens, so a bad name costs no round trip.
            ' With no parameters the loop adds nothing, the SET list is empty, and the server
            ' rejects the statement, which reaches the caller as the wrapped ApplicationException.
            For Each asp As SqlParameter In aspParams
                ' One name serves as both the placeholder and, once trimmed, the column, so a name
                ' without "@" cannot produce either. The exception thrown here is caught by the
                ' general clause below and wrapped a second time.
                If Not asp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' Column names come from the parameters as given and are not matched against the
                ' Field constants, so a misspelt name is caught only by the server. TrimStart
                ' removes every leading "@", not just one.
                aList.Add("[" & asp.ParameterName.TrimStart("@"c) & "] = " & asp.ParameterName)
            Next

            ' Initialise SQL string
            strSQL = _
                "UPDATE [ProductException] SET " & _
                    String.Join(", ", aList.ToArray()) & " " & _
                "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            ' Open database connection
            Using scConnection As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                ' The connection opens only after the SET list has been built.
                scConnection.Open()

                ' Initialise update command
                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' The same fifteen-second limit applies to the dynamic statement.
                    scCommand.CommandTimeout = 15

                    ' Set key parameters
                    scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = intProductID
                    ' The key parameters are added here. Passing @ProductID or @CompanyID in
                    ' aspParams as well would declare the same name twice and put a key column
                    ' into SET.
                    scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = intCompanyID
                    ' Attaches the caller's own SqlParameter objects, with whatever type and value
                    ' they carry. A SqlParameter can belong to only one collection at a time, so
                    ' the same objects can't be passed to a second call unchanged.
                    scCommand.Parameters.AddRange(aspParams)
                    ' As in the other updates, a key pair that matches nothing changes no rows and
                    ' raises no error.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Close database connection
                scConnection.Close()
            End Using

        Catch exABort As ThreadAbortException
            ' The abort is rethrown as itself.
            Throw
        Catch ex As Exception
            ' A rejected column name or type conversion appears here as the inner exception.
            Throw New ApplicationException("clsRalbetoDbProductException.Update: Error updating record in table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the full five-column update on the caller's open connection and leaves it open
    ''' afterwards. With a transaction pending on that connection, this overload fails, because no
    ''' transaction is set on its command.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intProductID As Int32, ByVal intCompanyID As Int32, ByVal decExceptionPrice As Decimal, ByVal dtExceptionStartDate As Date, ByVal dtExceptionEndDate As Date, ByVal blnExceptionDateRequired As Boolean, ByVal blnExceptionActive As Boolean)

        ' Only the command is created inside this Try. The connection is the caller's.
        Try

            ' Initialise SQL string
            Dim strSQL = _
                "UPDATE [ProductException] SET " & _
                    "[ExceptionPrice] = @ExceptionPrice, " & _
                    "[ExceptionStartDate] = @ExceptionStartDate, " & _
                    "[ExceptionEndDate] = @ExceptionEndDate, " & _
                    "[ExceptionDateRequired] = @ExceptionDateRequired, " & _
                    "[ExceptionActive] = @ExceptionActive " & _
                "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            ' Initialise update command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The limit covers this statement only.
                scCommand.CommandTimeout = 15

                ' Set parameters
                scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = intProductID
                ' The key pair selects the row. Zero matches pass silently.
                scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = intCompanyID
                scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = decExceptionPrice
                scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = dtExceptionStartDate
                scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = dtExceptionEndDate
                scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = blnExceptionDateRequired
                scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = blnExceptionActive
                ' The row count is discarded, and scConnection stays open after the Using disposes
                ' the command.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exABort As ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' The caller's connection is still open after this exception and remains the caller's
            ' to close.
            Throw New ApplicationException("clsRalbetoDbProductException.Update: Error updating record in table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Takes the key and values from drRow and runs on the caller's open connection. The key read
    ''' from the row decides which record changes.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrProductException)

        ' Row reads and execution share this error path.
        Try

            ' Initialise SQL string
            Dim strSQL = _
                "UPDATE [ProductException] SET " & _
                    "[ExceptionPrice] = @ExceptionPrice, " & _
                    "[ExceptionStartDate] = @ExceptionStartDate, " & _
                    "[ExceptionEndDate] = @ExceptionEndDate, " & _
                    "[ExceptionDateRequired] = @ExceptionDateRequired, " & _
                    "[ExceptionActive] = @ExceptionActive " & _
                "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            ' Initialise update command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The same fifteen-second limit as the other updates.
                scCommand.CommandTimeout = 15

                ' Set parameters
                scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = drRow.Item(FieldNameProductID)
                ' Both key parts come from the row. Only a record matching both is changed.
                scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = drRow.Item(FieldNameCompanyID)
                scCommand.Parameters.Add("@" & FieldNameExceptionPrice, FieldTypeExceptionPrice).Value = drRow.Item(FieldNameExceptionPrice)
                scCommand.Parameters.Add("@" & FieldNameExceptionStartDate, FieldTypeExceptionStartDate).Value = drRow.Item(FieldNameExceptionStartDate)
                scCommand.Parameters.Add("@" & FieldNameExceptionEndDate, FieldTypeExceptionEndDate).Value = drRow.Item(FieldNameExceptionEndDate)
                scCommand.Parameters.Add("@" & FieldNameExceptionDateRequired, FieldTypeExceptionDateRequired).Value = drRow.Item(FieldNameExceptionDateRequired)
                scCommand.Parameters.Add("@" & FieldNameExceptionActive, FieldTypeExceptionActive).Value = drRow.Item(FieldNameExceptionActive)
                ' No row count is checked, and the caller's connection remains open.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exABort As ThreadAbortException
            ' The abort is rethrown as is.
            Throw
        Catch ex As Exception
            ' The inner exception carries the underlying error.
            Throw New ApplicationException("clsRalbetoDbProductException.Update: Error updating record in table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intProductID As Int32, ByVal intCompanyID As Int32, ByVal ParamArray aspParams() As SqlParameter)

        ' strSQL is assigned only after every name has passed the "@" check.
        Dim strSQL As String

        ' Initialise param list
        Dim aList As New List(Of String)

        Try

            ' An empty aspParams leaves the SET list empty, and the server rejects the statement.
            ' That error is wrapped below.
            For Each asp As SqlParameter In aspParams
                ' A name must start with "@" to serve as both the placeholder and, once trimmed,
                ' the column.
                If Not asp.ParameterName.StartsWith("@") Then
                    ' This exception is caught by the general clause below and wrapped again, so
                    ' the caller sees it as the inner exception.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & asp.ParameterName)
                End If
                ' TrimStart strips every leading "@". The bracketed name is sent to the server
                ' without being checked here.
                aList.Add("[" & asp.ParameterName.TrimStart("@"c) & "] = " & asp.ParameterName)
            Next

            ' Initialise SQL string
            strSQL = _
                "UPDATE [ProductException] SET " & _
                    String.Join(", ", aList.ToArray()) & " " & _
                "WHERE [ProductID] = @ProductID AND [CompanyID] = @CompanyID"

            ' Initialise update command
            Using scCommand As New SqlCommand(strSQL, scConnection)
                ' The same limit as the other statements in this class.
                scCommand.CommandTimeout = 15

                ' Set key parameters
                scCommand.Parameters.Add("@" & FieldNameProductID, FieldTypeProductID).Value = intProductID
                ' The keys are added by this method, so they must not also appear in aspParams.
                scCommand.Parameters.Add("@" & FieldNameCompanyID, FieldTypeCompanyID).Value = intCompanyID
                ' The caller's SqlParameter objects join this command's collection and stay tied
                ' to it, so fresh objects are needed for another call.
                scCommand.Parameters.AddRange(aspParams)
                ' A key pair that matches nothing changes no rows and raises no error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exABort As ThreadAbortException
            ' The abort is rethrown unchanged.
            Throw
        Catch ex As Exception
            ' The original error is kept as the inner exception, and the caller's connection is
            ' left open.
            Throw New ApplicationException("clsRalbetoDbProductException.Update: Error updating record in table ""ProductException"": " & ex.Message, ex)
        End Try

    End Sub

End Class
