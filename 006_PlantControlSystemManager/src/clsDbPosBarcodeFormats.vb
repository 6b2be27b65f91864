Partial Friend NotInheritable Class clsDbPosBarcodeFormats

#Region "Field Attributes"
   ' Fields
   Public Const FieldNameID As String = "ID"
   Public Const FieldTypeID As SqlDbType = SqlDbType.Int   'NOTE: Unless you are using a CHAR or VARCHAR field, the SqlDbType.* property can be ignored.
   ' Fields
   Public Const FieldNamePrefixMatch As String = "PrefixMatch"
   Public Const FieldTypePrefixMatch As SqlDbType = SqlDbType.VarChar   'NOTE: Unless you are using a CHAR or VARCHAR field, the SqlDbType.* property can be ignored.
   ' Fields
   Public Const FieldNameDataFormat As String = "DataFormat"
   Public Const FieldTypeDataFormat As SqlDbType = SqlDbType.VarChar   'NOTE: Unless you are using a CHAR or VARCHAR field, the SqlDbType.* property can be ignored.
#End Region 'Field Attributes

#Region "Database (CRUD) Methods"

#Region "Insert (Create)"

#Region "Without DataRow"

#Region "Auto Keys"
   Friend Shared Function Insert(ByVal strPrefixMatch As String, ByVal strDataFormat As String) As Integer
      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         ' This overload owns its connection. It opens a new one from PcsConnectionString, and
         ' Using closes and disposes it even when a command throws.
         Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()

            Using cmd As New SqlClient.SqlCommand(strSqlInsert, cn)
               ' Each command gets 30 seconds before SqlClient gives up with a timeout. The
               ' timeout error comes back wrapped.
               cmd.CommandTimeout = 30

               ' No size is given, so the parameter length follows the value, and nothing here
               ' shortens a string longer than the column; the server refuses it. A Nothing string
               ' leaves the value unset, and SqlClient reports the parameter as not supplied
               ' instead of sending NULL.
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = strPrefixMatch
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = strDataFormat

               cmd.ExecuteNonQuery()
            End Using

            ' This must run on the same connection and after the insert, because @@Identity reads
            ' the last identity value generated in this session. A new connection would not see
            ' it. If this read fails, the row inserted above stays, since nothing here wraps both
            ' steps in a transaction.
            Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", cn)
               cmd.CommandTimeout = 30

               ' ExecuteScalar returns @@Identity as a decimal, so CInt converts it to Integer. A
               ' NULL result arrives as DBNull, CInt throws, and the error comes back wrapped
               ' below.
               Insert = CInt(cmd.ExecuteScalar)
            End Using

            cn.Close()

         End Using
      Catch exThread As Threading.ThreadAbortException
         ' ThreadAbortException is rethrown unchanged so the general handler below does not wrap
         ' it.
         Throw
      Catch ex As Exception
         ' Every other failure comes back as ApplicationException, with the method name in the
         ' message and the original exception as InnerException. Callers must look there for the
         ' SqlException.
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Insert: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Function
#End Region 'Auto Keys

#Region "Manual Keys"
   ''' <summary>
   ''' The caller supplies the key, so ID is written as given and no identity value is read back. If
   ''' the table refuses the given ID, the server's error comes back wrapped.
   ''' </summary>
   Friend Shared Sub Insert(ByVal intID As Integer, ByVal strPrefixMatch As String, ByVal strDataFormat As String)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "SET IDENTITY_INSERT [PosBarcodeFormats] ON; INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[ID], " & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@ID, " & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               "); SET IDENTITY_INSERT [PosBarcodeFormats] OFF"

         Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSqlInsert, cn)
               cmd.CommandTimeout = 30

               cmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = strPrefixMatch
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = strDataFormat

               cmd.ExecuteNonQuery()
            End Using
            cn.Close()
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Insert: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Sub
#End Region

#End Region

#Region "With DataRow"

#Region "Auto Keys"
   ''' <summary>
   ''' drRow is checked only by Debug.Assert, which is not compiled into builds without the DEBUG
   ''' constant. In such builds a Nothing row fails at the first field read, and that error comes
   ''' back wrapped.
   ''' </summary>
   Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
      'Check incoming variable
      Debug.Assert(Not drRow Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()

            Using cmd As New SqlClient.SqlCommand(strSqlInsert, cn)
               cmd.CommandTimeout = 30

               ' A field holding DBNull.Value is sent as SQL NULL, unlike a Nothing string in the
               ' overloads that take values.
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = drRow(FieldNamePrefixMatch)
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = drRow(FieldNameDataFormat)

               cmd.ExecuteNonQuery()
            End Using

            Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", cn)
               cmd.CommandTimeout = 30

               ' The raw scalar is stored without conversion, so turning it into the ID type is
               ' left to the row's column. The caller reads the new key from drRow after the call.
               drRow(FieldNameID) = cmd.ExecuteScalar
            End Using

            cn.Close()

         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.InsertAutoKeys: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try

   End Sub
#End Region 'Auto Keys

#Region "Manual Keys"
   ''' <summary>
   ''' The row's ID field is sent as the key, so it must already hold the value to insert. A DBNull
   ''' ID is sent as NULL.
   ''' </summary>
   Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
      'Check incoming variable
      Debug.Assert(Not drRow Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "SET IDENTITY_INSERT [PosBarcodeFormats] ON; INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[ID], " & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@ID, " & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               "); SET IDENTITY_INSERT [PosBarcodeFormats] OFF"

         Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSqlInsert, cn)
               cmd.CommandTimeout = 30

               cmd.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = drRow(FieldNamePrefixMatch)
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = drRow(FieldNameDataFormat)

               cmd.ExecuteNonQuery()
            End Using
            cn.Close()
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Insert: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try

   End Sub
#End Region 'Manual Keys

#End Region 'With DataRow

#Region "Using Connection Object"

#Region "Without DataRow"

#Region "Auto Keys"
   ''' <summary>
   ''' The caller owns scConnection. It must already be open, and this method never opens, closes or
   ''' disposes it. No transaction is passed, so the commands fail if the connection has a pending
   ''' local transaction; use the overload that takes stTransaction then.
   ''' </summary>
   Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
         ByVal strPrefixMatch As String, ByVal strDataFormat As String) As Integer
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         Using cmd As New SqlClient.SqlCommand(strSqlInsert, scConnection)
            cmd.CommandTimeout = 30

            cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = strPrefixMatch
            cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = strDataFormat
            cmd.ExecuteNonQuery()
         End Using

         Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
            cmd.CommandTimeout = 30
            Insert = CInt(cmd.ExecuteScalar)
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Insert: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Function
#End Region 'Auto Keys

#Region "Manual Keys"
   Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
         ByVal intID As Integer, ByVal strPrefixMatch As String, ByVal strDataFormat As String)
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[ID], " & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@ID, " & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         Using cmd As New SqlClient.SqlCommand(strSqlInsert, scConnection)
            cmd.CommandTimeout = 30

            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = strPrefixMatch
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = strDataFormat
            cmd.ExecuteNonQuery()
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Insert: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try

   End Sub
#End Region 'Manual Keys

#End Region 'Without DataRow

#Region "With DataRow"

#Region "Auto Keys"
   Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)
      Debug.Assert(Not drRow Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         Using cmd As New SqlClient.SqlCommand(strSqlInsert, scConnection)
            cmd.CommandTimeout = 30

            cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = drRow(FieldNamePrefixMatch)
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = drRow(FieldNameDataFormat)
            cmd.ExecuteNonQuery()
         End Using

         Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
            cmd.CommandTimeout = 30

            drRow(FieldNameID) = cmd.ExecuteScalar
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.InsertAutoKeys: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Sub
#End Region 'Auto Keys

#Region "Manual Keys"
   Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)
      Debug.Assert(Not drRow Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[ID], " & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@ID, " & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         Using cmd As New SqlClient.SqlCommand(strSqlInsert, scConnection)
            cmd.CommandTimeout = 30

               cmd.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = drRow(FieldNamePrefixMatch)
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = drRow(FieldNameDataFormat)
            cmd.ExecuteNonQuery()
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Insert: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try

   End Sub
#End Region 'Manual Keys

#End Region 'With DataRow

#End Region 'Using Connection Object

#Region "Using Connection and Transaction Objects"

#Region "Without DataRow"

#Region "Auto Keys"
   ''' <summary>
   ''' Both commands run on stTransaction, and commit or rollback is left to the caller. The
   ''' transaction must belong to scConnection.
   ''' </summary>
   Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
         ByVal strPrefixMatch As String, ByVal strDataFormat As String) As Integer
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)
      Debug.Assert(Not stTransaction Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         Using cmd As New SqlClient.SqlCommand(strSqlInsert, scConnection, stTransaction)
            cmd.CommandTimeout = 30

            cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = strPrefixMatch
            cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = strDataFormat
            cmd.ExecuteNonQuery()
         End Using

         ' Passing stTransaction here is required: SqlClient refuses to run a command on a
         ' connection with a pending local transaction unless the command carries that
         ' transaction. Running inside it also lets the caller roll back the insert if this read
         ' fails.
         Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            cmd.CommandTimeout = 30
            Insert = CInt(cmd.ExecuteScalar)
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Insert: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Function
#End Region 'Auto Keys

#Region "Manual Keys"
   Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
         ByVal intID As Integer, ByVal strPrefixMatch As String, ByVal strDataFormat As String)
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)
      Debug.Assert(Not stTransaction Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[ID], " & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@ID, " & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         Using cmd As New SqlClient.SqlCommand(strSqlInsert, scConnection, stTransaction)
            cmd.CommandTimeout = 30

            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = strPrefixMatch
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = strDataFormat
            cmd.ExecuteNonQuery()
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Insert: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try

   End Sub
#End Region 'Manual Keys

#End Region 'Without DataRow

#Region "With DataRow"

#Region "Auto Keys"
   Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)
      Debug.Assert(Not stTransaction Is Nothing)
      Debug.Assert(Not drRow Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         Using cmd As New SqlClient.SqlCommand(strSqlInsert, scConnection, stTransaction)
            cmd.CommandTimeout = 30

            cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = drRow(FieldNamePrefixMatch)
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = drRow(FieldNameDataFormat)
            cmd.ExecuteNonQuery()
         End Using

         Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
            cmd.CommandTimeout = 30

            ' The new key is written into drRow inside the caller's transaction. If the caller
            ' later rolls back, drRow still holds this ID although no such record exists.
            drRow(FieldNameID) = cmd.ExecuteScalar
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.InsertAutoKeys: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Sub
#End Region 'Auto Keys

#Region "Manual Keys"
   Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)
      Debug.Assert(Not stTransaction Is Nothing)
      Debug.Assert(Not drRow Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the INSERT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlInsert As String = _
            "INSERT INTO [PosBarcodeFormats] " & _
               "(" & _
               "[ID], " & _
               "[PrefixMatch], " & _
               "[DataFormat]" & _
               ") " & _
            "VALUES (" & _
               "@ID, " & _
               "@PrefixMatch, " & _
               "@DataFormat" & _
               ")"

         Using cmd As New SqlClient.SqlCommand(strSqlInsert, scConnection, stTransaction)
            cmd.CommandTimeout = 30

               cmd.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = drRow(FieldNamePrefixMatch)
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = drRow(FieldNameDataFormat)
            cmd.ExecuteNonQuery()
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Insert: Error inserting record to table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try

   End Sub
#End Region 'Manual Keys

#End Region 'With DataRow

#End Region 'Using Connection and Transaction Objects

#End Region 'Insert (Create)

#Region "Update"

#Region "Using Primitives"
   ''' <summary>
   ''' Both fields of the record with key intID are overwritten. To leave a field as it is, pass its
   ''' current value or use the Fields() overload.
   ''' </summary>
   Friend Shared Sub Update(ByVal intID As Integer, ByVal strPrefixMatch As String, ByVal strDataFormat As String)
      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the SELECT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlUpdate As String = _
            "UPDATE [PosBarcodeFormats] " & _
            "SET [PrefixMatch] = @PrefixMatch, " & _
               "[DataFormat] = @DataFormat " & _
            "WHERE [ID] = @ID"

         Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSqlUpdate, cn)
               cmd.CommandTimeout = 30

               cmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = strPrefixMatch
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = strDataFormat

               ' The row count from ExecuteNonQuery is ignored. An ID that matches no record
               ' updates nothing and raises no error.
               cmd.ExecuteNonQuery()
            End Using
            cn.Close()
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Update: Error updating record in table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Sub
#End Region 'Using Primitives

#Region "Using DataRow"
   ''' <summary>
   ''' The key comes from the row's ID field, and both other fields are overwritten from the row.
   ''' </summary>
   Friend Shared Sub Update(ByVal drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
      'Check incoming variables
      Debug.Assert(Not drRow Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the SELECT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlUpdate As String = _
            "UPDATE [PosBarcodeFormats] " & _
            "SET [PrefixMatch] = @PrefixMatch, " & _
               "[DataFormat] = @DataFormat " & _
            "WHERE [ID] = @ID"

         Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSqlUpdate, cn)
               cmd.CommandTimeout = 30

               cmd.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = drRow(FieldNamePrefixMatch)
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = drRow(FieldNameDataFormat)

               cmd.ExecuteNonQuery()
            End Using
            cn.Close()
         End Using

      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Update: Error updating record in table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Sub
#End Region 'Using DataRow

#Region "Using Fields()"
   '==========================================================================
   '<summary>
   '   Updates a record in the PosBarcodeFormats table in the database, using the following values:
   '   ID = <paramref name="intID">intID</paramref>
   '      PLUS the values given in the aspParams() set of fields.
   '</summary>
   '
   '<param name="intID">Integer containing the ID of the record to be updated.</param>
   '<param name="aspParams">SqlParameter() array, or comma-delimited series,
   '   of field data containing the fields and data to be updated in the database.</param>
   '
   'Example: Update table "Dummy" where ID = intID, updating a VarChar field
   '      "FirstName" to strFirstName:
   'Update Dummy with intID, New SqlParameter("@FirstName", strFirstName)
   '==========================================================================
   Friend Shared Sub Update(ByVal intID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
      '-- Check incoming variables
      'NOTE: aspParams is checked in this routine

      Dim strParamList As New List(Of String)

      Try
         '-- Loop thru all the passed-in fields and create a string out of them so we have a
         '   (partial) Update SQL statement that we can execute
         '   to Update this record, e.g.: "[FirstName] = @FirstName, [LastName] = @LastName, ..."
         '
         '   (NOTE: SqlParameter values are checked here. We use StartsWith() because you are allowed to pass
         '   more than one parameter for the same database field, for things like LIKE queries, etc.)
         For Each sp As SqlClient.SqlParameter In aspParams
            ' This check runs before any connection is opened, so a bad name costs no round trip.
            ' The ApplicationException thrown here is caught by the outer handler and wrapped
            ' again with the method prefix.
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If

            ' The column name is the parameter name without its leading '@'. For example,
            ' "@PrefixMatch" becomes "[PrefixMatch] = @PrefixMatch". TrimStart removes every
            ' leading '@', not just the first.
            strParamList.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
         Next

         '-- If you are using CHAR or VARCHAR fields and you did not create this table,
         '   then check to see what the Maximum Length of the strings should be and
         '   update the UPDATE statement to ensure that anything saved does not exceed
         '   the maximum allowable length of the column. You should probably do this in
         '   the calling routine, though, since this code can be used for any passed-in
         '   field, in theory...
         Dim strSqlUpdate As String = "UPDATE [PosBarcodeFormats] SET " & _
            String.Join(", ", strParamList.ToArray) & " WHERE [ID] = @ID"

         ' With no fields the SET list is empty, so the statement has no assignments and the
         ' server rejects it. That error comes back wrapped like any other.
         Using cn As New SqlClient.SqlConnection(modGlobals.Connection.PcsConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand(strSqlUpdate, cn)
               cmd.CommandTimeout = 30

               '-- ID is the key field, which, of course, does not change:
               cmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID

               '-- Add each key/value pair in the aspParams() set:
               cmd.Parameters.AddRange(aspParams)

               ' AddRange attaches the caller's SqlParameter objects to this command's collection.
               ' A SqlParameter can belong to only one collection, so the same objects cannot go
               ' into another command while attached here. A field named "@ID" would clash with
               ' the key parameter added above.
               cmd.ExecuteNonQuery()
            End Using
            cn.Close()
         End Using

      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Update: Error updating record in table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Sub
#End Region 'Using Fields()

#Region "Using Connection Object"

#Region "Using Primitives"
   ''' <summary>
   ''' The same ownership applies as for the inserts that take scConnection: the connection must be
   ''' open and stays open. It must also have no pending local transaction, since none is passed to
   ''' the command.
   ''' </summary>
   Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer, _
         ByVal strPrefixMatch As String, ByVal strDataFormat As String)
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the SELECT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlUpdate As String = _
            "UPDATE [PosBarcodeFormats] " & _
            "SET [PrefixMatch] = @PrefixMatch, " & _
               "[DataFormat] = @DataFormat " & _
            "WHERE [ID] = @ID"

         Using cmd As New SqlClient.SqlCommand(strSqlUpdate, scConnection)
            cmd.CommandTimeout = 30

            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = strPrefixMatch
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = strDataFormat

            cmd.ExecuteNonQuery()
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Update: Error updating record in table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Sub
#End Region 'Using Primitives

#Region "Using DataRow"
   ''' <summary>
   ''' The key comes from drRow's ID field. The connection rules are the same as for the overload
   ''' above.
   ''' </summary>
   Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbPosBarcodeFormats.clsDrPosBarcodeFormats)
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)
      Debug.Assert(Not drRow Is Nothing)

      Try
         'If you are using CHAR or VARCHAR fields and you did not create this table,
         'then check to see what the Maximum Length of the strings should be and
         'update the SELECT statement to ensure that anything saved does not exceed
         'the maximum allowable length of the column.
         Const strSqlUpdate As String = _
            "UPDATE [PosBarcodeFormats] " & _
            "SET [PrefixMatch] = @PrefixMatch, " & _
               "[DataFormat] = @DataFormat " & _
            "WHERE [ID] = @ID"

         Using cmd As New SqlClient.SqlCommand(strSqlUpdate, scConnection)
            cmd.CommandTimeout = 30

            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = drRow(FieldNameID)
               cmd.Parameters.Add("@PrefixMatch", SqlDbType.VarChar).Value = drRow(FieldNamePrefixMatch)
               cmd.Parameters.Add("@DataFormat", SqlDbType.VarChar).Value = drRow(FieldNameDataFormat)

            cmd.ExecuteNonQuery()
         End Using
      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Update: Error updating record in table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Sub
#End Region 'Using DataRow

#Region "Using Fields()"
   '==========================================================================
   '<summary>
   '   Updates a record in the PosBarcodeFormats table in the database, using the following values:
   '   ID = <paramref name="intID">intID</paramref>
   '      PLUS the values given in the aspParams() set of fields.
   '</summary>
   '
   '<param name="scConnection">SqlConnection: The connection object to use.</param>
   '<param name="intID">Integer containing the ID of the record to be updated.</param>
   '<param name="aspParams">SqlParameter() array, or comma-delimited series,
   '   of field data containing the fields and data to be updated in the database.</param>
   '
   'Example: Update table "Dummy" where ID = intID, updating a VarChar field
   '      "FirstName" to strFirstName:
   'Update Dummy with intID, New SqlParameter("@FirstName", strFirstName)
   '==========================================================================
   Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
      '-- Check incoming variables.
      Debug.Assert(Not scConnection Is Nothing)
      'NOTE: aspParams is checked in this routine

      Dim strParamList As New List(Of String)

      ' The field list is built before any command exists, so a bad parameter name fails without
      ' touching the caller's connection.
      Try
         '-- Loop thru all the passed-in fields and create a string out of them so we have a
         '   (partial) Update SQL statement that we can execute
         '   to Update this record, e.g.: "[FirstName] = @FirstName, [LastName] = @LastName, ..."
         '
         '   (NOTE: SqlParameter values are checked here. We use StartsWith() because you are allowed to pass
         '   more than one parameter for the same database field, for things like LIKE queries, etc.)
         For Each sp As SqlClient.SqlParameter In aspParams
            If Not sp.ParameterName.StartsWith("@") Then
               Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
            End If

            strParamList.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
         Next

         '-- If you are using CHAR or VARCHAR fields and you did not create this table,
         '   then check to see what the Maximum Length of the strings should be and
         '   update the UPDATE statement to ensure that anything saved does not exceed
         '   the maximum allowable length of the column. You should probably do this in
         '   the calling routine, though, since this code can be used for any passed-in
         '   field, in theory...
         Dim strSqlUpdate As String = "UPDATE [PosBarcodeFormats] SET " & _
            String.Join(", ", strParamList.ToArray) & " WHERE [ID] = @ID"

         ' This command has no transaction, so it fails if scConnection has a pending local
         ' transaction.
         Using cmd As New SqlClient.SqlCommand(strSqlUpdate, scConnection)
            cmd.CommandTimeout = 30

            '-- ID is the key field, which, of course, does not change:
            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = intID

            '-- Add each key/value pair in the aspParams() set:
            cmd.Parameters.AddRange(aspParams)

            cmd.ExecuteNonQuery()
         End Using

      Catch exThread As Threading.ThreadAbortException
         Throw
      Catch ex As Exception
         Throw New ApplicationException( _
            "clsDbPosBarcodeFormats.Update: Error updating record in table ""PosBarcodeFormats"": " & _
            ex.Message, ex)
      End Try
   End Sub
#End Region 'Using Fields()

#End Region 'Using Connection Object

#End Region 'Update

#End Region 'Database (CRUD) Methods

End Class 'clsDbPosBarcodeFormats
