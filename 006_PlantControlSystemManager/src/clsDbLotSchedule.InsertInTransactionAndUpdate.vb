' Writes rows of the LotSchedule table in SQL Server through parameterised INSERT and UPDATE
' statements. The three insert methods run on a connection and transaction that the caller
' supplies, so they join the caller's unit of work and never open, commit or close anything
' themselves. The three Update overloads instead open their own connection from
' modGlobals.Connection.PcsConnectionString and run outside any caller transaction. Values come
' either from typed arguments, where nullable IDs and a Nothing grade code become DBNull, or from
' a clsDrLotSchedule row indexed by the class's FieldName constants. Each method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException that keeps
' the original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotSchedule

    ''' <summary>
    ''' Inserts one row with a caller-chosen fldLotScheduleID, using the caller's connection and
    ''' transaction, and leaves commit or rollback to the caller. Any database error, such as the
    ''' table rejecting the ID value, surfaces as the ApplicationException raised below.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldLotScheduleID As Long, ByVal dtfldLotScheduleDeliveryDate As Date,
                             ByVal dtfldLotScheduleKillDate As Date, ByVal dtfldLotScheduleBoneDate As Date,
                             ByVal blnfldLotScheduleClosed As Boolean, ByVal lngfldProducerID As Long?, ByVal lngfldAgentID As Long?,
                             ByVal lngfldProcessorID As Long?, ByVal strfldLotScheduleNote As String, ByVal intfldLotScheduleCount As Integer,
                             ByVal decfldLotScheduleMalePrice As Decimal, ByVal decfldLotScheduleFemalePrice As Decimal, ByVal intfldLotScheduleBone As Integer,
                             ByVal intfldLotScheduleOver As Integer, ByVal shtfldSpecieCode As Short, ByVal strfldGradeFedCode As String)

        Try
            ' The column list and the VALUES list must stay the same length and in the same order,
            ' because the database pairs them by position. Each list has 16 entries here, and the
            ' parameters are then matched to the VALUES entries by name.
            Dim strSqlStatement As String = "INSERT INTO [LotSchedule] " & _
                                                   "([fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]) " & _
                                            "VALUES (@fldLotScheduleID, @fldLotScheduleDeliveryDate, @fldLotScheduleKillDate, @fldLotScheduleBoneDate, @fldLotScheduleClosed, @fldProducerID, @fldAgentID, @fldProcessorID, @fldLotScheduleNote, @fldLotScheduleCount, @fldLotScheduleMalePrice, @fldLotScheduleFemalePrice, @fldLotScheduleBone, @fldLotScheduleOver, @fldSpecieCode, @fldGradeFedCode)"

            ' Passing the transaction is required. In ADO.NET, when the connection has a pending
            ' local transaction, a command that lacks it fails with an InvalidOperationException
            ' instead of running.
            Using cmdDb As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                ' The timeout is set explicitly to 30 seconds, which is also the SqlCommand
                ' default, so a blocked insert fails after that time instead of waiting
                ' indefinitely.
                cmdDb.CommandTimeout = 30

                ' SqlClient binds parameters by name, so the order of these Add calls does not
                ' have to match the VALUES list. Each name, however, must match a placeholder
                ' exactly.
                cmdDb.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = lngfldLotScheduleID
                cmdDb.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = dtfldLotScheduleDeliveryDate
                cmdDb.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = dtfldLotScheduleKillDate
                cmdDb.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = dtfldLotScheduleBoneDate
                cmdDb.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = blnfldLotScheduleClosed
                ' A Long? without a value is sent as DBNull so that the column receives NULL. A
                ' null parameter Value would instead count as not supplied, and the statement
                ' would fail.
                If lngfldProducerID.HasValue = False Then
                    cmdDb.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    ' When the Long? has a value it is boxed as a plain Long, so the BigInt
                    ' parameter receives the number itself.
                    cmdDb.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                End If
                If lngfldAgentID.HasValue = False Then
                    cmdDb.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                End If
                If lngfldProcessorID.HasValue = False Then
                    cmdDb.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                End If
                cmdDb.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = strfldLotScheduleNote
                cmdDb.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = intfldLotScheduleCount
                cmdDb.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = decfldLotScheduleMalePrice
                cmdDb.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = decfldLotScheduleFemalePrice
                cmdDb.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = intfldLotScheduleBone
                cmdDb.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = intfldLotScheduleOver
                cmdDb.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                ' Only Nothing is mapped to NULL here. Any other string, including an empty one,
                ' is stored exactly as given.
                If strfldGradeFedCode Is Nothing Then
                    cmdDb.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDb.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
                End If
                ' The affected-row count returned here is not checked, so success means only that
                ' the statement raised no error.
                cmdDb.ExecuteNonQuery()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            ' This clause lets a thread abort pass through unwrapped. Without it, the general
            ' handler below would turn the abort into an ApplicationException first.
            Throw
        Catch Exp As Exception
            ' The original exception stays available as InnerException, and its message is
            ' appended after the method and table names.
            Throw New System.ApplicationException("clsDbLotSchedule.Insert: Error inserting record to table ""LotSchedule"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a row without supplying fldLotScheduleID, then reads the value the database
    ''' generated back into drRow's ID field. Both commands use the caller's connection and
    ''' transaction, so the new ID exists only as long as that transaction is not rolled back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                     ByVal drRow As clsDrLotSchedule)

        Try
            ' fldLotScheduleID is left out of both lists here, because the database supplies it.
            ' The other 15 columns keep the same order as in Insert.
            Dim strSqlStatement As String = "INSERT INTO [LotSchedule] " & _
                                                   "([fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]) " & _
                                            "VALUES (@fldLotScheduleDeliveryDate, @fldLotScheduleKillDate, @fldLotScheduleBoneDate, @fldLotScheduleClosed, @fldProducerID, @fldAgentID, @fldProcessorID, @fldLotScheduleNote, @fldLotScheduleCount, @fldLotScheduleMalePrice, @fldLotScheduleFemalePrice, @fldLotScheduleBone, @fldLotScheduleOver, @fldSpecieCode, @fldGradeFedCode)"

            Using cmdDb As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30

                ' Row values are copied into the parameters without conversion or null checks. A
                ' column that is null must therefore already be held as DBNull in the row for the
                ' database to receive NULL.
                cmdDb.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleDeliveryDate)
                cmdDb.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleKillDate)
                cmdDb.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleBoneDate)
                cmdDb.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = drRow(FieldNamefldLotScheduleClosed)
                cmdDb.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                cmdDb.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                cmdDb.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
                cmdDb.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotScheduleNote)
                cmdDb.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleCount)
                cmdDb.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleMalePrice)
                cmdDb.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleFemalePrice)
                cmdDb.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleBone)
                cmdDb.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleOver)
                cmdDb.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                cmdDb.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
                cmdDb.ExecuteNonQuery()

            End Using

            ' This query must run after the INSERT and on the same connection, because @@IDENTITY
            ' reports the last identity value created in the session, in any scope, including any
            ' that a trigger creates. SQL Server returns it as numeric(38,0), so ExecuteScalar
            ' gives a Decimal. For example, if the insert produced 1042, Decimal 1042 is assigned
            ' to the row's ID field.
            Using cmdDb As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdDb.CommandTimeout = 30
                ' The generated key is written back into the caller's row object, so the caller
                ' can read the new ID from drRow once this method returns.
                drRow(FieldNamefldLotScheduleID) = cmdDb.ExecuteScalar
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbLotSchedule.InsertAutoKeys: Error inserting record to table ""LotSchedule"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Works like Insert, but takes every value, including fldLotScheduleID, from drRow. The caller
    ''' must set a usable ID in the row before calling.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction,
                                       ByVal drRow As clsDrLotSchedule)

        Try
            Dim strSqlStatement As String = "INSERT INTO [LotSchedule] " & _
                                                   "([fldLotScheduleID], [fldLotScheduleDeliveryDate], [fldLotScheduleKillDate], [fldLotScheduleBoneDate], [fldLotScheduleClosed], [fldProducerID], [fldAgentID], [fldProcessorID], [fldLotScheduleNote], [fldLotScheduleCount], [fldLotScheduleMalePrice], [fldLotScheduleFemalePrice], [fldLotScheduleBone], [fldLotScheduleOver], [fldSpecieCode], [fldGradeFedCode]) " & _
                                            "VALUES (@fldLotScheduleID, @fldLotScheduleDeliveryDate, @fldLotScheduleKillDate, @fldLotScheduleBoneDate, @fldLotScheduleClosed, @fldProducerID, @fldAgentID, @fldProcessorID, @fldLotScheduleNote, @fldLotScheduleCount, @fldLotScheduleMalePrice, @fldLotScheduleFemalePrice, @fldLotScheduleBone, @fldLotScheduleOver, @fldSpecieCode, @fldGradeFedCode)"

            Using cmdDb As New SqlCommand(strSqlStatement, scConnection, stTransaction)
                cmdDb.CommandTimeout = 30

                ' The ID is read from the row as is, with no generated key involved. Whatever the
                ' row holds, including DBNull, is sent to the database.
                cmdDb.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotScheduleID)
                cmdDb.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleDeliveryDate)
                cmdDb.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleKillDate)
                cmdDb.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleBoneDate)
                cmdDb.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = drRow(FieldNamefldLotScheduleClosed)
                cmdDb.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                cmdDb.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                cmdDb.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
                cmdDb.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotScheduleNote)
                cmdDb.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleCount)
                cmdDb.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleMalePrice)
                cmdDb.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleFemalePrice)
                cmdDb.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleBone)
                cmdDb.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleOver)
                cmdDb.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                cmdDb.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
                cmdDb.ExecuteNonQuery()

            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbLotSchedule.Insert: Error inserting record to table ""LotSchedule"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites all 15 non-key columns of the row whose fldLotScheduleID matches. It uses a fresh
    ''' connection that is not enlisted in any caller transaction, so the change commits as soon as
    ''' the statement completes. If no row matches the ID, nothing changes and no error is raised.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldLotScheduleID As Long, ByVal dtfldLotScheduleDeliveryDate As Date,
                             ByVal dtfldLotScheduleKillDate As Date, ByVal dtfldLotScheduleBoneDate As Date,
                             ByVal blnfldLotScheduleClosed As Boolean, ByVal lngfldProducerID As Long?, ByVal lngfldAgentID As Long?,
                             ByVal lngfldProcessorID As Long?, ByVal strfldLotScheduleNote As String, ByVal intfldLotScheduleCount As Integer,
                             ByVal decfldLotScheduleMalePrice As Decimal, ByVal decfldLotScheduleFemalePrice As Decimal, ByVal intfldLotScheduleBone As Integer,
                             ByVal intfldLotScheduleOver As Integer, ByVal shtfldSpecieCode As Short, ByVal strfldGradeFedCode As String)

        Try
            ' The ID appears only in the WHERE clause, so this statement can never change a row's
            ' key.
            Dim strSqlStatement As String = "UPDATE [LotSchedule] " & _
                                            "SET [fldLotScheduleDeliveryDate] = @fldLotScheduleDeliveryDate, [fldLotScheduleKillDate] = @fldLotScheduleKillDate, [fldLotScheduleBoneDate] = @fldLotScheduleBoneDate, [fldLotScheduleClosed] = @fldLotScheduleClosed, [fldProducerID] = @fldProducerID, [fldAgentID] = @fldAgentID, [fldProcessorID] = @fldProcessorID, [fldLotScheduleNote] = @fldLotScheduleNote, [fldLotScheduleCount] = @fldLotScheduleCount, [fldLotScheduleMalePrice] = @fldLotScheduleMalePrice, [fldLotScheduleFemalePrice] = @fldLotScheduleFemalePrice, [fldLotScheduleBone] = @fldLotScheduleBone, [fldLotScheduleOver] = @fldLotScheduleOver, [fldSpecieCode] = @fldSpecieCode, [fldGradeFedCode] = @fldGradeFedCode " & _
                                            "WHERE [fldLotScheduleID] = @fldLotScheduleID"

            ' The connection is opened per call and disposed by the Using block. No transaction is
            ' started, so the single UPDATE runs in autocommit mode.
            Using cnLotSchedule As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnLotSchedule.Open()
                Using cmdDb As New SqlCommand(strSqlStatement, cnLotSchedule)
                    cmdDb.CommandTimeout = 30

                    ' This parameter selects the target row through the WHERE clause, while the
                    ' remaining parameters feed the SET list.
                    cmdDb.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = lngfldLotScheduleID
                    cmdDb.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = dtfldLotScheduleDeliveryDate
                    cmdDb.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = dtfldLotScheduleKillDate
                    cmdDb.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = dtfldLotScheduleBoneDate
                    cmdDb.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = blnfldLotScheduleClosed
                    ' Nullable IDs and a Nothing grade code become DBNull here, exactly as in
                    ' Insert, so both methods store NULL for the same inputs.
                    If lngfldProducerID.HasValue = False Then
                        cmdDb.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmdDb.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                    End If
                    If lngfldAgentID.HasValue = False Then
                        cmdDb.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmdDb.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                    End If
                    If lngfldProcessorID.HasValue = False Then
                        cmdDb.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmdDb.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                    End If
                    cmdDb.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = strfldLotScheduleNote
                    cmdDb.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = intfldLotScheduleCount
                    cmdDb.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = decfldLotScheduleMalePrice
                    cmdDb.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = decfldLotScheduleFemalePrice
                    cmdDb.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = intfldLotScheduleBone
                    cmdDb.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = intfldLotScheduleOver
                    cmdDb.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                    If strfldGradeFedCode Is Nothing Then
                        cmdDb.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmdDb.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
                    End If
                    cmdDb.ExecuteNonQuery()

                End Using
                ' If an exception occurs, this line is skipped, and the Using block's Dispose
                ' closes the connection instead.
                cnLotSchedule.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbLotSchedule.Update: Error updating record in table ""LotSchedule"": " & Exp.Message, Exp)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites all non-key columns from drRow, locating the row by drRow's own fldLotScheduleID
    ''' value. It uses its own connection, so the update is not part of any transaction the caller
    ''' holds.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrLotSchedule)

        Try
            Dim strSqlStatement As String = "UPDATE [LotSchedule] " & _
                                            "SET [fldLotScheduleDeliveryDate] = @fldLotScheduleDeliveryDate, [fldLotScheduleKillDate] = @fldLotScheduleKillDate, [fldLotScheduleBoneDate] = @fldLotScheduleBoneDate, [fldLotScheduleClosed] = @fldLotScheduleClosed, [fldProducerID] = @fldProducerID, [fldAgentID] = @fldAgentID, [fldProcessorID] = @fldProcessorID, [fldLotScheduleNote] = @fldLotScheduleNote, [fldLotScheduleCount] = @fldLotScheduleCount, [fldLotScheduleMalePrice] = @fldLotScheduleMalePrice, [fldLotScheduleFemalePrice] = @fldLotScheduleFemalePrice, [fldLotScheduleBone] = @fldLotScheduleBone, [fldLotScheduleOver] = @fldLotScheduleOver, [fldSpecieCode] = @fldSpecieCode, [fldGradeFedCode] = @fldGradeFedCode " & _
                                            "WHERE [fldLotScheduleID] = @fldLotScheduleID"

            Using cnLotSchedule As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnLotSchedule.Open()
                Using cmdDb As New SqlCommand(strSqlStatement, cnLotSchedule)
                    cmdDb.CommandTimeout = 30

                    ' The row's ID is used only to find the record to update. The row's other
                    ' values are copied without conversion, so nulls must already be DBNull.
                    cmdDb.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotScheduleID)
                    cmdDb.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleDeliveryDate)
                    cmdDb.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleKillDate)
                    cmdDb.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleBoneDate)
                    cmdDb.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = drRow(FieldNamefldLotScheduleClosed)
                    cmdDb.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                    cmdDb.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                    cmdDb.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
                    cmdDb.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotScheduleNote)
                    cmdDb.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleCount)
                    cmdDb.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleMalePrice)
                    cmdDb.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleFemalePrice)
                    cmdDb.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleBone)
                    cmdDb.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleOver)
                    cmdDb.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                    cmdDb.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)
                    cmdDb.ExecuteNonQuery()

                End Using
                cnLotSchedule.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbLotSchedule.Update: Error updating record in table ""LotSchedule"": " & Exp.Message, Exp)
        End Try

    End Sub

    Friend Shared Sub Update(ByVal lngfldLotScheduleID As Long, ByVal ParamArray aspParams() As SqlParameter)

        ' Holds one "[column] = @column" fragment for each supplied parameter, in the order the
        ' parameters were passed.
        Dim strFieldParams As New List(Of String)
        Dim strSqlStatement As String

        Try
            ' Create a field-parameter list
            For Each spParam As SqlParameter In aspParams
                ' This ApplicationException is raised inside the Try, so the general handler wraps
                ' it a second time. The caller then sees "clsDbLotSchedule.Update: Error updating
                ' record in table "LotSchedule": Parameter name missing leading '@'. Parameter:
                ' …".
                If spParam.ParameterName.StartsWith("@") = False Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' TrimStart removes every leading '@', so "@fldLotScheduleNote" becomes the
                    ' column [fldLotScheduleNote]. The parameter name, with its '@' kept, becomes
                    ' the value placeholder.
                    strFieldParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Parameter names become part of the SQL text, so each one must equal a real
            ' LotSchedule column name, or the statement fails and is wrapped below. An empty
            ' parameter array produces "SET  WHERE", which the server rejects in the same way.
            strSqlStatement = "UPDATE [LotSchedule] " & _
                              "SET " & String.Join(", ", strFieldParams.ToArray) & " " & _
                              "WHERE [fldLotScheduleID] = @fldLotScheduleID"

            Using cnLotSchedule As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnLotSchedule.Open()
                Using cmdDb As New SqlCommand(strSqlStatement, cnLotSchedule)
                    cmdDb.CommandTimeout = 30

                    ' The key parameter is always added by this method, and the WHERE clause
                    ' always refers to it, so callers must not pass @fldLotScheduleID themselves.
                    cmdDb.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = lngfldLotScheduleID
                    ' ADO.NET lets a SqlParameter belong to only one parameter collection at a
                    ' time. The same parameter objects therefore cannot be passed to a second call
                    ' while this command still holds them, and each parameter's own type and size
                    ' settings apply as the caller set them.
                    cmdDb.Parameters.AddRange(aspParams)
                    cmdDb.ExecuteNonQuery()

                End Using
                cnLotSchedule.Close()
            End Using

        Catch Exp As System.Threading.ThreadAbortException
            Throw
        Catch Exp As Exception
            Throw New System.ApplicationException("clsDbLotSchedule.Update: Error updating record in table ""LotSchedule"": " & Exp.Message, Exp)
        End Try

    End Sub

End Class
