' Provides static routines that insert and update rows of the SQL Server [Group] table, whose
' columns are GroupID, GroupName and GroupActive. Most operations come in three overload families:
' one that opens and closes its own connection from Connection.RalbetoConnectionString, one that
' runs on an open connection the caller supplies, and one that also enlists the caller's
' transaction. Inserts either let the server generate GroupID and read it back with SELECT
' @@Identity on the same connection, or write an explicit GroupID. Values come either from scalar
' arguments or from a clsRalbetoDrGroup row indexed by the field-name constants. Every method
' rethrows thread aborts unchanged and wraps any other failure in an ApplicationException whose
' message is prefixed with the class and method name.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbGroup

  ''' <summary>
  ''' Column names paired with their SqlDbType; the row-based overloads index drRow by these names,
  ''' so a renamed column must be changed here and in the SQL text together.
  ''' </summary>
  Public Const FieldNameGroupID As String = "GroupID"
  Public Const FieldTypeGroupID As SqlDbType = SqlDbType.Int
  Public Const FieldNameGroupName As String = "GroupName"
  Public Const FieldTypeGroupName As SqlDbType = SqlDbType.VarChar
  Public Const FieldNameGroupActive As String = "GroupActive"
  Public Const FieldTypeGroupActive As SqlDbType = SqlDbType.Bit


  ''' <summary>
  ''' Inserts a row and lets the server assign GroupID, which is returned to the caller; the
  ''' connection is opened and closed inside the method.
  ''' </summary>
  Friend Shared Function Insert( _
    ByVal strGroupName As String, _
    ByVal blnGroupActive As Boolean _
    ) As Integer

    Try
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      ' The connection is local to the call, so the INSERT and the identity query below must both
      ' run inside this Using block to share one session.
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)

          ' The timeout is in seconds; every command in this class uses the same 15-second limit.
          scCommand.CommandTimeout = 15

          scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = strGroupName
          scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = blnGroupActive

          scCommand.ExecuteNonQuery()

        End Using

        ' @@Identity is scoped to the session, so this query only sees the new GroupID because it
        ' runs on the same open connection as the INSERT above; on a fresh connection it would
        ' return NULL.
        Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)

          scCommand.CommandTimeout = 15

          ' @@Identity comes back as a numeric value, and CType narrows it to Integer; a NULL
          ' result arrives as DBNull, fails the cast, and surfaces as the ApplicationException
          ' below.
          Insert = CType(scCommand.ExecuteScalar, Integer)

        End Using

        ' Close is explicit here, but the enclosing Using would also close the connection on any
        ' exception path.
        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' A thread abort is rethrown as-is, so it is not hidden inside an ApplicationException; any
      ' other exception falls through to the general handler.
      Throw

    Catch ex As Exception
      ' The original exception is kept as InnerException, so callers can still inspect
      ' SqlException details such as the error number.
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Insert: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Function

  ''' <summary>
  ''' Inserts a row with a caller-chosen GroupID. IDENTITY_INSERT is switched on and off within the
  ''' same batch, because SQL Server rejects explicit values for an identity column otherwise.
  ''' </summary>
  Friend Shared Sub Insert( _
    ByVal intGroupID As Integer, _
    ByVal strGroupName As String, _
    ByVal blnGroupActive As Boolean _
    )

    Try
      ' The ON, the INSERT and the OFF run as one command on one session, so the setting is active
      ' only for this statement's connection.
      Dim strSQL As String = _
        "SET IDENTITY_INSERT [Group] ON; INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupID], " & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupID, " & _
          "@GroupName, " & _
          "@GroupActive" & _
          "); SET IDENTITY_INSERT [Group] OFF"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)

          scCommand.CommandTimeout = 15

          scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
          scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = strGroupName
          scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = blnGroupActive

          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Insert: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Same flow as the scalar auto-key Insert, but reads GroupName and GroupActive from the row and
  ''' writes the generated GroupID back into that row instead of returning it.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys( _
    ByVal drRow As clsRalbetoDrGroup _
    )

    Try
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)

          scCommand.CommandTimeout = 15

          ' Values are taken from the row through its indexer using the field-name constants, so
          ' the row must expose columns with exactly these names.
          scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = drRow(FieldNameGroupName)
          scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = drRow(FieldNameGroupActive)

          scCommand.ExecuteNonQuery()

        End Using

        Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)

          scCommand.CommandTimeout = 15

          ' The raw scalar from ExecuteScalar is stored without an explicit cast; any conversion
          ' to the column's type is left to the row's indexer.
          drRow(FieldNameGroupID) = scCommand.ExecuteScalar

        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.InsertAutoKeys: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Writes the row's own GroupID along with the other fields, wrapping the INSERT in
  ''' IDENTITY_INSERT ON/OFF as the scalar manual-key overload does.
  ''' </summary>
  Friend Shared Sub InsertManualKeys( _
    ByVal drRow As clsRalbetoDrGroup _
    )

    Try
      Dim strSQL As String = _
        "SET IDENTITY_INSERT [Group] ON; INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupID], " & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupID, " & _
          "@GroupName, " & _
          "@GroupActive" & _
          "); SET IDENTITY_INSERT [Group] OFF"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)

          scCommand.CommandTimeout = 15

          ' The key is read from the row, so the caller must have filled GroupID before this call.
          scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID)
          scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = drRow(FieldNameGroupName)
          scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = drRow(FieldNameGroupActive)

          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Insert: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Caller-owned connection variant: the connection must already be open, and it is neither opened
  ''' nor closed here, so its lifetime stays with the caller.
  ''' </summary>
  Friend Shared Function Insert( _
    ByVal scConnection As SqlConnection, _
    ByVal strGroupName As String, _
    ByVal blnGroupActive As Boolean _
    ) As Integer

    Try
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      ' No transaction is passed; if the caller has begun a transaction on this connection,
      ' SqlClient refuses to run the command, and the transaction overloads must be used instead.
      Using scCommand As New SqlCommand(strSQL, scConnection)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = strGroupName
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = blnGroupActive

        scCommand.ExecuteNonQuery()

      End Using

      ' Both commands use the caller's connection, so the identity query sees the value generated
      ' by the INSERT just before it on that session.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)

        scCommand.CommandTimeout = 15

        Insert = CType(scCommand.ExecuteScalar, Integer)

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Insert: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Function

  ''' <summary>
  ''' Writes an explicit GroupID on the caller's connection. The SQL text sets no IDENTITY_INSERT,
  ''' so the insert succeeds only if the session already permits explicit values for this column.
  ''' </summary>
  Friend Shared Sub Insert( _
    ByVal scConnection As SqlConnection, _
    ByVal intGroupID As Integer, _
    ByVal strGroupName As String, _
    ByVal blnGroupActive As Boolean _
    )

    Try
      ' Same column list as the self-connecting manual-key insert, but without the SET
      ' IDENTITY_INSERT statements around it.
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupID], " & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupID, " & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      Using scCommand As New SqlCommand(strSQL, scConnection)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = strGroupName
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = blnGroupActive

        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Insert: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Caller-connection form of InsertAutoKeys: inserts from the row and stores the server-generated
  ''' GroupID back into drRow(GroupID).
  ''' </summary>
  Friend Shared Sub InsertAutoKeys( _
    ByVal scConnection As SqlConnection, _
    ByVal drRow As clsRalbetoDrGroup _
    )

    Try
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      ' The caller's connection must be open; the method leaves it open afterward.
      Using scCommand As New SqlCommand(strSQL, scConnection)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = drRow(FieldNameGroupName)
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = drRow(FieldNameGroupActive)

        scCommand.ExecuteNonQuery()

      End Using

      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection)

        scCommand.CommandTimeout = 15

        ' Runs on the same connection as the INSERT above, which is what lets @@Identity return
        ' this row's key.
        drRow(FieldNameGroupID) = scCommand.ExecuteScalar

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.InsertAutoKeys: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Caller-connection form of InsertManualKeys; the GroupID comes from the row and, as in the
  ''' scalar overload, no IDENTITY_INSERT is set by this SQL.
  ''' </summary>
  Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlConnection, _
    ByVal drRow As clsRalbetoDrGroup _
    )

    Try
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupID], " & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupID, " & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      Using scCommand As New SqlCommand(strSQL, scConnection)

        scCommand.CommandTimeout = 15

        ' All three values come from the row, including the key, which must already be set.
        scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID)
        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = drRow(FieldNameGroupName)
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = drRow(FieldNameGroupActive)

        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Insert: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Transaction-aware auto-key insert: both the INSERT and the identity query are enlisted in
  ''' stTransaction, so the new row and its returned key are visible only inside that transaction
  ''' until the caller commits.
  ''' </summary>
  Friend Shared Function Insert( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal strGroupName As String, _
    ByVal blnGroupActive As Boolean _
    ) As Integer

    Try
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      ' The transaction must belong to scConnection; SqlClient rejects a command whose transaction
      ' is tied to a different connection.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = strGroupName
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = blnGroupActive

        scCommand.ExecuteNonQuery()

      End Using

      ' Enlisted in the same transaction as the INSERT; without it, SqlClient would refuse to run
      ' this query while the transaction is pending on the connection.
      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

        scCommand.CommandTimeout = 15

        ' The value is returned even though the caller may later roll back, in which case the key
        ' no longer refers to any row.
        Insert = CType(scCommand.ExecuteScalar, Integer)

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Insert: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Function

  ''' <summary>
  ''' Transaction-aware insert with an explicit GroupID; as with the other caller-connection
  ''' manual-key overloads, no IDENTITY_INSERT is set here.
  ''' </summary>
  Friend Shared Sub Insert( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intGroupID As Integer, _
    ByVal strGroupName As String, _
    ByVal blnGroupActive As Boolean _
    )

    Try
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupID], " & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupID, " & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      ' Both the connection and the transaction are supplied by the caller; committing or rolling
      ' back stays with the caller.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = strGroupName
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = blnGroupActive

        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Insert: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Transaction-aware form of InsertAutoKeys: the generated GroupID is written into drRow, even if
  ''' the transaction is later rolled back.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal drRow As clsRalbetoDrGroup _
    )

    Try
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      ' The INSERT and the identity query below must share both the connection and the transaction
      ' for @@Identity to report this insert.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = drRow(FieldNameGroupName)
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = drRow(FieldNameGroupActive)

        scCommand.ExecuteNonQuery()

      End Using

      Using scCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)

        scCommand.CommandTimeout = 15

        ' Assigns the scalar from ExecuteScalar directly, so the row receives @@Identity's numeric
        ' value and the indexer handles any conversion.
        drRow(FieldNameGroupID) = scCommand.ExecuteScalar

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.InsertAutoKeys: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Transaction-aware insert of a row whose GroupID is already filled; the row supplies all three
  ''' column values.
  ''' </summary>
  Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal drRow As clsRalbetoDrGroup _
    )

    Try
      Dim strSQL As String = _
        "INSERT " & _
          "INTO [Group] " & _
          "(" & _
          "[GroupID], " & _
          "[GroupName], " & _
          "[GroupActive]" & _
          ") " & _
          "VALUES " & _
          "(" & _
          "@GroupID, " & _
          "@GroupName, " & _
          "@GroupActive" & _
          ")"
      ' The command is enlisted in the caller's transaction, so the insert becomes permanent only
      ' when the caller commits.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID)
        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = drRow(FieldNameGroupName)
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = drRow(FieldNameGroupActive)

        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Insert: " & _
        "Error inserting record to table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Overwrites GroupName and GroupActive for the row with the given GroupID, using its own
  ''' short-lived connection. GroupID itself is only matched, never changed.
  ''' </summary>
  Friend Shared Sub Update( _
    ByVal intGroupID As Integer, _
    ByVal strGroupName As String, _
    ByVal blnGroupActive As Boolean _
    )

    Try
      Dim strSQL As String = _
        "UPDATE [Group] " & _
          "SET " & _
          "[GroupName] = @GroupName, " & _
          "[GroupActive] = @GroupActive " & _
          "WHERE [GroupID] = @GroupID"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)

          scCommand.CommandTimeout = 15

          scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
          scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = strGroupName
          scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = blnGroupActive

          ' The affected-row count is discarded, so an ID that matches no row changes nothing and
          ' raises no error.
          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Update: " & _
        "Error updating record in table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Same update, but the key and the new values all come from the row through the field-name
  ''' constants.
  ''' </summary>
  Friend Shared Sub Update( _
    ByVal drRow As clsRalbetoDrGroup _
    )

    Try
      Dim strSQL As String = _
        "UPDATE [Group] " & _
          "SET " & _
          "[GroupName] = @GroupName, " & _
          "[GroupActive] = @GroupActive " & _
          "WHERE [GroupID] = @GroupID"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)

          scCommand.CommandTimeout = 15

          ' The WHERE clause matches on the row's current GroupID value, so changing that field in
          ' the row first would target a different database row.
          scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID)
          scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = drRow(FieldNameGroupName)
          scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = drRow(FieldNameGroupActive)

          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Update: " & _
        "Error updating record in table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Partial update: only the columns named by the supplied parameters are set. Each parameter
  ''' name, minus its leading '@', is taken as the column name.
  ''' </summary>
  Friend Shared Sub Update( _
    ByVal intGroupID As Integer, _
    ByVal ParamArray aspParams() As SqlParameter _
    )

    ' Collects one "[Column] = @Column" fragment per parameter, in the order the parameters were
    ' passed.
    Dim lstrFields As New Generic.List(Of String)

    Try
      'make sure the parameter list is valid
      For Each spParam As SqlParameter In aspParams
        ' The check runs inside the Try, so this ApplicationException is caught by the general
        ' handler below and wrapped again with the Update prefix.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException _
          ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' TrimStart removes every leading '@', so "@GroupName" becomes "[GroupName] = @GroupName",
        ' and "@@X" would become "[X] = @@X".
        lstrFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
      Next

      ' With parameters @GroupName and @GroupActive this yields "UPDATE [Group] SET [GroupName] =
      ' @GroupName, [GroupActive] = @GroupActive WHERE [GroupID] = @GroupID". With no parameters
      ' the SET list is empty, the server rejects the statement, and the error surfaces as an
      ' ApplicationException.
      Dim strSQL As String = _
        "UPDATE [Group] " & _
          "SET " & String.Join(", ", lstrFields.ToArray) & " " & _
          "WHERE [GroupID] = @GroupID"
      Using scConnection As New SqlConnection(Connection.RalbetoConnectionString)
        scConnection.Open()

        Using scCommand As New SqlCommand(strSQL, scConnection)

          scCommand.CommandTimeout = 15

          ' @GroupID is added here, so callers must not pass their own @GroupID parameter, or the
          ' collection would hold the same name twice.
          scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID

          ' The caller's SqlParameter objects are attached directly, and a SqlParameter can belong
          ' to only one command's collection at a time, so the same instances cannot be passed to
          ' another command while this one holds them.
          scCommand.Parameters.AddRange(aspParams)

          scCommand.ExecuteNonQuery()

        End Using

        scConnection.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Update: " & _
        "Error updating record in table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Caller-connection form of the scalar Update; the connection must be open and is left open.
  ''' </summary>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal intGroupID As Integer, _
    ByVal strGroupName As String, _
    ByVal blnGroupActive As Boolean _
    )

    Try
      Dim strSQL As String = _
        "UPDATE [Group] " & _
          "SET " & _
          "[GroupName] = @GroupName, " & _
          "[GroupActive] = @GroupActive " & _
          "WHERE [GroupID] = @GroupID"
      ' No transaction is attached, so this overload cannot be used while the caller has a
      ' transaction pending on the connection.
      Using scCommand As New SqlCommand(strSQL, scConnection)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = strGroupName
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = blnGroupActive

        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Update: " & _
        "Error updating record in table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Caller-connection form of the row-based Update: the row supplies the key for the WHERE clause
  ''' and the new column values.
  ''' </summary>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal drRow As clsRalbetoDrGroup _
    )

    Try
      Dim strSQL As String = _
        "UPDATE [Group] " & _
          "SET " & _
          "[GroupName] = @GroupName, " & _
          "[GroupActive] = @GroupActive " & _
          "WHERE [GroupID] = @GroupID"
      Using scCommand As New SqlCommand(strSQL, scConnection)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = drRow(FieldNameGroupID)
        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = drRow(FieldNameGroupName)
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = drRow(FieldNameGroupActive)

        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Update: " & _
        "Error updating record in table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Caller-connection form of the partial Update; it builds the SET list from the parameter names
  ''' in the same way as the self-connecting overload.
  ''' </summary>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal intGroupID As Integer, _
    ByVal ParamArray aspParams() As SqlParameter _
    )

    Dim lstrFields As New Generic.List(Of String)

    Try
      'make sure the parameter list is valid
      For Each spParam As SqlParameter In aspParams
        ' As in the other partial Update, this exception is rewrapped by the outer handler, so
        ' callers see it nested inside a second ApplicationException.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException _
          ("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If

        ' Each parameter contributes one assignment, so passing @GroupActive alone updates only
        ' that column and leaves GroupName unchanged.
        lstrFields.Add("[" & spParam.ParameterName.TrimStart(New Char() {CType("@", Char)}) & "] = " & spParam.ParameterName)
      Next

      Dim strSQL As String = _
        "UPDATE [Group] " & _
          "SET " & String.Join(", ", lstrFields.ToArray) & " " & _
          "WHERE [GroupID] = @GroupID"
      Using scCommand As New SqlCommand(strSQL, scConnection)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID

        ' The parameters are added after @GroupID, but SqlClient binds them by name, so their
        ' order in the collection does not matter.
        scCommand.Parameters.AddRange(aspParams)

        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Update: " & _
        "Error updating record in table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub

  ''' <summary>
  ''' Transaction-aware scalar Update; the change stays uncommitted until the caller commits
  ''' stTransaction on scConnection.
  ''' </summary>
  Friend Shared Sub Update( _
    ByVal scConnection As SqlConnection, _
    ByVal stTransaction As SqlTransaction, _
    ByVal intGroupID As Integer, _
    ByVal strGroupName As String, _
    ByVal blnGroupActive As Boolean _
    )

    Try
      Dim strSQL As String = _
        "UPDATE [Group] " & _
          "SET " & _
          "[GroupName] = @GroupName, " & _
          "[GroupActive] = @GroupActive " & _
          "WHERE [GroupID] = @GroupID"
      ' The transaction must belong to scConnection. The connection and transaction stay open
      ' afterward, so further commands can join the same unit of work.
      Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)

        scCommand.CommandTimeout = 15

        scCommand.Parameters.Add("@GroupID", SqlDbType.Int).Value = intGroupID
        scCommand.Parameters.Add("@GroupName", SqlDbType.VarChar).Value = strGroupName
        scCommand.Parameters.Add("@GroupActive", SqlDbType.Bit).Value = blnGroupActive

        scCommand.ExecuteNonQuery()

      End Using

    Catch ex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException( _
        "clsRalbetoDbGroup.Update: " & _
        "Error updating record in table ""Group"": " & _
        ex.Message, _
        ex _
        )
    End Try
  End Sub


End Class
