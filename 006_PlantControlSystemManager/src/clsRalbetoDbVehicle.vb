' Writes rows into the SQL Server [Vehicle] table with parameterised INSERT commands. The methods
' come in three families by connection source: a fresh connection opened and closed per call, a
' caller-owned open connection, or a caller-owned connection plus a transaction. Value overloads
' take one argument per column, while row overloads read the same columns from a
' clsRalbetoDrVehicle through the FieldName constants. Auto-key variants let the database assign
' VehicleID and read it back with SELECT @@Identity on the same connection, then return it or
' write it into the row; manual-key variants send VehicleID explicitly, which needs
' IDENTITY_INSERT on for the session. Every method lets ThreadAbortException through unchanged and
' wraps any other failure in an ApplicationException that keeps the original as its inner
' exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbVehicle
  ' Table: Vehicle
  '  [VehicleID] int NOT NULL 
  '  [CarPlate] varchar(50) NOT NULL 
  '  [VehicleModel] varchar(50) NULL 
  '  [VehicleNote] varchar(200) NULL 
  '  [VehicleInactive] bit NOT NULL 
  '  [VehicleCapacity] int NULL 
  '  [Modified] bit NOT NULL 
  ' Primary Keys:
  '   [VehicleID] int


  Public Const FieldNameVehicleID As String = "VehicleID"
  ''' <summary>
  ''' Each FieldName constant serves both as the SQL column name and as the key the row-based
  ''' methods use to index drRow. The paired FieldType matches the SqlDbType given to that column's
  ''' parameter.
  ''' </summary>
  Public Const FieldTypeVehicleID As SqlDbType = SqlDbType.Int

  Public Const FieldNameCarPlate As String = "CarPlate"
  Public Const FieldTypeCarPlate As SqlDbType = SqlDbType.VarChar

  Public Const FieldNameVehicleModel As String = "VehicleModel"
  Public Const FieldTypeVehicleModel As SqlDbType = SqlDbType.VarChar

  Public Const FieldNameVehicleNote As String = "VehicleNote"
  Public Const FieldTypeVehicleNote As SqlDbType = SqlDbType.VarChar

  Public Const FieldNameVehicleInactive As String = "VehicleInactive"
  Public Const FieldTypeVehicleInactive As SqlDbType = SqlDbType.Bit

  Public Const FieldNameVehicleCapacity As String = "VehicleCapacity"
  Public Const FieldTypeVehicleCapacity As SqlDbType = SqlDbType.Int

  Public Const FieldNameModified As String = "Modified"
  Public Const FieldTypeModified As SqlDbType = SqlDbType.Bit


  ' insert methods
  ' insert methods with own connection
  Friend Shared Function Insert (ByVal strCarPlate As String, ByVal strVehicleModel As String, ByVal strVehicleNote As String, ByVal blnVehicleInactive As Boolean, ByVal intVehicleCapacity As Integer?, ByVal blnModified As Boolean) As Integer
    ' Own-connection auto-key insert. It runs the INSERT, then reads the generated key on the same
    ' connection before the Using block closes it, and returns that key as the function value.
    Try
      Dim strSql As String = "INSERT INTO [Vehicle] ([CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified)"
      ' Each call opens a private connection, so it cannot take part in a caller's transaction,
      ' and both commands share only this session. Using disposes the connection even when an
      ' exception skips the Close below.
      Using scConn As New SqlConnection (Connection.RalbetoConnectionString)
        scConn.Open
        Using sc As New SqlCommand (strSql, scConn)
          ' Each command may wait 15 seconds, half of SqlCommand's 30-second default. A longer
          ' wait raises a timeout SqlException, which the handler below wraps like any other
          ' failure.
          sc.CommandTimeout = 15
          sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = strCarPlate
          sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = strVehicleModel
          sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = strVehicleNote
          sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = blnVehicleInactive
          ' A Nothing capacity must become DBNull.Value, because a parameter whose Value is
          ' Nothing counts as not supplied and the command fails. For example, Nothing stores NULL
          ' in VehicleCapacity, while 12 stores 12.
          If intVehicleCapacity Is Nothing Then
            sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = System.DBNull.Value
          Else
            sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = intVehicleCapacity
          End If
          sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = blnModified
          sc.ExecuteNonQuery
        End Using
        ' @@Identity gives the last identity value generated in this session. The query therefore
        ' has to run on the same connection and after ExecuteNonQuery; a separate connection would
        ' not see the new key.
        Using sc As New SqlCommand ("SELECT @@Identity", scConn)
          sc.CommandTimeout = 15
          ' @@Identity comes back as a Decimal. For example, if the new row got VehicleID 42, CInt
          ' turns 42D into the Integer 42 that the function returns.
          Insert = CInt (sc.ExecuteScalar ())
        End Using
        scConn.Close
      End Using
    Catch ex As System.Threading.ThreadAbortException
      ' ThreadAbortException is rethrown as-is so that it never ends up inside the
      ' ApplicationException below.
      Throw
    Catch ex As Exception
      ' A failure such as a timeout or constraint violation surfaces with the method and table
      ' prefixed to the original message. The SqlException is kept as InnerException for callers
      ' that need its error number.
      Throw New ApplicationException ("clsRalbetoDbVehicle.Insert: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Function


  ''' <summary>
  ''' This inserts a caller-chosen VehicleID, with IDENTITY_INSERT switched on around the insert
  ''' as in InsertManualKeys. The duplicate-key rule of InsertManualKeys applies here as well.
  ''' </summary>
  Friend Shared Sub Insert (ByVal intVehicleID As Integer, ByVal strCarPlate As String, ByVal strVehicleModel As String, ByVal strVehicleNote As String, ByVal blnVehicleInactive As Boolean, ByVal intVehicleCapacity As Integer?, ByVal blnModified As Boolean)
    Try
      ' IDENTITY_INSERT is a per-session setting, and without it SQL Server rejects an explicit
      ' value for the identity column. Turning it on and off inside one batch on this private
      ' connection confines it to this single insert.
      Dim strSql As String = "SET IDENTITY_INSERT [Vehicle] ON; INSERT INTO [Vehicle] ([VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@VehicleID, @CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified); SET IDENTITY_INSERT [Vehicle] OFF"
      Using scConn As New SqlConnection (Connection.RalbetoConnectionString)
        scConn.Open
        Using sc As New SqlCommand (strSql, scConn)
          sc.CommandTimeout = 15
          ' The caller's key is sent as given, so no @@Identity read follows. A VehicleID already
          ' in the table breaks the primary key and arrives as the wrapped exception.
          sc.Parameters.Add ("@VehicleID", SqlDbType.Int).Value = intVehicleID
          sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = strCarPlate
          sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = strVehicleModel
          sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = strVehicleNote
          sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = blnVehicleInactive
          If intVehicleCapacity Is Nothing Then
            sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = System.DBNull.Value
          Else
            sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = intVehicleCapacity
          End If
          sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = blnModified
          sc.ExecuteNonQuery
        End Using
        scConn.Close
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.Insert: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based counterpart of the own-connection auto-key Insert. The six non-key columns are read
  ''' from drRow, and the key assigned by the database is written back into the row instead of being
  ''' returned.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys (drRow As clsRalbetoDrVehicle)
    Try
      Dim strSql As String = "INSERT INTO [Vehicle] ([CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified)"
      Using scConn As New SqlConnection (Connection.RalbetoConnectionString)
        scConn.Open
        Using sc As New SqlCommand (strSql, scConn)
          sc.CommandTimeout = 15
          ' Row values are sent exactly as the row holds them. A column held as DBNull.Value goes
          ' to the database as NULL, so capacity needs no Nothing branch here, unlike the value
          ' overloads.
          sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = drRow (FieldNameCarPlate)
          sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = drRow (FieldNameVehicleModel)
          sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = drRow (FieldNameVehicleNote)
          sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = drRow (FieldNameVehicleInactive)
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = drRow (FieldNameVehicleCapacity)
          sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = drRow (FieldNameModified)
          sc.ExecuteNonQuery
        End Using
        Using sc As New SqlCommand ("SELECT @@Identity", scConn)
          sc.CommandTimeout = 15
          ' The scalar goes into the row without the CInt that Insert applies. After the call, the
          ' caller finds the database-assigned VehicleID in drRow itself.
          drRow (FieldNameVehicleID) = sc.ExecuteScalar ()
        End Using
        scConn.Close
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.InsertAutoKeys: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Row-based counterpart of the own-connection manual-key Insert. It uses the same
  ''' IDENTITY_INSERT batch, with VehicleID taken from drRow instead of an argument.
  ''' </summary>
  Friend Shared Sub InsertManualKeys (drRow As clsRalbetoDrVehicle)
    Try
      Dim strSql As String = "SET IDENTITY_INSERT [Vehicle] ON; INSERT INTO [Vehicle] ([VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@VehicleID, @CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified); SET IDENTITY_INSERT [Vehicle] OFF"
      Using scConn As New SqlConnection (Connection.RalbetoConnectionString)
        scConn.Open
        Using sc As New SqlCommand (strSql, scConn)
          sc.CommandTimeout = 15
          ' VehicleID must already be set in the row before the call. A value already present in
          ' the table violates the primary key and the insert is rejected.
          sc.Parameters.Add ("@VehicleID", SqlDbType.Int).Value = drRow (FieldNameVehicleID)
          sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = drRow (FieldNameCarPlate)
          sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = drRow (FieldNameVehicleModel)
          sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = drRow (FieldNameVehicleNote)
          sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = drRow (FieldNameVehicleInactive)
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = drRow (FieldNameVehicleCapacity)
          sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = drRow (FieldNameModified)
          sc.ExecuteNonQuery
        End Using
        scConn.Close
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.Insert: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Sub


  ' insert methods with a shared connection
  Friend Shared Function Insert (scConnection As SqlConnection, ByVal strCarPlate As String, ByVal strVehicleModel As String, ByVal strVehicleNote As String, ByVal blnVehicleInactive As Boolean, ByVal intVehicleCapacity As Integer?, ByVal blnModified As Boolean) As Integer
    Try
      ' The caller's connection must already be open; it is neither opened nor closed here, so
      ' several inserts can share one session. If the caller has begun a transaction on it, this
      ' overload fails, because ADO.NET requires that transaction on every command; the
      ' transaction overloads cover that case.
      Dim strSql As String = "INSERT INTO [Vehicle] ([CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified)"
      Using sc As New SqlCommand (strSql, scConnection)
        sc.CommandTimeout = 15
        sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = strCarPlate
        sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = strVehicleModel
        sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = strVehicleNote
        sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = blnVehicleInactive
        If intVehicleCapacity Is Nothing Then
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = System.DBNull.Value
        Else
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = intVehicleCapacity
        End If
        sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = blnModified
        sc.ExecuteNonQuery
      End Using
      ' The identity query runs on the same caller-owned session right after the insert, so it
      ' reads the key just generated there.
      Using sc As New SqlCommand ("SELECT @@Identity", scConnection)
        sc.CommandTimeout = 15
        Insert = CInt (sc.ExecuteScalar ())
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.Insert: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Function


  ''' <summary>
  ''' This inserts an explicit VehicleID on a caller-owned open connection, on which the caller
  ''' must have IDENTITY_INSERT on for [Vehicle].
  ''' </summary>
  Friend Shared Sub Insert (scConnection As SqlConnection, ByVal intVehicleID As Integer, ByVal strCarPlate As String, ByVal strVehicleModel As String, ByVal strVehicleNote As String, ByVal blnVehicleInactive As Boolean, ByVal intVehicleCapacity As Integer?, ByVal blnModified As Boolean)
    Try
      ' The batch contains no SET IDENTITY_INSERT, so the setting comes from the caller's session.
      ' A session can have it on for only one table at a time, so the caller must switch it off
      ' before enabling it for another table.
      Dim strSql As String = "INSERT INTO [Vehicle] ([VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@VehicleID, @CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified)"
      Using sc As New SqlCommand (strSql, scConnection)
        sc.CommandTimeout = 15
        sc.Parameters.Add ("@VehicleID", SqlDbType.Int).Value = intVehicleID
        sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = strCarPlate
        sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = strVehicleModel
        sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = strVehicleNote
        sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = blnVehicleInactive
        If intVehicleCapacity Is Nothing Then
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = System.DBNull.Value
        Else
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = intVehicleCapacity
        End If
        sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = blnModified
        sc.ExecuteNonQuery
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.Insert: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Same flow as the own-connection InsertAutoKeys, except that the caller's open connection is
  ''' used and left open afterwards.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys (scConnection As SqlConnection, drRow As clsRalbetoDrVehicle)
    Try
      Dim strSql As String = "INSERT INTO [Vehicle] ([CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified)"
      Using sc As New SqlCommand (strSql, scConnection)
        sc.CommandTimeout = 15
        sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = drRow (FieldNameCarPlate)
        sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = drRow (FieldNameVehicleModel)
        sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = drRow (FieldNameVehicleNote)
        sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = drRow (FieldNameVehicleInactive)
        sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = drRow (FieldNameVehicleCapacity)
        sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = drRow (FieldNameModified)
        sc.ExecuteNonQuery
      End Using
      Using sc As New SqlCommand ("SELECT @@Identity", scConnection)
        sc.CommandTimeout = 15
        ' The key read here belongs to the insert just executed on this session, and it is stored
        ' in the row as ExecuteScalar returns it.
        drRow (FieldNameVehicleID) = sc.ExecuteScalar ()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.InsertAutoKeys: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' This does the same as InsertManualKeys on a caller-owned open connection, on which the
  ''' caller must have IDENTITY_INSERT on for [Vehicle].
  ''' </summary>
  Friend Shared Sub InsertManualKeys (scConnection As SqlConnection, drRow As clsRalbetoDrVehicle)
    Try
      Dim strSql As String = "INSERT INTO [Vehicle] ([VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@VehicleID, @CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified)"
      Using sc As New SqlCommand (strSql, scConnection)
        sc.CommandTimeout = 15
        ' The key comes from the row, and the insert succeeds only if the caller has already
        ' switched IDENTITY_INSERT on for [Vehicle] in this session.
        sc.Parameters.Add ("@VehicleID", SqlDbType.Int).Value = drRow (FieldNameVehicleID)
        sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = drRow (FieldNameCarPlate)
        sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = drRow (FieldNameVehicleModel)
        sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = drRow (FieldNameVehicleNote)
        sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = drRow (FieldNameVehicleInactive)
        sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = drRow (FieldNameVehicleCapacity)
        sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = drRow (FieldNameModified)
        sc.ExecuteNonQuery
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.Insert: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Sub


  ' insert methods with transactions
  Friend Shared Function Insert (scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal strCarPlate As String, ByVal strVehicleModel As String, ByVal strVehicleNote As String, ByVal blnVehicleInactive As Boolean, ByVal intVehicleCapacity As Integer?, ByVal blnModified As Boolean) As Integer
    Try
      Dim strSql As String = "INSERT INTO [Vehicle] ([CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified)"
      ' Both commands carry stTransaction, because ADO.NET rejects commands without it on a
      ' connection with a pending local transaction. The row becomes permanent only when the
      ' caller commits. A rollback removes the row but does not return the identity value, so a
      ' later insert gets a higher key.
      Using sc As New SqlCommand (strSql, scConnection, stTransaction)
        sc.CommandTimeout = 15
        sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = strCarPlate
        sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = strVehicleModel
        sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = strVehicleNote
        sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = blnVehicleInactive
        If intVehicleCapacity Is Nothing Then
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = System.DBNull.Value
        Else
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = intVehicleCapacity
        End If
        sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = blnModified
        sc.ExecuteNonQuery
      End Using
      ' The identity read joins the same transaction, so it sees the uncommitted insert made just
      ' before it on this session.
      Using sc As New SqlCommand ("SELECT @@Identity", scConnection, stTransaction)
        sc.CommandTimeout = 15
        Insert = CInt (sc.ExecuteScalar ())
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.Insert: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Function


  ''' <summary>
  ''' Transactional manual-key insert. Nothing here sets IDENTITY_INSERT, so the caller must already
  ''' have switched it on for [Vehicle] on this connection before calling.
  ''' </summary>
  Friend Shared Sub Insert (scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal intVehicleID As Integer, ByVal strCarPlate As String, ByVal strVehicleModel As String, ByVal strVehicleNote As String, ByVal blnVehicleInactive As Boolean, ByVal intVehicleCapacity As Integer?, ByVal blnModified As Boolean)
    Try
      Dim strSql As String = "INSERT INTO [Vehicle] ([VehicleID], [CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@VehicleID, @CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified)"
      Using sc As New SqlCommand (strSql, scConnection, stTransaction)
        sc.CommandTimeout = 15
        sc.Parameters.Add ("@VehicleID", SqlDbType.Int).Value = intVehicleID
        sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = strCarPlate
        sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = strVehicleModel
        sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = strVehicleNote
        sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = blnVehicleInactive
        If intVehicleCapacity Is Nothing Then
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = System.DBNull.Value
        Else
          sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = intVehicleCapacity
        End If
        sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = blnModified
        sc.ExecuteNonQuery
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.Insert: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Transactional row-based auto-key insert. The assigned VehicleID is written into drRow before
  ''' the caller commits. If the caller then rolls back, the row object keeps a key that no longer
  ''' exists in the table.
  ''' </summary>
  Friend Shared Sub InsertAutoKeys (scConnection As SqlConnection, stTransaction As SqlTransaction, drRow As clsRalbetoDrVehicle)
    Try
      Dim strSql As String = "INSERT INTO [Vehicle] ([CarPlate], [VehicleModel], [VehicleNote], [VehicleInactive], [VehicleCapacity], [Modified]) VALUES (@CarPlate, @VehicleModel, @VehicleNote, @VehicleInactive, @VehicleCapacity, @Modified)"
      Using sc As New SqlCommand (strSql, scConnection, stTransaction)
        sc.CommandTimeout = 15
        sc.Parameters.Add ("@CarPlate", SqlDbType.VarChar).Value = drRow (FieldNameCarPlate)
        sc.Parameters.Add ("@VehicleModel", SqlDbType.VarChar).Value = drRow (FieldNameVehicleModel)
        sc.Parameters.Add ("@VehicleNote", SqlDbType.VarChar).Value = drRow (FieldNameVehicleNote)
        sc.Parameters.Add ("@VehicleInactive", SqlDbType.Bit).Value = drRow (FieldNameVehicleInactive)
        sc.Parameters.Add ("@VehicleCapacity", SqlDbType.Int).Value = drRow (FieldNameVehicleCapacity)
        sc.Parameters.Add ("@Modified", SqlDbType.Bit).Value = drRow (FieldNameModified)
        sc.ExecuteNonQuery
      End Using
      Using sc As New SqlCommand ("SELECT @@Identity", scConnection, stTransaction)
        sc.CommandTimeout = 15
        ' The scalar is stored raw, as in the other InsertAutoKeys overloads, and it is read
        ' inside the caller's transaction.
        drRow (FieldNameVehicleID) = sc.ExecuteScalar ()
      End Using
    Catch ex As System.Threading.ThreadAbortException
      Throw
    Catch ex As Exception
      Throw New ApplicationException ("clsRalbetoDbVehicle.InsertAutoKeys: Error inserting record to table ""Vehicle"": " & ex.Message, ex)
    End Try
  End Sub


End Class
