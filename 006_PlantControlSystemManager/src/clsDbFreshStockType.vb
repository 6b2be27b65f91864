' Data access for the FreshStockType table: inserts that let the server assign fldFreshStockTypeID
' or take an explicit ID, and updates keyed on that ID. Each operation comes in overloads that
' open their own connection from Connection.PcsConnectionString, run on a caller-supplied open
' connection, or run on a caller's connection and transaction. The row-based overloads read and
' write a clsDrFreshStockType through the column-name constants. Server-keyed inserts run the
' INSERT and then SELECT @@Identity on the same session, in that order. ThreadAbortException is
' rethrown as it is, and any other failure is wrapped in an ApplicationException that keeps the
' original as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbFreshStockType

    ''' <summary>
    ''' Column name and SQL type pairs for the table's three columns. The row-based overloads index
    ''' drRow with the name constants, but the command parameters restate the same SqlDbType values
    ''' literally, so a column type change has to be made in both places.
    ''' </summary>
    Public Const FieldNamefldFreshStockTypeID As String = "fldFreshStockTypeID"
    Public Const FieldTypefldFreshStockTypeID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNamefldFreshStockTypeDescription As String = "fldFreshStockTypeDescription"
    Public Const FieldTypefldFreshStockTypeDescription As SqlDbType = SqlDbType.VarChar
    Public Const FieldNamefldFreshStockTypeActive As String = "fldFreshStockTypeActive"
    Public Const FieldTypefldFreshStockTypeActive As SqlDbType = SqlDbType.Bit

    Friend Shared Function Insert(ByVal strfldFreshStockTypeDescription As String, ByVal blnfldFreshStockTypeActive As Boolean) As Long

        Try
            ' The ID column is left out of the column list so the server generates it.
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            Using cnSQLConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSQLConnection.Open()

                Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, cnSQLConnection)
                    ' Thirty seconds, the same command timeout used throughout this class.
                    cmSQLCommand.CommandTimeout = 30
                    ' No size is given, so SqlClient sizes the VarChar from the string. A Nothing
                    ' description leaves the parameter without a value, which SqlClient treats as
                    ' not supplied; the server then rejects the statement and the error arrives
                    ' wrapped by the catch below.
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = strfldFreshStockTypeDescription
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = blnfldFreshStockTypeActive

                    cmSQLCommand.ExecuteNonQuery()
                End Using

                ' This must run after the INSERT and on the same open connection; a fresh
                ' connection would have no identity value for this session.
                Using cmSQLCommand As SqlCommand = New SqlCommand("SELECT @@Identity", cnSQLConnection)
                    cmSQLCommand.CommandTimeout = 30

                    ' @@Identity comes back as a numeric (Decimal) value, and CLng narrows it to
                    ' Long. If no identity was produced, the scalar is DBNull, the conversion
                    ' throws, and the catch below wraps that error.
                    Insert = CLng(cmSQLCommand.ExecuteScalar())
                End Using

                ' This closes the connection on the success path; the Using block also closes it
                ' when an exception leaves early.
                cnSQLConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            ' Thread aborts are passed on as they are instead of being disguised as data errors,
            ' and the bare Throw keeps the original stack trace.
            Throw
        Catch exp As Exception
            ' Wraps SQL errors, conversion failures and anything else, keeping the original as
            ' InnerException so callers can still inspect a SqlException.
            Throw New ApplicationException("clsDbFreshStockType.Insert: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Function
    ''' <summary>
    ''' Inserts a row with a caller-chosen ID on its own connection and returns nothing, since the
    ''' ID is already known.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldFreshStockTypeID As Long, ByVal strfldFreshStockTypeDescription As String, ByVal blnfldFreshStockTypeActive As Boolean)

        Try
            ' One batch switches IDENTITY_INSERT on, inserts with the explicit ID and switches it
            ' off again. The setting belongs to the session, and only one table per session may
            ' have it on at a time, so it is not left on for the pooled connection.
            Dim strSQLStatement As String = "SET IDENTITY_INSERT [FreshStockType] ON; INSERT INTO [FreshStockType] ([fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeID, @fldFreshStockTypeDescription, @fldFreshStockTypeActive); SET IDENTITY_INSERT [FreshStockType] OFF"

            Using cnSQLConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSQLConnection.Open()

                Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, cnSQLConnection)
                    cmSQLCommand.CommandTimeout = 30
                    ' BigInt matches the Long parameter and the BigInt type declared for the ID
                    ' column above.
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = strfldFreshStockTypeDescription
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = blnfldFreshStockTypeActive

                    cmSQLCommand.ExecuteNonQuery()
                End Using

                cnSQLConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Insert: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based form of the server-keyed insert. Description and active flag are read from drRow,
    ''' and the generated ID is written back into drRow's ID column instead of being returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbFreshStockType.clsDrFreshStockType)

        Try
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            Using cnSQLConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSQLConnection.Open()

                Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, cnSQLConnection)
                    cmSQLCommand.CommandTimeout = 30
                    ' Values come from the row as Object, so a DBNull there is sent as SQL NULL;
                    ' whether the table accepts NULL is up to its schema.
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockTypeDescription)
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockTypeActive)

                    cmSQLCommand.ExecuteNonQuery()
                End Using

                Using cmSQLCommand As SqlCommand = New SqlCommand("SELECT @@Identity", cnSQLConnection)
                    cmSQLCommand.CommandTimeout = 30

                    ' The raw scalar is handed to the row without CLng, so the row receives the
                    ' Decimal that @@Identity yields, or DBNull when nothing was generated.
                    drRow(FieldNamefldFreshStockTypeID) = cmSQLCommand.ExecuteScalar()
                End Using

                cnSQLConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.InsertAutoKeys: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based form of the explicit-ID insert. The ID is read from drRow rather than generated,
    ''' and nothing is written back to the row.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbFreshStockType.clsDrFreshStockType)
        Try
            Dim strSQLStatement As String = "SET IDENTITY_INSERT [FreshStockType] ON; INSERT INTO [FreshStockType] ([fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeID, @fldFreshStockTypeDescription, @fldFreshStockTypeActive); SET IDENTITY_INSERT [FreshStockType] OFF"

            Using cnSQLConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSQLConnection.Open()

                Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, cnSQLConnection)
                    cmSQLCommand.CommandTimeout = 30
                    ' drRow's ID column must already hold the value to insert; with DBNull there,
                    ' NULL is sent for the key.
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockTypeDescription)
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockTypeActive)

                    cmSQLCommand.ExecuteNonQuery()
                End Using

                cnSQLConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Insert: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try

    End Sub

    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldFreshStockTypeDescription As String, ByVal blnfldFreshStockTypeActive As Boolean) As Long

        Try
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                cmSQLCommand.CommandTimeout = 30
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = strfldFreshStockTypeDescription
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = blnfldFreshStockTypeActive

                cmSQLCommand.ExecuteNonQuery()
            End Using

            Using cmSQLCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmSQLCommand.CommandTimeout = 30

                ' Returning from inside the Using block still disposes the command before control
                ' leaves the method.
                Return CLng(cmSQLCommand.ExecuteScalar())
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Insert: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Function
    ''' <summary>
    ''' Explicit-ID insert on the caller's connection. Unlike the self-connecting overload, this
    ''' statement does not toggle IDENTITY_INSERT, so when the ID column is an identity column, the
    ''' caller must have switched it on for [FreshStockType] on this connection beforehand.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldFreshStockTypeID As Long, ByVal strfldFreshStockTypeDescription As String, ByVal blnfldFreshStockTypeActive As Boolean)

        Try
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeID, @fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                cmSQLCommand.CommandTimeout = 30
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = strfldFreshStockTypeDescription
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = blnfldFreshStockTypeActive

                cmSQLCommand.ExecuteNonQuery()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Insert: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based server-keyed insert on the caller's open connection. The connection is left open,
    ''' and the generated ID is written into drRow.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbFreshStockType.clsDrFreshStockType)

        Try
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                cmSQLCommand.CommandTimeout = 30
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockTypeDescription)
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockTypeActive)

                cmSQLCommand.ExecuteNonQuery()
            End Using

            Using cmSQLCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                cmSQLCommand.CommandTimeout = 30

                ' As in the self-connecting row overload, the scalar is stored without conversion.
                drRow(FieldNamefldFreshStockTypeID) = cmSQLCommand.ExecuteScalar()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.InsertAutoKeys: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based explicit-ID insert on the caller's connection. It carries the same IDENTITY_INSERT
    ''' precondition as the explicit-ID overload above, and the ID comes from drRow.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbFreshStockType.clsDrFreshStockType)
        Try
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeID, @fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                cmSQLCommand.CommandTimeout = 30
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockTypeDescription)
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockTypeActive)

                cmSQLCommand.ExecuteNonQuery()
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Insert: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Server-keyed insert enlisted in stTransaction. SqlClient requires any command on a
    ''' connection with a pending local transaction to carry that transaction, so stTransaction must
    ''' belong to scConnection. Both commands run inside it, and until the caller commits, the new
    ''' row is visible only within that transaction. After a rollback the returned ID refers to no
    ''' row.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldFreshStockTypeDescription As String, ByVal blnfldFreshStockTypeActive As Boolean) As Long

        Try
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            ' The transaction is passed to both commands; leaving it off either one would make
            ' SqlClient refuse to execute that command.
            Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
                cmSQLCommand.CommandTimeout = 30
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = strfldFreshStockTypeDescription
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = blnfldFreshStockTypeActive

                cmSQLCommand.ExecuteNonQuery()
            End Using

            Using cmSQLCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmSQLCommand.CommandTimeout = 30

                Return CLng(cmSQLCommand.ExecuteScalar())
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Insert: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Function
    ''' <summary>
    ''' Explicit-ID insert inside the caller's transaction. Commit or rollback is left to the
    ''' caller, and the IDENTITY_INSERT precondition described for the connection overload applies
    ''' here too.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldFreshStockTypeID As Long, ByVal strfldFreshStockTypeDescription As String, ByVal blnfldFreshStockTypeActive As Boolean)

        Try
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeID, @fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
                cmSQLCommand.CommandTimeout = 30
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = strfldFreshStockTypeDescription
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = blnfldFreshStockTypeActive

                cmSQLCommand.ExecuteNonQuery()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Insert: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based server-keyed insert inside the caller's transaction. drRow receives the new ID at
    ''' once, so if the caller later rolls back, the row object still holds an ID that no longer
    ''' exists in the table.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbFreshStockType.clsDrFreshStockType)

        Try
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
                cmSQLCommand.CommandTimeout = 30
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockTypeDescription)
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockTypeActive)

                cmSQLCommand.ExecuteNonQuery()
            End Using

            Using cmSQLCommand As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmSQLCommand.CommandTimeout = 30

                ' Set before any commit, so the value is provisional until the caller's
                ' transaction completes.
                drRow(FieldNamefldFreshStockTypeID) = cmSQLCommand.ExecuteScalar()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.InsertAutoKeys: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based explicit-ID insert inside the caller's transaction, with the key read from drRow
    ''' and the IDENTITY_INSERT precondition unchanged.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbFreshStockType.clsDrFreshStockType)
        Try
            Dim strSQLStatement As String = "INSERT INTO [FreshStockType] ([fldFreshStockTypeID], [fldFreshStockTypeDescription], [fldFreshStockTypeActive]) VALUES (@fldFreshStockTypeID, @fldFreshStockTypeDescription, @fldFreshStockTypeActive)"

            Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection, stTransaction)
                cmSQLCommand.CommandTimeout = 30
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockTypeDescription)
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockTypeActive)

                cmSQLCommand.ExecuteNonQuery()
            End Using

        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Insert: Error inserting record to table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the description and active flag of the row whose ID matches. ExecuteNonQuery's
    ''' affected-row count is discarded, so an ID with no matching row completes without any error
    ''' or signal.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldFreshStockTypeID As Long, ByVal strfldFreshStockTypeDescription As String, ByVal blnfldFreshStockTypeActive As Boolean)

        Try
            Dim strSQLStatement As String = "UPDATE [FreshStockType] SET [fldFreshStockTypeDescription] = @fldFreshStockTypeDescription, [fldFreshStockTypeActive] = @fldFreshStockTypeActive WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

            Using cnSQLConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSQLConnection.Open()

                Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, cnSQLConnection)
                    cmSQLCommand.CommandTimeout = 30

                    ' This parameter only selects the row in the WHERE clause; the ID itself is
                    ' never changed by this statement.
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = strfldFreshStockTypeDescription
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = blnfldFreshStockTypeActive

                    cmSQLCommand.ExecuteNonQuery()
                End Using

                cnSQLConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Update: Error updating record in table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Row-based update: drRow's ID selects the table row, and its description and active flag
    ''' overwrite the stored ones. A missing match passes silently, as in the overload above.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDbFreshStockType.clsDrFreshStockType)

        Try
            Dim strSQLStatement As String = "UPDATE [FreshStockType] SET [fldFreshStockTypeDescription] = @fldFreshStockTypeDescription, [fldFreshStockTypeActive] = @fldFreshStockTypeActive WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

            Using cnSQLConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSQLConnection.Open()

                Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, cnSQLConnection)
                    cmSQLCommand.CommandTimeout = 30

                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldFreshStockTypeID)
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldFreshStockTypeDescription)
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = drRow(FieldNamefldFreshStockTypeActive)

                    cmSQLCommand.ExecuteNonQuery()
                End Using

                cnSQLConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Update: Error updating record in table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    Friend Shared Sub Update(ByVal lngfldFreshStockTypeID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQLStatement As String
        Dim lstParams As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' This check throws inside the Try, so the caller receives it wrapped in the outer
                ' ApplicationException, with this message in the inner exception.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' TrimStart strips every leading '@', not just one, so a name like @@x yields the
                ' column [x] while its placeholder stays @@x.
                lstParams.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' For two parameters the SET list reads "[a] = @a, [b] = @b". With an empty ParamArray
            ' the list is empty, the server rejects the statement, and the error comes back
            ' through the wrapped exception.
            strSQLStatement = "UPDATE [FreshStockType] SET " + String.Join(", ", lstParams.ToArray()) + 
                " WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

            Using cnSQLConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                cnSQLConnection.Open()

                Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, cnSQLConnection)
                    cmSQLCommand.CommandTimeout = 30

                    ' The key parameter is supplied here, so callers pass only the columns they
                    ' want changed.
                    cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                    ' The caller's SqlParameter objects are attached to this command as they are,
                    ' so their types, sizes and values are used without any change.
                    cmSQLCommand.Parameters.AddRange(aspParams)

                    cmSQLCommand.ExecuteNonQuery()
                End Using

                cnSQLConnection.Close()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Update: Error updating record in table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub
    ''' <summary>
    ''' Update on the caller's open connection, which is not closed here. It takes no transaction,
    ''' so SqlClient refuses to run it while the connection has a pending local transaction; an
    ''' unmatched ID passes silently, as in the other updates.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldFreshStockTypeID As Long, ByVal strfldFreshStockTypeDescription As String, ByVal blnfldFreshStockTypeActive As Boolean)

        Try
            Dim strSQLStatement As String = "UPDATE [FreshStockType] SET [fldFreshStockTypeDescription] = @fldFreshStockTypeDescription, [fldFreshStockTypeActive] = @fldFreshStockTypeActive WHERE [fldFreshStockTypeID] = @fldFreshStockTypeID"

            Using cmSQLCommand As SqlCommand = New SqlCommand(strSQLStatement, scConnection)
                cmSQLCommand.CommandTimeout = 30

                cmSQLCommand.Parameters.Add("@fldFreshStockTypeID", SqlDbType.BigInt).Value = lngfldFreshStockTypeID
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeDescription", SqlDbType.VarChar).Value = strfldFreshStockTypeDescription
                cmSQLCommand.Parameters.Add("@fldFreshStockTypeActive", SqlDbType.Bit).Value = blnfldFreshStockTypeActive

                cmSQLCommand.ExecuteNonQuery()
            End Using
        Catch exThreadEx As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbFreshStockType.Update: Error updating record in table " & Chr(34) & "FreshStockType" & Chr(34) & ": " & exp.Message, exp)
        End Try
    End Sub

End Class
