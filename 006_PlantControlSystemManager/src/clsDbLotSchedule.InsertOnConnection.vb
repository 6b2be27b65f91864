' Writes new rows to the LotSchedule table through a SqlConnection supplied by the caller, in five
' variants that share one parameterised INSERT pattern. Two Insert overloads take the column
' values as arguments, let the server generate the key, and return it by querying @@Identity on
' the same connection straight after the insert. A third Insert takes the key from the caller and
' returns nothing. InsertAutoKeys and InsertManualKeys do the same from a clsDrLotSchedule row,
' reading each column through the class's FieldName constants, and InsertAutoKeys writes the
' generated key back into that row. The caller owns the connection and any transaction and must
' have them open; each method only creates and disposes its own commands, and every failure except
' a thread abort is rethrown as an ApplicationException that keeps the original as its inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotSchedule

   '!------------------------------------------------------------------------------
   ' clsDbLotSchedule.Insert
   '!------------------------------------------------------------------------------
   Friend Shared Function Insert( _
         ByVal scConnection As SqlConnection, _
         ByVal dtfldLotScheduleDeliveryDate As Date, _
         ByVal dtfldLotScheduleKillDate As Date, _
         ByVal dtfldLotScheduleBoneDate As Date, _
         ByVal blnfldLotScheduleClosed As Boolean, _
         ByVal lngfldProducerID As Long?, _
         ByVal lngfldAgentID As Long?, _
         ByVal lngfldProcessorID As Long?, _
         ByVal strfldLotScheduleNote As String, _
         ByVal intfldLotScheduleCount As Integer, _
         ByVal decfldLotScheduleMalePrice As Decimal, _
         ByVal decfldLotScheduleFemalePrice As Decimal, _
         ByVal intfldLotScheduleBone As Integer, _
         ByVal intfldLotScheduleOver As Integer, _
         ByVal shtfldSpecieCode As Short, _
         ByVal strfldGradeFedCode As String _
         ) As Long

      ' Building the SQL text and the parameters sits inside the Try too, so a bad argument value
      ' is wrapped the same way as a server error.
      Try

         Dim strSQLString As String

         ' The column list and the VALUES list must keep the same order and count.
         ' fldLotScheduleID is left out so the server generates the key, which the second command
         ' below reads back.
         strSQLString = "INSERT INTO [LotSchedule]" & _
            " ([fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode])" & _
            " VALUES" & _
            " (@fldLotScheduleDeliveryDate, @fldLotScheduleKillDate, @fldLotScheduleBoneDate, @fldLotScheduleClosed, @fldProducerID, @fldAgentID, @fldProcessorID, @fldLotScheduleNote, @fldLotScheduleCount, @fldLotScheduleMalePrice, @fldLotScheduleFemalePrice, @fldLotScheduleBone, @fldLotScheduleOver, @fldSpecieCode, @fldGradeFedCode)"

         ' Create Command
         Using sqlCommand As New SqlCommand(strSQLString, scConnection)
            ' Timeout is in seconds; a statement that runs longer raises a SqlException, which the
            ' general catch wraps.
            sqlCommand.CommandTimeout = 30

            ' Add Parameters to SQLCommand
            sqlCommand.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = dtfldLotScheduleDeliveryDate
            ' Each Date is sent as SQL datetime, whose range begins far later than Date.MinValue.
            ' An unset Date therefore makes ExecuteNonQuery fail rather than store a default.
            sqlCommand.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = dtfldLotScheduleKillDate
            sqlCommand.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = dtfldLotScheduleBoneDate
            ' Boolean maps to bit: True is stored as 1 and False as 0.
            sqlCommand.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = blnfldLotScheduleClosed
            ' A Long? holding Nothing must become DBNull.Value, because a parameter whose Value is
            ' Nothing counts as not supplied and the command fails, while DBNull stores SQL NULL.
            ' For example, Nothing gives NULL in fldProducerID, and 42 gives bigint 42.
            If lngfldProducerID Is Nothing Then
               sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
            End If
            If lngfldAgentID Is Nothing Then
               sqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
            End If
            If lngfldProcessorID Is Nothing Then
               sqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
            End If
            ' VarChar is added without an explicit size, so SqlClient takes the size from the
            ' value it is given.
            sqlCommand.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = strfldLotScheduleNote
            sqlCommand.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = intfldLotScheduleCount
            ' Both price parameters have no precision or scale set, so these are taken from the
            ' Decimal supplied; the server then converts to the column's own definition.
            sqlCommand.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = decfldLotScheduleMalePrice
            sqlCommand.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = decfldLotScheduleFemalePrice
            sqlCommand.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = intfldLotScheduleBone
            sqlCommand.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = intfldLotScheduleOver
            ' Short maps to smallint, so the full Short range fits the parameter.
            sqlCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
            ' Unlike the note, the grade code is checked for Nothing and stored as NULL when it is
            ' absent.
            If strfldGradeFedCode Is Nothing Then
               sqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
            End If

            ' The affected-row count is ignored; a failed insert shows up only as an exception.
            sqlCommand.ExecuteNonQuery()
         End Using

         ' @@Identity holds the last identity value produced in this connection's session. This
         ' query must therefore run on the same connection right after the insert, with nothing
         ' else inserting on that connection in between.
         Using sqlCommand As New SqlCommand("SELECT @@Identity", scConnection)
            sqlCommand.CommandTimeout = 30

            ' @@Identity comes back as a numeric, which is read as a Decimal, and CLng narrows it,
            ' so a generated 1057 becomes Long 1057. If the session has produced no identity, the
            ' result is DBNull and CLng throws, and the catch below wraps that.
            Insert = CLng(sqlCommand.ExecuteScalar())
         End Using

      Catch exError As Threading.ThreadAbortException
         ' A thread abort is rethrown unchanged so that the next handler does not turn it into an
         ' ApplicationException.
         Throw
      Catch exError As Exception
         ' Other failures, such as SQL errors, timeouts and conversion errors, are wrapped with
         ' the method and table named in the message. The original is kept as InnerException for
         ' callers that need the SqlException details.
         Throw New ApplicationException("clsDbLotSchedule.Insert: Error inserting record to table ""LotSchedule"": " & exError.Message, exError)
      End Try

   End Function


   '!------------------------------------------------------------------------------
   ' clsDbLotSchedule.Insert
   '!------------------------------------------------------------------------------
   Friend Shared Sub Insert( _
         ByVal scConnection As SqlConnection, _
         ByVal lngfldLotScheduleID As Long, _
         ByVal dtfldLotScheduleDeliveryDate As Date, _
         ByVal dtfldLotScheduleKillDate As Date, _
         ByVal dtfldLotScheduleBoneDate As Date, _
         ByVal blnfldLotScheduleClosed As Boolean, _
         ByVal lngfldProducerID As Long?, _
         ByVal lngfldAgentID As Long?, _
         ByVal lngfldProcessorID As Long?, _
         ByVal strfldLotScheduleNote As String, _
         ByVal intfldLotScheduleCount As Integer, _
         ByVal decfldLotScheduleMalePrice As Decimal, _
         ByVal decfldLotScheduleFemalePrice As Decimal, _
         ByVal intfldLotScheduleBone As Integer, _
         ByVal intfldLotScheduleOver As Integer, _
         ByVal shtfldSpecieCode As Short, _
         ByVal strfldGradeFedCode As String _
         )

      ' The same pattern as the generated-key overload, except that the caller supplies
      ' fldLotScheduleID. Nothing here checks that key, so a value the server rejects, such as a
      ' duplicate, arrives as an ApplicationException.
      Try

         Dim strSQLString As String

         ' fldLotScheduleID leads both lists here, so column and parameter positions are shifted
         ' by one compared with the generated-key statement.
         strSQLString = "INSERT INTO [LotSchedule]" & _
            " ([fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode])" & _
            " VALUES" & _
            " (@fldLotScheduleID, @fldLotScheduleDeliveryDate, @fldLotScheduleKillDate, @fldLotScheduleBoneDate, @fldLotScheduleClosed, @fldProducerID, @fldAgentID, @fldProcessorID, @fldLotScheduleNote, @fldLotScheduleCount, @fldLotScheduleMalePrice, @fldLotScheduleFemalePrice, @fldLotScheduleBone, @fldLotScheduleOver, @fldSpecieCode, @fldGradeFedCode)"

         ' Create Command
         Using sqlCommand As New SqlCommand(strSQLString, scConnection)
            ' Timeout is in seconds, as in the first overload.
            sqlCommand.CommandTimeout = 30

            ' Add Parameters to SQLCommand
            sqlCommand.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = lngfldLotScheduleID
            sqlCommand.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = dtfldLotScheduleDeliveryDate
            sqlCommand.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = dtfldLotScheduleKillDate
            sqlCommand.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = dtfldLotScheduleBoneDate
            sqlCommand.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = blnfldLotScheduleClosed
            ' Each of the three optional IDs gets the same Nothing-to-DBNull handling as in the
            ' first overload.
            If lngfldProducerID Is Nothing Then
               sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
            End If
            If lngfldAgentID Is Nothing Then
               sqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
            End If
            If lngfldProcessorID Is Nothing Then
               sqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
            End If
            sqlCommand.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = strfldLotScheduleNote
            sqlCommand.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = intfldLotScheduleCount
            sqlCommand.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = decfldLotScheduleMalePrice
            sqlCommand.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = decfldLotScheduleFemalePrice
            sqlCommand.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = intfldLotScheduleBone
            sqlCommand.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = intfldLotScheduleOver
            sqlCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
            If strfldGradeFedCode Is Nothing Then
               sqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
            End If

            ' No identity is read back, because the caller already knows the key.
            sqlCommand.ExecuteNonQuery()
         End Using

      Catch exError As Threading.ThreadAbortException
         ' A thread abort passes through unwrapped.
         Throw
      Catch exError As Exception
         ' The message text matches the other Insert overloads, so only the stack trace tells them
         ' apart.
         Throw New ApplicationException("clsDbLotSchedule.Insert: Error inserting record to table ""LotSchedule"": " & exError.Message, exError)
      End Try

   End Sub

   ''' <summary>
   ''' Row-based counterpart of the generated-key Insert. Values come from drRow instead of
   ''' arguments, and the new key is written back into that same row rather than returned.
   ''' </summary>
   Friend Shared Sub InsertAutoKeys( _
         ByVal scConnection As SqlConnection, _
         ByVal drRow As clsDrLotSchedule _
         )
      Try
         Dim strSQLString As String

         ' Same column order as the argument-based insert; fldLotScheduleID is left for the server
         ' to generate.
         strSQLString = "INSERT INTO [LotSchedule]" & _
            " ([fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode])" & _
            " VALUES" & _
            " (@fldLotScheduleDeliveryDate, @fldLotScheduleKillDate, @fldLotScheduleBoneDate, @fldLotScheduleClosed, @fldProducerID, @fldAgentID, @fldProcessorID, @fldLotScheduleNote, @fldLotScheduleCount, @fldLotScheduleMalePrice, @fldLotScheduleFemalePrice, @fldLotScheduleBone, @fldLotScheduleOver, @fldSpecieCode, @fldGradeFedCode)"

         ' Create Command
         Using sqlCommand As New SqlCommand(strSQLString, scConnection)
            ' Timeout is in seconds; an expired timeout is wrapped below.
            sqlCommand.CommandTimeout = 30

            ' Add Parameters to SQLCommand
            sqlCommand.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleDeliveryDate)
            sqlCommand.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleKillDate)
            sqlCommand.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleBoneDate)
            sqlCommand.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = drRow(FieldNamefldLotScheduleClosed)
            ' Row values are bound exactly as the row returns them, with no Nothing-to-DBNull step
            ' here. Nullable columns such as these IDs must already hold DBNull in the row to be
            ' stored as NULL.
            sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
            sqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
            sqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
            ' String size and decimal precision are inferred from whatever value the row holds.
            sqlCommand.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotScheduleNote)
            sqlCommand.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleCount)
            sqlCommand.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleMalePrice)
            sqlCommand.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleFemalePrice)
            sqlCommand.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleBone)
            sqlCommand.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleOver)
            sqlCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
            sqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)

            ' The row has no key yet at this point; it gains one only after the identity read
            ' below succeeds.
            sqlCommand.ExecuteNonQuery()
         End Using

         ' This runs on the same connection immediately after the insert, because @@Identity is
         ' scoped to the session.
         Using sqlCommand As New SqlCommand("SELECT @@Identity", scConnection)
            sqlCommand.CommandTimeout = 30

            ' The raw scalar, a Decimal from @@Identity, is stored into the key field as returned,
            ' without the CLng used by the Insert functions. If the insert failed, execution never
            ' reaches this line and the row's key is left untouched.
            drRow(FieldNamefldLotScheduleID) = sqlCommand.ExecuteScalar()
         End Using
      Catch exError As Threading.ThreadAbortException
         ' A thread abort passes through unwrapped.
         Throw
      Catch exError As Exception
         ' The message names InsertAutoKeys, and the original exception stays as InnerException.
         Throw New ApplicationException("clsDbLotSchedule.InsertAutoKeys: Error inserting record to table ""LotSchedule"": " & exError.Message, exError)
      End Try
   End Sub

   ''' <summary>
   ''' Row-based counterpart of the key-supplying Insert. Every column, including fldLotScheduleID,
   ''' is read from drRow, and nothing is read back.
   ''' </summary>
   Friend Shared Sub InsertManualKeys( _
         ByVal scConnection As SqlConnection, _
         ByVal drRow As clsDrLotSchedule _
         )
      Try
         Dim strSQLString As String

         ' The key column is included, so drRow must already hold the key it is to be stored
         ' under.
         strSQLString = "INSERT INTO [LotSchedule]" & _
            " ([fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode])" & _
            " VALUES" & _
            " (@fldLotScheduleID, @fldLotScheduleDeliveryDate, @fldLotScheduleKillDate, @fldLotScheduleBoneDate, @fldLotScheduleClosed, @fldProducerID, @fldAgentID, @fldProcessorID, @fldLotScheduleNote, @fldLotScheduleCount, @fldLotScheduleMalePrice, @fldLotScheduleFemalePrice, @fldLotScheduleBone, @fldLotScheduleOver, @fldSpecieCode, @fldGradeFedCode)"

         ' Create Command
         Using sqlCommand As New SqlCommand(strSQLString, scConnection)
            ' Timeout is in seconds, as in the other variants.
            sqlCommand.CommandTimeout = 30

            ' Add Parameters to SQLCommand
            sqlCommand.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotScheduleID)
            ' As in InsertAutoKeys, values go to the parameters unconverted, so absent values must
            ' already be DBNull in the row.
            sqlCommand.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleDeliveryDate)
            sqlCommand.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleKillDate)
            sqlCommand.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleBoneDate)
            sqlCommand.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = drRow(FieldNamefldLotScheduleClosed)
            sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
            sqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
            sqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
            sqlCommand.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotScheduleNote)
            sqlCommand.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleCount)
            sqlCommand.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleMalePrice)
            sqlCommand.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleFemalePrice)
            sqlCommand.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleBone)
            sqlCommand.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleOver)
            sqlCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
            sqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)

            ' No identity query follows, because the row already carries its key.
            sqlCommand.ExecuteNonQuery()
         End Using

      Catch exError As Threading.ThreadAbortException
         ' A thread abort passes through unwrapped.
         Throw
      Catch exError As Exception
         ' Any other failure is wrapped with the inner exception kept.
         Throw New ApplicationException("clsDbLotSchedule.Insert: Error inserting record to table ""LotSchedule"": " & exError.Message, exError)
      End Try
   End Sub

   '!------------------------------------------------------------------------------
   ' clsDbLotSchedule.Insert
   '!------------------------------------------------------------------------------
   Friend Shared Function Insert( _
         ByVal scConnection As SqlConnection, _
         ByVal stTransaction As SqlTransaction, _
         ByVal dtfldLotScheduleDeliveryDate As Date, _
         ByVal dtfldLotScheduleKillDate As Date, _
         ByVal dtfldLotScheduleBoneDate As Date, _
         ByVal blnfldLotScheduleClosed As Boolean, _
         ByVal lngfldProducerID As Long?, _
         ByVal lngfldAgentID As Long?, _
         ByVal lngfldProcessorID As Long?, _
         ByVal strfldLotScheduleNote As String, _
         ByVal intfldLotScheduleCount As Integer, _
         ByVal decfldLotScheduleMalePrice As Decimal, _
         ByVal decfldLotScheduleFemalePrice As Decimal, _
         ByVal intfldLotScheduleBone As Integer, _
         ByVal intfldLotScheduleOver As Integer, _
         ByVal shtfldSpecieCode As Short, _
         ByVal strfldGradeFedCode As String _
         ) As Long

      ' This is the first overload again, but both of its commands run inside the caller's
      ' stTransaction.
      Try

         Dim strSQLString As String


         ' The statement is identical to the first overload; only the command setup differs,
         ' because the commands are enlisted in the transaction.
         strSQLString = "INSERT INTO [LotSchedule]" & _
            " ([fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode])" & _
            " VALUES" & _
            " (@fldLotScheduleDeliveryDate, @fldLotScheduleKillDate, @fldLotScheduleBoneDate, @fldLotScheduleClosed, @fldProducerID, @fldAgentID, @fldProcessorID, @fldLotScheduleNote, @fldLotScheduleCount, @fldLotScheduleMalePrice, @fldLotScheduleFemalePrice, @fldLotScheduleBone, @fldLotScheduleOver, @fldSpecieCode, @fldGradeFedCode)"

         ' Create Command
         Using sqlCommand As New SqlCommand(strSQLString, scConnection, stTransaction)
            ' The command above was created with stTransaction, because SqlClient refuses to
            ' execute a command on a connection with a pending local transaction unless the
            ' command is enlisted in it.
            sqlCommand.CommandTimeout = 30

            ' Add Parameters to SQLCommand
            sqlCommand.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = dtfldLotScheduleDeliveryDate
            sqlCommand.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = dtfldLotScheduleKillDate
            sqlCommand.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = dtfldLotScheduleBoneDate
            sqlCommand.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = blnfldLotScheduleClosed
            ' Optional IDs become DBNull when they are Nothing, exactly as in the first overload.
            If lngfldProducerID Is Nothing Then
               sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
            End If
            If lngfldAgentID Is Nothing Then
               sqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
            End If
            If lngfldProcessorID Is Nothing Then
               sqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
            End If
            sqlCommand.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = strfldLotScheduleNote
            sqlCommand.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = intfldLotScheduleCount
            sqlCommand.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = decfldLotScheduleMalePrice
            sqlCommand.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = decfldLotScheduleFemalePrice
            sqlCommand.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = intfldLotScheduleBone
            sqlCommand.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = intfldLotScheduleOver
            sqlCommand.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
            ' The grade code is stored as NULL when it is Nothing.
            If strfldGradeFedCode Is Nothing Then
               sqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = DBNull.Value
            Else
               sqlCommand.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
            End If

            ' The inserted row stays uncommitted until the caller commits stTransaction.
            sqlCommand.ExecuteNonQuery()
         End Using

         ' The identity read is enlisted in the same transaction for the same reason. It sees the
         ' key of the row just inserted even though that row is not yet committed.
         Using sqlCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            sqlCommand.CommandTimeout = 30

            ' The returned Long comes from the same numeric-to-Long conversion as the first
            ' overload. If the caller later rolls back, this key names no stored row.
            Insert = CLng(sqlCommand.ExecuteScalar())
         End Using

      Catch exError As Threading.ThreadAbortException
         ' A thread abort passes through unwrapped.
         Throw
      Catch exError As Exception
         ' The transaction is neither committed nor rolled back here; after the wrapped exception,
         ' the caller decides what to do with it.
         Throw New ApplicationException("clsDbLotSchedule.Insert: Error inserting record to table ""LotSchedule"": " & exError.Message, exError)
      End Try

   End Function


End Class
