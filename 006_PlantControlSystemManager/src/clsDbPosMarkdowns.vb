' Shared ADO.NET routines that write rows of the PosMarkdowns table: several forms of insert, plus
' an update keyed by POSMarkdownID. Most operations come in three flavours. One opens and closes
' its own connection from Connection.PcsConnectionString, one runs on a connection the caller has
' already opened, and one also joins the caller's SqlTransaction. Inserts either let the database
' assign the ID and read it back with SELECT @@Identity on the same connection, or they write an
' explicit ID taken from an argument or from a clsDrPosMarkdowns row. Failures other than a thread
' abort are rethrown as an ApplicationException whose message names the method and the table.
Partial Friend NotInheritable Class clsDbPosMarkdowns

#Region " Constants "

    ''' <summary>
    ''' Each column has a name constant and a type constant. The name constants are the keys used to
    ''' read and write clsDrPosMarkdowns items below, and each type constant matches the SqlDbType
    ''' given to that column's parameter.
    ''' </summary>
    Public Const FieldNamePOSMarkdownID As String = "POSMarkdownID"
    Public Const FieldTypePOSMarkdownID As SqlDbType = SqlDbType.Int

    Public Const FieldNamePOSMarkdownName As String = "POSMarkdownName"
    ''' <summary>
    ''' The NVarChar parameters below are added without a size, so ADO.NET takes the length from
    ''' each string passed.
    ''' </summary>
    Public Const FieldTypePOSMarkdownName As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNamePOSMarkdownType As String = "POSMarkdownType"
    Public Const FieldTypePOSMarkdownType As SqlDbType = SqlDbType.Int

    Public Const FieldNamePOSMarkdownAmount As String = "POSMarkdownAmount"
    ''' <summary>
    ''' The Decimal parameters below are added without precision or scale, so ADO.NET takes both
    ''' from each value passed.
    ''' </summary>
    Public Const FieldTypePOSMarkdownAmount As SqlDbType = SqlDbType.Decimal

    Public Const FieldNamePOSMarkdownEnabled As String = "POSMarkdownEnabled"
    ''' <summary>
    ''' A Boolean True is sent to the Bit column as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypePOSMarkdownEnabled As SqlDbType = SqlDbType.Bit

#End Region

#Region " Methods (Insert) "

    ''' <summary>
    ''' inserts a row into the PosMarkdowns table. Returns autoincrement value.
    ''' </summary>
    ''' <param name="strPOSMarkdownName">PosMarkdown Name</param>
    ''' <param name="intPOSMarkdownType">PosMarkdown Type</param>
    ''' <param name="decPOSMarkdownAmount">PosMarkdown Amount</param>
    ''' <param name="blnPOSMarkdownEnabled">PosMarkdown Enabled</param>
    Friend Shared Function Insert( _
    ByVal strPOSMarkdownName As String, _
    ByVal intPOSMarkdownType As Integer, _
    ByVal decPOSMarkdownAmount As Decimal, _
    ByVal blnPOSMarkdownEnabled As Boolean _
    ) As Integer

        ' The insert and the identity read both run on one private connection, so the ID read
        ' afterwards belongs to this session's insert and not to another session's.
        Try

            Dim strSql As String

            ' POSMarkdownID is left out of the column list so that the database generates it.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' The connection is created and disposed inside this call. Callers that need several
            ' statements in one session or one transaction should use the overloads that take
            ' scConnection.
            Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strSql, cn)

                    ' Timeout in seconds. It is set on each command separately, so the identity
                    ' read below sets it again.
                    cmd.CommandTimeout = 30

                    ' Values are bound as typed parameters rather than pasted into the SQL text,
                    ' so a name containing quotes is stored exactly as given.
                    cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = strPOSMarkdownName
                    cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = intPOSMarkdownType
                    cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = decPOSMarkdownAmount
                    cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = blnPOSMarkdownEnabled

                    ' The returned row count is ignored. A constraint or type failure arrives as a
                    ' SqlException and is wrapped by the Catch below.
                    cmd.ExecuteNonQuery()

                End Using

                ' @@Identity is per session, so this must run after the insert and on the same
                ' open connection. On a different connection it would not return this row's ID.
                Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", cn)

                    cmd.CommandTimeout = 30

                    ' @@Identity comes back as a numeric value, and CInt narrows it: a scalar of
                    ' 42 becomes the Integer 42. Assigning to the function name sets the return
                    ' value, which is handed back once the Using blocks unwind.
                    Insert = CInt(cmd.ExecuteScalar)

                End Using

                ' Explicit close. Disposal at End Using would close the connection in any case.
                cn.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Thread aborts are rethrown unchanged so they are not buried inside an
            ' ApplicationException.
            Throw

        Catch ex As Exception

            ' Every other error is wrapped with the method and table named, and the original is
            ' kept as InnerException for callers that need the SqlException details.
            Throw New ApplicationException("clsDbPosMarkdowns.Insert: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table.
    ''' </summary>
    ''' <param name="intPOSMarkdownID">PosMarkdown ID</param>
    ''' <param name="strPOSMarkdownName">PosMarkdown Name</param>
    ''' <param name="intPOSMarkdownType">PosMarkdown Type</param>
    ''' <param name="decPOSMarkdownAmount">PosMarkdown Amount</param>
    ''' <param name="blnPOSMarkdownEnabled">PosMarkdown Enabled</param>
    Friend Shared Sub Insert( _
    ByVal intPOSMarkdownID As Integer, _
    ByVal strPOSMarkdownName As String, _
    ByVal intPOSMarkdownType As Integer, _
    ByVal decPOSMarkdownAmount As Decimal, _
    ByVal blnPOSMarkdownEnabled As Boolean _
    )

        ' This writes the caller's ID into POSMarkdownID. This overload opens a fresh session, so
        ' it switches IDENTITY_INSERT on for the table around the insert itself.
        Try

            Dim strSql As String

            ' Nothing is read back afterwards, because the caller already knows the ID it
            ' supplied. That is why this overload is a Sub and not a Function.
            strSql = "SET IDENTITY_INSERT [PosMarkdowns] ON; INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownID, @POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled); SET IDENTITY_INSERT [PosMarkdowns] OFF"

            ' Private connection, opened and disposed within the call, like the first Insert.
            Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strSql, cn)

                    cmd.CommandTimeout = 30

                    ' The caller's ID is bound as Int. For example, passing 7 stores a row whose
                    ' POSMarkdownID is 7 instead of the next generated number.
                    cmd.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = intPOSMarkdownID
                    cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = strPOSMarkdownName
                    cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = intPOSMarkdownType
                    cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = decPOSMarkdownAmount
                    cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = blnPOSMarkdownEnabled

                    ' A single ExecuteNonQuery runs all three statements of the batch in order.
                    cmd.ExecuteNonQuery()

                End Using

                cn.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Same wrapping as the other inserts. The inner exception carries the database's
            ' reason, such as a clash with an existing ID.
            Throw New ApplicationException("clsDbPosMarkdowns.Insert: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table. Autoincrement value updated in passed row.
    ''' </summary>
    ''' <param name="drRow">PosMarkdowns Row</param>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbPosMarkdowns.clsDrPosMarkdowns)

        ' Same flow as the first Insert, except that the values come from drRow and the generated
        ' ID is written back into that row instead of being returned.
        Try

            Dim strSql As String

            ' The SQL is the same as the argument-based auto-ID insert. Only where the values come
            ' from differs.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' Insert and identity read share this one connection, so the value written into drRow
            ' is this row's ID.
            Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strSql, cn)

                    cmd.CommandTimeout = 30

                    ' Items are read from the row as objects by column name, so a DBNull item is
                    ' sent as SQL NULL. The row must contain these columns, otherwise Item throws
                    ' and the error is wrapped below.
                    cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePOSMarkdownName)
                    cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = drRow.Item(FieldNamePOSMarkdownType)
                    cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = drRow.Item(FieldNamePOSMarkdownAmount)
                    cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = drRow.Item(FieldNamePOSMarkdownEnabled)

                    cmd.ExecuteNonQuery()

                End Using

                ' The identity read must follow the insert on the same connection for the reason
                ' given in the first Insert.
                Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", cn)

                    cmd.CommandTimeout = 30

                    ' The raw scalar is stored without CInt, so converting it to the row column's
                    ' type is left to the row. The row changes only after the insert has
                    ' succeeded, because a failure jumps straight to Catch.
                    drRow.Item(FieldNamePOSMarkdownID) = cmd.ExecuteScalar

                End Using

                ' Explicit close, as in the other self-contained overloads.
                cn.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped, matching the other methods.
            Throw

        Catch ex As Exception

            ' The error text names InsertAutoKeys, so it can be told apart from the plain Insert
            ' overloads.
            Throw New ApplicationException("clsDbPosMarkdowns.InsertAutoKeys: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table.
    ''' </summary>
    ''' <param name="drRow">PosMarkdowns Row</param>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbPosMarkdowns.clsDrPosMarkdowns)

        ' Row-based counterpart of the ID-taking Insert: the row's own POSMarkdownID is written
        ' and the row itself is not modified.
        Try

            Dim strSql As String

            ' IDENTITY_INSERT is switched on and off inside the batch, as in the ID-taking Insert,
            ' because this private session starts with it off.
            strSql = "SET IDENTITY_INSERT [PosMarkdowns] ON; INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownID, @POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled); SET IDENTITY_INSERT [PosMarkdowns] OFF"

            ' A fresh connection per call, so the IDENTITY_INSERT setting is applied in the same
            ' session as the insert.
            Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strSql, cn)

                    cmd.CommandTimeout = 30

                    ' The ID is read from the row, which must already hold the value to be stored.
                    cmd.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = drRow.Item(FieldNamePOSMarkdownID)
                    cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePOSMarkdownName)
                    cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = drRow.Item(FieldNamePOSMarkdownType)
                    cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = drRow.Item(FieldNamePOSMarkdownAmount)
                    cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = drRow.Item(FieldNamePOSMarkdownEnabled)

                    ' All three statements of the batch run in one call.
                    cmd.ExecuteNonQuery()

                End Using

                cn.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Failures are wrapped like those of the other inserts, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbPosMarkdowns.Insert: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table. Returns autoincrement value.
    ''' </summary>
    ''' <param name="scConnection">Connection</param>
    ''' <param name="strPOSMarkdownName">PosMarkdown Name</param>
    ''' <param name="intPOSMarkdownType">PosMarkdown Type</param>
    ''' <param name="decPOSMarkdownAmount">PosMarkdown Amount</param>
    ''' <param name="blnPOSMarkdownEnabled">PosMarkdown Enabled</param>
    Friend Shared Function Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal strPOSMarkdownName As String, _
    ByVal intPOSMarkdownType As Integer, _
    ByVal decPOSMarkdownAmount As Decimal, _
    ByVal blnPOSMarkdownEnabled As Boolean _
    ) As Integer

        ' Runs on scConnection, which the caller must have opened and still owns. Nothing here
        ' opens, closes or disposes it.
        Try

            Dim strSql As String

            ' Same auto-ID SQL as the self-contained Insert.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' No transaction is attached here. If scConnection has a pending local SqlTransaction,
            ' ADO.NET refuses to run the command, and the transaction-taking overload covers that
            ' case.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection)

                cmd.CommandTimeout = 30

                ' Parameters are bound exactly as in the self-contained overload.
                cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = strPOSMarkdownName
                cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = intPOSMarkdownType
                cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = decPOSMarkdownAmount
                cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = blnPOSMarkdownEnabled

                cmd.ExecuteNonQuery()

            End Using

            ' Reads the identity on the caller's session. It reflects this insert because the two
            ' commands run back to back with nothing in between.
            Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                cmd.CommandTimeout = 30

                ' Returning from inside the Using still disposes the command before leaving. The
                ' CInt narrowing is the same as in the first Insert.
                Return CInt(cmd.ExecuteScalar)

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Thread aborts pass through unchanged.
            Throw

        Catch ex As Exception

            ' Wrapped the same way as the self-contained Insert. The caller's connection stays
            ' open for the caller to handle.
            Throw New ApplicationException("clsDbPosMarkdowns.Insert: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table.
    ''' </summary>
    ''' <param name="scConnection">Connection</param>
    ''' <param name="intPOSMarkdownID">PosMarkdown ID</param>
    ''' <param name="strPOSMarkdownName">PosMarkdown Name</param>
    ''' <param name="intPOSMarkdownType">PosMarkdown Type</param>
    ''' <param name="decPOSMarkdownAmount">PosMarkdown Amount</param>
    ''' <param name="blnPOSMarkdownEnabled">PosMarkdown Enabled</param>
    Friend Shared Sub Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal intPOSMarkdownID As Integer, _
    ByVal strPOSMarkdownName As String, _
    ByVal intPOSMarkdownType As Integer, _
    ByVal decPOSMarkdownAmount As Decimal, _
    ByVal blnPOSMarkdownEnabled As Boolean _
    )

        ' Unlike the self-contained ID-taking Insert, this batch sends no IDENTITY_INSERT
        ' statements, so the caller's session must already accept explicit values for
        ' POSMarkdownID.
        Try

            Dim strSql As String

            ' Only the INSERT is sent. Whether the explicit ID is accepted depends on settings
            ' already in effect on scConnection.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownID, @POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' Runs on the caller's open connection without a transaction.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection)

                cmd.CommandTimeout = 30

                ' The supplied ID is bound alongside the data columns.
                cmd.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = intPOSMarkdownID
                cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = strPOSMarkdownName
                cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = intPOSMarkdownType
                cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = decPOSMarkdownAmount
                cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = blnPOSMarkdownEnabled

                ' The row count is ignored, and errors go to the wrap below.
                cmd.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' A session without IDENTITY_INSERT enabled fails here, with the server's message kept
            ' as InnerException.
            Throw New ApplicationException("clsDbPosMarkdowns.Insert: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table. Autoincrement value updated in passed row.
    ''' </summary>
    ''' <param name="scConnection">Connection</param>
    ''' <param name="drRow">PosMarkdowns Row</param>
    Friend Shared Sub InsertAutoKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal drRow As clsDbPosMarkdowns.clsDrPosMarkdowns _
    )

        ' Caller-connection version of InsertAutoKeys: the row is updated with the identity read
        ' on scConnection.
        Try

            Dim strSql As String

            ' POSMarkdownID is omitted so that the database generates it.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' scConnection must already be open and must not have a pending transaction.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection)

                cmd.CommandTimeout = 30

                ' Values are taken from the row by column name. A DBNull item is sent as NULL.
                cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePOSMarkdownName)
                cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = drRow.Item(FieldNamePOSMarkdownType)
                cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = drRow.Item(FieldNamePOSMarkdownAmount)
                cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = drRow.Item(FieldNamePOSMarkdownEnabled)

                cmd.ExecuteNonQuery()

            End Using

            ' This must stay on scConnection, because @@Identity read on any other connection
            ' belongs to a different session.
            Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                cmd.CommandTimeout = 30

                ' If the insert threw, execution never reaches this line, so drRow keeps its
                ' earlier ID.
                drRow.Item(FieldNamePOSMarkdownID) = cmd.ExecuteScalar

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The error text names InsertAutoKeys.
            Throw New ApplicationException("clsDbPosMarkdowns.InsertAutoKeys: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table.
    ''' </summary>
    ''' <param name="scConnection">Connection</param>
    ''' <param name="drRow">PosMarkdowns Row</param>
    Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal drRow As clsDbPosMarkdowns.clsDrPosMarkdowns _
    )

        ' Has the same precondition as the caller-connection ID-taking Insert: the session must
        ' already allow explicit IDs, because no IDENTITY_INSERT statement is sent.
        Try

            Dim strSql As String

            ' The explicit-ID column list is used without any session settings being changed.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownID, @POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' Runs on the caller's open connection, which stays open afterwards.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection)

                cmd.CommandTimeout = 30

                ' The stored ID is whatever the row holds at the time of the call.
                cmd.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = drRow.Item(FieldNamePOSMarkdownID)
                cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePOSMarkdownName)
                cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = drRow.Item(FieldNamePOSMarkdownType)
                cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = drRow.Item(FieldNamePOSMarkdownAmount)
                cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = drRow.Item(FieldNamePOSMarkdownEnabled)

                ' The row is not modified by this call.
                cmd.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Failures are wrapped with the original kept as InnerException.
            Throw New ApplicationException("clsDbPosMarkdowns.Insert: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table. Returns autoincrement value.
    ''' </summary>
    ''' <param name="scConnection">Connection</param>
    ''' <param name="stTransaction">Transaction</param>
    ''' <param name="strPOSMarkdownName">PosMarkdown Name</param>
    ''' <param name="intPOSMarkdownType">PosMarkdown Type</param>
    ''' <param name="decPOSMarkdownAmount">PosMarkdown Amount</param>
    ''' <param name="blnPOSMarkdownEnabled">PosMarkdown Enabled</param>
    Friend Shared Function Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal strPOSMarkdownName As String, _
    ByVal intPOSMarkdownType As Integer, _
    ByVal decPOSMarkdownAmount As Decimal, _
    ByVal blnPOSMarkdownEnabled As Boolean _
    ) As Integer

        ' Both commands join stTransaction, so the insert is undone if the caller rolls back. In
        ' that case the returned ID refers to no stored row.
        Try

            Dim strSql As String

            ' Same auto-ID SQL as the other overloads.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' stTransaction must belong to scConnection. The three-argument constructor attaches
            ' it to the command.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                cmd.CommandTimeout = 30

                ' Parameters are bound as in the other overloads.
                cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = strPOSMarkdownName
                cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = intPOSMarkdownType
                cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = decPOSMarkdownAmount
                cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = blnPOSMarkdownEnabled

                cmd.ExecuteNonQuery()

            End Using

            ' The identity read must carry the same transaction, because the connection has a
            ' pending transaction and a command without it would be refused.
            Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmd.CommandTimeout = 30

                ' The CInt narrowing is the same as in the first Insert, and the command is
                ' disposed on return.
                Return CInt(cmd.ExecuteScalar)

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The transaction is left as it is. Committing or rolling back after the error is the
            ' caller's decision.
            Throw New ApplicationException("clsDbPosMarkdowns.Insert: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Function


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table.
    ''' </summary>
    ''' <param name="scConnection">Connection</param>
    ''' <param name="stTransaction">Transaction</param>
    ''' <param name="intPOSMarkdownID">PosMarkdown ID</param>
    ''' <param name="strPOSMarkdownName">PosMarkdown Name</param>
    ''' <param name="intPOSMarkdownType">PosMarkdown Type</param>
    ''' <param name="decPOSMarkdownAmount">PosMarkdown Amount</param>
    ''' <param name="blnPOSMarkdownEnabled">PosMarkdown Enabled</param>
    Friend Shared Sub Insert( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal intPOSMarkdownID As Integer, _
    ByVal strPOSMarkdownName As String, _
    ByVal intPOSMarkdownType As Integer, _
    ByVal decPOSMarkdownAmount As Decimal, _
    ByVal blnPOSMarkdownEnabled As Boolean _
    )

        ' Transaction-bound ID insert. As with the connection-only form, explicit IDs depend on
        ' IDENTITY_INSERT already being on in the caller's session.
        Try

            Dim strSql As String

            ' No IDENTITY_INSERT statements appear in this batch.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownID, @POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' The command is enlisted in the caller's transaction, so the row becomes permanent
            ' only on commit.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                cmd.CommandTimeout = 30

                ' The supplied ID is bound with the other columns.
                cmd.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = intPOSMarkdownID
                cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = strPOSMarkdownName
                cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = intPOSMarkdownType
                cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = decPOSMarkdownAmount
                cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = blnPOSMarkdownEnabled

                ' The row count is ignored.
                cmd.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The caller's transaction is not rolled back here.
            Throw New ApplicationException("clsDbPosMarkdowns.Insert: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table. Autoincrement value updated in passed row.
    ''' </summary>
    ''' <param name="scConnection">Connection</param>
    ''' <param name="stTransaction">Transaction</param>
    ''' <param name="drRow">PosMarkdowns Row</param>
    Friend Shared Sub InsertAutoKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal drRow As clsDbPosMarkdowns.clsDrPosMarkdowns _
    )

        ' The ID written into drRow is final only if the caller commits. After a rollback the row
        ' still holds the generated value.
        Try

            Dim strSql As String

            ' POSMarkdownID is omitted so that the database generates it.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' The insert runs inside stTransaction on scConnection.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                cmd.CommandTimeout = 30

                ' Values are taken from the row by column name.
                cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePOSMarkdownName)
                cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = drRow.Item(FieldNamePOSMarkdownType)
                cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = drRow.Item(FieldNamePOSMarkdownAmount)
                cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = drRow.Item(FieldNamePOSMarkdownEnabled)

                cmd.ExecuteNonQuery()

            End Using

            ' The identity read shares the transaction and the session, so it returns the ID from
            ' the insert just above.
            Using cmd As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                cmd.CommandTimeout = 30

                ' The raw scalar goes into the row without conversion, and only after a successful
                ' insert.
                drRow.Item(FieldNamePOSMarkdownID) = cmd.ExecuteScalar

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The error text names InsertAutoKeys. The transaction is left for the caller to
            ' handle.
            Throw New ApplicationException("clsDbPosMarkdowns.InsertAutoKeys: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub


    ''' <summary>
    ''' inserts a row into the PosMarkdowns table.
    ''' </summary>
    ''' <param name="scConnection">Connection</param>
    ''' <param name="stTransaction">Transaction</param>
    ''' <param name="drRow">PosMarkdowns Row</param>
    Friend Shared Sub InsertManualKeys( _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal drRow As clsDbPosMarkdowns.clsDrPosMarkdowns _
    )

        ' Transaction-bound, row-based explicit-ID insert. The session must already allow explicit
        ' IDs, and the row is not modified.
        Try

            Dim strSql As String

            ' This batch carries no IDENTITY_INSERT statements.
            strSql = "INSERT INTO [PosMarkdowns]" & _
                " ([POSMarkdownID], [POSMarkdownName], [POSMarkdownType], [POSMarkdownAmount], [POSMarkdownEnabled])" & _
                " VALUES (@POSMarkdownID, @POSMarkdownName, @POSMarkdownType, @POSMarkdownAmount, @POSMarkdownEnabled)"

            ' The command is enlisted in stTransaction.
            Using cmd As New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                cmd.CommandTimeout = 30

                ' The ID comes from the row and must already be set.
                cmd.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = drRow.Item(FieldNamePOSMarkdownID)
                cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = drRow.Item(FieldNamePOSMarkdownName)
                cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = drRow.Item(FieldNamePOSMarkdownType)
                cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = drRow.Item(FieldNamePOSMarkdownAmount)
                cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = drRow.Item(FieldNamePOSMarkdownEnabled)

                ' The row count is ignored.
                cmd.ExecuteNonQuery()

            End Using

        Catch ex As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The caller decides whether to roll back after this error.
            Throw New ApplicationException("clsDbPosMarkdowns.Insert: Error inserting record to table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region " Methods (Update) "

    ''' <summary>
    ''' updates a row in the PosMarkdowns table.
    ''' </summary>
    ''' <param name="intPOSMarkdownID">PosMarkdown ID</param>
    ''' <param name="strPOSMarkdownName">PosMarkdown Name</param>
    ''' <param name="intPOSMarkdownType">PosMarkdown Type</param>
    ''' <param name="decPOSMarkdownAmount">PosMarkdown Amount</param>
    ''' <param name="blnPOSMarkdownEnabled">PosMarkdown Enabled</param>
    Friend Shared Sub Update( _
    ByVal intPOSMarkdownID As Integer, _
    ByVal strPOSMarkdownName As String, _
    ByVal intPOSMarkdownType As Integer, _
    ByVal decPOSMarkdownAmount As Decimal, _
    ByVal blnPOSMarkdownEnabled As Boolean _
    )

        ' Overwrites all four data columns of the row whose POSMarkdownID matches. This is not a
        ' partial update.
        Try

            Dim strSql As String

            ' The ID only selects the row in the WHERE clause and is never changed.
            strSql = "UPDATE [PosMarkdowns] SET" & _
                " [POSMarkdownName] = @POSMarkdownName, [POSMarkdownType] = @POSMarkdownType, [POSMarkdownAmount] = @POSMarkdownAmount, [POSMarkdownEnabled] = @POSMarkdownEnabled" & _
                " WHERE [POSMarkdownID] = @POSMarkdownID"

            ' Private connection, opened and closed within the call.
            Using cn As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                cn.Open()

                Using cmd As New SqlClient.SqlCommand(strSql, cn)

                    cmd.CommandTimeout = 30

                    ' The ID parameter is bound first, but SQL Server matches parameters by name,
                    ' so the order does not matter.
                    cmd.Parameters.Add("@POSMarkdownID", SqlDbType.Int).Value = intPOSMarkdownID
                    cmd.Parameters.Add("@POSMarkdownName", SqlDbType.NVarChar).Value = strPOSMarkdownName
                    cmd.Parameters.Add("@POSMarkdownType", SqlDbType.Int).Value = intPOSMarkdownType
                    cmd.Parameters.Add("@POSMarkdownAmount", SqlDbType.Decimal).Value = decPOSMarkdownAmount
                    cmd.Parameters.Add("@POSMarkdownEnabled", SqlDbType.Bit).Value = blnPOSMarkdownEnabled

                    ' The affected-row count is discarded. An ID that matches no row updates
                    ' nothing and raises no error: for example, Update(999, ...) returns normally
                    ' when there is no row 999.
                    cmd.ExecuteNonQuery()

                End Using

                ' Explicit close, as in the self-contained inserts.
                cn.Close()

            End Using

        Catch ex As Threading.ThreadAbortException

            ' Thread aborts pass through unchanged.
            Throw

        Catch ex As Exception

            ' Wrapped like the insert errors, with Update named in the message.
            Throw New ApplicationException("clsDbPosMarkdowns.Update: Error updating record in table ""PosMarkdowns"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
