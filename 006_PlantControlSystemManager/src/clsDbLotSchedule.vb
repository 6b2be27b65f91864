' Writes rows into the LotSchedule SQL Server table with parameterized INSERT commands, taking
' values either as separate arguments or from a clsDrLotSchedule row object. The
' FieldName/FieldType constant pairs list the table's columns, and the row-based methods use the
' names to index drRow. Two paths let the server generate the identity key and then read it back
' with SELECT @@Identity on the same open connection, either returning it or writing it into the
' row. The other two paths turn IDENTITY_INSERT on and supply the key themselves. Each call opens
' its own connection from modGlobals.Connection.PcsConnectionString, and every failure except a
' thread abort is rethrown as an ApplicationException that wraps the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotSchedule
	''' <summary>
	''' Each column has a FieldName/FieldType pair. The names are the keys used to read and write
	''' drRow in InsertAutoKeys and InsertManualKeys. Every Parameters.Add call in this class passes
	''' a literal SqlDbType instead of these FieldType constants, so a change to a column's type has
	''' to be made both here and in each method's parameter list.
	''' </summary>
	Public Const FieldNamefldLotScheduleID As String = "fldLotScheduleID"
	''' <summary>
	''' The identity key column. Only Insert(lngfldLotScheduleID, ...) and InsertManualKeys write it
	''' directly. Insert(...) As Long and InsertAutoKeys let the server assign it and read the value
	''' back afterwards.
	''' </summary>
	Public Const FieldTypefldLotScheduleID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldLotScheduleDeliveryDate As String = "fldLotScheduleDeliveryDate"
       Public Const FieldTypefldLotScheduleDeliveryDate As SqlDbType = SqlDbType.DateTime
	Public Const FieldNamefldLotScheduleKillDate As String = "fldLotScheduleKillDate"
	Public Const FieldTypefldLotScheduleKillDate As SqlDbType = SqlDbType.DateTime
	Public Const FieldNamefldLotScheduleBoneDate As String = "fldLotScheduleBoneDate"
	Public Const FieldTypefldLotScheduleBoneDate As SqlDbType = SqlDbType.DateTime
       Public Const FieldNamefldLotScheduleClosed As String = "fldLotScheduleClosed"
	''' <summary>
	''' Bit columns take the Boolean argument directly: True is stored as 1 and False as 0.
	''' </summary>
	Public Const FieldTypefldLotScheduleClosed As SqlDbType = SqlDbType.Bit
	Public Const FieldNamefldProducerID As String = "fldProducerID"
	Public Const FieldTypefldProducerID As SqlDbType = SqlDbType.BigInt
       Public Const FieldNamefldAgentID As String = "fldAgentID"
	Public Const FieldTypefldAgentID As SqlDbType = SqlDbType.BigInt
       Public Const FieldNamefldProcessorID As String = "fldProcessorID"
	Public Const FieldTypefldProcessorID As SqlDbType = SqlDbType.BigInt
	Public Const FieldNamefldLotScheduleNote As String = "fldLotScheduleNote"
	''' <summary>
	''' No Size is set where this VarChar type is used in Parameters.Add, so SqlClient infers the
	''' parameter length from each value it is given.
	''' </summary>
	Public Const FieldTypefldLotScheduleNote As SqlDbType = SqlDbType.VarChar
       Public Const FieldNamefldLotScheduleCount As String = "fldLotScheduleCount"
       Public Const FieldTypefldLotScheduleCount As SqlDbType = SqlDbType.Int
       Public Const FieldNamefldLotScheduleMalePrice As String = "fldLotScheduleMalePrice"
	Public Const FieldTypefldLotScheduleMalePrice As SqlDbType = SqlDbType.Decimal
       Public Const FieldNamefldLotScheduleFemalePrice As String = "fldLotScheduleFemalePrice"
       Public Const FieldTypefldLotScheduleFemalePrice As SqlDbType = SqlDbType.Decimal
       Public Const FieldNamefldLotScheduleBone As String = "fldLotScheduleBone"
       Public Const FieldTypefldLotScheduleBone As SqlDbType = SqlDbType.Int
       Public Const FieldNamefldLotScheduleOver As String = "fldLotScheduleOver"
       Public Const FieldTypefldLotScheduleOver As SqlDbType = SqlDbType.Int
       Public Const FieldNamefldSpecieCode As String = "fldSpecieCode"
       ''' <summary>
       ''' SmallInt matches the Short (Int16) argument shtfldSpecieCode, so callers are limited to
       ''' the range -32768 to 32767 before any database check runs.
       ''' </summary>
       Public Const FieldTypefldSpecieCode As SqlDbType = SqlDbType.SmallInt
       Public Const FieldNamefldGradeFedCode As String = "fldGradeFedCode"
       ''' <summary>
       ''' In the argument-based Insert overloads, this is the only string column that turns Nothing
       ''' into SQL NULL. The note column is passed through exactly as given.
       ''' </summary>
       Public Const FieldTypefldGradeFedCode As SqlDbType = SqlDbType.VarChar

       ''' <summary>
       ''' Inserts one row and lets the server assign fldLotScheduleID, then returns that new key.
       ''' The three nullable ID arguments accept Nothing to store NULL. The remaining value-type
       ''' arguments always supply a value, so those columns never receive NULL from this method.
       ''' </summary>
       Friend Shared Function Insert(dtfldLotScheduleDeliveryDate As Date, dtfldLotScheduleKillDate As Date, dtfldLotScheduleBoneDate As Date, blnfldLotScheduleClosed As Boolean, lngfldProducerID As Long?, lngfldAgentID As Long?, lngfldProcessorID As Long?, strfldLotScheduleNote As String, intfldLotScheduleCount As Integer, decfldLotScheduleMalePrice As Decimal, decfldLotScheduleFemalePrice As Decimal, intfldLotScheduleBone As Integer, intfldLotScheduleOver As Integer, shtfldSpecieCode As Short, strfldGradeFedCode As String) As Long
           Try
               ' The column list and the VALUES list must stay in the same order, because the
               ' server pairs them by position. fldLotScheduleID is left out so the identity
               ' column generates the key. Adding it here without IDENTITY_INSERT would make the
               ' server reject the statement.
               Dim sCommand As String = "INSERT INTO [LotSchedule] " & _
                           "([fldLotScheduleDeliveryDate], " & _
                           "[fldLotScheduleKillDate], " & _
                           "[fldLotScheduleBoneDate], " & _
                           "[fldLotScheduleClosed], " & _
                           "[fldProducerID], " & _
                           "[fldAgentID], " & _
                           "[fldProcessorID], " & _
                           "[fldLotScheduleNote], " & _
                           "[fldLotScheduleCount], " & _
                           "[fldLotScheduleMalePrice], " & _
                           "[fldLotScheduleFemalePrice], " & _
                           "[fldLotScheduleBone], " & _
                           "[fldLotScheduleOver], " & _
                           "[fldSpecieCode], " & _
                           "[fldGradeFedCode]) " & _
                   "VALUES (@fldLotScheduleDeliveryDate, " & _
                           "@fldLotScheduleKillDate, " & _
                           "@fldLotScheduleBoneDate, " & _
                           "@fldLotScheduleClosed, " & _
                           "@fldProducerID, " & _
                           "@fldAgentID, " & _
                           "@fldProcessorID, " & _
                           "@fldLotScheduleNote, " & _
                           "@fldLotScheduleCount, " & _
                           "@fldLotScheduleMalePrice, " & _
                           "@fldLotScheduleFemalePrice, " & _
                           "@fldLotScheduleBone, " & _
                           "@fldLotScheduleOver, " & _
                           "@fldSpecieCode, " & _
                           "@fldGradeFedCode)"

               ' A new connection is opened for every call and released by Using even when an
               ' exception is thrown. Both commands below must run on this one connection, because
               ' @@Identity only reflects inserts made in the same session.
               Using cnLotSchedule As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                   cnLotSchedule.Open()
                   Using cmdLotSchedule As New SqlCommand(sCommand, cnLotSchedule)
                       ' CommandTimeout is measured in seconds. If the INSERT runs longer than 30
                       ' seconds, SqlClient raises a timeout exception, which the Catch below
                       ' wraps.
                       cmdLotSchedule.CommandTimeout = 30
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = dtfldLotScheduleDeliveryDate
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = dtfldLotScheduleKillDate
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = dtfldLotScheduleBoneDate
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = blnfldLotScheduleClosed
                       ' SqlClient sends SQL NULL only when the parameter's value is DBNull.Value,
                       ' so a Nothing Long? is translated here. For example, lngfldProducerID =
                       ' Nothing stores NULL, and lngfldProducerID = 42 stores 42.
                       If lngfldProducerID Is Nothing Then
                           cmdLotSchedule.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
                       Else
                           ' This branch runs only when the nullable has a value, so assigning it
                           ' boxes the underlying Long as the parameter value.
                           cmdLotSchedule.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                       End If
                       If lngfldAgentID Is Nothing Then
                           cmdLotSchedule.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
                       Else
                           cmdLotSchedule.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                       End If
                       If lngfldProcessorID Is Nothing Then
                           cmdLotSchedule.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
                       Else
                           cmdLotSchedule.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                       End If
                       ' The note is assigned with no Nothing check, unlike the ID and grade-code
                       ' arguments around it.
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = strfldLotScheduleNote
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = intfldLotScheduleCount
                       ' No Precision or Scale is set on the Decimal parameters, so SqlClient
                       ' derives them from the Decimal value that is passed.
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = decfldLotScheduleMalePrice
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = decfldLotScheduleFemalePrice
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = intfldLotScheduleBone
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = intfldLotScheduleOver
                       cmdLotSchedule.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                       ' The check covers only Nothing. A string that holds characters, even
                       ' whitespace, is sent as given.
                       If strfldGradeFedCode Is Nothing Then
                           cmdLotSchedule.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = DBNull.Value
                       Else
                           cmdLotSchedule.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
                       End If

                       ' The affected-row count returned by ExecuteNonQuery is not checked. A
                       ' constraint or conversion failure surfaces as a SqlException instead, and
                       ' the Catch below wraps it.
                       cmdLotSchedule.ExecuteNonQuery()
                   End Using

                   ' This runs only after the INSERT has succeeded, because any exception above
                   ' skips straight to the Catch. Running it on the same open connection keeps the
                   ' SELECT in the session where the insert happened.
                   Using cmdLotSchedule As New SqlCommand("SELECT @@Identity", cnLotSchedule)
                       cmdLotSchedule.CommandTimeout = 30
                       ' @@Identity comes back from ExecuteScalar as a numeric value, and CLng
                       ' converts it to Long. Assigning to the function name sets the value
                       ' returned once the Using blocks finish.
                       Insert = CLng(cmdLotSchedule.ExecuteScalar())
                   End Using

                   ' Close releases the connection before End Using. Dispose at End Using would
                   ' also close it, so the explicit call only makes the timing obvious.
                   cnLotSchedule.Close()
               End Using
           Catch exp As Threading.ThreadAbortException
               ' A ThreadAbortException is rethrown unchanged so that it is not wrapped by the
               ' general handler below. The runtime re-raises this exception at the end of any
               ' Catch in any case.
               Throw
           Catch exp As Exception
               ' Every other exception is wrapped with the method name and table name in the
               ' message, and the original is kept as InnerException so callers can still inspect
               ' the SqlException.
               Throw New ApplicationException("clsDbLotSchedule.Insert: Error inserting record to table ""LotSchedule"": " & exp.Message, exp)
           End Try
       End Function

       ''' <summary>
       ''' Inserts one row with a key chosen by the caller and returns nothing, because the caller
       ''' already knows the ID. It otherwise matches the Long-returning Insert in argument
       ''' handling, NULL mapping, timeout and error wrapping.
       ''' </summary>
       Friend Shared Sub Insert(lngfldLotScheduleID As Long, dtfldLotScheduleDeliveryDate As Date, dtfldLotScheduleKillDate As Date, dtfldLotScheduleBoneDate As Date, blnfldLotScheduleClosed As Boolean, lngfldProducerID As Long?, lngfldAgentID As Long?, lngfldProcessorID As Long?, strfldLotScheduleNote As String, intfldLotScheduleCount As Integer, decfldLotScheduleMalePrice As Decimal, decfldLotScheduleFemalePrice As Decimal, intfldLotScheduleBone As Integer, intfldLotScheduleOver As Integer, shtfldSpecieCode As Short, strfldGradeFedCode As String)
           Try
               ' IDENTITY_INSERT is switched on, the row is inserted with an explicit
               ' fldLotScheduleID, and the setting is switched off again, all in one batch on one
               ' command. SQL Server lets only one table per session have IDENTITY_INSERT on, and
               ' turning it on needs table-level permissions beyond plain INSERT.
               Dim sCommand As String = "SET IDENTITY_INSERT [LotSchedule] ON; INSERT INTO [LotSchedule] " & _
                           "([fldLotScheduleID], " & _
                           "[fldLotScheduleDeliveryDate], " & _
                           "[fldLotScheduleKillDate], " & _
                           "[fldLotScheduleBoneDate], " & _
                           "[fldLotScheduleClosed], " & _
                           "[fldProducerID], " & _
                           "[fldAgentID], " & _
                           "[fldProcessorID], " & _
                           "[fldLotScheduleNote], " & _
                           "[fldLotScheduleCount], " & _
                           "[fldLotScheduleMalePrice], " & _
                           "[fldLotScheduleFemalePrice], " & _
                           "[fldLotScheduleBone], " & _
                           "[fldLotScheduleOver], " & _
                           "[fldSpecieCode], " & _
                           "[fldGradeFedCode]) " & _
                   "VALUES (@fldLotScheduleID, " & _
                           "@fldLotScheduleDeliveryDate, " & _
                           "@fldLotScheduleKillDate, " & _
                           "@fldLotScheduleBoneDate, " & _
                           "@fldLotScheduleClosed, " & _
                           "@fldProducerID, " & _
                           "@fldAgentID, " & _
                           "@fldProcessorID, " & _
                           "@fldLotScheduleNote, " & _
                           "@fldLotScheduleCount, " & _
                           "@fldLotScheduleMalePrice, " & _
                           "@fldLotScheduleFemalePrice, " & _
                           "@fldLotScheduleBone, " & _
                           "@fldLotScheduleOver, " & _
                           "@fldSpecieCode, " & _
                           "@fldGradeFedCode); SET IDENTITY_INSERT [LotSchedule] OFF"

               Using cnLotSchedule As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                   cnLotSchedule.Open()
                   Using cmdLotSchedule As New SqlCommand(sCommand, cnLotSchedule)
                       cmdLotSchedule.CommandTimeout = 30
                       ' The caller's key goes into the identity column as given. Because the
                       ' server does not generate it, no @@Identity read follows in this method.
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = lngfldLotScheduleID
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = dtfldLotScheduleDeliveryDate
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = dtfldLotScheduleKillDate
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = dtfldLotScheduleBoneDate
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = blnfldLotScheduleClosed
                       ' The same Nothing-to-DBNull mapping as in the Long-returning Insert. For
                       ' example, lngfldAgentID = Nothing stores NULL in fldAgentID.
                       If lngfldProducerID Is Nothing Then
                           cmdLotSchedule.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = DBNull.Value
                       Else
                           cmdLotSchedule.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID
                       End If
                       If lngfldAgentID Is Nothing Then
                           cmdLotSchedule.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = DBNull.Value
                       Else
                           cmdLotSchedule.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                       End If
                       If lngfldProcessorID Is Nothing Then
                           cmdLotSchedule.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = DBNull.Value
                       Else
                           cmdLotSchedule.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = lngfldProcessorID
                       End If
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = strfldLotScheduleNote
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = intfldLotScheduleCount
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = decfldLotScheduleMalePrice
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = decfldLotScheduleFemalePrice
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = intfldLotScheduleBone
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = intfldLotScheduleOver
                       cmdLotSchedule.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = shtfldSpecieCode
                       ' Only Nothing becomes NULL for the grade code. The note above is passed
                       ' through without any such check.
                       If strfldGradeFedCode Is Nothing Then
                           cmdLotSchedule.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = DBNull.Value
                       Else
                           cmdLotSchedule.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = strfldGradeFedCode
                       End If

                       ' The SET statements and the INSERT run as one batch through a single
                       ' ExecuteNonQuery, so any error from the server is raised here and wrapped
                       ' below.
                       cmdLotSchedule.ExecuteNonQuery()
                   End Using
                   ' The connection is closed without reading @@Identity, because the key was
                   ' supplied rather than generated.
                   cnLotSchedule.Close()
               End Using
           Catch exp As Threading.ThreadAbortException
               Throw
           Catch exp As Exception
               ' The message uses the same "clsDbLotSchedule.Insert" prefix as the other Insert
               ' overload, so the inner exception and stack trace are what tell the two apart.
               Throw New ApplicationException("clsDbLotSchedule.Insert: Error inserting record to table ""LotSchedule"": " & exp.Message, exp)
           End Try
       End Sub

       ''' <summary>
       ''' Inserts the contents of drRow with a server-generated key and then writes that key back
       ''' into the row's fldLotScheduleID. The row is updated in place and the caller receives no
       ''' return value. Any fldLotScheduleID already in the row is ignored on the way in and
       ''' overwritten on success.
       ''' </summary>
       Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrLotSchedule)
           Try
               ' The column and VALUES lists match the Long-returning Insert exactly, with
               ' fldLotScheduleID omitted so the identity column assigns it.
               Dim sCommand As String = "INSERT INTO [LotSchedule] " & _
                           "([fldLotScheduleDeliveryDate], " & _
                           "[fldLotScheduleKillDate], " & _
                           "[fldLotScheduleBoneDate], " & _
                           "[fldLotScheduleClosed], " & _
                           "[fldProducerID], " & _
                           "[fldAgentID], " & _
                           "[fldProcessorID], " & _
                           "[fldLotScheduleNote], " & _
                           "[fldLotScheduleCount], " & _
                           "[fldLotScheduleMalePrice], " & _
                           "[fldLotScheduleFemalePrice], " & _
                           "[fldLotScheduleBone], " & _
                           "[fldLotScheduleOver], " & _
                           "[fldSpecieCode], " & _
                           "[fldGradeFedCode]) " & _
                   "VALUES (@fldLotScheduleDeliveryDate, " & _
                           "@fldLotScheduleKillDate, " & _
                           "@fldLotScheduleBoneDate, " & _
                           "@fldLotScheduleClosed, " & _
                           "@fldProducerID, " & _
                           "@fldAgentID, " & _
                           "@fldProcessorID, " & _
                           "@fldLotScheduleNote, " & _
                           "@fldLotScheduleCount, " & _
                           "@fldLotScheduleMalePrice, " & _
                           "@fldLotScheduleFemalePrice, " & _
                           "@fldLotScheduleBone, " & _
                           "@fldLotScheduleOver, " & _
                           "@fldSpecieCode, " & _
                           "@fldGradeFedCode)"

               ' Opens one connection for the whole call so that the INSERT and the @@Identity
               ' read below share a session.
               Using cnLotSchedule As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                   cnLotSchedule.Open()
                   Using cmdLotSchedule As New SqlCommand(sCommand, cnLotSchedule)
                       cmdLotSchedule.CommandTimeout = 30
                       ' Each value is read from drRow by its FieldName constant and assigned
                       ' unconverted, so whatever object the row holds becomes the parameter
                       ' value. No Nothing checks are made here, unlike the argument-based Insert
                       ' overloads.
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleDeliveryDate)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleKillDate)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleBoneDate)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = drRow(FieldNamefldLotScheduleClosed)
                       ' The ID columns are copied straight from the row, so NULL reaches the
                       ' table only if the row itself returns DBNull.Value for that column.
                       cmdLotSchedule.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                       cmdLotSchedule.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                       cmdLotSchedule.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotScheduleNote)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleCount)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleMalePrice)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleFemalePrice)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleBone)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleOver)
                       cmdLotSchedule.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                       ' The grade code is copied as-is with no Nothing-to-DBNull mapping. What
                       ' the row yields for a missing grade code decides what is sent.
                       cmdLotSchedule.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)

                       ' If the INSERT fails, the exception skips the identity read, so drRow
                       ' keeps its previous fldLotScheduleID.
                       cmdLotSchedule.ExecuteNonQuery()
                   End Using

                   ' A second command on the still-open connection reads the identity value that
                   ' this session's INSERT just generated.
                   Using cmdLotSchedule As New SqlCommand("SELECT @@Identity", cnLotSchedule)
                       cmdLotSchedule.CommandTimeout = 30
                       ' The object from ExecuteScalar is stored into the row without CLng, unlike
                       ' Insert. Any conversion to the row's key type is left to
                       ' clsDrLotSchedule's indexer.
                       drRow(FieldNamefldLotScheduleID) = cmdLotSchedule.ExecuteScalar()
                   End Using

                   cnLotSchedule.Close()
               End Using
           Catch exp As Threading.ThreadAbortException
               Throw
           Catch exp As Exception
               ' Wraps the failure with this method's name and the table name, and keeps the
               ' original as InnerException.
               Throw New ApplicationException("clsDbLotSchedule.InsertAutoKeys: Error inserting record to table ""LotSchedule"": " & exp.Message, exp)
           End Try
       End Sub

       ''' <summary>
       ''' Inserts drRow with the key the row already holds, so the caller must set fldLotScheduleID
       ''' before calling. Nothing is read back and the row is not modified.
       ''' </summary>
       Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrLotSchedule)
           Try
               ' The same IDENTITY_INSERT ON, INSERT, OFF batch as the explicit-key Insert
               ' overload, so the same one-table-per-session and permission rules apply.
               Dim sCommand As String = "SET IDENTITY_INSERT [LotSchedule] ON; INSERT INTO [LotSchedule] " & _
                           "([fldLotScheduleID], " & _
                           "[fldLotScheduleDeliveryDate], " & _
                           "[fldLotScheduleKillDate], " & _
                           "[fldLotScheduleBoneDate], " & _
                           "[fldLotScheduleClosed], " & _
                           "[fldProducerID], " & _
                           "[fldAgentID], " & _
                           "[fldProcessorID], " & _
                           "[fldLotScheduleNote], " & _
                           "[fldLotScheduleCount], " & _
                           "[fldLotScheduleMalePrice], " & _
                           "[fldLotScheduleFemalePrice], " & _
                           "[fldLotScheduleBone], " & _
                           "[fldLotScheduleOver], " & _
                           "[fldSpecieCode], " & _
                           "[fldGradeFedCode]) " & _
                   "VALUES (@fldLotScheduleID, " & _
                           "@fldLotScheduleDeliveryDate, " & _
                           "@fldLotScheduleKillDate, " & _
                           "@fldLotScheduleBoneDate, " & _
                           "@fldLotScheduleClosed, " & _
                           "@fldProducerID, " & _
                           "@fldAgentID, " & _
                           "@fldProcessorID, " & _
                           "@fldLotScheduleNote, " & _
                           "@fldLotScheduleCount, " & _
                           "@fldLotScheduleMalePrice, " & _
                           "@fldLotScheduleFemalePrice, " & _
                           "@fldLotScheduleBone, " & _
                           "@fldLotScheduleOver, " & _
                           "@fldSpecieCode, " & _
                           "@fldGradeFedCode); SET IDENTITY_INSERT [LotSchedule] OFF"

               ' A fresh connection per call means the IDENTITY_INSERT setting made in this batch
               ' is scoped to this session only.
               Using cnLotSchedule As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                   cnLotSchedule.Open()
                   Using cmdLotSchedule As New SqlCommand(sCommand, cnLotSchedule)
                       cmdLotSchedule.CommandTimeout = 30
                       ' The key is taken from the row exactly as stored. The identity column is
                       ' not nullable by SQL Server rule, so a DBNull here makes the INSERT fail
                       ' and the failure is wrapped below.
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleID", SqlDbType.BigInt).Value = drRow(FieldNamefldLotScheduleID)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleDeliveryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleDeliveryDate)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleKillDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleKillDate)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleBoneDate", SqlDbType.DateTime).Value = drRow(FieldNamefldLotScheduleBoneDate)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleClosed", SqlDbType.Bit).Value = drRow(FieldNamefldLotScheduleClosed)
                       ' As in InsertAutoKeys, NULL foreign IDs depend on the row returning
                       ' DBNull.Value for those columns, because no Nothing mapping is done here.
                       cmdLotSchedule.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                       cmdLotSchedule.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                       cmdLotSchedule.Parameters.Add("@fldProcessorID", SqlDbType.BigInt).Value = drRow(FieldNamefldProcessorID)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleNote", SqlDbType.VarChar).Value = drRow(FieldNamefldLotScheduleNote)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleCount", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleCount)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleMalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleMalePrice)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleFemalePrice", SqlDbType.Decimal).Value = drRow(FieldNamefldLotScheduleFemalePrice)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleBone", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleBone)
                       cmdLotSchedule.Parameters.Add("@fldLotScheduleOver", SqlDbType.Int).Value = drRow(FieldNamefldLotScheduleOver)
                       cmdLotSchedule.Parameters.Add("@fldSpecieCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldSpecieCode)
                       ' The grade code is copied from the row unconverted, with the same behavior
                       ' as in InsertAutoKeys.
                       cmdLotSchedule.Parameters.Add("@fldGradeFedCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeFedCode)

                       ' The whole batch, including both SET IDENTITY_INSERT statements, runs in
                       ' this single call. Errors from any statement surface here.
                       cmdLotSchedule.ExecuteNonQuery()
                   End Using
                   ' The connection is closed without an @@Identity read, because the key came
                   ' from the row.
                   cnLotSchedule.Close()
               End Using
           Catch exp As Threading.ThreadAbortException
               Throw
           Catch exp As Exception
               ' The message carries the "clsDbLotSchedule.Insert" prefix rather than this
               ' method's own name, so the stack trace identifies InsertManualKeys as the source.
               Throw New ApplicationException("clsDbLotSchedule.Insert: Error inserting record to table ""LotSchedule"": " & exp.Message, exp)
           End Try
       End Sub
   End Class
