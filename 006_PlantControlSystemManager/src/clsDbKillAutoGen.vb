' Reads and writes records of the Kill table in SQL Server. Two Update overloads change one record
' picked by fldKillNumber: one writes every column from a clsDrKill row, the other writes only the
' columns the caller names. Three read methods return one strongly typed row, or Nothing when no
' row is found. The Update methods use the caller's connection and optional transaction, so they
' can join a larger unit of work. The read methods open and close their own connection from
' Connection.PcsConnectionString. Every method wraps failures in ApplicationException, except
' ThreadAbortException, which is rethrown unchanged.
Partial Friend Class clsDbKill

#Region "Methods"

    ''' <summary>
    ''' Updates a record in the table.
    ''' </summary>
    ''' <param name="scConnection">Connection to update the table.</param>
    ''' <param name="stTransaction">Optional transaction to update the table.</param>
    ''' <param name="drRow">DataRow containing values to update the database record.</param>
    ''' <exception cref="ApplicationException">Updating row failed.</exception>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, drRow As clsDrKill)
        ' Holds a full-column UPDATE. Every non-key column of Kill is overwritten from drRow, and
        ' fldKillNumber appears only in the WHERE clause, so the key itself never changes. Each
        ' @name placeholder needs a matching parameter added below. If one is missing, SQL Server
        ' rejects the statement for an undeclared variable, and the caller gets an
        ' ApplicationException.
        Dim strSql As String

        ' The command runs on the caller's connection, which must already be open. When that
        ' connection has a pending local transaction, stTransaction must be that transaction, or
        ' SqlCommand throws InvalidOperationException. The row count from ExecuteNonQuery is not
        ' checked: if no record has the key, nothing changes and no error is raised.
        Try

            'setup sql command
            strSql _
                    = "UPDATE [Kill] SET " _
                        & "[fldKillNLISNo] = @fldKillNLISNo, " _
                        & "[fldKillDate] = @fldKillDate, " _
                        & "[fldKillWeight] = @fldKillWeight, " _
                        & "[fldKillFatScore] = @fldKillFatScore, " _
                        & "[fldOperatorCode] = @fldOperatorCode, " _
                        & "[fldKillNLISExported] = @fldKillNLISExported, " _
                        & "[fldRFID] = @fldRFID, " _
                        & "[fldGradeCode] = @fldGradeCode, " _
                        & "[fldBruiseRight] = @fldBruiseRight, " _
                        & "[fldBruiseLeft] = @fldBruiseLeft, " _
                        & "[fldBodyNo] = @fldBodyNo, " _
                        & "[fldMSAOSS] = @fldMSAOSS, " _
                        & "[fldMSAFatDist] = @fldMSAFatDist, " _
                        & "[fldMSAHumpHeight] = @fldMSAHumpHeight, " _
                        & "[fldMSADNABarcode] = @fldMSADNABarcode, " _
                        & "[fldMSAMeatColour] = @fldMSAMeatColour, " _
                        & "[fldMSAPHU] = @fldMSAPHU, " _
                        & "[fldMSAAUSMB] = @fldMSAAUSMB, " _
                        & "[fldMSAMB] = @fldMSAMB, " _
                        & "[fldKillTrim] = @fldKillTrim, " _
                        & "[fldKillDentition] = @fldKillDentition, " _
                        & "[fldKillNote] = @fldKillNote, " _
                        & "[fldPriceAdjust] = @fldPriceAdjust, " _
                        & "[fldMuscleScore] = @fldMuscleScore, " _
                        & "[fldLotID] = @fldLotID, " _
                        & "[fldKillRightSideWeight] = @fldKillRightSideWeight, " _
                        & "[fldKillLeftSideWeight] = @fldKillLeftSideWeight, " _
                        & "[fldMSABoningGroup] = @fldMSABoningGroup, " _
                        & "[fldEarTag] = @fldEarTag, " _
                        & "[fldKillNLISUploadNo] = @fldKillNLISUploadNo, " _
                        & "[fldKillLeftCondemedReason] = @fldKillLeftCondemedReason, " _
                        & "[fldKillLeftCondemed] = @fldKillLeftCondemed, " _
                        & "[fldKillRightCondemedReason] = @fldKillRightCondemedReason, " _
                        & "[fldKillRightCondemed] = @fldKillRightCondemed, " _
                        & "[fldKillTailtag] = @fldKillTailtag, " _
                        & "[fldKillTareWeight] = @fldKillTareWeight, " _
                        & "[fldKillDataModified] = @fldKillDataModified, " _
                        & "[fldMSAGradeCode] = @fldMSAGradeCode, " _
                        & "[fldMSARib] = @fldMSARib, " _
                        & "[fldMSARibFat] = @fldMSARibFat, " _
                        & "[fldMSAEMA] = @fldMSAEMA, " _
                        & "[fldMSAFatColour] = @fldMSAFatColour, " _
                        & "[fldMSALoinTemp] = @fldMSALoinTemp, " _
                        & "[fldMSAGrader] = @fldMSAGrader, " _
                        & "[fldKillSex] = @fldKillSex, " _
                        & "[fldMSAChainNo] = @fldMSAChainNo, " _
                        & "[fldMSAHidePullerDamage] = @fldMSAHidePullerDamage, " _
                        & "[fldMSAFailMisc] = @fldMSAFailMisc, " _
                        & "[fldMSAButtShape] = @fldMSAButtShape, " _
                        & "[fldMSAWeightClass] = @fldMSAWeightClass, " _
                        & "[fldMSAIndex] = @fldMSAIndex, " _
                        & "[fldMSAFatClass] = @fldMSAFatClass, " _
                        & "[fldKillDamageNote] = @fldKillDamageNote, " _
                        & "[fldKillDestinationID] = @fldKillDestinationID, " _
                        & "[fldKillLiveWgt] = @fldKillLiveWgt, " _
                        & "[KillRFIDRight] = @KillRFIDRight, " _
                        & "[KillRFIDLeft] = @KillRFIDLeft, " _
                        & "[fldKillStampHalal] = @fldKillStampHalal, " _
                        & "[fldKillStampAA] = @fldKillStampAA, " _
                        & "[fldKillGroupCode] = @fldKillGroupCode " _
                    & "WHERE [fldKillNumber] = @fldKillNumber"

            'create command
            Using cmCommand _
                    = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                'setup timeout
                cmCommand.CommandTimeout = 30

                'add original primary key values
                cmCommand _
                        .Parameters _
                        .Add("@fldKillNumber", SqlDbType.BigInt) _
                        .Value = drRow(FieldNamefldKillNumber)

                'add update values
                cmCommand _
                        .Parameters _
                        .Add("@fldKillNLISNo", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldKillNLISNo)
                ' Each value is read from drRow by one of this class's column-name members. A null
                ' column in the row holds DBNull.Value, which SqlClient sends as SQL NULL. So
                ' nullable columns are cleared rather than left as they were.
                cmCommand _
                        .Parameters _
                        .Add("@fldKillDate", SqlDbType.DateTime) _
                        .Value = drRow(FieldNamefldKillDate)
                ' Money parameters take decimal values. SqlClient converts the row value when the
                ' command executes, and a value it cannot convert fails the whole statement, so no
                ' column is written.
                cmCommand _
                        .Parameters _
                        .Add("@fldKillWeight", SqlDbType.Money) _
                        .Value = drRow(FieldNamefldKillWeight)
                ' SmallInt only holds -32768 through 32767. A row value outside that range makes
                ' execution fail rather than storing a cut-down number.
                cmCommand _
                        .Parameters _
                        .Add("@fldKillFatScore", SqlDbType.SmallInt) _
                        .Value = drRow(FieldNamefldKillFatScore)
                cmCommand _
                        .Parameters _
                        .Add("@fldOperatorCode", SqlDbType.SmallInt) _
                        .Value = drRow(FieldNamefldOperatorCode)
                ' Bit parameters take the row's Boolean, sent as 1 for True and 0 for False.
                cmCommand _
                        .Parameters _
                        .Add("@fldKillNLISExported", SqlDbType.Bit) _
                        .Value = drRow(FieldNamefldKillNLISExported)
                ' VarChar parameters are added without a size, so SqlClient sizes each one from
                ' the length of its value on every execution. A string longer than the column is
                ' refused by the server with a truncation error, which the caller sees as
                ' ApplicationException.
                cmCommand _
                        .Parameters _
                        .Add("@fldRFID", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldRFID)
                cmCommand _
                        .Parameters _
                        .Add("@fldGradeCode", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldGradeCode)
                cmCommand _
                        .Parameters _
                        .Add("@fldBruiseRight", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldBruiseRight)
                cmCommand _
                        .Parameters _
                        .Add("@fldBruiseLeft", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldBruiseLeft)
                ' Int holds a 32-bit value; the row value must fit that range for the update to
                ' run.
                cmCommand _
                        .Parameters _
                        .Add("@fldBodyNo", SqlDbType.Int) _
                        .Value = drRow(FieldNamefldBodyNo)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAOSS", SqlDbType.SmallInt) _
                        .Value = drRow(FieldNamefldMSAOSS)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAFatDist", SqlDbType.Bit) _
                        .Value = drRow(FieldNamefldMSAFatDist)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAHumpHeight", SqlDbType.SmallInt) _
                        .Value = drRow(FieldNamefldMSAHumpHeight)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSADNABarcode", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldMSADNABarcode)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAMeatColour", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldMSAMeatColour)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAPHU", SqlDbType.Money) _
                        .Value = drRow(FieldNamefldMSAPHU)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAAUSMB", SqlDbType.Money) _
                        .Value = drRow(FieldNamefldMSAAUSMB)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAMB", SqlDbType.Int) _
                        .Value = drRow(FieldNamefldMSAMB)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillTrim", SqlDbType.Int) _
                        .Value = drRow(FieldNamefldKillTrim)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillDentition", SqlDbType.Int) _
                        .Value = drRow(FieldNamefldKillDentition)
                ' The note is sent as NVarChar, so Unicode text keeps its characters. The VarChar
                ' parameters send non-Unicode strings that depend on the column's code page.
                cmCommand _
                        .Parameters _
                        .Add("@fldKillNote", SqlDbType.NVarChar) _
                        .Value = drRow(FieldNamefldKillNote)
                cmCommand _
                        .Parameters _
                        .Add("@fldPriceAdjust", SqlDbType.Money) _
                        .Value = drRow(FieldNamefldPriceAdjust)
                cmCommand _
                        .Parameters _
                        .Add("@fldMuscleScore", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldMuscleScore)
                ' BigInt holds a 64-bit value, the same SQL type as the @fldKillNumber key
                ' parameter.
                cmCommand _
                        .Parameters _
                        .Add("@fldLotID", SqlDbType.BigInt) _
                        .Value = drRow(FieldNamefldLotID)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillRightSideWeight", SqlDbType.Money) _
                        .Value = drRow(FieldNamefldKillRightSideWeight)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillLeftSideWeight", SqlDbType.Money) _
                        .Value = drRow(FieldNamefldKillLeftSideWeight)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSABoningGroup", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldMSABoningGroup)
                cmCommand _
                        .Parameters _
                        .Add("@fldEarTag", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldEarTag)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillNLISUploadNo", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldKillNLISUploadNo)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillLeftCondemedReason", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldKillLeftCondemedReason)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillLeftCondemed", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldKillLeftCondemed)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillRightCondemedReason", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldKillRightCondemedReason)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillRightCondemed", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldKillRightCondemed)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillTailtag", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldKillTailtag)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillTareWeight", SqlDbType.Money) _
                        .Value = drRow(FieldNamefldKillTareWeight)
                ' Another Bit column; like the rest, it is written from drRow on every call, so
                ' the row must carry the value wanted in the database.
                cmCommand _
                        .Parameters _
                        .Add("@fldKillDataModified", SqlDbType.Bit) _
                        .Value = drRow(FieldNamefldKillDataModified)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAGradeCode", SqlDbType.SmallInt) _
                        .Value = drRow(FieldNamefldMSAGradeCode)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSARib", SqlDbType.SmallInt) _
                        .Value = drRow(FieldNamefldMSARib)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSARibFat", SqlDbType.SmallInt) _
                        .Value = drRow(FieldNamefldMSARibFat)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAEMA", SqlDbType.SmallInt) _
                        .Value = drRow(FieldNamefldMSAEMA)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAFatColour", SqlDbType.SmallInt) _
                        .Value = drRow(FieldNamefldMSAFatColour)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSALoinTemp", SqlDbType.Money) _
                        .Value = drRow(FieldNamefldMSALoinTemp)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAGrader", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldMSAGrader)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillSex", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldKillSex)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAChainNo", SqlDbType.Int) _
                        .Value = drRow(FieldNamefldMSAChainNo)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAHidePullerDamage", SqlDbType.Int) _
                        .Value = drRow(FieldNamefldMSAHidePullerDamage)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAFailMisc", SqlDbType.Int) _
                        .Value = drRow(FieldNamefldMSAFailMisc)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAButtShape", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldMSAButtShape)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAWeightClass", SqlDbType.Int) _
                        .Value = drRow(FieldNamefldMSAWeightClass)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAIndex", SqlDbType.Int) _
                        .Value = drRow(FieldNamefldMSAIndex)
                cmCommand _
                        .Parameters _
                        .Add("@fldMSAFatClass", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldMSAFatClass)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillDamageNote", SqlDbType.VarChar) _
                        .Value = drRow(FieldNamefldKillDamageNote)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillDestinationID", SqlDbType.BigInt) _
                        .Value = drRow(FieldNamefldKillDestinationID)
                ' Decimal is added with no Precision or Scale set, so SqlClient takes them from
                ' the value supplied. The server then converts it to the column's declared decimal
                ' type.
                cmCommand _
                        .Parameters _
                        .Add("@fldKillLiveWgt", SqlDbType.Decimal) _
                        .Value = drRow(FieldNamefldKillLiveWgt)
                ' This column and the next have no fld prefix. The SET entry, the parameter and
                ' the FieldName member all use the same bare name, and a change to one must be
                ' matched in the others.
                cmCommand _
                        .Parameters _
                        .Add("@KillRFIDRight", SqlDbType.NVarChar) _
                        .Value = drRow(FieldNameKillRFIDRight)
                cmCommand _
                        .Parameters _
                        .Add("@KillRFIDLeft", SqlDbType.NVarChar) _
                        .Value = drRow(FieldNameKillRFIDLeft)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillStampHalal", SqlDbType.Bit) _
                        .Value = drRow(FieldNamefldKillStampHalal)
                cmCommand _
                        .Parameters _
                        .Add("@fldKillStampAA", SqlDbType.Bit) _
                        .Value = drRow(FieldNamefldKillStampAA)
                ' This is the last parameter, and its SET entry is the only one without a trailing
                ' comma. A column added to the SQL needs a comma after the entry before it and a
                ' matching parameter here.
                cmCommand _
                        .Parameters _
                        .Add("@fldKillGroupCode", SqlDbType.NVarChar) _
                        .Value = drRow(FieldNamefldKillGroupCode)

                'execute nonquery command
                cmCommand.ExecuteNonQuery()

            End Using

            'check for exceptions
        Catch Ex As Threading.ThreadAbortException

            ' Rethrown unchanged so a thread abort is not turned into ApplicationException. This
            ' clause must stay ahead of the general Exception clause, because Catch clauses are
            ' tried in order and the first match wins.
            Throw

        Catch Ex As Exception
            ' Every other failure is wrapped with the method and table name, including
            ' SqlException from the server and errors reading drRow. The original is kept as
            ' InnerException for callers that need the SQL error details.
            Throw New ApplicationException("clsDbKill" _
                    & ".Update: Error updating record in table ""Kill"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Updates records in the table with the supplied parameters.
    ''' </summary>
    ''' <param name="scConnection">Connection to update the table.</param>
    ''' <param name="stTransaction">Optional transaction to update the table.</param>
    ''' <param name="lngfldKillNumber">Original primary key 'fldKillNumber</param>
    ''' <param name="aspParams">Array of parameters used to update the table.</param>
    ''' <exception cref="ApplicationException">Update failed.</exception>
    ''' <remarks>Parameter names must match field names in table.</remarks>
    Friend Shared Sub Update(scConnection As SqlClient.SqlConnection, stTransaction As SqlClient.SqlTransaction, lngfldKillNumber As Long, ParamArray aspParams() As SqlClient.SqlParameter)
        ' Updates only the columns the caller names. Each parameter "@col" becomes "[col] = @col"
        ' in the SET list, so the column list comes from parameter names while the values stay
        ' parameterized. For example, "@fldKillWeight" and "@fldKillNote" give "UPDATE [Kill] SET
        ' [fldKillWeight] = @fldKillWeight, [fldKillNote] = @fldKillNote WHERE [fldKillNumber] =
        ' @fldKillNumber".
        Dim strSql As String
        ' Entries keep the order in which the parameters are passed. If aspParams is empty, the
        ' list stays empty and nothing follows SET. The server then rejects the statement, which
        ' reaches the caller as ApplicationException.
        Dim lstrFields As New List(Of String)

        ' A name without a leading "@" is refused before any SQL is built. TrimStart removes only
        ' leading "@" characters, and the rest of the name is used as the column name exactly as
        ' given. The key parameter is added before the caller's, which are attached as the same
        ' objects. A SqlParameter can belong to only one parameter collection, so callers need new
        ' parameter objects for each command.
        Try

            'build field list
            For Each spParam In aspParams
                'check param format
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                & spParam.ParameterName)
                'build field
                lstrFields.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'setup SQL
            strSql = "UPDATE [Kill] SET " _
                    & String.Join(", ", lstrFields.ToArray()) _
                    & " WHERE [fldKillNumber] = @fldKillNumber"

            'create command
            Using cmCommand _
                    = New SqlClient.SqlCommand(strSql, scConnection, stTransaction)

                'setup timeout
                cmCommand.CommandTimeout = 30

                'add original primary key values
                cmCommand _
                        .Parameters _
                        .Add("@fldKillNumber", SqlDbType.BigInt) _
                        .Value = lngfldKillNumber

                'add update values
                cmCommand.Parameters.AddRange(aspParams)

                'execute query
                cmCommand.ExecuteNonQuery()

            End Using

            'check for exceptions
        Catch Ex As Threading.ThreadAbortException

            ' As in the row-based Update, this keeps a thread abort out of the wrapping handler
            ' below.
            Throw

        Catch Ex As Exception
            ' The connection and transaction belong to the caller, so nothing is rolled back here.
            ' The caller decides what to do with stTransaction after catching this exception.
            Throw New ApplicationException("clsDbKill" _
                    & ".Update: Error updating record in table ""Kill"": " & Ex.Message, Ex)

        End Try

    End Sub

    ''' <summary>
    ''' Retrieves a strongly-typed data row from the table.
    ''' </summary>
    ''' <returns>Returns a data row filled from the table.</returns>
    ''' <exception cref="ApplicationException">Error retrieving record from table.</exception>
    Friend Shared Function GetDataRow() As clsDrKill
        ' Stays Nothing when the query returns no rows. Callers must check for Nothing, since an
        ' empty table raises no exception.
        Dim drTable As clsDrKill = Nothing
        ' The query has no WHERE and no ORDER BY. It reads every row of Kill, and the row kept is
        ' simply the first one the server sends, in no guaranteed order.
        Dim strSql As String

        ' Unlike Update, the read methods own their connection and run outside any transaction a
        ' caller holds open on another connection.
        Try

            'setup sql command
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"

            'open connection to the database
            Using cnConnection As New SqlClient.SqlConnection( _
                Connection.PcsConnectionString)
                ' Opened explicitly, so Fill uses it as it is. The Using block closes and disposes
                ' it even if Fill throws.
                cnConnection.Open()

                'create command
                Using cmCommand _
                        = New SqlClient.SqlCommand(strSql, cnConnection)

                    'setup timeout
                    cmCommand.CommandTimeout = 30

                    'execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' The cast below expects this typed table to hold clsDrKill rows.
                        Using dtTable As New clsDtKill
                            ' Fill loads every row the query returns into memory before only the
                            ' first is kept. The table is disposed afterwards, but disposing a
                            ' DataTable does not clear its rows, so the returned row keeps its
                            ' values.
                            daAdapter.Fill(dtTable)

                            'check if row is returned
                            If dtTable.Rows.Count > 0 Then _
                                    drTable = CType(dtTable.Rows(0), clsDrKill)

                        End Using
                    End Using

                End Using

                'close connection
                cnConnection.Close()
            End Using

            'check for exceptions
        Catch Ex As Threading.ThreadAbortException

            ' Same ordering rule as in Update: this clause must come before the general one.
            Throw

        Catch Ex As Exception
            ' Connection failures from Open, such as an unreachable server, are wrapped here as
            ' well as query errors.
            Throw New ApplicationException("clsDbKill" _
                    & ".GetDataRow: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)

        End Try

        'returns row of data
        Return drTable

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed data row from the table using the where parameters.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used to select table records.</param>
    ''' <returns>Returns a data row filled from the table.</returns>
    ''' <exception cref="ApplicationException">Error retrieving record from table.</exception>
    ''' <remarks>Parameter names must match field names in table.</remarks>
    Friend Shared Function GetDataRow(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKill
        ' Nothing is returned when no row matches. When several match, only the first one returned
        ' is kept and the rest are dropped without notice.
        Dim drTable As clsDrKill = Nothing
        ' Starts as the same full SELECT as the unfiltered overload. A WHERE clause is appended
        ' only when parameters are supplied.
        Dim strSql As String
        ' Holds one "[col] = @col" entry per parameter, joined with AND, so every condition must
        ' hold. For "@fldLotID" = 5 and "@fldKillSex" = "M", the query ends "WHERE [fldLotID] =
        ' @fldLotID AND [fldKillSex] = @fldKillSex". Trim("@"c) strips "@" from both ends of the
        ' name.
        Dim lstrFields As New List(Of String)

        ' With no parameters, this returns the same first row as GetDataRow(). A parameter whose
        ' value is DBNull matches nothing, because "= NULL" is never true under the default
        ' ANSI_NULLS setting.
        Try

            'setup sql command
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"

            'build fields
            For Each spParam In aspParams
                'check param format
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                & spParam.ParameterName)
                'build field
                lstrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            'check for fields
            If lstrFields.Count > 0 Then _
                    strSql &= " WHERE " & Join(lstrFields.ToArray(), " AND ")

            'open connection to the database
            Using cnConnection As New SqlClient.SqlConnection( _
                Connection.PcsConnectionString)
                ' The caller's parameter objects are attached to the command below, and their
                ' names supply both the column names and the placeholders. So each placeholder in
                ' the WHERE clause has exactly one matching parameter.
                cnConnection.Open()

                'create command
                Using cmCommand _
                        = New SqlClient.SqlCommand(strSql, cnConnection)

                    'setup timeout
                    cmCommand.CommandTimeout = 30

                    'setup parameters
                    cmCommand.Parameters.AddRange(aspParams)

                    'execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtTable As New clsDtKill
                            ' The typed table receives all matching rows; only row 0 is kept, and
                            ' no ORDER BY decides which row that is.
                            daAdapter.Fill(dtTable)

                            'check if row is returned
                            If dtTable.Rows.Count > 0 Then _
                                    drTable = CType(dtTable.Rows(0), clsDrKill)

                        End Using
                    End Using

                End Using

                'close connection
                cnConnection.Close()
            End Using

            'check for exceptions
        Catch Ex As Threading.ThreadAbortException

            ' Kept ahead of the general Catch so thread aborts pass through unwrapped.
            Throw

        Catch Ex As Exception
            ' Parameter-name errors thrown in the loop above are caught here too. They reach the
            ' caller wrapped a second time, with the original message included.
            Throw New ApplicationException("clsDbKill" _
                    & ".GetDataRow: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)

        End Try

        'returns row of data
        Return drTable

    End Function

    ''' <summary>
    ''' Retrieves a strongly-typed data row from the table using a like comparison with where parameters.
    ''' </summary>
    ''' <param name="aspParams">Array of parameters used to select table records.</param>
    ''' <returns>Returns a datarow filled from the table.</returns>
    ''' <exception cref="ApplicationException">Error retrieving record from table.</exception>
    ''' <remarks>Parameter names must match field names in table.</remarks>
    Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlClient.SqlParameter) As clsDrKill
        ' Works like the filtered GetDataRow, but string values are matched as patterns. Returns
        ' Nothing when no row matches.
        Dim drTable As clsDrKill = Nothing
        Dim strSql As String
        ' Entries use LIKE or "=" per parameter and are joined with AND. For "@fldEarTag" = "AB%"
        ' and "@fldLotID" = 5, the query ends "WHERE [fldEarTag] LIKE @fldEarTag AND [fldLotID] =
        ' @fldLotID".
        Dim lstrFields As New List(Of String)

        ' The choice is made from the runtime type of Value, not from SqlDbType. A String value
        ' gets LIKE whatever the parameter's type is set to. Nothing or DBNull is not a String, so
        ' it gets "=".
        Try

            'setup sql command
            strSql = "SELECT [fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode] FROM [Kill]"

            'build fields
            For Each spParam In aspParams
                'check param format
                If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " _
                                & spParam.ParameterName)

                'build field
                If TypeOf (spParam.Value) Is String Then
                    ' The caller's string carries the pattern: "%" matches any run of characters
                    ' and "_" matches one character, so "AB%" matches every value starting with
                    ' AB. A string with no wildcards behaves like equality. A literal "%" or "_"
                    ' must be bracketed by the caller, as in "[%]".
                    lstrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' Numbers, dates, Booleans and null values are compared with "=", as in
                    ' GetDataRow.
                    lstrFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next

            'check for fields
            If lstrFields.Count > 0 Then _
                    strSql &= " WHERE " & Join(lstrFields.ToArray(), " AND ")

            'open connection to the database
            Using cnConnection As New SqlClient.SqlConnection( _
                    Connection.PcsConnectionString)
                ' Opened here and closed when the Using block ends, even if the query fails.
                cnConnection.Open()

                'create command
                Using cmCommand _
                        = New SqlClient.SqlCommand(strSql, cnConnection)

                    'setup timeout
                    cmCommand.CommandTimeout = 30

                    'setup parameters
                    cmCommand.Parameters.AddRange(aspParams)

                    'execute query
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtTable As New clsDtKill
                            ' Fill loads every matching row; a broad pattern such as "%" alone can
                            ' bring back the whole table before the first row is taken.
                            daAdapter.Fill(dtTable)

                            'check if row is returned
                            If dtTable.Rows.Count > 0 Then _
                                    drTable = CType(dtTable.Rows(0), clsDrKill)

                        End Using
                    End Using

                End Using

                'close connection
                cnConnection.Close()
            End Using

            'check for exceptions
        Catch Ex As Threading.ThreadAbortException

            ' Thread aborts pass through unwrapped, as in the other methods.
            Throw

        Catch Ex As Exception
            ' LIKE errors such as a malformed pattern, along with connection and parameter errors,
            ' are wrapped here with the original as InnerException.
            Throw New ApplicationException("clsDbKill" _
                    & ".GetDataRow: Error retrieving data from table ""Kill"": " & Ex.Message, Ex)

        End Try

        'returns row of data
        Return drTable

    End Function

#End Region

End Class
