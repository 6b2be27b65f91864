' Reads and writes rows of the LotSchedule table through parameterized ADO.NET commands. The
' Update overloads come in three forms, each with and without a SqlTransaction: explicit field
' values, a typed clsDrLotSchedule row, or a ParamArray of SqlParameter whose names build the SET
' list. Every Update runs on a connection the caller supplies and must already have opened, finds
' the row by fldLotScheduleID, and ignores the affected-row count. The GetDataRow overloads open
' their own connection from the shared connection string, fill a clsDtLotSchedule and return its
' first row, or Nothing. Each method lets ThreadAbortException pass unchanged and wraps any other
' error in an ApplicationException that names the method and the table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotSchedule

#Region "Table Field Name Constants"


#End Region

#Region "Class new Update Methods"

  ''' <summary>
  ''' Sets all fifteen non-key columns of the row whose fldLotScheduleID matches. No transaction is
  ''' attached, so this overload can't run while the connection has a pending local transaction; the
  ''' transaction overloads further down cover that case.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
    ByVal lngfldLotScheduleID As Long, _
    ByVal dtfldLotScheduleDeliveryDate As Date, _
    ByVal dtfldLotScheduleKillDate As Date, _
    ByVal dtfldLotScheduleBoneDate As Date, _
    ByVal blnfldLotScheduleClosed As Boolean, _
    ByVal lngfldProducerID As Nullable(Of Long), _
    ByVal lngfldAgentID As Nullable(Of Long), _
    ByVal lngfldProcessorID As Nullable(Of Long), _
    ByVal strfldLotScheduleNote As String, _
    ByVal intfldLotScheduleCount As Integer, _
    ByVal decfldLotScheduleMalePrice As Decimal, _
    ByVal decfldLotScheduleFemalePrice As Decimal, _
    ByVal intfldLotScheduleBone As Integer, _
    ByVal intfldLotScheduleOver As Integer, _
    ByVal shtfldSpecieCode As Short, _
    ByVal strfldGradeFedCode As String)
    Try
      ' Each column is set through a named placeholder, so the SQL text never changes and values
      ' never enter it. The names added below must match these placeholders exactly, or the server
      ' reports an undeclared variable.
      Dim strSql As String = "UPDATE [LotSchedule] SET " & _
          "[fldLotScheduleDeliveryDate] = @fldLotScheduleDeliveryDate, " & _
          "[fldLotScheduleKillDate] = @fldLotScheduleKillDate, " & _
          "[fldLotScheduleBoneDate] = @fldLotScheduleBoneDate, " & _
          "[fldLotScheduleClosed] = @fldLotScheduleClosed, " & _
          "[fldProducerID] = @fldProducerID, " & _
          "[fldAgentID] = @fldAgentID, " & _
          "[fldProcessorID] = @fldProcessorID, " & _
          "[fldLotScheduleNote] = @fldLotScheduleNote, " & _
          "[fldLotScheduleCount] = @fldLotScheduleCount, " & _
          "[fldLotScheduleMalePrice] = @fldLotScheduleMalePrice, " & _
          "[fldLotScheduleFemalePrice] = @fldLotScheduleFemalePrice, " & _
          "[fldLotScheduleBone] = @fldLotScheduleBone, " & _
          "[fldLotScheduleOver] = @fldLotScheduleOver, " & _
          "[fldSpecieCode] = @fldSpecieCode, " & _
          "[fldGradeFedCode] = @fldGradeFedCode " & _
          "WHERE [fldLotScheduleID] = @fldLotScheduleID"

      Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
        ' Seconds the call may run before SqlCommand raises a timeout, which the general handler
        ' below then wraps.
        cmdToExecute.CommandTimeout = 30
        ' Parameters bind by name, so their order here needn't follow the SET list. The key
        ' appears only in WHERE and is never changed by this statement.
        cmdToExecute.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = lngfldLotScheduleID
        cmdToExecute.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = dtfldLotScheduleDeliveryDate
        cmdToExecute.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = dtfldLotScheduleKillDate
        cmdToExecute.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = dtfldLotScheduleBoneDate
        cmdToExecute.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = blnfldLotScheduleClosed
        ' An empty Nullable tests Is Nothing. Sending DBNull.Value stores SQL NULL, whereas a
        ' Value of Nothing makes SqlClient treat the parameter as not supplied and the command
        ' fails. E.g. lngfldProducerID = Nothing stores NULL in fldProducerID, while 42 stores 42.
        If lngfldProducerID Is Nothing Then
          cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
        End If
        If lngfldAgentID Is Nothing Then
          cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
        End If
        If lngfldProcessorID Is Nothing Then
          cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
        End If
        ' VarChar is added with no size, so SqlClient infers the size from the length of the
        ' string it is given.
        cmdToExecute.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = strfldLotScheduleNote
        cmdToExecute.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = intfldLotScheduleCount
        ' No precision or scale is set on the price parameters, so SqlClient infers them from each
        ' value; the column's own type decides how the value is stored.
        cmdToExecute.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = decfldLotScheduleMalePrice
        cmdToExecute.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = decfldLotScheduleFemalePrice
        cmdToExecute.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = intfldLotScheduleBone
        cmdToExecute.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = intfldLotScheduleOver
        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
        ' Same rule as the nullable IDs: a Nothing grade code becomes SQL NULL instead of an
        ' unsupplied parameter.
        If strfldGradeFedCode Is Nothing Then
          cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        End If
        ' The affected-row count is discarded, so an ID that matches no row finishes without error
        ' and changes nothing.
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      ' This handler sits before the general one so that a thread abort leaves as itself instead
      ' of being wrapped. Throw with no operand keeps the original stack trace.
      Throw

    Catch ex As Exception
      ' Any other failure, from a SqlException to a closed connection, is rethrown with the method
      ' and table in the message and the original kept as InnerException.
      Throw New ApplicationException("clsDbLotSchedule.Update: Error updating record in table ""LotSchedule"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Same statement as the field-value overload, but each value is read from the typed row by
  ''' column name. Whatever the row holds, DBNull included, goes to the server unchanged, so no
  ''' Nothing checks are needed here.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrLotSchedule)
    Try
      Dim strSql As String = "UPDATE [LotSchedule] SET " & _
          "[fldLotScheduleDeliveryDate] = @fldLotScheduleDeliveryDate, " & _
          "[fldLotScheduleKillDate] = @fldLotScheduleKillDate, " & _
          "[fldLotScheduleBoneDate] = @fldLotScheduleBoneDate, " & _
          "[fldLotScheduleClosed] = @fldLotScheduleClosed, " & _
          "[fldProducerID] = @fldProducerID, " & _
          "[fldAgentID] = @fldAgentID, " & _
          "[fldProcessorID] = @fldProcessorID, " & _
          "[fldLotScheduleNote] = @fldLotScheduleNote, " & _
          "[fldLotScheduleCount] = @fldLotScheduleCount, " & _
          "[fldLotScheduleMalePrice] = @fldLotScheduleMalePrice, " & _
          "[fldLotScheduleFemalePrice] = @fldLotScheduleFemalePrice, " & _
          "[fldLotScheduleBone] = @fldLotScheduleBone, " & _
          "[fldLotScheduleOver] = @fldLotScheduleOver, " & _
          "[fldSpecieCode] = @fldSpecieCode, " & _
          "[fldGradeFedCode] = @fldGradeFedCode " & _
          "WHERE [fldLotScheduleID] = @fldLotScheduleID"

      Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
        cmdToExecute.CommandTimeout = 30
        ' The key is the row's current value. If the key column was edited in the row, the update
        ' targets the new value, not the one first loaded.
        cmdToExecute.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotScheduleID)
        cmdToExecute.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleDeliveryDate)
        cmdToExecute.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleKillDate)
        cmdToExecute.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleBoneDate)
        cmdToExecute.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = drRow(FieldNamefldLotScheduleClosed)
        cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
        cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
        cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
        cmdToExecute.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotScheduleNote)
        cmdToExecute.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleCount)
        cmdToExecute.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleMalePrice)
        cmdToExecute.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleFemalePrice)
        cmdToExecute.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleBone)
        cmdToExecute.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleOver)
        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
        cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
        ' Nothing here calls AcceptChanges, so the DataRow keeps whatever RowState it had before
        ' the write.
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbLotSchedule.Update: Error updating record in table ""LotSchedule"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Partial update that sets only the columns named by the supplied parameters. Each parameter
  ''' name without its leading '@' must be a LotSchedule column name, because it becomes both the
  ''' column and the placeholder.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
   ByVal lngfldLotScheduleID As Long, _
   ByVal ParamArray aspParams As SqlParameter())
    Dim strSql As String
    Dim lstFields As New List(Of String)
    Try
      For Each spCurrent As SqlParameter In aspParams
        ' Checked before any SQL is built because the name is used verbatim as the placeholder. A
        ' name without '@' would give invalid SQL. The exception thrown here is caught below and
        ' wrapped again.
        If Not spCurrent.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        ' TrimStart drops the leading '@' characters, so "@fldLotScheduleNote" becomes the clause
        ' "[fldLotScheduleNote] = @fldLotScheduleNote".
        lstFields.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next
      ' E.g. @fldLotScheduleClosed and @fldLotScheduleNote give "UPDATE [LotSchedule] SET
      ' [fldLotScheduleClosed] = @fldLotScheduleClosed, [fldLotScheduleNote] = @fldLotScheduleNote
      ' WHERE [fldLotScheduleID] = @fldLotScheduleID".
      strSql = "UPDATE [LotSchedule] SET " & _
          String.Join(", ", lstFields.ToArray) & _
          " WHERE [fldLotScheduleID] = @fldLotScheduleID"
      Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
        cmdToExecute.CommandTimeout = 30
        ' The key parameter is added here, apart from the caller's list, so the WHERE placeholder
        ' is always bound.
        cmdToExecute.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = lngfldLotScheduleID
        ' The caller's SqlParameter objects are added themselves, carrying the types and values
        ' the caller set. A SqlParameter can belong to only one parameter collection, so the same
        ' instances can't be passed into another command afterwards.
        cmdToExecute.Parameters.AddRange(aspParams)
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbLotSchedule.Update: Error updating record in table ""LotSchedule"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Transaction form of the field-value overload, with the same SQL and parameters. The command is
  ''' enlisted in stTransaction, so the change commits or rolls back with the caller's other work.
  ''' scConnection must be that transaction's connection.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal lngfldLotScheduleID As Long, _
      ByVal dtfldLotScheduleDeliveryDate As Date, _
      ByVal dtfldLotScheduleKillDate As Date, _
      ByVal dtfldLotScheduleBoneDate As Date, _
      ByVal blnfldLotScheduleClosed As Boolean, _
      ByVal lngfldProducerID As Nullable(Of Long), _
      ByVal lngfldAgentID As Nullable(Of Long), _
      ByVal lngfldProcessorID As Nullable(Of Long), _
      ByVal strfldLotScheduleNote As String, _
      ByVal intfldLotScheduleCount As Integer, _
      ByVal decfldLotScheduleMalePrice As Decimal, _
      ByVal decfldLotScheduleFemalePrice As Decimal, _
      ByVal intfldLotScheduleBone As Integer, _
      ByVal intfldLotScheduleOver As Integer, _
      ByVal shtfldSpecieCode As Short, _
      ByVal strfldGradeFedCode As String)
    Try
      Dim strSql As String = "UPDATE [LotSchedule] SET " & _
          "[fldLotScheduleDeliveryDate] = @fldLotScheduleDeliveryDate, " & _
          "[fldLotScheduleKillDate] = @fldLotScheduleKillDate, " & _
          "[fldLotScheduleBoneDate] = @fldLotScheduleBoneDate, " & _
          "[fldLotScheduleClosed] = @fldLotScheduleClosed, " & _
          "[fldProducerID] = @fldProducerID, " & _
          "[fldAgentID] = @fldAgentID, " & _
          "[fldProcessorID] = @fldProcessorID, " & _
          "[fldLotScheduleNote] = @fldLotScheduleNote, " & _
          "[fldLotScheduleCount] = @fldLotScheduleCount, " & _
          "[fldLotScheduleMalePrice] = @fldLotScheduleMalePrice, " & _
          "[fldLotScheduleFemalePrice] = @fldLotScheduleFemalePrice, " & _
          "[fldLotScheduleBone] = @fldLotScheduleBone, " & _
          "[fldLotScheduleOver] = @fldLotScheduleOver, " & _
          "[fldSpecieCode] = @fldSpecieCode, " & _
          "[fldGradeFedCode] = @fldGradeFedCode " & _
          "WHERE [fldLotScheduleID] = @fldLotScheduleID"

      ' The transaction must be given to the command. On a connection with a pending local
      ' transaction, SqlClient refuses to run a command that isn't enlisted in it.
      Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = lngfldLotScheduleID
        cmdToExecute.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = dtfldLotScheduleDeliveryDate
        cmdToExecute.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = dtfldLotScheduleKillDate
        cmdToExecute.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = dtfldLotScheduleBoneDate
        cmdToExecute.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = blnfldLotScheduleClosed
        ' A missing ID becomes DBNull.Value so the parameter counts as supplied and stores NULL.
        If lngfldProducerID Is Nothing Then
          cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
        End If
        If lngfldAgentID Is Nothing Then
          cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
        End If
        If lngfldProcessorID Is Nothing Then
          cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
        End If
        cmdToExecute.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = strfldLotScheduleNote
        cmdToExecute.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = intfldLotScheduleCount
        cmdToExecute.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = decfldLotScheduleMalePrice
        cmdToExecute.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = decfldLotScheduleFemalePrice
        cmdToExecute.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = intfldLotScheduleBone
        cmdToExecute.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = intfldLotScheduleOver
        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
        If strfldGradeFedCode Is Nothing Then
          cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
        End If
        ' Nothing is rolled back here on failure. The wrapped exception reaches the caller, who
        ' owns stTransaction and decides whether to commit or roll back.
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbLotSchedule.Update: Error updating record in table ""LotSchedule"": " & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Row-based update inside the caller's transaction. Values pass from drRow unchanged, as in the
  ''' row overload without a transaction.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrLotSchedule)
    Try
      Dim strSql As String = "UPDATE [LotSchedule] SET " & _
          "[fldLotScheduleDeliveryDate] = @fldLotScheduleDeliveryDate, " & _
          "[fldLotScheduleKillDate] = @fldLotScheduleKillDate, " & _
          "[fldLotScheduleBoneDate] = @fldLotScheduleBoneDate, " & _
          "[fldLotScheduleClosed] = @fldLotScheduleClosed, " & _
          "[fldProducerID] = @fldProducerID, " & _
          "[fldAgentID] = @fldAgentID, " & _
          "[fldProcessorID] = @fldProcessorID, " & _
          "[fldLotScheduleNote] = @fldLotScheduleNote, " & _
          "[fldLotScheduleCount] = @fldLotScheduleCount, " & _
          "[fldLotScheduleMalePrice] = @fldLotScheduleMalePrice, " & _
          "[fldLotScheduleFemalePrice] = @fldLotScheduleFemalePrice, " & _
          "[fldLotScheduleBone] = @fldLotScheduleBone, " & _
          "[fldLotScheduleOver] = @fldLotScheduleOver, " & _
          "[fldSpecieCode] = @fldSpecieCode, " & _
          "[fldGradeFedCode] = @fldGradeFedCode " & _
          "WHERE [fldLotScheduleID] = @fldLotScheduleID"

      ' Enlisted in stTransaction for the same reason as the field-value transaction overload.
      Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotScheduleID)
        cmdToExecute.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleDeliveryDate)
        cmdToExecute.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleKillDate)
        cmdToExecute.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleBoneDate)
        cmdToExecute.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = drRow(FieldNamefldLotScheduleClosed)
        cmdToExecute.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
        cmdToExecute.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
        cmdToExecute.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
        cmdToExecute.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotScheduleNote)
        cmdToExecute.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleCount)
        cmdToExecute.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleMalePrice)
        cmdToExecute.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleFemalePrice)
        cmdToExecute.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleBone)
        cmdToExecute.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleOver)
        cmdToExecute.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
        cmdToExecute.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbLotSchedule.Update: Error updating record in table ""LotSchedule"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Partial update inside the caller's transaction. The same rule applies: each parameter name
  ''' minus '@' is the column it sets.
  ''' </summary>
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, _
   ByVal lngfldLotScheduleID As Long, _
   ByVal ParamArray aspParams As SqlParameter())
    Dim strSql As String
    Dim lstFields As New List(Of String)
    Try
      For Each spCurrent As SqlParameter In aspParams
        If Not spCurrent.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        ' The column name comes from stripping the leading '@', so parameter names must match
        ' column names exactly.
        lstFields.Add("[" & spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next
      strSql = "UPDATE [LotSchedule] SET " & _
          String.Join(", ", lstFields.ToArray) & _
          " WHERE [fldLotScheduleID] = @fldLotScheduleID"
      Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
        cmdToExecute.CommandTimeout = 30
        cmdToExecute.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = lngfldLotScheduleID
        ' The caller's parameter instances join the command after the key parameter, and each must
        ' not already belong to another command.
        cmdToExecute.Parameters.AddRange(aspParams)
        cmdToExecute.ExecuteNonQuery()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbLotSchedule.Update: Error updating record in table ""LotSchedule"": " & ex.Message, ex)
    End Try
  End Sub


#End Region

#Region "Class new GetDataRow Methods"

  ''' <summary>
  ''' Reads the whole table with no WHERE or ORDER BY and keeps only the first row. Which row that
  ''' is depends on the order the server returns; the result is Nothing when the table is empty.
  ''' </summary>
  Friend Shared Function GetDataRow() As clsDrLotSchedule
    Dim drData As clsDrLotSchedule = Nothing

    Try
      Dim strSql As String = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
      ' Unlike the Update methods, this opens and owns its own connection, so the caller needs no
      ' connection or transaction.
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          Using daAdapter As New SqlDataAdapter(cmdToExecute)
            Using dtData As New clsDtLotSchedule
              ' Fill loads every row of the table into memory, even though only one is returned.
              daAdapter.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                ' DirectCast relies on clsDtLotSchedule creating rows of type clsDrLotSchedule.
                ' Any other row type would throw InvalidCastException here, which the general
                ' handler wraps.
                drData = DirectCast(dtData.Rows(0), clsDrLotSchedule)
              End If
            End Using
          End Using
        End Using
        ' Close before the Using ends; the Using's Dispose also closes the connection when an
        ' exception skips this line.
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbLotSchedule.GetDataRow: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
    End Try

    ' Reached in both the found and the empty case; drData is still Nothing when no row was
    ' filled.
    Return drData
  End Function

  ''' <summary>
  ''' Filtered read in which each parameter adds an equality test, and the tests are ANDed. With no
  ''' parameters the query is the same as in the parameterless overload.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsDrLotSchedule
    Dim drData As clsDrLotSchedule = Nothing

    Try
      Dim strSql As String
      Dim lstFields As New List(Of String)
      strSql = "SELECT [fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode] FROM [LotSchedule]"
      For Each spCurrent As SqlParameter In aspParams
        ' Needed because the name is reused verbatim as the placeholder in the WHERE clause.
        If Not spCurrent.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCurrent.ParameterName)
        End If
        ' Trim removes '@' from both ends of the name, so "@fldSpecieCode" gives "[fldSpecieCode]
        ' = @fldSpecieCode".
        lstFields.Add("[" & spCurrent.ParameterName.Trim(New Char() {"@"c}) & "] = " & spCurrent.ParameterName)
      Next
      ' Without parameters no WHERE is appended, so the SQL stays valid.
      If lstFields.Count > 0 Then
        ' E.g. @fldLotScheduleClosed and @fldSpecieCode append " WHERE [fldLotScheduleClosed] =
        ' @fldLotScheduleClosed AND [fldSpecieCode] = @fldSpecieCode".
        strSql &= " WHERE " & Join(lstFields.ToArray, " AND ")
      End If
      Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        scConnection.Open()
        Using cmdToExecute As SqlCommand = New SqlCommand(strSql, scConnection)
          cmdToExecute.CommandTimeout = 30
          ' A parameter whose Value is DBNull turns its test into "= NULL", which matches no row
          ' under SQL Server's default ANSI_NULLS setting. NULL columns can't be found through
          ' this overload.
          cmdToExecute.Parameters.AddRange(aspParams)
          Using daAdapter As New SqlDataAdapter(cmdToExecute)
            Using dtData As New clsDtLotSchedule
              daAdapter.Fill(dtData)
              If dtData.Rows.Count > 0 Then
                ' When several rows match, only the first one returned is kept and the rest are
                ' ignored.
                drData = DirectCast(dtData.Rows(0), clsDrLotSchedule)
              End If
            End Using
          End Using
        End Using
        scConnection.Close()
      End Using

    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbLotSchedule.GetDataRow: Error retrieving data from table ""LotSchedule"": " & ex.Message, ex)
    End Try

    ' Returns Nothing when no row satisfied every condition.
    Return drData
  End Function


#End Region


End Class
