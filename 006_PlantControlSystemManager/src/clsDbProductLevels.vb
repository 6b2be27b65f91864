' Inserts and updates rows of the ProductLevels table through parameterized SQL commands. A row is
' identified by its date together with its product code. Each operation comes in three connection
' modes: one that opens and closes its own connection from Connection.PcsConnectionString, one
' that runs on a connection the caller has already opened, and one that also enlists in the
' caller's SqlTransaction. Values come either as typed arguments or from a clsDrProductLevels row
' read by the column-name constants. Every method runs a single statement and wraps any failure in
' an ApplicationException, except ThreadAbortException, which passes through unchanged.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProductLevels

  ''' <summary>
  ''' Each column has a name constant and a SqlDbType constant. The name constants are the keys the
  ''' row-based overloads use with drRow.Item, so renaming a column means changing the constant, the
  ''' SQL text and the parameter names together.
  ''' </summary>
  Public Const FieldNamefldProductLevelsDate As String = "fldProductLevelsDate"
  Public Const FieldTypefldProductLevelsDate As SqlDbType = SqlDbType.DateTime
  Public Const FieldNamefldProductCode As String = "fldProductCode"
  Public Const FieldTypefldProductCode As SqlDbType = SqlDbType.VarChar
  Public Const FieldNamefldProductLevelsQty As String = "fldProductLevelsQty"
  ''' <summary>
  ''' Quantity and weight are sent as SQL money, while fldProductValue below uses Decimal. The
  ''' parameter types set in every method match these constants.
  ''' </summary>
  Public Const FieldTypefldProductLevelsQty As SqlDbType = SqlDbType.Money
  Public Const FieldNamefldProductLevelsWeight As String = "fldProductLevelsWeight"
  Public Const FieldTypefldProductLevelsWeight As SqlDbType = SqlDbType.Money
  Public Const FieldNamefldProductValue As String = "fldProductValue"
  ''' <summary>
  ''' fldProductValue is the only column the typed overloads accept as nullable, so it is the only
  ''' one they can write as NULL.
  ''' </summary>
  Public Const FieldTypefldProductValue As SqlDbType = SqlDbType.Decimal

  ''' <summary>
  ''' Inserts one row on a private connection, so the row is committed on its own and takes no part
  ''' in any transaction the caller holds.
  ''' </summary>
  Friend Shared Sub Insert(ByVal dtfldProductLevelsDate As Date, _
                           ByVal strfldProductCode As String, _
                           ByVal decfldProductLevelsQty As Decimal, _
                           ByVal decfldProductLevelsWeight As Decimal, _
                           ByVal decfldProductValue As Decimal?)
    Dim strSQL As String
    ' Values are bound by parameter name, so the order of the column list only needs to agree with
    ' the VALUES list for readability, not for correctness.
    strSQL = "INSERT INTO [ProductLevels] (" & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue]" & _
             ")" & _
             " VALUES (" & _
                "@fldProductLevelsDate, " & _
                "@fldProductCode, " & _
                "@fldProductLevelsQty, " & _
                "@fldProductLevelsWeight, " & _
                "@fldProductValue" & _
             ")"
    Try
      ' A new connection is created and opened for each call and released when the Using block
      ' ends, even when the insert throws.
      Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
        SQLConn.Open()
        Using SQLComm As New SqlCommand(strSQL, SQLConn)
          SQLComm.CommandTimeout = 30
          SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = dtfldProductLevelsDate
          SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
          SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = decfldProductLevelsQty
          SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = decfldProductLevelsWeight
          ' A parameter whose Value is Nothing is treated by ADO.NET as not supplied, and the
          ' command then fails. DBNull.Value is needed to store NULL when no product value is
          ' given.
          If Not decfldProductValue.HasValue Then
            SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = DBNull.Value
          Else
            SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = decfldProductValue
          End If
          ' The affected-row count is ignored, so the caller gets no confirmation beyond the
          ' absence of an exception.
          SQLComm.ExecuteNonQuery()
        End Using
        SQLConn.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      ' Catching the abort first keeps it out of the general handler below, so it is never wrapped
      ' into an ApplicationException and still reaches the thread's owner as an abort.
      Throw
    Catch Ex As Exception
      ' The original exception is kept as InnerException, and its message is appended after a
      ' prefix naming the method and table, so callers can log one message and still reach the
      ' SqlException details.
      Throw New ApplicationException("clsDbProductLevels.Insert: Error inserting record to table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Inserts the same five columns as Insert, but takes every value, key columns included, from a
  ''' row object on a private connection.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbProductLevels.clsDrProductLevels)
    Dim strSQL As String
    strSQL = "INSERT INTO [ProductLevels] (" & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue]" & _
             ")" & _
             " VALUES (" & _
                "@fldProductLevelsDate, " & _
                "@fldProductCode, " & _
                "@fldProductLevelsQty, " & _
                "@fldProductLevelsWeight, " & _
                "@fldProductValue" & _
             ")"
    Try
      Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
        SQLConn.Open()
        Using SQLComm As New SqlCommand(strSQL, SQLConn)
          SQLComm.CommandTimeout = 30
          ' Row items are passed through as they are, with no HasValue check. A DBNull stored in
          ' the row becomes NULL in the table, and an item of the wrong type fails when the
          ' command executes.
          SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductLevelsDate)
          SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
          SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsQty)
          SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsWeight)
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldProductValue)
          SQLComm.ExecuteNonQuery()
        End Using
        SQLConn.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      ' The message uses the same Insert prefix as the typed overloads, so log text alone does not
      ' show which insert path failed.
      Throw New ApplicationException("clsDbProductLevels.Insert: Error inserting record to table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub


  ''' <summary>
  ''' Runs on a connection the caller supplies, which must already be open because this method never
  ''' opens or closes it. If that connection has a pending local transaction, use the transaction
  ''' overload instead, since a command without the transaction is rejected by SqlClient.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                           ByVal dtfldProductLevelsDate As Date, _
                           ByVal strfldProductCode As String, _
                           ByVal decfldProductLevelsQty As Decimal, _
                           ByVal decfldProductLevelsWeight As Decimal, _
                           ByVal decfldProductValue As Decimal?)
    Dim strSQL As String
    strSQL = "INSERT INTO [ProductLevels] (" & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue]" & _
             ")" & _
             " VALUES (" & _
                "@fldProductLevelsDate, " & _
                "@fldProductCode, " & _
                "@fldProductLevelsQty, " & _
                "@fldProductLevelsWeight, " & _
                "@fldProductValue" & _
             ")"
    Try
      ' Only the command is disposed here. The connection stays open for the caller's next
      ' statement.
      Using SQLComm As New SqlCommand(strSQL, scConnection)
        SQLComm.CommandTimeout = 30
        SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = dtfldProductLevelsDate
        SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
        SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = decfldProductLevelsQty
        SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = decfldProductLevelsWeight
        If Not decfldProductValue.HasValue Then
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = DBNull.Value
        Else
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = decfldProductValue
        End If
        SQLComm.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Insert: Error inserting record to table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based insert on a caller-owned open connection. All five values come from the row, and the
  ''' connection is neither opened nor closed here.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                           ByVal drRow As clsDbProductLevels.clsDrProductLevels)
    Dim strSQL As String
    strSQL = "INSERT INTO [ProductLevels] (" & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue]" & _
             ")" & _
             " VALUES (" & _
                "@fldProductLevelsDate, " & _
                "@fldProductCode, " & _
                "@fldProductLevelsQty, " & _
                "@fldProductLevelsWeight, " & _
                "@fldProductValue" & _
             ")"
    Try
      ' The connection is not disposed, so the caller can run more commands on it after this
      ' returns or throws.
      Using SQLComm As New SqlCommand(strSQL, scConnection)
        SQLComm.CommandTimeout = 30
        SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductLevelsDate)
        SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
        SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsQty)
        SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsWeight)
        SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldProductValue)
        SQLComm.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Insert: Error inserting record to table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub


  ''' <summary>
  ''' Inserts inside the caller's transaction. The row becomes permanent only when the caller
  ''' commits, and it disappears if the caller rolls back.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal dtfldProductLevelsDate As Date, _
                           ByVal strfldProductCode As String, _
                           ByVal decfldProductLevelsQty As Decimal, _
                           ByVal decfldProductLevelsWeight As Decimal, _
                           ByVal decfldProductValue As Decimal?)
    Dim strSQL As String
    strSQL = "INSERT INTO [ProductLevels] (" & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue]" & _
             ")" & _
             " VALUES (" & _
                "@fldProductLevelsDate, " & _
                "@fldProductCode, " & _
                "@fldProductLevelsQty, " & _
                "@fldProductLevelsWeight, " & _
                "@fldProductValue" & _
             ")"
    Try
      ' Passing the transaction enlists the command in it. stTransaction must belong to
      ' scConnection, or SqlClient refuses to execute the command.
      Using SQLComm As New SqlCommand(strSQL, scConnection, stTransaction)
        SQLComm.CommandTimeout = 30
        SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = dtfldProductLevelsDate
        SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
        SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = decfldProductLevelsQty
        SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = decfldProductLevelsWeight
        If Not decfldProductValue.HasValue Then
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = DBNull.Value
        Else
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = decfldProductValue
        End If
        SQLComm.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      ' Failure does not roll anything back here. The transaction is left for the caller to roll
      ' back or commit.
      Throw New ApplicationException("clsDbProductLevels.Insert: Error inserting record to table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based insert inside the caller's transaction. It behaves like the typed transactional
  ''' Insert, except that every value is read from drRow.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal drRow As clsDbProductLevels.clsDrProductLevels)
    Dim strSQL As String
    strSQL = "INSERT INTO [ProductLevels] (" & _
                "[fldProductLevelsDate], " & _
                "[fldProductCode], " & _
                "[fldProductLevelsQty], " & _
                "[fldProductLevelsWeight], " & _
                "[fldProductValue]" & _
             ")" & _
             " VALUES (" & _
                "@fldProductLevelsDate, " & _
                "@fldProductCode, " & _
                "@fldProductLevelsQty, " & _
                "@fldProductLevelsWeight, " & _
                "@fldProductValue" & _
             ")"
    Try
      ' The command joins the caller's transaction, so this insert commits or rolls back together
      ' with the caller's other statements.
      Using SQLComm As New SqlCommand(strSQL, scConnection, stTransaction)
        SQLComm.CommandTimeout = 30
        SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductLevelsDate)
        SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
        SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsQty)
        SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsWeight)
        SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldProductValue)
        SQLComm.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Insert: Error inserting record to table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub


  ''' <summary>
  ''' Overwrites quantity, weight and value for the row matching the given date and product code, on
  ''' a private connection. The key columns appear only in the WHERE clause, so this method cannot
  ''' change them.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal dtfldProductLevelsDate As Date, _
                           ByVal strfldProductCode As String, _
                           ByVal decfldProductLevelsQty As Decimal, _
                           ByVal decfldProductLevelsWeight As Decimal, _
                           ByVal decfldProductValue As Decimal?)
    Dim strSQL As String
    ' For example, arguments (some date, "A1", 5, 2.5, Nothing) set fldProductLevelsQty to 5,
    ' fldProductLevelsWeight to 2.5 and fldProductValue to NULL on every row whose date and code
    ' both match.
    strSQL = "UPDATE [ProductLevels] SET " & _
                "[fldProductLevelsQty] = @fldProductLevelsQty, " & _
                "[fldProductLevelsWeight] = @fldProductLevelsWeight, " & _
                "[fldProductValue] = @fldProductValue" & _
             " WHERE " & _
                "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
                "[fldProductCode] = @fldProductCode"
    Try
      Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
        SQLConn.Open()
        Using SQLComm As New SqlCommand(strSQL, SQLConn)
          SQLComm.CommandTimeout = 30
          SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = dtfldProductLevelsDate
          SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
          SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = decfldProductLevelsQty
          SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = decfldProductLevelsWeight
          If Not decfldProductValue.HasValue Then
            SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = DBNull.Value
          Else
            SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = decfldProductValue
          End If
          ' If no row matches, zero rows are affected and no error is raised, so an update of a
          ' missing record passes silently.
          SQLComm.ExecuteNonQuery()
        End Using
        SQLConn.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Update: Error updating record in table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Update driven entirely by the row object. The date and code stored in the row choose the
  ''' record, and the three other items become its new values.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal drRow As clsDbProductLevels.clsDrProductLevels)
    Dim strSQL As String
    strSQL = "UPDATE [ProductLevels] SET " & _
                "[fldProductLevelsQty] = @fldProductLevelsQty, " & _
                "[fldProductLevelsWeight] = @fldProductLevelsWeight, " & _
                "[fldProductValue] = @fldProductValue" & _
             " WHERE " & _
                "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
                "[fldProductCode] = @fldProductCode"
    Try
      Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
        SQLConn.Open()
        Using SQLComm As New SqlCommand(strSQL, SQLConn)
          SQLComm.CommandTimeout = 30
          ' The key values are read from the row's current contents. If the row's date or code has
          ' been edited, a different record is targeted, or none at all.
          SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductLevelsDate)
          SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
          SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsQty)
          SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsWeight)
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldProductValue)
          SQLComm.ExecuteNonQuery()
        End Using
        SQLConn.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Update: Error updating record in table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Updates only the columns named by the supplied parameters, for the row identified by date and
  ''' product code. Each parameter's name minus its leading "@" must be an actual column name.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal dtfldProductLevelsDate As Date, _
                           ByVal strfldProductCode As String, _
                           ByVal ParamArray aspParams() As SqlParameter)
    Dim strSQL As String
    Dim slColumns As New List(Of String)
    Try
      ' The SET clause is built from parameter names alone. Values and types travel in the
      ' parameters themselves, which are added to the command unchanged.
      For Each spParam As SqlParameter In aspParams
        ' The check runs inside the Try, so a missing "@" reaches the caller wrapped in the same
        ' ApplicationException as a database error.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        ' For example, a parameter named "@fldProductLevelsQty" yields "[fldProductLevelsQty] =
        ' @fldProductLevelsQty". TrimStart removes every leading "@", not just one.
        slColumns.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      ' With no parameters passed, slColumns is empty and the text becomes "SET  WHERE", which the
      ' server rejects at execution, so the error surfaces as an ApplicationException.
      strSQL = "UPDATE [ProductLevels] SET " & String.Join(", ", slColumns.ToArray()) & " WHERE " & _
                  "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
                  "[fldProductCode] = @fldProductCode"
      Using SQLConn As New SqlConnection(Connection.PcsConnectionString)
        SQLConn.Open()
        Using SQLComm As New SqlCommand(strSQL, SQLConn)
          SQLComm.CommandTimeout = 30
          SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = dtfldProductLevelsDate
          SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
          ' Supplied names must differ from @fldProductLevelsDate and @fldProductCode. Reusing one
          ' declares the same variable twice and the statement fails, so key columns cannot be
          ' changed through this overload.
          SQLComm.Parameters.AddRange(aspParams)
          SQLComm.ExecuteNonQuery()
        End Using
        SQLConn.Close()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Update: Error updating record in table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub


  ''' <summary>
  ''' Typed update on a caller-owned open connection. The connection must not have a pending
  ''' transaction, since no transaction is attached to the command.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
                           ByVal dtfldProductLevelsDate As Date, _
                           ByVal strfldProductCode As String, _
                           ByVal decfldProductLevelsQty As Decimal, _
                           ByVal decfldProductLevelsWeight As Decimal, _
                           ByVal decfldProductValue As Decimal?)
    Dim strSQL As String
    strSQL = "UPDATE [ProductLevels] SET " & _
                "[fldProductLevelsQty] = @fldProductLevelsQty, " & _
                "[fldProductLevelsWeight] = @fldProductLevelsWeight, " & _
                "[fldProductValue] = @fldProductValue" & _
             " WHERE " & _
                "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
                "[fldProductCode] = @fldProductCode"
    Try
      Using SQLComm As New SqlCommand(strSQL, scConnection)
        SQLComm.CommandTimeout = 30
        SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = dtfldProductLevelsDate
        SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
        SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = decfldProductLevelsQty
        SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = decfldProductLevelsWeight
        If Not decfldProductValue.HasValue Then
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = DBNull.Value
        Else
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = decfldProductValue
        End If
        SQLComm.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Update: Error updating record in table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based update on a caller-owned open connection. The record is chosen by the date and code
  ''' items of drRow, as in the private-connection row overload.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
                           ByVal drRow As clsDbProductLevels.clsDrProductLevels)
    Dim strSQL As String
    strSQL = "UPDATE [ProductLevels] SET " & _
                "[fldProductLevelsQty] = @fldProductLevelsQty, " & _
                "[fldProductLevelsWeight] = @fldProductLevelsWeight, " & _
                "[fldProductValue] = @fldProductValue" & _
             " WHERE " & _
                "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
                "[fldProductCode] = @fldProductCode"
    Try
      Using SQLComm As New SqlCommand(strSQL, scConnection)
        SQLComm.CommandTimeout = 30
        SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldProductLevelsDate)
        SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldProductCode)
        SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsQty)
        SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = drRow.Item(FieldNamefldProductLevelsWeight)
        SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = drRow.Item(FieldNamefldProductValue)
        SQLComm.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Update: Error updating record in table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub

  ''' <summary>
  ''' Partial-column update on a caller-owned open connection. It builds the statement exactly as
  ''' the private-connection ParamArray overload does, with the same "@" rule and the same failure
  ''' on an empty list.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
                           ByVal dtfldProductLevelsDate As Date, _
                           ByVal strfldProductCode As String, _
                           ByVal ParamArray aspParams() As SqlParameter)
    Dim strSQL As String
    Dim slColumns As New List(Of String)
    Try
      ' The parameter names are checked and turned into SET assignments before the command exists,
      ' so a bad name fails without touching the connection.
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        slColumns.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next
      strSQL = "UPDATE [ProductLevels] SET " & String.Join(", ", slColumns.ToArray()) & " WHERE " & _
                  "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
                  "[fldProductCode] = @fldProductCode"
      Using SQLComm As New SqlCommand(strSQL, scConnection)
        SQLComm.CommandTimeout = 30
        SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = dtfldProductLevelsDate
        SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
        ' The caller's SqlParameter objects are attached to this command's collection as they are,
        ' not rebuilt.
        SQLComm.Parameters.AddRange(aspParams)
        SQLComm.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      Throw New ApplicationException("clsDbProductLevels.Update: Error updating record in table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub


  ''' <summary>
  ''' Typed update inside the caller's transaction. The new values become visible to other
  ''' connections only after the caller commits.
  ''' </summary>
  Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
                           ByVal stTransaction As SqlTransaction, _
                           ByVal dtfldProductLevelsDate As Date, _
                           ByVal strfldProductCode As String, _
                           ByVal decfldProductLevelsQty As Decimal, _
                           ByVal decfldProductLevelsWeight As Decimal, _
                           ByVal decfldProductValue As Decimal?)
    Dim strSQL As String
    strSQL = "UPDATE [ProductLevels] SET " & _
                "[fldProductLevelsQty] = @fldProductLevelsQty, " & _
                "[fldProductLevelsWeight] = @fldProductLevelsWeight, " & _
                "[fldProductValue] = @fldProductValue" & _
             " WHERE " & _
                "[fldProductLevelsDate] = @fldProductLevelsDate AND " & _
                "[fldProductCode] = @fldProductCode"
    Try
      ' The transaction must be the one active on scConnection, or the command will not execute.
      Using SQLComm As New SqlCommand(strSQL, scConnection, stTransaction)
        SQLComm.CommandTimeout = 30
        SQLComm.Parameters.Add("@fldProductLevelsDate", SqlDbType.DateTime).Value = dtfldProductLevelsDate
        SQLComm.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
        SQLComm.Parameters.Add("@fldProductLevelsQty", SqlDbType.Money).Value = decfldProductLevelsQty
        SQLComm.Parameters.Add("@fldProductLevelsWeight", SqlDbType.Money).Value = decfldProductLevelsWeight
        If Not decfldProductValue.HasValue Then
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = DBNull.Value
        Else
          SQLComm.Parameters.Add("@fldProductValue", SqlDbType.Decimal).Value = decfldProductValue
        End If
        SQLComm.ExecuteNonQuery()
      End Using
    Catch Ex As System.Threading.ThreadAbortException
      Throw
    Catch Ex As Exception
      ' As in the other transactional methods, a failed update is reported but not rolled back
      ' here. Ending the transaction is left to the caller.
      Throw New ApplicationException("clsDbProductLevels.Update: Error updating record in table ""ProductLevels"": " & Ex.Message, Ex)
    End Try
  End Sub

End Class
