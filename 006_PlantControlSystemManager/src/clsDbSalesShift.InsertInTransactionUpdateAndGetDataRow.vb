' Reads and writes rows of the SQL Server table SalesShift. It covers inserts that either read
' back the generated key or take a caller-supplied key, full-row updates, partial updates
' assembled from caller-supplied parameters, and fetching a single row. Overloads differ mainly in
' who owns the connection. Those without a connection argument open and close their own from
' Connection.PcsConnectionString(). Those taking a connection use it as given and leave it open.
' Those taking a transaction enlist their commands in it, so nothing is permanent until the caller
' commits. Values come either from a clsDrSalesShift row, read through the FieldName constants, or
' from typed arguments. Every other failure is wrapped in an ApplicationException that names the
' method and table and keeps the original as inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSalesShift

#Region "clsDbSalesShift Methods"
    ''' <summary>
    ''' Inserts the row's non-key fields and then writes the generated key back into the same row,
    ''' so after a successful call the caller's clsDrSalesShift carries its new fldSalesShiftID.
    ''' Both commands run on the caller's connection and transaction, which must already be open and
    ''' begun; the insert is undone if the caller rolls back.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSalesShift)
        Try
            Dim strSQL As String = "INSERT INTO [SalesShift] ([fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)

                ' Gives the command thirty seconds to run; a longer run raises a timeout that is
                ' caught below and wrapped.
                cmSQL.CommandTimeout = 30

                ' Row items are passed through unchanged, so a DBNull in the row is sent as SQL
                ' NULL and an empty note stays an empty string.
                cmSQL.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftOpenDate)
                cmSQL.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftCloseDate)
                cmSQL.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldSalesShiftClosed)
                ' No size is set on the VarChar parameters, so ADO.NET takes the size from the
                ' value being sent.
                cmSQL.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftComputerName)
                cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftNote)

                ' The affected-row count is not checked; any failure surfaces as an exception
                ' instead.
                cmSQL.ExecuteNonQuery()
            End Using

            ' @@Identity is tracked per session, so this query has to run on the same connection,
            ' and inside the same transaction, as the insert just above it; if it ran on a fresh
            ' connection it would not see that insert's key.
            Using cmSQLIdentity As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmSQLIdentity.CommandTimeout = 30
                ' ExecuteScalar returns the identity value as an object, and storing it in the row
                ' lets later Update calls that read FieldNamefldSalesShiftID target the new
                ' record.
                drRow.Item(FieldNamefldSalesShiftID) = cmSQLIdentity.ExecuteScalar()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            ' Rethrown as is so a thread abort reaches the runtime in its own type instead of
            ' being wrapped as a data error.
            Throw
        Catch ExceptionSQL As Exception
            ' The wrapper message is the method name, then the table, then the underlying message,
            ' and the original exception is kept as InnerException for diagnosis.
            Throw New ApplicationException("clsDbSalesShift.InsertAutoKeys: " & _
                                           "Error inserting record to table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts all six columns, including fldSalesShiftID taken from the row, so the caller decides
    ''' the key and nothing is read back afterwards. It runs on the caller's open connection and
    ''' transaction.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSalesShift)
        Try
            Dim strSQL As String = "INSERT INTO [SalesShift] ([fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote]) VALUES (@fldSalesShiftID, @fldSalesShiftOpenDate, @fldSalesShiftCloseDate, @fldSalesShiftClosed, @fldSalesShiftComputerName, @fldSalesShiftNote)"
            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)

                cmSQL.CommandTimeout = 30

                ' The key is sent as BigInt, matching the Int64 used for fldSalesShiftID by the
                ' typed Update overloads.
                cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSalesShiftID)
                cmSQL.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftOpenDate)
                cmSQL.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftCloseDate)
                cmSQL.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldSalesShiftClosed)
                cmSQL.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftComputerName)
                cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftNote)

                cmSQL.ExecuteNonQuery()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Insert: " & _
                                           "Error inserting record to table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites every non-key column of the record whose fldSalesShiftID matches, on a connection
    ''' it opens and closes itself, so the change is committed as soon as ExecuteNonQuery returns.
    ''' If no record has that ID, zero rows change and no error is raised.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldSalesShiftID As Int64, ByVal dtfldSalesShiftOpenDate As Date, ByVal dtfldSalesShiftCloseDate As Date, ByVal blnfldSalesShiftClosed As Boolean, ByVal strfldSalesShiftComputerName As String, ByVal strfldSalesShiftNote As String)
        Try
            Dim strSQL As String = "UPDATE [SalesShift] SET [fldSalesShiftOpenDate] = @fldSalesShiftOpenDate, [fldSalesShiftCloseDate] = @fldSalesShiftCloseDate, [fldSalesShiftClosed] = @fldSalesShiftClosed, [fldSalesShiftComputerName] = @fldSalesShiftComputerName, [fldSalesShiftNote] = @fldSalesShiftNote WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString())
                scConnection.Open()
                Using cmSQL As New SqlCommand(strSQL, scConnection)

                    cmSQL.CommandTimeout = 30

                    cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                    ' SqlDbType.DateTime only holds dates from the year 1753 on, so passing
                    ' Date.MinValue or another earlier date makes the command fail and come back
                    ' as the wrapped exception.
                    cmSQL.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = dtfldSalesShiftOpenDate
                    cmSQL.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = dtfldSalesShiftCloseDate
                    cmSQL.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = blnfldSalesShiftClosed
                    cmSQL.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = strfldSalesShiftComputerName
                    ' A Nothing note is sent as SQL NULL, while an empty string is stored as an
                    ' empty string; the other arguments are sent without this check.
                    If strfldSalesShiftNote Is Nothing Then
                        cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = strfldSalesShiftNote
                    End If

                    cmSQL.ExecuteNonQuery()
                End Using
                ' Closes the connection explicitly before the Using block disposes it; disposal
                ' alone would also close it.
                scConnection.Close()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Update: " & _
                                           "Error updating record in table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Same full-row update as above, but every value, including the WHERE key, comes from the row,
    ''' so the row's fldSalesShiftID must already hold the stored record's key, as set by
    ''' InsertAutoKeys or a load.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrSalesShift)
        Try
            Dim strSQL As String = "UPDATE [SalesShift] SET [fldSalesShiftOpenDate] = @fldSalesShiftOpenDate, [fldSalesShiftCloseDate] = @fldSalesShiftCloseDate, [fldSalesShiftClosed] = @fldSalesShiftClosed, [fldSalesShiftComputerName] = @fldSalesShiftComputerName, [fldSalesShiftNote] = @fldSalesShiftNote WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString())
                scConnection.Open()
                Using cmSQL As New SqlCommand(strSQL, scConnection)

                    cmSQL.CommandTimeout = 30

                    cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSalesShiftID)
                    cmSQL.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftOpenDate)
                    cmSQL.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftCloseDate)
                    cmSQL.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldSalesShiftClosed)
                    cmSQL.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftComputerName)
                    ' Unlike the typed overloads, no Nothing check is made here, because a null
                    ' column in a data row is already DBNull.
                    cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftNote)

                    cmSQL.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Update: " & _
                                           "Error updating record in table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal lngfldSalesShiftID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim aFieldSets As New Generic.List(Of String)
        Try
            For Each spParameter In aspParams
                ' The leading '@' is required because the name is used both as the SQL placeholder
                ' and, once stripped, as the column name.
                If Not spParameter.ParameterName.StartsWith("@") Then
                    ' This exception is thrown inside the Try, so the generic Catch below wraps it
                    ' again; callers see the update error with this message inside it.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    aFieldSets.Add("[" & spParameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            ' With no parameters the SET list is empty, the statement is not valid SQL, and the
            ' server's error comes back wrapped.
            strSQL = "UPDATE [SalesShift] SET " & String.Join(", ", aFieldSets.ToArray) & " WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString())
                scConnection.Open()
                Using cmSQL As New SqlCommand(strSQL, scConnection)

                    cmSQL.CommandTimeout = 30

                    ' The key parameter is added under the fixed name @fldSalesShiftID, so a
                    ' caller parameter with that same name would give the command the name twice.
                    cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                    ' The caller's SqlParameter objects themselves are added to this command, with
                    ' the types, sizes and values the caller set on them.
                    cmSQL.Parameters.AddRange(aspParams)

                    cmSQL.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Update: " & _
                                           "Error updating record in table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub


    ''' <summary>
    ''' Full-row update on a connection the caller opened and keeps owning; it is neither opened nor
    ''' closed here. The command has no transaction, and ADO.NET refuses to run it while the
    ''' connection has a pending local transaction, so use the transaction overloads in that case.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Int64, ByVal dtfldSalesShiftOpenDate As Date, ByVal dtfldSalesShiftCloseDate As Date, ByVal blnfldSalesShiftClosed As Boolean, ByVal strfldSalesShiftComputerName As String, ByVal strfldSalesShiftNote As String)
        Try
            Dim strSQL As String = "UPDATE [SalesShift] SET [fldSalesShiftOpenDate] = @fldSalesShiftOpenDate, [fldSalesShiftCloseDate] = @fldSalesShiftCloseDate, [fldSalesShiftClosed] = @fldSalesShiftClosed, [fldSalesShiftComputerName] = @fldSalesShiftComputerName, [fldSalesShiftNote] = @fldSalesShiftNote WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using cmSQL As New SqlCommand(strSQL, scConnection)

                cmSQL.CommandTimeout = 30

                cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                cmSQL.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = dtfldSalesShiftOpenDate
                cmSQL.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = dtfldSalesShiftCloseDate
                cmSQL.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = blnfldSalesShiftClosed
                cmSQL.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = strfldSalesShiftComputerName
                ' Only the note gets Nothing-to-NULL handling, as in the self-connecting typed
                ' overload.
                If strfldSalesShiftNote Is Nothing Then
                    cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = strfldSalesShiftNote
                End If

                cmSQL.ExecuteNonQuery()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Update: " & _
                                           "Error updating record in table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub


    ''' <summary>
    ''' Row-based full update on the caller's connection. The key and all values come from the row,
    ''' and the connection is left open.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrSalesShift)
        Try
            Dim strSQL As String = "UPDATE [SalesShift] SET [fldSalesShiftOpenDate] = @fldSalesShiftOpenDate, [fldSalesShiftCloseDate] = @fldSalesShiftCloseDate, [fldSalesShiftClosed] = @fldSalesShiftClosed, [fldSalesShiftComputerName] = @fldSalesShiftComputerName, [fldSalesShiftNote] = @fldSalesShiftNote WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using cmSQL As New SqlCommand(strSQL, scConnection)

                cmSQL.CommandTimeout = 30

                cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSalesShiftID)
                cmSQL.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftOpenDate)
                cmSQL.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftCloseDate)
                cmSQL.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldSalesShiftClosed)
                cmSQL.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftComputerName)
                cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftNote)

                cmSQL.ExecuteNonQuery()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Update: " & _
                                           "Error updating record in table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub


    ''' <summary>
    ''' Partial update built from parameter names, as in the self-connecting version, but run on the
    ''' caller's already open connection without a transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldSalesShiftID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim aFieldSets As New Generic.List(Of String)
        Try
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    ' Caught and wrapped by the generic Catch below, like any database error.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    aFieldSets.Add("[" & spParameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            ' For example, parameters "@fldSalesShiftClosed" and "@fldSalesShiftCloseDate" give
            ' "SET [fldSalesShiftClosed] = @fldSalesShiftClosed, [fldSalesShiftCloseDate] =
            ' @fldSalesShiftCloseDate", in the order the caller passed them.
            strSQL = "UPDATE [SalesShift] SET " & String.Join(", ", aFieldSets.ToArray) & " WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using cmSQL As New SqlCommand(strSQL, scConnection)

                cmSQL.CommandTimeout = 30

                cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                cmSQL.Parameters.AddRange(aspParams)

                cmSQL.ExecuteNonQuery()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Update: " & _
                                           "Error updating record in table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub

    ''' <summary>
    ''' Typed full-row update enlisted in the caller's transaction. The change is visible to other
    ''' sessions only after the caller commits, and a rollback discards it together with any insert
    ''' made in the same transaction.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Int64, ByVal dtfldSalesShiftOpenDate As Date, ByVal dtfldSalesShiftCloseDate As Date, ByVal blnfldSalesShiftClosed As Boolean, ByVal strfldSalesShiftComputerName As String, ByVal strfldSalesShiftNote As String)
        Try
            Dim strSQL As String = "UPDATE [SalesShift] SET [fldSalesShiftOpenDate] = @fldSalesShiftOpenDate, [fldSalesShiftCloseDate] = @fldSalesShiftCloseDate, [fldSalesShiftClosed] = @fldSalesShiftClosed, [fldSalesShiftComputerName] = @fldSalesShiftComputerName, [fldSalesShiftNote] = @fldSalesShiftNote WHERE [fldSalesShiftID] = @fldSalesShiftID"
            ' The transaction must belong to scConnection; ADO.NET rejects a command whose
            ' transaction was begun on a different connection.
            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)

                cmSQL.CommandTimeout = 30

                cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                cmSQL.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = dtfldSalesShiftOpenDate
                cmSQL.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = dtfldSalesShiftCloseDate
                cmSQL.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = blnfldSalesShiftClosed
                cmSQL.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = strfldSalesShiftComputerName
                If strfldSalesShiftNote Is Nothing Then
                    cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = strfldSalesShiftNote
                End If

                cmSQL.ExecuteNonQuery()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Update: " & _
                                           "Error updating record in table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub


    ''' <summary>
    ''' Row-based full update inside the caller's transaction. It pairs with InsertAutoKeys, which
    ''' has already written the new key into the row, so both statements can be committed or rolled
    ''' back together.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSalesShift)
        Try
            Dim strSQL As String = "UPDATE [SalesShift] SET [fldSalesShiftOpenDate] = @fldSalesShiftOpenDate, [fldSalesShiftCloseDate] = @fldSalesShiftCloseDate, [fldSalesShiftClosed] = @fldSalesShiftClosed, [fldSalesShiftComputerName] = @fldSalesShiftComputerName, [fldSalesShiftNote] = @fldSalesShiftNote WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)

                cmSQL.CommandTimeout = 30

                cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldSalesShiftID)
                cmSQL.Parameters.Add("@fldSalesShiftOpenDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftOpenDate)
                cmSQL.Parameters.Add("@fldSalesShiftCloseDate", SqlDbType.DateTime).Value = drRow.Item(FieldNamefldSalesShiftCloseDate)
                cmSQL.Parameters.Add("@fldSalesShiftClosed", SqlDbType.Bit).Value = drRow.Item(FieldNamefldSalesShiftClosed)
                cmSQL.Parameters.Add("@fldSalesShiftComputerName", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftComputerName)
                cmSQL.Parameters.Add("@fldSalesShiftNote", SqlDbType.VarChar).Value = drRow.Item(FieldNamefldSalesShiftNote)

                cmSQL.ExecuteNonQuery()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Update: " & _
                                           "Error updating record in table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub


    ''' <summary>
    ''' Partial update from named parameters inside the caller's transaction. It follows the same
    ''' naming rule and has the same empty-list and duplicate-key-name cases as the other two
    ''' partial overloads.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldSalesShiftID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim aFieldSets As New Generic.List(Of String)
        Try
            For Each spParameter In aspParams
                If Not spParameter.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParameter.ParameterName)
                Else
                    ' The '@' is trimmed only from the start of the name, so a name like
                    ' "@fldSalesShiftNote" maps to the column fldSalesShiftNote and nothing else
                    ' in the name changes.
                    aFieldSets.Add("[" & spParameter.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParameter.ParameterName)
                End If
            Next

            strSQL = "UPDATE [SalesShift] SET " & String.Join(", ", aFieldSets.ToArray) & " WHERE [fldSalesShiftID] = @fldSalesShiftID"
            Using cmSQL As New SqlCommand(strSQL, scConnection, stTransaction)

                cmSQL.CommandTimeout = 30

                cmSQL.Parameters.Add("@fldSalesShiftID", SqlDbType.BigInt).Value = lngfldSalesShiftID
                cmSQL.Parameters.AddRange(aspParams)

                cmSQL.ExecuteNonQuery()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.Update: " & _
                                           "Error updating record in table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
    End Sub

#End Region

#Region "clsDbSalesShift Methods [Select]"

    ''' <summary>
    ''' Loads the whole SalesShift table into a typed clsDtSalesShift and returns its first row, or
    ''' Nothing when the table is empty. The query has no WHERE or ORDER BY, so which record comes
    ''' first is left to the server.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrSalesShift
        ' Starts as Nothing so an empty table, or a path that never assigns it, yields Nothing to
        ' the caller.
        Dim drSalesShift As clsDrSalesShift = Nothing

        Try
            Dim strSelect As String = "SELECT [fldSalesShiftID], [fldSalesShiftOpenDate], [fldSalesShiftCloseDate], [fldSalesShiftClosed], [fldSalesShiftComputerName], [fldSalesShiftNote] FROM [SalesShift]"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString())
                scConnection.Open()
                Using cmSelect As New SqlCommand(strSelect, scConnection)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlDataAdapter(cmSelect)
                        Using dtSalesShift As New clsDbSalesShift.clsDtSalesShift
                            ' Fill reads every row into the typed table, so the cost grows with
                            ' the size of SalesShift even though at most one row is returned.
                            daAdapter.Fill(dtSalesShift)

                            ' Guards Rows(0), which would throw on an empty table; callers must be
                            ' ready for a Nothing result.
                            If dtSalesShift.Rows.Count > 0 Then
                                drSalesShift = dtSalesShift.Rows(0)
                            End If

                        End Using
                    End Using
                End Using
                ' Closes the connection after the row has been taken; the returned row still holds
                ' the values read by Fill.
                scConnection.Close()
            End Using
        Catch ExceptionThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ExceptionSQL As Exception
            Throw New ApplicationException("clsDbSalesShift.GetDataRow: " & _
                                           "Error retrieving data from table ""SalesShift"": " & ExceptionSQL.Message, ExceptionSQL)
        End Try
        ' Returned after the Try, so the result is either the first row, Nothing for an empty
        ' table, or not reached at all because a wrapped exception was thrown.
        Return drSalesShift
    End Function


#End Region

End Class
