' Writes rows of the SQL Server [Calendar] table using parameterized INSERT and UPDATE statements.
' The overloads differ in where the connection comes from and in who supplies the key. Overloads
' without a connection open their own from Connection.PcsConnectionString and close it. Those
' taking scConnection expect it to be open already and leave it open, and those that also take
' stTransaction enlist every command in that transaction. Auto-key inserts let the database
' generate CalendarID and read it back with SELECT @@Identity on the same connection, either
' returning it or writing it into the clsDrCalendar row, while manual-key inserts send CalendarID
' explicitly.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCalendar

#Region "FieldNames, FieldTypes"

  ''' <summary>
  ''' Column names paired with their SqlDbType. The row-based methods use the names to index
  ''' clsDrCalendar, and each parameter added below uses the type paired here with its column.
  ''' </summary>
  Public Const FieldNameCalendarID As String = "CalendarID"
  Public Const FieldTypeCalendarID As SqlDbType = SqlDbType.Int
  Public Const FieldNameCalendarDate As String = "CalendarDate"
  Public Const FieldTypeCalendarDate As SqlDbType = SqlDbType.Date
  Public Const FieldNameName As String = "Name"
  Public Const FieldTypeName As SqlDbType = SqlDbType.NVarChar
  Public Const FieldNameIsPublicHoliday As String = "IsPublicHoliday"
  Public Const FieldTypeIsPublicHoliday As SqlDbType = SqlDbType.Bit

#End Region

#Region "Insert"

  Friend Shared Function Insert(dtCalendarDate As Date, strName As String, blnIsPublicHoliday As Boolean) As Integer
    Dim strSQL As String
    Dim intReturnValue As Integer

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarDate, @Name, @IsPublicHoliday)"
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          ' Each statement gets 30 seconds before SqlClient raises a timeout, which then ends up
          ' wrapped in the ApplicationException below.
          cmdDB.CommandTimeout = 30
          cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = dtCalendarDate
          cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
          cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = blnIsPublicHoliday
          cmdDB.ExecuteNonQuery()
        End Using
        ' @@Identity comes back as a decimal, and CInt narrows it to Integer. If the session has
        ' produced no identity value, the scalar is DBNull, CInt fails, and that failure is
        ' wrapped like any other.
        Using cmdDB As New SqlClient.SqlCommand("SELECT @@Identity", cnDB)
          cmdDB.CommandTimeout = 30
          intReturnValue = CInt(cmdDB.ExecuteScalar)
        End Using
        ' This line is skipped if anything above throws, but leaving the Using block still
        ' disposes and closes the connection either way.
        cnDB.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' A thread abort is passed on unwrapped so it keeps its own type rather than becoming an
      ' ApplicationException, and the runtime would raise it again at the end of the catch in any
      ' case.
      Throw
    Catch ex As Exception
      ' Putting the method name in front of the message shows which overload failed, while ex
      ' stays available as InnerException for the SQL details.
      Throw New ApplicationException("clsDbCalendar.Insert: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try

    Return intReturnValue

  End Function 'Insert

  ''' <summary>
  ''' Inserts a row with a caller-chosen CalendarID. The batch turns IDENTITY_INSERT on just around
  ''' the single INSERT so the explicit key is accepted, and because that setting is per session, it
  ''' goes away with this private connection.
  ''' </summary>
  Friend Shared Sub Insert(intCalendarID As Integer, dtCalendarDate As Date, strName As String, blnIsPublicHoliday As Boolean)
    Dim strSQL As String

    Try
      strSQL = "SET IDENTITY_INSERT [Calendar] ON; INSERT INTO [Calendar] ([CalendarID], [CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarID, @CalendarDate, @Name, @IsPublicHoliday); SET IDENTITY_INSERT [Calendar] OFF"
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = intCalendarID
          cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = dtCalendarDate
          cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
          cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = blnIsPublicHoliday
          cmdDB.ExecuteNonQuery()
        End Using
        cnDB.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Insert: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'Insert

  ''' <summary>
  ''' Does the same insert as the returning overload, but reads the field values from drRow and
  ''' writes the generated key back into its CalendarID field instead of returning it, so the
  ''' caller's row matches the stored record afterwards.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(drRow As clsDrCalendar)
    Dim strSQL As String

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarDate, @Name, @IsPublicHoliday)"
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          ' drRow values are passed as stored, so a DBNull field is sent as SQL NULL and the
          ' column's own rules decide whether it is accepted.
          cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = drRow(FieldNameCalendarDate)
          cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
          cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = drRow(FieldNameIsPublicHoliday)
          cmdDB.ExecuteNonQuery()
        End Using
        Using cmdDB As New SqlClient.SqlCommand("SELECT @@Identity", cnDB)
          cmdDB.CommandTimeout = 30
          ' The raw scalar is handed to the row without CInt, so the value given to the CalendarID
          ' field is the decimal from @@Identity, or DBNull if no identity was produced.
          drRow(FieldNameCalendarID) = cmdDB.ExecuteScalar
        End Using
        cnDB.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.InsertAutoKeys: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'InsertAutoKeys

  ''' <summary>
  ''' Row-based counterpart of the explicit-key insert. CalendarID is taken from drRow, so it must
  ''' already be filled in, and IDENTITY_INSERT is switched on and off around the statement as in
  ''' the parameter version.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(drRow As clsDrCalendar)
    Dim strSQL As String

    Try
      strSQL = "SET IDENTITY_INSERT [Calendar] ON; INSERT INTO [Calendar] ([CalendarID], [CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarID, @CalendarDate, @Name, @IsPublicHoliday); SET IDENTITY_INSERT [Calendar] OFF"
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = drRow(FieldNameCalendarID)
          cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = drRow(FieldNameCalendarDate)
          cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
          cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = drRow(FieldNameIsPublicHoliday)
          cmdDB.ExecuteNonQuery()
        End Using
        cnDB.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Insert: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'InsertManualKeys

  ''' <summary>
  ''' Auto-key insert on a connection the caller owns. It must already be open and is neither opened
  ''' nor closed here, so several calls can share one connection, and the identity is read on
  ''' scConnection immediately after the insert.
  ''' </summary>
  Friend Shared Function Insert(scConnection As SqlClient.SqlConnection, dtCalendarDate As Date, strName As String, blnIsPublicHoliday As Boolean) As Integer
    Dim strSQL As String
    Dim intReturnValue As Integer

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarDate, @Name, @IsPublicHoliday)"
      Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection)
        cmdDB.CommandTimeout = 30
        cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = dtCalendarDate
        cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
        cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = blnIsPublicHoliday
        cmdDB.ExecuteNonQuery()
      End Using
      Using cmdDB As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
        cmdDB.CommandTimeout = 30
        intReturnValue = CInt(cmdDB.ExecuteScalar)
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Insert: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try

    Return intReturnValue

  End Function 'Insert

  ''' <summary>
  ''' Explicit-key insert on the caller's connection. Unlike the self-connecting overload, this
  ''' statement does not switch IDENTITY_INSERT, so the explicit CalendarID is accepted only if the
  ''' caller has already turned it on for [Calendar] on scConnection.
  ''' </summary>
  Friend Shared Sub Insert(scConnection As SqlClient.SqlConnection, intCalendarID As Integer, dtCalendarDate As Date, strName As String, blnIsPublicHoliday As Boolean)
    Dim strSQL As String

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarID], [CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarID, @CalendarDate, @Name, @IsPublicHoliday)"
      Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection)
        cmdDB.CommandTimeout = 30
        cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = intCalendarID
        cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = dtCalendarDate
        cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
        cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = blnIsPublicHoliday
        cmdDB.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Insert: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'Insert

  ''' <summary>
  ''' Row-based auto-key insert on the caller's open connection. The connection stays open
  ''' afterwards, and drRow's CalendarID is overwritten with the new identity.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(scConnection As SqlClient.SqlConnection, drRow As clsDrCalendar)
    Dim strSQL As String

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarDate, @Name, @IsPublicHoliday)"
      Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection)
        cmdDB.CommandTimeout = 30
        cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = drRow(FieldNameCalendarDate)
        cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
        cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = drRow(FieldNameIsPublicHoliday)
        cmdDB.ExecuteNonQuery()
      End Using
      Using cmdDB As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
        cmdDB.CommandTimeout = 30
        drRow(FieldNameCalendarID) = cmdDB.ExecuteScalar
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.InsertAutoKeys: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'InsertAutoKeys

  ''' <summary>
  ''' Takes CalendarID from drRow and, like the other caller-connection explicit-key insert, relies
  ''' on IDENTITY_INSERT already being on for [Calendar] on scConnection.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, drRow As clsDrCalendar)
    Dim strSQL As String

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarID], [CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarID, @CalendarDate, @Name, @IsPublicHoliday)"
      Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection)
        cmdDB.CommandTimeout = 30
        cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = drRow(FieldNameCalendarID)
        cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = drRow(FieldNameCalendarDate)
        cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
        cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = drRow(FieldNameIsPublicHoliday)
        cmdDB.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Insert: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'InsertManualKeys

  ''' <summary>
  ''' Transactional auto-key insert. Both commands carry stTransaction, which SqlClient requires
  ''' when the connection has a pending local transaction, and the row becomes permanent only if the
  ''' caller commits. A rollback removes the row but does not give back the identity value consumed.
  ''' </summary>
  Friend Shared Function Insert(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, dtCalendarDate As Date, strName As String, blnIsPublicHoliday As Boolean) As Integer
    Dim strSQL As String
    Dim intReturnValue As Integer

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarDate, @Name, @IsPublicHoliday)"
      Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdDB.CommandTimeout = 30
        cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = dtCalendarDate
        cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
        cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = blnIsPublicHoliday
        cmdDB.ExecuteNonQuery()
      End Using
      ' Reading the key under the same transaction keeps the query on the session that did the
      ' insert, so the value belongs to this row.
      Using cmdDB As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        cmdDB.CommandTimeout = 30
        intReturnValue = CInt(cmdDB.ExecuteScalar)
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Insert: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try

    Return intReturnValue

  End Function 'Insert

  ''' <summary>
  ''' Explicit-key insert inside the caller's transaction. As with the other caller-connection
  ''' explicit-key overloads, IDENTITY_INSERT must already be on for [Calendar] in that session.
  ''' </summary>
  Friend Shared Sub Insert(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, intCalendarID As Integer, dtCalendarDate As Date, strName As String, blnIsPublicHoliday As Boolean)
    Dim strSQL As String

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarID], [CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarID, @CalendarDate, @Name, @IsPublicHoliday)"
      Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdDB.CommandTimeout = 30
        cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = intCalendarID
        cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = dtCalendarDate
        cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
        cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = blnIsPublicHoliday
        cmdDB.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Insert: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'Insert

  ''' <summary>
  ''' Row-based version of the transactional auto-key insert. drRow receives the new key at once,
  ''' before the caller commits, so after a rollback the row still holds a key with no matching
  ''' record.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsDrCalendar)
    Dim strSQL As String

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarDate, @Name, @IsPublicHoliday)"
      Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdDB.CommandTimeout = 30
        cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = drRow(FieldNameCalendarDate)
        cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
        cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = drRow(FieldNameIsPublicHoliday)
        cmdDB.ExecuteNonQuery()
      End Using
      Using cmdDB As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        cmdDB.CommandTimeout = 30
        drRow(FieldNameCalendarID) = cmdDB.ExecuteScalar
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.InsertAutoKeys: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'InsertAutoKeys

  ''' <summary>
  ''' Row-based transactional explicit-key insert. CalendarID must already be set in drRow, and the
  ''' caller must have enabled IDENTITY_INSERT beforehand.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsDrCalendar)
    Dim strSQL As String

    Try
      strSQL = "INSERT INTO [Calendar] ([CalendarID], [CalendarDate], [Name], [IsPublicHoliday]) VALUES (@CalendarID, @CalendarDate, @Name, @IsPublicHoliday)"
      Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        cmdDB.CommandTimeout = 30
        cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = drRow(FieldNameCalendarID)
        cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = drRow(FieldNameCalendarDate)
        cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
        cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = drRow(FieldNameIsPublicHoliday)
        cmdDB.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Insert: Error inserting record to table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'InsertManualKeys

#End Region

#Region "Update"

  ''' <summary>
  ''' Overwrites every non-key column of the row with this CalendarID, using a private connection.
  ''' The affected-row count from ExecuteNonQuery is not checked, so an ID that matches no row
  ''' changes nothing and the call still returns normally.
  ''' </summary>
  Friend Shared Sub Update(intCalendarID As Integer, dtCalendarDate As Date, strName As String, blnIsPublicHoliday As Boolean)
    Dim strSQL As String

    Try
      strSQL = "UPDATE [Calendar] SET [CalendarDate] = @CalendarDate, [Name] = @Name, [IsPublicHoliday] = @IsPublicHoliday WHERE [CalendarID] = @CalendarID"
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = intCalendarID
          cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = dtCalendarDate
          cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
          cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = blnIsPublicHoliday
          cmdDB.ExecuteNonQuery()
        End Using
        cnDB.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Update: Error updating record in table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'Update

  ''' <summary>
  ''' Same full update, with all four values read from drRow; CalendarID selects the row and is
  ''' itself never changed.
  ''' </summary>
  Friend Shared Sub Update(drRow As clsDrCalendar)
    Dim strSQL As String

    Try
      strSQL = "UPDATE [Calendar] SET [CalendarDate] = @CalendarDate, [Name] = @Name, [IsPublicHoliday] = @IsPublicHoliday WHERE [CalendarID] = @CalendarID"
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = drRow(FieldNameCalendarID)
          cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = drRow(FieldNameCalendarDate)
          cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = drRow(FieldNameName)
          cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = drRow(FieldNameIsPublicHoliday)
          cmdDB.ExecuteNonQuery()
        End Using
        cnDB.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Update: Error updating record in table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'Update

  Friend Shared Sub Update(intCalendarID As Integer, ParamArray aspParams() As SqlClient.SqlParameter)
    Dim strSQL As String
    Dim alstrColumns As New List(Of String)

    Try
      For Each spParameter As SqlClient.SqlParameter In aspParams
        ' This check runs before any SQL is built, so a misnamed parameter fails without touching
        ' the database, and callers see the message wrapped in the Update error below.
        If Not spParameter.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
        End If
        ' TrimStart strips every leading '@', so '@Name' yields the column [Name]. Only the
        ' parameter's name goes into the SQL text, while its value travels as the parameter.
        alstrColumns.Add("[" & spParameter.ParameterName.TrimStart(New Char() {CChar("@")}) & "] = " & spParameter.ParameterName)
      Next spParameter
      ' With no parameters the column list is empty, so the statement reads "SET  WHERE", the
      ' server rejects it, and the error surfaces as the wrapped exception.
      strSQL = "UPDATE [Calendar] SET " & String.Join(", ", alstrColumns.ToArray()) & " WHERE [CalendarID] = @CalendarID"
      Using cnDB As New SqlClient.SqlConnection(Connection.PcsConnectionString)
        cnDB.Open()
        Using cmdDB As New SqlClient.SqlCommand(strSQL, cnDB)
          cmdDB.CommandTimeout = 30
          ' The method adds @CalendarID itself, so callers supply only the columns they want to
          ' change.
          cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = intCalendarID
          ' The caller's SqlParameter objects are attached as they are, so their own types and
          ' sizes, not the field constants, decide how the values are sent.
          cmdDB.Parameters.AddRange(aspParams)
          cmdDB.ExecuteNonQuery()
        End Using
        cnDB.Close()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Update: Error updating record in table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'Update

  ''' <summary>
  ''' Full update on the caller's open connection without a transaction, leaving the connection open
  ''' for further calls.
  ''' </summary>
  Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, intCalendarID As Integer, dtCalendarDate As Date, strName As String, blnIsPublicHoliday As Boolean)
    Dim strSQL As String

    Try
      strSQL = "UPDATE [Calendar] SET [CalendarDate] = @CalendarDate, [Name] = @Name, [IsPublicHoliday] = @IsPublicHoliday WHERE [CalendarID] = @CalendarID"
      Using cmdDB As New SqlClient.SqlCommand(strSQL, scConnection)
        cmdDB.CommandTimeout = 30
        cmdDB.Parameters.Add("@CalendarID", SqlDbType.Int).Value = intCalendarID
        cmdDB.Parameters.Add("@CalendarDate", SqlDbType.Date).Value = dtCalendarDate
        cmdDB.Parameters.Add("@Name", SqlDbType.NVarChar).Value = strName
        cmdDB.Parameters.Add("@IsPublicHoliday", SqlDbType.Bit).Value = blnIsPublicHoliday
        cmdDB.ExecuteNonQuery()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbCalendar.Update: Error updating record in table ""Calendar"": " & ex.Message, ex)
    End Try
  End Sub 'Update

#End Region


End Class 'clsDbCalendar
