' Inserts and updates rows of the SystemIssuesState table through shared methods that send
' parameterised SQL with SqlClient. Each operation comes in three forms: one opens and closes its
' own connection from Connection.PcsConnectionString, one runs on an open connection the caller
' supplies, and one also enlists the caller's transaction. Auto-key inserts leave out the ID
' column and read the new key back with SELECT @@Identity on the same connection, then return it
' or write it into the row. Manual-key inserts send an explicit ID. Failures reach the caller as
' ApplicationException with the original exception as InnerException; ThreadAbortException passes
' through unchanged.
Option Explicit On 
Option Strict On
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSystemIssuesState  ' DbSystemIssuesState Table Wrapper Class  

#Region " Field  Definitions "

  ''' <summary> Field name for Table [SystemIssuesState] Field [fldSystemIssuesStateID].</summary>
  Public Const FieldNamefldSystemIssuesStateID As String = "fldSystemIssuesStateID"
  ''' <summary>
  ''' Each FieldType constant matches the SqlDbType that the methods below give the column's
  ''' parameter, so keep the two in step if a column type changes.
  ''' </summary>
  Public Const FieldTypefldSystemIssuesStateID As SqlDbType = SqlDbType.BigInt

  ''' <summary> Field name for Table [SystemIssuesState] Field [fldSystemIssuesStateDescription].</summary>
  Public Const FieldNamefldSystemIssuesStateDescription As String = "fldSystemIssuesStateDescription"
  ''' <summary>
  ''' VarChar is used for the description, so the column takes non-Unicode text.
  ''' </summary>
  Public Const FieldTypefldSystemIssuesStateDescription As SqlDbType = SqlDbType.VarChar

  ''' <summary> Field name for Table [SystemIssuesState] Field [fldSystemIssuesStateActive].</summary>
  Public Const FieldNamefldSystemIssuesStateActive As String = "fldSystemIssuesStateActive"
  ''' <summary>
  ''' Bit column; a Boolean True is sent as 1 and False as 0.
  ''' </summary>
  Public Const FieldTypefldSystemIssuesStateActive As SqlDbType = SqlDbType.Bit

#End Region ' Field  Definitions

#Region " Insert "

  '  With Auto Increment, With Post-retrieval
  Friend Shared Overloads Function Insert(ByVal strfldSystemIssuesStateDescription As String, ByVal blnfldSystemIssuesStateActive As Boolean) As Long
    ' Adds one row with a server-generated key and returns that key. Example: if the table's
    ' identity is at 41, this inserts the row and returns 42.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Connection
      Using scConn As New SqlConnection(Connection.PcsConnectionString)
        ' The connection is opened before either command runs, and the Using block disposes it
        ' even when a command throws.
        scConn.Open()

        'Create Command
        Using scCmd As New SqlCommand(strSQL, scConn)
          ' The 30-second limit applies to each command on its own, so the insert and the identity
          ' read can each take up to 30 seconds.
          scCmd.CommandTimeout = 30

          'Populate Parameters
          scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = strfldSystemIssuesStateDescription
          ' Only description and active are sent; the ID column is left for the server to fill.
          scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = blnfldSystemIssuesStateActive

          'Execute Command
          scCmd.ExecuteNonQuery()

        End Using ' Command

        ' @@Identity is read on the same open connection right after the insert, because its value
        ' belongs to that session and a new connection would not see the key just generated.
        Using scCmd As New SqlCommand("SELECT @@Identity", scConn)
          scCmd.CommandTimeout = 30

          ' @@Identity comes back as a numeric value, and CLng turns it into a Long. If the
          ' session has generated no identity, the scalar is DBNull, CLng fails, and the failure
          ' is wrapped by the general Catch below.
          Insert = CLng(scCmd.ExecuteScalar())

        End Using ' Command

        ' The Using block would close the connection anyway, so this only releases it a little
        ' earlier on the normal path.
        scConn.Close()
      End Using ' Connection
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown as they are, so they are not turned into ApplicationException
      ' by the handler below.
      Throw

    Catch ex As Exception
      ' Every other failure (connection, SQL, conversion) is wrapped with the method name and
      ' table. Callers that need the SqlException details read InnerException.
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.Insert: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Function

  ' Without Auto Increment, Without Post-retrieval
  Friend Shared Overloads Sub Insert( _
   ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesStateDescription As String, ByVal blnfldSystemIssuesStateActive As Boolean)
    ' Inserts a row with a key the caller chooses. The command text turns IDENTITY_INSERT on,
    ' inserts and turns it off again in a single batch on this connection. SQL Server allows that
    ' setting on only one table per session at a time.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "SET IDENTITY_INSERT [SystemIssuesState] ON; INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateID]" _
       & ", [fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateID" _
       & ", @fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & "); SET IDENTITY_INSERT [SystemIssuesState] OFF"

      'Create Connection
      Using scConn As New SqlConnection(Connection.PcsConnectionString)
        scConn.Open()

        'Create Command
        Using scCmd As New SqlCommand(strSQL, scConn)
          scCmd.CommandTimeout = 30

          'Populate Parameters
          scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
          ' Unlike the auto-key forms, the caller's ID is sent as the third parameter, typed
          ' BigInt to match FieldTypefldSystemIssuesStateID.
          scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = strfldSystemIssuesStateDescription
          ' Parameter order does not matter here; SqlClient matches parameters to the statement by
          ' name.
          scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = blnfldSystemIssuesStateActive

          'Execute Command
          scCmd.ExecuteNonQuery()

        End Using ' Command

        scConn.Close()
      End Using ' Connection
    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.Insert: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  '  With Auto Increment, With Post-retrieval
  Friend Shared Overloads Sub InsertAutoKeys(ByVal drRow As clsDbSystemIssuesState.clsDrSystemIssuesState)
    ' Same insert as the auto-key Insert function, but the values come from a typed row looked up
    ' by the FieldName constants, and the new key is written back into that row instead of being
    ' returned.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Connection
      Using scConn As New SqlConnection(Connection.PcsConnectionString)
        ' Opened and closed inside this call, like the other overloads without a connection
        ' argument.
        scConn.Open()

        'Create Command
        Using scCmd As New SqlCommand(strSQL, scConn)
          scCmd.CommandTimeout = 30

          'Populate Parameters
          scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesStateDescription)
          ' The row's active value is passed on as stored, with no conversion to Boolean here.
          scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = drRow(FieldNamefldSystemIssuesStateActive)

          'Execute Command
          scCmd.ExecuteNonQuery()

        End Using ' Command

        ' The identity is read on the same connection as the insert, for the same session reason
        ' as in Insert.
        Using scCmd As New SqlCommand("SELECT @@Identity", scConn)
          scCmd.CommandTimeout = 30

          ' The scalar is stored into the row's ID column as returned, without the CLng used by
          ' Insert, so after the call the row holds the server-assigned key.
          drRow(FieldNamefldSystemIssuesStateID) = scCmd.ExecuteScalar()

        End Using ' Command

        ' Closed explicitly before the Using block disposes it.
        scConn.Close()
      End Using ' Connection
    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.InsertAutoKeys: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  ' Without Auto Increment, Without Post-retrieval
  Friend Shared Overloads Sub InsertManualKeys(ByVal drRow As clsDbSystemIssuesState.clsDrSystemIssuesState)
    ' Manual-key insert from a row: the row's ID value must already be set, because it is sent as
    ' the explicit key inside the same IDENTITY_INSERT on/off batch.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "SET IDENTITY_INSERT [SystemIssuesState] ON; INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateID]" _
       & ", [fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateID" _
       & ", @fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & "); SET IDENTITY_INSERT [SystemIssuesState] OFF"

      'Create Connection
      Using scConn As New SqlConnection(Connection.PcsConnectionString)
        ' Own connection, so the IDENTITY_INSERT setting is turned on and off within this one
        ' session.
        scConn.Open()

        'Create Command
        Using scCmd As New SqlCommand(strSQL, scConn)
          scCmd.CommandTimeout = 30

          'Populate Parameters
          scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
          ' Description and active come from the row by field-name constant, just as in
          ' InsertAutoKeys.
          scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesStateDescription)
          ' The same three parameters as the Insert overload with an explicit ID.
          scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = drRow(FieldNamefldSystemIssuesStateActive)

          'Execute Command
          scCmd.ExecuteNonQuery()

        End Using ' Command

        ' Closed before disposal, as in the other self-connected methods.
        scConn.Close()
      End Using ' Connection
    Catch ex As System.Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.Insert: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  '  With Auto Increment, With Post-retrieval
  Friend Shared Overloads Function Insert(ByVal scConnection As SqlConnection, ByVal strfldSystemIssuesStateDescription As String, ByVal blnfldSystemIssuesStateActive As Boolean) As Long
    ' The caller owns this connection. It must already be open, and it is neither opened, closed
    ' nor disposed here, so the caller can run several operations on one session.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Command
      Using scCmd As New SqlCommand(strSQL, scConnection)
        ' Only the commands are disposed in this overload; the connection stays open for the
        ' caller.
        scCmd.CommandTimeout = 30

        'Populate Parameters
        scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = strfldSystemIssuesStateDescription
        ' Same two parameters as the self-connected auto-key insert.
        scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = blnfldSystemIssuesStateActive

        'Execute Command
        scCmd.ExecuteNonQuery()

      End Using ' Command

      ' Reads the identity on the caller's connection, so the value is the last identity generated
      ' in that session, which normally is the insert just run.
      Using scCmd As New SqlCommand("SELECT @@Identity", scConnection)
        scCmd.CommandTimeout = 30

        ' Converted to Long as in the self-connected overload; a DBNull result fails here and is
        ' wrapped.
        Insert = CLng(scCmd.ExecuteScalar())

      End Using ' Command
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts pass through unwrapped, as everywhere in this class.
      Throw

    Catch ex As Exception
      ' The connection is left open after a failure too; closing it is up to the caller.
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.Insert: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Function

  ' Without Auto Increment, Without Post-retrieval
  Friend Shared Overloads Sub Insert(ByVal scConnection As SqlConnection, _
   ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesStateDescription As String, ByVal blnfldSystemIssuesStateActive As Boolean)
    ' Explicit-key insert on the caller's connection. This command text carries no IDENTITY_INSERT
    ' switch, so whatever identity setting an explicit key needs must already be in force on that
    ' session.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateID]" _
       & ", [fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateID" _
       & ", @fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Command
      Using scCmd As New SqlCommand(strSQL, scConnection)
        ' Each command keeps its own 30-second limit.
        scCmd.CommandTimeout = 30

        'Populate Parameters
        scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
        ' The parameters are named and typed the same as in the self-connected explicit-key
        ' overload.
        scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = strfldSystemIssuesStateDescription
        ' The Boolean is sent as a Bit.
        scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = blnfldSystemIssuesStateActive

        'Execute Command
        scCmd.ExecuteNonQuery()

      End Using ' Command
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are not wrapped.
      Throw

    Catch ex As Exception
      ' Other failures are wrapped, and the connection stays with the caller.
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.Insert: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  '  With Auto Increment, With Post-retrieval
  Friend Shared Overloads Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbSystemIssuesState.clsDrSystemIssuesState)
    ' Row-based auto-key insert on the caller's open connection. The new key is written into the
    ' row's ID column.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Command
      Using scCmd As New SqlCommand(strSQL, scConnection)
        ' The command is created on the caller's connection and disposed at the end of its Using
        ' block.
        scCmd.CommandTimeout = 30

        'Populate Parameters
        scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesStateDescription)
        ' Values are read from the row by the FieldName constants, so the row must contain those
        ' columns.
        scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = drRow(FieldNamefldSystemIssuesStateActive)

        'Execute Command
        scCmd.ExecuteNonQuery()

      End Using ' Command

      ' The identity read runs on the same caller connection as the insert, right after it.
      Using scCmd As New SqlCommand("SELECT @@Identity", scConnection)
        scCmd.CommandTimeout = 30

        ' Stored without conversion, as in the self-connected InsertAutoKeys.
        drRow(FieldNamefldSystemIssuesStateID) = scCmd.ExecuteScalar()

      End Using ' Command
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown as they are.
      Throw

    Catch ex As Exception
      ' Error text names InsertAutoKeys, so wrapped failures can be traced to this family of
      ' methods.
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.InsertAutoKeys: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  ' Without Auto Increment, Without Post-retrieval
  Friend Shared Overloads Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbSystemIssuesState.clsDrSystemIssuesState)
    ' Row-based explicit-key insert on the caller's connection. As in the explicit-key overload
    ' with a connection argument, no IDENTITY_INSERT switch is sent.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateID]" _
       & ", [fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateID" _
       & ", @fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Command
      Using scCmd As New SqlCommand(strSQL, scConnection)
        ' The timeout matches the other commands in this class.
        scCmd.CommandTimeout = 30

        'Populate Parameters
        scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
        ' The row's ID is sent as BigInt together with its description and active values.
        scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesStateDescription)
        ' Active is read from the row without conversion.
        scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = drRow(FieldNamefldSystemIssuesStateActive)

        'Execute Command
        scCmd.ExecuteNonQuery()

      End Using ' Command
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts pass through.
      Throw

    Catch ex As Exception
      ' Failures are wrapped; the caller still owns the open connection.
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.Insert: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  '  With Auto Increment, With Post-retrieval
  Friend Shared Overloads Function Insert(ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, ByVal strfldSystemIssuesStateDescription As String, ByVal blnfldSystemIssuesStateActive As Boolean) As Long
    ' Auto-key insert inside the caller's transaction. SqlClient requires a command on a
    ' connection with a pending local transaction to carry that transaction, so both commands
    ' below are given it. Commit and rollback are left to the caller.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Command
      Using scCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        ' The insert becomes visible to other sessions only when the caller commits.
        scCmd.CommandTimeout = 30

        'Populate Parameters
        scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = strfldSystemIssuesStateDescription
        ' Same parameters as the other auto-key inserts.
        scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = blnfldSystemIssuesStateActive

        'Execute Command
        scCmd.ExecuteNonQuery()

      End Using ' Command

      ' The identity read also has to be enlisted in the transaction, or SqlClient refuses to run
      ' it on this connection.
      Using scCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scCmd.CommandTimeout = 30

        ' If the caller later rolls back, the returned key no longer matches any stored row.
        Insert = CLng(scCmd.ExecuteScalar())

      End Using ' Command
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown unchanged.
      Throw

    Catch ex As Exception
      ' The transaction is not rolled back here; the caller must do that after catching this
      ' exception.
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.Insert: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Function

  ' Without Auto Increment, Without Post-retrieval
  Friend Shared Overloads Sub Insert(ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesStateDescription As String, ByVal blnfldSystemIssuesStateActive As Boolean)
    ' Explicit-key insert inside the caller's transaction, again without an IDENTITY_INSERT
    ' switch.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateID]" _
       & ", [fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateID" _
       & ", @fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Command
      Using scCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        ' The command is enlisted in the transaction at construction.
        scCmd.CommandTimeout = 30

        'Populate Parameters
        scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
        ' The explicit ID comes from the Long argument.
        scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = strfldSystemIssuesStateDescription
        ' Same Bit conversion as the other overloads.
        scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = blnfldSystemIssuesStateActive

        'Execute Command
        scCmd.ExecuteNonQuery()

      End Using ' Command
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts pass through.
      Throw

    Catch ex As Exception
      ' Wrapped failures leave the transaction open for the caller to roll back.
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.Insert: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  '  With Auto Increment, With Post-retrieval
  Friend Shared Overloads Sub InsertAutoKeys(ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbSystemIssuesState.clsDrSystemIssuesState)
    ' Row-based auto-key insert within the caller's transaction. The generated key is written into
    ' the row.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Command
      Using scCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Same timeout as every other command in this class.
        scCmd.CommandTimeout = 30

        'Populate Parameters
        scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesStateDescription)
        ' Values come from the row.
        scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = drRow(FieldNamefldSystemIssuesStateActive)

        'Execute Command
        scCmd.ExecuteNonQuery()

      End Using ' Command

      ' Enlisted in the same transaction as the insert, so the identity belongs to this session.
      Using scCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
        scCmd.CommandTimeout = 30

        ' The row receives the key even though the transaction may still be rolled back later.
        drRow(FieldNamefldSystemIssuesStateID) = scCmd.ExecuteScalar()

      End Using ' Command
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown.
      Throw

    Catch ex As Exception
      ' The transaction is left for the caller to resolve.
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.InsertAutoKeys: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  ' Without Auto Increment, Without Post-retrieval
  Friend Shared Overloads Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
   ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbSystemIssuesState.clsDrSystemIssuesState)
    ' Row-based explicit-key insert within the caller's transaction; the row's ID must already be
    ' set.
    Try
      'Create Insert Statement with Parameters
      Dim strSQL As String = "INSERT INTO [SystemIssuesState] (" _
       & "[fldSystemIssuesStateID]" _
       & ", [fldSystemIssuesStateDescription]" _
       & ", [fldSystemIssuesStateActive]" _
       & ") VALUES (" _
       & "@fldSystemIssuesStateID" _
       & ", @fldSystemIssuesStateDescription" _
       & ", @fldSystemIssuesStateActive" _
       & ")"

      'Create Command
      Using scCmd As New SqlCommand(strSQL, scConnection, stTransaction)
        ' The command is enlisted in the caller's transaction.
        scCmd.CommandTimeout = 30

        'Populate Parameters
        scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
        ' The description is read from the row by its field-name constant.
        scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesStateDescription)
        ' Active is read from the row.
        scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = drRow(FieldNamefldSystemIssuesStateActive)

        'Execute Command
        scCmd.ExecuteNonQuery()

      End Using ' Command
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts pass through.
      Throw

    Catch ex As Exception
      ' Failures are wrapped, and the transaction is left with the caller.
      Throw New System.ApplicationException( _
        "clsDbSystemIssuesState.Insert: Error inserting record to table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

#End Region ' Insert 

#Region " Update "

  ' Update Method using Individual Fields
  Friend Shared Sub Update( _
   ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesStateDescription As String, ByVal blnfldSystemIssuesStateActive As Boolean)
    ' Overwrites description and active for the row whose ID matches. The affected-row count from
    ' ExecuteNonQuery is discarded, so an ID with no matching row changes nothing and raises no
    ' error.
    Try
      'Create Update Statement for Record(s) with Parameters
      Dim strSQL As String = "UPDATE [SystemIssuesState] SET " _
       & "[fldSystemIssuesStateDescription] = @fldSystemIssuesStateDescription" _
       & ", [fldSystemIssuesStateActive] = @fldSystemIssuesStateActive" _
       & " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

      'Create Connection
      Using scConn As New SqlConnection(Connection.PcsConnectionString)
        ' Own connection, opened and closed within this call.
        scConn.Open()

        'Create Command
        Using scCmd As New SqlCommand(strSQL, scConn)
          ' The timeout matches the inserts.
          scCmd.CommandTimeout = 30

          'Populate Parameters
          scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
          ' Both non-key columns are always written, so a caller that wants to change only one
          ' must pass the current value of the other.
          scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = strfldSystemIssuesStateDescription
          ' Active is sent as a Bit.
          scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = blnfldSystemIssuesStateActive

          ' The number of rows affected is ignored.
          scCmd.ExecuteNonQuery()

        End Using ' Command

        ' Closed before the Using block disposes it.
        scConn.Close()
      End Using ' Connection
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are not wrapped.
      Throw

    Catch ex As Exception
      ' Other failures are wrapped with the Update method name.
      Throw New System.ApplicationException( _
       "clsDbSystemIssuesState.Update: Error updating record in table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  ' Update Method using DataRow
  Friend Shared Sub Update(ByVal drRow As clsDbSystemIssuesState.clsDrSystemIssuesState)
    ' Same update as the field-based overload, with the key and values taken from the row by
    ' field-name constant.
    Try
      'Create Update Statement for Record(s) with Parameters
      Dim strSQL As String = "UPDATE [SystemIssuesState] SET " _
       & "[fldSystemIssuesStateDescription] = @fldSystemIssuesStateDescription" _
       & ", [fldSystemIssuesStateActive] = @fldSystemIssuesStateActive" _
       & " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

      'Create Connection
      Using scConn As New SqlConnection(Connection.PcsConnectionString)
        ' The connection is opened for this call only.
        scConn.Open()

        'Create Command
        Using scCmd As New SqlCommand(strSQL, scConn)
          ' 30-second command limit.
          scCmd.CommandTimeout = 30

          'Populate Parameters
          scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldSystemIssuesStateID)
          ' The row's description is written over the stored one.
          scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldSystemIssuesStateDescription)
          ' The row's active value is written over the stored one.
          scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = drRow(FieldNamefldSystemIssuesStateActive)

          ' The result is not checked; a key with no match updates nothing.
          scCmd.ExecuteNonQuery()

        End Using ' Command

        ' Closed before disposal.
        scConn.Close()
      End Using ' Connection
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts pass through.
      Throw

    Catch ex As Exception
      ' Failures are wrapped.
      Throw New System.ApplicationException( _
       "clsDbSystemIssuesState.Update: Error updating record in table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  ' Update Method using SqlParameters
  Friend Shared Sub Update( _
   ByVal lngfldSystemIssuesStateID As Long, ByVal ParamArray aspParams() As SqlParameter)
    ' Holds one "[column] = @column" fragment for each parameter the caller supplies.
    Dim strUpdates As New List(Of String)
    ' Updates only the columns the caller names. Each parameter's name, minus its leading @, is
    ' taken as the column name.
    Try
      'Generate Field Updates using Parameters
      For Each spParam As SqlParameter In aspParams
        ' Checked inside the Try, so this error reaches the caller wrapped a second time by the
        ' Update handler below.
        If Not spParam.ParameterName.StartsWith("@") Then Throw New System.ApplicationException( _
         "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

        ' Example: a parameter named "@fldSystemIssuesStateActive" gives
        ' "[fldSystemIssuesStateActive] = @fldSystemIssuesStateActive"; two parameters are joined
        ' with ", ". With no parameters the SET list is empty, the SQL fails, and that failure is
        ' wrapped.
        strUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
      Next

      'Create Update Statement for Record(s) with Parameters
      Dim strSQL As String = "UPDATE [SystemIssuesState] SET " & String.Join(", ", strUpdates.ToArray) _
       & " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

      'Create Connection
      Using scConn As New SqlConnection(Connection.PcsConnectionString)
        ' The SQL text is built before the connection opens, so a bad parameter name fails without
        ' opening a connection.
        scConn.Open()

        'Create Command
        Using scCmd As New SqlCommand(strSQL, scConn)
          ' Same timeout as the other updates.
          scCmd.CommandTimeout = 30

          ' The key parameter is added here, so callers pass only the columns they want to change.
          scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
          ' The caller's SqlParameter objects are attached directly, so their types, sizes and
          ' values are sent as the caller set them.
          scCmd.Parameters.AddRange(aspParams)

          ' The affected-row count is discarded.
          scCmd.ExecuteNonQuery()

        End Using ' Command

        ' Closed before disposal.
        scConn.Close()
      End Using ' Connection
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown.
      Throw

    Catch ex As Exception
      ' Failures are wrapped.
      Throw New System.ApplicationException( _
       "clsDbSystemIssuesState.Update: Error updating record in table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

  ' Update Method using Individual Fields
  Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
   ByVal lngfldSystemIssuesStateID As Long, ByVal strfldSystemIssuesStateDescription As String, ByVal blnfldSystemIssuesStateActive As Boolean)
    ' Field-based update on the caller's open connection, which is neither opened nor closed here.
    Try
      'Create Update Statement for Record(s) with Parameters
      Dim strSQL As String = "UPDATE [SystemIssuesState] SET " _
       & "[fldSystemIssuesStateDescription] = @fldSystemIssuesStateDescription" _
       & ", [fldSystemIssuesStateActive] = @fldSystemIssuesStateActive" _
       & " WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"

      'Create Command
      Using scCmd As New SqlCommand(strSQL, scConnection)
        ' Only the command is disposed; the connection stays with the caller.
        scCmd.CommandTimeout = 30

        'Populate Parameters
        scCmd.Parameters.Add("@fldSystemIssuesStateID", SqlDbType.BigInt).Value = lngfldSystemIssuesStateID
        ' The description is written as given.
        scCmd.Parameters.Add("@fldSystemIssuesStateDescription", SqlDbType.VarChar).Value = strfldSystemIssuesStateDescription
        ' Active is sent as a Bit.
        scCmd.Parameters.Add("@fldSystemIssuesStateActive", SqlDbType.Bit).Value = blnfldSystemIssuesStateActive

        ' The affected-row count is ignored.
        scCmd.ExecuteNonQuery()

      End Using ' Command
    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts pass through.
      Throw

    Catch ex As Exception
      ' Failures are wrapped, and the connection stays open for the caller.
      Throw New System.ApplicationException( _
       "clsDbSystemIssuesState.Update: Error updating record in table ""SystemIssuesState"": " & ex.Message, ex)
    End Try
  End Sub

#End Region ' Update

End Class ' clsDbSystemIssuesState
