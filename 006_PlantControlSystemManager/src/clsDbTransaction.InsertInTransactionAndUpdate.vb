' Writes rows of the SQL Server Transaction table, identified by fldTransactionID. The insert runs
' on a connection and transaction the caller already holds, so it can be committed or rolled back
' with other work. The three Update overloads each open and close their own connection and run
' outside any caller transaction. One takes every column as a typed argument, one copies them from
' a clsDrTransaction row, and one sets only the columns whose parameters the caller passes. Every
' failure except a thread abort is rethrown as an ApplicationException carrying a method-name
' prefix and the original exception as inner exception.
Imports System.Data.SqlTypes
Imports System.Threading
Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals
Imports PlantControlSystemManager.clsDbTableStructure

Partial Friend NotInheritable Class clsDbTransaction
#Region "Table Field Names"
#End Region

#Region "Insert, Update, Delete"
    ''' <summary>
    ''' Inserts one row whose fldTransactionID is taken from the row itself instead of being left to
    ''' the database. The method neither opens nor closes anything. The caller must pass an open
    ''' connection and the transaction begun on it, and must commit or roll back afterwards. ADO.NET
    ''' refuses to run a command on a connection with a pending local transaction unless that
    ''' transaction is assigned to the command.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbTransaction.clsDrTransaction)
        Try
            ' The column list and the VALUES list hold the same 25 names in the same order, and
            ' each placeholder must match a parameter added below character for character,
            ' including the fldTrasnactionMark and fldTrasnactionNote spellings. Adding a column
            ' means touching the column list, the VALUES list and the parameter list together.
            Dim strCommand As String = "INSERT INTO " & _
              "[Transaction] " & _
              "([fldTransactionID], [fldProductCode], [fldGradeCode], " & _
              "[fldTransactionFresh], [fldPackageCode], [fldTransactionDateTime], " & _
              "[fldTransactionExpiryOffset], [fldTransactionExpiryDate], " & _
              "[fldTransactionPieces], [fldTransactionNetWeight], [fldTransactionExport], " & _
              "[fldOperatorCode], [fldTransactionCarton], [fldProductEAN], " & _
              "[fldTransactionStateID], [fldTransactionSold], [fldTransactionPC], " & _
              "[fldBatchID], [fldTrasnactionMark], [fldTrasnactionNote], " & _
              "[fldTransactionSupplier], [fldTransactionPrice], [fldTransactionCustomer], " & _
              "[fldTransactionTareWeight], [fldExternalSerial]) VALUES " & _
              "(@fldTransactionID, @fldProductCode, @fldGradeCode, " & _
              "@fldTransactionFresh, @fldPackageCode, @fldTransactionDateTime, " & _
              "@fldTransactionExpiryOffset, @fldTransactionExpiryDate, " & _
              "@fldTransactionPieces, @fldTransactionNetWeight, @fldTransactionExport, " & _
              "@fldOperatorCode, @fldTransactionCarton, @fldProductEAN, " & _
              "@fldTransactionStateID, @fldTransactionSold, @fldTransactionPC, " & _
              "@fldBatchID, @fldTrasnactionMark, @fldTrasnactionNote, " & _
              "@fldTransactionSupplier, @fldTransactionPrice, @fldTransactionCustomer, " & _
              "@fldTransactionTareWeight, @fldExternalSerial)"

            ' The third argument enlists the command in the caller's transaction, so this insert
            ' is undone if the caller rolls back.
            Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection, stTransaction)
                ' Thirty seconds. If the insert is blocked longer, for example by locks held
                ' elsewhere, a SqlException is raised and wrapped below, and the caller's
                ' transaction stays open for it to handle.
                scCommand.CommandTimeout = 30
                ' Each value is read from the row by its field-name constant and passed without
                ' conversion. A column the row returns as DBNull.Value is written as NULL, and the
                ' SqlDbType set here decides how the server receives the value.
                scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
                scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeCode)
                scCommand.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = drRow(FieldNamefldTransactionFresh)
                scCommand.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPackageCode)
                scCommand.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldTransactionDateTime)
                scCommand.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = drRow(FieldNamefldTransactionExpiryOffset)
                scCommand.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldTransactionExpiryDate)
                scCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = drRow(FieldNamefldTransactionPieces)
                ' Money keeps four decimal places, which bounds the precision of stored weights
                ' and prices.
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
                ' The only Unicode column here. The other text columns are sent as VarChar.
                scCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = drRow(FieldNamefldExternalSerial)
                ' The affected-row count is ignored. Success is simply the absence of an
                ' exception.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort keeps its own type instead of being wrapped as an
            ' ApplicationException by the next Catch.
            Throw
        Catch ex As Exception
            ' The inner exception keeps the original SqlException and stack. Nothing is rolled
            ' back here; the caller's transaction is left for the caller.
            Throw New ApplicationException("clsDbTransaction.Insert: " & "Error inserting record to table " & """Transaction"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every column except the key for the row whose fldTransactionID matches. It runs on
    ''' its own connection in autocommit, so it is not part of any transaction passed to
    ''' InsertManualKeys. If a caller's open transaction holds locks on the same row, this call can
    ''' wait until the timeout. Non-nullable value arguments always send a value. Nullable arguments
    ''' and the PC, note, supplier, customer and external-serial strings send NULL when they are
    ''' Nothing. If no row has the given ID, nothing changes and no error is raised.
    ''' </summary>
    Friend Shared Sub Update(ByVal lngfldTransactionID As Int64, _
      ByVal strfldProductCode As String, _
      ByVal strfldGradeCode As String, _
      ByVal blnfldTransactionFresh As Boolean, _
      ByVal strfldPackageCode As String, _
      ByVal dtfldTransactionDateTime As DateTime, _
      ByVal intfldTransactionExpiryOffset As Int32, _
      ByVal dtfldTransactionExpiryDate As DateTime, _
      ByVal intfldTransactionPieces As Nullable(Of Int32), _
      ByVal decfldTransactionNetWeight As Decimal, _
      ByVal blnfldTransactionExport As Boolean, _
      ByVal shtfldOperatorCode As Int16, _
      ByVal blnfldTransactionCarton As Boolean, _
      ByVal lngfldProductEAN As Nullable(Of Int64), _
      ByVal lngfldTransactionStateID As Nullable(Of Int64), _
      ByVal blnfldTransactionSold As Nullable(Of Boolean), _
      ByVal strfldTransactionPC As String, _
      ByVal lngfldBatchID As Nullable(Of Int64), _
      ByVal blnfldTrasnactionMark As Nullable(Of Boolean), _
      ByVal strfldTrasnactionNote As String, _
      ByVal strfldTransactionSupplier As String, _
      ByVal decfldTransactionPrice As Nullable(Of Decimal), _
      ByVal strfldTransactionCustomer As String, _
      ByVal decfldTransactionTareWeight As Nullable(Of Decimal), _
      ByVal strfldExternalSerial As String)
        Try
            ' The SET list names 24 columns. fldTransactionID appears only in the WHERE clause, so
            ' the key cannot be changed through this method. This text must stay identical to the
            ' row-based overload below.
            Dim strCommand As String = "UPDATE " & _
              "[Transaction] " & _
              "SET [fldProductCode] = @fldProductCode, " & _
              "[fldGradeCode] = @fldGradeCode, " & _
              "[fldTransactionFresh] = @fldTransactionFresh, " & _
              "[fldPackageCode] = @fldPackageCode, " & _
              "[fldTransactionDateTime] = @fldTransactionDateTime, " & _
              "[fldTransactionExpiryOffset] = @fldTransactionExpiryOffset, " & _
              "[fldTransactionExpiryDate] = @fldTransactionExpiryDate, " & _
              "[fldTransactionPieces] = @fldTransactionPieces, " & _
              "[fldTransactionNetWeight] = @fldTransactionNetWeight, " & _
              "[fldTransactionExport] = @fldTransactionExport, " & _
              "[fldOperatorCode] = @fldOperatorCode, " & _
              "[fldTransactionCarton] = @fldTransactionCarton, " & _
              "[fldProductEAN] = @fldProductEAN, " & _
              "[fldTransactionStateID] = @fldTransactionStateID, " & _
              "[fldTransactionSold] = @fldTransactionSold, " & _
              "[fldTransactionPC] = @fldTransactionPC, " & _
              "[fldBatchID] = @fldBatchID, " & _
              "[fldTrasnactionMark] = @fldTrasnactionMark, " & _
              "[fldTrasnactionNote] = @fldTrasnactionNote, " & _
              "[fldTransactionSupplier] = @fldTransactionSupplier, " & _
              "[fldTransactionPrice] = @fldTransactionPrice, " & _
              "[fldTransactionCustomer] = @fldTransactionCustomer, " & _
              "[fldTransactionTareWeight] = @fldTransactionTareWeight, " & _
        "[fldExternalSerial] = @fldExternalSerial " & _
            "WHERE [fldTransactionID] = @fldTransactionID"

            ' A new connection per call. The Using block disposes it even when the command throws.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = strfldProductCode
                    scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = strfldGradeCode
                    scCommand.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = blnfldTransactionFresh
                    scCommand.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = strfldPackageCode
                    ' SqlDbType.DateTime cannot hold dates before 1753. An unset DateTime
                    ' argument, which is year 1, therefore fails at execution with an overflow
                    ' that is wrapped below.
                    scCommand.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = dtfldTransactionDateTime
                    scCommand.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = intfldTransactionExpiryOffset
                    scCommand.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = dtfldTransactionExpiryDate
                    'Set a nullable integer field.
                    If intfldTransactionPieces Is Nothing Then
                        ' A Nullable without a value compares as Nothing here. DBNull.Value is
                        ' required because ADO.NET treats a parameter whose Value is Nothing as
                        ' not supplied rather than as NULL.
                        scCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = DBNull.Value
                    Else
                        ' With a value, the boxed Int32 is sent. For example, 12 pieces becomes 12
                        ' in fldTransactionPieces.
                        scCommand.Parameters.Add("@fldTransactionPieces", SqlDbType.Int).Value = intfldTransactionPieces
                    End If
                    ' Sent as Money, so only four decimal places reach the table.
                    scCommand.Parameters.Add("@fldTransactionNetWeight", SqlDbType.Money).Value = decfldTransactionNetWeight
                    scCommand.Parameters.Add("@fldTransactionExport", SqlDbType.Bit).Value = blnfldTransactionExport
                    ' SmallInt matches Int16, so operator codes range from -32768 to 32767.
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                    scCommand.Parameters.Add("@fldTransactionCarton", SqlDbType.Bit).Value = blnfldTransactionCarton
                    'Set a nullable long field.
                    If lngfldProductEAN Is Nothing Then
                        ' Same Nothing-to-DBNull rule as the pieces count. fldProductEAN becomes
                        ' NULL rather than 0.
                        scCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldProductEAN", SqlDbType.BigInt).Value = lngfldProductEAN
                    End If
                    'Set a nullable long field.
                    If lngfldTransactionStateID Is Nothing Then
                        scCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldTransactionStateID", SqlDbType.BigInt).Value = lngfldTransactionStateID
                    End If
                    'Set a nullable boolean field.
                    If blnfldTransactionSold Is Nothing Then
                        scCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldTransactionSold", SqlDbType.Bit).Value = blnfldTransactionSold
                    End If
                    ' Only Nothing becomes NULL. An empty string is sent as an empty string, so
                    ' the column then holds '' rather than NULL.
                    If strfldTransactionPC Is Nothing Then
                        scCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldTransactionPC", SqlDbType.VarChar).Value = strfldTransactionPC
                    End If
                    'Set a nullable long field.
                    If lngfldBatchID Is Nothing Then
                        scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        ' A BatchID of 0 is a value and is written as 0. Only a Nullable without a
                        ' value clears the column.
                        scCommand.Parameters.Add("@fldBatchID", SqlDbType.BigInt).Value = lngfldBatchID
                    End If
                    'Set a nullable boolean field.
                    If blnfldTrasnactionMark Is Nothing Then
                        scCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldTrasnactionMark", SqlDbType.Bit).Value = blnfldTrasnactionMark
                    End If
                    If strfldTrasnactionNote Is Nothing Then
                        scCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldTrasnactionNote", SqlDbType.VarChar).Value = strfldTrasnactionNote
                    End If
                    If strfldTransactionSupplier Is Nothing Then
                        scCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldTransactionSupplier", SqlDbType.VarChar).Value = strfldTransactionSupplier
                    End If
                    'Set a nullable decimal field.
                    If decfldTransactionPrice Is Nothing Then
                        scCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = DBNull.Value
                    Else
                        ' A price with a value goes out as Money. Without a value the column is
                        ' set to NULL, not to 0.
                        scCommand.Parameters.Add("@fldTransactionPrice", SqlDbType.Money).Value = decfldTransactionPrice
                    End If
                    If strfldTransactionCustomer Is Nothing Then
                        scCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldTransactionCustomer", SqlDbType.VarChar).Value = strfldTransactionCustomer
                    End If
                    'Set a nullable decimal field.
                    If decfldTransactionTareWeight Is Nothing Then
                        scCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldTransactionTareWeight", SqlDbType.Money).Value = decfldTransactionTareWeight
                    End If
                    If strfldExternalSerial Is Nothing Then
                        ' Unicode text, matching the NVarChar type used for this column in the
                        ' insert.
                        scCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = strfldExternalSerial
                    End If

                    ' The returned count is ignored. An ID that matches no row and an ID that
                    ' matches one look the same to the caller.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Returns the connection before the Using block ends. If an exception skips this
                ' line, disposal closes it.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in the insert.
            Throw
        Catch ex As Exception
            ' Message and inner exception follow the same pattern as the insert, with an Update
            ' prefix.
            Throw New ApplicationException("clsDbTransaction.Update: " & _
              "Error updating record in table """ & _
              "Transaction" & """: " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same statement as the typed overload, but values come straight from the row with no
    ''' Nothing-to-DBNull conversion. A column meant to become NULL must therefore come back from
    ''' the row as DBNull.Value. The row's fldTransactionID selects the row to change.
    ''' </summary>
    Friend Shared Sub Update(ByVal drRow As clsDrTransaction)
        Try
            ' Kept textually identical to the typed overload. A column added to one SET list needs
            ' the same change in the other and in both parameter lists.
            Dim strCommand As String = "UPDATE " & _
              "[Transaction] " & _
              "SET [fldProductCode] = @fldProductCode, " & _
              "[fldGradeCode] = @fldGradeCode, " & _
              "[fldTransactionFresh] = @fldTransactionFresh, " & _
              "[fldPackageCode] = @fldPackageCode, " & _
              "[fldTransactionDateTime] = @fldTransactionDateTime, " & _
              "[fldTransactionExpiryOffset] = @fldTransactionExpiryOffset, " & _
              "[fldTransactionExpiryDate] = @fldTransactionExpiryDate, " & _
              "[fldTransactionPieces] = @fldTransactionPieces, " & _
              "[fldTransactionNetWeight] = @fldTransactionNetWeight, " & _
              "[fldTransactionExport] = @fldTransactionExport, " & _
              "[fldOperatorCode] = @fldOperatorCode, " & _
              "[fldTransactionCarton] = @fldTransactionCarton, " & _
              "[fldProductEAN] = @fldProductEAN, " & _
              "[fldTransactionStateID] = @fldTransactionStateID, " & _
              "[fldTransactionSold] = @fldTransactionSold, " & _
              "[fldTransactionPC] = @fldTransactionPC, " & _
              "[fldBatchID] = @fldBatchID, " & _
              "[fldTrasnactionMark] = @fldTrasnactionMark, " & _
              "[fldTrasnactionNote] = @fldTrasnactionNote, " & _
              "[fldTransactionSupplier] = @fldTransactionSupplier, " & _
              "[fldTransactionPrice] = @fldTransactionPrice, " & _
              "[fldTransactionCustomer] = @fldTransactionCustomer, " & _
              "[fldTransactionTareWeight] = @fldTransactionTareWeight, " & _
        "[fldExternalSerial] = @fldExternalSerial " & _
            "WHERE [fldTransactionID] = @fldTransactionID"

            ' Its own connection, so any changes the caller has pending in a transaction are not
            ' part of this update.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' The key is read from the same row it updates. It is used only in the WHERE
                    ' clause, never in SET.
                    scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = drRow(FieldNamefldTransactionID)
                    scCommand.Parameters.Add("@fldProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProductCode)
                    scCommand.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow(FieldNamefldGradeCode)
                    scCommand.Parameters.Add("@fldTransactionFresh", SqlDbType.Bit).Value = drRow(FieldNamefldTransactionFresh)
                    scCommand.Parameters.Add("@fldPackageCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPackageCode)
                    scCommand.Parameters.Add("@fldTransactionDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldTransactionDateTime)
                    scCommand.Parameters.Add("@fldTransactionExpiryOffset", SqlDbType.Int).Value = drRow(FieldNamefldTransactionExpiryOffset)
                    scCommand.Parameters.Add("@fldTransactionExpiryDate", SqlDbType.DateTime).Value = drRow(FieldNamefldTransactionExpiryDate)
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
                    ' Unicode parameter for the external serial, as in the other two statements
                    ' that write it.
                    scCommand.Parameters.Add("@fldExternalSerial", SqlDbType.NVarChar).Value = drRow(FieldNamefldExternalSerial)

                    ' No check that a row matched. A row whose ID is not in the table changes
                    ' nothing and raises nothing.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Closed explicitly on success. The Using block covers the failure path.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As Exception
            ' Same message as the typed overload, so callers cannot tell the two overloads apart
            ' from the text alone.
            Throw New ApplicationException("clsDbTransaction.Update: " & _
              "Error updating record in table """ & _
              "Transaction" & """: " & ex.Message, ex)
        End Try
    End Sub

    Friend Shared Sub Update(ByVal lngfldTransactionID As Int64, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strCommand As String
        ' Collects one "[column] = @parameter" fragment per passed parameter, in the order given.
        Dim lstUpdates As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' Rejects a name without '@' before any SQL is built. Because this throw is inside
                ' the Try, the generic Catch wraps it, so the caller sees the Update prefix
                ' followed by this message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The bracketed column name and the placeholder come from the same parameter name,
                ' so the name must match a real column exactly.
                lstUpdates.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters passed, the SET list is empty. The statement then fails on the
            ' server and the SqlException is wrapped below.
            strCommand = "UPDATE " & _
              "[Transaction] " & _
              "SET " & String.Join(", ", lstUpdates.ToArray) & " " & _
              "WHERE [fldTransactionID] = @fldTransactionID"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using scCommand As New SqlClient.SqlCommand(strCommand, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Added separately from the caller's parameters. Passing @fldTransactionID in
                    ' the array as well would make it a SET target and supply the same name twice.
                    scCommand.Parameters.Add("@fldTransactionID", SqlDbType.BigInt).Value = lngfldTransactionID

                    ' The caller's SqlParameter objects themselves are added. A parameter can
                    ' belong to only one parameter collection at a time, so these objects are tied
                    ' to this command after the call.
                    scCommand.Parameters.AddRange(aspParams)

                    ' The affected-row count is ignored here too. An unknown ID leaves the table
                    ' unchanged without error.
                    scCommand.ExecuteNonQuery()
                End Using
                ' Explicit close on success, as in the other overloads.
                scConnection.Close()
            End Using

        Catch exThreadAbort As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped.
            Throw
        Catch ex As Exception
            ' Also wraps the missing-'@' exception raised above, so that message appears after
            ' this prefix.
            Throw New ApplicationException("clsDbTransaction.Update: " & _
              "Error updating record in table """ & _
              "Transaction" & """: " & ex.Message, ex)
        End Try
    End Sub
#End Region

End Class
