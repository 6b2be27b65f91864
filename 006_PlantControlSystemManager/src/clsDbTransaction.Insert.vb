' Writes one row into the SQL Server [Transaction] table in three ways, each binding the same 24
' data columns as typed SqlClient parameters. InsertAutoKeys and InsertManualKeys read every value
' from a clsDrTransaction row through the class's FieldName constants, and each opens and closes
' its own connection from Connection.PcsConnectionString. InsertAutoKeys lets the server assign
' the identity and writes it back into the row, while InsertManualKeys sends the row's own
' fldTransactionID with IDENTITY_INSERT switched on. Insert takes the values as separate
' arguments, maps missing values to DBNull, runs on a connection the caller already opened and
' returns the new identity. All three wrap any failure except a thread abort in an
' ApplicationException that keeps the original error as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTransaction

    ''' <summary>
    ''' Inserts drRow without an ID and lets the table's identity column number it, then stores the
    ''' new key in drRow's fldTransactionID item, so the caller can keep using the same row object.
    ''' The row must already hold a value, or DBNull, under every field name read below, because
    ''' each Item value is passed straight to its parameter with no Nothing check.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrTransaction)
        ' The column list and the VALUES list pair up by position, so a new column must be added
        ' to both at the same place and get a matching parameter below. The parameters themselves
        ' bind by name, so the order of the Add calls does not matter. fldTransactionID is left
        ' out so the server generates it.
        Const StrSql As String = "INSERT INTO [Transaction] " & _
                                     "(" & _
                                     "[fldProductCode], " & _
                                     "[fldGradeCode], " & _
                                     "[fldTransactionFresh], " & _
                                     "[fldPackageCode], " & _
                                     "[fldTransactionDateTime], " & _
                                     "[fldTransactionExpiryOffset], " & _
                                     "[fldTransactionExpiryDate], " & _
                                     "[fldTransactionPieces], " & _
                                     "[fldTransactionNetWeight], " & _
                                     "[fldTransactionExport], " & _
                                     "[fldOperatorCode], " & _
                                     "[fldTransactionCarton], " & _
                                     "[fldProductEAN], " & _
                                     "[fldTransactionStateID], " & _
                                     "[fldTransactionSold], " & _
                                     "[fldTransactionPC], " & _
                                     "[fldBatchID], " & _
                                     "[fldTrasnactionMark], " & _
                                     "[fldTrasnactionNote], " & _
                                     "[fldTransactionSupplier], " & _
                                     "[fldTransactionPrice], " & _
                                     "[fldTransactionCustomer], " & _
                                     "[fldTransactionTareWeight], " & _
                                     "[fldExternalSerial]" & _
                                     ")" & _
                                 " VALUES " & _
                                     "(" & _
                                     "@fldProductCode, " & _
                                     "@fldGradeCode, " & _
                                     "@fldTransactionFresh, " & _
                                     "@fldPackageCode, " & _
                                     "@fldTransactionDateTime, " & _
                                     "@fldTransactionExpiryOffset, " & _
                                     "@fldTransactionExpiryDate, " & _
                                     "@fldTransactionPieces, " & _
                                     "@fldTransactionNetWeight, " & _
                                     "@fldTransactionExport, " & _
                                     "@fldOperatorCode, " & _
                                     "@fldTransactionCarton, " & _
                                     "@fldProductEAN, " & _
                                     "@fldTransactionStateID, " & _
                                     "@fldTransactionSold, " & _
                                     "@fldTransactionPC, " & _
                                     "@fldBatchID, " & _
                                     "@fldTrasnactionMark, " & _
                                     "@fldTrasnactionNote, " & _
                                     "@fldTransactionSupplier, " & _
                                     "@fldTransactionPrice, " & _
                                     "@fldTransactionCustomer, " & _
                                     "@fldTransactionTareWeight, " & _
                                     "@fldExternalSerial" & _
                                     ")"

        Try
            ' The connection is created and opened here and disposed at the end of the Using, so
            ' nothing is held between calls and each call takes its own connection.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdToExecute As SqlCommand = New SqlCommand(StrSql, scConnection)
                    ' Thirty seconds per command; a timeout raises a SqlException, which the
                    ' general Catch below wraps.
                    cmdToExecute.CommandTimeout = 30

                    ' Each value comes from the row as an Object and is given to a typed
                    ' parameter, and SqlClient converts it to the declared SqlDbType only when the
                    ' command runs. A row value that cannot convert therefore fails at
                    ' ExecuteNonQuery, not here.
                    cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNamefldProductCode)
                    cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNamefldGradeCode)
                    cmdToExecute.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = _
                        drRow.Item(FieldNamefldTransactionFresh)
                    cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNamefldPackageCode)
                    cmdToExecute.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = _
                        drRow.Item(FieldNamefldTransactionDateTime)
                    cmdToExecute.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = _
                        drRow.Item(FieldNamefldTransactionExpiryOffset)
                    cmdToExecute.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = _
                        drRow.Item(FieldNamefldTransactionExpiryDate)
                    cmdToExecute.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = _
                        drRow.Item(FieldNamefldTransactionPieces)
                    ' Net weight, price and tare weight are all sent as Money, the same type in
                    ' all three methods.
                    cmdToExecute.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = _
                        drRow.Item(FieldNamefldTransactionNetWeight)
                    cmdToExecute.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = _
                        drRow.Item(FieldNamefldTransactionExport)
                    ' SmallInt holds -32768 to 32767, the same range as the Short that Insert
                    ' takes for this field.
                    cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = _
                        drRow.Item(FieldNamefldOperatorCode)
                    cmdToExecute.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = _
                        drRow.Item(FieldNamefldTransactionCarton)
                    ' EAN, state ID and batch ID go as BigInt, so the row values must fit a 64-bit
                    ' integer.
                    cmdToExecute.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = _
                        drRow.Item(FieldNamefldProductEAN)
                    cmdToExecute.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = _
                        drRow.Item(FieldNamefldTransactionStateID)
                    cmdToExecute.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = _
                        drRow.Item(FieldNamefldTransactionSold)
                    cmdToExecute.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNamefldTransactionPC)
                    cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = _
                        drRow.Item(FieldNamefldBatchID)
                    cmdToExecute.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = _
                        drRow.Item(FieldNamefldTrasnactionMark)
                    cmdToExecute.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNamefldTrasnactionNote)
                    cmdToExecute.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNamefldTransactionSupplier)
                    cmdToExecute.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = _
                        drRow.Item(FieldNamefldTransactionPrice)
                    cmdToExecute.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNamefldTransactionCustomer)
                    cmdToExecute.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = _
                    drRow.Item(FieldNamefldTransactionTareWeight)
                    ' fldExternalSerial is the only NVarChar parameter; the other text fields go
                    ' as VarChar.
                    cmdToExecute.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = _
                    drRow.Item(FieldNamefldExternalSerial)
                    ' The affected-row count is not checked; a constraint violation or conversion
                    ' error comes back as an exception instead.
                    cmdToExecute.ExecuteNonQuery()
                End Using

                ' @@Identity reports the last identity generated in this connection's session, so
                ' it is read with a second command on the same open connection and must run after
                ' the INSERT and before the connection is closed. On a new connection it would not
                ' see this insert.
                Using cmdNewID As New SqlCommand("SELECT @@Identity", scConnection)
                    cmdNewID.CommandTimeout = 30
                    ' ExecuteScalar returns the identity as a numeric value boxed in an Object. If
                    ' the server numbered the row 1045, that boxed 1045 is stored into the row
                    ' unchanged.
                    drRow.Item(FieldNamefldTransactionID) = cmdNewID.ExecuteScalar
                End Using
                ' Closing here hands the connection back; the disposal at End Using does the same
                ' when an exception skips this line.
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so the general handler below does not turn it
            ' into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, whether from Open, parameter conversion, the INSERT or the
            ' identity query, is wrapped with the method and table name in front of the original
            ' message, and the original stays as InnerException.
            Throw New ApplicationException("clsDbTransaction.InsertAutoKeys: Error inserting record to table ""Transaction"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts drRow keeping the ID it already carries instead of letting the server assign one.
    ''' The row's fldTransactionID must hold a key the table will accept. If the table rejects it,
    ''' the SqlException is wrapped like any other error. drRow itself is not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrTransaction)
        ' SET IDENTITY_INSERT ON, the INSERT and SET IDENTITY_INSERT OFF are sent as one batch in
        ' one command, so the setting surrounds only this statement in this session. While it is
        ' on, SQL Server requires the identity column to be named in the column list, which is why
        ' fldTransactionID leads both lists here.
        Const StrSql As String = "SET IDENTITY_INSERT [Transaction] ON; " & _
                                 "INSERT INTO [Transaction] " & _
                                     "(" & _
                                     "[fldTransactionID], " & _
                                     "[fldProductCode], " & _
                                     "[fldGradeCode], " & _
                                     "[fldTransactionFresh], " & _
                                     "[fldPackageCode], " & _
                                     "[fldTransactionDateTime], " & _
                                     "[fldTransactionExpiryOffset], " & _
                                     "[fldTransactionExpiryDate], " & _
                                     "[fldTransactionPieces], " & _
                                     "[fldTransactionNetWeight], " & _
                                     "[fldTransactionExport], " & _
                                     "[fldOperatorCode], " & _
                                     "[fldTransactionCarton], " & _
                                     "[fldProductEAN], " & _
                                     "[fldTransactionStateID], " & _
                                     "[fldTransactionSold], " & _
                                     "[fldTransactionPC], " & _
                                     "[fldBatchID], " & _
                                     "[fldTrasnactionMark], " & _
                                     "[fldTrasnactionNote], " & _
                                     "[fldTransactionSupplier], " & _
                                     "[fldTransactionPrice], " & _
                                     "[fldTransactionCustomer], " & _
                                     "[fldTransactionTareWeight], " & _
                                     "[fldExternalSerial]" & _
                                     ")" & _
                                 " VALUES " & _
                                     "(" & _
                                     "@fldTransactionID, " & _
                                     "@fldProductCode, " & _
                                     "@fldGradeCode, " & _
                                     "@fldTransactionFresh, " & _
                                     "@fldPackageCode, " & _
                                     "@fldTransactionDateTime, " & _
                                     "@fldTransactionExpiryOffset, " & _
                                     "@fldTransactionExpiryDate, " & _
                                     "@fldTransactionPieces, " & _
                                     "@fldTransactionNetWeight, " & _
                                     "@fldTransactionExport, " & _
                                     "@fldOperatorCode, " & _
                                     "@fldTransactionCarton, " & _
                                     "@fldProductEAN, " & _
                                     "@fldTransactionStateID, " & _
                                     "@fldTransactionSold, " & _
                                     "@fldTransactionPC, " & _
                                     "@fldBatchID, " & _
                                     "@fldTrasnactionMark, " & _
                                     "@fldTrasnactionNote, " & _
                                     "@fldTransactionSupplier, " & _
                                     "@fldTransactionPrice, " & _
                                     "@fldTransactionCustomer, " & _
                                     "@fldTransactionTareWeight, " & _
                                     "@fldExternalSerial" & _
                                     ")" & _
                                 "; SET IDENTITY_INSERT [Transaction] OFF"

        Try
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                ' Apart from the leading fldTransactionID, the parameter names and types match
                ' InsertAutoKeys one for one.
                Using cmdToExecute As SqlCommand = New SqlCommand(StrSql, scConnection)
                    cmdToExecute.CommandTimeout = 30

                    ' The key comes from the row and is bound as BigInt.
                    cmdToExecute.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = _
                        drRow.Item(FieldNamefldTransactionID)
                    cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNamefldProductCode)
                    cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = _
                        drRow.Item(FieldNamefldGradeCode)
                    cmdToExecute.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = _
                         drRow.Item(FieldNamefldTransactionFresh)
                    cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = _
                         drRow.Item(FieldNamefldPackageCode)
                    cmdToExecute.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = _
                         drRow.Item(FieldNamefldTransactionDateTime)
                    cmdToExecute.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = _
                         drRow.Item(FieldNamefldTransactionExpiryOffset)
                    cmdToExecute.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = _
                         drRow.Item(FieldNamefldTransactionExpiryDate)
                    cmdToExecute.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = _
                         drRow.Item(FieldNamefldTransactionPieces)
                    cmdToExecute.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = _
                         drRow.Item(FieldNamefldTransactionNetWeight)
                    cmdToExecute.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = _
                         drRow.Item(FieldNamefldTransactionExport)
                    cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = _
                         drRow.Item(FieldNamefldOperatorCode)
                    cmdToExecute.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = _
                         drRow.Item(FieldNamefldTransactionCarton)
                    cmdToExecute.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = _
                         drRow.Item(FieldNamefldProductEAN)
                    cmdToExecute.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = _
                         drRow.Item(FieldNamefldTransactionStateID)
                    cmdToExecute.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = _
                         drRow.Item(FieldNamefldTransactionSold)
                    cmdToExecute.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = _
                         drRow.Item(FieldNamefldTransactionPC)
                    cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = _
                         drRow.Item(FieldNamefldBatchID)
                    cmdToExecute.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = _
                         drRow.Item(FieldNamefldTrasnactionMark)
                    cmdToExecute.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = _
                         drRow.Item(FieldNamefldTrasnactionNote)
                    cmdToExecute.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = _
                         drRow.Item(FieldNamefldTransactionSupplier)
                    cmdToExecute.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = _
                         drRow.Item(FieldNamefldTransactionPrice)
                    cmdToExecute.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = _
                         drRow.Item(FieldNamefldTransactionCustomer)
                    cmdToExecute.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = _
                         drRow.Item(FieldNamefldTransactionTareWeight)
                    cmdToExecute.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = _
                         drRow.Item(FieldNamefldExternalSerial)
                    ' No identity query follows, because the caller supplied the key and drRow
                    ' already holds it.
                    cmdToExecute.ExecuteNonQuery()
                End Using
                ' The connection is returned here on success; End Using disposes it if an
                ' exception skipped this line.
                scConnection.Close()
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' Same handling as in InsertAutoKeys: a thread abort passes through unwrapped.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the table name and original message, keeping the
            ' original exception as InnerException.
            Throw New ApplicationException("clsDbTransaction.Insert: Error inserting record to table ""Transaction"": " & _
                ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one record from separate typed arguments and returns the identity the server
    ''' assigned. The caller owns scConnection: it must already be open, this function neither opens
    ''' nor closes it, and both commands run on it. Arguments of plain value types are always
    ''' written. Nullable arguments, and the strings from the PC field onward, become DBNull when
    ''' they carry no value. The first three string arguments are passed as given.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal strfldProductCode As String, ByVal strfldGradeCode As String, ByVal blnfldTransactionFresh As Boolean, ByVal strfldPackageCode As String, ByVal dtfldTransactionDateTime As DateTime, ByVal intfldTransactionExpiryOffset As Integer, ByVal dtfldTransactionExpiryDate As DateTime, ByVal intfldTransactionPieces As Integer?, ByVal decfldTransactionNetWeight As Decimal, ByVal blnfldTransactionExport As Boolean, ByVal shtfldOperatorCode As Short, ByVal blnfldTransactionCarton As Boolean, ByVal lngfldProductEAN As Long?, ByVal lngfldTransactionStateID As Long?, ByVal blnfldTransactionSold As Boolean?, ByVal strfldTransactionPC As String, ByVal lngfldBatchID As Long?, ByVal blnfldTrasnactionMark As Boolean?, ByVal strfldTrasnactionNote As String, ByVal strfldTransactionSupplier As String, ByVal decfldTransactionPrice As Decimal?, ByVal strfldTransactionCustomer As String, ByVal decfldTransactionTareWeight As Decimal?, ByVal strfldExternalSerial As String) As Long
        ' Same column set and order as InsertAutoKeys. When the table changes, the three
        ' statements in this class have to change together.
        Const StrSql As String = "INSERT INTO [Transaction] " & _
                                     "(" & _
                                     "[fldProductCode], " & _
                                     "[fldGradeCode], " & _
                                     "[fldTransactionFresh], " & _
                                     "[fldPackageCode], " & _
                                     "[fldTransactionDateTime], " & _
                                     "[fldTransactionExpiryOffset], " & _
                                     "[fldTransactionExpiryDate], " & _
                                     "[fldTransactionPieces], " & _
                                     "[fldTransactionNetWeight], " & _
                                     "[fldTransactionExport], " & _
                                     "[fldOperatorCode], " & _
                                     "[fldTransactionCarton], " & _
                                     "[fldProductEAN], " & _
                                     "[fldTransactionStateID], " & _
                                     "[fldTransactionSold], " & _
                                     "[fldTransactionPC], " & _
                                     "[fldBatchID], " & _
                                     "[fldTrasnactionMark], " & _
                                     "[fldTrasnactionNote], " & _
                                     "[fldTransactionSupplier], " & _
                                     "[fldTransactionPrice], " & _
                                     "[fldTransactionCustomer], " & _
                                     "[fldTransactionTareWeight], " & _
                                     "[fldExternalSerial]" & _
                                     ")" & _
                                 " VALUES " & _
                                     "(" & _
                                     "@fldProductCode, " & _
                                     "@fldGradeCode, " & _
                                     "@fldTransactionFresh, " & _
                                     "@fldPackageCode, " & _
                                     "@fldTransactionDateTime, " & _
                                     "@fldTransactionExpiryOffset, " & _
                                     "@fldTransactionExpiryDate, " & _
                                     "@fldTransactionPieces, " & _
                                     "@fldTransactionNetWeight, " & _
                                     "@fldTransactionExport, " & _
                                     "@fldOperatorCode, " & _
                                     "@fldTransactionCarton, " & _
                                     "@fldProductEAN, " & _
                                     "@fldTransactionStateID, " & _
                                     "@fldTransactionSold, " & _
                                     "@fldTransactionPC, " & _
                                     "@fldBatchID, " & _
                                     "@fldTrasnactionMark, " & _
                                     "@fldTrasnactionNote, " & _
                                     "@fldTransactionSupplier, " & _
                                     "@fldTransactionPrice, " & _
                                     "@fldTransactionCustomer, " & _
                                     "@fldTransactionTareWeight, " & _
                                     "@fldExternalSerial" & _
                                     ")"
        ' Assigned only by the identity query. Any failure before that throws, so the Return below
        ' never hands back the unset 0.
        Dim lngNewID As Long

        Try
            ' Only the command is disposed by this Using; the connection stays open for the
            ' caller.
            Using cmdToExecute As SqlCommand = New SqlCommand(StrSql, scConnection)
                cmdToExecute.CommandTimeout = 30

                ' Product, grade and package codes are bound without the Nothing-to-DBNull mapping
                ' used for the later strings, so callers must pass a string for each.
                cmdToExecute.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                cmdToExecute.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = blnfldTransactionFresh
                cmdToExecute.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                cmdToExecute.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = dtfldTransactionDateTime
                cmdToExecute.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = intfldTransactionExpiryOffset
                cmdToExecute.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = dtfldTransactionExpiryDate

                ' For the Nullable Integer, no value becomes DBNull and the column gets SQL NULL,
                ' while a value such as 12 is sent as 12. The same HasValue pattern repeats for
                ' each nullable argument below.
                If Not intfldTransactionPieces.HasValue Then
                    cmdToExecute.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = intfldTransactionPieces
                End If

                ' Net weight is a plain Decimal, so it is always written; only tare weight and
                ' price may be NULL.
                cmdToExecute.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = decfldTransactionNetWeight
                cmdToExecute.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = blnfldTransactionExport
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                cmdToExecute.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = blnfldTransactionCarton

                ' An EAN of Nothing stores NULL; any Long value, including 0, is stored as that
                ' number.
                If Not lngfldProductEAN.HasValue Then
                    cmdToExecute.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = lngfldProductEAN
                End If

                If Not lngfldTransactionStateID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = lngfldTransactionStateID
                End If

                ' Three-state flag: Nothing stores NULL, while True and False store 1 and 0, so an
                ' unknown sold state stays distinct from False.
                If Not blnfldTransactionSold.HasValue Then
                    cmdToExecute.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = blnfldTransactionSold
                End If

                ' Strings are tested with Is Nothing rather than HasValue. An empty string is not
                ' Nothing, so "" is stored as an empty string, not NULL.
                If strfldTransactionPC Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC
                End If

                If Not lngfldBatchID.HasValue Then
                    cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                End If

                ' Like the sold flag, the mark is three-state: Nothing gives NULL, and True or
                ' False give 1 or 0.
                If Not blnfldTrasnactionMark.HasValue Then
                    cmdToExecute.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = blnfldTrasnactionMark
                End If

                If strfldTrasnactionNote Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = strfldTrasnactionNote
                End If

                ' Supplier follows the same rule: Nothing gives NULL and "" stays an empty string.
                If strfldTransactionSupplier Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = strfldTransactionSupplier
                End If

                ' A price of Nothing gives NULL, while 0D is stored as 0, so a missing price and a
                ' zero price stay different in the table.
                If Not decfldTransactionPrice.HasValue Then
                    cmdToExecute.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = decfldTransactionPrice
                End If

                If strfldTransactionCustomer Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = strfldTransactionCustomer
                End If

                ' Tare weight is nullable here but always supplied by InsertAutoKeys and
                ' InsertManualKeys, which take whatever the row holds, DBNull included.
                If Not decfldTransactionTareWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = decfldTransactionTareWeight
                End If

                ' The external serial follows the string rule above and is sent as NVarChar,
                ' matching InsertAutoKeys.
                If strfldExternalSerial Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = strfldExternalSerial
                End If

                ' Runs the INSERT. If it fails, the identity query is skipped and the Catch
                ' handlers take over.
                cmdToExecute.ExecuteNonQuery()
            End Using
            ' Queried on scConnection itself, straight after the INSERT, so @@Identity reflects
            ' the row this call just inserted in this session.
            Using cmdNewID As New SqlCommand("SELECT @@Identity", scConnection)
                cmdNewID.CommandTimeout = 30
                ' ExecuteScalar returns the identity as a boxed numeric value, and CLng turns it
                ' into a Long; for example, an identity of 1045 comes back as the Long 1045.
                lngNewID = CLng(cmdNewID.ExecuteScalar)
            End Using
        Catch exp As System.Threading.ThreadAbortException
            ' A thread abort passes through as it is instead of being wrapped.
            Throw
        Catch ex As Exception
            ' Any other failure, including one from the identity query, is wrapped with the table
            ' name, and the original stays as InnerException.
            Throw New ApplicationException("clsDbTransaction.Insert: Error inserting record to table ""Transaction"": " & _
                ex.Message, ex)
        End Try
        ' Reached only after both commands succeed, so the value returned is the identity read
        ' back for this insert.
        Return lngNewID
    End Function

End Class
