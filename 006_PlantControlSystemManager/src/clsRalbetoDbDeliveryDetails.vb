' Reads nothing and writes rows of the DeliveryDetails table through SqlClient, using Shared
' methods so callers never need an instance. Inserts come as typed-argument or row-based pairs,
' each in three forms: one that opens and closes its own connection from
' Connection.RalbetoConnectionString, one that runs on a caller's already open connection, and one
' that also enlists in a caller's transaction. Updates come as typed, row-based and parameter-list
' forms, either on their own connection or on the caller's. Every Update finds its rows by
' DeliveryID plus OrderID and never changes those two columns. Any failure except a thread abort
' is rethrown as an ApplicationException that puts a class and operation label before the original
' message and keeps the original as InnerException.
Partial Friend NotInheritable Class clsRalbetoDbDeliveryDetails

    '************************************************************************************************
    'Database Table Abstraction Class: DeliveryDetails


    '************************************************************************************************
    'Column Name: DeliveryID
    'Data Type~~: INT,4,0
    'Identity~~~: False
    Public Const FieldNameDeliveryID As String = "DeliveryID"
    ''' <summary>
    ''' The FieldName constants are the keys the row-based overloads use to read values out of
    ''' drRow, while the SQL text spells the column names out literally, so a constant must match
    ''' the row's column name independently of the statements. DeliveryID and OrderID together form
    ''' the WHERE key of every Update.
    ''' </summary>
    Public Const FieldTypeDeliveryID As System.Data.SqlDbType = SqlDbType.Int

    'Column Name: OrderID
    'Data Type~~: INT,4,0
    'Identity~~~: False
    Public Const FieldNameOrderID As String = "OrderID"
    Public Const FieldTypeOrderID As System.Data.SqlDbType = SqlDbType.Int

    'Column Name: DeliveryPriority
    'Data Type~~: SMALLINT,2,0
    'Identity~~~: False
    Public Const FieldNameDeliveryPriority As String = "DeliveryPriority"
    ''' <summary>
    ''' SmallInt holds -32768 to 32767, the same range as the Int16 arguments, so typed callers
    ''' cannot pass an out-of-range priority; row-based values are only converted when the command
    ''' executes, so a larger number there fails at ExecuteNonQuery.
    ''' </summary>
    Public Const FieldTypeDeliveryPriority As System.Data.SqlDbType = SqlDbType.SmallInt

    'Column Name: DeliveryInstructions
    'Data Type~~: VARCHAR,50,0
    'Identity~~~: False
    Public Const FieldNameDeliveryInstructions As String = "DeliveryInstructions"
    ''' <summary>
    ''' The 50 in the header above is the column length; none of the parameters built here sets a
    ''' Size, so SqlClient sizes each VarChar parameter from the string actually sent.
    ''' </summary>
    Public Const FieldTypeDeliveryInstructions As System.Data.SqlDbType = SqlDbType.VarChar

    'Column Name: Uploaded
    'Data Type~~: BIT,1,0
    'Identity~~~: False
    Public Const FieldNameUploaded As String = "Uploaded"
    ''' <summary>
    ''' Bit columns take the Boolean arguments directly, True being stored as 1 and False as 0; the
    ''' same holds for Updated below.
    ''' </summary>
    Public Const FieldTypeUploaded As System.Data.SqlDbType = SqlDbType.Bit

    'Column Name: DeliveryDetailsID
    'Data Type~~: INT,4,0
    'Identity~~~: False
    Public Const FieldNameDeliveryDetailsID As String = "DeliveryDetailsID"
    ''' <summary>
    ''' Not an identity column, so every insert has to supply a value for it, and the fixed-column
    ''' Update statements overwrite it like any other non-key column because it is not part of the
    ''' row key.
    ''' </summary>
    Public Const FieldTypeDeliveryDetailsID As System.Data.SqlDbType = SqlDbType.Int

    'Column Name: Updated
    'Data Type~~: BIT,1,0
    'Identity~~~: False
    Public Const FieldNameUpdated As String = "Updated"
    Public Const FieldTypeUpdated As System.Data.SqlDbType = SqlDbType.Bit


    '************************************************************************************************
    Public Sub New()
    End Sub


    '************************************************************************************************
    Friend Shared Sub Insert(ByVal intDeliveryID As Int32, _
                             ByVal intOrderID As Int32, _
                             ByVal shtDeliveryPriority As Int16, _
                             ByVal strDeliveryInstructions As String, _
                             ByVal blnUploaded As Boolean, _
                             ByVal intDeliveryDetailsID As Int32, _
                             ByVal blnUpdated As Boolean)

        ' Runs one INSERT on a connection of its own, so the row is committed as soon as
        ' ExecuteNonQuery returns and cannot be rolled back together with other work; the
        ' transaction overload exists for that. A duplicate key or constraint violation raises a
        ' SqlException that the general Catch wraps. The thread-abort Catch has to stay ahead of
        ' the general one, otherwise the abort would be caught and wrapped as an ordinary error.
        Try
            'Create the parameterised SQL statement
            Const strSQL As String = _
                "INSERT INTO [DeliveryDetails] " & _
                "([DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated]) " & _
                "VALUES (@DeliveryID, @OrderID, @DeliveryPriority, @DeliveryInstructions, @Uploaded, @DeliveryDetailsID, @Updated)"

            ' The Using block disposes the connection even when Open or the insert throws, so the
            ' explicit Close further down only runs on the success path.
            Using dbConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlClient.SqlCommand(strSQL, dbConnection)
                    ' Fifteen seconds, half of SqlClient's default of 30; a command that runs
                    ' longer raises a timeout SqlException, which reaches the caller wrapped like
                    ' any other failure.
                    dbCommand.CommandTimeout = 15
                    dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                    dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = shtDeliveryPriority
                    ' A Nothing string leaves this parameter without a value, and SqlClient then
                    ' omits it instead of sending NULL, so the server reports the parameter as not
                    ' supplied and the insert fails.
                    dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = strDeliveryInstructions
                    dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = blnUploaded
                    dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = intDeliveryDetailsID
                    dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = blnUpdated
                    ' The affected-row count is discarded; returning normally only means the
                    ' server accepted the statement.
                    dbCommand.ExecuteNonQuery()
                End Using
                dbConnection.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Insert: Error inserting record to table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub


    '************************************************************************************************
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails)

        ' Same statement as the typed Insert, but every value, including DeliveryID, OrderID and
        ' DeliveryDetailsID, is read from drRow by column name rather than passed as arguments, so
        ' the row must already carry all its key values.
        Try

            'Create the parameterised SQL statement
            Const strSQL As String = _
                "INSERT INTO [DeliveryDetails] " & _
                "([DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated]) " & _
                "VALUES (@DeliveryID, @OrderID, @DeliveryPriority, @DeliveryInstructions, @Uploaded, @DeliveryDetailsID, @Updated)"

            Using dbConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlClient.SqlCommand(strSQL, dbConnection)
                    dbCommand.CommandTimeout = 15
                    ' Each value is assigned exactly as drRow returns it, with no conversion in
                    ' this method; SqlClient converts it to the declared SqlDbType only when the
                    ' command executes, so a value of the wrong kind fails at ExecuteNonQuery and
                    ' is wrapped below.
                    dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                    dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                    dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = drRow(FieldNameDeliveryPriority)
                    dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryInstructions)
                    dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = drRow(FieldNameUploaded)
                    dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = drRow(FieldNameDeliveryDetailsID)
                    dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = drRow(FieldNameUpdated)
                    dbCommand.ExecuteNonQuery()
                End Using
                dbConnection.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Insert: Error inserting record to table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub

    '************************************************************************************************
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal intDeliveryID As Int32, _
                             ByVal intOrderID As Int32, _
                             ByVal shtDeliveryPriority As Int16, _
                             ByVal strDeliveryInstructions As String, _
                             ByVal blnUploaded As Boolean, _
                             ByVal intDeliveryDetailsID As Int32, _
                             ByVal blnUpdated As Boolean)

        ' Runs on a connection the caller owns: it must already be open, because no Open is issued
        ' here, and it is left open afterwards. If that connection has a pending local
        ' transaction, SqlClient refuses to execute a command that carries none, so the overload
        ' taking stTransaction must be used instead.
        Try
            'Create the parameterised SQL statement
            Const strSQL As String = _
                "INSERT INTO [DeliveryDetails] " & _
                "([DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated]) " & _
                "VALUES (@DeliveryID, @OrderID, @DeliveryPriority, @DeliveryInstructions, @Uploaded, @DeliveryDetailsID, @Updated)"

            ' Only the command is disposed at the end of this block; scConnection stays alive and
            ' open for the caller's next statement.
            Using dbCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                dbCommand.CommandTimeout = 15
                dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = shtDeliveryPriority
                dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = strDeliveryInstructions
                dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = blnUploaded
                dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = intDeliveryDetailsID
                dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = blnUpdated
                dbCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Insert: Error inserting record to table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub


    '************************************************************************************************
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal drRow As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails)

        ' Row-based counterpart of the connection overload above, with the same preconditions on
        ' scConnection and the values taken from drRow through the FieldName constants.
        Try

            'Create the parameterised SQL statement
            Const strSQL As String = _
                "INSERT INTO [DeliveryDetails] " & _
                "([DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated]) " & _
                "VALUES (@DeliveryID, @OrderID, @DeliveryPriority, @DeliveryInstructions, @Uploaded, @DeliveryDetailsID, @Updated)"

            Using dbCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                dbCommand.CommandTimeout = 15
                dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = drRow(FieldNameDeliveryPriority)
                dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryInstructions)
                dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = drRow(FieldNameUploaded)
                dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = drRow(FieldNameDeliveryDetailsID)
                dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = drRow(FieldNameUpdated)
                dbCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Insert: Error inserting record to table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub

    '************************************************************************************************
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal intDeliveryID As Int32, _
                             ByVal intOrderID As Int32, _
                             ByVal shtDeliveryPriority As Int16, _
                             ByVal strDeliveryInstructions As String, _
                             ByVal blnUploaded As Boolean, _
                             ByVal intDeliveryDetailsID As Int32, _
                             ByVal blnUpdated As Boolean)

        ' Enlists the insert in stTransaction, so the row becomes durable only when the caller
        ' commits and disappears on rollback. stTransaction must have been started on
        ' scConnection; SqlClient rejects a transaction belonging to another connection when the
        ' command executes.
        Try
            'Create the parameterised SQL statement
            Const strSQL As String = _
                "INSERT INTO [DeliveryDetails] " & _
                "([DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated]) " & _
                "VALUES (@DeliveryID, @OrderID, @DeliveryPriority, @DeliveryInstructions, @Uploaded, @DeliveryDetailsID, @Updated)"

            ' Passing the transaction to the constructor sets dbCommand.Transaction, which
            ' SqlClient requires for any command run on a connection with a pending local
            ' transaction.
            Using dbCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                dbCommand.CommandTimeout = 15
                dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = shtDeliveryPriority
                dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = strDeliveryInstructions
                dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = blnUploaded
                dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = intDeliveryDetailsID
                dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = blnUpdated
                dbCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Insert: Error inserting record to table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub


    '************************************************************************************************
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, _
                                       ByVal stTransaction As SqlClient.SqlTransaction, _
                                       ByVal drRow As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails)

        ' Row-based transactional insert; used with the typed overload on the same connection and
        ' transaction, several rows commit or roll back as one unit.
        Try

            'Create the parameterised SQL statement
            Const strSQL As String = _
                "INSERT INTO [DeliveryDetails] " & _
                "([DeliveryID], [OrderID], [DeliveryPriority], [DeliveryInstructions], [Uploaded], [DeliveryDetailsID], [Updated]) " & _
                "VALUES (@DeliveryID, @OrderID, @DeliveryPriority, @DeliveryInstructions, @Uploaded, @DeliveryDetailsID, @Updated)"

            ' As in the other connection overloads, the caller opens scConnection and ends
            ' stTransaction; this method only issues the command.
            Using dbCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                dbCommand.CommandTimeout = 15
                dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = drRow(FieldNameDeliveryPriority)
                dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryInstructions)
                dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = drRow(FieldNameUploaded)
                dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = drRow(FieldNameDeliveryDetailsID)
                dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = drRow(FieldNameUpdated)
                dbCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Insert: Error inserting record to table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub


    '************************************************************************************************
    Friend Shared Sub Update(ByVal intDeliveryID As Int32, _
                             ByVal intOrderID As Int32, _
                             ByVal shtDeliveryPriority As Int16, _
                             ByVal strDeliveryInstructions As String, _
                             ByVal blnUploaded As Boolean, _
                             ByVal intDeliveryDetailsID As Int32, _
                             ByVal blnUpdated As Boolean)

        ' Overwrites every non-key column of the rows matching DeliveryID and OrderID. When no row
        ' has that pair the statement affects zero rows and no error results, because the count
        ' from ExecuteNonQuery is ignored; if several rows share the pair, all of them receive the
        ' same values.
        Try
            'Create the parameterised SQL statement
            Const strSQL As String = _
                "UPDATE [DeliveryDetails] SET [DeliveryPriority] = @DeliveryPriority, [DeliveryInstructions] = @DeliveryInstructions, [Uploaded] = @Uploaded, [DeliveryDetailsID] = @DeliveryDetailsID, [Updated] = @Updated " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            ' A connection of its own means this update auto-commits by itself and cannot join a
            ' transaction.
            Using dbConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlClient.SqlCommand(strSQL, dbConnection)
                    dbCommand.CommandTimeout = 15
                    ' DeliveryID and OrderID feed only the WHERE clause, so this method can never
                    ' move a row to a different key pair.
                    dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                    dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = shtDeliveryPriority
                    dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = strDeliveryInstructions
                    dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = blnUploaded
                    dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = intDeliveryDetailsID
                    dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = blnUpdated
                    dbCommand.ExecuteNonQuery()
                End Using
                dbConnection.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Update: Error updating record in table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub

    '************************************************************************************************
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails)

        ' Takes both the key pair and the new values from drRow, so the row must still hold the
        ' original DeliveryID and OrderID; changing them in the row before the call makes the
        ' WHERE match a different record or none at all.
        Try

            'Create the parameterised SQL statement
            Const strSQL As String = _
                "UPDATE [DeliveryDetails] SET [DeliveryPriority] = @DeliveryPriority, [DeliveryInstructions] = @DeliveryInstructions, [Uploaded] = @Uploaded, [DeliveryDetailsID] = @DeliveryDetailsID, [Updated] = @Updated " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            Using dbConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlClient.SqlCommand(strSQL, dbConnection)
                    dbCommand.CommandTimeout = 15
                    ' The two key values are read first but, as in every Update here, they only
                    ' select rows and are never written.
                    dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                    dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                    dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = drRow(FieldNameDeliveryPriority)
                    dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryInstructions)
                    dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = drRow(FieldNameUploaded)
                    dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = drRow(FieldNameDeliveryDetailsID)
                    dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = drRow(FieldNameUpdated)
                    dbCommand.ExecuteNonQuery()
                End Using
                dbConnection.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Update: Error updating record in table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub


    '************************************************************************************************
    Friend Shared Sub Update(ByVal intDeliveryID As Int32, _
                             ByVal intOrderID As Int32, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Builds a partial UPDATE that touches only the columns named by the supplied parameters,
        ' each parameter name without its leading @ being taken as the column name. For example,
        ' parameters @Uploaded and @Updated produce SET [Uploaded] = @Uploaded, [Updated] =
        ' @Updated followed by the usual WHERE on DeliveryID and OrderID.
        Dim strSQL As String
        ' Holds one assignment per parameter, in the order the parameters were passed, ready to be
        ' joined with commas.
        Dim liColumns As New List(Of String)

        ' The name check throws inside this Try, so the caller receives it wrapped in a second
        ' ApplicationException carrying the Update label, with the original check message as
        ' InnerException.
        Try
            ' With no parameters the loop adds nothing, the SET list is empty and the server
            ' rejects the statement, which surfaces as the wrapped ApplicationException.
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Check parameter is valid
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' TrimStart removes every leading @, so a name such as @@Uploaded yields the
                ' column Uploaded while the statement still refers to the parameter as @@Uploaded.
                liColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            'Create the parameterised SQL statement
            strSQL = _
                "UPDATE [DeliveryDetails] SET " & String.Join(", ", liColumns.ToArray) & " " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            Using dbConnection As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)
                dbConnection.Open()
                Using dbCommand As New SqlClient.SqlCommand(strSQL, dbConnection)
                    dbCommand.CommandTimeout = 15
                    ' The key parameters are added by this method itself, so callers should leave
                    ' @DeliveryID and @OrderID out of aspParams; including them would also place
                    ' those columns in the SET list.
                    dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                    dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                    ' The caller's own SqlParameter objects are added, so their types and sizes
                    ' are whatever the caller set. SqlClient lets a parameter belong to only one
                    ' collection at a time, so reusing the same instances for a second call raises
                    ' an ArgumentException.
                    dbCommand.Parameters.AddRange(aspParams)
                    dbCommand.ExecuteNonQuery()
                End Using
                dbConnection.Close()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Update: Error updating record in table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub


    '************************************************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal intDeliveryID As Int32, _
                             ByVal intOrderID As Int32, _
                             ByVal shtDeliveryPriority As Int16, _
                             ByVal strDeliveryInstructions As String, _
                             ByVal blnUploaded As Boolean, _
                             ByVal intDeliveryDetailsID As Int32, _
                             ByVal blnUpdated As Boolean)

        ' Typed Update on the caller's connection: scConnection must already be open and is left
        ' open, and since no transaction can be passed it cannot run on a connection that has a
        ' pending local transaction.
        Try
            'Create the parameterised SQL statement
            Const strSQL As String = _
                "UPDATE [DeliveryDetails] SET [DeliveryPriority] = @DeliveryPriority, [DeliveryInstructions] = @DeliveryInstructions, [Uploaded] = @Uploaded, [DeliveryDetailsID] = @DeliveryDetailsID, [Updated] = @Updated " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            ' Only the command is disposed afterwards; the caller keeps ownership of scConnection.
            Using dbCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                dbCommand.CommandTimeout = 15
                dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = shtDeliveryPriority
                dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = strDeliveryInstructions
                dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = blnUploaded
                dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = intDeliveryDetailsID
                dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = blnUpdated
                dbCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Update: Error updating record in table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub

    '************************************************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal drRow As clsRalbetoDbDeliveryDetails.clsRalbetoDrDeliveryDetails)

        ' Row-based Update on the caller's connection; the key pair read from drRow decides which
        ' rows change, exactly as in the own-connection row overload.
        Try
            'Create the parameterised SQL statement
            Const strSQL As String = _
                "UPDATE [DeliveryDetails] SET [DeliveryPriority] = @DeliveryPriority, [DeliveryInstructions] = @DeliveryInstructions, [Uploaded] = @Uploaded, [DeliveryDetailsID] = @DeliveryDetailsID, [Updated] = @Updated " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            ' The timeout and parameter types match the other overloads, so the same drRow works
            ' with either form of the row-based Update.
            Using dbCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                dbCommand.CommandTimeout = 15
                dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = drRow(FieldNameDeliveryID)
                dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = drRow(FieldNameOrderID)
                dbCommand.Parameters.Add("@DeliveryPriority", SqlDbType.SmallInt).Value = drRow(FieldNameDeliveryPriority)
                dbCommand.Parameters.Add("@DeliveryInstructions", SqlDbType.VarChar).Value = drRow(FieldNameDeliveryInstructions)
                dbCommand.Parameters.Add("@Uploaded", SqlDbType.Bit).Value = drRow(FieldNameUploaded)
                dbCommand.Parameters.Add("@DeliveryDetailsID", SqlDbType.Int).Value = drRow(FieldNameDeliveryDetailsID)
                dbCommand.Parameters.Add("@Updated", SqlDbType.Bit).Value = drRow(FieldNameUpdated)
                dbCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Update: Error updating record in table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub


    '************************************************************************************************
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal intDeliveryID As Int32, _
                             ByVal intOrderID As Int32, _
                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Same dynamic SET building as the own-connection ParamArray overload, but executed on the
        ' caller's open connection, which is left open afterwards.
        Dim strSQL As String
        Dim liColumns As New List(Of String)

        Try
            For Each spParam As SqlClient.SqlParameter In aspParams
                'Check parameter is valid
                If spParam.ParameterName.StartsWith("@") = False Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' For a parameter named @DeliveryPriority this adds [DeliveryPriority] =
                ' @DeliveryPriority; nothing here checks that the name is a column of
                ' DeliveryDetails, so an unknown name only fails when the server compiles the
                ' statement.
                liColumns.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            'Create the parameterised SQL statement
            strSQL = _
                "UPDATE [DeliveryDetails] SET " & String.Join(", ", liColumns.ToArray) & " " & _
                "WHERE [DeliveryID] = @DeliveryID AND [OrderID] = @OrderID"

            Using dbCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                dbCommand.CommandTimeout = 15
                dbCommand.Parameters.Add("@DeliveryID", SqlDbType.Int).Value = intDeliveryID
                dbCommand.Parameters.Add("@OrderID", SqlDbType.Int).Value = intOrderID
                ' Added after the two key parameters; the order does not matter because SqlClient
                ' binds parameters by name, not by position.
                dbCommand.Parameters.AddRange(aspParams)
                dbCommand.ExecuteNonQuery()
            End Using

        Catch threadEx As Threading.ThreadAbortException
            'Info: Do not audit trail this error, it is raised when the thread is terminated.
            Throw

        Catch ex As Exception
            'Unexpected Error
            Throw New ApplicationException("clsRalbetoDbDeliveryDetails.Update: Error updating record in table ""DeliveryDetails"": " & ex.Message, ex)

        End Try

    End Sub


End Class
