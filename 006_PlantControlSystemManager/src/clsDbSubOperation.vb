' Writes rows into the SubOperation table through parameterised ADO.NET commands. There are two
' kinds of insert. One lets SQL Server assign the identity key and reads it back with SELECT
' @@Identity. The other writes a key the caller supplies, inside a SET IDENTITY_INSERT ON/OFF
' batch. Values arrive either as typed arguments, where Nullable values and Nothing strings become
' DBNull, or from a clsDrSubOperation row looked up by the field-name constants below. Every
' method rethrows failures other than a thread abort as an ApplicationException carrying the
' original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbSubOperation

    ' FIELD NAMES
    '------------
    Public Const FieldNamefldSubOperationID As String = "fldSubOperationID"
    ''' <summary>
    ''' Column names of the SubOperation table. InsertAutoKeys and InsertManualKeys use these
    ''' strings as keys into a clsDrSubOperation row, so each must match the row's column name
    ''' exactly.
    ''' </summary>
    Public Const FieldNamefldSubOperationDate As String = "fldSubOperationDate"
    Public Const FieldNamefldSubOperationWeight As String = "fldSubOperationWeight"
    Public Const FieldNamefldOperatorCode As String = "fldOperatorCode"
    Public Const FieldNamefldProductTypeID As String = "fldProductTypeID"
    Public Const FieldNamefldSubOperationTransactionID As String = "fldSubOperationTransactionID"
    Public Const FieldNamefldSubOperationKillNumber As String = "fldSubOperationKillNumber"
    Public Const FieldNamefldSubOperationProductEAN As String = "fldSubOperationProductEAN"
    Public Const FieldNamefldSubOperationProcessed As String = "fldSubOperationProcessed"
    Public Const FieldNamefldSubOperationCount As String = "fldSubOperationCount"
    Public Const FieldNamefldSubOperationExported As String = "fldSubOperationExported"
    Public Const FieldNamefldSubOperationProductCode As String = "fldSubOperationProductCode"
    ''' <summary>
    ''' This column name has no fld prefix, unlike the others. The row lookup and the SQL text both
    ''' use it exactly as written here.
    ''' </summary>
    Public Const FieldNameSubOperationMachineName As String = "SubOperationMachineName"

    ''' <summary>
    ''' SQL type of each column. The Parameters.Add calls in the inserts below write the same
    ''' SqlDbType literally instead of reading these constants, so a change to a column type has to
    ''' be made both here and in every insert.
    ''' </summary>
    Public Const FieldTypefldSubOperationID As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypefldSubOperationDate As SqlDbType = SqlDbType.DateTime
    ''' <summary>
    ''' Weight is sent as SQL money, which keeps four decimal places. A Decimal argument with more
    ''' places does not reach the table unchanged.
    ''' </summary>
    Public Const FieldTypefldSubOperationWeight As SqlDbType = SqlDbType.Money
    ''' <summary>
    ''' SmallInt matches the Short operator-code argument, so values are limited to -32768 through
    ''' 32767.
    ''' </summary>
    Public Const FieldTypefldOperatorCode As SqlDbType = SqlDbType.SmallInt
    Public Const FieldTypefldProductTypeID As SqlDbType = SqlDbType.Int
    Public Const FieldTypefldSubOperationTransactionID As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypefldSubOperationKillNumber As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypefldSubOperationProductEAN As SqlDbType = SqlDbType.BigInt
    Public Const FieldTypefldSubOperationProcessed As SqlDbType = SqlDbType.Bit
    Public Const FieldTypefldSubOperationCount As SqlDbType = SqlDbType.Int
    Public Const FieldTypefldSubOperationExported As SqlDbType = SqlDbType.Bit
    ''' <summary>
    ''' The product code is non-Unicode VarChar while the machine name is Unicode NVarChar.
    ''' Characters outside the database code page are therefore not kept in the product code.
    ''' </summary>
    Public Const FieldTypefldSubOperationProductCode As SqlDbType = SqlDbType.VarChar
    Public Const FieldTypeSubOperationMachineName As SqlDbType = SqlDbType.NVarChar

    ''' <summary>
    ''' Inserts one row with a key generated by the server and returns that key. The date, weight,
    ''' operator code and product type must always be supplied. The other numeric and flag arguments
    ''' are Nullable, the two strings may be Nothing, and each of these absent values is stored as
    ''' SQL NULL.
    ''' </summary>
    Friend Shared Function Insert(ByVal dtfldSubOperationDate As Date, _
    ByVal decfldSubOperationWeight As Decimal, ByVal shtfldOperatorCode As Short, _
    ByVal intfldProductTypeID As Integer, ByVal lngfldSubOperationTransactionID As Nullable(Of Long), _
    ByVal lngfldSubOperationKillNumber As Nullable(Of Long), ByVal lngfldSubOperationProductEAN As Nullable(Of Long), _
    ByVal blnfldSubOperationProcessed As Nullable(Of Boolean), ByVal intfldSubOperationCount As Nullable(Of Integer), _
    ByVal blnfldSubOperationExported As Nullable(Of Boolean), ByVal strfldSubOperationProductCode As String _
    , ByVal strSubOperationMachineName As String) As Long

        ' Any failure in building, connecting, executing or reading the key lands in the Catch
        ' blocks at the end.
        Try
            ' fldSubOperationID is left out of the column list so the server assigns it. SqlClient
            ' binds parameters by name, so the order of the Parameters.Add calls does not matter.
            ' Each @ placeholder still needs exactly one matching parameter, or the server rejects
            ' the batch with an undeclared-variable error.
            Dim strSQL As String = _
                "INSERT INTO [SubOperation] (" & _
                    "[fldSubOperationDate], " & _
                    "[fldSubOperationWeight], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductTypeID], " & _
                    "[fldSubOperationTransactionID], " & _
                    "[fldSubOperationKillNumber], " & _
                    "[fldSubOperationProductEAN], " & _
                    "[fldSubOperationProcessed], " & _
                    "[fldSubOperationCount], " & _
                    "[fldSubOperationExported], " & _
                    "[fldSubOperationProductCode], " & _
                    "[SubOperationMachineName]" & _
                ") VALUES (" & _
                    "@fldSubOperationDate, " & _
                    "@fldSubOperationWeight, " & _
                    "@fldOperatorCode, " & _
                    "@fldProductTypeID, " & _
                    "@fldSubOperationTransactionID, " & _
                    "@fldSubOperationKillNumber, " & _
                    "@fldSubOperationProductEAN, " & _
                    "@fldSubOperationProcessed, " & _
                    "@fldSubOperationCount, " & _
                    "@fldSubOperationExported, " & _
                    "@fldSubOperationProductCode, " & _
                    "@SubOperationMachineName" & _
                ")"


            ' A new connection is opened for each call from the shared connection string. The
            ' Using block disposes it even when an exception leaves the block.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    ' Each command may run for thirty seconds. A timeout surfaces as a
                    ' SqlException and is wrapped by the Catch below.
                    scCommand.CommandTimeout = 30

                    ' The four required columns are bound straight from value-type arguments, so
                    ' they can never be sent as NULL from this overload.
                    scCommand.Parameters.Add("@fldSubOperationDate", _
                        SqlDbType.DateTime).Value = dtfldSubOperationDate

                    scCommand.Parameters.Add("@fldSubOperationWeight", _
                        SqlDbType.Money).Value = decfldSubOperationWeight

                    scCommand.Parameters.Add("@fldOperatorCode", _
                        SqlDbType.SmallInt).Value = shtfldOperatorCode

                    scCommand.Parameters.Add("@fldProductTypeID", _
                        SqlDbType.Int).Value = intfldProductTypeID

                    ' An absent Nullable must be sent as DBNull.Value. SqlClient treats a
                    ' parameter whose Value is Nothing as not supplied, and the insert then fails.
                    ' In the Else branch the Nullable holds a value, and that value is what gets
                    ' sent.
                    If Not lngfldSubOperationTransactionID.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationTransactionID", _
                            SqlDbType.BigInt).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationTransactionID", _
                            SqlDbType.BigInt).Value = lngfldSubOperationTransactionID

                    End If

                    If Not lngfldSubOperationKillNumber.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationKillNumber", _
                            SqlDbType.BigInt).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationKillNumber", _
                            SqlDbType.BigInt).Value = lngfldSubOperationKillNumber

                    End If

                    If Not lngfldSubOperationProductEAN.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationProductEAN", _
                            SqlDbType.BigInt).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationProductEAN", _
                            SqlDbType.BigInt).Value = lngfldSubOperationProductEAN

                    End If

                    If Not blnfldSubOperationProcessed.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationProcessed", _
                            SqlDbType.Bit).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationProcessed", _
                            SqlDbType.Bit).Value = blnfldSubOperationProcessed

                    End If

                    If Not intfldSubOperationCount.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationCount", _
                            SqlDbType.Int).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationCount", _
                            SqlDbType.Int).Value = intfldSubOperationCount

                    End If

                    If Not blnfldSubOperationExported.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationExported", _
                            SqlDbType.Bit).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationExported", _
                            SqlDbType.Bit).Value = blnfldSubOperationExported

                    End If

                    ' Strings are tested only with Is Nothing. An empty string passes through and
                    ' is stored as an empty string, not as NULL.
                    If strfldSubOperationProductCode Is Nothing Then

                        scCommand.Parameters.Add("@fldSubOperationProductCode", _
                            SqlDbType.VarChar).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationProductCode", _
                            SqlDbType.VarChar).Value = strfldSubOperationProductCode

                    End If


                    ' The machine name follows the same Nothing-to-NULL rule as the product code.
                    If strSubOperationMachineName Is Nothing Then

                        scCommand.Parameters.Add("@SubOperationMachineName", _
                            SqlDbType.NVarChar).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@SubOperationMachineName", _
                            SqlDbType.NVarChar).Value = strSubOperationMachineName

                    End If

                    ' The count of affected rows is ignored. A constraint or conversion failure
                    ' shows up as a SqlException instead.
                    scCommand.ExecuteNonQuery()

                End Using

                ' @@Identity is scoped to the session, so it has to run on this same open
                ' connection right after the insert. It gives the last identity value created in
                ' the session in any scope, which includes one created by a trigger fired by this
                ' insert.
                Using scGetIdentity As New SqlCommand("SELECT @@Identity", scConnection)

                    scGetIdentity.CommandTimeout = 30
                    ' @@Identity is numeric(38,0), so ExecuteScalar returns a Decimal, which CLng
                    ' narrows to Long. If no identity was produced, the scalar is DBNull, CLng
                    ' throws, and the Catch wraps that error. Assigning to Insert sets the
                    ' function's return value before the Using blocks end.
                    Insert = CLng(scGetIdentity.ExecuteScalar())

                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            ' A ThreadAbortException is rethrown unchanged so that it is not buried inside an
            ' ApplicationException.
            Throw

        Catch Ex As Exception

            ' All other errors are wrapped with the method and table name. The original exception
            ' becomes InnerException, so SqlException details such as the server error number can
            ' still be reached.
            Throw New System.ApplicationException("clsDbSubOperation.Insert: Error inserting record to table ""SubOperation"": " & _
                Ex.Message, Ex)

        End Try

    End Function

    ''' <summary>
    ''' Does the same insert as the Insert function, except that the key comes from
    ''' lngfldSubOperationID instead of being generated. Nothing is read back, and the Nullable and
    ''' Nothing rules are the same as there.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldSubOperationID As Long, ByVal dtfldSubOperationDate As Date, _
    ByVal decfldSubOperationWeight As Decimal, ByVal shtfldOperatorCode As Short, _
    ByVal intfldProductTypeID As Integer, ByVal lngfldSubOperationTransactionID As Nullable(Of Long), _
    ByVal lngfldSubOperationKillNumber As Nullable(Of Long), ByVal lngfldSubOperationProductEAN As Nullable(Of Long), _
    ByVal blnfldSubOperationProcessed As Nullable(Of Boolean), ByVal intfldSubOperationCount As Nullable(Of Integer), _
    ByVal blnfldSubOperationExported As Nullable(Of Boolean), ByVal strfldSubOperationProductCode As String _
    , ByVal strSubOperationMachineName As String)
        Try

            ' IDENTITY_INSERT is switched on and off in the same batch as the INSERT, and the
            ' column list must name fldSubOperationID while it is on. SQL Server lets only one
            ' table per session have it on at a time. It also requires the login to own the table
            ' or hold ALTER permission on it.
            Dim strSQL As String = _
                "SET IDENTITY_INSERT [SubOperation] ON; INSERT INTO [SubOperation] (" & _
                    "[fldSubOperationID], " & _
                    "[fldSubOperationDate], " & _
                    "[fldSubOperationWeight], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductTypeID], " & _
                    "[fldSubOperationTransactionID], " & _
                    "[fldSubOperationKillNumber], " & _
                    "[fldSubOperationProductEAN], " & _
                    "[fldSubOperationProcessed], " & _
                    "[fldSubOperationCount], " & _
                    "[fldSubOperationExported], " & _
                    "[fldSubOperationProductCode], " & _
                    "[SubOperationMachineName]" & _
                ") VALUES (" & _
                    "@fldSubOperationID, " & _
                    "@fldSubOperationDate, " & _
                    "@fldSubOperationWeight, " & _
                    "@fldOperatorCode, " & _
                    "@fldProductTypeID, " & _
                    "@fldSubOperationTransactionID, " & _
                    "@fldSubOperationKillNumber, " & _
                    "@fldSubOperationProductEAN, " & _
                    "@fldSubOperationProcessed, " & _
                    "@fldSubOperationCount, " & _
                    "@fldSubOperationExported, " & _
                    "@fldSubOperationProductCode, " & _
                    "@SubOperationMachineName" & _
                "); SET IDENTITY_INSERT [SubOperation] OFF"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' The caller's key is written into fldSubOperationID; the batch switches
                    ' IDENTITY_INSERT on for the table around the insert.
                    scCommand.Parameters.Add("@fldSubOperationID", _
                        SqlDbType.BigInt).Value = lngfldSubOperationID

                    scCommand.Parameters.Add("@fldSubOperationDate", _
                        SqlDbType.DateTime).Value = dtfldSubOperationDate

                    scCommand.Parameters.Add("@fldSubOperationWeight", _
                        SqlDbType.Money).Value = decfldSubOperationWeight

                    scCommand.Parameters.Add("@fldOperatorCode", _
                        SqlDbType.SmallInt).Value = shtfldOperatorCode

                    scCommand.Parameters.Add("@fldProductTypeID", _
                        SqlDbType.Int).Value = intfldProductTypeID

                    ' Same DBNull mapping as in the Insert function: an absent Nullable becomes
                    ' DBNull.Value, since a Nothing Value would count as a missing parameter.
                    If Not lngfldSubOperationTransactionID.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationTransactionID", _
                            SqlDbType.BigInt).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationTransactionID", _
                            SqlDbType.BigInt).Value = lngfldSubOperationTransactionID

                    End If

                    If Not lngfldSubOperationKillNumber.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationKillNumber", _
                            SqlDbType.BigInt).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationKillNumber", _
                            SqlDbType.BigInt).Value = lngfldSubOperationKillNumber

                    End If

                    If Not lngfldSubOperationProductEAN.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationProductEAN", _
                            SqlDbType.BigInt).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationProductEAN", _
                            SqlDbType.BigInt).Value = lngfldSubOperationProductEAN

                    End If

                    If Not blnfldSubOperationProcessed.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationProcessed", _
                            SqlDbType.Bit).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationProcessed", _
                            SqlDbType.Bit).Value = blnfldSubOperationProcessed

                    End If

                    If Not intfldSubOperationCount.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationCount", _
                            SqlDbType.Int).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationCount", _
                            SqlDbType.Int).Value = intfldSubOperationCount

                    End If

                    If Not blnfldSubOperationExported.HasValue Then

                        scCommand.Parameters.Add("@fldSubOperationExported", _
                            SqlDbType.Bit).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationExported", _
                            SqlDbType.Bit).Value = blnfldSubOperationExported

                    End If

                    ' As in the Insert function, only Nothing becomes NULL here; an empty product
                    ' code is stored as an empty string.
                    If strfldSubOperationProductCode Is Nothing Then

                        scCommand.Parameters.Add("@fldSubOperationProductCode", _
                            SqlDbType.VarChar).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@fldSubOperationProductCode", _
                            SqlDbType.VarChar).Value = strfldSubOperationProductCode

                    End If


                    If strSubOperationMachineName Is Nothing Then

                        scCommand.Parameters.Add("@SubOperationMachineName", _
                            SqlDbType.NVarChar).Value = System.DBNull.Value

                    Else

                        scCommand.Parameters.Add("@SubOperationMachineName", _
                            SqlDbType.NVarChar).Value = strSubOperationMachineName

                    End If

                    ' No identity query follows because the key is the one the caller passed in.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A thread abort passes through unwrapped, as in the other methods.
            Throw

        Catch ex As Exception

            ' The message names Insert for both overloads; the inner exception carries the actual
            ' cause.
            Throw New System.ApplicationException("clsDbSubOperation.Insert: Error inserting record to table ""SubOperation"": " & _
                ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the values held in a clsDrSubOperation row, then writes the generated key back into
    ''' that row's fldSubOperationID column. After the call the caller's row holds its database key.
    ''' Each value is read from the row by its column-name constant, with no Nothing or HasValue
    ''' branches.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrSubOperation)

        Try

            ' This is the same column list as the Insert function's, without fldSubOperationID, so
            ' the server generates the key.
            Dim strSQL As String = _
                "INSERT INTO [SubOperation] (" & _
                    "[fldSubOperationDate], " & _
                    "[fldSubOperationWeight], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductTypeID], " & _
                    "[fldSubOperationTransactionID], " & _
                    "[fldSubOperationKillNumber], " & _
                    "[fldSubOperationProductEAN], " & _
                    "[fldSubOperationProcessed], " & _
                    "[fldSubOperationCount], " & _
                    "[fldSubOperationExported], " & _
                    "[fldSubOperationProductCode], " & _
                    "[SubOperationMachineName]" & _
                ") VALUES (" & _
                    "@fldSubOperationDate, " & _
                    "@fldSubOperationWeight, " & _
                    "@fldOperatorCode, " & _
                    "@fldProductTypeID, " & _
                    "@fldSubOperationTransactionID, " & _
                    "@fldSubOperationKillNumber, " & _
                    "@fldSubOperationProductEAN, " & _
                    "@fldSubOperationProcessed, " & _
                    "@fldSubOperationCount, " & _
                    "@fldSubOperationExported, " & _
                    "@fldSubOperationProductCode, " & _
                    "@SubOperationMachineName" & _
                ")"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' drRow(name) returns the column value as an Object. It must convert to the
                    ' parameter's SqlDbType when the command runs, and a value that cannot convert
                    ' raises an exception from ExecuteNonQuery.
                    scCommand.Parameters.Add("@fldSubOperationDate", _
                        SqlDbType.DateTime).Value = drRow(FieldNamefldSubOperationDate)

                    scCommand.Parameters.Add("@fldSubOperationWeight", _
                        SqlDbType.Money).Value = drRow(FieldNamefldSubOperationWeight)

                    scCommand.Parameters.Add("@fldOperatorCode", _
                        SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)

                    scCommand.Parameters.Add("@fldProductTypeID", _
                        SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)

                    ' No branch is needed for the nullable columns. A DBNull held in the row is
                    ' passed on as it is and sent as NULL.
                    scCommand.Parameters.Add("@fldSubOperationTransactionID", _
                        SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationTransactionID)

                    scCommand.Parameters.Add("@fldSubOperationKillNumber", _
                        SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationKillNumber)

                    scCommand.Parameters.Add("@fldSubOperationProductEAN", _
                        SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationProductEAN)

                    scCommand.Parameters.Add("@fldSubOperationProcessed", _
                        SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationProcessed)

                    scCommand.Parameters.Add("@fldSubOperationCount", _
                        SqlDbType.Int).Value = drRow(FieldNamefldSubOperationCount)

                    scCommand.Parameters.Add("@fldSubOperationExported", _
                        SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationExported)

                    ' The product code and machine name are taken from the row in the same way, so
                    ' their NULL or empty-string state is whatever the row holds.
                    scCommand.Parameters.Add("@fldSubOperationProductCode", _
                        SqlDbType.VarChar).Value = drRow(FieldNamefldSubOperationProductCode)


                    scCommand.Parameters.Add("@SubOperationMachineName", _
                        SqlDbType.NVarChar).Value = drRow(FieldNameSubOperationMachineName)

                    ' The row's values are now in the table, but its fldSubOperationID is not yet
                    ' set until the identity query below runs.
                    scCommand.ExecuteNonQuery()

                End Using


                ' Runs on the same connection as the insert, for the same session reason as in the
                ' Insert function.
                Using scGetIdentity As New SqlCommand("SELECT @@Identity", scConnection)

                    scGetIdentity.CommandTimeout = 30
                    ' The Decimal from @@Identity is stored into the row without the CLng used by
                    ' Insert. Any conversion to the row column's type is up to the row object.
                    drRow(FieldNamefldSubOperationID) = scGetIdentity.ExecuteScalar()

                End Using

                scConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw

        Catch Ex As Exception

            ' The message names InsertAutoKeys, so it can be told apart from failures in the other
            ' inserts.
            Throw New System.ApplicationException("clsDbSubOperation.InsertAutoKeys: Error inserting record to table ""SubOperation"": " & _
                Ex.Message, Ex)

        End Try

    End Sub


    ''' <summary>
    ''' Inserts a clsDrSubOperation row using the key it already holds in fldSubOperationID, through
    ''' IDENTITY_INSERT. Nothing is written back to the row, so the row must carry its key before
    ''' the call.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrSubOperation)

        Try

            ' This is the same ON/INSERT/OFF batch as the keyed Insert overload, so the same
            ' one-table-per-session and permission rules apply.
            Dim strSQL As String = _
                "SET IDENTITY_INSERT [SubOperation] ON; INSERT INTO [SubOperation] (" & _
                    "[fldSubOperationID], " & _
                    "[fldSubOperationDate], " & _
                    "[fldSubOperationWeight], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductTypeID], " & _
                    "[fldSubOperationTransactionID], " & _
                    "[fldSubOperationKillNumber], " & _
                    "[fldSubOperationProductEAN], " & _
                    "[fldSubOperationProcessed], " & _
                    "[fldSubOperationCount], " & _
                    "[fldSubOperationExported], " & _
                    "[fldSubOperationProductCode], " & _
                    "[SubOperationMachineName]" & _
                ") VALUES (" & _
                    "@fldSubOperationID, " & _
                    "@fldSubOperationDate, " & _
                    "@fldSubOperationWeight, " & _
                    "@fldOperatorCode, " & _
                    "@fldProductTypeID, " & _
                    "@fldSubOperationTransactionID, " & _
                    "@fldSubOperationKillNumber, " & _
                    "@fldSubOperationProductEAN, " & _
                    "@fldSubOperationProcessed, " & _
                    "@fldSubOperationCount, " & _
                    "@fldSubOperationExported, " & _
                    "@fldSubOperationProductCode, " & _
                    "@SubOperationMachineName" & _
                "); SET IDENTITY_INSERT [SubOperation] OFF"

            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)

                    scCommand.CommandTimeout = 30

                    ' The key is read from the row like every other value. A DBNull here would be
                    ' sent as NULL, which an identity column does not accept, so the batch fails.
                    scCommand.Parameters.Add("@fldSubOperationID", _
                    SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationID)

                    scCommand.Parameters.Add("@fldSubOperationDate", _
                        SqlDbType.DateTime).Value = drRow(FieldNamefldSubOperationDate)

                    scCommand.Parameters.Add("@fldSubOperationWeight", _
                        SqlDbType.Money).Value = drRow(FieldNamefldSubOperationWeight)

                    scCommand.Parameters.Add("@fldOperatorCode", _
                        SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)

                    scCommand.Parameters.Add("@fldProductTypeID", _
                        SqlDbType.Int).Value = drRow(FieldNamefldProductTypeID)

                    scCommand.Parameters.Add("@fldSubOperationTransactionID", _
                        SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationTransactionID)

                    scCommand.Parameters.Add("@fldSubOperationKillNumber", _
                        SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationKillNumber)

                    scCommand.Parameters.Add("@fldSubOperationProductEAN", _
                        SqlDbType.BigInt).Value = drRow(FieldNamefldSubOperationProductEAN)

                    scCommand.Parameters.Add("@fldSubOperationProcessed", _
                        SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationProcessed)

                    scCommand.Parameters.Add("@fldSubOperationCount", _
                        SqlDbType.Int).Value = drRow(FieldNamefldSubOperationCount)

                    scCommand.Parameters.Add("@fldSubOperationExported", _
                        SqlDbType.Bit).Value = drRow(FieldNamefldSubOperationExported)

                    scCommand.Parameters.Add("@fldSubOperationProductCode", _
                        SqlDbType.VarChar).Value = drRow(FieldNamefldSubOperationProductCode)


                    scCommand.Parameters.Add("@SubOperationMachineName", _
                        SqlDbType.NVarChar).Value = drRow(FieldNameSubOperationMachineName)

                    ' As in the keyed Insert overload, no identity query follows because the key
                    ' came from the row.
                    scCommand.ExecuteNonQuery()

                End Using

                scConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed through unwrapped.
            Throw
        Catch ex As Exception
            ' Other errors are wrapped the same way as in the other methods, with the message
            ' naming Insert.
            Throw New System.ApplicationException("clsDbSubOperation.Insert: Error inserting record to table ""SubOperation"": " & _
                ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Does the same insert and returns the same generated key as the first Insert function, but on
    ''' a connection the caller owns. The connection must already be open, and it is neither opened
    ''' nor closed here. It stays open after both success and failure. The command is given no
    ''' Transaction, and SqlClient rejects a command on a connection with a pending local
    ''' transaction unless the command is assigned that transaction.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal dtfldSubOperationDate As Date, _
    ByVal decfldSubOperationWeight As Decimal, ByVal shtfldOperatorCode As Short, _
    ByVal intfldProductTypeID As Integer, ByVal lngfldSubOperationTransactionID As Nullable(Of Long), _
    ByVal lngfldSubOperationKillNumber As Nullable(Of Long), ByVal lngfldSubOperationProductEAN As Nullable(Of Long), _
    ByVal blnfldSubOperationProcessed As Nullable(Of Boolean), ByVal intfldSubOperationCount As Nullable(Of Integer), _
    ByVal blnfldSubOperationExported As Nullable(Of Boolean), ByVal strfldSubOperationProductCode As String _
    , ByVal strSubOperationMachineName As String) As Long

        Try

            ' Same column list as the first Insert function; the server still generates
            ' fldSubOperationID.
            Dim strSQL As String = _
                "INSERT INTO [SubOperation] (" & _
                    "[fldSubOperationDate], " & _
                    "[fldSubOperationWeight], " & _
                    "[fldOperatorCode], " & _
                    "[fldProductTypeID], " & _
                    "[fldSubOperationTransactionID], " & _
                    "[fldSubOperationKillNumber], " & _
                    "[fldSubOperationProductEAN], " & _
                    "[fldSubOperationProcessed], " & _
                    "[fldSubOperationCount], " & _
                    "[fldSubOperationExported], " & _
                    "[fldSubOperationProductCode], " & _
                    "[SubOperationMachineName]" & _
                ") VALUES (" & _
                    "@fldSubOperationDate, " & _
                    "@fldSubOperationWeight, " & _
                    "@fldOperatorCode, " & _
                    "@fldProductTypeID, " & _
                    "@fldSubOperationTransactionID, " & _
                    "@fldSubOperationKillNumber, " & _
                    "@fldSubOperationProductEAN, " & _
                    "@fldSubOperationProcessed, " & _
                    "@fldSubOperationCount, " & _
                    "@fldSubOperationExported, " & _
                    "@fldSubOperationProductCode, " & _
                    "@SubOperationMachineName" & _
                ")"

            ' Only the command is wrapped in Using and disposed. The connection belongs to the
            ' caller and is left as it was.
            Using scCommand As New SqlCommand(strSQL, scConnection)

                scCommand.CommandTimeout = 30

                scCommand.Parameters.Add("@fldSubOperationDate", _
                    SqlDbType.DateTime).Value = dtfldSubOperationDate

                scCommand.Parameters.Add("@fldSubOperationWeight", _
                    SqlDbType.Money).Value = decfldSubOperationWeight

                scCommand.Parameters.Add("@fldOperatorCode", _
                    SqlDbType.SmallInt).Value = shtfldOperatorCode

                scCommand.Parameters.Add("@fldProductTypeID", _
                    SqlDbType.Int).Value = intfldProductTypeID

                ' Same Nullable-to-DBNull mapping as in the other typed overloads.
                If Not lngfldSubOperationTransactionID.HasValue Then

                    scCommand.Parameters.Add("@fldSubOperationTransactionID", _
                        SqlDbType.BigInt).Value = System.DBNull.Value

                Else

                    scCommand.Parameters.Add("@fldSubOperationTransactionID", _
                        SqlDbType.BigInt).Value = lngfldSubOperationTransactionID

                End If

                If Not lngfldSubOperationKillNumber.HasValue Then

                    scCommand.Parameters.Add("@fldSubOperationKillNumber", _
                        SqlDbType.BigInt).Value = System.DBNull.Value

                Else

                    scCommand.Parameters.Add("@fldSubOperationKillNumber", _
                        SqlDbType.BigInt).Value = lngfldSubOperationKillNumber

                End If

                If Not lngfldSubOperationProductEAN.HasValue Then

                    scCommand.Parameters.Add("@fldSubOperationProductEAN", _
                        SqlDbType.BigInt).Value = System.DBNull.Value

                Else

                    scCommand.Parameters.Add("@fldSubOperationProductEAN", _
                        SqlDbType.BigInt).Value = lngfldSubOperationProductEAN

                End If

                If Not blnfldSubOperationProcessed.HasValue Then

                    scCommand.Parameters.Add("@fldSubOperationProcessed", _
                        SqlDbType.Bit).Value = System.DBNull.Value

                Else

                    scCommand.Parameters.Add("@fldSubOperationProcessed", _
                        SqlDbType.Bit).Value = blnfldSubOperationProcessed

                End If

                If Not intfldSubOperationCount.HasValue Then

                    scCommand.Parameters.Add("@fldSubOperationCount", _
                        SqlDbType.Int).Value = System.DBNull.Value

                Else

                    scCommand.Parameters.Add("@fldSubOperationCount", _
                        SqlDbType.Int).Value = intfldSubOperationCount

                End If

                If Not blnfldSubOperationExported.HasValue Then

                    scCommand.Parameters.Add("@fldSubOperationExported", _
                        SqlDbType.Bit).Value = System.DBNull.Value

                Else

                    scCommand.Parameters.Add("@fldSubOperationExported", _
                        SqlDbType.Bit).Value = blnfldSubOperationExported

                End If

                ' Only Nothing becomes NULL, so an empty product code is stored as an empty
                ' string.
                If strfldSubOperationProductCode Is Nothing Then

                    scCommand.Parameters.Add("@fldSubOperationProductCode", _
                        SqlDbType.VarChar).Value = System.DBNull.Value

                Else

                    scCommand.Parameters.Add("@fldSubOperationProductCode", _
                        SqlDbType.VarChar).Value = strfldSubOperationProductCode

                End If


                If strSubOperationMachineName Is Nothing Then

                    scCommand.Parameters.Add("@SubOperationMachineName", _
                        SqlDbType.NVarChar).Value = System.DBNull.Value

                Else

                    scCommand.Parameters.Add("@SubOperationMachineName", _
                        SqlDbType.NVarChar).Value = strSubOperationMachineName

                End If

                ' A failure here leaves the caller's connection open. The Catch below wraps the
                ' error and does not touch the connection.
                scCommand.ExecuteNonQuery()

            End Using

            ' Runs on the caller's session straight after the insert, so @@Identity reflects this
            ' row unless a trigger created a later identity value.
            Using scGetIdentity As New SqlCommand("SELECT @@Identity", scConnection)

                scGetIdentity.CommandTimeout = 30
                ' Return inside Using disposes the command before the value is handed back. The
                ' Decimal-to-Long conversion and the DBNull case behave as in the first Insert
                ' function.
                Return CLng(scGetIdentity.ExecuteScalar())

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is passed through unwrapped.
            Throw
        Catch ex As Exception
            ' The message names Insert, as in the other overloads; the inner exception keeps the
            ' cause.
            Throw New System.ApplicationException("clsDbSubOperation.Insert: Error inserting record to table ""SubOperation"": " & _
                ex.Message, ex)
        End Try

    End Function



End Class
