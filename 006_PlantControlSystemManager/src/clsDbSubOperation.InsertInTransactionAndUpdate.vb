' Inserts and updates rows of the SubOperation table through SqlClient commands. The two insert
' routines run on a connection and transaction the caller supplies: one leaves fldSubOperationID
' to the database and reads the generated value back into the row, the other writes the key
' already held by the row. The four Update overloads rewrite a row matched by fldSubOperationID.
' Two open and close their own connection from Connection.PcsConnectionString, one runs on a
' connection the caller has already opened, and one builds its SET list from whatever parameters
' it is given. Every routine rethrows ThreadAbortException unchanged and wraps any other failure
' in an ApplicationException that keeps the original as InnerException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSubOperation

    ''' <summary>
    ''' Inserts drRow inside the caller's transaction, then stores the key the database generated
    ''' back into drRow. The connection must already be open and stTransaction must belong to it.
    ''' Row values are handed to the parameters exactly as the row's indexer returns them. Nothing
    ''' is committed or rolled back here; that stays with whoever owns stTransaction.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSubOperation)
        Try
            ' fldSubOperationID is left out of the column list so the database assigns it; the
            ' identity query below depends on that.
            Dim Sql As String = "INSERT INTO [SubOperation] ([fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]) VALUES (@fldSubOperationDate, @fldSubOperationWeight, @fldOperatorCode, @fldProductTypeID, @fldSubOperationTransactionID, @fldSubOperationKillNumber, @fldSubOperationProductEAN, @fldSubOperationProcessed, @fldSubOperationCount, @fldSubOperationExported, @fldSubOperationProductCode, @SubOperationMachineName)"
            Using scCmd As New SqlCommand(Sql, scConnection, stTransaction)
                ' Thirty seconds matches SqlCommand's default, so this only makes the limit
                ' explicit for each command in the file.
                scCmd.CommandTimeout = 30

                scCmd.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSubOperationDate)
                ' Money is SQL Server's fixed four-decimal type, so the weight is stored to at
                ' most four decimal places.
                scCmd.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = drRow(FieldNamefldSubOperationWeight)
                scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCmd.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
                scCmd.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationTransactionID)
                scCmd.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationKillNumber)
                scCmd.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationProductEAN)
                scCmd.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationProcessed)
                scCmd.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = drRow(FieldNamefldSubOperationCount)
                scCmd.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationExported)
                ' The product code is sent as non-Unicode VarChar and the machine name as Unicode
                ' NVarChar. No sizes are given, so SqlClient sizes each parameter from its value.
                scCmd.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSubOperationProductCode)
                scCmd.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = drRow(FieldNameSubOperationMachineName)

                ' The insert has to finish before the identity query, because @@Identity only
                ' reports a value once the insert has run on this session.
                scCmd.ExecuteNonQuery()
            End Using

            ' This must use the same connection and transaction as the insert. @@Identity is per
            ' session, and a command on a connection with a pending transaction has to be enlisted
            ' in it. @@Identity returns the last identity value created in the session in any
            ' scope.
            Using scCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCmd.CommandTimeout = 30

                ' Writing the new key back lets the caller use the row afterwards, for example
                ' passing it to Update(drRow), whose WHERE clause matches on this field.
                drRow(FieldNamefldSubOperationID) = scCmd.ExecuteScalar
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A bare Throw rethrows the abort with its stack intact and keeps it from being
            ' wrapped by the general handler below.
            Throw
        Catch ex As Exception
            ' The original exception goes in as InnerException, and its message is appended after
            ' a prefix naming this method and table. A failed insert leaves the transaction open
            ' for the caller to roll back.
            Throw New ApplicationException("clsDbSubOperation.InsertAutoKeys: Error inserting record to table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Inserts drRow with the key it already carries, so fldSubOperationID must be set on the row
    ''' before the call. Nothing is read back afterwards. If the key already exists, the insert
    ''' fails and the error comes back wrapped by the handler below.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrSubOperation)
        Try
            Dim Sql As String = "INSERT INTO [SubOperation] ([fldSubOperationID], [fldSubOperationDate], [fldSubOperationWeight], [fldOperatorCode], [fldProductTypeID], [fldSubOperationTransactionID], [fldSubOperationKillNumber], [fldSubOperationProductEAN], [fldSubOperationProcessed], [fldSubOperationCount], [fldSubOperationExported], [fldSubOperationProductCode], [SubOperationMachineName]) VALUES (@fldSubOperationID, @fldSubOperationDate, @fldSubOperationWeight, @fldOperatorCode, @fldProductTypeID, @fldSubOperationTransactionID, @fldSubOperationKillNumber, @fldSubOperationProductEAN, @fldSubOperationProcessed, @fldSubOperationCount, @fldSubOperationExported, @fldSubOperationProductCode, @SubOperationMachineName)"
            Using Cmd As New SqlCommand(Sql, scConnection, stTransaction)
                Cmd.CommandTimeout = 30

                ' The key travels as BigInt, the same type every Update overload uses when
                ' matching fldSubOperationID.
                Cmd.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationID)
                Cmd.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSubOperationDate)
                Cmd.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = drRow(FieldNamefldSubOperationWeight)
                Cmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                Cmd.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
                Cmd.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationTransactionID)
                Cmd.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationKillNumber)
                Cmd.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationProductEAN)
                Cmd.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationProcessed)
                Cmd.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = drRow(FieldNamefldSubOperationCount)
                Cmd.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationExported)
                Cmd.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSubOperationProductCode)
                Cmd.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = drRow(FieldNameSubOperationMachineName)

                Cmd.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures here are reported under the prefix "clsDbSubOperation.Insert".
            Throw New ApplicationException("clsDbSubOperation.Insert: Error inserting record to table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites every non-key column of one row from explicit values, on a connection it opens and
    ''' closes itself. No transaction is involved, so the change commits at once and is not part of
    ''' any transaction the caller may have open elsewhere. Date, weight, operator code and product
    ''' type are required. The Nullable and String arguments may be empty, and an empty one is
    ''' stored as NULL. If no row has the given ID, zero rows change and no error is raised.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal lngfldSubOperationID As Long, ByVal dtfldSubOperationDate As DateTime, ByVal decfldSubOperationWeight As Decimal, ByVal shtfldOperatorCode As Short, ByVal intfldProductTypeID As Integer, ByVal lngfldSubOperationTransactionID As System.Nullable(Of Long), ByVal lngfldSubOperationKillNumber As System.Nullable(Of Long), ByVal lngfldSubOperationProductEAN As System.Nullable(Of Long), ByVal blnfldSubOperationProcessed As System.Nullable(Of Boolean), ByVal intfldSubOperationCount As System.Nullable(Of Int32), ByVal blnfldSubOperationExported As System.Nullable(Of Boolean), ByVal strfldSubOperationProductCode As String, ByVal strSubOperationMachineName As String)
        Try
            Dim Sql As String = "UPDATE [SubOperation] SET [fldSubOperationDate] = @fldSubOperationDate, [fldSubOperationWeight] = @fldSubOperationWeight, [fldOperatorCode] = @fldOperatorCode, [fldProductTypeID] = @fldProductTypeID, [fldSubOperationTransactionID] = @fldSubOperationTransactionID, [fldSubOperationKillNumber] = @fldSubOperationKillNumber, [fldSubOperationProductEAN] = @fldSubOperationProductEAN, [fldSubOperationProcessed] = @fldSubOperationProcessed, [fldSubOperationCount] = @fldSubOperationCount, [fldSubOperationExported] = @fldSubOperationExported, [fldSubOperationProductCode] = @fldSubOperationProductCode, [SubOperationMachineName] = @SubOperationMachineName WHERE [fldSubOperationID] = @fldSubOperationID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCmd As New SqlCommand(Sql, scConnection)
                    scCmd.CommandTimeout = 30

                    scCmd.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = lngfldSubOperationID
                    scCmd.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = dtfldSubOperationDate
                    scCmd.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = decfldSubOperationWeight
                    scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    scCmd.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                    ' An empty Nullable boxes to Nothing. SqlClient treats a parameter whose Value
                    ' is Nothing as not supplied and the command fails, so a missing value is sent
                    ' as DBNull.Value instead. The same pattern repeats for each optional column
                    ' below.
                    If Not lngfldSubOperationTransactionID.HasValue Then
                        scCmd.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = lngfldSubOperationTransactionID
                    End If
                    If Not lngfldSubOperationKillNumber.HasValue Then
                        scCmd.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = lngfldSubOperationKillNumber
                    End If
                    If Not lngfldSubOperationProductEAN.HasValue Then
                        scCmd.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = lngfldSubOperationProductEAN
                    End If
                    If Not blnfldSubOperationProcessed.HasValue Then
                        scCmd.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        ' When HasValue is True, the boxed Nullable becomes a plain Boolean, which
                        ' SqlClient sends as bit 1 or 0.
                        scCmd.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = blnfldSubOperationProcessed
                    End If
                    If Not intfldSubOperationCount.HasValue Then
                        scCmd.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = intfldSubOperationCount
                    End If
                    If Not blnfldSubOperationExported.HasValue Then
                        scCmd.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = blnfldSubOperationExported
                    End If
                    ' Only Nothing becomes NULL. An empty string "" is stored as an empty string,
                    ' not as NULL.
                    If strfldSubOperationProductCode Is Nothing Then
                        scCmd.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = strfldSubOperationProductCode
                    End If
                    If strSubOperationMachineName Is Nothing Then
                        scCmd.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCmd.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = strSubOperationMachineName
                    End If

                    ' The returned row count is ignored, so updating a missing ID and updating an
                    ' existing one look the same to the caller.
                    scCmd.ExecuteNonQuery()
                End Using
                ' If an exception skips this Close, the Using block still disposes the connection,
                ' which returns it to the pool.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.Update: Error updating record in table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites every non-key column from the values held in drRow, on a connection it opens and
    ''' closes itself, outside any transaction. This method does no Nothing-to-DBNull mapping.
    ''' Whatever the row's indexer returns for each field goes straight into the parameter.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal drRow As clsDrSubOperation)
        Try
            Dim Sql As String = "UPDATE [SubOperation] SET [fldSubOperationDate] = @fldSubOperationDate, [fldSubOperationWeight] = @fldSubOperationWeight, [fldOperatorCode] = @fldOperatorCode, [fldProductTypeID] = @fldProductTypeID, [fldSubOperationTransactionID] = @fldSubOperationTransactionID, [fldSubOperationKillNumber] = @fldSubOperationKillNumber, [fldSubOperationProductEAN] = @fldSubOperationProductEAN, [fldSubOperationProcessed] = @fldSubOperationProcessed, [fldSubOperationCount] = @fldSubOperationCount, [fldSubOperationExported] = @fldSubOperationExported, [fldSubOperationProductCode] = @fldSubOperationProductCode, [SubOperationMachineName] = @SubOperationMachineName WHERE [fldSubOperationID] = @fldSubOperationID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCmd As New SqlCommand(Sql, scConnection)
                    scCmd.CommandTimeout = 30

                    ' The row's own key selects the record, so it must already hold the database
                    ' key, for example the one InsertAutoKeys wrote back.
                    scCmd.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationID)
                    scCmd.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = drRow(FieldNamefldSubOperationDate)
                    scCmd.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = drRow(FieldNamefldSubOperationWeight)
                    scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    scCmd.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)
                    scCmd.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationTransactionID)
                    scCmd.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationKillNumber)
                    scCmd.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationProductEAN)
                    scCmd.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationProcessed)
                    scCmd.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = drRow(FieldNamefldSubOperationCount)
                    scCmd.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationExported)
                    scCmd.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldSubOperationProductCode)
                    scCmd.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = drRow(FieldNameSubOperationMachineName)

                    scCmd.ExecuteNonQuery()
                End Using
                ' As in the other self-connecting overload, the Using block disposes the
                ' connection even if this Close is skipped.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.Update: Error updating record in table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Updates only the columns named by the given parameters, on its own connection and outside
    ''' any transaction. Each parameter name minus its leading '@' is used as the column name, so
    ''' names must match the table's columns exactly. SqlClient lets a SqlParameter belong to only
    ''' one command's collection, so callers need fresh parameter objects for each call. With no
    ''' parameters, the SET list is empty, the statement is invalid SQL, and the server error comes
    ''' back wrapped.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal lngfldSubOperationID As Long, ByVal ParamArray aspParams() As SqlParameter)
        Dim strSQL As String
        Dim lstSqlClauses As New List(Of String)
        Try
            For Each spParam As SqlParameter In aspParams
                ' The name serves both as the placeholder and, once trimmed, as the column.
                ' Without '@' the clause would assign a column to itself by name rather than to a
                ' parameter. This ApplicationException is caught by the general handler below and
                ' wrapped a second time.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', so "@fldSubOperationCount" yields the
                ' clause "[fldSubOperationCount] = @fldSubOperationCount".
                lstSqlClauses.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            ' With the parameters @fldSubOperationProcessed and @fldSubOperationExported, the
            ' statement becomes "UPDATE [SubOperation] SET [fldSubOperationProcessed] =
            ' @fldSubOperationProcessed, [fldSubOperationExported] = @fldSubOperationExported
            ' WHERE [fldSubOperationID] = @fldSubOperationID".
            strSQL = "UPDATE [SubOperation] SET " & String.Join(", ", lstSqlClauses.ToArray) & " WHERE [fldSubOperationID] = @fldSubOperationID"
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCmd As New SqlCommand(strSQL, scConnection)
                    scCmd.CommandTimeout = 30

                    ' The key parameter is added separately from the caller's parameters. It
                    ' appears only in the WHERE clause, because the loop builds SET clauses only
                    ' from aspParams.
                    scCmd.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = lngfldSubOperationID
                    ' The caller's parameters keep whatever type, size and value they were given.
                    ' This method supplies the names in the SQL but does not change the parameters
                    ' themselves.
                    scCmd.Parameters.AddRange(aspParams)
                    scCmd.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSubOperation.Update: Error updating record in table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Does the same full-column update as the first overload, but on scConnection, which the
    ''' caller must have opened and must close. The command gets no transaction. If that connection
    ''' has a pending local transaction, SqlClient refuses to run the command, so this overload
    ''' suits connections that are not inside a transaction.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldSubOperationID As Long, ByVal dtfldSubOperationDate As DateTime, ByVal decfldSubOperationWeight As Decimal, ByVal shtfldOperatorCode As Short, ByVal intfldProductTypeID As Integer, ByVal lngfldSubOperationTransactionID As System.Nullable(Of Long), ByVal lngfldSubOperationKillNumber As System.Nullable(Of Long), ByVal lngfldSubOperationProductEAN As System.Nullable(Of Long), ByVal blnfldSubOperationProcessed As System.Nullable(Of Boolean), ByVal intfldSubOperationCount As System.Nullable(Of Int32), ByVal blnfldSubOperationExported As System.Nullable(Of Boolean), ByVal strfldSubOperationProductCode As String, ByVal strSubOperationMachineName As String)
        Try
            Dim Sql As String = "UPDATE [SubOperation] SET [fldSubOperationDate] = @fldSubOperationDate, [fldSubOperationWeight] = @fldSubOperationWeight, [fldOperatorCode] = @fldOperatorCode, [fldProductTypeID] = @fldProductTypeID, [fldSubOperationTransactionID] = @fldSubOperationTransactionID, [fldSubOperationKillNumber] = @fldSubOperationKillNumber, [fldSubOperationProductEAN] = @fldSubOperationProductEAN, [fldSubOperationProcessed] = @fldSubOperationProcessed, [fldSubOperationCount] = @fldSubOperationCount, [fldSubOperationExported] = @fldSubOperationExported, [fldSubOperationProductCode] = @fldSubOperationProductCode, [SubOperationMachineName] = @SubOperationMachineName WHERE [fldSubOperationID] = @fldSubOperationID"
            Using scCmd As New SqlCommand(Sql, scConnection)
                scCmd.CommandTimeout = 30

                ' Required columns are bound directly. Only the Nullable and String arguments
                ' below can turn into NULL.
                scCmd.Parameters.Add("@fldSubOperationID", SqlDbType.BigInt).Value = lngfldSubOperationID
                scCmd.Parameters.Add("@fldSubOperationDate", SqlDbType.DateTime).Value = dtfldSubOperationDate
                scCmd.Parameters.Add("@fldSubOperationWeight", SqlDbType.Money).Value = decfldSubOperationWeight
                scCmd.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scCmd.Parameters.Add("@fldProductTypeID", SqlDbType.Int).Value = intfldProductTypeID
                ' Empty Nullables become DBNull.Value, for the same reason given for the first
                ' overload. A boxed empty Nullable would leave the parameter unsupplied.
                If Not lngfldSubOperationTransactionID.HasValue Then
                    scCmd.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldSubOperationTransactionID", SqlDbType.BigInt).Value = lngfldSubOperationTransactionID
                End If
                If Not lngfldSubOperationKillNumber.HasValue Then
                    scCmd.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldSubOperationKillNumber", SqlDbType.BigInt).Value = lngfldSubOperationKillNumber
                End If
                If Not lngfldSubOperationProductEAN.HasValue Then
                    scCmd.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldSubOperationProductEAN", SqlDbType.BigInt).Value = lngfldSubOperationProductEAN
                End If
                If Not blnfldSubOperationProcessed.HasValue Then
                    scCmd.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldSubOperationProcessed", SqlDbType.Bit).Value = blnfldSubOperationProcessed
                End If
                If Not intfldSubOperationCount.HasValue Then
                    scCmd.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldSubOperationCount", SqlDbType.Int).Value = intfldSubOperationCount
                End If
                If Not blnfldSubOperationExported.HasValue Then
                    scCmd.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldSubOperationExported", SqlDbType.Bit).Value = blnfldSubOperationExported
                End If
                ' Only Nothing maps to NULL here as well, so an empty string is written as an
                ' empty string.
                If strfldSubOperationProductCode Is Nothing Then
                    scCmd.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@fldSubOperationProductCode", SqlDbType.VarChar).Value = strfldSubOperationProductCode
                End If
                If strSubOperationMachineName Is Nothing Then
                    scCmd.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCmd.Parameters.Add("@SubOperationMachineName", SqlDbType.NVarChar).Value = strSubOperationMachineName
                End If

                ' The connection is left open afterwards, so the caller can issue further commands
                ' on it.
                scCmd.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' The abort passes through unwrapped, as in every routine in this file.
            Throw
        Catch ex As Exception
            ' The caller's connection is not closed here even when the update fails; cleaning it
            ' up remains the caller's job.
            Throw New ApplicationException("clsDbSubOperation.Update: Error updating record in table ""SubOperation"": " & ex.Message, ex)
        End Try
    End Sub

End Class
