' Writes stock-take records into the StockTake table through parameterised INSERT commands on a
' connection that the caller supplies and keeps open. The four entry points differ in two ways.
' Some take a clsDrStockTake row and others take one argument per column. Some pass fldStockTakeID
' explicitly, while the others leave it out and then read the server-generated key with SELECT
' @@Identity on the same connection and transaction. Every path lets ThreadAbortException pass
' unchanged and wraps any other failure in an ApplicationException that keeps the original as
' InnerException.
Partial Friend NotInheritable Class clsDbStockTake

    ''' <summary>
    ''' Inserts a record into the StockTake table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object</param>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrStockTake)

        ' This overload binds no transaction to the command, so it suits a connection without a
        ' pending local transaction; ADO.NET rejects a command that omits the connection's active
        ' transaction, and that error would surface here wrapped in the ApplicationException
        ' below.
        Try
            ' The key column is listed, so the caller's fldStockTakeID is written as given rather
            ' than generated; the column list and the VALUES placeholders must stay in the same
            ' order and count (nineteen each), or values land in the wrong columns.
            Dim strSQL As String = "INSERT INTO [StockTake] " & _
                                        "([fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                                        "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                                        "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                                        "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                                        "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                                        "[fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode]) " & _
                                    "VALUES (@fldStockTakeID, @fldStockTakeProductDescription, @fldStockTakeProductPackage, " & _
                                        "@fldStockTakeProductWeight, @fldStockTakeProductQty, @fldStockTakeProductCode, " & _
                                        "@fldStockTakeProductBarCode, @fldStockTakeGrade, @fldStockTakeBBD, @fldStockTakeEAN, " & _
                                        "@fldStockTakeProductPrice, @fldStockTakeProductType, @fldStockTakeProductQtyCurrent, " & _
                                        "@fldStockTakeProductWeightCurrent, @fldStockTakeProductSpecie, " & _
                                        "@fldStockTakeDate, @fldStockTakeSerial, @fldStockTakeLocationID, @StockTakeScannedCode)"

            ' Using disposes only the command; the connection belongs to the caller, stays open
            ' afterwards and must already be open when ExecuteNonQuery runs.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Thirty seconds is set explicitly on every command in this class, so a slow
                ' insert fails with a timeout here rather than hanging the caller.
                scCommand.CommandTimeout = 30

                ' Each value is read from the row by its field-name constant and passed as stored,
                ' so a DBNull already in the row reaches SQL Server as NULL without the per-field
                ' Nothing checks the argument overloads need; no size is given, so the provider
                ' infers string lengths from the values.
                scCommand.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeID)
                scCommand.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductDescription)
                scCommand.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductPackage)
                scCommand.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeight)
                scCommand.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQty)
                scCommand.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductCode)
                scCommand.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductBarCode)
                scCommand.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeGrade)
                ' A row date outside the range SqlDbType.DateTime accepts makes ExecuteNonQuery
                ' fail, which is reported through the wrapped exception.
                scCommand.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeBBD)
                scCommand.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeEAN)
                scCommand.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductPrice)
                scCommand.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductType)
                scCommand.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQtyCurrent)
                scCommand.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeightCurrent)
                scCommand.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductSpecie)
                scCommand.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeDate)
                scCommand.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeSerial)
                scCommand.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeLocationID)
                ' This is the only parameter typed NVarChar, so characters outside the code page
                ' survive for the scanned code while the other text fields go as VarChar.
                scCommand.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = drRow(FieldNameStockTakeScannedCode)

                ' The affected-row count returned here is discarded; success is signalled only by
                ' the absence of an exception.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrowing with a bare Throw keeps the abort as its own type and stack, so it is not
            ' disguised as an ordinary insert error by the catch-all below.
            Throw
        Catch ex As Exception
            ' The SQL or conversion error text is appended to a fixed prefix, and the original
            ' exception is kept as InnerException so callers can still inspect the SqlException
            ' details.
            Throw New ApplicationException( _
                        "clsDbStockTake.Insert: Error inserting record to table ""StockTake"": " & ex.Message, ex)
        End Try

    End Sub

#Region "Overloaded Insert with and without Primary Keys"


    ''' <summary>
    ''' Inserts a record into the StockTake table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object</param>
    ''' <param name="stTransaction">A valid SqlTransaction object</param>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal strfldStockTakeProductDescription As String, _
                ByVal strfldStockTakeProductPackage As String, _
                ByVal decfldStockTakeProductWeight As Decimal, _
                ByVal intfldStockTakeProductQty As Integer, _
                ByVal strfldStockTakeProductCode As String, _
                ByVal strfldStockTakeProductBarCode As String, _
                ByVal strfldStockTakeGrade As String, _
                ByVal dtfldStockTakeBBD As Date, _
                ByVal lngfldStockTakeEAN As Long, _
                ByVal decfldStockTakeProductPrice As Nullable(Of Decimal), _
                ByVal strfldStockTakeProductType As String, _
                ByVal intfldStockTakeProductQtyCurrent As Nullable(Of Integer), _
                ByVal decfldStockTakeProductWeightCurrent As Nullable(Of Decimal), _
                ByVal strfldStockTakeProductSpecie As String, _
                ByVal dtfldStockTakeDate As Nullable(Of Date), _
                ByVal lngfldStockTakeSerial As Nullable(Of Long), _
                ByVal lngfldStockTakeLocationID As Nullable(Of Long), _
                ByVal strStockTakeScannedCode As String) As Long

        ' This overload lets the server assign fldStockTakeID and returns that new key, so callers
        ' must not supply one; both commands below run inside stTransaction and are undone with
        ' it.
        Try
            ' fldStockTakeID is absent from both lists, so the database supplies it; the remaining
            ' eighteen columns and placeholders must stay aligned pairwise.
            Dim strSQL As String = "INSERT INTO [StockTake] " & _
                                        "([fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                                        "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                                        "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                                        "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                                        "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                                        "[fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode]) " & _
                                    "VALUES (@fldStockTakeProductDescription, @fldStockTakeProductPackage, " & _
                                        "@fldStockTakeProductWeight, @fldStockTakeProductQty, @fldStockTakeProductCode, " & _
                                        "@fldStockTakeProductBarCode, @fldStockTakeGrade, @fldStockTakeBBD, @fldStockTakeEAN, " & _
                                        "@fldStockTakeProductPrice, @fldStockTakeProductType, @fldStockTakeProductQtyCurrent, " & _
                                        "@fldStockTakeProductWeightCurrent, @fldStockTakeProductSpecie, " & _
                                        "@fldStockTakeDate, @fldStockTakeSerial, @fldStockTakeLocationID, @StockTakeScannedCode)"

            ' Binding stTransaction is required when the connection has an active transaction, and
            ' it keeps the insert and the identity read in the same session and unit of work.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The leading text arguments are bound directly; passing Nothing here leaves the
                ' parameter without a value, and SQL Server then rejects the command, so only the
                ' later fields that are checked for Nothing can become NULL.
                scCommand.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = strfldStockTakeProductDescription
                scCommand.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = strfldStockTakeProductPackage
                scCommand.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = decfldStockTakeProductWeight
                scCommand.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = intfldStockTakeProductQty
                scCommand.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = strfldStockTakeProductCode
                scCommand.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = strfldStockTakeProductBarCode
                scCommand.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = strfldStockTakeGrade
                ' The best-before date and EAN are plain value types, so a value is always sent
                ' for them; a Date left at its default still has to fit the SqlDbType.DateTime
                ' range or the insert fails.
                scCommand.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = dtfldStockTakeBBD
                scCommand.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = lngfldStockTakeEAN
                ' A Nullable(Of Decimal) without a value compares Is Nothing as True, and
                ' DBNull.Value is sent so the column becomes NULL; for example, Nothing gives NULL
                ' while 12.5 is boxed and sent as 12.5.
                If decfldStockTakeProductPrice Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Assigning the Nullable to the Object-typed Value boxes its underlying
                    ' Decimal, so the parameter receives a plain number.
                    scCommand.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = decfldStockTakeProductPrice
                End If
                ' Strings follow the same rule: only Nothing becomes NULL, and any other string is
                ' stored exactly as given.
                If strfldStockTakeProductType Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = strfldStockTakeProductType
                End If
                ' The current quantity is optional, unlike fldStockTakeProductQty above, which is
                ' always sent as an Integer.
                If intfldStockTakeProductQtyCurrent Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = intfldStockTakeProductQtyCurrent
                End If
                ' The current weight is optional in the same way, while the original weight above
                ' is always sent.
                If decfldStockTakeProductWeightCurrent Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = decfldStockTakeProductWeightCurrent
                End If
                ' The species text becomes NULL when Nothing is passed.
                If strfldStockTakeProductSpecie Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = strfldStockTakeProductSpecie
                End If
                ' When no stock-take date is given, NULL is stored rather than a default date, so
                ' readers of this column must handle NULL.
                If dtfldStockTakeDate Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = dtfldStockTakeDate
                End If
                ' The serial and location identifiers are both optional BigInt values and become
                ' NULL when they have no value.
                If lngfldStockTakeSerial Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = lngfldStockTakeSerial
                End If
                If lngfldStockTakeLocationID Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = lngfldStockTakeLocationID
                End If
                ' The scanned code is optional and, as in the other methods, is sent as NVarChar.
                If strStockTakeScannedCode Is Nothing = True Then
                    scCommand.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = strStockTakeScannedCode
                End If

                ' The insert must finish before the identity query runs, because @@Identity
                ' reports the last identity value generated in this session.
                scCommand.ExecuteNonQuery()
            End Using
            ' A second command on the same connection and transaction reads the generated key; on
            ' a table without an identity the scalar is NULL, CLng then fails, and the failure is
            ' wrapped below.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Assigning to the function name sets the return value; @@Identity comes back as a
                ' numeric value, for example 1042, which CLng turns into the Long 1042.
                Insert = CLng(scCommand.ExecuteScalar)
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in the other methods.
            Throw
        Catch ex As Exception
            ' If the identity read fails after the insert succeeded, the same wrapped error is
            ' raised, and whether the inserted row survives depends on what the caller does with
            ' stTransaction.
            Throw New ApplicationException( _
                        "clsDbStockTake.Insert: Error inserting record to table ""StockTake"": " & ex.Message, ex)
        End Try

    End Function


    ''' <summary>
    ''' Inserts a record into the StockTake table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object</param>
    ''' <param name="stTransaction">A valid SqlTransaction object</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal lngfldStockTakeID As Long, _
                ByVal strfldStockTakeProductDescription As String, _
                ByVal strfldStockTakeProductPackage As String, _
                ByVal decfldStockTakeProductWeight As Decimal, _
                ByVal intfldStockTakeProductQty As Integer, _
                ByVal strfldStockTakeProductCode As String, _
                ByVal strfldStockTakeProductBarCode As String, _
                ByVal strfldStockTakeGrade As String, _
                ByVal dtfldStockTakeBBD As Date, _
                ByVal lngfldStockTakeEAN As Long, _
                ByVal decfldStockTakeProductPrice As Nullable(Of Decimal), _
                ByVal strfldStockTakeProductType As String, _
                ByVal intfldStockTakeProductQtyCurrent As Nullable(Of Integer), _
                ByVal decfldStockTakeProductWeightCurrent As Nullable(Of Decimal), _
                ByVal strfldStockTakeProductSpecie As String, _
                ByVal dtfldStockTakeDate As Nullable(Of Date), _
                ByVal lngfldStockTakeSerial As Nullable(Of Long), _
                ByVal lngfldStockTakeLocationID As Nullable(Of Long), _
                ByVal strStockTakeScannedCode As String)

        ' The caller chooses fldStockTakeID here, so nothing is read back and the Sub returns no
        ' value; the command runs in stTransaction like the other overload.
        Try
            ' Same statement as the row-based manual-key insert, with fldStockTakeID listed first
            ' and bound from the argument.
            Dim strSQL As String = "INSERT INTO [StockTake] " & _
                                        "([fldStockTakeID], [fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                                        "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                                        "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                                        "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                                        "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                                        "[fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode]) " & _
                                    "VALUES (@fldStockTakeID, @fldStockTakeProductDescription, @fldStockTakeProductPackage, " & _
                                        "@fldStockTakeProductWeight, @fldStockTakeProductQty, @fldStockTakeProductCode, " & _
                                        "@fldStockTakeProductBarCode, @fldStockTakeGrade, @fldStockTakeBBD, @fldStockTakeEAN, " & _
                                        "@fldStockTakeProductPrice, @fldStockTakeProductType, @fldStockTakeProductQtyCurrent, " & _
                                        "@fldStockTakeProductWeightCurrent, @fldStockTakeProductSpecie, " & _
                                        "@fldStockTakeDate, @fldStockTakeSerial, @fldStockTakeLocationID, @StockTakeScannedCode)"

            ' Binding stTransaction ties this insert to the caller's unit of work, so a later
            ' rollback removes it.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The key is written as supplied; if the database enforces uniqueness on this
                ' column, a repeated value fails at ExecuteNonQuery and is wrapped below.
                scCommand.Parameters.Add("@fldStockTakeID", SqlDbType.BigInt).Value = lngfldStockTakeID
                scCommand.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = strfldStockTakeProductDescription
                scCommand.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = strfldStockTakeProductPackage
                scCommand.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = decfldStockTakeProductWeight
                scCommand.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = intfldStockTakeProductQty
                scCommand.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = strfldStockTakeProductCode
                scCommand.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = strfldStockTakeProductBarCode
                scCommand.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = strfldStockTakeGrade
                scCommand.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = dtfldStockTakeBBD
                scCommand.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = lngfldStockTakeEAN
                ' The optional fields map Nothing to DBNull.Value exactly as in the key-returning
                ' Insert, so both overloads store NULL for the same inputs.
                If decfldStockTakeProductPrice Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = decfldStockTakeProductPrice
                End If
                If strfldStockTakeProductType Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = strfldStockTakeProductType
                End If
                If intfldStockTakeProductQtyCurrent Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = intfldStockTakeProductQtyCurrent
                End If
                If decfldStockTakeProductWeightCurrent Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = decfldStockTakeProductWeightCurrent
                End If
                If strfldStockTakeProductSpecie Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = strfldStockTakeProductSpecie
                End If
                If dtfldStockTakeDate Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = dtfldStockTakeDate
                End If
                If lngfldStockTakeSerial Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = lngfldStockTakeSerial
                End If
                If lngfldStockTakeLocationID Is Nothing = True Then
                    scCommand.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = lngfldStockTakeLocationID
                End If
                If strStockTakeScannedCode Is Nothing = True Then
                    scCommand.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = strStockTakeScannedCode
                End If

                ' The row count is ignored, as elsewhere; no key lookup follows because the key is
                ' already known.
                scCommand.ExecuteNonQuery()
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts propagate unchanged.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped with the same message prefix as the other Insert overload,
            ' with the original exception kept inside.
            Throw New ApplicationException( _
                        "clsDbStockTake.Insert: Error inserting record to table ""StockTake"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Inserts a record into the StockTake table.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection object</param>
    ''' <param name="stTransaction">A valid SqlTransaction object</param>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, _
                ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal drRow As clsDrStockTake)

        ' This overload combines the row-based input with server-generated keys: it inserts
        ' without fldStockTakeID and then writes the new key back into drRow, so after success the
        ' caller's row carries its database identity.
        Try
            ' fldStockTakeID is omitted, so any value already in the row's ID field is ignored by
            ' the insert and overwritten afterwards.
            Dim strSQL As String = "INSERT INTO [StockTake] " & _
                                        "([fldStockTakeProductDescription], [fldStockTakeProductPackage], " & _
                                        "[fldStockTakeProductWeight], [fldStockTakeProductQty], [fldStockTakeProductCode], " & _
                                        "[fldStockTakeProductBarCode], [fldStockTakeGrade], [fldStockTakeBBD], [fldStockTakeEAN], " & _
                                        "[fldStockTakeProductPrice], [fldStockTakeProductType], [fldStockTakeProductQtyCurrent], " & _
                                        "[fldStockTakeProductWeightCurrent], [fldStockTakeProductSpecie], " & _
                                        "[fldStockTakeDate], [fldStockTakeSerial], [fldStockTakeLocationID], [StockTakeScannedCode]) " & _
                                    "VALUES (@fldStockTakeProductDescription, @fldStockTakeProductPackage, " & _
                                        "@fldStockTakeProductWeight, @fldStockTakeProductQty, @fldStockTakeProductCode, " & _
                                        "@fldStockTakeProductBarCode, @fldStockTakeGrade, @fldStockTakeBBD, @fldStockTakeEAN, " & _
                                        "@fldStockTakeProductPrice, @fldStockTakeProductType, @fldStockTakeProductQtyCurrent, " & _
                                        "@fldStockTakeProductWeightCurrent, @fldStockTakeProductSpecie, " & _
                                        "@fldStockTakeDate, @fldStockTakeSerial, @fldStockTakeLocationID, @StockTakeScannedCode)"

            ' The command is enlisted in stTransaction so that the insert and the identity read
            ' that follows share one session.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' Row values are passed through as stored, so DBNull fields become NULL without
                ' the explicit Nothing checks used by the argument overloads.
                scCommand.Parameters.Add("@fldStockTakeProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductDescription)
                scCommand.Parameters.Add("@fldStockTakeProductPackage", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductPackage)
                scCommand.Parameters.Add("@fldStockTakeProductWeight", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeight)
                scCommand.Parameters.Add("@fldStockTakeProductQty", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQty)
                scCommand.Parameters.Add("@fldStockTakeProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductCode)
                scCommand.Parameters.Add("@fldStockTakeProductBarCode", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductBarCode)
                scCommand.Parameters.Add("@fldStockTakeGrade", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeGrade)
                scCommand.Parameters.Add("@fldStockTakeBBD", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeBBD)
                scCommand.Parameters.Add("@fldStockTakeEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeEAN)
                scCommand.Parameters.Add("@fldStockTakeProductPrice", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductPrice)
                scCommand.Parameters.Add("@fldStockTakeProductType", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductType)
                scCommand.Parameters.Add("@fldStockTakeProductQtyCurrent", SqlDbType.Int).Value = drRow(FieldNamefldStockTakeProductQtyCurrent)
                scCommand.Parameters.Add("@fldStockTakeProductWeightCurrent", SqlDbType.Money).Value = drRow(FieldNamefldStockTakeProductWeightCurrent)
                scCommand.Parameters.Add("@fldStockTakeProductSpecie", SqlDbType.VarChar).Value = drRow(FieldNamefldStockTakeProductSpecie)
                scCommand.Parameters.Add("@fldStockTakeDate", SqlDbType.DateTime).Value = drRow(FieldNamefldStockTakeDate)
                scCommand.Parameters.Add("@fldStockTakeSerial", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeSerial)
                scCommand.Parameters.Add("@fldStockTakeLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldStockTakeLocationID)
                scCommand.Parameters.Add("@StockTakeScannedCode", SqlDbType.NVarChar).Value = drRow(FieldNameStockTakeScannedCode)

                ' The insert must run before the identity read, because the read reports the key
                ' this statement generated.
                scCommand.ExecuteNonQuery()
            End Using

            ' The identity is read on the same connection and transaction as the insert, for the
            ' same reason as in the key-returning Insert.
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The raw scalar is stored without CLng, unlike the key-returning Insert, so any
                ' conversion to the row's key type is left to the clsDrStockTake indexer; if the
                ' scalar is NULL, the ID field receives DBNull.
                drRow(FieldNamefldStockTakeID) = scCommand.ExecuteScalar
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' This message names InsertAutoKeys in its prefix and keeps the original exception as
            ' InnerException; the caller's row may already be partly unchanged if the failure came
            ' before the key assignment.
            Throw New ApplicationException( _
                        "clsDbStockTake.InsertAutoKeys: Error inserting record to table ""StockTake"": " & ex.Message, ex)
        End Try

    End Sub

End Class
