' Provides shared methods that run parameterized INSERT and UPDATE statements against the
' ProductLocation table, with ProductLocationID as the key and description and active flag as the
' data columns. The overloads fall into three groups by who owns the connection: some open and
' close their own connection from modGlobals.Connection.RalbetoConnectionString, some run on a
' connection the caller supplies, and some also enlist in a caller's transaction. Within each
' group, one flavour takes plain arguments and another reads values from a row object by the
' field-name constants declared at the top. Auto-key paths insert without an ID and then run
' SELECT @@Identity on the same connection to fetch the generated key, either returning it or
' writing it back into the row. Every method rethrows ThreadAbortException unchanged and wraps any
' other failure in an ApplicationException that names the method and table and keeps the original
' as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbProductLocation

#Region "Table-specific constants"
#Region "ProductLocation table"
    ''' <summary>
    ''' These field names match the column names in the SQL text below. They are also the keys used
    ''' to read and write clsRalbetoDrProductLocation items, so renaming a column means changing both.
    ''' </summary>
    Public Const FieldNameProductLocationID As String = "ProductLocationID"
    ''' <summary>
    ''' The methods below pass SqlDbType.Int, VarChar and Bit as literals instead of reading these
    ''' type constants, so changing a column type means editing each Parameters.Add call as well as
    ''' the constant.
    ''' </summary>
    Public Const FieldTypeProductLocationID As SqlDbType = SqlDbType.Int

    ''' <summary>
    ''' Parameters for this column are added without a length, so ADO.NET sizes each VarChar
    ''' parameter from the length of the string it is given.
    ''' </summary>
    Public Const FieldNameProductLocationDescription As String = "ProductLocationDescription"
    Public Const FieldTypeProductLocationDescription As SqlDbType = SqlDbType.VarChar

    Public Const FieldNameProductLocationActive As String = "ProductLocationActive"
    ''' <summary>
    ''' Bit parameters take a Boolean value: True is stored as 1 and False as 0.
    ''' </summary>
    Public Const FieldTypeProductLocationActive As SqlDbType = SqlDbType.Bit


#End Region
#End Region


#Region "Table inserts"
#Region "Insert - Connection opened and closed by Insert Method - return key"
    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="strProductLocationDescription"></param>
    ''' <param name="blnProductLocationActive"></param>
    ''' <remarks></remarks>
    ''' <returns>Integer</returns>
    Friend Shared Function Insert(ByVal strProductLocationDescription As String, ByVal blnProductLocationActive As Boolean) As Integer

        ' Opening the connection happens inside this Try, so a bad connection string or an
        ' unreachable server also comes back as the wrapped ApplicationException, not a raw
        ' SqlException.
        Try

            ' ProductLocationID is left out of the column list so the database generates the key;
            ' the value is read back by the second command below.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationDescription, @ProductLocationActive)"

            ' The Using block disposes the connection on every exit path, including exceptions, so
            ' the explicit Close near the end only runs when both commands succeed.
            Using mscnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                ' Both commands share this one open connection, which is what lets @@Identity
                ' below see the value this INSERT generated, because @@Identity is scoped to the
                ' session.
                mscnConnection.Open()

                Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, mscnConnection)

                    ' The 15-second limit applies to each command separately, so the INSERT and
                    ' the identity query each get their own 15 seconds.
                    mscmCommand.CommandTimeout = 15
                    ' A Nothing string leaves the parameter without a value, and SQL Server then
                    ' reports that a required parameter was not supplied; storing NULL needs
                    ' DBNull.Value instead.
                    mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = strProductLocationDescription
                    mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = blnProductLocationActive

                    ' The row count returned by ExecuteNonQuery is not used; a failed insert shows
                    ' up only as an exception.
                    mscmCommand.ExecuteNonQuery()

                End Using

                ' The identity query runs as a separate batch after the INSERT has finished, on
                ' the same session, and returns the last identity value generated there.
                Using mscmCommand As New SqlClient.SqlCommand("SELECT @@Identity", mscnConnection)

                    mscmCommand.CommandTimeout = 15
                    ' @@Identity comes back from ExecuteScalar as a Decimal, so CInt narrows it,
                    ' for example 42D becomes 42; a NULL result would arrive as DBNull and fail
                    ' the cast. Assigning to Insert sets the function's return value.
                    Insert = CInt(mscmCommand.ExecuteScalar)

                End Using

                ' Returns the connection before the Using block disposes it; calling Close and
                ' then Dispose is harmless.
                mscnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' A bare Throw passes the abort on with its original stack trace, so an aborting
            ' thread is not reported as an insert failure.
            Throw

        Catch ex As Exception

            ' The new message starts with the method and table name and appends the original text,
            ' while the original exception, for example a SqlException, stays reachable through
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Insert: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Insert - Connection opened and closed by Insert Method - key not returned"

    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="intProductLocationID"></param>
    ''' <param name="strProductLocationDescription"></param>
    ''' <param name="blnProductLocationActive"></param>
    ''' <remarks></remarks>
    Friend Shared Sub Insert(ByVal intProductLocationID As Integer, ByVal strProductLocationDescription As String, ByVal blnProductLocationActive As Boolean)

        ' This overload stores a caller-chosen ProductLocationID and returns nothing, because the
        ' key is already known to the caller.
        Try

            ' IDENTITY_INSERT must be ON before an explicit value can go into the identity column.
            ' All three statements go in one batch on the same session, so the setting is switched
            ' off again right after the row is written. SQL Server allows only one table per
            ' session to have it ON at a time.
            Const strNonQueryCommand As String = "SET IDENTITY_INSERT [ProductLocation] ON; INSERT INTO [ProductLocation] ([ProductLocationID], [ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationID, @ProductLocationDescription, @ProductLocationActive); SET IDENTITY_INSERT [ProductLocation] OFF"

            ' This connection is used only by this call, so the IDENTITY_INSERT setting in the
            ' batch affects nothing outside it.
            Using mscnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                mscnConnection.Open()

                Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, mscnConnection)

                    mscmCommand.CommandTimeout = 15
                    ' The explicit key is sent as Int, matching FieldTypeProductLocationID.
                    mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                    mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = strProductLocationDescription
                    mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = blnProductLocationActive

                    ' Runs the SET, INSERT and SET statements as one round trip to the server.
                    mscmCommand.ExecuteNonQuery()

                End Using

                ' Closed explicitly on success; the Using block still disposes it if an exception
                ' is raised.
                mscnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts are passed through unwrapped, the same way as in every other method
            ' here.
            Throw

        Catch ex As Exception

            ' Any other failure, including a rejected explicit key, is wrapped with the method and
            ' table name in the message.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Insert: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Insert Data Row - Connection opened and closed by Insert Method - Primary Key(s) updated in Data Table"

    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="drRow"></param>
    ''' <remarks>ProductLocationID will be updated with new key</remarks>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)

        ' This method fills the row's ProductLocationID with the generated key, so the caller's
        ' row object is changed when it returns.
        Try

            ' The SQL matches the auto-key Insert function; only where the values come from and
            ' where the key goes differ.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationDescription, @ProductLocationActive)"

            Using mscnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                mscnConnection.Open()

                Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, mscnConnection)

                    mscmCommand.CommandTimeout = 15
                    ' drRow is indexed by the field-name constants, so the row must have items
                    ' under exactly these names. The item is passed as an Object, so a DBNull in
                    ' the row is sent as SQL NULL.
                    mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationDescription)
                    mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationActive)

                    ' The INSERT must finish before the identity query runs, otherwise @@Identity
                    ' would not yet hold this row's key.
                    mscmCommand.ExecuteNonQuery()

                End Using

                ' This runs on the same open connection as the INSERT, which the session-scoped
                ' @@Identity value requires.
                Using mscmCommand As New SqlClient.SqlCommand("SELECT @@Identity", mscnConnection)

                    mscmCommand.CommandTimeout = 15
                    ' Unlike the Insert function, the Decimal from ExecuteScalar is stored without
                    ' CInt, so any conversion is left to the row's item setter.
                    drRow.Item(clsRalbetoDbProductLocation.FieldNameProductLocationID) = mscmCommand.ExecuteScalar

                End Using

                ' The key has already been written back, so closing here does not affect the row.
                mscnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' The message names InsertAutoKeys, so failures from this path can be told apart from
            ' the plain Insert overloads.
            Throw New ApplicationException("clsRalbetoDbProductLocation.InsertAutoKeys: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region "Insert Data Row - Connection opened and closed by Insert Method - No Primary Key(s)"

    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="drRow"></param>
    ''' <remarks>Insert data row - primary key(s) not updated in data row</remarks>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)

        ' The key comes from the row and the row is only read, never written back.
        Try

            ' Same batch as the explicit-ID Insert: IDENTITY_INSERT is turned on, the row is
            ' inserted with its own key, and the setting is turned off again on this private
            ' connection.
            Const strNonQueryCommand As String = "SET IDENTITY_INSERT [ProductLocation] ON; INSERT INTO [ProductLocation] ([ProductLocationID], [ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationID, @ProductLocationDescription, @ProductLocationActive); SET IDENTITY_INSERT [ProductLocation] OFF"

            Using mscnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                mscnConnection.Open()

                Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, mscnConnection)

                    mscmCommand.CommandTimeout = 15
                    ' The row's ProductLocationID item must already hold a usable key; its Object
                    ' value goes straight into the Int parameter.
                    mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationID)
                    mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationDescription)
                    mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationActive)

                    ' Executes the three-statement batch in one call.
                    mscmCommand.ExecuteNonQuery()

                End Using

                ' Closed on success; disposal by the Using block covers the failure path.
                mscnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' Errors here carry the Insert prefix, so a message alone does not show that this
            ' method raised it.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Insert: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region "Insert - Connection passed in - return key"
    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="strProductLocationDescription"></param>
    ''' <param name="blnProductLocationActive"></param>
    ''' <remarks></remarks>
    ''' <returns>Integer</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal strProductLocationDescription As String, ByVal blnProductLocationActive As Boolean) As Integer

        ' The caller owns scConnection: it must already be open, and this method neither opens nor
        ' closes it, so the caller can run several statements on one session.
        Try

            ' No ID column, so the database generates the key.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationDescription, @ProductLocationActive)"



            ' The command is bound to the caller's connection; if that connection has an active
            ' local transaction, SqlClient requires the command to carry it, so the transaction
            ' overloads further down are needed in that case.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection)

                mscmCommand.CommandTimeout = 15
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = strProductLocationDescription
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = blnProductLocationActive

                ' Inserts the row on the caller's session.
                mscmCommand.ExecuteNonQuery()

            End Using

            ' The identity query runs on the caller's connection, so @@Identity returns the last
            ' identity value generated in that session, which is this INSERT's.
            Using mscmCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                mscmCommand.CommandTimeout = 15
                ' The Decimal result is narrowed to Integer and becomes the return value.
                Insert = CInt(mscmCommand.ExecuteScalar)

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' The caller's connection stays open after a failure here; closing it is left to the
            ' caller.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Insert: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Function

#End Region
#Region "Insert - Connection passed in - key not returned"

    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="intProductLocationID"></param>
    ''' <param name="strProductLocationDescription"></param>
    ''' <param name="blnProductLocationActive"></param>
    ''' <remarks></remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal intProductLocationID As Integer, ByVal strProductLocationDescription As String, ByVal blnProductLocationActive As Boolean)

        ' This explicit-key overload works on the caller's open connection and does not close it.
        Try

            ' Unlike the self-connecting overload, this batch does not switch IDENTITY_INSERT, so
            ' the caller must already have turned it on for ProductLocation on this connection for
            ' the explicit ID to be accepted.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationID], [ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationID, @ProductLocationDescription, @ProductLocationActive)"

            ' The command runs on the caller's connection without a transaction.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection)

                mscmCommand.CommandTimeout = 15
                ' The explicit key is sent as Int.
                mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = strProductLocationDescription
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = blnProductLocationActive

                ' Inserts the row with the supplied key.
                mscmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' Wraps other failures; the connection is left to the caller.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Insert: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Insert Data Row - Connection passed in - Primary Key(s) updated in Data Table"

    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="drRow"></param>
    ''' <remarks>ProductLocationID will be updated with new key</remarks>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)

        ' The caller supplies an open connection, and the generated key is written back into the
        ' row.
        Try

            ' No ID column, so the key is generated by the database.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationDescription, @ProductLocationActive)"

            ' Both commands in this method use scConnection, which keeps them on one session.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection)

                mscmCommand.CommandTimeout = 15
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationDescription)
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationActive)

                ' The INSERT must complete before the identity query below reads its key.
                mscmCommand.ExecuteNonQuery()

            End Using

            ' Same session as the INSERT, so @@Identity returns this row's generated key.
            Using mscmCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)

                mscmCommand.CommandTimeout = 15
                ' The raw ExecuteScalar Object is stored in the row without conversion.
                drRow.Item(clsRalbetoDbProductLocation.FieldNameProductLocationID) = mscmCommand.ExecuteScalar

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' Failures are reported under the InsertAutoKeys name.
            Throw New ApplicationException("clsRalbetoDbProductLocation.InsertAutoKeys: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region "Insert Data Row - Connection passed in - No Primary Key(s)"

    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="drRow"></param>
    ''' <remarks>Insert data row - primary key(s) not updated in data row</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)

        ' The key comes from the row, the connection comes from the caller, and the row is not
        ' modified.
        Try

            ' No IDENTITY_INSERT statements here, so the caller's session must already allow
            ' explicit values in ProductLocationID.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationID], [ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationID, @ProductLocationDescription, @ProductLocationActive)"

            ' The command runs on the caller's connection and leaves it open afterwards.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection)

                mscmCommand.CommandTimeout = 15
                ' The row's key item is passed through as it stands, so it must hold a value the
                ' Int parameter accepts.
                mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationID)
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationDescription)
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationActive)

                ' Inserts the row with the row's own key.
                mscmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' Failures carry the Insert prefix, although this method is InsertManualKeys.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Insert: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

#End Region
#Region "Insert - Connection and Transaction passed in - return key"
    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="strProductLocationDescription"></param>
    ''' <param name="blnProductLocationActive"></param>
    ''' <remarks></remarks>
    ''' <returns>Integer</returns>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strProductLocationDescription As String, ByVal blnProductLocationActive As Boolean) As Integer

        ' Both statements run inside the caller's transaction on the caller's connection; this
        ' method never commits or rolls back, so an exception here leaves that choice to the
        ' caller.
        Try

            ' No ID column, so the key is generated by the database.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationDescription, @ProductLocationActive)"

            ' Passing stTransaction is required: SqlClient rejects commands on a connection with a
            ' pending local transaction unless the command is enlisted in it.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection, stTransaction)

                mscmCommand.CommandTimeout = 15
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = strProductLocationDescription
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = blnProductLocationActive

                ' The new row stays uncommitted until the caller commits stTransaction.
                mscmCommand.ExecuteNonQuery()

            End Using

            ' The identity query must also carry the transaction. It returns the key even though
            ' the row is not yet committed, and a later rollback would leave the caller holding
            ' the key of a row that was never committed.
            Using mscmCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                mscmCommand.CommandTimeout = 15
                ' The Decimal identity is narrowed with CInt and returned.
                Insert = CInt(mscmCommand.ExecuteScalar)

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' The transaction is left open after a failure; the caller decides whether to roll
            ' back.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Insert: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Function

#End Region
#Region "Insert - Connection and Transaction passed in - key not returned"

    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="intProductLocationID"></param>
    ''' <param name="strProductLocationDescription"></param>
    ''' <param name="blnProductLocationActive"></param>
    ''' <remarks></remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intProductLocationID As Integer, ByVal strProductLocationDescription As String, ByVal blnProductLocationActive As Boolean)

        ' Explicit-key insert inside the caller's transaction.
        Try

            ' The batch does not set IDENTITY_INSERT, so the caller must have enabled it on this
            ' connection before calling.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationID], [ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationID, @ProductLocationDescription, @ProductLocationActive)"

            ' The command is enlisted in the caller's transaction.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection, stTransaction)

                mscmCommand.CommandTimeout = 15
                ' The explicit key is sent as Int.
                mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = strProductLocationDescription
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = blnProductLocationActive

                ' The row is visible to other sessions only after the caller commits, depending on
                ' their isolation level.
                mscmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' Wraps other failures without touching the transaction.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Insert: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

#End Region

#Region "Insert Data Row - Connection and Transaction passed in - Primary Key(s) updated in Data Table"

    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="drRow"></param>
    ''' <remarks>ProductLocationID will be updated with new key</remarks>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)

        ' The generated key is written into the row while the insert is still uncommitted in the
        ' caller's transaction.
        Try

            ' No ID column, so the key is generated by the database.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationDescription, @ProductLocationActive)"

            ' Enlisted in stTransaction, as SqlClient requires on a connection with a pending
            ' transaction.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection, stTransaction)

                mscmCommand.CommandTimeout = 15
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationDescription)
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationActive)

                ' The INSERT runs before the identity query, so @@Identity holds this row's key.
                mscmCommand.ExecuteNonQuery()

            End Using

            ' Same connection and transaction as the INSERT.
            Using mscmCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)

                mscmCommand.CommandTimeout = 15
                ' The row receives the raw identity Object; if the caller later rolls back, the
                ' row still holds this key.
                drRow.Item(clsRalbetoDbProductLocation.FieldNameProductLocationID) = mscmCommand.ExecuteScalar

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' Failures are reported under InsertAutoKeys; rolling back is left to the caller.
            Throw New ApplicationException("clsRalbetoDbProductLocation.InsertAutoKeys: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub
#End Region

#Region "Insert Data Row - Connection and Transaction passed in - No Primary Key(s)"

    ''' <summary>
    ''' inserts a row into the ProductLocation table.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="stTransaction"></param>
    ''' <param name="drRow"></param>
    ''' <remarks>Insert data row - primary key(s) not updated in data row</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)

        ' Explicit-key row insert inside the caller's transaction; the row is only read.
        Try

            ' IDENTITY_INSERT is not switched here, so the caller's session must already allow
            ' explicit keys.
            Const strNonQueryCommand As String = "INSERT INTO [ProductLocation] ([ProductLocationID], [ProductLocationDescription], [ProductLocationActive]) VALUES " & _
                "(@ProductLocationID, @ProductLocationDescription, @ProductLocationActive)"

            ' Enlisted in the caller's transaction.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection, stTransaction)

                mscmCommand.CommandTimeout = 15
                ' The row's key item is passed through as it stands.
                mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationID)
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationDescription)
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationActive)

                ' The inserted row is uncommitted until the caller commits.
                mscmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' Failures carry the Insert prefix, although this method is InsertManualKeys.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Insert: Error inserting record to table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub

#End Region
#End Region


#Region "Table updates"
#Region "Update Entire Record - Connection opened and closed by Update Method"
    ''' <summary>
    ''' updates a row in the ProductLocation table. All fields are written to the table row.
    ''' </summary>
    ''' <param name="intProductLocationID"></param>
    ''' <param name="strProductLocationDescription"></param>
    ''' <param name="blnProductLocationActive"></param>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal intProductLocationID As Integer, ByVal strProductLocationDescription As String, ByVal blnProductLocationActive As Boolean)

        ' Overwrites both data columns of the row whose key matches intProductLocationID.
        Try

            ' The WHERE clause uses the key, so at most one row changes. If no row has that key,
            ' nothing changes and no error is raised, because the row count is not checked.
            Const strNonQueryCommand As String = "UPDATE [ProductLocation] SET " & _
                "[ProductLocationDescription] = @ProductLocationDescription, " & _
                "[ProductLocationActive] = @ProductLocationActive" & _
                " WHERE [ProductLocationID] = @ProductLocationID"

            ' This method opens and closes its own connection.
            Using mscnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                mscnConnection.Open()

                Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, mscnConnection)

                    mscmCommand.CommandTimeout = 15
                    ' The key parameter fills only the WHERE clause; the ID itself is never
                    ' updated.
                    mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                    mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = strProductLocationDescription
                    mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = blnProductLocationActive

                    ' The affected-row count is discarded, so a missing key looks the same as a
                    ' successful update.
                    mscmCommand.ExecuteNonQuery()

                End Using

                mscnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Update failures use their own Update message prefix.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Update: Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub
#End Region
#Region "Update Data Row - Connection opened and closed by Update Method"

    ''' <summary>
    ''' updates a row in the ProductLocation table. All fields are written to the table row.
    ''' </summary>
    ''' <param name="drRow">clsRalbetoDrProductLocation</param>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)

        ' Same UPDATE as the scalar overload, with all three values read from the row by the
        ' field-name constants.
        Try

            ' Every data column is written, so the row must hold current values for both, not only
            ' the one being changed.
            Const strNonQueryCommand As String = "UPDATE [ProductLocation] SET " & _
                "[ProductLocationDescription] = @ProductLocationDescription, " & _
                "[ProductLocationActive] = @ProductLocationActive" & _
                " WHERE [ProductLocationID] = @ProductLocationID"

            Using mscnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                mscnConnection.Open()

                Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, mscnConnection)

                    mscmCommand.CommandTimeout = 15
                    ' The row's key item selects which table row is overwritten.
                    mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationID)
                    mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationDescription)
                    mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationActive)

                    ' Zero matching rows is not reported as an error.
                    mscmCommand.ExecuteNonQuery()

                End Using

                mscnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Wrapped with the Update prefix.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Update: Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub
#End Region
#Region "Update one or more fields - Connection opened and closed by Update Method"


    ''' <summary>
    ''' updates a row in the ProductLocation table. Only fields passed in as aspParams are written to the 
    ''' database table row.
    ''' </summary>
    ''' <param name="intProductLocationID"></param>
    ''' <param name="aspParams">One or more SqlClient.SqlParameter objects</param>
    ''' <remarks>
    '''     To add a SqlClient.SqlParameter to the SqlClient.SqlParameterCollection by supplying the Parameter
    ''' 	name and data-type to be added to the collection, use the following example:
    ''' 	--strUpdateCommand = "INSERT INTO [TableName] ([One], [Two], [Three]) VALUES (@One, @Two, @Three)"
    ''' 	--mscmCommand.Parameters.Add("One", SqlDbType.VarChar).Value = "This"
    '''     
    '''     To add a SqlClient.SqlParameter to the SqlClient.SqlParameterCollection by supplying the Parameter
    '''     name, data-type, and length to be added to the collection, use the following example:
    '''     --strUpdateCommand = "INSERT INTO [TableName] ([One], [Two], [Three]) VALUES (@One, @Two, @Three)"
    '''     --mscmCommand.Parameters.Add("One", SqlDbType.VarChar, 50).Value = "This"
    ''' 	
    ''' 	Other possible longuage:
    '''     --mscmCommand.Parameters.Add(New SqlParameter("@parameter", SqlDbType.VarChar, 50, ParameterDirection.Input, False,
    '''     11, 0, "myFieldName", DataRowVersion.Current, "Parameter value"))
    ''' </remarks>
    Friend Shared Sub Update(ByVal intProductLocationID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        ' Collects one SET fragment per caller parameter before the SQL text is built.
        Dim strFields As New List(Of String)
        Dim strSql As String

        Try

            ' Each parameter name doubles as the column name, so the caller must name parameters
            ' after ProductLocation columns.
            For Each spParam As SqlParameter In aspParams
                ' This check runs inside the Try, so the error is caught and wrapped again by the
                ' general handler below with the Update prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Turns a name into a SET fragment, for example @ProductLocationActive becomes
                ' [ProductLocationActive] = @ProductLocationActive.
                strFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With the two data parameters this builds UPDATE [ProductLocation] SET
            ' [ProductLocationDescription] = @ProductLocationDescription, [ProductLocationActive]
            ' = @ProductLocationActive WHERE [ProductLocationID] = @ProductLocationID. With no
            ' parameters the text reads SET WHERE, which the server rejects as a syntax error that
            ' comes back wrapped.
            strSql = "UPDATE [ProductLocation] SET " & String.Join(", ", strFields.ToArray()) & " WHERE [ProductLocationID] = @ProductLocationID"

            ' The connection is opened only after the SQL text is built, so a bad parameter name
            ' fails before any database work.
            Using mscnConnection As New SqlClient.SqlConnection(modGlobals.Connection.RalbetoConnectionString)

                mscnConnection.Open()

                Using mscmCommand As New SqlClient.SqlCommand(strSql, mscnConnection)

                    mscmCommand.CommandTimeout = 15
                    ' The key is added before the caller's parameters. Passing @ProductLocationID
                    ' among aspParams would declare a parameter of the same name a second time,
                    ' which the server rejects.
                    mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                    ' The caller's SqlParameter objects are attached as they are. A SqlParameter
                    ' can belong to only one parameter collection at a time, so the same objects
                    ' cannot be passed to a second call.
                    mscmCommand.Parameters.AddRange(aspParams)

                    ' Only the named columns change; other columns keep their stored values.
                    mscmCommand.ExecuteNonQuery()

                End Using

                ' Closed on success; disposal by the Using block covers failures.
                mscnConnection.Close()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' Wraps both database errors and the missing-'@' check above.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Update: Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub


#End Region

#Region "Update Entire Record - Connection passed in"
    ''' <summary>
    ''' updates a row in the ProductLocation table. All fields are written to the table row.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="intProductLocationID"></param>
    ''' <param name="strProductLocationDescription"></param>
    ''' <param name="blnProductLocationActive"></param>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intProductLocationID As Integer, ByVal strProductLocationDescription As String, ByVal blnProductLocationActive As Boolean)

        ' Full-record update on the caller's open connection, which is neither opened nor closed
        ' here.
        Try

            ' Same statement as the self-connecting overload: both data columns are set for the
            ' matching key.
            Const strNonQueryCommand As String = "UPDATE [ProductLocation] SET " & _
                "[ProductLocationDescription] = @ProductLocationDescription, " & _
                "[ProductLocationActive] = @ProductLocationActive" & _
                " WHERE [ProductLocationID] = @ProductLocationID"

            ' No transaction is passed, so this overload cannot run on a connection that has a
            ' pending local transaction.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection)

                mscmCommand.CommandTimeout = 15
                ' The key selects the row in the WHERE clause.
                mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = intProductLocationID
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = strProductLocationDescription
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = blnProductLocationActive

                ' Zero affected rows are not reported.
                mscmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException

            ' Thread aborts propagate unchanged.
            Throw

        Catch ex As Exception

            ' Wraps other failures; the connection remains the caller's to close.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Update: Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub
#End Region
#Region "Update Data Row - Connection passed in"

    ''' <summary>
    ''' updates a row in the ProductLocation table. All fields are written to the table row.
    ''' </summary>
    ''' <param name="scConnection"></param>
    ''' <param name="drRow">clsRalbetoDrProductLocation</param>
    ''' <remarks></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDbProductLocation.clsRalbetoDrProductLocation)

        ' Row-based full update on the caller's connection.
        Try

            ' Both data columns are overwritten from the row's items.
            Const strNonQueryCommand As String = "UPDATE [ProductLocation] SET " & _
                "[ProductLocationDescription] = @ProductLocationDescription, " & _
                "[ProductLocationActive] = @ProductLocationActive" & _
                " WHERE [ProductLocationID] = @ProductLocationID"

            ' The command runs on the caller's connection, which stays open afterwards.
            Using mscmCommand As New SqlClient.SqlCommand(strNonQueryCommand, scConnection)

                mscmCommand.CommandTimeout = 15
                ' The row's key item picks the target row, and the two data items below supply the
                ' new values.
                mscmCommand.Parameters.Add("@ProductLocationID", SqlDbType.Int).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationID)
                mscmCommand.Parameters.Add("@ProductLocationDescription", SqlDbType.VarChar).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationDescription)
                mscmCommand.Parameters.Add("@ProductLocationActive", SqlDbType.Bit).Value = drRow(clsRalbetoDbProductLocation.FieldNameProductLocationActive)

                ' A key with no matching row changes nothing and raises no error.
                mscmCommand.ExecuteNonQuery()

            End Using

        Catch tae As Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' Wrapped with the Update prefix; the connection is left open for the caller.
            Throw New ApplicationException("clsRalbetoDbProductLocation.Update: Error updating record in table ""ProductLocation"": " & ex.Message, ex)

        End Try

    End Sub
#End Region
#End Region

End Class
