' Reads and writes rows of the SalesPayments table, where the pair fldSaleID and fldPaymentID
' picks a row and fldPaymentAmount is the only column an update changes. Every insert and update
' comes in three forms: one that opens and disposes its own connection from
' modGlobals.Connection.PcsConnectionString, one that runs on a connection the caller has already
' opened, and one that also joins the caller's transaction. Each form takes either the three
' values, a clsDrSalesPayments row read through the field-name constants, or SqlParameter objects
' whose names become column names. All methods are Shared and keep no state between calls. Each
' passes ThreadAbortException through untouched and wraps any other failure in an
' ApplicationException that keeps the original as InnerException.
Option Strict On
Option Explicit On
Imports System.Collections.Generic
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesPayments

	''' <summary>
	''' Column names are used both in the SQL text and as indexers into a clsDrSalesPayments row.
	''' Each FieldType constant records the SQL type of the matching column: BigInt for both key
	''' parts and Money for the amount.
	''' </summary>
	Public Const FieldNamefldSaleID As String = "fldSaleID"
	Public Const FieldTypefldSaleID As SqlDbType = SqlDbType.BigInt

	''' <summary>
	''' Second half of the key pair. Every Update WHERE clause matches on it together with
	''' fldSaleID.
	''' </summary>
	Public Const FieldNamefldPaymentID As String = "fldPaymentID"
	Public Const FieldTypefldPaymentID As SqlDbType = SqlDbType.BigInt

	''' <summary>
	''' SQL Server money keeps four decimal places, and every command below sends the Decimal amount
	''' with this type.
	''' </summary>
	Public Const FieldNamefldPaymentAmount As String = "fldPaymentAmount"
	Public Const FieldTypefldPaymentAmount As SqlDbType = SqlDbType.Money


#Region "Insert Functions"

   ''' <summary>
   ''' inserts a new row into table [SalesPayments]
   ''' </summary>
   ''' <param name="lngfldSaleID"></param>
   ''' <param name="lngfldPaymentID"></param>
   ''' <param name="decfldPaymentAmount"></param>
   Friend Overloads Shared Sub Insert(ByVal lngfldSaleID As Long, _
                               ByVal lngfldPaymentID As Long, _
                               ByVal decfldPaymentAmount As Decimal)
      ' The Try also covers opening the connection. A bad connection string or an unreachable
      ' server therefore comes back as the same ApplicationException as a failed INSERT.
      Try

         ' Values travel only through parameters, so this text never changes between calls. If the
         ' table enforces a unique key pair, a duplicate fails at ExecuteNonQuery and is wrapped
         ' below.
         Const strSqlInsert As String = "INSERT INTO [SalesPayments] " & _
                                           "([fldSaleID], [fldPaymentID], [fldPaymentAmount]) " & _
                                              "VALUES (@fldSaleID, @fldPaymentID, @fldPaymentAmount)"

         ' Each call opens a fresh connection and runs in autocommit. Two calls in a row are
         ' therefore independent and cannot be rolled back together; the transaction overload
         ' exists for that case.
         Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConn.Open()

            Using scCommand As New SqlCommand(strSqlInsert, scConn)
               ' Thirty seconds is the limit for the statement itself. The time allowed to open
               ' the connection comes from the connection string instead.
               scCommand.CommandTimeout = 30

               ' These parameter types match the FieldType constants above: both Long keys go as
               ' BigInt and the Decimal amount as Money.
               scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
               scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
               scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = decfldPaymentAmount
               ' The affected-row count is not checked, so the only failure signal is an
               ' exception.
               scCommand.ExecuteNonQuery()

            End Using

            ' This explicit close runs only on the success path. If anything throws earlier, End
            ' Using still disposes, and so closes, the connection.
            scConn.Close()
         End Using

      Catch exp As System.Threading.ThreadAbortException
         ' ThreadAbortException is rethrown unchanged instead of being wrapped. This Catch must
         ' stay above the general one, which would otherwise catch it first.
         Throw

      Catch exp As Exception
         ' The message is prefixed with class and method. The original exception is kept as
         ' InnerException, so SqlException details such as the error number stay reachable.
         Throw New ApplicationException("clsDbSalesPayments.Insert: Error inserting record to table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' inserts a new row into table [SalesPayments]
   ''' </summary>
   ''' <param name="drRow"></param>
   ''' <remarks>This method ignores the [Identity] field (if present)</remarks>
   Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsDrSalesPayments)
      ' Same statement and connection handling as the value overload, but every column, keys
      ' included, comes from the row. The keys must therefore already be set on it.
      Try

         Const strSqlInsert As String = "INSERT INTO [SalesPayments] " & _
                                           "([fldSaleID], [fldPaymentID], [fldPaymentAmount]) " & _
                                              "VALUES (@fldSaleID, @fldPaymentID, @fldPaymentAmount)"

         Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConn.Open()

            Using scCommand As New SqlCommand(strSqlInsert, scConn)
               scCommand.CommandTimeout = 30

               ' Values are read by column name as Object. A DBNull in the row is sent as SQL NULL
               ' instead of failing a Long conversion. If the row's table lacks one of these
               ' columns, the indexer throws before anything is sent.
               scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
               scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
               scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = drRow(FieldNamefldPaymentAmount)
               scCommand.ExecuteNonQuery()

            End Using

            ' Closed here on success; End Using covers the failure path.
            scConn.Close()
         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' Any failure, including a missing column in the row, arrives as this
         ' ApplicationException with the cause as InnerException.
         Throw New ApplicationException("clsDbSalesPayments.Insert: Error inserting record to table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' inserts a new row into table [SalesPayments], using the supplied connection.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="lngfldSaleID"></param>
   ''' <param name="lngfldPaymentID"></param>
   ''' <param name="decfldPaymentAmount"></param>
   Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
                               ByVal lngfldSaleID As Long, _
                               ByVal lngfldPaymentID As Long, _
                               ByVal decfldPaymentAmount As Decimal)
      ' Precondition: scConnection must already be open. This method neither opens nor closes it,
      ' so ownership and lifetime stay with the caller.
      Try

         Const strSqlInsert As String = "INSERT INTO [SalesPayments] " & _
                                           "([fldSaleID], [fldPaymentID], [fldPaymentAmount]) " & _
                                              "VALUES (@fldSaleID, @fldPaymentID, @fldPaymentAmount)"

         ' No transaction is given to the command. If the caller has a local transaction pending
         ' on this connection, SqlClient refuses to execute and the error is wrapped below; use
         ' the overload that takes stTransaction instead.
         Using scCommand As New SqlCommand(strSqlInsert, scConnection)
            scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
            scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = decfldPaymentAmount
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' The caller's connection is left open after a failure; only the command is disposed by
         ' its Using block.
         Throw New ApplicationException("clsDbSalesPayments.Insert: Error inserting record to table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' inserts a new row into table [SalesPayments], using the supplied connection.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="drRow"></param>
   ''' <remarks>This method ignores the [Identity] field (if present)</remarks>
   Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                              ByVal drRow As clsDrSalesPayments)
      ' Row-based insert on a caller-owned, already open connection, with the same open-state and
      ' transaction rules as the value overload above.
      Try

         Const strSqlInsert As String = "INSERT INTO [SalesPayments] " & _
                                           "([fldSaleID], [fldPaymentID], [fldPaymentAmount]) " & _
                                              "VALUES (@fldSaleID, @fldPaymentID, @fldPaymentAmount)"

         Using scCommand As New SqlCommand(strSqlInsert, scConnection)
            scCommand.CommandTimeout = 30

            ' Same reads by column name as the row overload that owns its connection: DBNull
            ' becomes SQL NULL, and a missing column throws before execution.
            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
            scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = drRow(FieldNamefldPaymentAmount)
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' The connection stays open on failure; the caller decides what happens to it next.
         Throw New ApplicationException("clsDbSalesPayments.Insert: Error inserting record to table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' inserts a new row into table [SalesPayments], using the supplied connection
   ''' and transaction.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="stTransaction"></param>
   ''' <param name="lngfldSaleID"></param>
   ''' <param name="lngfldPaymentID"></param>
   ''' <param name="decfldPaymentAmount"></param>
   Friend Overloads Shared Sub Insert(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal lngfldSaleID As Long, _
                               ByVal lngfldPaymentID As Long, _
                               ByVal decfldPaymentAmount As Decimal)
      ' Requires an open scConnection and a stTransaction begun on that same connection. Neither
      ' is committed, rolled back or closed here.
      Try

         Const strSqlInsert As String = "INSERT INTO [SalesPayments] " & _
                                           "([fldSaleID], [fldPaymentID], [fldPaymentAmount]) " & _
                                              "VALUES (@fldSaleID, @fldPaymentID, @fldPaymentAmount)"

         ' The command joins stTransaction, so the new row becomes permanent only when the caller
         ' commits, and a rollback removes it.
         Using scCommand As New SqlCommand(strSqlInsert, scConnection, stTransaction)
            scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
            scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = decfldPaymentAmount
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' Wrapping the error does not roll anything back. The caller must catch this exception
         ' and roll back the transaction itself if the insert should be undone.
         Throw New ApplicationException("clsDbSalesPayments.Insert: Error inserting record to table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' inserts a new row into table [SalesPayments], using the supplied connection
   ''' and transaction.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="stTransaction"></param>
   ''' <param name="drRow"></param>
   ''' <remarks>This method ignores the [Identity] field (if present)</remarks>
   Friend Overloads Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                              ByVal stTransaction As SqlTransaction, _
                              ByVal drRow As clsDrSalesPayments)
      ' Row-based form of the transactional insert: the caller owns the connection and the
      ' transaction and must commit or roll back afterwards.
      Try

         Const strSqlInsert As String = "INSERT INTO [SalesPayments] " & _
                                           "([fldSaleID], [fldPaymentID], [fldPaymentAmount]) " & _
                                              "VALUES (@fldSaleID, @fldPaymentID, @fldPaymentAmount)"

         ' Enlisting in stTransaction lets this insert commit or roll back together with the
         ' caller's other statements on the same connection.
         Using scCommand As New SqlCommand(strSqlInsert, scConnection, stTransaction)
            scCommand.CommandTimeout = 30

            ' The current values of the row are read by column name. DBNull is sent as NULL, and
            ' all three columns must exist on the row's table.
            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
            scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = drRow(FieldNamefldPaymentAmount)
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' No rollback happens here; the transaction is still pending when this exception reaches
         ' the caller.
         Throw New ApplicationException("clsDbSalesPayments.Insert: Error inserting record to table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

#End Region

#Region "Update Functions"

   ''' <summary>
   ''' updates a single row in [SalesPayments]
   ''' </summary>
   ''' <param name="lngfldSaleID"></param>
   ''' <param name="lngfldPaymentID"></param>
   ''' <param name="decfldPaymentAmount"></param>
   Friend Overloads Shared Sub Update(ByVal lngfldSaleID As Long, _
                               ByVal lngfldPaymentID As Long, _
                               ByVal decfldPaymentAmount As Decimal)
      ' Only the amount changes; the key pair selects the row. For example, Update(12, 3, 49.95D)
      ' sets fldPaymentAmount to 49.95 where fldSaleID = 12 and fldPaymentID = 3.
      Try

         ' If no row has the given pair, zero rows are affected and the method returns normally. A
         ' missing row is not reported.
         Const strSqlUpdate As String = "UPDATE [SalesPayments] SET " & _
                                           "[fldPaymentAmount] = @fldPaymentAmount " & _
                                              "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

         ' Own connection, opened and disposed within this call, so the update commits on its own.
         Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConn.Open()

            Using scCommand As New SqlCommand(strSqlUpdate, scConn)
               scCommand.CommandTimeout = 30

               scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
               scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
               scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = decfldPaymentAmount
               ' The affected-row count is discarded, so callers cannot tell an update from a
               ' no-op.
               scCommand.ExecuteNonQuery()

            End Using

            scConn.Close()
         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbSalesPayments.Update: Error updating record in table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' updates a single row in [SalesPayments]
   ''' </summary>
   ''' <param name="drRow"></param>
   Friend Overloads Shared Sub Update(ByVal drRow As clsDrSalesPayments)
      ' Row-based form of the amount update on a private connection.
      Try

         Const strSqlUpdate As String = "UPDATE [SalesPayments] SET " & _
                                           "[fldPaymentAmount] = @fldPaymentAmount " & _
                                              "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

         Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConn.Open()

            Using scCommand As New SqlCommand(strSqlUpdate, scConn)
               scCommand.CommandTimeout = 30

               ' The key values are the row's current values. If a key column on the row was
               ' changed after loading, the update targets the new pair, not the one originally
               ' read.
               scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
               scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
               scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = drRow(FieldNamefldPaymentAmount)
               scCommand.ExecuteNonQuery()

            End Using

            scConn.Close()
         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' Failures, including a column missing from the row, are wrapped with the Update prefix.
         Throw New ApplicationException("clsDbSalesPayments.Update: Error updating record in table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' updates a single row in [SalesPayments]
   ''' </summary>
   ''' <param name="lngfldSaleID"></param>
   ''' <param name="lngfldPaymentID"></param>
   ''' <param name="aspParams">One or more SqlParameter objects defining
   '''    the columns to be updated</param>
   Friend Overloads Shared Sub Update(ByVal lngfldSaleID As Long, _
                               ByVal lngfldPaymentID As Long, _
                               ByVal ParamArray aspParams() As SqlParameter)
      ' Built at run time from the parameter names, so this cannot be a Const like the
      ' fixed-column overloads.
      Dim strSqlUpdate As String
      ' Holds one "[column] = @name" fragment per supplied parameter, in the order given.
      Dim lstrParamList As New List(Of String)

      Try

         For Each spParameter As SqlParameter In aspParams
            ' Names must start with '@' because the column name is derived by stripping it. This
            ' exception is thrown inside the Try, so the general Catch re-wraps it and callers see
            ' it inside the Update error message.
            If Not spParameter.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
            End If

            ' Example: a parameter named "@fldPaymentAmount" yields "[fldPaymentAmount] =
            ' @fldPaymentAmount". After the '@', the name must equal a column of the table, or the
            ' server rejects the statement.
            lstrParamList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
         Next

         ' Two parameters give fragments joined by ", ". With none, SET is followed directly by
         ' WHERE and the server rejects the text, so at least one parameter is needed.
         strSqlUpdate = "UPDATE [SalesPayments] SET " & _
                           String.Join(", ", lstrParamList.ToArray()) & _
                              " WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

         Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConn.Open()

            Using scCommand As New SqlCommand(strSqlUpdate, scConn)
               scCommand.CommandTimeout = 30

               ' The WHERE clause always refers to @fldSaleID and @fldPaymentID, and their values
               ' come from the two Long arguments, not from aspParams.
               scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
               scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
               ' The caller's SqlParameter instances are added as they are, with whatever
               ' SqlDbType and Value the caller set on them.
               scCommand.Parameters.AddRange(aspParams)
               scCommand.ExecuteNonQuery()

            End Using

            scConn.Close()
         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' Covers both the '@' check above and any server error from the generated statement.
         Throw New ApplicationException("clsDbSalesPayments.Update: Error updating record in table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' updates a single row in table [SalesPayments], using the supplied connection.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="lngfldSaleID"></param>
   ''' <param name="lngfldPaymentID"></param>
   ''' <param name="decfldPaymentAmount"></param>
   Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                               ByVal lngfldSaleID As Long, _
                               ByVal lngfldPaymentID As Long, _
                               ByVal decfldPaymentAmount As Decimal)
      ' Runs on the caller's open connection. If a local transaction is pending on it, use the
      ' overload that also takes stTransaction.
      Try

         Const strSqlUpdate As String = "UPDATE [SalesPayments] SET " & _
                                           "[fldPaymentAmount] = @fldPaymentAmount " & _
                                              "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

         ' The command is disposed here, but the connection stays open for the caller's next
         ' statement.
         Using scCommand As New SqlCommand(strSqlUpdate, scConnection)
            scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
            scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = decfldPaymentAmount
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' The caller's connection is not closed on failure.
         Throw New ApplicationException("clsDbSalesPayments.Update: Error updating record in table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' updates a single row in table [SalesPayments], using the supplied connection.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="drRow"></param>
   Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                              ByVal drRow As clsDrSalesPayments)
      ' Row-based amount update on a caller-owned, already open connection.
      Try

         Const strSqlUpdate As String = "UPDATE [SalesPayments] SET " & _
                                           "[fldPaymentAmount] = @fldPaymentAmount " & _
                                              "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

         Using scCommand As New SqlCommand(strSqlUpdate, scConnection)
            scCommand.CommandTimeout = 30

            ' Current row values are used, so the key pair comes from the row as it is now, not as
            ' it was loaded.
            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
            scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = drRow(FieldNamefldPaymentAmount)
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbSalesPayments.Update: Error updating record in table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' updates a single row in table [SalesPayments], using the supplied connection.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="lngfldSaleID"></param>
   ''' <param name="lngfldPaymentID"></param>
   ''' <param name="aspParams">One or more SqlParameter objects defining
   '''    the columns to be updated</param>
   Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                               ByVal lngfldSaleID As Long, _
                               ByVal lngfldPaymentID As Long, _
                               ByVal ParamArray aspParams() As SqlParameter)
      ' Builds the SET list from parameter names as in the private-connection overload, but
      ' executes on the caller's open connection.
      Dim strSqlUpdate As String
      Dim lstrParamList As New List(Of String)

      Try

         ' Each name must start with '@'. The exception thrown here is re-wrapped by the general
         ' Catch below.
         For Each spParameter As SqlParameter In aspParams
            If Not spParameter.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
            End If

            ' "@fldPaymentAmount" becomes "[fldPaymentAmount] = @fldPaymentAmount". The text after
            ' '@' is used as a column identifier.
            lstrParamList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
         Next

         ' An empty aspParams leaves nothing after SET, and the server then rejects the statement.
         strSqlUpdate = "UPDATE [SalesPayments] SET " & _
                           String.Join(", ", lstrParamList.ToArray()) & _
                              " WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

         ' No transaction is attached, so this fails if the connection has a pending local
         ' transaction.
         Using scCommand As New SqlCommand(strSqlUpdate, scConnection)
            scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
            ' Caller parameters are added after the two key parameters and supply the values for
            ' the SET columns.
            scCommand.Parameters.AddRange(aspParams)
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbSalesPayments.Update: Error updating record in table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' updates a single row in [SalesPayments], using the supplied connection
   ''' and transaction.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="stTransaction"></param>
   ''' <param name="lngfldSaleID"></param>
   ''' <param name="lngfldPaymentID"></param>
   ''' <param name="decfldPaymentAmount"></param>
   Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal lngfldSaleID As Long, _
                               ByVal lngfldPaymentID As Long, _
                               ByVal decfldPaymentAmount As Decimal)
      ' Requires an open scConnection and a stTransaction begun on it. The change stays pending
      ' until the caller commits.
      Try

         Const strSqlUpdate As String = "UPDATE [SalesPayments] SET " & _
                                           "[fldPaymentAmount] = @fldPaymentAmount " & _
                                              "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

         ' Enlisting here groups the amount change with the caller's other statements in one
         ' commit or rollback.
         Using scCommand As New SqlCommand(strSqlUpdate, scConnection, stTransaction)
            scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
            scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = decfldPaymentAmount
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' No rollback on failure; the caller still holds the open transaction.
         Throw New ApplicationException("clsDbSalesPayments.Update: Error updating record in table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' updates a single row in [SalesPayments], using the supplied connection
   ''' and transaction.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="stTransaction"></param>
   ''' <param name="drRow"></param>
   Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                              ByVal drRow As clsDrSalesPayments)
      ' Row-based amount update inside the caller's transaction.
      Try

         Const strSqlUpdate As String = "UPDATE [SalesPayments] SET " & _
                                           "[fldPaymentAmount] = @fldPaymentAmount " & _
                                              "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

         Using scCommand As New SqlCommand(strSqlUpdate, scConnection, stTransaction)
            scCommand.CommandTimeout = 30

            ' Keys are read from the row's current values. A DBNull key becomes NULL in the WHERE
            ' clause, which matches no row.
            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = drRow(FieldNamefldSaleID)
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = drRow(FieldNamefldPaymentID)
            scCommand.Parameters.Add("@fldPaymentAmount", SqlDbType.Money).Value = drRow(FieldNamefldPaymentAmount)
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' The transaction remains pending after this exception; the caller rolls back or commits.
         Throw New ApplicationException("clsDbSalesPayments.Update: Error updating record in table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

   ''' <summary>
   ''' updates a single row in [SalesPayments], using the supplied connection
   ''' and transaction.
   ''' </summary>
   ''' <param name="scConnection"></param>
   ''' <param name="stTransaction"></param>
   ''' <param name="lngfldSaleID"></param>
   ''' <param name="lngfldPaymentID"></param>
   ''' <param name="aspParams">One or more SqlParameter objects defining
   '''    the columns to be updated</param>
   Friend Overloads Shared Sub Update(ByVal scConnection As SqlConnection, _
                               ByVal stTransaction As SqlTransaction, _
                               ByVal lngfldSaleID As Long, _
                               ByVal lngfldPaymentID As Long, _
                               ByVal ParamArray aspParams() As SqlParameter)
      ' Transactional form of the parameter-built update. The SET list comes from the names in
      ' aspParams, and the key pair comes from the Long arguments.
      Dim strSqlUpdate As String
      Dim lstrParamList As New List(Of String)

      Try

         ' Every name must start with '@'. A failing name aborts before any SQL is sent, so the
         ' transaction is untouched by this call.
         For Each spParameter As SqlParameter In aspParams
            If Not spParameter.ParameterName.StartsWith("@") Then
               Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
            End If

            ' The text after '@' becomes the bracketed column name: "@fldPaymentAmount" gives
            ' "[fldPaymentAmount] = @fldPaymentAmount".
            lstrParamList.Add("[" & spParameter.ParameterName.TrimStart("@"c) & "] = " & spParameter.ParameterName)
         Next

         strSqlUpdate = "UPDATE [SalesPayments] SET " & _
                           String.Join(", ", lstrParamList.ToArray()) & _
                              " WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID"

         ' The statement runs inside stTransaction, so its effect is visible to others only after
         ' the caller commits.
         Using scCommand As New SqlCommand(strSqlUpdate, scConnection, stTransaction)
            scCommand.CommandTimeout = 30

            scCommand.Parameters.Add("@fldSaleID", SqlDbType.BigInt).Value = lngfldSaleID
            scCommand.Parameters.Add("@fldPaymentID", SqlDbType.BigInt).Value = lngfldPaymentID
            ' The caller's parameters carry their own types and values into the command.
            scCommand.Parameters.AddRange(aspParams)
            scCommand.ExecuteNonQuery()

         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         ' Any failure is wrapped; rolling back remains the caller's job.
         Throw New ApplicationException("clsDbSalesPayments.Update: Error updating record in table ""SalesPayments"": " & exp.Message, exp)

      End Try
   End Sub

#End Region

#Region "Get Data Row Functions"

   ''' <summary>
   ''' returns a clsDrSalesPayments object populated with a single row of
   ''' data from the database, or Nothing (null) if no row matches the supplied criteria.
   ''' </summary>
   Friend Shared Function GetDataRow() As clsDrSalesPayments
      ' Stays Nothing unless the query returns at least one row.
      Dim drReturn As clsDrSalesPayments = Nothing

      Try

         ' No WHERE clause, so the whole table is read. Only the first row is kept, and with no
         ' ORDER BY the server decides which row comes first.
         Const strSqlSelect As String = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

         Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
            scConn.Open()

            Using scCommand As New SqlCommand(strSqlSelect, scConn)
               scCommand.CommandTimeout = 30

               ' The adapter fills a typed clsDtSalesPayments, and the DirectCast below relies on
               ' that table producing clsDrSalesPayments rows.
               Using sdaAdapter As New SqlDataAdapter(scCommand)
                  Using dtSalesPayments As New clsDtSalesPayments()
                     ' The connection is already open, so Fill uses it as is and leaves it open
                     ' for the Close below.
                     sdaAdapter.Fill(dtSalesPayments)
                     If dtSalesPayments.Rows.Count > 0 Then
                        ' The row reference is kept after the table's Using block ends. It is the
                        ' only value returned, and any other rows are dropped.
                        drReturn = DirectCast(dtSalesPayments.Rows(0), clsDrSalesPayments)
                     End If
                  End Using
               End Using

            End Using

            scConn.Close()
         End Using

      Catch exp As System.Threading.ThreadAbortException
         Throw

      Catch exp As Exception
         Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & exp.Message, exp)

      End Try

      ' Reached only when no exception was thrown; the result is the first row or Nothing.
      Return drReturn
   End Function

   ''' <summary>
   ''' returns a clsDrSalesPayments object populated with a single row of
   ''' data from the database, or Nothing (null) if no row matches the supplied criteria.
	''' </summary>
	''' <param name="aspParams">One or more SqlParameter objects defining
	'''    the data to be retrieved</param>
	''' <remarks>This query retrieves data one row at a time. It should not be
	'''    used with any column or combination of columns that can return 
	'''    more than one row.</remarks>
	Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrSalesPayments
		' Returns Nothing when nothing matches and the first match otherwise.
		Dim drReturn As clsDrSalesPayments = Nothing

		Try
			Dim strSqlSelect As String
			Dim lstrParamList As New List(Of String)

			' Base query; a WHERE clause is appended only if parameters were supplied.
			strSqlSelect = "SELECT [fldSaleID], [fldPaymentID], [fldPaymentAmount] FROM [SalesPayments]"

			For Each spParameter As SqlParameter In aspParams
				' Names without a leading '@' are rejected, and the general Catch below re-wraps
				' that error.
				If Not spParameter.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
				End If

				' Trim strips '@' from both ends, giving the column name. For example,
				' "@fldSaleID" yields "[fldSaleID] = @fldSaleID".
				lstrParamList.Add("[" & spParameter.ParameterName.Trim("@"c) & "] = " & spParameter.ParameterName)

			Next

			' Conditions are joined with AND. With "@fldSaleID" and "@fldPaymentID" the query ends
			' "WHERE [fldSaleID] = @fldSaleID AND [fldPaymentID] = @fldPaymentID", the same pair
			' the Update methods use. With no parameters, no WHERE is added and this behaves like
			' the parameterless overload.
			If lstrParamList.Count > 0 Then
				strSqlSelect &= " WHERE " & Join(lstrParamList.ToArray(), " AND ")
			End If

			Using scConn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
				scConn.Open()

				Using scCommand As New SqlCommand(strSqlSelect, scConn)
					scCommand.CommandTimeout = 30
					' Parameters are attached after the text is built, and their names match the
					' generated placeholders one for one.
					scCommand.Parameters.AddRange(aspParams)

					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtSalesPayments As New clsDtSalesPayments()
							sdaAdapter.Fill(dtSalesPayments)
							' If several rows match, only the first is returned, and nothing
							' signals that other rows existed.
							If dtSalesPayments.Rows.Count > 0 Then
								drReturn = DirectCast(dtSalesPayments.Rows(0), clsDrSalesPayments)
							End If
						End Using
					End Using

				End Using

				scConn.Close()
			End Using

		Catch exp As System.Threading.ThreadAbortException
			Throw

		Catch exp As Exception
			' Covers the '@' check, connection failures and query errors alike.
			Throw New ApplicationException("clsDbSalesPayments.GetDataRow: Error retrieving data from table ""SalesPayments"": " & exp.Message, exp)

		End Try

		' Reached only on success, with either the first matching row or Nothing.
		Return drReturn
	End Function

#End Region

End Class
