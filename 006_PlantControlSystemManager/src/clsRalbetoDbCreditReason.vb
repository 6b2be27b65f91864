Partial Friend NotInheritable Class clsRalbetoDbCreditReason


#Region "Table Field Constants"


    ' *********************************************************************************
    '   The field name for table field "CreditReason.CreditReasonID".
    ' *********************************************************************************
    Public Const FieldNameCreditReasonID As String = "CreditReasonID"


    ' *********************************************************************************
    '   The field type for table field "CreditReason.CreditReasonID".
    ' *********************************************************************************
    Public Const FieldTypeCreditReasonID As System.Data.SqlDbType = Data.SqlDbType.Int


    ' *********************************************************************************
    '   The field name for table field "CreditReason.CreditReasonDescription".
    ' *********************************************************************************
    Public Const FieldNameCreditReasonDescription As String = "CreditReasonDescription"


    ' *********************************************************************************
    '   The field type for table field "CreditReason.CreditReasonDescription".
    ' *********************************************************************************
    Public Const FieldTypeCreditReasonDescription As System.Data.SqlDbType = Data.SqlDbType.VarChar


    ' *********************************************************************************
    '   The field name for table field "CreditReason.CreditReasonActive".
    ' *********************************************************************************
    Public Const FieldNameCreditReasonActive As String = "CreditReasonActive"


    ' *********************************************************************************
    '   The field type for table field "CreditReason.CreditReasonActive".
    ' *********************************************************************************
    Public Const FieldTypeCreditReasonActive As System.Data.SqlDbType = Data.SqlDbType.Bit

#End Region

#Region "Public Inserts"


    ' *********************************************************************************
    '   Inserts a new record into the CreditReason table using its own connection
    '   and returns the new identity value.
    ' *********************************************************************************
    Friend Shared Function Insert( _
    ByVal strCreditReasonDescription As String, _
    ByVal blnCreditReasonActive As Boolean) As Integer

        ' The Try also covers opening the connection, so an unreachable server fails with the same
        ' ApplicationException as a failed insert, with the original error kept as InnerException.
        ' The ThreadAbortException catch must stay ahead of the general catch, or the abort would
        ' be wrapped like any other error.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonDescription, @CreditReasonActive)"

            ' Create the connection and command objects.  They will be
            ' dispose properly by this using block (end using block).
            Using scConnection As SqlClient.SqlConnection = _
            New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Create the command and set its properties.
                Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                    ' Always set CommandTimeout.
                    scCommand.CommandTimeout = 15

                    ' Add parameters for each table field, providing the name, type, and value.
                    scCommand.Parameters.Add( _
                        "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = strCreditReasonDescription
                    ' A description of Nothing leaves @CreditReasonDescription without a value,
                    ' and the server then rejects the statement as missing that parameter. Only
                    ' DBNull.Value is sent as NULL.
                    scCommand.Parameters.Add( _
                        "@CreditReasonActive", Data.SqlDbType.Bit).Value = blnCreditReasonActive

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using

                ' The identity read runs on the same open connection, after the insert and before
                ' any other statement. @@Identity belongs to the session of that connection, so a
                ' fresh connection would not see the new value.
                Using scMaxCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                    ' The limit is 15 seconds per command, so the insert and the identity read
                    ' together can wait up to 30 seconds before a timeout.
                    scMaxCommand.CommandTimeout = 15

                    ' @@Identity comes back as a decimal, and CInt narrows it to Integer. If no
                    ' identity value was generated, the scalar is DBNull, CInt throws, and that
                    ' error is wrapped below.
                    Insert = CInt(scMaxCommand.ExecuteScalar)
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch exThred As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Insert: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Function


    ' *********************************************************************************
    '   Inserts a new record with a given key into the CreditReason table using
    '   its own connection.
    ' *********************************************************************************
    Friend Shared Sub Insert( _
    ByVal intCreditReasonID As Integer, _
    ByVal strCreditReasonDescription As String, _
    ByVal blnCreditReasonActive As Boolean)

        ' The caller supplies the key, so no identity value is read back. If the table refuses the
        ' key, the insert fails and is reported through the wrapped exception.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "SET IDENTITY_INSERT [CreditReason] ON; INSERT INTO [CreditReason] " & _
                "([CreditReasonID], [CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonID, @CreditReasonDescription, @CreditReasonActive); SET IDENTITY_INSERT [CreditReason] OFF"

            ' Create the connection and command objects.  They will be
            ' dispose properly by this using block (end using block).
            Using scConnection As SqlClient.SqlConnection = _
            New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Create the command and set its properties.
                Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                    ' Always set CommandTimeout.
                    scCommand.CommandTimeout = 15

                    ' Add parameters for each table field, providing the name, type, and value.
                    scCommand.Parameters.Add( _
                        "@CreditReasonID", Data.SqlDbType.Int).Value = intCreditReasonID
                    ' SqlClient binds these by name, so each name must match its placeholder in
                    ' strSql exactly. The order of the Add calls does not matter.
                    scCommand.Parameters.Add( _
                        "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = strCreditReasonDescription
                    ' A Boolean is sent as bit 1 for True and 0 for False.
                    scCommand.Parameters.Add( _
                        "@CreditReasonActive", Data.SqlDbType.Bit).Value = blnCreditReasonActive

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch exThred As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Insert: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Inserts a new record into the CreditReason table using its own connection
    '   and stores the new identity value in the row.
    ' *********************************************************************************
    Friend Shared Sub InsertAutoKeys( _
    ByVal drRow As clsRalbetoDbCreditReason.clsRalbetoDrCreditReason)

        ' The row must already hold the description and active values. Its key column is ignored
        ' on the way in and is overwritten afterwards with the generated number.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonDescription, @CreditReasonActive)"

            ' Create the connection and command objects.  They will be
            ' dispose properly by this using block (end using block).
            Using scConnection As SqlClient.SqlConnection = _
            New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Create the command and set its properties.
                Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                    ' Always set CommandTimeout.
                    scCommand.CommandTimeout = 15

                    ' Add parameters for each table field, providing the name, type, and value.
                    scCommand.Parameters.Add( _
                        "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditReasonDescription)
                    ' Row items are passed as they stand, so a DBNull in the row reaches the
                    ' server as NULL rather than being rejected here.
                    scCommand.Parameters.Add( _
                        "@CreditReasonActive", Data.SqlDbType.Bit).Value = drRow.Item(FieldNameCreditReasonActive)

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using

                ' The identity read must follow the insert on this same connection, because
                ' @@Identity is scoped to the connection's session.
                Using scMaxCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                    ' This is the same 15-second limit as the insert, so the whole call can take
                    ' up to 30 seconds.
                    scMaxCommand.CommandTimeout = 15

                    ' The raw scalar is stored without CInt, so any conversion to the key column's
                    ' type is left to the row.
                    drRow.Item(FieldNameCreditReasonID) = scMaxCommand.ExecuteScalar
                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch exThred As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.InsertAutoKeys: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Inserts a new record with the row's key into the CreditReason table using
    '   its own connection.
    ' *********************************************************************************
    Friend Shared Sub InsertManualKeys( _
    ByVal drRow As clsRalbetoDbCreditReason.clsRalbetoDrCreditReason)

        ' The key is read from the row, so it must be set before the call. Unlike InsertAutoKeys,
        ' nothing is written back to the row.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "SET IDENTITY_INSERT [CreditReason] ON; INSERT INTO [CreditReason] " & _
                "([CreditReasonID], [CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonID, @CreditReasonDescription, @CreditReasonActive); SET IDENTITY_INSERT [CreditReason] OFF"

            ' Create the connection and command objects.  They will be
            ' dispose properly by this using block (end using block).
            Using scConnection As SqlClient.SqlConnection = _
            New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Create the command and set its properties.
                Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                    ' Always set CommandTimeout.
                    scCommand.CommandTimeout = 15

                    ' Add parameters for each table field, providing the name, type, and value.
                    scCommand.Parameters.Add( _
                        "@CreditReasonID", Data.SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                    ' A DBNull item in the row is sent as NULL.
                    scCommand.Parameters.Add( _
                        "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditReasonDescription)
                    ' The name must match the @CreditReasonActive placeholder in strSql.
                    scCommand.Parameters.Add( _
                        "@CreditReasonActive", Data.SqlDbType.Bit).Value = drRow.Item(FieldNameCreditReasonActive)

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch exThred As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Insert: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Inserts a new record into the CreditReason table on the given connection
    '   and returns the new identity value.
    ' *********************************************************************************
    Friend Shared Function Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal strCreditReasonDescription As String, _
    ByVal blnCreditReasonActive As Boolean) As Integer

        ' The connection belongs to the caller. It must already be open, and it is neither opened
        ' nor closed here, so the caller can run several statements on it. If it carries a pending
        ' local transaction, SqlClient refuses commands that lack that transaction; the
        ' transaction overload is meant for that case.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonDescription, @CreditReasonActive)"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = strCreditReasonDescription
                ' A description of Nothing leaves its parameter unsent, and the server rejects the
                ' statement.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = blnCreditReasonActive

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

            ' The identity read uses the caller's connection as well, because @@Identity only
            ' reports values from the session the insert ran in.
            Using scMaxCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' This is 15 seconds per command, so up to 30 seconds for the pair.
                scMaxCommand.CommandTimeout = 15

                ' This is a decimal narrowed to Integer. A DBNull result makes CInt throw, and
                ' that error is wrapped below.
                Insert = CInt(scMaxCommand.ExecuteScalar)
            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Insert: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Function


    ' *********************************************************************************
    '   Inserts a new record with a given key into the CreditReason table on the
    '   given connection.
    ' *********************************************************************************
    Friend Shared Sub Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal intCreditReasonID As Integer, _
    ByVal strCreditReasonDescription As String, _
    ByVal blnCreditReasonActive As Boolean)

        ' The connection must be open and stays open afterwards; its lifetime is the caller's to
        ' manage.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonID], [CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonID, @CreditReasonDescription, @CreditReasonActive)"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonID", Data.SqlDbType.Int).Value = intCreditReasonID
                ' SqlClient binds by name, so the names must match the placeholders in strSql.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = strCreditReasonDescription
                ' The Boolean becomes bit 1 or 0.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = blnCreditReasonActive

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Insert: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Inserts a new record into the CreditReason table on the given connection
    '   and stores the new identity value in the row.
    ' *********************************************************************************
    Friend Shared Sub InsertAutoKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal drRow As clsRalbetoDbCreditReason.clsRalbetoDrCreditReason)


        ' The caller's connection must be open. The generated number is written into the row's key
        ' column, replacing whatever it held.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonDescription, @CreditReasonActive)"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditReasonDescription)
                ' Row items go in unchanged, so a DBNull is sent as NULL.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = drRow.Item(FieldNameCreditReasonActive)

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

            ' The identity read has to run on the same connection right after the insert, because
            ' @@Identity is tied to that session.
            Using scMaxCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' The limit is 15 seconds, the same as the insert.
                scMaxCommand.CommandTimeout = 15

                ' The raw scalar is stored, so the row's key column takes whatever conversion the
                ' row applies.
                drRow.Item(FieldNameCreditReasonID) = scMaxCommand.ExecuteScalar
            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.InsertAutoKeys: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Inserts a new record with the row's key into the CreditReason table on the
    '   given connection.
    ' *********************************************************************************
    Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal drRow As clsRalbetoDbCreditReason.clsRalbetoDrCreditReason)

        ' The row's key is used as given and must be set beforehand. The caller's connection must
        ' be open and is left open.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonID], [CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonID, @CreditReasonDescription, @CreditReasonActive)"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonID", Data.SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                ' A DBNull item is sent as NULL.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditReasonDescription)
                ' The name must match the @CreditReasonActive placeholder.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = drRow.Item(FieldNameCreditReasonActive)

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Insert: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Inserts a new record into the CreditReason table on the given connection
    '   and transaction and returns the new identity value.
    ' *********************************************************************************
    Friend Shared Function Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strCreditReasonDescription As String, _
    ByVal blnCreditReasonActive As Boolean) As Integer


        ' The transaction must belong to scConnection, and both commands below are given it;
        ' SqlClient rejects commands on a connection with a pending transaction unless they carry
        ' that transaction. Nothing is committed here. If the caller rolls back, the record whose
        ' number this returns is gone as well.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonDescription, @CreditReasonActive)"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = strCreditReasonDescription
                ' The Boolean is sent as bit 1 or 0.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = blnCreditReasonActive

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

            ' The identity read must join the same transaction too, both to satisfy SqlClient and
            ' to read the session that holds the new value.
            Using scMaxCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' This is 15 seconds per command, so up to 30 seconds in all.
                scMaxCommand.CommandTimeout = 15

                ' The returned number only refers to a stored record once the caller commits.
                Insert = CInt(scMaxCommand.ExecuteScalar)
            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Insert: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Function


    ' *********************************************************************************
    '   Inserts a new record with a given key into the CreditReason table on the
    '   given connection and transaction.
    ' *********************************************************************************
    Friend Shared Sub Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal intCreditReasonID As Integer, _
    ByVal strCreditReasonDescription As String, _
    ByVal blnCreditReasonActive As Boolean)

        ' The transaction must belong to scConnection. Commit or rollback is left to the caller,
        ' and a refused key fails here and is wrapped below.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonID], [CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonID, @CreditReasonDescription, @CreditReasonActive)"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
            New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonID", Data.SqlDbType.Int).Value = intCreditReasonID
                ' A description of Nothing leaves the parameter unsent, and the server rejects the
                ' statement.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = strCreditReasonDescription
                ' The name must match its placeholder in strSql.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = blnCreditReasonActive

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThred As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Insert: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Inserts a new record into the CreditReason table on the given connection
    '   and transaction and stores the new identity value in the row.
    ' *********************************************************************************
    Friend Shared Sub InsertAutoKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal drRow As clsRalbetoDbCreditReason.clsRalbetoDrCreditReason)


        ' Both commands carry the caller's transaction. The key written into the row is only valid
        ' once that transaction commits.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonDescription, @CreditReasonActive)"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditReasonDescription)
                ' A DBNull item in the row is sent as NULL.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = drRow.Item(FieldNameCreditReasonActive)

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

            ' The identity read needs the same connection and transaction, or SqlClient refuses it
            ' while the transaction is pending.
            Using scMaxCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' This is the same 15-second limit as the insert.
                scMaxCommand.CommandTimeout = 15

                ' The raw scalar is stored; any conversion to the key column's type is left to the
                ' row.
                drRow.Item(FieldNameCreditReasonID) = scMaxCommand.ExecuteScalar
            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.InsertAutoKeys: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Inserts a new record with the row's key into the CreditReason table on the
    '   given connection and transaction.
    ' *********************************************************************************
    Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal drRow As clsRalbetoDbCreditReason.clsRalbetoDrCreditReason)

        ' The row's key must be set before the call. The transaction must belong to scConnection,
        ' and committing is the caller's job.
        Try

            ' Build this SQL INSERT statement.
            Dim strSql As String = _
                "INSERT INTO [CreditReason] " & _
                "([CreditReasonID], [CreditReasonDescription], [CreditReasonActive]) " & _
                "VALUES (@CreditReasonID, @CreditReasonDescription, @CreditReasonActive)"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonID", Data.SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                ' A DBNull item is sent as NULL.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditReasonDescription)
                ' The name must match the @CreditReasonActive placeholder.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = drRow.Item(FieldNameCreditReasonActive)

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Insert: " & _
                "Error inserting record to table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Public Updates"


    ' *********************************************************************************
    '   Updates a record in the CreditReason table for all fields
    '   using its own connection.
    ' *********************************************************************************
    Friend Shared Sub Update( _
        ByVal intCreditReasonID As Integer, _
        ByVal strCreditReasonDescription As String, _
        ByVal blnCreditReasonActive As Boolean)


        ' If no record has this ID, ExecuteNonQuery affects 0 rows, the count is ignored, and the
        ' call returns without error.
        Try

            ' Both fields are always overwritten, so the caller must pass the current value of any
            ' field not meant to change. The ParamArray overload sets only chosen fields.
            Dim strSql As String = _
                "UPDATE [CreditReason] SET [CreditReasonDescription] = @CreditReasonDescription, " & _
                "[CreditReasonActive] = @CreditReasonActive " & _
                "WHERE [CreditReasonID] = @CreditReasonID"

            ' Create the connection and command objects.  They will be
            ' dispose properly by this using block (end using block).
            Using scConnection As SqlClient.SqlConnection = _
                New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Create the command and set its properties.
                Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSql, scConnection)

                    ' Always set CommandTimeout.
                    scCommand.CommandTimeout = 15

                    ' Add parameters for each table field, providing the name, type, and value.
                    scCommand.Parameters.Add( _
                        "@CreditReasonID", Data.SqlDbType.Int).Value = intCreditReasonID
                    ' A description of Nothing leaves the parameter unsent, and the server rejects
                    ' the statement.
                    scCommand.Parameters.Add( _
                        "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = strCreditReasonDescription
                    ' SqlClient binds by name, so the order of these Add calls does not matter.
                    scCommand.Parameters.Add( _
                        "@CreditReasonActive", Data.SqlDbType.Bit).Value = blnCreditReasonActive

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch exThred As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Update: " & _
                "Error updating record in table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Updates a record in the CreditReason table for all fields
    '   using its own connection.
    ' *********************************************************************************
    Friend Shared Sub Update( _
        ByVal drRow As clsRalbetoDbCreditReason.clsRalbetoDrCreditReason)


        ' The row's key selects the record. If that key is DBNull, the WHERE clause matches
        ' nothing under the default ANSI_NULLS setting, and the call changes nothing without
        ' error.
        Try

            ' All fields are overwritten from the row, so every item must hold the value to keep.
            Dim strSql As String = _
                "UPDATE [CreditReason] SET [CreditReasonDescription] = @CreditReasonDescription, " & _
                "[CreditReasonActive] = @CreditReasonActive " & _
                "WHERE [CreditReasonID] = @CreditReasonID"

            ' Create the connection and command objects.  They will be
            ' dispose properly by this using block (end using block).
            Using scConnection As SqlClient.SqlConnection = _
                New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Create the command and set its properties.
                Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSql, scConnection)

                    ' Always set CommandTimeout.
                    scCommand.CommandTimeout = 15

                    ' Add parameters for each table field, providing the name, type, and value.
                    scCommand.Parameters.Add( _
                        "@CreditReasonID", Data.SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                    ' A DBNull in the row stores NULL in that column.
                    scCommand.Parameters.Add( _
                        "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditReasonDescription)
                    ' The name must match the @CreditReasonActive placeholder.
                    scCommand.Parameters.Add( _
                        "@CreditReasonActive", Data.SqlDbType.Bit).Value = drRow.Item(FieldNameCreditReasonActive)

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch exThred As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Update: " & _
                "Error updating record in table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Updates a record in the CreditReason table for the fields given as
    '   parameters, using its own connection.
    ' *********************************************************************************
    Friend Shared Sub Update( _
        ByVal intCreditReasonID As Integer, _
        ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Process through the parameters, building the fields to update.
        Dim alsFields As New System.Collections.Generic.List(Of String)

        ' The field list is built inside the Try, so the missing-'@' exception below is caught
        ' here and wrapped again with the Update prefix.
        Try

            ' Each parameter name without its '@' becomes a column name in the SQL text, so every
            ' name must be a real CreditReason column. For example, "@CreditReasonActive" yields
            ' "[CreditReasonActive] = @CreditReasonActive". An empty list leaves "SET  WHERE",
            ' which the server rejects.
            For Each spCurrent As SqlClient.SqlParameter In aspParams

                ' Verify the leading '@'.
                If Not spCurrent.ParameterName.StartsWith("@") Then
                    ' Without the '@', the parameter would not match the placeholder written into
                    ' the SQL.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & _
                        spCurrent.ParameterName)
                End If

                ' Store the field.
                alsFields.Add("[" & _
                    spCurrent.ParameterName.TrimStart(New Char() {"@"c}) & _
                    "] = " & spCurrent.ParameterName)

            Next

            ' Create the SQL.
            Dim strSql As String = _
                "UPDATE [CreditReason] SET " & _
                String.Join(", ", alsFields.ToArray) & " " & _
                "WHERE [CreditReasonID] = @CreditReasonID"

            ' Create the connection and command objects.  They will be
            ' dispose properly by this using block (end using block).
            Using scConnection As SqlClient.SqlConnection = _
                New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Open the connection.
                scConnection.Open()

                ' Create the command and set its properties.
                Using scCommand As SqlClient.SqlCommand = _
                    New SqlClient.SqlCommand(strSql, scConnection)

                    ' Always set CommandTimeout.
                    scCommand.CommandTimeout = 15

                    ' Add a parameter for the primary key.
                    scCommand.Parameters.Add("@CreditReasonID", Data.SqlDbType.Int).Value = intCreditReasonID

                    ' Add the parameters to update.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute the command.
                    scCommand.ExecuteNonQuery()

                End Using

                ' Close the connection.
                scConnection.Close()
            End Using

        Catch exThred As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Update: " & _
                "Error updating record in table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Updates a record in the CreditReason table for all fields
    '   on the given connection.
    ' *********************************************************************************
    Friend Shared Sub Update( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intCreditReasonID As Integer, _
        ByVal strCreditReasonDescription As String, _
        ByVal blnCreditReasonActive As Boolean)


        ' The caller owns the connection: it must be open, it is left open, and it must have no
        ' pending transaction.
        Try

            ' Both fields are always overwritten. If no record has the ID, 0 rows change and no
            ' error is raised.
            Dim strSql As String = _
                "UPDATE [CreditReason] SET [CreditReasonDescription] = @CreditReasonDescription, " & _
                "[CreditReasonActive] = @CreditReasonActive " & _
                "WHERE [CreditReasonID] = @CreditReasonID"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonID", Data.SqlDbType.Int).Value = intCreditReasonID
                ' A description of Nothing leaves the parameter unsent, and the server rejects the
                ' statement.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = strCreditReasonDescription
                ' The Boolean is sent as bit 1 or 0.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = blnCreditReasonActive

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Update: " & _
                "Error updating record in table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


    ' *********************************************************************************
    '   Updates a record in the CreditReason table for all fields
    '   on the given connection.
    ' *********************************************************************************
    Friend Shared Sub Update( _
        ByVal scConnection As SqlClient.SqlConnection, _
        ByVal drRow As clsRalbetoDbCreditReason.clsRalbetoDrCreditReason)


        ' The caller's connection must be open and is left open. A DBNull key in the row matches
        ' no record and changes nothing.
        Try

            ' Every field is taken from the row, so the row must carry the values to keep.
            Dim strSql As String = _
                "UPDATE [CreditReason] SET [CreditReasonDescription] = @CreditReasonDescription, " & _
                "[CreditReasonActive] = @CreditReasonActive " & _
                "WHERE [CreditReasonID] = @CreditReasonID"

            ' Create the command and set its properties.
            Using scCommand As SqlClient.SqlCommand = _
                New SqlClient.SqlCommand(strSql, scConnection)

                ' Always set CommandTimeout.
                scCommand.CommandTimeout = 15

                ' Add parameters for each table field, providing the name, type, and value.
                scCommand.Parameters.Add( _
                    "@CreditReasonID", Data.SqlDbType.Int).Value = drRow.Item(FieldNameCreditReasonID)
                ' A DBNull item is sent as NULL.
                scCommand.Parameters.Add( _
                    "@CreditReasonDescription", Data.SqlDbType.VarChar).Value = drRow.Item(FieldNameCreditReasonDescription)
                ' The name must match the @CreditReasonActive placeholder in strSql.
                scCommand.Parameters.Add( _
                    "@CreditReasonActive", Data.SqlDbType.Bit).Value = drRow.Item(FieldNameCreditReasonActive)

                ' Execute the command.
                scCommand.ExecuteNonQuery()

            End Using

        Catch exThread As Threading.ThreadAbortException

            ' Fix for the ThreadAbortedException when closing the form rapidly or 
            ' at an inopportune time (e.g., when the page is loading).  Simply
            ' rethrow this exception.
            Throw

        Catch ex As Exception

            ' Any other exception is to be reported back to the user.
            Throw New System.ApplicationException( _
                "clsRalbetoDbCreditReason.Update: " & _
                "Error updating record in table ""CreditReason"": " & ex.Message, ex)

        End Try

    End Sub


#End Region

End Class
