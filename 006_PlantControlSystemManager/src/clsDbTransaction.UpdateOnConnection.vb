Option Strict On
Option Explicit On

Partial Friend NotInheritable Class clsDbTransaction

#Region " Constants "

    ' Field names

#End Region

#Region " Update Methods "

    ''' <summary>
    ''' Updates a record in the "Transaction" table.
    ''' </summary>
    ''' <param name="scConnection">An open SQL connection.</param>
    ''' <param name="lngfldTransactionID">A value for the column 'fldTransactionID'. Cannot be NULL.</param>
    ''' <param name="strfldProductCode">A value for the column 'fldProductCode'. Cannot be NULL.</param>
    ''' <param name="strfldGradeCode">A value for the column 'fldGradeCode'. Cannot be NULL.</param>
    ''' <param name="blnfldTransactionFresh">A value for the column 'fldTransactionFresh'. Cannot be NULL.</param>
    ''' <param name="strfldPackageCode">A value for the column 'fldPackageCode'. Cannot be NULL.</param>
    ''' <param name="dtfldTransactionDateTime">A value for the column 'fldTransactionDateTime'. Cannot be NULL.</param>
    ''' <param name="intfldTransactionExpiryOffset">A value for the column 'fldTransactionExpiryOffset'. Cannot be NULL.</param>
    ''' <param name="dtfldTransactionExpiryDate">A value for the column 'fldTransactionExpiryDate'. Cannot be NULL.</param>
    ''' <param name="intfldTransactionPieces">A value for the column 'fldTransactionPieces'. Can be NULL.</param>
    ''' <param name="decfldTransactionNetWeight">A value for the column 'fldTransactionNetWeight'. Cannot be NULL.</param>
    ''' <param name="blnfldTransactionExport">A value for the column 'fldTransactionExport'. Cannot be NULL.</param>
    ''' <param name="shtfldOperatorCode">A value for the column 'fldOperatorCode'. Cannot be NULL.</param>
    ''' <param name="blnfldTransactionCarton">A value for the column 'fldTransactionCarton'. Cannot be NULL.</param>
    ''' <param name="lngfldProductEAN">A value for the column 'fldProductEAN'. Can be NULL.</param>
    ''' <param name="lngfldTransactionStateID">A value for the column 'fldTransactionStateID'. Can be NULL.</param>
    ''' <param name="blnfldTransactionSold">A value for the column 'fldTransactionSold'. Can be NULL.</param>
    ''' <param name="strfldTransactionPC">A value for the column 'fldTransactionPC'. Can be NULL.</param>
    ''' <param name="lngfldBatchID">A value for the column 'fldBatchID'. Can be NULL.</param>
    ''' <param name="blnfldTrasnactionMark">A value for the column 'fldTrasnactionMark'. Can be NULL.</param>
    ''' <param name="strfldTrasnactionNote">A value for the column 'fldTrasnactionNote'. Can be NULL.</param>
    ''' <param name="strfldTransactionSupplier">A value for the column 'fldTransactionSupplier'. Can be NULL.</param>
    ''' <param name="decfldTransactionPrice">A value for the column 'fldTransactionPrice'. Can be NULL.</param>
    ''' <param name="strfldTransactionCustomer">A value for the column 'fldTransactionCustomer'. Can be NULL.</param>
    ''' <param name="decfldTransactionTareWeight">A value for the column 'fldTransactionTareWeight'. Can be NULL.</param>
    ''' <param name="strfldExternalSerial">A value for the column 'fldExternalSerial'. Can be NULL.</param>
    ''' <exception cref="System.ApplicationException">Database error.</exception>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldTransactionID As Long, ByVal strfldProductCode As String, ByVal strfldGradeCode As String, ByVal blnfldTransactionFresh As Boolean, ByVal strfldPackageCode As String, ByVal dtfldTransactionDateTime As Date, ByVal intfldTransactionExpiryOffset As Integer, ByVal dtfldTransactionExpiryDate As Date, ByVal intfldTransactionPieces As Nullable(Of Integer), ByVal decfldTransactionNetWeight As Decimal, ByVal blnfldTransactionExport As Boolean, ByVal shtfldOperatorCode As Short, ByVal blnfldTransactionCarton As Boolean, ByVal lngfldProductEAN As Nullable(Of Long), ByVal lngfldTransactionStateID As Nullable(Of Long), ByVal blnfldTransactionSold As Nullable(Of Boolean), ByVal strfldTransactionPC As String, ByVal lngfldBatchID As Nullable(Of Long), ByVal blnfldTrasnactionMark As Nullable(Of Boolean), ByVal strfldTrasnactionNote As String, ByVal strfldTransactionSupplier As String, ByVal decfldTransactionPrice As Nullable(Of Decimal), ByVal strfldTransactionCustomer As String, ByVal decfldTransactionTareWeight As Nullable(Of Decimal), ByVal strfldExternalSerial As String)

        ' Every column except the key is overwritten, so callers must pass the full current
        ' record; a column left out of the arguments cannot be kept as it is. To change only
        ' some columns, use the ParamArray overload.
        Try
            ' This statement text is repeated in the DataRow and transaction overloads; a
            ' column added or renamed here has to be changed in all three, and in the
            ' parameter lists below.
            Dim strSQL As String = "UPDATE [Transaction] " & _
                                   "SET [fldProductCode] = @fldProductCode, [fldGradeCode] = @fldGradeCode, [fldTransactionFresh] = @fldTransactionFresh, [fldPackageCode] = @fldPackageCode, [fldTransactionDateTime] = @fldTransactionDateTime, [fldTransactionExpiryOffset] = @fldTransactionExpiryOffset, [fldTransactionExpiryDate] = @fldTransactionExpiryDate, [fldTransactionPieces] = @fldTransactionPieces, [fldTransactionNetWeight] = @fldTransactionNetWeight, [fldTransactionExport] = @fldTransactionExport, [fldOperatorCode] = @fldOperatorCode, [fldTransactionCarton] = @fldTransactionCarton, [fldProductEAN] = @fldProductEAN, [fldTransactionStateID] = @fldTransactionStateID, [fldTransactionSold] = @fldTransactionSold, [fldTransactionPC] = @fldTransactionPC, [fldBatchID] = @fldBatchID, [fldTrasnactionMark] = @fldTrasnactionMark, [fldTrasnactionNote] = @fldTrasnactionNote, [fldTransactionSupplier] = @fldTransactionSupplier, [fldTransactionPrice] = @fldTransactionPrice, [fldTransactionCustomer] = @fldTransactionCustomer, [fldTransactionTareWeight] = @fldTransactionTareWeight, [fldExternalSerial] = @fldExternalSerial " & _
                                   "WHERE [fldTransactionID] = @fldTransactionID"

            ' This command is given no transaction. If the connection has a pending local
            ' transaction, SqlClient refuses to execute the command, so use the overload that
            ' takes stTransaction in that case.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' The value is in seconds. A statement still waiting after 30 seconds, for
                ' example on a locked row, ends in a timeout error that is wrapped below.
                scCommand.CommandTimeout = 30
                ' The key only appears in the WHERE clause and is never changed by this
                ' statement.
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                ' The strings that cannot be NULL are assigned without a DBNull check. A
                ' Nothing here leaves the parameter without a value, the server reports it as
                ' not supplied, and the update fails with the wrapped error.
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                scCommand.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = blnfldTransactionFresh
                scCommand.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                scCommand.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = dtfldTransactionDateTime
                scCommand.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = intfldTransactionExpiryOffset
                scCommand.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = dtfldTransactionExpiryDate
                ' A SQL NULL needs DBNull.Value. A parameter whose Value is Nothing is treated
                ' as not supplied and makes the statement fail, so each nullable argument is
                ' tested first.
                If (intfldTransactionPieces Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = DBNull.Value
                Else
                    ' A Nullable that has a value is boxed as its underlying Integer, so the
                    ' parameter receives a plain Int.
                    scCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = intfldTransactionPieces
                End If
                ' Money keeps four decimal places, so a weight with more places, for example
                ' 12.34567, is not stored exactly. Values outside the money range fail here.
                scCommand.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = decfldTransactionNetWeight
                scCommand.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = blnfldTransactionExport
                ' SmallInt matches the Short argument, so every operator code that fits the
                ' argument, -32768 to 32767, fits the column.
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scCommand.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = blnfldTransactionCarton
                If (lngfldProductEAN Is Nothing) Then
                    scCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = lngfldProductEAN
                End If
                If (lngfldTransactionStateID Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = lngfldTransactionStateID
                End If
                If (blnfldTransactionSold Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = blnfldTransactionSold
                End If
                ' String arguments use the same Nothing test. An empty string is not Nothing
                ' and is stored as an empty value, not as NULL.
                If (strfldTransactionPC Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC
                End If
                If (lngfldBatchID Is Nothing) Then
                    scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                End If
                If (blnfldTrasnactionMark Is Nothing) Then
                    scCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = blnfldTrasnactionMark
                End If
                If (strfldTrasnactionNote Is Nothing) Then
                    scCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = strfldTrasnactionNote
                End If
                If (strfldTransactionSupplier Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = strfldTransactionSupplier
                End If
                If (decfldTransactionPrice Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = decfldTransactionPrice
                End If
                If (strfldTransactionCustomer Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = strfldTransactionCustomer
                End If
                If (decfldTransactionTareWeight Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = decfldTransactionTareWeight
                End If
                If (strfldExternalSerial Is Nothing) Then
                    ' Only the external serial is sent as NVarChar (Unicode). The other
                    ' strings go as VarChar, so characters outside the server code page may
                    ' not come back as sent.
                    scCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = strfldExternalSerial
                End If
                ' The row count returned is ignored. If no row has this ID, nothing changes
                ' and no error is raised.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Rethrown as it is, so a thread abort is not turned into an ApplicationException.
            Throw

        Catch Ex As Exception
            ' Every other failure, including timeouts and conversion errors, reaches callers
            ' as ApplicationException, with the original kept as InnerException and its
            ' message appended.
            Throw New ApplicationException("clsDbTransaction.Update: Error updating record in table ""Transaction"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the "Transaction" table.
    ''' </summary>
    ''' <param name="scConnection">An open SQL connection.</param>
    ''' <param name="drRow">The DataRow to update.</param>
    ''' <exception cref="System.ApplicationException">Database error.</exception>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbTransaction.clsDrTransaction)

        ' Same statement as the first overload, with the values taken from a row instead of
        ' from separate arguments.
        Try
            Dim strSQL As String = "UPDATE [Transaction] " & _
                                   "SET [fldProductCode] = @fldProductCode, [fldGradeCode] = @fldGradeCode, [fldTransactionFresh] = @fldTransactionFresh, [fldPackageCode] = @fldPackageCode, [fldTransactionDateTime] = @fldTransactionDateTime, [fldTransactionExpiryOffset] = @fldTransactionExpiryOffset, [fldTransactionExpiryDate] = @fldTransactionExpiryDate, [fldTransactionPieces] = @fldTransactionPieces, [fldTransactionNetWeight] = @fldTransactionNetWeight, [fldTransactionExport] = @fldTransactionExport, [fldOperatorCode] = @fldOperatorCode, [fldTransactionCarton] = @fldTransactionCarton, [fldProductEAN] = @fldProductEAN, [fldTransactionStateID] = @fldTransactionStateID, [fldTransactionSold] = @fldTransactionSold, [fldTransactionPC] = @fldTransactionPC, [fldBatchID] = @fldBatchID, [fldTrasnactionMark] = @fldTrasnactionMark, [fldTrasnactionNote] = @fldTrasnactionNote, [fldTransactionSupplier] = @fldTransactionSupplier, [fldTransactionPrice] = @fldTransactionPrice, [fldTransactionCustomer] = @fldTransactionCustomer, [fldTransactionTareWeight] = @fldTransactionTareWeight, [fldExternalSerial] = @fldExternalSerial " & _
                                   "WHERE [fldTransactionID] = @fldTransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Values are passed as the row returns them, with no Nothing test. A
                ' DBNull.Value in the row becomes SQL NULL directly, and a value that cannot
                ' convert to the declared SqlDbType fails when the command runs.
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeCode)
                scCommand.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = drRow(FieldNamefldTransactionFresh)
                scCommand.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPackageCode)
                scCommand.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldTransactionDateTime)
                scCommand.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = drRow(FieldNamefldTransactionExpiryOffset)
                scCommand.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldTransactionExpiryDate)
                ' Unlike the first overload, nullable columns need no branch here, because the
                ' row already holds DBNull.Value for a missing value.
                scCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = drRow(FieldNamefldTransactionPieces)
                scCommand.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = drRow(FieldNamefldTransactionNetWeight)
                scCommand.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = drRow(FieldNamefldTransactionExport)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = drRow(FieldNamefldTransactionCarton)
                scCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = drRow(FieldNamefldProductEAN)
                scCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionStateID)
                scCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = drRow(FieldNamefldTransactionSold)
                scCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = drRow(FieldNamefldTransactionPC)
                scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = drRow(FieldNamefldBatchID)
                scCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = drRow(FieldNamefldTrasnactionMark)
                scCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = drRow(FieldNamefldTrasnactionNote)
                scCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = drRow(FieldNamefldTransactionSupplier)
                scCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = drRow(FieldNamefldTransactionPrice)
                scCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = drRow(FieldNamefldTransactionCustomer)
                scCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = drRow(FieldNamefldTransactionTareWeight)
                scCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = drRow(FieldNamefldExternalSerial)
                ' As above, a missing ID updates nothing and raises no error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Rethrown as it is, so a thread abort is not wrapped.
            Throw

        Catch Ex As Exception
            ' Row lookup errors, such as an unknown column name, are wrapped here in the same
            ' way as database errors.
            Throw New ApplicationException("clsDbTransaction.Update: Error updating record in table ""Transaction"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the "Transaction" table.
    ''' </summary>
    ''' <param name="scConnection">An open SQL connection.</param>
    ''' <param name="lngfldTransactionID">A value for the column 'fldTransactionID'. Cannot be NULL.</param>
    ''' <param name="aspParams">An array of System.Data.SqlClient.SqlParameter objects.</param>
    ''' <exception cref="System.ApplicationException">Database or parameter error.</exception>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal lngfldTransactionID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        Dim strSQL As String
        ' One "[column] = @name" entry per parameter, in the order the caller gave them.
        Dim lstParts As New List(Of String)

        Try
            ' With no parameters the SET list is empty. The statement is then not valid SQL,
            ' and the call ends in the wrapped ApplicationException.
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' The parameter name is used twice in the statement: once as the column and
                ' once as the placeholder. Without a leading '@' the placeholder would be read
                ' as a column name. The exception thrown here is caught below and wrapped
                ' again, so its message gets the method prefix.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The column name is the parameter name with its leading '@' characters
                ' removed. For example, "@fldBatchID" gives "[fldBatchID] = @fldBatchID". The
                ' name has to match a column of the table exactly.
                lstParts.Add("[" & spParam.ParameterName.TrimStart(CChar("@")) & "] = " & spParam.ParameterName)
            Next

            ' The key placeholder is not one of the caller's parameters; it is added
            ' separately below.
            strSQL = "UPDATE [Transaction] SET " & String.Join(", ", lstParts.ToArray) & " " & _
                     "WHERE [fldTransactionID] = @fldTransactionID"

            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Because the key parameter is added here, the caller's array must not hold
                ' another parameter named "@fldTransactionID" or a duplicate name. The server
                ' rejects a parameter declared twice.
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                ' The caller's SqlParameter objects are attached to this command and stay
                ' attached after it is disposed. A SqlParameter can belong to only one
                ' collection, so the same objects cannot be passed to a second call. Their
                ' types and values, including DBNull.Value for NULL, are used exactly as the
                ' caller set them.
                scCommand.Parameters.AddRange(aspParams)
                ' As in the other overloads, a missing ID updates nothing and raises no error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Rethrown as it is, so a thread abort is not wrapped.
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbTransaction.Update: Error updating record in table ""Transaction"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates a record in the "Transaction" table.
    ''' </summary>
    ''' <param name="scConnection">An open SQL connection.</param>
    ''' <param name="stTransaction">A SqlTransaction.</param>
    ''' <param name="lngfldTransactionID">A value for the column 'fldTransactionID'. Cannot be NULL.</param>
    ''' <param name="strfldProductCode">A value for the column 'fldProductCode'. Cannot be NULL.</param>
    ''' <param name="strfldGradeCode">A value for the column 'fldGradeCode'. Cannot be NULL.</param>
    ''' <param name="blnfldTransactionFresh">A value for the column 'fldTransactionFresh'. Cannot be NULL.</param>
    ''' <param name="strfldPackageCode">A value for the column 'fldPackageCode'. Cannot be NULL.</param>
    ''' <param name="dtfldTransactionDateTime">A value for the column 'fldTransactionDateTime'. Cannot be NULL.</param>
    ''' <param name="intfldTransactionExpiryOffset">A value for the column 'fldTransactionExpiryOffset'. Cannot be NULL.</param>
    ''' <param name="dtfldTransactionExpiryDate">A value for the column 'fldTransactionExpiryDate'. Cannot be NULL.</param>
    ''' <param name="intfldTransactionPieces">A value for the column 'fldTransactionPieces'. Can be NULL.</param>
    ''' <param name="decfldTransactionNetWeight">A value for the column 'fldTransactionNetWeight'. Cannot be NULL.</param>
    ''' <param name="blnfldTransactionExport">A value for the column 'fldTransactionExport'. Cannot be NULL.</param>
    ''' <param name="shtfldOperatorCode">A value for the column 'fldOperatorCode'. Cannot be NULL.</param>
    ''' <param name="blnfldTransactionCarton">A value for the column 'fldTransactionCarton'. Cannot be NULL.</param>
    ''' <param name="lngfldProductEAN">A value for the column 'fldProductEAN'. Can be NULL.</param>
    ''' <param name="lngfldTransactionStateID">A value for the column 'fldTransactionStateID'. Can be NULL.</param>
    ''' <param name="blnfldTransactionSold">A value for the column 'fldTransactionSold'. Can be NULL.</param>
    ''' <param name="strfldTransactionPC">A value for the column 'fldTransactionPC'. Can be NULL.</param>
    ''' <param name="lngfldBatchID">A value for the column 'fldBatchID'. Can be NULL.</param>
    ''' <param name="blnfldTrasnactionMark">A value for the column 'fldTrasnactionMark'. Can be NULL.</param>
    ''' <param name="strfldTrasnactionNote">A value for the column 'fldTrasnactionNote'. Can be NULL.</param>
    ''' <param name="strfldTransactionSupplier">A value for the column 'fldTransactionSupplier'. Can be NULL.</param>
    ''' <param name="decfldTransactionPrice">A value for the column 'fldTransactionPrice'. Can be NULL.</param>
    ''' <param name="strfldTransactionCustomer">A value for the column 'fldTransactionCustomer'. Can be NULL.</param>
    ''' <param name="decfldTransactionTareWeight">A value for the column 'fldTransactionTareWeight'. Can be NULL.</param>
    ''' <param name="strfldExternalSerial">A value for the column 'fldExternalSerial'. Can be NULL.</param>
    ''' <exception cref="System.ApplicationException">Database error.</exception>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngfldTransactionID As Long, ByVal strfldProductCode As String, ByVal strfldGradeCode As String, ByVal blnfldTransactionFresh As Boolean, ByVal strfldPackageCode As String, ByVal dtfldTransactionDateTime As Date, ByVal intfldTransactionExpiryOffset As Integer, ByVal dtfldTransactionExpiryDate As Date, ByVal intfldTransactionPieces As Nullable(Of Integer), ByVal decfldTransactionNetWeight As Decimal, ByVal blnfldTransactionExport As Boolean, ByVal shtfldOperatorCode As Short, ByVal blnfldTransactionCarton As Boolean, ByVal lngfldProductEAN As Nullable(Of Long), ByVal lngfldTransactionStateID As Nullable(Of Long), ByVal blnfldTransactionSold As Nullable(Of Boolean), ByVal strfldTransactionPC As String, ByVal lngfldBatchID As Nullable(Of Long), ByVal blnfldTrasnactionMark As Nullable(Of Boolean), ByVal strfldTrasnactionNote As String, ByVal strfldTransactionSupplier As String, ByVal decfldTransactionPrice As Nullable(Of Decimal), ByVal strfldTransactionCustomer As String, ByVal decfldTransactionTareWeight As Nullable(Of Decimal), ByVal strfldExternalSerial As String)

        ' Same statement and parameters as the first overload, but run inside the caller's
        ' transaction.
        Try
            Dim strSQL As String = "UPDATE [Transaction] " & _
                                   "SET [fldProductCode] = @fldProductCode, [fldGradeCode] = @fldGradeCode, [fldTransactionFresh] = @fldTransactionFresh, [fldPackageCode] = @fldPackageCode, [fldTransactionDateTime] = @fldTransactionDateTime, [fldTransactionExpiryOffset] = @fldTransactionExpiryOffset, [fldTransactionExpiryDate] = @fldTransactionExpiryDate, [fldTransactionPieces] = @fldTransactionPieces, [fldTransactionNetWeight] = @fldTransactionNetWeight, [fldTransactionExport] = @fldTransactionExport, [fldOperatorCode] = @fldOperatorCode, [fldTransactionCarton] = @fldTransactionCarton, [fldProductEAN] = @fldProductEAN, [fldTransactionStateID] = @fldTransactionStateID, [fldTransactionSold] = @fldTransactionSold, [fldTransactionPC] = @fldTransactionPC, [fldBatchID] = @fldBatchID, [fldTrasnactionMark] = @fldTrasnactionMark, [fldTrasnactionNote] = @fldTrasnactionNote, [fldTransactionSupplier] = @fldTransactionSupplier, [fldTransactionPrice] = @fldTransactionPrice, [fldTransactionCustomer] = @fldTransactionCustomer, [fldTransactionTareWeight] = @fldTransactionTareWeight, [fldExternalSerial] = @fldExternalSerial " & _
                                   "WHERE [fldTransactionID] = @fldTransactionID"

            ' stTransaction must belong to scConnection and still be pending. This method
            ' neither commits nor rolls back; that stays with the caller.
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                scCommand.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = blnfldTransactionFresh
                scCommand.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                scCommand.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = dtfldTransactionDateTime
                scCommand.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = intfldTransactionExpiryOffset
                scCommand.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = dtfldTransactionExpiryDate
                ' As in the first overload, Nothing has to become DBNull.Value, because a
                ' Nothing parameter value counts as not supplied.
                If (intfldTransactionPieces Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = intfldTransactionPieces
                End If
                scCommand.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = decfldTransactionNetWeight
                scCommand.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = blnfldTransactionExport
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                scCommand.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = blnfldTransactionCarton
                If (lngfldProductEAN Is Nothing) Then
                    scCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = lngfldProductEAN
                End If
                If (lngfldTransactionStateID Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = lngfldTransactionStateID
                End If
                If (blnfldTransactionSold Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = blnfldTransactionSold
                End If
                If (strfldTransactionPC Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC
                End If
                If (lngfldBatchID Is Nothing) Then
                    scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                End If
                If (blnfldTrasnactionMark Is Nothing) Then
                    scCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = blnfldTrasnactionMark
                End If
                If (strfldTrasnactionNote Is Nothing) Then
                    scCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = strfldTrasnactionNote
                End If
                If (strfldTransactionSupplier Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = strfldTransactionSupplier
                End If
                If (decfldTransactionPrice Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = decfldTransactionPrice
                End If
                If (strfldTransactionCustomer Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = strfldTransactionCustomer
                End If
                If (decfldTransactionTareWeight Is Nothing) Then
                    scCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = decfldTransactionTareWeight
                End If
                If (strfldExternalSerial Is Nothing) Then
                    scCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = strfldExternalSerial
                End If
                ' The update becomes permanent only when the caller commits stTransaction. A
                ' missing ID updates nothing and raises no error.
                scCommand.ExecuteNonQuery()
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Rethrown as it is, so a thread abort is not wrapped.
            Throw

        Catch Ex As Exception
            ' After this error the transaction is still the caller's to roll back or commit.
            Throw New ApplicationException("clsDbTransaction.Update: Error updating record in table ""Transaction"": " & Ex.Message, Ex)

        End Try

    End Sub

#End Region

End Class
