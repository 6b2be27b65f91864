' Inserts rows into the SalesShift table through ADO.NET, offering the same operations in three
' groups that differ only in who owns the connection: each method opens its own, uses an open
' connection the caller supplies, or uses a supplied connection plus transaction. Each group has a
' value-based form and a form that reads from a clsDrSalesShift row, in both server-generated-key
' and explicit-key variants. Auto-key inserts follow the INSERT with SELECT @@Identity on the same
' connection to learn the generated ID, then return it or write it back into the row. Every
' failure except a thread abort is rethrown as an ApplicationException naming the method and
' table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesShift

#Region " Common Field Declarations "

  ' fldSalesShiftID Field
  Public Const FieldNamefldSalesShiftID As String = "fldSalesShiftID"
  ''' <summary>
  ''' Each field has a name constant and a SqlDbType constant; the row-based inserts index drRow by
  ''' these names, and the types match those given to the parameters below (BigInt for the ID, so it
  ''' maps to a .NET Long).
  ''' </summary>
  Public Const FieldTypefldSalesShiftID As SqlDbType = SqlDbType.BigInt

  ' fldSalesShiftOpenDate Field
  Public Const FieldNamefldSalesShiftOpenDate As String = "fldSalesShiftOpenDate"
  Public Const FieldTypefldSalesShiftOpenDate As SqlDbType = SqlDbType.DateTime

  ' fldSalesShiftCloseDate Field
  Public Const FieldNamefldSalesShiftCloseDate As String = "fldSalesShiftCloseDate"
  Public Const FieldTypefldSalesShiftCloseDate As SqlDbType = SqlDbType.DateTime

  ' fldSalesShiftClosed Field
  Public Const FieldNamefldSalesShiftClosed As String = "fldSalesShiftClosed"
  ''' <summary>
  ''' Bit maps to a .NET Boolean, with True stored as 1 and False as 0.
  ''' </summary>
  Public Const FieldTypefldSalesShiftClosed As SqlDbType = SqlDbType.Bit

  ' fldSalesShiftComputerName Field
  Public Const FieldNamefldSalesShiftComputerName As String = "fldSalesShiftComputerName"
  ''' <summary>
  ''' VarChar parameters below are added without a size, so SqlClient sizes each one from the length
  ''' of the value it carries.
  ''' </summary>
  Public Const FieldTypefldSalesShiftComputerName As SqlDbType = SqlDbType.VarChar

  ' fldSalesShiftNote Field
  Public Const FieldNamefldSalesShiftNote As String = "fldSalesShiftNote"
  Public Const FieldTypefldSalesShiftNote As SqlDbType = SqlDbType.VarChar

#End Region

#Region " Insert Methods (Own Connection) "

  ''' <summary>
  ''' Returns the identity value SQL Server generated for the new row; the ID column is left out of
  ''' the column list so the server assigns it. The connection is opened and disposed here, so the
  ''' insert and the identity query share one session and nothing outlives the call.
  ''' </summary>
  Friend Shared Function Insert(ByVal dtfldSalesShiftOpenDate As DateTime, ByVal dtfldSalesShiftCloseDate As DateTime, ByVal blnfldSalesShiftClosed As Boolean, ByVal strfldSalesShiftComputerName As String, ByVal strfldSalesShiftNote As String) As Long
    Dim lngIdentity As Long
    Try
      Dim strSql As String = "INSERT INTO [SalesShift] ([fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
      Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdInsert As New SqlCommand(strSql, cnConnection)
          ' Each command waits up to 30 seconds before SqlClient raises a timeout, which then
          ' surfaces through the wrapping catch below.
          cmdInsert.CommandTimeout = 30
          cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = dtfldSalesShiftOpenDate
          cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = dtfldSalesShiftCloseDate
          cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = blnfldSalesShiftClosed
          cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = strfldSalesShiftComputerName
          ' A parameter whose Value is Nothing is treated as not supplied and the command fails,
          ' so a missing note is sent as DBNull to store NULL. The computer name gets no such
          ' mapping, so callers pass a string there.
          If strfldSalesShiftNote Is Nothing Then
            cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = strfldSalesShiftNote
          End If
          ' The rows-affected count is not checked; success is judged only by the absence of an
          ' exception.
          cmdInsert.ExecuteNonQuery()
        End Using
        ' @@Identity holds the last identity value produced in the current session, so this query
        ' must run on the same open connection as the INSERT; a separate connection would not see
        ' it.
        Using cmdIdentity As New SqlCommand("SELECT @@Identity", cnConnection)
          cmdIdentity.CommandTimeout = 30
          ' @@Identity comes back as a Decimal, which CLng converts; for example a value of 42D
          ' becomes 42L.
          lngIdentity = CLng(cmdIdentity.ExecuteScalar())
        End Using
        ' The Using block disposes the connection even when an exception skips this explicit
        ' Close.
        cnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      ' A thread abort is rethrown unchanged so it is not wrapped in the ApplicationException
      ' below and callers still see the abort itself.
      Throw
    Catch ex As Exception
      ' The original exception is kept as InnerException, and its message is appended after the
      ' method and table name.
      Throw New ApplicationException("clsDbSalesShift.Insert: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
    ' Only reached when the Try completes, so the value returned is the ID read from the server.
    Return lngIdentity
  End Function

  ''' <summary>
  ''' Inserts a row with an ID the caller chooses instead of a server-generated one; nothing is
  ''' returned since the caller already knows the key.
  ''' </summary>
  Friend Shared Sub Insert(ByVal lngfldSalesShiftID As Long, ByVal dtfldSalesShiftOpenDate As DateTime, ByVal dtfldSalesShiftCloseDate As DateTime, ByVal blnfldSalesShiftClosed As Boolean, ByVal strfldSalesShiftComputerName As String, ByVal strfldSalesShiftNote As String)
    Try
      ' The ON, INSERT and OFF statements go as one batch in one session; SQL Server accepts an
      ' explicit identity value only while IDENTITY_INSERT is ON, and allows it ON for just one
      ' table per session, so switching it OFF afterwards keeps the setting from carrying over to
      ' later commands.
      Dim strSql As String = "SET IDENTITY_INSERT [SalesShift] ON; INSERT INTO [SalesShift] ([fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftID, @fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote); SET IDENTITY_INSERT [SalesShift] OFF"
      Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdInsert As New SqlCommand(strSql, cnConnection)
          cmdInsert.CommandTimeout = 30
          ' When the explicit value is higher than the table's current identity value, SQL Server
          ' advances the identity to it, so later auto-key inserts continue above this ID.
          cmdInsert.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
          cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = dtfldSalesShiftOpenDate
          cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = dtfldSalesShiftCloseDate
          cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = blnfldSalesShiftClosed
          cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = strfldSalesShiftComputerName
          If strfldSalesShiftNote Is Nothing Then
            cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = DBNull.Value
          Else
            cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = strfldSalesShiftNote
          End If
          cmdInsert.ExecuteNonQuery()
        End Using
        cnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSalesShift.Insert: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based form of the auto-key insert: column values are read from drRow by the field-name
  ''' constants, and the generated ID is written back into the row's fldSalesShiftID field, so the
  ''' caller's row object is updated in place rather than a value returned.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrSalesShift)
    Try
      Dim strSql As String = "INSERT INTO [SalesShift] ([fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
      Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdInsert As New SqlCommand(strSql, cnConnection)
          cmdInsert.CommandTimeout = 30
          cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSalesShiftOpenDate)
          cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSalesShiftCloseDate)
          cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = drRow(FieldNamefldSalesShiftClosed)
          cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSalesShiftComputerName)
          ' Row values are passed through as they are, so a DBNull already held in the row is sent
          ' as SQL NULL; unlike the value-based methods, no Nothing check is made here.
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = drRow(FieldNamefldSalesShiftNote)
          cmdInsert.ExecuteNonQuery()
        End Using
        Using cmdIdentity As New SqlCommand("SELECT @@Identity", cnConnection)
          cmdIdentity.CommandTimeout = 30
          ' The raw scalar from @@Identity is stored without CLng, so any conversion to the row
          ' field's type is left to the row's indexer.
          drRow(FieldNamefldSalesShiftID) = cmdIdentity.ExecuteScalar()
        End Using
        cnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSalesShift.InsertAutoKeys: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based form of the explicit-key insert: the ID comes from the row's fldSalesShiftID field,
  ''' and the same IDENTITY_INSERT ON/OFF batch as the value-based form is used.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrSalesShift)
    Try
      Dim strSql As String = "SET IDENTITY_INSERT [SalesShift] ON; INSERT INTO [SalesShift] ([fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftID, @fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote); SET IDENTITY_INSERT [SalesShift] OFF"
      Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
        cnConnection.Open()
        Using cmdInsert As New SqlCommand(strSql, cnConnection)
          cmdInsert.CommandTimeout = 30
          ' Identity columns cannot hold NULL, so the row must already carry an ID before this
          ' call.
          cmdInsert.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
          cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSalesShiftOpenDate)
          cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSalesShiftCloseDate)
          cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = drRow(FieldNamefldSalesShiftClosed)
          cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSalesShiftComputerName)
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = drRow(FieldNamefldSalesShiftNote)
          cmdInsert.ExecuteNonQuery()
        End Using
        cnConnection.Close()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSalesShift.Insert: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region " Insert Methods (Supplied Connection) "

  ''' <summary>
  ''' Same auto-key insert on a caller-supplied connection, which must already be open; this method
  ''' neither opens nor closes it, so the caller controls its lifetime and can run several inserts
  ''' in one session.
  ''' </summary>
  Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal dtfldSalesShiftOpenDate As DateTime, ByVal dtfldSalesShiftCloseDate As DateTime, ByVal blnfldSalesShiftClosed As Boolean, ByVal strfldSalesShiftComputerName As String, ByVal strfldSalesShiftNote As String) As Long
    Dim lngIdentity As Long
    Try
      Dim strSql As String = "INSERT INTO [SalesShift] ([fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
      Using cmdInsert As New SqlCommand(strSql, scConnection)
        cmdInsert.CommandTimeout = 30
        cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = dtfldSalesShiftOpenDate
        cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = dtfldSalesShiftCloseDate
        cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = blnfldSalesShiftClosed
        cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = strfldSalesShiftComputerName
        If strfldSalesShiftNote Is Nothing Then
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = strfldSalesShiftNote
        End If
        cmdInsert.ExecuteNonQuery()
      End Using
      ' Reusing scConnection keeps the identity query in the INSERT's session, which @@Identity
      ' depends on; the connection stays open after return.
      Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
        cmdIdentity.CommandTimeout = 30
        lngIdentity = CLng(cmdIdentity.ExecuteScalar())
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSalesShift.Insert: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
    Return lngIdentity
  End Function

  ''' <summary>
  ''' Explicit-key insert on a supplied connection. The SQL here carries no SET IDENTITY_INSERT
  ''' statements, so the caller must have switched IDENTITY_INSERT ON for SalesShift on this
  ''' connection beforehand, or the server refuses the explicit ID.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Long, ByVal dtfldSalesShiftOpenDate As DateTime, ByVal dtfldSalesShiftCloseDate As DateTime, ByVal blnfldSalesShiftClosed As Boolean, ByVal strfldSalesShiftComputerName As String, ByVal strfldSalesShiftNote As String)
    Try
      Dim strSql As String = "INSERT INTO [SalesShift] ([fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftID, @fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
      Using cmdInsert As New SqlCommand(strSql, scConnection)
        cmdInsert.CommandTimeout = 30
        cmdInsert.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
        cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = dtfldSalesShiftOpenDate
        cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = dtfldSalesShiftCloseDate
        cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = blnfldSalesShiftClosed
        cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = strfldSalesShiftComputerName
        If strfldSalesShiftNote Is Nothing Then
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = strfldSalesShiftNote
        End If
        cmdInsert.ExecuteNonQuery()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSalesShift.Insert: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based auto-key insert on a supplied open connection; the generated ID is written back into
  ''' drRow as in the own-connection form.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSalesShift)
    Try
      Dim strSql As String = "INSERT INTO [SalesShift] ([fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
      Using cmdInsert As New SqlCommand(strSql, scConnection)
        cmdInsert.CommandTimeout = 30
        cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSalesShiftOpenDate)
        cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSalesShiftCloseDate)
        cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = drRow(FieldNamefldSalesShiftClosed)
        cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSalesShiftComputerName)
        cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = drRow(FieldNamefldSalesShiftNote)
        cmdInsert.ExecuteNonQuery()
      End Using
      Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection)
        cmdIdentity.CommandTimeout = 30
        drRow(FieldNamefldSalesShiftID) = cmdIdentity.ExecuteScalar()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSalesShift.InsertAutoKeys: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based explicit-key insert on a supplied connection; as with the value-based form here, the
  ''' IDENTITY_INSERT setting must already be in place on scConnection.
  ''' </summary>
  Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSalesShift)
    Try
      Dim strSql As String = "INSERT INTO [SalesShift] ([fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftID, @fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
      Using cmdInsert As New SqlCommand(strSql, scConnection)
        cmdInsert.CommandTimeout = 30
        cmdInsert.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow(FieldNamefldSalesShiftID)
        cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSalesShiftOpenDate)
        cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSalesShiftCloseDate)
        cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = drRow(FieldNamefldSalesShiftClosed)
        cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = drRow(FieldNamefldSalesShiftComputerName)
        cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = drRow(FieldNamefldSalesShiftNote)
        cmdInsert.ExecuteNonQuery()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSalesShift.Insert: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

#Region " Insert Methods (Supplied Transaction) "

  ''' <summary>
  ''' Auto-key insert inside a caller's transaction. SqlClient requires every command on a
  ''' connection with a pending local transaction to be given that transaction, so both commands
  ''' here pass stTransaction; the caller commits or rolls back, and a rollback removes the row.
  ''' </summary>
  Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal dtfldSalesShiftOpenDate As DateTime, ByVal dtfldSalesShiftCloseDate As DateTime, ByVal blnfldSalesShiftClosed As Boolean, ByVal strfldSalesShiftComputerName As String, ByVal strfldSalesShiftNote As String) As Long
    Dim lngIdentity As Long
    Try
      Dim strSql As String = "INSERT INTO [SalesShift] ([fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
      ' scConnection must be the connection stTransaction was started on, since SqlClient rejects
      ' a command whose transaction belongs to another connection.
      Using cmdInsert As New SqlCommand(strSql, scConnection, stTransaction)
        cmdInsert.CommandTimeout = 30
        cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = dtfldSalesShiftOpenDate
        cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = dtfldSalesShiftCloseDate
        cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = blnfldSalesShiftClosed
        cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = strfldSalesShiftComputerName
        If strfldSalesShiftNote Is Nothing Then
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = strfldSalesShiftNote
        End If
        cmdInsert.ExecuteNonQuery()
      End Using
      ' The identity query is enlisted for the same reason as the INSERT, and it sees the new ID
      ' before commit because it runs in the same session.
      Using cmdIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        cmdIdentity.CommandTimeout = 30
        lngIdentity = CLng(cmdIdentity.ExecuteScalar())
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException("clsDbSalesShift.Insert: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
    Return lngIdentity
  End Function

  ''' <summary>
  ''' Explicit-key insert inside a caller's transaction; no IDENTITY_INSERT statements are sent, so
  ''' the caller sets that up on the connection first, and commit or rollback is left to the caller.
  ''' </summary>
  Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Long, ByVal dtfldSalesShiftOpenDate As DateTime, ByVal dtfldSalesShiftCloseDate As DateTime, ByVal blnfldSalesShiftClosed As Boolean, ByVal strfldSalesShiftComputerName As String, ByVal strfldSalesShiftNote As String)
    Try
      Dim strSql As String = "INSERT INTO [SalesShift] ([fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftID, @fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
      Using cmdInsert As New SqlCommand(strSql, scConnection, stTransaction)
        cmdInsert.CommandTimeout = 30
        cmdInsert.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
        cmdInsert.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = dtfldSalesShiftOpenDate
        cmdInsert.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = dtfldSalesShiftCloseDate
        cmdInsert.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = blnfldSalesShiftClosed
        cmdInsert.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = strfldSalesShiftComputerName
        If strfldSalesShiftNote Is Nothing Then
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = DBNull.Value
        Else
          cmdInsert.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = strfldSalesShiftNote
        End If
        cmdInsert.ExecuteNonQuery()
      End Using
    Catch exThreadAbort As Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      ' A failure is only wrapped and rethrown; the transaction is not rolled back here, so ending
      ' it stays with the caller.
      Throw New ApplicationException("clsDbSalesShift.Insert: Error inserting record to table ""SalesShift"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

End Class
