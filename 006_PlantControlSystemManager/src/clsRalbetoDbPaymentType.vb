' Writes rows of the PaymentType table through ADO.NET SqlClient by running inserts and updates.
' Each operation comes in three forms. The first opens and disposes its own connection from
' Connection.RalbetoConnectionString, the second runs on an open connection supplied by the
' caller, and the third also enlists its commands in the caller's SqlTransaction. Values come
' either as separate arguments or from a clsRalbetoDrPaymentType row indexed by the FieldName
' constants. Auto-key inserts learn the new id by running SELECT @@Identity on the same connection
' right after the INSERT, and every method wraps failures in an ApplicationException except thread
' aborts.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbPaymentType

    ''' <summary>
    ''' These names index clsRalbetoDrPaymentType rows, and the SqlDbType constants pair with them.
    ''' Renaming a column in the table means changing both.
    ''' </summary>
    Public Const FieldNamePaymentTypeID As String = "PaymentTypeID"
    Public Const FieldTypePaymentTypeID As SqlDbType = SqlDbType.Int
    Public Const FieldNamePaymentName As String = "PaymentName"
    Public Const FieldTypePaymentName As SqlDbType = SqlDbType.VarChar


#Region "Insert"

    Friend Shared Function Insert(ByVal strPaymentName As String) As Integer
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentName]) " & _
                "VALUES (@PaymentName)"

            ' The connection lives only for this call. The Using block disposes it even when a
            ' command throws, so the error path releases it too.
            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdRalbeto As New SqlCommand(strSQL, cnRalbeto)
                    ' CommandTimeout is in seconds, so this allows fifteen in place of the
                    ' SqlClient default of thirty. A timeout surfaces as a SqlException and is
                    ' wrapped by the handler below.
                    cmdRalbeto.CommandTimeout = 15
                    ' The name is sent as a VarChar parameter with no explicit size, so SqlClient
                    ' sizes it from the value. A value of Nothing counts as not supplied and the
                    ' server rejects the statement, whereas DBNull.Value would send NULL.
                    cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = strPaymentName
                    cmdRalbeto.ExecuteNonQuery()
                End Using
                ' This runs as a separate batch after the insert. @@Identity holds the last
                ' identity generated in this session, so it must stay after ExecuteNonQuery and on
                ' cnRalbeto.
                Using cmdRalbeto As New SqlCommand("SELECT @@Identity", cnRalbeto)
                    cmdRalbeto.CommandTimeout = 15
                    ' @@Identity is numeric(38,0) and arrives as a Decimal, so CInt turns, for
                    ' example, 42D into 42. CInt throws on DBNull or on a value beyond
                    ' Int32.MaxValue, and that error is wrapped below. Assigning to Insert sets
                    ' the return value.
                    Insert = CInt(cmdRalbeto.ExecuteScalar)
                End Using
                ' Closes explicitly before disposal, though Dispose at End Using would also close
                ' the connection.
                cnRalbeto.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so the general handler below does not wrap it
            ' and hide its type from callers.
            Throw
        Catch ex As Exception
            ' Every other failure, including connection errors and constraint violations, is
            ' rethrown with the method name prepended. The original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbPaymentType.Insert: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row whose id is chosen by the caller rather than generated by the server, and
    ''' returns nothing.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intPaymentTypeID As Integer, ByVal strPaymentName As String)
        Try
            ' IDENTITY_INSERT is a session setting. Switching it on and off within one batch on
            ' this private connection limits the explicit id to this statement, and a duplicate id
            ' fails with a key violation that is wrapped below.
            Const strSQL As String = _
                "SET IDENTITY_INSERT [PaymentType] ON; INSERT INTO [PaymentType] ([PaymentTypeID], [PaymentName]) " & _
                "VALUES (@PaymentTypeID, @PaymentName); SET IDENTITY_INSERT [PaymentType] OFF"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdRalbeto As New SqlCommand(strSQL, cnRalbeto)
                    cmdRalbeto.CommandTimeout = 15
                    cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = intPaymentTypeID
                    cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = strPaymentName
                    cmdRalbeto.ExecuteNonQuery()
                End Using
                cnRalbeto.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Insert: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row's name and writes the generated key back into the same row object, so the
    ''' caller's row carries its id afterwards. Only the name column is read, and any id already in
    ''' the row is overwritten.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsRalbetoDrPaymentType)
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentName]) " & _
                "VALUES (@PaymentName)"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdRalbeto As New SqlCommand(strSQL, cnRalbeto)
                    cmdRalbeto.CommandTimeout = 15
                    ' The row value goes in as Object, so it keeps its runtime type, and SqlClient
                    ' converts it to VarChar when the command executes.
                    cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = drRow(FieldNamePaymentName)
                    cmdRalbeto.ExecuteNonQuery()
                End Using
                Using cmdRalbeto As New SqlCommand("SELECT @@Identity", cnRalbeto)
                    cmdRalbeto.CommandTimeout = 15
                    ' This stores the raw scalar from @@Identity without conversion. What type the
                    ' id field ends up holding depends on how clsRalbetoDrPaymentType accepts the
                    ' value.
                    drRow(FieldNamePaymentTypeID) = cmdRalbeto.ExecuteScalar
                End Using
                cnRalbeto.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.InsertAutoKeys: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the row using both the id and the name already stored in it, and leaves the row
    ''' object unchanged.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsRalbetoDrPaymentType)
        Try
            Const strSQL As String = _
                "SET IDENTITY_INSERT [PaymentType] ON; INSERT INTO [PaymentType] ([PaymentTypeID], [PaymentName]) " & _
                "VALUES (@PaymentTypeID, @PaymentName); SET IDENTITY_INSERT [PaymentType] OFF"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdRalbeto As New SqlCommand(strSQL, cnRalbeto)
                    cmdRalbeto.CommandTimeout = 15
                    ' The id comes from the row rather than the server, and the IDENTITY_INSERT
                    ' switch in the batch above lets it be written into the key column.
                    cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = drRow(FieldNamePaymentTypeID)
                    cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = drRow(FieldNamePaymentName)
                    cmdRalbeto.ExecuteNonQuery()
                End Using
                cnRalbeto.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Insert: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Performs the same insert as the self-connecting overload but on a connection owned by the
    ''' caller, which must already be open. This method neither opens nor closes it, so several
    ''' calls can share one connection.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strPaymentName As String) As Integer
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentName]) " & _
                "VALUES (@PaymentName)"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = strPaymentName
                cmdRalbeto.ExecuteNonQuery()
            End Using
            ' Reuses scConnection so that @@Identity reads this session's most recent identity.
            ' Any other identity-generating insert run in between on this connection would change
            ' the result, so the two commands must stay adjacent.
            Using cmdRalbeto As New SqlCommand("SELECT @@Identity", scConnection)
                cmdRalbeto.CommandTimeout = 15
                Insert = CInt(cmdRalbeto.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Insert: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Sends an explicit PaymentTypeID on the caller's connection. This SQL does not switch
    ''' IDENTITY_INSERT itself, so whether the column accepts an explicit value depends on the table
    ''' definition and on the session state the caller has set.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal intPaymentTypeID As Integer, ByVal strPaymentName As String)
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentTypeID], [PaymentName]) " & _
                "VALUES (@PaymentTypeID, @PaymentName)"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = intPaymentTypeID
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = strPaymentName
                cmdRalbeto.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Insert: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrPaymentType)
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentName]) " & _
                "VALUES (@PaymentName)"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = drRow(FieldNamePaymentName)
                cmdRalbeto.ExecuteNonQuery()
            End Using
            Using cmdRalbeto As New SqlCommand("SELECT @@Identity", scConnection)
                cmdRalbeto.CommandTimeout = 15
                ' The server returns a Decimal for @@Identity, and it is stored as is, unlike the
                ' Integer-returning Insert, which applies CInt.
                drRow(FieldNamePaymentTypeID) = cmdRalbeto.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.InsertAutoKeys: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the row's own id and name on the caller's connection. As with the matching Insert
    ''' overload, no IDENTITY_INSERT switch is issued here.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrPaymentType)
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentTypeID], [PaymentName]) " & _
                "VALUES (@PaymentTypeID, @PaymentName)"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = drRow(FieldNamePaymentTypeID)
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = drRow(FieldNamePaymentName)
                cmdRalbeto.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Insert: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub


    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strPaymentName As String) As Integer
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentName]) " & _
                "VALUES (@PaymentName)"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = strPaymentName
                cmdRalbeto.ExecuteNonQuery()
            End Using
            ' This command must carry the same transaction as the insert. A command without it, on
            ' a connection with an open local transaction, throws InvalidOperationException when
            ' executed.
            Using cmdRalbeto As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdRalbeto.CommandTimeout = 15
                Insert = CInt(cmdRalbeto.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Insert: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Inserts an explicit id inside the caller's transaction. Like the other caller-connection
    ''' forms, it leaves IDENTITY_INSERT to the session.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPaymentTypeID As Integer, ByVal strPaymentName As String)
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentTypeID], [PaymentName]) " & _
                "VALUES (@PaymentTypeID, @PaymentName)"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = intPaymentTypeID
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = strPaymentName
                cmdRalbeto.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Insert: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a row with an auto key inside the caller's transaction. The row object receives the
    ''' id at once, so after a later rollback it holds an id that no longer exists in the table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrPaymentType)
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentName]) " & _
                "VALUES (@PaymentName)"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = drRow(FieldNamePaymentName)
                cmdRalbeto.ExecuteNonQuery()
            End Using
            Using cmdRalbeto As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmdRalbeto.CommandTimeout = 15
                drRow(FieldNamePaymentTypeID) = cmdRalbeto.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.InsertAutoKeys: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the row's stored id and name within stTransaction, reading from the row without
    ''' changing it.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrPaymentType)
        Try
            Const strSQL As String = _
                "INSERT INTO [PaymentType] ([PaymentTypeID], [PaymentName]) " & _
                "VALUES (@PaymentTypeID, @PaymentName)"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = drRow(FieldNamePaymentTypeID)
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = drRow(FieldNamePaymentName)
                cmdRalbeto.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Insert: Error inserting record to table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Update"

    ''' <summary>
    ''' Overwrites PaymentName for one id. The affected-row count from ExecuteNonQuery is discarded,
    ''' so an id that matches no row completes silently without any change.
    ''' </summary>
    Friend Shared Sub Update(ByVal intPaymentTypeID As Integer, ByVal strPaymentName As String)
        Try
            Const strSQL As String = _
                "UPDATE [PaymentType] SET " & _
                "[PaymentName] = @PaymentName " & _
                "WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdRalbeto As New SqlCommand(strSQL, cnRalbeto)
                    cmdRalbeto.CommandTimeout = 15
                    cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = intPaymentTypeID
                    cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = strPaymentName
                    cmdRalbeto.ExecuteNonQuery()
                End Using
                cnRalbeto.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Update: Error updating record in table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' PaymentTypeID from the row selects the record and PaymentName from the row is written.
    ''' Because the id only appears in the WHERE clause, the key column itself is never changed.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsRalbetoDrPaymentType)
        Try
            Const strSQL As String = _
                "UPDATE [PaymentType] SET " & _
                "[PaymentName] = @PaymentName " & _
                "WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdRalbeto As New SqlCommand(strSQL, cnRalbeto)
                    cmdRalbeto.CommandTimeout = 15
                    cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = drRow(FieldNamePaymentTypeID)
                    cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = drRow(FieldNamePaymentName)
                    cmdRalbeto.ExecuteNonQuery()
                End Using
                cnRalbeto.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Update: Error updating record in table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates any chosen set of columns for one id, building the SET list from the parameter names
    ''' themselves. Each name minus its leading '@' must equal a real column, because it is placed
    ''' in brackets in the SQL text.
    ''' </summary>
    Friend Shared Sub Update(ByVal intPaymentTypeID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstPartialSQL As New List(Of String)

        Try
            ' For example, a single parameter @PaymentName yields "[PaymentName] = @PaymentName".
            ' A second parameter adds another pair, and String.Join separates the pairs with a
            ' comma.
            For Each spParam As SqlParameter In aspParams
                ' A name without '@' is rejected before any connection opens. The
                ' ApplicationException raised here is caught by the general handler below and
                ' wrapped again, so callers find it as InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@' character, so a name starting with two of
                ' them maps to the same column as one starting with one.
                lstPartialSQL.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the SET list is empty and the text becomes "UPDATE [PaymentType]
            ' SET  WHERE ...". The server rejects that, and the error surfaces wrapped in
            ' ApplicationException.
            strSQL = "UPDATE [PaymentType] SET " & String.Join(", ", lstPartialSQL.ToArray()) & " " & _
                     "WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cnRalbeto As New SqlConnection(Connection.RalbetoConnectionString)
                cnRalbeto.Open()
                Using cmdRalbeto As New SqlCommand(strSQL, cnRalbeto)
                    cmdRalbeto.CommandTimeout = 15
                    ' This method adds @PaymentTypeID itself for the WHERE clause, so callers pass
                    ' only the columns to change.
                    cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = intPaymentTypeID
                    ' The caller's SqlParameter objects are attached as they are, keeping their
                    ' own types, sizes and values.
                    cmdRalbeto.Parameters.AddRange(aspParams)
                    cmdRalbeto.ExecuteNonQuery()
                End Using
                cnRalbeto.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Update: Error updating record in table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates one column on the caller's open connection and leaves that connection open
    ''' afterwards.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intPaymentTypeID As Integer, ByVal strPaymentName As String)
        Try
            Const strSQL As String = _
                "UPDATE [PaymentType] SET " & _
                "[PaymentName] = @PaymentName " & _
                "WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = intPaymentTypeID
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = strPaymentName
                cmdRalbeto.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Update: Error updating record in table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update on the caller's connection, reading both the id and the name from the row.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsRalbetoDrPaymentType)
        Try
            Const strSQL As String = _
                "UPDATE [PaymentType] SET " & _
                "[PaymentName] = @PaymentName " & _
                "WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = drRow(FieldNamePaymentTypeID)
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = drRow(FieldNamePaymentName)
                cmdRalbeto.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Update: Error updating record in table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the SET list exactly as the self-connecting version does, so the same rules hold for
    ''' the '@' prefix, column names and empty input. Only the connection comes from the caller.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal intPaymentTypeID As Integer, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstPartialSQL As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstPartialSQL.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            strSQL = "UPDATE [PaymentType] SET " & String.Join(", ", lstPartialSQL.ToArray()) & " " & _
                     "WHERE [PaymentTypeID] = @PaymentTypeID"


            ' The command runs on scConnection as supplied, so it must already be open. This
            ' method leaves its lifetime to the caller.
            Using cmdRalbeto As New SqlCommand(strSQL, scConnection)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = intPaymentTypeID
                cmdRalbeto.Parameters.AddRange(aspParams)
                cmdRalbeto.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Update: Error updating record in table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates one column inside the caller's transaction. The change becomes permanent only when
    ''' the caller commits stTransaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intPaymentTypeID As Integer, ByVal strPaymentName As String)
        Try
            Const strSQL As String = _
                "UPDATE [PaymentType] SET " & _
                "[PaymentName] = @PaymentName " & _
                "WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = intPaymentTypeID
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = strPaymentName
                cmdRalbeto.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Update: Error updating record in table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-based update inside the caller's transaction. The command must carry stTransaction
    ''' because the connection has a local transaction pending.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsRalbetoDrPaymentType)
        Try
            Const strSQL As String = _
                "UPDATE [PaymentType] SET " & _
                "[PaymentName] = @PaymentName " & _
                "WHERE [PaymentTypeID] = @PaymentTypeID"

            Using cmdRalbeto As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdRalbeto.CommandTimeout = 15
                cmdRalbeto.Parameters.Add("@PaymentTypeID", SqlDbType.Int).Value = drRow(FieldNamePaymentTypeID)
                cmdRalbeto.Parameters.Add("@PaymentName", SqlDbType.VarChar).Value = drRow(FieldNamePaymentName)
                cmdRalbeto.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPaymentType.Update: Error updating record in table ""PaymentType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
