' Inserts and updates rows of the UnitOfMeasure table through parameterized SQL, each operation
' offered in three forms: one that opens and closes its own connection from
' Connection.RalbetoConnectionString, one that runs on a connection the caller has already opened,
' and one that also enlists the caller's transaction. Auto-key inserts let the database assign
' UnitOfMeasureID and read it back with SELECT @@Identity on the same connection, either returning
' it or writing it into the clsRalbetoDrUnitOfMeasure row. Row-based overloads read and write
' column values through the row's indexer, keyed by the FieldName constants. Every method rethrows
' ThreadAbortException unchanged and wraps any other failure in an ApplicationException whose
' message names the method and the table.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbUnitOfMeasure

#Region "Constructor"

    ''' <summary>
    ''' All operations are Shared and no instance state exists, so callers never need an instance to
    ''' reach them.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region "Constants"

    ''' <summary>
    ''' Field name constant for the database column: UnitOfMeasureID
    ''' This field is an identity, autonumber, or similar field type
    ''' </summary>
    Public Const FieldNameUnitOfMeasureID As String = "UnitOfMeasureID"
    ''' <summary>
    ''' Field type constant for the database column: UnitOfMeasureID
    ''' This field is an identity, autonumber, or similar field type
    ''' </summary>
    Public Const FieldTypeUnitOfMeasureID As SqlDbType = SqlDbType.Int

    ''' <summary>
    ''' Field name constant for the database column: UnitOfMeasureDescription
    ''' </summary>
    Public Const FieldNameUnitOfMeasureDescription As String = "UnitOfMeasureDescription"
    ''' <summary>
    ''' Field type constant for the database column: UnitOfMeasureDescription
    ''' </summary>
    Public Const FieldTypeUnitOfMeasureDescription As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Field name constant for the database column: UnitOfMeasureActive
    ''' </summary>
    Public Const FieldNameUnitOfMeasureActive As String = "UnitOfMeasureActive"
    ''' <summary>
    ''' Field type constant for the database column: UnitOfMeasureActive
    ''' </summary>
    Public Const FieldTypeUnitOfMeasureActive As SqlDbType = SqlDbType.Bit

#End Region

#Region "Insert"

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure".
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' 'Return value: Numeric value of the identity or autonumber value for the new record.
    ''' </remarks>
    ''' Parameter: strUnitOfMeasureDescription - [nvarchar(50)]
    ''' Parameter: blnUnitOfMeasureActive - [bit]
    ''' ------------------------------------------------------------------------
    Friend Shared Function Insert(ByVal strUnitOfMeasureDescription As String, ByVal blnUnitOfMeasureActive As Boolean) As Integer

        ' Any failure below, from opening the connection to reading the identity, ends in one of
        ' the two Catch blocks at the end.
        Try

            ' UnitOfMeasureID is left out of the column list so the database assigns the identity
            ' value itself.
            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureDescription, @UnitOfMeasureActive)"

            ' A connection opened here cannot share a caller's transaction; the Using block
            ' disposes it even when a statement throws.
            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    ' Each statement gets 15 seconds before the client raises a timeout, which
                    ' surfaces as the wrapped ApplicationException.
                    scCommand.CommandTimeout = 15

                    ' The NVarChar parameter is added without a size, so ADO.NET infers it from
                    ' the value; a Nothing string leaves the parameter without a value and SQL
                    ' Server rejects the command instead of storing NULL.
                    scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = strUnitOfMeasureDescription
                    ' The Boolean is sent as bit, True as 1 and False as 0.
                    scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = blnUnitOfMeasureActive

                    ' The affected-row count from ExecuteNonQuery is not checked.
                    scCommand.ExecuteNonQuery()
                End Using

                ' @@Identity returns the last identity generated in this session, so it has to run
                ' after the insert and on the same open connection; run on a fresh connection it
                ' would return NULL.
                Using scFetchId As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                    scFetchId.CommandTimeout = 15
                    ' ExecuteScalar returns @@Identity as a boxed Decimal, which CType converts,
                    ' e.g. 42D becomes 42; a DBNull result makes CType throw, and that ends in the
                    ' wrapped ApplicationException.
                    Insert = CType(scFetchId.ExecuteScalar(), Integer)
                End Using

                ' Dispose at End Using would also close the connection; the explicit Close changes
                ' nothing when the block runs through.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' The abort is rethrown as it is, so callers see a ThreadAbortException rather than an
            ' ApplicationException.
            Throw
        Catch exError As Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the method and table name.
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Insert: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Function
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure" with the specified key.
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' Parameter: intUnitOfMeasureID - [int]
    ''' Parameter: strUnitOfMeasureDescription - [nvarchar(50)]
    ''' Parameter: blnUnitOfMeasureActive - [bit]
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal intUnitOfMeasureID As Integer, ByVal strUnitOfMeasureDescription As String, ByVal blnUnitOfMeasureActive As Boolean)

        ' The caller chooses the key here; nothing checks whether that ID is already present, so a
        ' clash surfaces only as a database error wrapped below.
        Try

            ' Writing an explicit value into the identity column needs IDENTITY_INSERT ON, so the
            ' batch turns it on, inserts, and turns it off again within the same session.
            Dim strSql As String = _
                               "SET IDENTITY_INSERT [UnitOfMeasure] ON; INSERT INTO [UnitOfMeasure] ([UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureID, @UnitOfMeasureDescription, @UnitOfMeasureActive); SET IDENTITY_INSERT [UnitOfMeasure] OFF"

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The caller's key goes into the identity column unchanged.
                    scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                    scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = strUnitOfMeasureDescription
                    scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = blnUnitOfMeasureActive

                    scCommand.ExecuteNonQuery()
                End Using

                ' No identity is read back because the key was supplied by the caller.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message prefix reads Insert for this overload too.
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Insert: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure" for the specific row.
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' 'Return value: Numeric value of the identity or autonumber value for the new record, set as the field value in the row.
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrUnitOfMeasure)

        ' Same insert as the auto-key Insert function, but the values come from the row and the
        ' new key is written back into it.
        Try

            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureDescription, @UnitOfMeasureActive)"

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The parameter value is whatever the row's indexer returns for the column
                    ' name, passed as an Object; the parameter type stays NVarChar regardless.
                    scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasureDescription)
                    scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = drRow(FieldNameUnitOfMeasureActive)

                    scCommand.ExecuteNonQuery()
                End Using

                Using scFetchId As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                    scFetchId.CommandTimeout = 15
                    ' The raw scalar object is stored in the row's ID field without conversion, so
                    ' the row's indexer decides how it is kept; afterwards the row carries its new
                    ' key and can be passed to Update(drRow).
                    drRow(clsRalbetoDbUnitOfMeasure.FieldNameUnitOfMeasureID) = scFetchId.ExecuteScalar()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' This message names InsertAutoKeys, unlike the other row-based insert.
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.InsertAutoKeys: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure" for the specific row.
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrUnitOfMeasure)

        ' Explicit-key insert driven by the row, opening and closing its own connection like the
        ' keyed Insert overload.
        Try

            Dim strSql As String = _
                               "SET IDENTITY_INSERT [UnitOfMeasure] ON; INSERT INTO [UnitOfMeasure] ([UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureID, @UnitOfMeasureDescription, @UnitOfMeasureActive); SET IDENTITY_INSERT [UnitOfMeasure] OFF"

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The key is taken from the row, so the row must already hold the desired ID
                    ' before the call.
                    scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
                    scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasureDescription)
                    scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = drRow(FieldNameUnitOfMeasureActive)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message prefix reads Insert, the same as the Insert overloads.
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Insert: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure".
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' Parameter: strUnitOfMeasureDescription - [nvarchar(50)]
    ''' Parameter: blnUnitOfMeasureActive - [bit]
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strUnitOfMeasureDescription As String, ByVal blnUnitOfMeasureActive As Boolean) As Integer

        ' The caller owns the connection: it must already be open, and this method neither opens
        ' nor closes it.
        Try

            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureDescription, @UnitOfMeasureActive)"

            ' The command gets no transaction, so if the caller's connection has a pending local
            ' transaction SqlClient throws InvalidOperationException; the transaction overloads
            ' cover that case.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = strUnitOfMeasureDescription
                scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = blnUnitOfMeasureActive

                scCommand.ExecuteNonQuery()
            End Using

            ' Reading @@Identity on the caller's connection returns the last identity that session
            ' generated, which is this insert's only if nothing else inserts on the connection in
            ' between.
            Using scFetchId As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                scFetchId.CommandTimeout = 15
                ' Returning inside the Using block still disposes the command before the value
                ' reaches the caller.
                Return CType(scFetchId.ExecuteScalar(), Integer)
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Insert: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Function
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure" with the specified key.
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' Parameter: intUnitOfMeasureID - [int]
    ''' Parameter: strUnitOfMeasureDescription - [nvarchar(50)]
    ''' Parameter: blnUnitOfMeasureActive - [bit]
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer, ByVal strUnitOfMeasureDescription As String, ByVal blnUnitOfMeasureActive As Boolean)

        ' Unlike the own-connection keyed overload, this batch doesn't switch IDENTITY_INSERT, so
        ' an explicit identity value is accepted only if the caller's session has already turned
        ' it on for this table.
        Try

            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureID, @UnitOfMeasureDescription, @UnitOfMeasureActive)"

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' The caller's key is sent as int with no range or existence check.
                scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = strUnitOfMeasureDescription
                scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = blnUnitOfMeasureActive

                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Any failure, including a rejected explicit identity value, arrives here and is
            ' wrapped.
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Insert: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure" for the specific row.
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' 'Return value: Numeric value of the identity or autonumber value for the new record, set as the field value in the row.
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrUnitOfMeasure)

        ' Auto-key insert on the caller's open connection; the connection is left open for the
        ' caller.
        Try

            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureDescription, @UnitOfMeasureActive)"

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' Values come from the row's indexer by column name.
                scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasureDescription)
                scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = drRow(FieldNameUnitOfMeasureActive)

                scCommand.ExecuteNonQuery()
            End Using

            Using scFetchId As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                scFetchId.CommandTimeout = 15
                ' The session's last identity value is written into the row as the raw scalar
                ' object.
                drRow(clsRalbetoDbUnitOfMeasure.FieldNameUnitOfMeasureID) = scFetchId.ExecuteScalar()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.InsertAutoKeys: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure" for the specific row.
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrUnitOfMeasure)

        ' The same IDENTITY_INSERT precondition applies here: the caller's session must already
        ' allow explicit values for this table.
        Try

            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureID, @UnitOfMeasureDescription, @UnitOfMeasureActive)"

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' The key comes from the row rather than from a parameter of the method.
                scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
                scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasureDescription)
                scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = drRow(FieldNameUnitOfMeasureActive)

                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message prefix reads Insert, the same as the Insert overloads.
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Insert: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure".
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' 'Return value: Numeric value of the identity or autonumber value for the new record.
    ''' </remarks>
    ''' Parameter: strUnitOfMeasureDescription - [nvarchar(50)]
    ''' Parameter: blnUnitOfMeasureActive - [bit]
    ''' ------------------------------------------------------------------------
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strUnitOfMeasureDescription As String, ByVal blnUnitOfMeasureActive As Boolean) As Integer

        ' Both statements join the caller's transaction, so the insert commits or rolls back with
        ' the caller's other work.
        Try

            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureDescription, @UnitOfMeasureActive)"

            ' The transaction must belong to scConnection; SqlClient throws
            ' InvalidOperationException when it does not, and that is wrapped below.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = strUnitOfMeasureDescription
                scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = blnUnitOfMeasureActive

                scCommand.ExecuteNonQuery()
            End Using

            ' The identity fetch must use the same transaction as well, or SqlClient refuses to
            ' run it on a connection with a pending transaction.
            Using scFetchId As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scFetchId.CommandTimeout = 15
                ' If the caller later rolls back, the returned ID no longer exists in the table,
                ' and identity values consumed by a rolled-back insert are not handed out again.
                Return CType(scFetchId.ExecuteScalar(), Integer)
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Insert: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Function
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure" with the specified key.
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' Parameter: intUnitOfMeasureID - [int]
    ''' Parameter: strUnitOfMeasureDescription - [nvarchar(50)]
    ''' Parameter: blnUnitOfMeasureActive - [bit]
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intUnitOfMeasureID As Integer, ByVal strUnitOfMeasureDescription As String, ByVal blnUnitOfMeasureActive As Boolean)

        Try

            ' The explicit key needs IDENTITY_INSERT ON in the caller's session, as in the other
            ' keyed inserts on a caller's connection. Setting it within the same transaction keeps
            ' it in the same session.
            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureID, @UnitOfMeasureDescription, @UnitOfMeasureActive)"

            ' The caller's transaction is attached here, so the insert is undone if the caller
            ' rolls back.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' The key is passed through unchecked, so a clash with an existing ID is reported
                ' only by the database.
                scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = strUnitOfMeasureDescription
                scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = blnUnitOfMeasureActive

                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Insert: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure" for the specific row.
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' 'Return value: Numeric value of the identity or autonumber value for the new record, set as the field value in the row.
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrUnitOfMeasure)

        ' Auto-key insert inside the caller's transaction, writing the new ID into the row.
        Try

            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureDescription, @UnitOfMeasureActive)"

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' Column values are read from the row by the same name constants the row type is
                ' indexed with.
                scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasureDescription)
                scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = drRow(FieldNameUnitOfMeasureActive)

                scCommand.ExecuteNonQuery()
            End Using

            Using scFetchId As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scFetchId.CommandTimeout = 15
                ' The row receives the key before the caller commits, so after a rollback the row
                ' still holds an ID that is not in the table.
                drRow(clsRalbetoDbUnitOfMeasure.FieldNameUnitOfMeasureID) = scFetchId.ExecuteScalar()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.InsertAutoKeys: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Inserts a new record in the database table "UnitOfMeasure" for the specific row.
    ''' </summary>
    ''' <remarks>
    ''' Does not handle duplicate exceptions.
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrUnitOfMeasure)

        ' Explicit-key insert from the row inside the caller's transaction; it needs
        ' IDENTITY_INSERT already ON in that session, as with the other keyed inserts on a
        ' caller's connection.
        Try

            Dim strSql As String = _
                               "INSERT INTO [UnitOfMeasure] ([UnitOfMeasureID], [UnitOfMeasureDescription], [UnitOfMeasureActive]) " & _
                               "VALUES (@UnitOfMeasureID, @UnitOfMeasureDescription, @UnitOfMeasureActive)"

            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 15

                ' The row must already carry the ID to insert.
                scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
                scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasureDescription)
                scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = drRow(FieldNameUnitOfMeasureActive)

                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message prefix reads Insert, the same as the Insert overloads.
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Insert: Error inserting record to table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

#Region "Update"

    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Updates a record in the database table "UnitOfMeasure".
    ''' </summary>
    ''' <remarks>
    ''' Parameter: intUnitOfMeasureID - [int]
    ''' Parameter: strUnitOfMeasureDescription - [nvarchar(50)]
    ''' Parameter: blnUnitOfMeasureActive - [bit]
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal intUnitOfMeasureID As Integer, ByVal strUnitOfMeasureDescription As String, ByVal blnUnitOfMeasureActive As Boolean)

        ' Overwrites both non-key columns of the row whose key matches.
        Try

            ' An ID that matches no row updates nothing and raises no error, because the
            ' affected-row count is never checked.
            Dim strSql As String = _
                               "UPDATE [UnitOfMeasure] " & _
                               "SET [UnitOfMeasureDescription] = @UnitOfMeasureDescription, [UnitOfMeasureActive] = @UnitOfMeasureActive " & _
                               "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The key parameter is used only in the WHERE clause and is never written.
                    scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                    scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = strUnitOfMeasureDescription
                    scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = blnUnitOfMeasureActive

                    ' The result of ExecuteNonQuery is discarded, so a zero-row update looks the
                    ' same as a successful one.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Update: Error updating record in table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Updates a record in the database table "UnitOfMeasure".
    ''' That is identified by the specified row.
    ''' </summary>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrUnitOfMeasure)

        ' The row supplies the key for the WHERE clause and new values for both other columns, so
        ' every non-key column is overwritten.
        Try

            Dim strSql As String = _
                               "UPDATE [UnitOfMeasure] " & _
                               "SET [UnitOfMeasureDescription] = @UnitOfMeasureDescription, [UnitOfMeasureActive] = @UnitOfMeasureActive " & _
                               "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    ' The ID read from the row picks the record; if the row holds a key the table
                    ' lacks, nothing changes.
                    scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = drRow(FieldNameUnitOfMeasureID)
                    scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = drRow(FieldNameUnitOfMeasureDescription)
                    scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = drRow(FieldNameUnitOfMeasureActive)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Update: Error updating record in table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Updates specific fields in a record in the database table "UnitOfMeasure".
    ''' </summary>
    ''' <remarks>
    ''' Parameter: intUnitOfMeasureID - [int]
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal intUnitOfMeasureID As Integer, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Builds the SET list from the parameter names, so only the columns the caller passes are
        ' written.
        Dim strFieldValues As New List(Of String)
        Try
            ' With an empty ParamArray the loop adds nothing, the SQL becomes "SET  WHERE ...",
            ' and SQL Server's syntax error ends up wrapped as an ApplicationException.
            For Each oParam As SqlParameter In aspParams
                ' This ApplicationException is thrown inside the Try, so the Catch below wraps it
                ' again in the Update message.
                If Not oParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & oParam.ParameterName)
                ' The column name is the parameter name without its leading '@' characters, e.g.
                ' "@UnitOfMeasureActive" gives "[UnitOfMeasureActive] = @UnitOfMeasureActive"; two
                ' parameters give "[A] = @A, [B] = @B".
                strFieldValues.Add("[" & oParam.ParameterName.TrimStart("@"c) & "] = " & oParam.ParameterName)
            Next

            ' The key is always bound to @UnitOfMeasureID, which is added separately from the
            ' caller's parameters.
            Dim strSql As String = _
                               "UPDATE [UnitOfMeasure] " & _
                               "SET " & String.Join(", ", strFieldValues.ToArray) & " " & _
                               "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

            Using scConnection As SqlConnection = New SqlConnection(Connection.RalbetoConnectionString)
                scConnection.Open()

                Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                    scCommand.CommandTimeout = 15

                    scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                    ' The caller's own SqlParameter objects are added to this command's
                    ' collection; a parameter already held by another command's collection makes
                    ' AddRange throw.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Values and types come entirely from the caller's parameters; no check ties
                    ' them to the column types.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Update: Error updating record in table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub
    ''' ------------------------------------------------------------------------
    ''' <summary>
    ''' Updates a record in the database table "UnitOfMeasure".
    ''' </summary>
    ''' <remarks>
    ''' Parameter: intUnitOfMeasureID - [int]
    ''' Parameter: strUnitOfMeasureDescription - [nvarchar(50)]
    ''' Parameter: blnUnitOfMeasureActive - [bit]
    ''' </remarks>
    ''' ------------------------------------------------------------------------
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intUnitOfMeasureID As Integer, ByVal strUnitOfMeasureDescription As String, ByVal blnUnitOfMeasureActive As Boolean)

        ' Runs on the caller's open connection without a transaction, so it fails if that
        ' connection has a pending local transaction.
        Try

            Dim strSql As String = _
                               "UPDATE [UnitOfMeasure] " & _
                               "SET [UnitOfMeasureDescription] = @UnitOfMeasureDescription, [UnitOfMeasureActive] = @UnitOfMeasureActive " & _
                               "WHERE [UnitOfMeasureID] = @UnitOfMeasureID"

            ' The connection is neither opened nor closed here; the caller keeps control of its
            ' lifetime.
            Using scCommand As SqlCommand = New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 15

                ' The key only selects the row; a key matching nothing updates nothing and reports
                ' nothing.
                scCommand.Parameters.Add("@UnitOfMeasureID", SqlDbType.Int).Value = intUnitOfMeasureID
                scCommand.Parameters.Add("@UnitOfMeasureDescription", SqlDbType.NVarChar).Value = strUnitOfMeasureDescription
                scCommand.Parameters.Add("@UnitOfMeasureActive", SqlDbType.Bit).Value = blnUnitOfMeasureActive

                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' Failures are wrapped with the Update prefix, and the caller's connection is left as
            ' it was.
            Throw New System.ApplicationException("clsRalbetoDbUnitOfMeasure.Update: Error updating record in table ""UnitOfMeasure"": " & exError.Message, exError)
        End Try
    End Sub

#End Region

End Class
