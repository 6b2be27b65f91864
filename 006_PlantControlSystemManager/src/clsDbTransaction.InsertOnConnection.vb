' Writes one row into the [Transaction] table through a parameterised INSERT on a connection the
' caller supplies. Insert takes each column as its own argument and turns absent optional values
' into DBNull. InsertManualKeys and InsertAutoKeys instead read the values from a clsDrTransaction
' row, using the clsDbTransaction field-name members. InsertAutoKeys leaves out fldTransactionID,
' then runs a second command on the same connection to copy the key the server generated back into
' the row. The connection must already be open, since no method here opens or closes it. Each
' command times out after 30 seconds, and failures surface as an ApplicationException wrapping the
' original error.
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbTransaction

    ''' <summary>
    ''' Every value comes from the arguments, including the key fldTransactionID, so the caller
    ''' chooses the ID and the row is sent in one ExecuteNonQuery. Nullable arguments and the five
    ''' optional strings become DBNull when absent. Product, grade and package codes get no such
    ''' check and must be supplied. ThreadAbortException is caught before the general handler and
    ''' rethrown untouched, because the Exception clause would otherwise match it first and wrap it.
    ''' Other errors become an ApplicationException whose message starts with the method name and
    ''' whose InnerException holds the original error, for example a SqlException raised by the
    ''' server.
    ''' </summary>
    Friend Shared Sub Insert(scConnection As SqlConnection, _
        lngfldTransactionID As Long, _
        strfldProductCode As String, _
        strfldGradeCode As String, _
        blnfldTransactionFresh As Boolean, _
        strfldPackageCode As String, _
        dtfldTransactionDateTime As DateTime, _
        intfldTransactionExpiryOffset As Integer, _
        dtfldTransactionExpiryDate As DateTime, _
        intfldTransactionPieces As Integer?, _
        decfldTransactionNetWeight As Decimal, _
        blnfldTransactionExport As Boolean, _
        shtfldOperatorCode As Short, _
        blnfldTransactionCarton As Boolean, _
        lngfldProductEAN As Long?, _
        lngfldTransactionStateID As Long?, _
        blnfldTransactionSold As Boolean?, _
        strfldTransactionPC As String, _
        lngfldBatchID As Long?, _
        blnfldTrasnactionMark As Boolean?, _
        strfldTrasnactionNote As String, _
        strfldTransactionSupplier As String, _
        decfldTransactionPrice As Decimal?, _
        strfldTransactionCustomer As String, _
        decfldTransactionTareWeight As Decimal?, _
        strfldExternalSerial As String)
        ' Insert record to table [Transaction] using given field values
        Try
            ' Build SQL INSERT query
            Dim strSQL As String = _
                "INSERT INTO [Transaction] " & _
                "([fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                "[fldTransactionExpiryOffset], [fldTransactionExpiryDate], " & _
                "[fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], " & _
                "[fldOperatorCode], [fldTransactionCarton], [fldProductEAN], " & _
                "[fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], " & _
                "[fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], " & _
                "[fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], " & _
                "[fldTransactionTareWeight], [fldExternalSerial]) " & _
                "VALUES " & _
                "(@fldTransactionID, @fldProductCode, @fldGradeCode, " & _
                "@fldTransactionFresh, @fldPackageCode, @fldTransactionDateTime, " & _
                "@fldTransactionExpiryOffset, @fldTransactionExpiryDate, " & _
                "@fldTransactionPieces, @fldTransactionNetWeight, @fldTransactionExport, " & _
                "@fldOperatorCode, @fldTransactionCarton, @fldProductEAN, " & _
                "@fldTransactionStateID, @fldTransactionSold, @fldTransactionPC, " & _
                "@fldBatchID, @fldTrasnactionMark, @fldTrasnactionNote, " & _
                "@fldTransactionSupplier, @fldTransactionPrice, @fldTransactionCustomer, " & _
                "@fldTransactionTareWeight, @fldExternalSerial)"

            ' Create database command
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                ' Set database query timeout
                cmCommand.CommandTimeout = 30
                ' Add parameter for field [fldTransactionID]
                cmCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = _
                    lngfldTransactionID

                ' Add parameter for field [fldProductCode]
                cmCommand.Parameters.Add( _
                    "@fldProductCode", SqlDbType.VarChar).Value = _
                    strfldProductCode

                ' Add parameter for field [fldGradeCode]
                cmCommand.Parameters.Add( _
                    "@fldGradeCode", SqlDbType.VarChar).Value = _
                    strfldGradeCode

                ' Add parameter for field [fldTransactionFresh]
                cmCommand.Parameters.Add( _
                    "@fldTransactionFresh", SqlDbType.Bit).Value = _
                    blnfldTransactionFresh

                ' Add parameter for field [fldPackageCode]
                cmCommand.Parameters.Add( _
                    "@fldPackageCode", SqlDbType.VarChar).Value = _
                    strfldPackageCode

                ' Add parameter for field [fldTransactionDateTime]
                cmCommand.Parameters.Add( _
                    "@fldTransactionDateTime", SqlDbType.DateTime).Value = _
                    dtfldTransactionDateTime

                ' Add parameter for field [fldTransactionExpiryOffset]
                cmCommand.Parameters.Add( _
                    "@fldTransactionExpiryOffset", SqlDbType.Int).Value = _
                    intfldTransactionExpiryOffset

                ' Add parameter for field [fldTransactionExpiryDate]
                cmCommand.Parameters.Add( _
                    "@fldTransactionExpiryDate", SqlDbType.DateTime).Value = _
                    dtfldTransactionExpiryDate

                ' Add parameter for field [fldTransactionPieces]
                If Not intfldTransactionPieces.HasValue Then
                    ' A Nullable(Of Integer) without a value is sent as DBNull.Value, so the
                    ' column receives SQL NULL. The parameter name and Int type are identical in
                    ' both branches; only the value differs.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionPieces", SqlDbType.Int).Value = _
                        DBNull.Value
                Else
                    ' Assigning the Nullable itself is enough, because boxing a Nullable that has
                    ' a value yields the plain Integer. For example, 12 reaches the server as Int
                    ' 12.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionPieces", SqlDbType.Int).Value = _
                        intfldTransactionPieces
                End If

                ' Add parameter for field [fldTransactionNetWeight]
                cmCommand.Parameters.Add( _
                    "@fldTransactionNetWeight", SqlDbType.Money).Value = _
                    decfldTransactionNetWeight

                ' Add parameter for field [fldTransactionExport]
                cmCommand.Parameters.Add( _
                    "@fldTransactionExport", SqlDbType.Bit).Value = _
                    blnfldTransactionExport

                ' Add parameter for field [fldOperatorCode]
                cmCommand.Parameters.Add( _
                    "@fldOperatorCode", SqlDbType.SmallInt).Value = _
                    shtfldOperatorCode

                ' Add parameter for field [fldTransactionCarton]
                cmCommand.Parameters.Add( _
                    "@fldTransactionCarton", SqlDbType.Bit).Value = _
                    blnfldTransactionCarton

                ' Add parameter for field [fldProductEAN]
                If Not lngfldProductEAN.HasValue Then
                    ' A missing EAN is stored as NULL rather than 0, which keeps zero and "absent"
                    ' as distinct values in the column.
                    cmCommand.Parameters.Add( _
                        "@fldProductEAN", SqlDbType.BigInt).Value = _
                        DBNull.Value
                Else
                    ' BigInt matches the Long argument, so any value the Nullable holds reaches
                    ' the column without narrowing.
                    cmCommand.Parameters.Add( _
                        "@fldProductEAN", SqlDbType.BigInt).Value = _
                        lngfldProductEAN
                End If

                ' Add parameter for field [fldTransactionStateID]
                If Not lngfldTransactionStateID.HasValue Then
                    ' An absent state ID becomes SQL NULL. No lookup or range check is made before
                    ' the insert.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionStateID", SqlDbType.BigInt).Value = _
                        DBNull.Value
                Else
                    ' A present state ID is sent exactly as given, zero and negative numbers
                    ' included, since nothing here filters it.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionStateID", SqlDbType.BigInt).Value = _
                        lngfldTransactionStateID
                End If

                ' Add parameter for field [fldTransactionSold]
                If Not blnfldTransactionSold.HasValue Then
                    ' The Nullable Boolean gives three states for the Bit column: Nothing becomes
                    ' NULL, True becomes 1 and False becomes 0.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionSold", SqlDbType.Bit).Value = _
                        DBNull.Value
                Else
                    ' Because False is stored as 0, it is a real value and stays distinct from the
                    ' NULL produced by Nothing in the other branch.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionSold", SqlDbType.Bit).Value = _
                        blnfldTransactionSold
                End If

                ' Add parameter for field [fldTransactionPC]
                If strfldTransactionPC Is Nothing Then
                    ' Strings use a reference check instead of HasValue, so only Nothing maps to
                    ' NULL. A zero-length string is still sent as a value.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionPC", SqlDbType.VarChar).Value = _
                        DBNull.Value
                Else
                    ' A VarChar parameter without an explicit Size is sized by SqlClient from the
                    ' string. Being non-Unicode, characters outside the server code page may not
                    ' be kept; compare the NVarChar used for fldExternalSerial.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionPC", SqlDbType.VarChar).Value = _
                        strfldTransactionPC
                End If

                ' Add parameter for field [fldBatchID]
                If Not lngfldBatchID.HasValue Then
                    ' A missing batch ID becomes NULL, so a row can be stored without any batch
                    ' value.
                    cmCommand.Parameters.Add( _
                        "@fldBatchID", SqlDbType.BigInt).Value = _
                        DBNull.Value
                Else
                    ' The batch ID passes through without any check here that such a batch exists.
                    ' Any relationship is enforced, if at all, only by the server when the command
                    ' runs.
                    cmCommand.Parameters.Add( _
                        "@fldBatchID", SqlDbType.BigInt).Value = _
                        lngfldBatchID
                End If

                ' Add parameter for field [fldTrasnactionMark]
                If Not blnfldTrasnactionMark.HasValue Then
                    ' The parameter name must stay identical to the @fldTrasnactionMark
                    ' placeholder in the VALUES list, spelling included. Otherwise the server
                    ' reports an undeclared variable and the insert fails.
                    cmCommand.Parameters.Add( _
                        "@fldTrasnactionMark", SqlDbType.Bit).Value = _
                        DBNull.Value
                Else
                    ' The Boolean inside the Nullable is sent, so this branch writes 1 or 0, and
                    ' NULL comes only from the other branch.
                    cmCommand.Parameters.Add( _
                        "@fldTrasnactionMark", SqlDbType.Bit).Value = _
                        blnfldTrasnactionMark
                End If

                ' Add parameter for field [fldTrasnactionNote]
                If strfldTrasnactionNote Is Nothing Then
                    ' As with the PC name, only Nothing yields NULL; a note of zero length is
                    ' stored as given.
                    cmCommand.Parameters.Add( _
                        "@fldTrasnactionNote", SqlDbType.VarChar).Value = _
                        DBNull.Value
                Else
                    ' Note text travels as a parameter value, so apostrophes, brackets or SQL
                    ' keywords in it are stored literally and never change the statement.
                    cmCommand.Parameters.Add( _
                        "@fldTrasnactionNote", SqlDbType.VarChar).Value = _
                        strfldTrasnactionNote
                End If

                ' Add parameter for field [fldTransactionSupplier]
                If strfldTransactionSupplier Is Nothing Then
                    ' Supplier is optional, unlike the product, grade and package codes, which
                    ' this method passes on without a Nothing check.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionSupplier", SqlDbType.VarChar).Value = _
                        DBNull.Value
                Else
                    ' No length check happens here; the parameter takes its size from the string,
                    ' so the column width is the only limit.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionSupplier", SqlDbType.VarChar).Value = _
                        strfldTransactionSupplier
                End If

                ' Add parameter for field [fldTransactionPrice]
                If Not decfldTransactionPrice.HasValue Then
                    ' A missing price becomes NULL rather than 0. Money keeps four decimal places,
                    ' so a price of 12.5 is held as 12.5000.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionPrice", SqlDbType.Money).Value = _
                        DBNull.Value
                Else
                    ' The Decimal inside the Nullable is what gets sent. Fractional digits beyond
                    ' the fourth cannot be kept exactly in a Money column.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionPrice", SqlDbType.Money).Value = _
                        decfldTransactionPrice
                End If

                ' Add parameter for field [fldTransactionCustomer]
                If strfldTransactionCustomer Is Nothing Then
                    ' Each optional field is mapped on its own, with no cross-check against the
                    ' sold flag or price, so any combination of NULLs and values can be written.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionCustomer", SqlDbType.VarChar).Value = _
                        DBNull.Value
                Else
                    cmCommand.Parameters.Add( _
                        "@fldTransactionCustomer", SqlDbType.VarChar).Value = _
                        strfldTransactionCustomer
                End If

                ' Add parameter for field [fldTransactionTareWeight]
                If Not decfldTransactionTareWeight.HasValue Then
                    ' Tare weight shares the Money type and four-decimal scale with net weight.
                    ' However, tare may be NULL, while net weight is a required Decimal argument.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionTareWeight", SqlDbType.Money).Value = _
                        DBNull.Value
                Else
                    ' Net and tare are written as separate values and no gross figure is computed
                    ' here. For example, net 10.25 and tare 0.75 are stored as exactly those two
                    ' numbers.
                    cmCommand.Parameters.Add( _
                        "@fldTransactionTareWeight", SqlDbType.Money).Value = _
                        decfldTransactionTareWeight
                End If

                ' Add parameter for field [fldExternalSerial]
                If strfldExternalSerial Is Nothing Then
                    ' The serial is the only NVarChar parameter, so Unicode text is kept; Nothing
                    ' still maps to NULL.
                    cmCommand.Parameters.Add( _
                        "@fldExternalSerial", SqlDbType.NVarChar).Value = _
                        DBNull.Value
                Else
                    ' NVarChar without a Size is sized from the string, so the parameter never
                    ' shortens a long serial; only the column definition can limit it.
                    cmCommand.Parameters.Add( _
                        "@fldExternalSerial", SqlDbType.NVarChar).Value = _
                        strfldExternalSerial
                End If

                ' Execute query
                cmCommand.ExecuteNonQuery()

            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Pass thread abort exception to a caller unchanged
            Throw

        Catch exError As Exception
            ' Pass exception to a caller
            Throw New ApplicationException( _
                "clsDbTransaction.Insert: " & _
                "Error inserting record to table ""Transaction"": " & _
                exError.Message, exError)

        End Try
    End Sub

    Friend Shared Sub InsertAutoKeys(scConnection As SqlConnection, _
        drRow As clsDrTransaction)
        ' Insert record to table [Transaction] using auto generated keys
        Try
            ' Build SQL INSERT query
            Dim strSQL As String = _
                "INSERT INTO [Transaction] " & _
                "([fldProductCode], [fldGradeCode], [fldTransactionFresh], " & _
                "[fldPackageCode], [fldTransactionDateTime], [fldTransactionExpiryOffset], " & _
                "[fldTransactionExpiryDate], [fldTransactionPieces], " & _
                "[fldTransactionNetWeight], [fldTransactionExport], [fldOperatorCode], " & _
                "[fldTransactionCarton], [fldProductEAN], [fldTransactionStateID], " & _
                "[fldTransactionSold], [fldTransactionPC], [fldBatchID], [fldTrasnactionMark], " & _
                "[fldTrasnactionNote], [fldTransactionSupplier], [fldTransactionPrice], " & _
                "[fldTransactionCustomer], [fldTransactionTareWeight], [fldExternalSerial]) " & _
                "VALUES " & _
                "(@fldProductCode, @fldGradeCode, @fldTransactionFresh, " & _
                "@fldPackageCode, @fldTransactionDateTime, @fldTransactionExpiryOffset, " & _
                "@fldTransactionExpiryDate, @fldTransactionPieces, " & _
                "@fldTransactionNetWeight, @fldTransactionExport, @fldOperatorCode, " & _
                "@fldTransactionCarton, @fldProductEAN, @fldTransactionStateID, " & _
                "@fldTransactionSold, @fldTransactionPC, @fldBatchID, @fldTrasnactionMark, " & _
                "@fldTrasnactionNote, @fldTransactionSupplier, @fldTransactionPrice, " & _
                "@fldTransactionCustomer, @fldTransactionTareWeight, @fldExternalSerial)"

            ' Create database command
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                ' Set database query timeout
                cmCommand.CommandTimeout = 30
                ' Add parameter for field [fldProductCode]
                cmCommand.Parameters.Add( _
                    "@fldProductCode", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldProductCode)

                ' Add parameter for field [fldGradeCode]
                cmCommand.Parameters.Add( _
                    "@fldGradeCode", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldGradeCode)

                ' Add parameter for field [fldTransactionFresh]
                cmCommand.Parameters.Add( _
                    "@fldTransactionFresh", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionFresh)

                ' Add parameter for field [fldPackageCode]
                cmCommand.Parameters.Add( _
                    "@fldPackageCode", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldPackageCode)

                ' Add parameter for field [fldTransactionDateTime]
                cmCommand.Parameters.Add( _
                    "@fldTransactionDateTime", SqlDbType.DateTime).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionDateTime)

                ' Add parameter for field [fldTransactionExpiryOffset]
                cmCommand.Parameters.Add( _
                    "@fldTransactionExpiryOffset", SqlDbType.Int).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionExpiryOffset)

                ' Add parameter for field [fldTransactionExpiryDate]
                cmCommand.Parameters.Add( _
                    "@fldTransactionExpiryDate", SqlDbType.DateTime).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionExpiryDate)

                ' Add parameter for field [fldTransactionPieces]
                cmCommand.Parameters.Add( _
                    "@fldTransactionPieces", SqlDbType.Int).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionPieces)

                ' Add parameter for field [fldTransactionNetWeight]
                cmCommand.Parameters.Add( _
                    "@fldTransactionNetWeight", SqlDbType.Money).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionNetWeight)

                ' Add parameter for field [fldTransactionExport]
                cmCommand.Parameters.Add( _
                    "@fldTransactionExport", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionExport)

                ' Add parameter for field [fldOperatorCode]
                cmCommand.Parameters.Add( _
                    "@fldOperatorCode", SqlDbType.SmallInt).Value = _
                    drRow(clsDbTransaction.FieldNamefldOperatorCode)

                ' Add parameter for field [fldTransactionCarton]
                cmCommand.Parameters.Add( _
                    "@fldTransactionCarton", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionCarton)

                ' Add parameter for field [fldProductEAN]
                cmCommand.Parameters.Add( _
                    "@fldProductEAN", SqlDbType.BigInt).Value = _
                    drRow(clsDbTransaction.FieldNamefldProductEAN)

                ' Add parameter for field [fldTransactionStateID]
                cmCommand.Parameters.Add( _
                    "@fldTransactionStateID", SqlDbType.BigInt).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionStateID)

                ' Add parameter for field [fldTransactionSold]
                cmCommand.Parameters.Add( _
                    "@fldTransactionSold", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionSold)

                ' Add parameter for field [fldTransactionPC]
                cmCommand.Parameters.Add( _
                    "@fldTransactionPC", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionPC)

                ' Add parameter for field [fldBatchID]
                cmCommand.Parameters.Add( _
                  "@fldBatchID", SqlDbType.BigInt).Value = _
                    drRow(clsDbTransaction.FieldNamefldBatchID)

                ' Add parameter for field [fldTrasnactionMark]
                cmCommand.Parameters.Add( _
                    "@fldTrasnactionMark", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTrasnactionMark)

                ' Add parameter for field [fldTrasnactionNote]
                cmCommand.Parameters.Add( _
                    "@fldTrasnactionNote", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldTrasnactionNote)

                ' Add parameter for field [fldTransactionSupplier]
                cmCommand.Parameters.Add( _
                    "@fldTransactionSupplier", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionSupplier)

                ' Add parameter for field [fldTransactionPrice]
                cmCommand.Parameters.Add( _
                    "@fldTransactionPrice", SqlDbType.Money).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionPrice)

                ' Add parameter for field [fldTransactionCustomer]
                cmCommand.Parameters.Add( _
                    "@fldTransactionCustomer", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionCustomer)

                ' Add parameter for field [fldTransactionTareWeight]
                cmCommand.Parameters.Add( _
                  "@fldTransactionTareWeight", SqlDbType.Money).Value = _
                  drRow(clsDbTransaction.FieldNamefldTransactionTareWeight)

                ' Add parameter for field [fldExternalSerial]
                cmCommand.Parameters.Add( _
                    "@fldExternalSerial", SqlDbType.NVarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldExternalSerial)

                ' Execute query
                cmCommand.ExecuteNonQuery()

            End Using
            ' Retrieve automatically generated keys
            Using cmCommand As New SqlCommand( _
                "SELECT @@Identity", scConnection)
                ' Set database query timeout
                cmCommand.CommandTimeout = 30
                ' Read [fldTransactionID] value into data row
                drRow(clsDbTransaction.FieldNamefldTransactionID) = _
                    cmCommand.ExecuteScalar
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Pass thread abort exception to a caller unchanged
            Throw

        Catch exError As Exception
            ' Pass exception to a caller
            Throw New ApplicationException( _
                "clsDbTransaction.InsertAutoKeys: " & _
                "Error inserting record to table ""Transaction"": " & _
                exError.Message, exError)

        End Try
    End Sub

    ''' <summary>
    ''' Sends the same 25 columns as Insert and takes fldTransactionID from drRow too, so the caller
    ''' must set the key in the row first; the row is only read. Unlike InsertAutoKeys there is no
    ''' follow-up identity query, and unlike Insert there is no per-field null mapping, so absent
    ''' values must come out of the row already as DBNull. Adding a table column means extending the
    ''' column list, the VALUES list and a Parameters.Add call here, in Insert and, unless it is the
    ''' key, in InsertAutoKeys.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(scConnection As SqlConnection, _
        drRow As clsDrTransaction)
        ' Insert record to table [Transaction] using manually defined keys
        Try
            ' Build SQL INSERT query
            Dim strSQL As String = _
                "INSERT INTO [Transaction] " & _
                "([fldTransactionID], [fldProductCode], [fldGradeCode], " & _
                "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
                "[fldTransactionExpiryOffset], [fldTransactionExpiryDate], " & _
                "[fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], " & _
                "[fldOperatorCode], [fldTransactionCarton], [fldProductEAN], " & _
                "[fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], " & _
                "[fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], " & _
                "[fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], " & _
                "[fldTransactionTareWeight], [fldExternalSerial]) " & _
                "VALUES " & _
                "(@fldTransactionID, @fldProductCode, @fldGradeCode, " & _
                "@fldTransactionFresh, @fldPackageCode, @fldTransactionDateTime, " & _
                "@fldTransactionExpiryOffset, @fldTransactionExpiryDate, " & _
                "@fldTransactionPieces, @fldTransactionNetWeight, @fldTransactionExport, " & _
                "@fldOperatorCode, @fldTransactionCarton, @fldProductEAN, " & _
                "@fldTransactionStateID, @fldTransactionSold, @fldTransactionPC, " & _
                "@fldBatchID, @fldTrasnactionMark, @fldTrasnactionNote, " & _
                "@fldTransactionSupplier, @fldTransactionPrice, @fldTransactionCustomer, " & _
                "@fldTransactionTareWeight, @fldExternalSerial)"

            ' Create database command
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                ' Set database query timeout
                cmCommand.CommandTimeout = 30
                ' Add parameter for field [fldTransactionID]
                cmCommand.Parameters.Add( _
                    "@fldTransactionID", SqlDbType.BigInt).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionID)

                ' Add parameter for field [fldProductCode]
                cmCommand.Parameters.Add( _
                    "@fldProductCode", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldProductCode)

                ' Add parameter for field [fldGradeCode]
                cmCommand.Parameters.Add( _
                    "@fldGradeCode", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldGradeCode)

                ' Add parameter for field [fldTransactionFresh]
                cmCommand.Parameters.Add( _
                    "@fldTransactionFresh", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionFresh)

                ' Add parameter for field [fldPackageCode]
                cmCommand.Parameters.Add( _
                    "@fldPackageCode", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldPackageCode)

                ' Add parameter for field [fldTransactionDateTime]
                cmCommand.Parameters.Add( _
                    "@fldTransactionDateTime", SqlDbType.DateTime).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionDateTime)

                ' Add parameter for field [fldTransactionExpiryOffset]
                cmCommand.Parameters.Add( _
                    "@fldTransactionExpiryOffset", SqlDbType.Int).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionExpiryOffset)

                ' Add parameter for field [fldTransactionExpiryDate]
                cmCommand.Parameters.Add( _
                    "@fldTransactionExpiryDate", SqlDbType.DateTime).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionExpiryDate)

                ' Add parameter for field [fldTransactionPieces]
                cmCommand.Parameters.Add( _
                    "@fldTransactionPieces", SqlDbType.Int).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionPieces)

                ' Add parameter for field [fldTransactionNetWeight]
                cmCommand.Parameters.Add( _
                    "@fldTransactionNetWeight", SqlDbType.Money).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionNetWeight)

                ' Add parameter for field [fldTransactionExport]
                cmCommand.Parameters.Add( _
                    "@fldTransactionExport", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionExport)

                ' Add parameter for field [fldOperatorCode]
                cmCommand.Parameters.Add( _
                    "@fldOperatorCode", SqlDbType.SmallInt).Value = _
                    drRow(clsDbTransaction.FieldNamefldOperatorCode)

                ' Add parameter for field [fldTransactionCarton]
                cmCommand.Parameters.Add( _
                    "@fldTransactionCarton", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionCarton)

                ' Add parameter for field [fldProductEAN]
                cmCommand.Parameters.Add( _
                    "@fldProductEAN", SqlDbType.BigInt).Value = _
                    drRow(clsDbTransaction.FieldNamefldProductEAN)

                ' Add parameter for field [fldTransactionStateID]
                cmCommand.Parameters.Add( _
                    "@fldTransactionStateID", SqlDbType.BigInt).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionStateID)

                ' Add parameter for field [fldTransactionSold]
                cmCommand.Parameters.Add( _
                    "@fldTransactionSold", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionSold)

                ' Add parameter for field [fldTransactionPC]
                cmCommand.Parameters.Add( _
                    "@fldTransactionPC", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionPC)

                ' Add parameter for field [fldBatchID]
                cmCommand.Parameters.Add( _
                    "@fldBatchID", SqlDbType.BigInt).Value = _
                    drRow(clsDbTransaction.FieldNamefldBatchID)

                ' Add parameter for field [fldTrasnactionMark]
                cmCommand.Parameters.Add( _
                    "@fldTrasnactionMark", SqlDbType.Bit).Value = _
                    drRow(clsDbTransaction.FieldNamefldTrasnactionMark)

                ' Add parameter for field [fldTrasnactionNote]
                cmCommand.Parameters.Add( _
                    "@fldTrasnactionNote", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldTrasnactionNote)

                ' Add parameter for field [fldTransactionSupplier]
                cmCommand.Parameters.Add( _
                    "@fldTransactionSupplier", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionSupplier)

                ' Add parameter for field [fldTransactionPrice]
                cmCommand.Parameters.Add( _
                    "@fldTransactionPrice", SqlDbType.Money).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionPrice)

                ' Add parameter for field [fldTransactionCustomer]
                cmCommand.Parameters.Add( _
                    "@fldTransactionCustomer", SqlDbType.VarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionCustomer)

                ' Add parameter for field [fldTransactionTareWeight]
                cmCommand.Parameters.Add( _
                    "@fldTransactionTareWeight", SqlDbType.Money).Value = _
                    drRow(clsDbTransaction.FieldNamefldTransactionTareWeight)

                ' Add parameter for field [fldExternalSerial]
                cmCommand.Parameters.Add( _
                    "@fldExternalSerial", SqlDbType.NVarChar).Value = _
                    drRow(clsDbTransaction.FieldNamefldExternalSerial)

                ' Execute query
                cmCommand.ExecuteNonQuery()

            End Using

        Catch exThread As Threading.ThreadAbortException
            ' Pass thread abort exception to a caller unchanged
            Throw

        Catch exError As Exception
            ' Pass exception to a caller
            Throw New ApplicationException( _
                "clsDbTransaction.Insert: " & _
                "Error inserting record to table ""Transaction"": " & _
                exError.Message, exError)

        End Try
    End Sub

End Class
