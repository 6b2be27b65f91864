' Reads and writes rows of the MSAAdjDays table, which pairs an integer day key (fldMSAAdjDay)
' with a money value (fldMSAAdjValue). Insert, InsertManualKeys and the fixed-column Update each
' come in three forms. One opens and closes its own connection from
' Connection.PcsConnectionString. One runs on a connection the caller has already opened and still
' owns. One also enlists the command in the caller's transaction so that several writes commit or
' roll back together. Values arrive either as typed arguments or from a clsDrMSAAdjDays row read
' by column name, and the ParamArray overloads build SET or WHERE clauses from SqlParameter names.
' Every method lets ThreadAbortException pass unchanged and wraps any other failure in an
' ApplicationException that names the method and keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbMSAAdjDays

#Region " Constants "

    ' column name constants
    Public Const FieldNamefldMSAAdjDay As String = "fldMSAAdjDay"
    Public Const FieldTypefldMSAAdjDay As SqlDbType = SqlDbType.Int
    Public Const FieldNamefldMSAAdjValue As String = "fldMSAAdjValue"
    ''' <summary>
    ''' Money keeps four decimal places within roughly plus or minus 922 trillion; a Decimal outside
    ''' that range makes the command fail, and the caller receives it as an ApplicationException.
    ''' </summary>
    Public Const FieldTypefldMSAAdjValue As SqlDbType = SqlDbType.Money

#End Region

#Region " Insert Methods "

    ''' <summary>
    ''' Self-contained insert: it opens a fresh connection, writes one row with both columns
    ''' supplied by the caller, and closes the connection again. Each call is a separate
    ''' autocommitted statement, so a later call that fails does not undo an earlier one.
    ''' </summary>
    Friend Shared Sub Insert(ByVal intfldMSAAdjDay As Int32, _
                                ByVal decfldMSAAdjValue As Decimal)

        Try

            ' The day key is part of the column list, so the caller chooses it rather than the
            ' database generating it.
            Const strSQL As String = "INSERT INTO [MSAAdjDays] " & _
                                     "([fldMSAAdjDay], " & _
                                     "[fldMSAAdjValue]) " & _
                                     "VALUES (@fldMSAAdjDay, " & _
                                     "@fldMSAAdjValue)"


            ' A new SqlConnection per call; ADO.NET pooling lets repeated calls with the same
            ' connection string reuse a physical connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' set a 30 second timeout for this command
                    cmdToExecute.CommandTimeout = 30

                    ' Typed parameters carry the values as Int and Money, so locale, decimal
                    ' separators and quoting never enter the SQL text.
                    cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = intfldMSAAdjDay
                    cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = decfldMSAAdjValue

                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' This catch must stay above the general one; otherwise a thread abort would be
            ' wrapped as an ApplicationException like any database error instead of propagating as
            ' itself.
            Throw

        Catch ex As Exception
            ' The original exception travels as InnerException, so callers that unwrap it can
            ' still read the SqlException details and stack.
            Throw New ApplicationException("clsDbMSAAdjDays.Insert: Error inserting record to table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Same statement as Insert, but both values are read from an existing row through the
    ''' FieldName constants. If a column is renamed, those constants and every SQL string here must
    ''' change together, or the row indexer throws and the error is wrapped below.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrMSAAdjDays)

        Try

            Const strSQL As String = "INSERT INTO [MSAAdjDays] " & _
                                     "([fldMSAAdjDay], " & _
                                     "[fldMSAAdjValue]) " & _
                                     "VALUES (@fldMSAAdjDay, " & _
                                     "@fldMSAAdjValue)"


            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' set a 30 second timeout for this command
                    cmdToExecute.CommandTimeout = 30

                    ' The indexer returns Object, so a DBNull in the row reaches the server as
                    ' NULL. Other contents are converted to Int or Money at execution time, and a
                    ' value that cannot convert fails at ExecuteNonQuery.
                    cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = drRow(FieldNamefldMSAAdjDay)
                    cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = drRow(FieldNamefldMSAAdjValue)

                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Insert: Error inserting record to table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on a connection the caller has opened and keeps ownership of. The method neither opens
    ''' nor closes it, so a closed connection makes ExecuteNonQuery throw; this form lets a caller
    ''' run several writes on one connection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                                ByVal intfldMSAAdjDay As Int32, _
                                ByVal decfldMSAAdjValue As Decimal)

        Try

            Const strSQL As String = "INSERT INTO [MSAAdjDays] " & _
                                     "([fldMSAAdjDay], " & _
                                     "[fldMSAAdjValue]) " & _
                                     "VALUES (@fldMSAAdjDay, " & _
                                     "@fldMSAAdjValue)"


            ' No transaction is attached here. If the caller's connection has a pending local
            ' SqlTransaction, SqlClient refuses to run the command, so use the transaction
            ' overload in that case.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = intfldMSAAdjDay
                cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = decfldMSAAdjValue

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Insert: Error inserting record to table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Combines the caller-owned connection with values read from the row; the connection is left
    ''' open for the caller's next command.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                        ByVal drRow As clsDrMSAAdjDays)

        Try

            Const strSQL As String = "INSERT INTO [MSAAdjDays] " & _
                                     "([fldMSAAdjDay], " & _
                                     "[fldMSAAdjValue]) " & _
                                     "VALUES (@fldMSAAdjDay, " & _
                                     "@fldMSAAdjValue)"


            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = drRow(FieldNamefldMSAAdjDay)
                cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = drRow(FieldNamefldMSAAdjValue)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Insert: Error inserting record to table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Transaction form: the new row becomes permanent only when the caller commits stTransaction,
    ''' and a rollback removes it. stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                ByVal intfldMSAAdjDay As Int32, _
                                ByVal decfldMSAAdjValue As Decimal)

        Try


            Const strSQL As String = "INSERT INTO [MSAAdjDays] " & _
                                     "([fldMSAAdjDay], " & _
                                     "[fldMSAAdjValue]) " & _
                                     "VALUES (@fldMSAAdjDay, " & _
                                     "@fldMSAAdjValue)"


            ' Passing the transaction to the constructor sets cmdToExecute.Transaction, which
            ' SqlClient requires whenever the connection has a local transaction open.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = intfldMSAAdjDay
                cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = decfldMSAAdjValue

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Insert: Error inserting record to table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Row-based insert inside the caller's transaction. When several rows are copied this way,
    ''' either all of them land or none do.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, _
                                        ByVal stTransaction As SqlTransaction, _
                                        ByVal drRow As clsDrMSAAdjDays)

        Try


            Const strSQL As String = "INSERT INTO [MSAAdjDays] " & _
                                     "([fldMSAAdjDay], " & _
                                     "[fldMSAAdjValue]) " & _
                                     "VALUES (@fldMSAAdjDay, " & _
                                     "@fldMSAAdjValue)"


            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = drRow(FieldNamefldMSAAdjDay)
                cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = drRow(FieldNamefldMSAAdjValue)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Insert: Error inserting record to table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Update Methods "

    ''' <summary>
    ''' Sets fldMSAAdjValue on the row whose fldMSAAdjDay equals the argument; the day key only
    ''' locates the row and is not written.
    ''' </summary>
    Friend Shared Sub Update(ByVal intfldMSAAdjDay As Int32, _
                                ByVal decfldMSAAdjValue As Decimal)

        Try

            Const strSQL As String = "UPDATE [MSAAdjDays] " & _
                                     "SET [fldMSAAdjValue] = @fldMSAAdjValue " & _
                                     "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' set a 30 second timeout for this command
                    cmdToExecute.CommandTimeout = 30

                    cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = intfldMSAAdjDay
                    cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = decfldMSAAdjValue

                    ' The affected-row count is discarded, so a day that has no row updates
                    ' nothing and the call still returns normally. A caller that needs the row to
                    ' exist must check first.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Update: Error updating record in table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Row-based update on its own connection. The target is whatever fldMSAAdjDay value the row's
    ''' indexer returns, so editing that column in the row redirects the update instead of changing
    ''' the stored key.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrMSAAdjDays)

        Try

            Const strSQL As String = "UPDATE [MSAAdjDays] " & _
                                     "SET [fldMSAAdjValue] = @fldMSAAdjValue " & _
                                     "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' set a 30 second timeout for this command
                    cmdToExecute.CommandTimeout = 30

                    cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = drRow(FieldNamefldMSAAdjDay)
                    cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = drRow(FieldNamefldMSAAdjValue)

                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Update: Error updating record in table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial update: each SqlParameter names a column through its ParameterName minus the leading
    ''' '@', and its value becomes that column's new content. Only the listed columns change, on the
    ''' row chosen by intfldMSAAdjDay.
    ''' </summary>
    Friend Shared Sub Update(ByVal intfldMSAAdjDay As Int32, _
                                ByVal ParamArray aspParams As SqlParameter())
        Dim strListSet As List(Of String) = New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' This check runs inside the Try, so a bad name reaches the caller as an
                ' ApplicationException with the Update prefix, before any connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: a parameter named "@fldMSAAdjValue" becomes "[fldMSAAdjValue] =
                ' @fldMSAAdjValue". The column name is taken from the parameter as given, so it
                ' must match a real column.
                strListSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With two parameters the pieces join as "SET [a] = @a, [b] = @b WHERE ...". With
            ' none, nothing follows SET, the server rejects the statement, and the caller receives
            ' it wrapped like any other failure.
            Dim strSQL As String = "UPDATE [MSAAdjDays] " & _
                                    "SET " & String.Join(", ", strListSet.ToArray()) & " " & _
                                    "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"


            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' set a 30 second timeout for this command
                    cmdToExecute.CommandTimeout = 30

                    cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = intfldMSAAdjDay
                    ' AddRange attaches the caller's own SqlParameter objects, and ADO.NET will
                    ' not add a parameter already held by another command's collection. Callers
                    ' therefore need fresh parameter objects for each call.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    cmdToExecute.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Update: Error updating record in table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Caller-owned connection, typed values, no transaction; the connection is left open
    ''' afterwards.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                ByVal intfldMSAAdjDay As Int32, _
                                ByVal decfldMSAAdjValue As Decimal)

        Try

            Const strSQL As String = "UPDATE [MSAAdjDays] " & _
                                     "SET [fldMSAAdjValue] = @fldMSAAdjValue " & _
                                     "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = intfldMSAAdjDay
                cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = decfldMSAAdjValue

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Update: Error updating record in table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Caller-owned connection with the key and value read from the row; the same DBNull and
    ''' conversion rules as the row-based inserts apply.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                ByVal drRow As clsDrMSAAdjDays)

        Try

            Const strSQL As String = "UPDATE [MSAAdjDays] " & _
                                     "SET [fldMSAAdjValue] = @fldMSAAdjValue " & _
                                     "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = drRow(FieldNamefldMSAAdjDay)
                cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = drRow(FieldNamefldMSAAdjValue)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Update: Error updating record in table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial update on the caller's open connection. The SET list is built as in the standalone
    ''' ParamArray form, with the same '@' check and the same failure when no parameters are given.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                ByVal intfldMSAAdjDay As Int32, _
                                ByVal ParamArray aspParams As SqlParameter())
        Dim strListSet As List(Of String) = New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strListSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "UPDATE [MSAAdjDays] " & _
                                    "SET " & String.Join(", ", strListSet.ToArray()) & " " & _
                                    "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"


            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = intfldMSAAdjDay
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Update: Error updating record in table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Typed update enlisted in stTransaction; the change stays invisible to other sessions until
    ''' the caller commits it.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                ByVal intfldMSAAdjDay As Int32, _
                                ByVal decfldMSAAdjValue As Decimal)

        Try

            Const strSQL As String = "UPDATE [MSAAdjDays] " & _
                                     "SET [fldMSAAdjValue] = @fldMSAAdjValue " & _
                                     "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = intfldMSAAdjDay
                cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = decfldMSAAdjValue

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Update: Error updating record in table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Row-based update inside the caller's transaction, for applying several edited rows
    ''' atomically.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                ByVal drRow As clsDrMSAAdjDays)

        Try

            Const strSQL As String = "UPDATE [MSAAdjDays] " & _
                                     "SET [fldMSAAdjValue] = @fldMSAAdjValue " & _
                                     "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"

            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = drRow(FieldNamefldMSAAdjDay)
                cmdToExecute.Parameters.Add("@fldMSAAdjValue", SqlDbType.Money).Value = drRow(FieldNamefldMSAAdjValue)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Update: Error updating record in table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Partial update inside the caller's transaction. The caller's parameter objects join this
    ''' command's collection, just as in the other ParamArray overloads.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                                ByVal stTransaction As SqlTransaction, _
                                ByVal intfldMSAAdjDay As Int32, _
                                ByVal ParamArray aspParams As SqlParameter())
        Dim strListSet As List(Of String) = New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strListSet.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            Dim strSQL As String = "UPDATE [MSAAdjDays] " & _
                                    "SET " & String.Join(", ", strListSet.ToArray()) & " " & _
                                    "WHERE [fldMSAAdjDay] = @fldMSAAdjDay"


            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                ' set a 30 second timeout for this command
                cmdToExecute.CommandTimeout = 30

                cmdToExecute.Parameters.Add("@fldMSAAdjDay", SqlDbType.Int).Value = intfldMSAAdjDay
                cmdToExecute.Parameters.AddRange(aspParams)

                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.Update: Error updating record in table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " GetDataRow "

    ''' <summary>
    ''' Returns the first row the query yields, or Nothing when the table is empty. Without ORDER
    ''' BY, SQL Server guarantees no order, so when there are several rows which one comes back is
    ''' not fixed.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrMSAAdjDays
        Dim drRow As clsDrMSAAdjDays = Nothing

        Try

            Const strSQL As String = "SELECT [fldMSAAdjDay], " & _
                                            "[fldMSAAdjValue] " & _
                                     "FROM [MSAAdjDays]"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtData As New clsDtMSAAdjDays
                            ' The connection is already open, so Fill leaves it open. Fill loads
                            ' every row of the table into the typed clsDtMSAAdjDays even though
                            ' only the first is kept.
                            daData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                ' The cast succeeds because the typed table builds its rows as
                                ' clsDrMSAAdjDays. The result can be passed straight to the
                                ' row-based Insert and Update overloads.
                                drRow = CType(dtData.Rows(0), clsDrMSAAdjDays)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

        ' Nothing here means no row was found; errors never come back as Nothing, because every
        ' failure throws.
        Return drRow
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams As SqlParameter()) As clsDrMSAAdjDays
        Dim drRow As clsDrMSAAdjDays = Nothing

        Try

            Dim strSQL As String = "SELECT [fldMSAAdjDay], " & _
                                              "[fldMSAAdjValue] " & _
                                       "FROM [MSAAdjDays]"
            Dim listWhere As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim removes '@' from both ends, unlike TrimStart in the Update overloads, so a
                ' name that ends in '@' also loses that trailing character.
                listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            ' Join is the Visual Basic string function. Every condition must hold, so each added
            ' parameter can only narrow the match.
            If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' The caller's parameter objects become part of this command's collection, so
                    ' they cannot be reused in another command afterwards.
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtData As New clsDtMSAAdjDays
                            daData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                drRow = CType(dtData.Rows(0), clsDrMSAAdjDays)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

        Return drRow
    End Function

    ''' <summary>
    ''' Works like GetDataRow(ParamArray), except that a parameter whose Value is a String is
    ''' compared with LIKE, so the caller places % or _ wildcards inside the value. Every other
    ''' value, including Nothing, is compared with =.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams As SqlParameter()) As clsDrMSAAdjDays
        Dim drRow As clsDrMSAAdjDays = Nothing

        Try

            Dim strSQL As String = "SELECT [fldMSAAdjDay], " & _
                                              "[fldMSAAdjValue] " & _
                                       "FROM [MSAAdjDays]"
            Dim listWhere As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Example: a String value "12%" yields "[col] LIKE @col" and matches text starting
                ' with 12, while the Integer 12 yields "[col] = @col". The choice follows the
                ' value's runtime type, not the parameter's SqlDbType.
                If TypeOf spParam.Value Is String Then
                    listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    listWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters there is no WHERE clause, and the first row of the whole table is
            ' returned.
            If listWhere.Count > 0 Then strSQL &= " WHERE " & Join(listWhere.ToArray, " AND ")

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)

                    Using daData As SqlDataAdapter = New SqlDataAdapter(cmdToExecute)
                        Using dtData As New clsDtMSAAdjDays
                            daData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                ' Only the first match is kept, so a pattern that matches several
                                ' rows returns one of them with no guaranteed order.
                                drRow = CType(dtData.Rows(0), clsDrMSAAdjDays)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbMSAAdjDays.GetDataRow: Error retrieving data from table ""MSAAdjDays"": " & ex.Message, ex)
        End Try

        ' Nothing means no row satisfied every condition; a malformed parameter name throws
        ' instead of returning Nothing.
        Return drRow
    End Function

#End Region

End Class
