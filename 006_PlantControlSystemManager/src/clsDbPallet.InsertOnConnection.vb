Partial Friend NotInheritable Class clsDbPallet

    ' Define Field Name for each Field in the selected Database Table.

#Region "Database Methods"

    ''' <summary>
    ''' Insert a record into the table "Pallet" where the primary key values are generated automatically.
    ''' </summary>
    ''' <returns>The primary key value for the new recordset.</returns>
    ''' <param name="scConnection">A valid SqlConnection.</param>
    ''' <param name="decfldPalletQuantity">Required value.</param>
    ''' <param name="decfldPalletWeight">Required value.</param>
    ''' <param name="blnfldPalletState">Required value.</param>
    ''' <param name="dtfldPalletDateTime">Required value.</param>
    ''' <param name="shtfldOperatorCode">Required value.</param>
    ''' <param name="strfldPalletProductCode">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="strfldPalletBatchNo">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="dtfldPalletUsedBy">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="strfldPalletBayCode">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="lngfldPalletLocationID">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="strfldPalletNote">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="blnfldPalletCompleted">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="strfldPalletProductDescription">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="intPalletTotalQty">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="decPalletTotalWgt">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="guidBrandID">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="blnPalletIsStocktake">Optional value - set to Nothing to NULL value.</param>
    Friend Shared Function Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal decfldPalletQuantity As Decimal, _
     ByVal decfldPalletWeight As Decimal, _
     ByVal blnfldPalletState As Boolean, _
     ByVal dtfldPalletDateTime As DateTime, _
     ByVal shtfldOperatorCode As Short, _
     ByVal strfldPalletProductCode As String, _
     ByVal strfldPalletBatchNo As String, _
     ByVal dtfldPalletUsedBy As Nullable(Of DateTime), _
     ByVal strfldPalletBayCode As String, _
     ByVal lngfldPalletLocationID As Nullable(Of Long), _
     ByVal strfldPalletNote As String, _
     ByVal blnfldPalletCompleted As Nullable(Of Boolean), _
     ByVal strfldPalletProductDescription As String, _
     ByVal intPalletTotalQty As Nullable(Of Integer), _
     ByVal decPalletTotalWgt As Nullable(Of Decimal), _
     ByVal guidBrandID As Nullable(Of Guid), _
     ByVal blnPalletIsStocktake As Nullable(Of Boolean)) As Long

        ' Two commands run in turn on the caller's connection, which must already be open. No
        ' transaction surrounds them, so if reading the key fails, the pallet row stays inserted.
        ' The ThreadAbortException handler has to stay ahead of the general one, or an abort would
        ' be wrapped as an ApplicationException instead of passing up unchanged.
        Try
            ' Every named placeholder here needs a matching Parameters.Add below. SqlClient binds
            ' parameters by name, so the order of the Add calls does not matter, but a missing or
            ' misspelt name fails at execute.
            Dim strSql As String = "INSERT INTO [Pallet] ([fldPalletQuantity], [fldPalletWeight], " & _
             "[fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], " & _
             "[fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], " & _
             "[fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], " & _
             "[PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletQuantity, @fldPalletWeight, " & _
             "@fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, " & _
             "@fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, " & _
             "@fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, " & _
             "@PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"

            ' Setup Insert Command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                ' The timeout is thirty seconds per command. An insert that is blocked past this
                ' limit raises a timeout SqlException, which the catch below wraps.
                scCommand.CommandTimeout = 30
                ' Money keeps four decimal places and holds up to about plus or minus 922
                ' trillion. A weight of 12.5 is stored as 12.5000. A Decimal outside that range
                ' fails when the command runs and comes back wrapped in ApplicationException.
                scCommand.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = decfldPalletQuantity
                scCommand.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = decfldPalletWeight
                scCommand.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = blnfldPalletState
                ' SQL datetime starts in the year 1753 and keeps time to about 3 ms.
                ' DateTime.MinValue, or any unset DateTime, fails at execute. A time of
                ' 10:00:00.001 is stored as 10:00:00.000.
                scCommand.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = dtfldPalletDateTime
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' Only Nothing becomes NULL. An empty string is stored as an empty string, so a
                ' caller who wants NULL must pass Nothing. VarChar is sent with no size set, so
                ' the length is taken from the value itself.
                If strfldPalletProductCode Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = strfldPalletProductCode
                End If
                If strfldPalletBatchNo Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = strfldPalletBatchNo
                End If
                ' For a Nullable, Is Nothing and Not HasValue both mean there is no value. Either
                ' way the column is written as NULL, and otherwise the held value is sent.
                If dtfldPalletUsedBy Is Nothing OrElse Not dtfldPalletUsedBy.HasValue Then
                    scCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = dtfldPalletUsedBy
                End If
                If strfldPalletBayCode Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = strfldPalletBayCode
                End If
                If lngfldPalletLocationID Is Nothing OrElse Not lngfldPalletLocationID.HasValue Then
                    scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
                End If
                If strfldPalletNote Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = strfldPalletNote
                End If
                If blnfldPalletCompleted Is Nothing OrElse Not blnfldPalletCompleted.HasValue Then
                    scCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = blnfldPalletCompleted
                End If
                If strfldPalletProductDescription Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = strfldPalletProductDescription
                End If
                If intPalletTotalQty Is Nothing OrElse Not intPalletTotalQty.HasValue Then
                    scCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = intPalletTotalQty
                End If
                If decPalletTotalWgt Is Nothing OrElse Not decPalletTotalWgt.HasValue Then
                    ' Decimal is sent with no precision or scale set, so both come from the value
                    ' itself. For example, 1234.5 goes across with precision 5 and scale 1, and
                    ' the column's own scale then applies when the row is stored.
                    scCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = decPalletTotalWgt
                End If
                If guidBrandID Is Nothing OrElse Not guidBrandID.HasValue Then
                    scCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = guidBrandID
                End If
                If blnPalletIsStocktake Is Nothing OrElse Not blnPalletIsStocktake.HasValue Then
                    scCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = blnPalletIsStocktake
                End If
                scCommand.ExecuteNonQuery()
            End Using

            ' Read newly assigned identity value
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' @@Identity is kept per session, so this read has to run on the same open
                ' connection and straight after the insert. It reports the last identity value the
                ' session made in any table, and an identity made by a trigger on this insert
                ' counts too.
                scCommand.CommandTimeout = 30
                ' @@Identity comes back as a numeric(38,0) value, which CType narrows to Long. If
                ' the session has made no identity value the result is DBNull and the cast throws.
                ' The caller then gets an ApplicationException even though the row above was
                ' already inserted, because the two commands share no transaction.
                Return CType(scCommand.ExecuteScalar(), Long)
            End Using


        Catch excError As Threading.ThreadAbortException
            ' This is an exception which is automatically generated by .NET whenever a thread
            ' is aborted by calling Thread.Abort - it is not really an error.  It will be continually
            ' re-thrown on exit from any Finally block until the application exits - therefore
            ' do not treat it as a real error!
            ' We do not need to do anything in this case - reflecting the exception up the call
            ' stack will automatically terminate this thread.
            Throw

        Catch excError As Exception
            ' A genuine error has occured - reflect back up the call stack, attaching the current
            ' error to the inner error.
            Throw New ApplicationException("clsDbPallet.Insert: Error inserting record to table ""Pallet"": " & excError.Message, excError)

        End Try

    End Function


    ''' <summary>
    ''' Insert a record into the table "Pallet" where the Primary Key values are manually supplied.
    ''' </summary>
    ''' <param name="scConnection">A valid Connection.</param>
    ''' <param name="lngfldPalletID">Required primary key value.</param>
    ''' <param name="decfldPalletQuantity">Required value.</param>
    ''' <param name="decfldPalletWeight">Required value.</param>
    ''' <param name="blnfldPalletState">Required value.</param>
    ''' <param name="dtfldPalletDateTime">Required value.</param>
    ''' <param name="shtfldOperatorCode">Required value.</param>
    ''' <param name="strfldPalletProductCode">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="strfldPalletBatchNo">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="dtfldPalletUsedBy">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="strfldPalletBayCode">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="lngfldPalletLocationID">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="strfldPalletNote">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="blnfldPalletCompleted">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="strfldPalletProductDescription">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="intPalletTotalQty">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="decPalletTotalWgt">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="guidBrandID">Optional value - set to Nothing to NULL value.</param>
    ''' <param name="blnPalletIsStocktake">Optional value - set to Nothing to NULL value.</param>
    Friend Shared Sub Insert( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal lngfldPalletID As Long, _
     ByVal decfldPalletQuantity As Decimal, _
     ByVal decfldPalletWeight As Decimal, _
     ByVal blnfldPalletState As Boolean, _
     ByVal dtfldPalletDateTime As DateTime, _
     ByVal shtfldOperatorCode As Short, _
     ByVal strfldPalletProductCode As String, _
     ByVal strfldPalletBatchNo As String, _
     ByVal dtfldPalletUsedBy As Nullable(Of DateTime), _
     ByVal strfldPalletBayCode As String, _
     ByVal lngfldPalletLocationID As Nullable(Of Long), _
     ByVal strfldPalletNote As String, _
     ByVal blnfldPalletCompleted As Nullable(Of Boolean), _
     ByVal strfldPalletProductDescription As String, _
     ByVal intPalletTotalQty As Nullable(Of Integer), _
     ByVal decPalletTotalWgt As Nullable(Of Decimal), _
     ByVal guidBrandID As Nullable(Of Guid), _
     ByVal blnPalletIsStocktake As Nullable(Of Boolean))

        ' This works like the auto-key Insert, except that the caller supplies fldPalletID and
        ' nothing is read back afterwards. A key the table rejects fails at execute and is wrapped
        ' in ApplicationException like any other error.
        Try
            Dim strSql As String = "INSERT INTO [Pallet] ([fldPalletID], [fldPalletQuantity], [fldPalletWeight], " & _
             "[fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], " & _
             "[fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], " & _
             "[fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], " & _
             "[PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletID, @fldPalletQuantity, @fldPalletWeight, " & _
             "@fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, " & _
             "@fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, " & _
             "@fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, " & _
             "@PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"

            ' Setup Insert Command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' BigInt matches the Long key type. The same type is used for fldPalletLocationID,
                ' so both accept the full Long range.
                scCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = lngfldPalletID
                scCommand.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = decfldPalletQuantity
                scCommand.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = decfldPalletWeight
                scCommand.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = blnfldPalletState
                scCommand.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = dtfldPalletDateTime
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                If strfldPalletProductCode Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = strfldPalletProductCode
                End If
                If strfldPalletBatchNo Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = strfldPalletBatchNo
                End If
                If dtfldPalletUsedBy Is Nothing OrElse Not dtfldPalletUsedBy.HasValue Then
                    scCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = dtfldPalletUsedBy
                End If
                If strfldPalletBayCode Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = strfldPalletBayCode
                End If
                If lngfldPalletLocationID Is Nothing OrElse Not lngfldPalletLocationID.HasValue Then
                    scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = lngfldPalletLocationID
                End If
                If strfldPalletNote Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = strfldPalletNote
                End If
                If blnfldPalletCompleted Is Nothing OrElse Not blnfldPalletCompleted.HasValue Then
                    scCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = blnfldPalletCompleted
                End If
                If strfldPalletProductDescription Is Nothing Then
                    scCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = strfldPalletProductDescription
                End If
                If intPalletTotalQty Is Nothing OrElse Not intPalletTotalQty.HasValue Then
                    scCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = intPalletTotalQty
                End If
                If decPalletTotalWgt Is Nothing OrElse Not decPalletTotalWgt.HasValue Then
                    scCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = decPalletTotalWgt
                End If
                If guidBrandID Is Nothing OrElse Not guidBrandID.HasValue Then
                    scCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = guidBrandID
                End If
                If blnPalletIsStocktake Is Nothing OrElse Not blnPalletIsStocktake.HasValue Then
                    scCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = blnPalletIsStocktake
                End If
                scCommand.ExecuteNonQuery()
            End Using

        Catch excError As Threading.ThreadAbortException
            ' This is an exception which is automatically generated by .NET whenever a thread
            ' is aborted by calling Thread.Abort - it is not really an error.  It will be continually
            ' re-thrown on exit from any Finally block until the application exits - therefore
            ' do not treat it as a real error!
            ' We do not need to do anything in this case - reflecting the exception up the call
            ' stack will automatically terminate this thread.
            Throw

        Catch excError As Exception
            ' A genuine error has occured - reflect back up the call stack, attaching the current
            ' error to the inner error.
            Throw New ApplicationException("clsDbPallet.Insert: Error inserting record to table ""Pallet"": " & excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Insert a record into the table "Pallet" using the values supplied in "drRow", where the primary key values are 
    ''' generated automatically.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection.</param>
    ''' <param name="drRow">A DataRow containing data to be Inserted.</param>
    Friend Shared Sub InsertAutoKeys( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal drRow As clsDbPallet.clsDrPallet)


        ' Every value is taken straight from drRow with no Nothing checks. A DBNull in the row
        ' goes to the table as NULL, and any other value must convert to its declared SqlDbType
        ' when the command runs. fldPalletID is neither read nor sent here, since the table
        ' supplies it.
        Try
            Dim strSql As String = "INSERT INTO [Pallet] ([fldPalletQuantity], [fldPalletWeight], " & _
             "[fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], " & _
             "[fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], " & _
             "[fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], " & _
             "[PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletQuantity, @fldPalletWeight, " & _
             "@fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, " & _
             "@fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, " & _
             "@fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, " & _
             "@PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"

            ' Setup Insert Command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' These lookups use the field-name constants. A row without one of these columns
                ' throws ArgumentException here, before anything is sent to the server.
                scCommand.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = drRow(FieldNamefldPalletQuantity)
                scCommand.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = drRow(FieldNamefldPalletWeight)
                scCommand.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = drRow(FieldNamefldPalletState)
                scCommand.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletDateTime)
                ' SmallInt holds -32768 to 32767. The Short parameter in Insert cannot go beyond
                ' that, but here the row value is not checked, so a larger number in the row fails
                ' when the command runs.
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductCode)
                scCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBatchNo)
                scCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletUsedBy)
                scCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBayCode)
                scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
                scCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletNote)
                scCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = drRow(FieldNamefldPalletCompleted)
                scCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductDescription)
                scCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = drRow(FieldNamePalletTotalQty)
                scCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = drRow(FieldNamePalletTotalWgt)
                scCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameBrandID)
                scCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = drRow(FieldNamePalletIsStocktake)

                scCommand.ExecuteNonQuery()
            End Using

            ' Read newly assigned identity value
            Using scCommand As New SqlClient.SqlCommand("SELECT @@Identity", scConnection)
                ' Like the read in Insert, this has to share the connection with the insert just
                ' above and follow it directly, or @@Identity reports another value.
                scCommand.CommandTimeout = 30
                ' The new key is written back into the row, so the caller reads it from drRow
                ' after the call instead of from a return value. It is stored exactly as the
                ' scalar query returns it. As in Insert, a DBNull result here leaves the inserted
                ' row in the table while the call still fails.
                drRow(FieldNamefldPalletID) = scCommand.ExecuteScalar()
            End Using


        Catch excError As Threading.ThreadAbortException
            ' This is an exception which is automatically generated by .NET whenever a thread
            ' is aborted by calling Thread.Abort - it is not really an error.  It will be continually
            ' re-thrown on exit from any Finally block until the application exits - therefore
            ' do not treat it as a real error.
            ' We do not need to do anything in this case - reflecting the exception up the call
            ' stack will automatically terminate this thread.
            Throw

        Catch excError As Exception
            ' A genuine error has occured - reflect back up the call stack, attaching the current
            ' error to the inner error.
            Throw New ApplicationException("clsDbPallet.InsertAutoKeys: Error inserting record to table ""Pallet"": " & excError.Message, excError)

        End Try

    End Sub


    ''' <summary>
    ''' Insert a record into the table "Pallet" using the values supplied in "drRow", where the primary key values are 
    ''' supplied manually by the user.
    ''' </summary>
    ''' <param name="scConnection">A valid SqlConnection.</param>
    ''' <param name="drRow">A DataRow containing data to be Inserted.</param>
    Friend Shared Sub InsertManualKeys( _
     ByVal scConnection As SqlClient.SqlConnection, _
     ByVal drRow As clsDbPallet.clsDrPallet)

        ' fldPalletID is sent from the row as well, so the row must already hold its key before
        ' the call. If the table rejects that key, for example as a duplicate, the SqlException
        ' comes back wrapped in ApplicationException and nothing is written.
        Try
            Dim strSql As String = "INSERT INTO [Pallet] ([fldPalletID], [fldPalletQuantity], [fldPalletWeight], " & _
             "[fldPalletState], [fldPalletDateTime], [fldOperatorCode], [fldPalletProductCode], " & _
             "[fldPalletBatchNo], [fldPalletUsedBy], [fldPalletBayCode], [fldPalletLocationID], " & _
             "[fldPalletNote], [fldPalletCompleted], [fldPalletProductDescription], " & _
             "[PalletTotalQty], [PalletTotalWgt], [BrandID], [PalletIsStocktake]) VALUES (@fldPalletID, @fldPalletQuantity, @fldPalletWeight, " & _
             "@fldPalletState, @fldPalletDateTime, @fldOperatorCode, @fldPalletProductCode, " & _
             "@fldPalletBatchNo, @fldPalletUsedBy, @fldPalletBayCode, @fldPalletLocationID, " & _
             "@fldPalletNote, @fldPalletCompleted, @fldPalletProductDescription, " & _
             "@PalletTotalQty, @PalletTotalWgt, @BrandID, @PalletIsStocktake)"

            ' Setup Insert Command
            Using scCommand As New SqlClient.SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.Add("@fldPalletID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletID)
                scCommand.Parameters.Add("@fldPalletQuantity", SqlDbType.Money).Value = drRow(FieldNamefldPalletQuantity)
                scCommand.Parameters.Add("@fldPalletWeight", SqlDbType.Money).Value = drRow(FieldNamefldPalletWeight)
                scCommand.Parameters.Add("@fldPalletState", SqlDbType.Bit).Value = drRow(FieldNamefldPalletState)
                scCommand.Parameters.Add("@fldPalletDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletDateTime)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldPalletProductCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductCode)
                scCommand.Parameters.Add("@fldPalletBatchNo", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBatchNo)
                scCommand.Parameters.Add("@fldPalletUsedBy", SqlDbType.DateTime).Value = drRow(FieldNamefldPalletUsedBy)
                scCommand.Parameters.Add("@fldPalletBayCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletBayCode)
                scCommand.Parameters.Add("@fldPalletLocationID", SqlDbType.BigInt).Value = drRow(FieldNamefldPalletLocationID)
                scCommand.Parameters.Add("@fldPalletNote", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletNote)
                scCommand.Parameters.Add("@fldPalletCompleted", SqlDbType.Bit).Value = drRow(FieldNamefldPalletCompleted)
                scCommand.Parameters.Add("@fldPalletProductDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldPalletProductDescription)
                scCommand.Parameters.Add("@PalletTotalQty", SqlDbType.Int).Value = drRow(FieldNamePalletTotalQty)
                scCommand.Parameters.Add("@PalletTotalWgt", SqlDbType.Decimal).Value = drRow(FieldNamePalletTotalWgt)
                scCommand.Parameters.Add("@BrandID", SqlDbType.UniqueIdentifier).Value = drRow(FieldNameBrandID)
                scCommand.Parameters.Add("@PalletIsStocktake", SqlDbType.Bit).Value = drRow(FieldNamePalletIsStocktake)
                scCommand.ExecuteNonQuery()
            End Using

        Catch excError As Threading.ThreadAbortException
            ' This is an exception which is automatically generated by .NET whenever a thread
            ' is aborted by calling Thread.Abort - it is not really an error.  It will be continually
            ' re-thrown on exit from any Finally block until the application exits - therefore
            ' do not treat it as a real error.
            ' We do not need to do anything in this case - reflecting the exception up the call
            ' stack will automatically terminate this thread.
            Throw

        Catch excError As Exception
            ' A genuine error has occured - reflect back up the call stack, attaching the current
            ' error to the inner error.
            Throw New ApplicationException("clsDbPallet.Insert: Error inserting record to table ""Pallet"": " & excError.Message, excError)

        End Try

    End Sub

#End Region

End Class
