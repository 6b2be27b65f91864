Option Strict On

Partial Friend NotInheritable Class clsRalbetoDbOrdersLocation

    ''' <summary>
    ''' The name constants index the data row and must match both its column names and the table's
    ''' column names. The type constants match the SqlDbType used for each parameter below.
    ''' </summary>
    Public Const FieldNameOrdersLocationID As String = "OrdersLocationID"
    Public Const FieldTypeOrdersLocationID As SqlDbType = SqlDbType.Int
    Public Const FieldNameOrdersLocationDescription As String = "OrdersLocationDescription"
    Public Const FieldTypeOrdersLocationDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNameOrdersLocationActive As String = "OrdersLocationActive"
    Public Const FieldTypeOrdersLocationActive As SqlDbType = SqlDbType.Bit

#Region "INSERT"

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] and returns the newly created PK.
    ''' </summary>
    Friend Overloads Shared Function Insert(strOrdersLocationDescription As String, blnOrdersLocationActive As Boolean) As Integer

        ' Opens and owns its own connection, and the Using block releases it even when a command
        ' fails. There is no transaction, so the INSERT and the identity read are two separate
        ' statements in the same session.
        Try

            ' A description of Nothing is not sent as NULL. SqlClient treats a parameter whose
            ' Value is Nothing as not supplied, and the statement fails. An empty string is stored
            ' as an empty string.
            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationDescription, @OrdersLocationActive)"

            Using scCN = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scCN.Open()

                ' Set up an INSERT command to save the record
                Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scCN)
                    ' The timeout is in seconds. When it runs out, the SqlException it raises is
                    ' wrapped below like any other failure.
                    cmdInsert.CommandTimeout = 15

                    ' Populate the fields
                    cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = strOrdersLocationDescription
                    ' The Boolean is sent as a bit: True becomes 1 and False becomes 0.
                    cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = blnOrdersLocationActive

                    cmdInsert.ExecuteNonQuery()

                End Using

                Dim intID As Integer

                ' @@Identity is kept per connection, so it must be read on the same connection as
                ' the INSERT. No other insert may run on that connection between the two commands.
                ' It comes back as a SQL numeric, which ExecuteScalar returns as a Decimal.
                Using cmdIdentity = New SqlClient.SqlCommand("SELECT @@Identity", scCN)
                    cmdIdentity.CommandTimeout = 15
                    ' CInt turns the Decimal into an Integer, e.g. 42D becomes 42. If the session
                    ' has produced no identity value the result is DBNull, CInt throws
                    ' InvalidCastException, and the error is wrapped below.
                    intID = CInt(cmdIdentity.ExecuteScalar())
                End Using

                scCN.Close()

                ' Send the newly created ID to the caller
                Return intID
            End Using

        Catch exSql As Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not disguised as an
            ' ApplicationException. Every other failure is wrapped.
            Throw
        Catch exp As Exception
            ' The original exception is kept as InnerException, so SQL Server details such as the
            ' error number are still reachable there. The message names the method and the table,
            ' then repeats the original message.
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Insert: Error inserting record to table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] with a manually entered primary key.
    ''' </summary>
    Friend Overloads Shared Sub Insert(
                intOrdersLocationID As Integer,
                strOrdersLocationDescription As String,
                blnOrdersLocationActive As Boolean)

        ' The ID is sent explicitly, with IDENTITY_INSERT switched on for the table around the
        ' insert. An ID already in the table breaks the primary key, and that failure is wrapped
        ' below.
        Try

            Const strSqlInsert As String = "" _
                & "SET IDENTITY_INSERT [OrdersLocation] ON; INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationID, @OrdersLocationDescription, @OrdersLocationActive); SET IDENTITY_INSERT [OrdersLocation] OFF"

            Using scCN = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scCN.Open()

                ' Set up an INSERT command to save the record
                Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scCN)
                    cmdInsert.CommandTimeout = 15

                    ' Populate the fields
                    cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = intOrdersLocationID
                    cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = strOrdersLocationDescription
                    cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = blnOrdersLocationActive

                    cmdInsert.ExecuteNonQuery()

                End Using

                scCN.Close()

            End Using

        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Insert: Error inserting record to table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] using the field values in a <c>clsRalbetoDrOrdersLocation</c> and enters the created PK back into that same row.
    ''' </summary>
    ''' <param name="drRow">
    ''' Uses the field values from a <c>clsRalbetoDrOrdersLocation</c> and enters the newly created PK back into the row.
    ''' <para>WARNING: Do not use this function if the primary key is unique but not an Identity field. Use the <c>Insert()</c> function that returns a PK or the one with a manual PK assignment instead.</para>
    ''' </param>
    ''' <remarks>
    ''' WARNING: Do not use this function if the primary key is unique but not an Identity field.
    ''' Use the <c>Insert()</c> function that returns a PK or the one with a manual PK assignment instead.
    ''' </remarks>
    Friend Overloads Shared Sub InsertAutoKeys(drRow As clsRalbetoDrOrdersLocation)

        ' The row's own OrdersLocationID is not sent. Whatever it held is overwritten with the
        ' value SQL Server issues.
        Try

            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationDescription, @OrdersLocationActive)"

            Using scCN = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scCN.Open()

                ' Set up an INSERT command to save the record
                Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scCN)
                    cmdInsert.CommandTimeout = 15

                    ' Populate the fields from the DataRow
                    cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrdersLocationDescription)
                    ' Values come from the row, so a DBNull.Value there is sent as SQL NULL. This
                    ' differs from the String overloads, where Nothing counts as a missing
                    ' parameter.
                    cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrdersLocationActive)

                    cmdInsert.ExecuteNonQuery()

                End Using

                ' Retrieve the IDENTITY / AutoNumber value issued for the record
                ' Send this back to the DataSet so we can accept/commit changes
                Using cmdIdentity = New SqlClient.SqlCommand("SELECT @@Identity", scCN)
                    cmdIdentity.CommandTimeout = 15
                    ' The value is stored exactly as ExecuteScalar returns it, without CInt, so
                    ' the row's column decides the conversion. AcceptChanges is not called here,
                    ' and the row state is left to the caller.
                    drRow(FieldNameOrdersLocationID) = cmdIdentity.ExecuteScalar()
                End Using

                scCN.Close()

            End Using

        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.InsertAutoKeys: Error inserting record to table ""OrdersLocation""" & ": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] using a manually entered PK using the field values in a <c>clsRalbetoDrOrdersLocation</c>.
    ''' </summary>
    ''' <param name="drRow">A <c>clsRalbetoDrOrdersLocation</c> containing the row values to be written.</param>
    Friend Overloads Shared Sub InsertManualKeys(drRow As clsRalbetoDrOrdersLocation)

        ' The key comes from the row, so the row's OrdersLocationID must be filled in before the
        ' call. A DBNull key is sent as NULL and is refused as a primary key value.
        Try

            Const strSqlInsert As String = "" _
                & "SET IDENTITY_INSERT [OrdersLocation] ON; INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationID, @OrdersLocationDescription, @OrdersLocationActive); SET IDENTITY_INSERT [OrdersLocation] OFF"

            Using scCN = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scCN.Open()

                ' Set up an INSERT command to save the record
                Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scCN)
                    cmdInsert.CommandTimeout = 15

                    ' Populate the fields from the DataRow
                    cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                    cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrdersLocationDescription)
                    cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrdersLocationActive)

                    cmdInsert.ExecuteNonQuery()

                End Using

                scCN.Close()

            End Using

        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Insert: Error inserting record to table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] using the given SqlClient.SqlConnection and returns the newly created PK.
    ''' </summary>
    Friend Overloads Shared Function Insert(
                scConnection As SqlClient.SqlConnection,
                strOrdersLocationDescription As String,
                blnOrdersLocationActive As Boolean) As Integer

        ' The caller owns the connection. It must already be open, and it is neither closed nor
        ' disposed here. If it has a pending local transaction, SqlClient refuses these commands
        ' with InvalidOperationException, because they are created without that transaction; use
        ' the transaction overload then.
        Try

            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationDescription, @OrdersLocationActive)"

            ' Set up an INSERT command to save the record
            Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scConnection)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = strOrdersLocationDescription
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = blnOrdersLocationActive

                cmdInsert.ExecuteNonQuery()

            End Using

            Dim intID As Integer

            ' The identity read uses the caller's connection too. The caller must not run any
            ' other insert on that connection, from another thread for example, until this method
            ' returns.
            Using cmdIdentity = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                cmdIdentity.CommandTimeout = 15
                intID = CInt(cmdIdentity.ExecuteScalar())
            End Using

            ' Send the newly created ID to the caller
            Return intID

        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Insert: Error inserting record to table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] with a manually entered primary key using the given SqlClient.SqlConnection.
    ''' </summary>
    Friend Overloads Shared Sub Insert(
                scConnection As SqlClient.SqlConnection,
                intOrdersLocationID As Integer,
                strOrdersLocationDescription As String,
                blnOrdersLocationActive As Boolean)

        ' Same ownership rule as the other supplied-connection overloads: the connection must be
        ' open and is left open. The explicit-ID rules of the self-connecting version also apply.
        Try

            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationID, @OrdersLocationDescription, @OrdersLocationActive)"

            ' Set up an INSERT command to save the record
            Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scConnection)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields
                cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = intOrdersLocationID
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = strOrdersLocationDescription
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = blnOrdersLocationActive

                cmdInsert.ExecuteNonQuery()

            End Using


        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Insert: Error inserting record to table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] using the given SqlClient.SqlConnection and using the field values in a <c>clsRalbetoDrOrdersLocation</c> and enters the created PK back into that same row.
    ''' </summary>
    ''' <param name="drRow">
    ''' Uses the field values from a <c>clsRalbetoDrOrdersLocation</c> and enters the newly created PK back into the row.
    ''' <para>WARNING: Do not use this function if the primary key is unique but not an Identity field. Use the <c>Insert()</c> function that returns a PK or the one with a manual PK assignment instead.</para>
    ''' </param>
    ''' <remarks>
    ''' WARNING: Do not use this function if the primary key is unique but not an Identity field.
    ''' Use the <c>Insert()</c> function that returns a PK or the one with a manual PK assignment instead.
    ''' </remarks>
    Friend Overloads Shared Sub InsertAutoKeys(
                scConnection As SqlClient.SqlConnection,
                drRow As clsRalbetoDrOrdersLocation)

        ' The connection must be open and is left open. The identity value is read on it straight
        ' after the INSERT and written into the row.
        Try

            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationDescription, @OrdersLocationActive)"

            ' Set up an INSERT command to save the record
            Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scConnection)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields from the DataRow
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrdersLocationDescription)
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrdersLocationActive)

                cmdInsert.ExecuteNonQuery()

            End Using

            ' Retrieve the IDENTITY / AutoNumber value issued for the record
            ' Send this back to the DataSet so we can accept/commit changes
            Using cmdIdentity = New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                cmdIdentity.CommandTimeout = 15
                ' As in the self-connecting version, the value is written as returned, and
                ' AcceptChanges is left to the caller.
                drRow(FieldNameOrdersLocationID) = cmdIdentity.ExecuteScalar()
            End Using


        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.InsertAutoKeys: Error inserting record to table ""OrdersLocation""" &
                ": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] with a manually entered primary key using the given SqlClient.SqlConnection and using the field values in a <c>clsRalbetoDrOrdersLocation</c>.
    ''' </summary>
    ''' <param name="drRow">A <c>clsRalbetoDrOrdersLocation</c> containing the row values to be written.</param>
    Friend Overloads Shared Sub InsertManualKeys(
                scConnection As SqlClient.SqlConnection,
                drRow As clsRalbetoDrOrdersLocation)

        ' The key comes from the row, and the caller's open connection is used and left open.
        Try

            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationID, @OrdersLocationDescription, @OrdersLocationActive)"

            ' Set up an INSERT command to save the record
            Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scConnection)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields from the DataRow
                cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrdersLocationDescription)
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrdersLocationActive)

                cmdInsert.ExecuteNonQuery()

            End Using


        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Insert: Error inserting record to table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] using the given SqlClient.SqlConnection and SqlClient.SqlTransaction and returns the newly created PK.
    ''' </summary>
    Friend Overloads Shared Function Insert(
                scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction,
                strOrdersLocationDescription As String,
                blnOrdersLocationActive As Boolean) As Integer

        ' The connection must be the one the transaction was started on, and both commands must
        ' carry the transaction. SqlClient refuses a command that lacks it on a connection with a
        ' pending local transaction.
        Try

            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationDescription, @OrdersLocationActive)"

            ' Set up an INSERT command to save the record
            Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = strOrdersLocationDescription
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = blnOrdersLocationActive

                cmdInsert.ExecuteNonQuery()

            End Using

            Dim intID As Integer

            ' The identity read runs inside the same transaction as the INSERT. If the caller
            ' later rolls back, the returned ID names a row that no longer exists, and SQL Server
            ' does not hand that identity value out again.
            Using cmdIdentity = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdIdentity.CommandTimeout = 15
                intID = CInt(cmdIdentity.ExecuteScalar())
            End Using

            ' Send the newly created ID to the caller
            Return intID

        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Insert: Error inserting record to table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] with a manually entered primary key using the given SqlClient.SqlConnection and SqlClient.SqlTransaction.
    ''' </summary>
    Friend Overloads Shared Sub Insert(
                scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction,
                intOrdersLocationID As Integer,
                strOrdersLocationDescription As String,
                blnOrdersLocationActive As Boolean)

        ' The explicit ID is written inside the caller's transaction. A duplicate ID fails here
        ' rather than at commit.
        Try

            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationID, @OrdersLocationDescription, @OrdersLocationActive)"

            ' Set up an INSERT command to save the record
            Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields
                cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = intOrdersLocationID
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = strOrdersLocationDescription
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = blnOrdersLocationActive

                cmdInsert.ExecuteNonQuery()

            End Using


        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Insert: Error inserting record to table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] using the given SqlClient.SqlConnection and SqlClient.SqlTransaction and using the field values in a <c>clsRalbetoDrOrdersLocation</c> and enters the created PK back into that same row.
    ''' </summary>
    ''' <param name="drRow">
    ''' Uses the field values from a <c>clsRalbetoDrOrdersLocation</c> and enters the newly created PK back into the row.
    ''' <para>WARNING: Do not use this function if the primary key is unique but not an Identity field. Use the <c>Insert()</c> function that returns a PK or the one with a manual PK assignment instead.</para>
    ''' </param>
    ''' <remarks>
    ''' WARNING: Do not use this function if the primary key is unique but not an Identity field.
    ''' Use the <c>Insert()</c> function that returns a PK or the one with a manual PK assignment instead.
    ''' </remarks>
    Friend Overloads Shared Sub InsertAutoKeys(
                scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction,
                drRow As clsRalbetoDrOrdersLocation)

        ' Both commands carry the caller's transaction, so the ID written into the row belongs to
        ' an insert that stays uncommitted until the caller commits.
        Try

            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationDescription, @OrdersLocationActive)"

            ' Set up an INSERT command to save the record
            Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields from the DataRow
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrdersLocationDescription)
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrdersLocationActive)

                cmdInsert.ExecuteNonQuery()

            End Using

            ' Retrieve the IDENTITY / AutoNumber value issued for the record
            ' Send this back to the DataSet so we can accept/commit changes
            Using cmdIdentity = New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdIdentity.CommandTimeout = 15
                ' If the caller rolls back, this row still holds the issued ID, and that value
                ' will not be issued again.
                drRow(FieldNameOrdersLocationID) = cmdIdentity.ExecuteScalar()
            End Using


        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.InsertAutoKeys: Error inserting record to table ""OrdersLocation""" &
                ": " & exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a single row in table [OrdersLocation] with a manually entered primary key using the given SqlClient.SqlConnection and SqlClient.SqlTransaction and using the field values in a <c>clsRalbetoDrOrdersLocation</c>.
    ''' </summary>
    ''' <param name="drRow">A <c>clsRalbetoDrOrdersLocation</c> containing the row values to be written.</param>
    Friend Overloads Shared Sub InsertManualKeys(
                scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction,
                drRow As clsRalbetoDrOrdersLocation)

        ' The key comes from the row, and the INSERT joins the caller's transaction.
        Try

            Const strSqlInsert As String = "" _
                & "INSERT INTO [OrdersLocation] (" _
                & "[OrdersLocationID], [OrdersLocationDescription], [OrdersLocationActive]" _
                & ") VALUES (" _
                & "@OrdersLocationID, @OrdersLocationDescription, @OrdersLocationActive)"

            ' Set up an INSERT command to save the record
            Using cmdInsert = New SqlClient.SqlCommand(strSqlInsert, scConnection, stTransaction)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields from the DataRow
                cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrdersLocationDescription)
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrdersLocationActive)

                cmdInsert.ExecuteNonQuery()

            End Using


        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Insert: Error inserting record to table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

#End Region

#Region "UPDATE"

    ''' <summary>
    ''' Update a single row in table [OrdersLocation]. 
    ''' </summary>
    Friend Overloads Shared Sub Update(
                intOrdersLocationID As Integer,
                strOrdersLocationDescription As String,
                blnOrdersLocationActive As Boolean)

        ' If no row has this ID, the UPDATE affects 0 rows. The count from ExecuteNonQuery is
        ' ignored, so the call raises no error.
        Try

            Const strSqlUpdate As String = "" _
                    & "UPDATE [OrdersLocation] SET " _
                    & "[OrdersLocationDescription] = @OrdersLocationDescription, [OrdersLocationActive] = @OrdersLocationActive " _
                    & "WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scCN = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scCN.Open()

                Using cmdInsert = New SqlClient.SqlCommand(strSqlUpdate, scCN)
                    cmdInsert.CommandTimeout = 15

                    ' Populate the fields
                    cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = intOrdersLocationID
                    cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = strOrdersLocationDescription
                    cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = blnOrdersLocationActive

                    cmdInsert.ExecuteNonQuery()

                End Using

                scCN.Close()

            End Using

        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Update: Error updating record in table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Update a single row in table [OrdersLocation] using the field values in a <c>clsRalbetoDrOrdersLocation</c>.
    ''' </summary>
    ''' <param name="drRow">A <c>clsRalbetoDrOrdersLocation</c> containing the row values to be written.</param>
    Friend Overloads Shared Sub Update(drRow As clsRalbetoDrOrdersLocation)

        ' The row indexer reads the current value of each column. If the key itself was edited in
        ' the row, the new ID selects the row to update, and a missing match again passes
        ' silently.
        Try

            Const strSqlUpdate As String = "" _
                    & "UPDATE [OrdersLocation] SET " _
                    & "[OrdersLocationDescription] = @OrdersLocationDescription, [OrdersLocationActive] = @OrdersLocationActive " _
                    & "WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scCN = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scCN.Open()

                Using cmdInsert = New SqlClient.SqlCommand(strSqlUpdate, scCN)
                    cmdInsert.CommandTimeout = 15

                    ' Populate the fields from the DataRow
                    cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                    cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrdersLocationDescription)
                    cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrdersLocationActive)

                    cmdInsert.ExecuteNonQuery()

                End Using

                scCN.Close()

            End Using

        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Update: Error updating record in table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Update a single row in table [OrdersLocation] using the field values in a series of <c>SqlClient.SqlParameter</c>s.
    ''' A primary key value must be provided as the <c>PK</c> of the row to update.
    ''' The field values must be given in the form of <c>SqlParameter</c>s.
    ''' </summary>
    ''' <example>
    ''' <code>clsRalbetoDbOrdersLocation.Update(pk, New SqlParameter("@ColumnName1", value1), New SqlParameter("@ColumnName2", value2)...)</code>
    ''' </example>
    Friend Overloads Shared Sub Update(intOrdersLocationID As Integer, ParamArray aspParams() As SqlClient.SqlParameter)

        ' Only the columns named by the parameters are changed; every other column keeps its
        ' value. The row to update is always chosen by intOrdersLocationID.
        Try

            ' Build the UPDATE Sql Statement dynamically based on
            ' the number of parameters listed
            Dim lst As New List(Of String)

            ' Add each parameter name to the list of fields to update
            For Each param In aspParams
                ' Will verify the incoming parameter name is proper and throw a meaningful error
                If Not param.ParameterName.StartsWith("@") Then
                    ' The leading "@" is checked on its own first so that a missing "@" gets its
                    ' own error message rather than the general invalid-characters one.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & param.ParameterName)
                End If
                ' Each parameter name is pasted into the SQL text as a column name, so it is
                ' limited to "@" followed by letters, digits and underscores. This rules out "]",
                ' spaces and quotes, which could otherwise end the bracketed name. Only names
                ' reach the SQL text; values still travel as parameters.
                If Not System.Text.RegularExpressions.Regex.IsMatch(param.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name contains invalid characters. Parameter: " & param.ParameterName)
                End If
                ' The column name is the parameter name without its "@". For example,
                ' "@OrdersLocationActive" becomes "[OrdersLocationActive] =
                ' @OrdersLocationActive".
                lst.Add("[" & param.ParameterName.TrimStart("@"c) & "] = " & param.ParameterName)
            Next

            ' With no parameters the list is empty and the text reads "SET  WHERE". SQL Server
            ' rejects that as a syntax error, which is wrapped below. Callers must not pass
            ' "@OrdersLocationID", because that name is added below for the WHERE clause and would
            ' then be declared twice.
            Dim strSqlUpdate As String = "" _
                & "UPDATE [OrdersLocation] SET " _
                & String.Join(", ", lst.ToArray) _
                & " WHERE [OrdersLocationID] = @OrdersLocationID"

            Using scCN = New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                scCN.Open()

                Using cmdInsert = New SqlClient.SqlCommand(strSqlUpdate, scCN)
                    ' The caller's SqlParameter objects are attached to this command's collection
                    ' below. A SqlParameter can belong to only one collection at a time, so each
                    ' call needs newly built parameter objects.
                    cmdInsert.CommandTimeout = 15

                    ' Populate the PK field
                    cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = intOrdersLocationID
                    ' Populate the remaining fields from the parameter collection
                    cmdInsert.Parameters.AddRange(aspParams)

                    cmdInsert.ExecuteNonQuery()

                End Using

                scCN.Close()

            End Using

        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Update: Error updating record in table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Update a single row in table [OrdersLocation] using the given SqlClient.SqlConnection.
    ''' A primary key value must be provided as the <c>PK</c> of the row to update.
    ''' </summary>
    Friend Overloads Shared Sub Update(
                scConnection As SqlClient.SqlConnection,
                intOrdersLocationID As Integer,
                strOrdersLocationDescription As String,
                blnOrdersLocationActive As Boolean)

        ' The caller's connection must be open and is left open. Here too, a pending local
        ' transaction on it makes SqlClient refuse the command.
        Try

            Const strSqlUpdate As String = "" _
                    & "UPDATE [OrdersLocation] SET " _
                    & "[OrdersLocationDescription] = @OrdersLocationDescription, [OrdersLocationActive] = @OrdersLocationActive " _
                    & "WHERE [OrdersLocationID] = @OrdersLocationID"

            Using cmdInsert = New SqlClient.SqlCommand(strSqlUpdate, scConnection)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields
                cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = intOrdersLocationID
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = strOrdersLocationDescription
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = blnOrdersLocationActive

                cmdInsert.ExecuteNonQuery()

            End Using


        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Update: Error updating record in table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Update a single row in table [OrdersLocation] using the given SqlClient.SqlConnection and using the field values in a <c>clsRalbetoDrOrdersLocation</c>.
    ''' A primary key value must be provided as the <c>PK</c> of the row to update as part of the given <c>clsRalbetoDrOrdersLocation</c>.
    ''' </summary>
    ''' <param name="drRow">A <c>clsRalbetoDrOrdersLocation</c> containing the row values to be written along with the <c>PK</c> of the row to update.</param>
    Friend Overloads Shared Sub Update(
                scConnection As SqlClient.SqlConnection,
                drRow As clsRalbetoDrOrdersLocation)

        ' Uses the row's current ID value on the caller's open connection. It raises no error when
        ' no row matches.
        Try

            Const strSqlUpdate As String = "" _
                    & "UPDATE [OrdersLocation] SET " _
                    & "[OrdersLocationDescription] = @OrdersLocationDescription, [OrdersLocationActive] = @OrdersLocationActive " _
                    & "WHERE [OrdersLocationID] = @OrdersLocationID"

            Using cmdInsert = New SqlClient.SqlCommand(strSqlUpdate, scConnection)
                cmdInsert.CommandTimeout = 15

                ' Populate the fields from the DataRow
                cmdInsert.Parameters.Add("@OrdersLocationID", System.Data.SqlDbType.Int).Value = drRow(FieldNameOrdersLocationID)
                cmdInsert.Parameters.Add("@OrdersLocationDescription", System.Data.SqlDbType.VarChar).Value = drRow(FieldNameOrdersLocationDescription)
                cmdInsert.Parameters.Add("@OrdersLocationActive", System.Data.SqlDbType.Bit).Value = drRow(FieldNameOrdersLocationActive)

                cmdInsert.ExecuteNonQuery()

            End Using


        Catch exSql As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException(
                "clsRalbetoDbOrdersLocation.Update: Error updating record in table ""OrdersLocation"": " &
                exp.Message, exp)
        End Try

    End Sub
#End Region


End Class
