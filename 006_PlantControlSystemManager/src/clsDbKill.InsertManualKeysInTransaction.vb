' Writes one row to the [Kill] table from a clsDbKill.clsDrKill row, copying every listed column
' value straight from the row, including fldKillNumber, so no value is generated here. The SQL
' text is fixed and each value travels as a typed SqlClient parameter, so nothing from the row is
' spliced into the SQL text. The caller owns the connection and the optional transaction: they
' must be open and valid before the call, and the method neither opens, commits nor closes them.
' Any failure except a thread abort reaches the caller as an ApplicationException whose
' InnerException is the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKill

#Region "Table field names"

    '/// <summary>
    '/// Type: BigInt
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: DateTime
    '/// </summary>
    '/// <summary>
    '/// Type: Money
    '/// </summary>
    '/// <summary>
    '/// Type: SmallInt
    '/// </summary>
    '/// <summary>
    '/// Type: SmallInt
    '/// </summary>
    '/// <summary>
    '/// Type: Bit
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: Int
    '/// </summary>
    '/// <summary>
    '/// Type: SmallInt
    '/// </summary>
    '/// <summary>
    '/// Type: Bit
    '/// </summary>
    '/// <summary>
    '/// Type: SmallInt
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: Money
    '/// </summary>
    '/// <summary>
    '/// Type: Money
    '/// </summary>
    '/// <summary>
    '/// Type: Int
    '/// </summary>
    '/// <summary>
    '/// Type: Int
    '/// </summary>
    '/// <summary>
    '/// Type: Int
    '/// </summary>
    '/// <summary>
    '/// Type: NVarChar
    '/// </summary>
    '/// <summary>
    '/// Type: Money
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: BigInt
    '/// </summary>
    '/// <summary>
    '/// Type: Money
    '/// </summary>
    '/// <summary>
    '/// Type: Money
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: Money
    '/// </summary>
    '/// <summary>
    '/// Type: Bit
    '/// </summary>
    '/// <summary>
    '/// Type: SmallInt
    '/// </summary>
    '/// <summary>
    '/// Type: SmallInt
    '/// </summary>
    '/// <summary>
    '/// Type: SmallInt
    '/// </summary>
    '/// <summary>
    '/// Type: SmallInt
    '/// </summary>
    '/// <summary>
    '/// Type: SmallInt
    '/// </summary>
    '/// <summary>
    '/// Type: Money
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: Int
    '/// </summary>
    '/// <summary>
    '/// Type: Int
    '/// </summary>
    '/// <summary>
    '/// Type: Int
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: Int
    '/// </summary>
    '/// <summary>
    '/// Type: Int
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: VarChar
    '/// </summary>
    '/// <summary>
    '/// Type: BigInt
    '/// </summary>
    '/// <summary>
    '/// Type: Decimal
    '/// </summary>
    '/// <summary>
    '/// Type: NVarChar
    '/// </summary>
    '/// <summary>
    '/// Type: NVarChar
    '/// </summary>
    '/// <summary>
    '/// Type: Bit
    '/// </summary>
    '/// <summary>
    '/// Type: Bit
    '/// </summary>
    '/// <summary>
    '/// Type: NVarChar
    '/// </summary>

#End Region

#Region "Insert"


    ''' <summary>
    ''' Insert a row in table "Kill".
    ''' </summary>
    ''' <param name="scConnection">Database connection to use for insert.</param>
    ''' <param name="stTransaction">Transaction object for insert or null.</param>
    ''' <param name="drRow">Data row from clsDbKill.clsDrKill object.</param>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDbKill.clsDrKill)
        ' Everything that can fail, from building the command to executing it, sits inside this
        ' Try, so SqlClient errors reach the caller in one wrapped form.
        Try
            Dim strSQL As String


            ' The statement is built in three pieces: table name, column list, then a VALUES list
            ' of parameter placeholders.
            strSQL = "INSERT INTO [Kill]"
            ' Column order here must match the placeholder order on the next line, because VALUES
            ' binds to columns by position, not by name; a new column needs an entry in both lists
            ' and a matching parameter below.
            strSQL += " ([fldKillNumber], [fldKillNLISNo], [fldKillDate], [fldKillWeight], [fldKillFatScore], [fldOperatorCode], [fldKillNLISExported], [fldRFID], [fldGradeCode], [fldBruiseRight], [fldBruiseLeft], [fldBodyNo], [fldMSAOSS], [fldMSAFatDist], [fldMSAHumpHeight], [fldMSADNABarcode], [fldMSAMeatColour], [fldMSAPHU], [fldMSAAUSMB], [fldMSAMB], [fldKillTrim], [fldKillDentition], [fldKillNote], [fldPriceAdjust], [fldMuscleScore], [fldLotID], [fldKillRightSideWeight], [fldKillLeftSideWeight], [fldMSABoningGroup], [fldEarTag], [fldKillNLISUploadNo], [fldKillLeftCondemedReason], [fldKillLeftCondemed], [fldKillRightCondemedReason], [fldKillRightCondemed], [fldKillTailtag], [fldKillTareWeight], [fldKillDataModified], [fldMSAGradeCode], [fldMSARib], [fldMSARibFat], [fldMSAEMA], [fldMSAFatColour], [fldMSALoinTemp], [fldMSAGrader], [fldKillSex], [fldMSAChainNo], [fldMSAHidePullerDamage], [fldMSAFailMisc], [fldMSAButtShape], [fldMSAWeightClass], [fldMSAIndex], [fldMSAFatClass], [fldKillDamageNote], [fldKillDestinationID], [fldKillLiveWgt], [KillRFIDRight], [KillRFIDLeft], [fldKillStampHalal], [fldKillStampAA], [fldKillGroupCode])"
            ' Each placeholder carries the same name as its column with an @ prefix, which is how
            ' the Parameters.Add calls below are tied to it.
            strSQL += " VALUES (@fldKillNumber, @fldKillNLISNo, @fldKillDate, @fldKillWeight, @fldKillFatScore, @fldOperatorCode, @fldKillNLISExported, @fldRFID, @fldGradeCode, @fldBruiseRight, @fldBruiseLeft, @fldBodyNo, @fldMSAOSS, @fldMSAFatDist, @fldMSAHumpHeight, @fldMSADNABarcode, @fldMSAMeatColour, @fldMSAPHU, @fldMSAAUSMB, @fldMSAMB, @fldKillTrim, @fldKillDentition, @fldKillNote, @fldPriceAdjust, @fldMuscleScore, @fldLotID, @fldKillRightSideWeight, @fldKillLeftSideWeight, @fldMSABoningGroup, @fldEarTag, @fldKillNLISUploadNo, @fldKillLeftCondemedReason, @fldKillLeftCondemed, @fldKillRightCondemedReason, @fldKillRightCondemed, @fldKillTailtag, @fldKillTareWeight, @fldKillDataModified, @fldMSAGradeCode, @fldMSARib, @fldMSARibFat, @fldMSAEMA, @fldMSAFatColour, @fldMSALoinTemp, @fldMSAGrader, @fldKillSex, @fldMSAChainNo, @fldMSAHidePullerDamage, @fldMSAFailMisc, @fldMSAButtShape, @fldMSAWeightClass, @fldMSAIndex, @fldMSAFatClass, @fldKillDamageNote, @fldKillDestinationID, @fldKillLiveWgt, @KillRFIDRight, @KillRFIDLeft, @fldKillStampHalal, @fldKillStampAA, @fldKillGroupCode)"

            ' Passing stTransaction enlists the command in the caller's transaction, so a later
            ' rollback also undoes this row; if the connection has a pending transaction but
            ' Nothing is passed, SqlClient refuses to execute. The Using block disposes only the
            ' command, never the connection.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)

                ' Thirty seconds equals the SqlCommand default; if the insert blocks longer, for
                ' example on a lock held elsewhere, a SqlException is raised and wrapped by the
                ' general Catch.
                cmdToExecute.CommandTimeout = 30

                ' Parameters are matched by name, so the order of these Add calls does not affect
                ' binding. Each value is read from the row by field-name constant and passed as an
                ' untyped Object; SqlClient converts it to the declared SqlDbType when the command
                ' runs, so a bad value only fails at ExecuteNonQuery.
                cmdToExecute.Parameters.Add("@fldKillNumber", SqlDbType.BigInt).Value = drRow.Item(clsDbKill.FieldNamefldKillNumber)
                ' VarChar and NVarChar parameters are added without a size, so SqlClient sizes
                ' each one from the length of the value it receives.
                cmdToExecute.Parameters.Add("@fldKillNLISNo", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillNLISNo)
                ' The DateTime type keeps whatever date and time the row holds; it does not
                ' substitute the current time.
                cmdToExecute.Parameters.Add("@fldKillDate", SqlDbType.DateTime).Value = drRow.Item(clsDbKill.FieldNamefldKillDate)
                ' Money keeps four decimal places, so a weight such as 245.5 is sent as 245.5000.
                cmdToExecute.Parameters.Add("@fldKillWeight", SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldKillWeight)
                ' SmallInt accepts only -32768 to 32767; a row value of 40000 fails conversion at
                ' execute time and comes back as the wrapped ApplicationException.
                cmdToExecute.Parameters.Add("@fldKillFatScore", SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldKillFatScore)
                cmdToExecute.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldOperatorCode)
                ' Bit parameters take Boolean values, so True is stored as 1 and False as 0.
                cmdToExecute.Parameters.Add("@fldKillNLISExported", SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldKillNLISExported)
                cmdToExecute.Parameters.Add("@fldRFID", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldRFID)
                cmdToExecute.Parameters.Add("@fldGradeCode", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldGradeCode)
                cmdToExecute.Parameters.Add("@fldBruiseRight", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldBruiseRight)
                cmdToExecute.Parameters.Add("@fldBruiseLeft", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldBruiseLeft)
                cmdToExecute.Parameters.Add("@fldBodyNo", SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldBodyNo)
                cmdToExecute.Parameters.Add("@fldMSAOSS", SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAOSS)
                cmdToExecute.Parameters.Add("@fldMSAFatDist", SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldMSAFatDist)
                cmdToExecute.Parameters.Add("@fldMSAHumpHeight", SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAHumpHeight)
                cmdToExecute.Parameters.Add("@fldMSADNABarcode", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSADNABarcode)
                cmdToExecute.Parameters.Add("@fldMSAMeatColour", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSAMeatColour)
                cmdToExecute.Parameters.Add("@fldMSAPHU", SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldMSAPHU)
                cmdToExecute.Parameters.Add("@fldMSAAUSMB", SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldMSAAUSMB)
                cmdToExecute.Parameters.Add("@fldMSAMB", SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAMB)
                cmdToExecute.Parameters.Add("@fldKillTrim", SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldKillTrim)
                cmdToExecute.Parameters.Add("@fldKillDentition", SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldKillDentition)
                ' This note column is declared NVarChar, unlike the VarChar text columns around
                ' it, so it is sent as Unicode text.
                cmdToExecute.Parameters.Add("@fldKillNote", SqlDbType.NVarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillNote)
                cmdToExecute.Parameters.Add("@fldPriceAdjust", SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldPriceAdjust)
                cmdToExecute.Parameters.Add("@fldMuscleScore", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMuscleScore)
                ' BigInt values map to Int64, so a row value outside the Int64 range cannot be
                ' converted and the insert fails.
                cmdToExecute.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(clsDbKill.FieldNamefldLotID)
                cmdToExecute.Parameters.Add("@fldKillRightSideWeight", SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldKillRightSideWeight)
                cmdToExecute.Parameters.Add("@fldKillLeftSideWeight", SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldKillLeftSideWeight)
                cmdToExecute.Parameters.Add("@fldMSABoningGroup", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSABoningGroup)
                cmdToExecute.Parameters.Add("@fldEarTag", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldEarTag)
                cmdToExecute.Parameters.Add("@fldKillNLISUploadNo", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillNLISUploadNo)
                cmdToExecute.Parameters.Add("@fldKillLeftCondemedReason", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillLeftCondemedReason)
                cmdToExecute.Parameters.Add("@fldKillLeftCondemed", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillLeftCondemed)
                cmdToExecute.Parameters.Add("@fldKillRightCondemedReason", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillRightCondemedReason)
                cmdToExecute.Parameters.Add("@fldKillRightCondemed", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillRightCondemed)
                cmdToExecute.Parameters.Add("@fldKillTailtag", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillTailtag)
                cmdToExecute.Parameters.Add("@fldKillTareWeight", SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldKillTareWeight)
                ' The modified flag is copied from the row as is; nothing in this method sets or
                ' clears it.
                cmdToExecute.Parameters.Add("@fldKillDataModified", SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldKillDataModified)
                cmdToExecute.Parameters.Add("@fldMSAGradeCode", SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAGradeCode)
                cmdToExecute.Parameters.Add("@fldMSARib", SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSARib)
                cmdToExecute.Parameters.Add("@fldMSARibFat", SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSARibFat)
                cmdToExecute.Parameters.Add("@fldMSAEMA", SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAEMA)
                cmdToExecute.Parameters.Add("@fldMSAFatColour", SqlDbType.SmallInt).Value = drRow.Item(clsDbKill.FieldNamefldMSAFatColour)
                cmdToExecute.Parameters.Add("@fldMSALoinTemp", SqlDbType.Money).Value = drRow.Item(clsDbKill.FieldNamefldMSALoinTemp)
                cmdToExecute.Parameters.Add("@fldMSAGrader", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSAGrader)
                cmdToExecute.Parameters.Add("@fldKillSex", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillSex)
                cmdToExecute.Parameters.Add("@fldMSAChainNo", SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAChainNo)
                cmdToExecute.Parameters.Add("@fldMSAHidePullerDamage", SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAHidePullerDamage)
                cmdToExecute.Parameters.Add("@fldMSAFailMisc", SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAFailMisc)
                cmdToExecute.Parameters.Add("@fldMSAButtShape", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSAButtShape)
                cmdToExecute.Parameters.Add("@fldMSAWeightClass", SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAWeightClass)
                cmdToExecute.Parameters.Add("@fldMSAIndex", SqlDbType.Int).Value = drRow.Item(clsDbKill.FieldNamefldMSAIndex)
                cmdToExecute.Parameters.Add("@fldMSAFatClass", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldMSAFatClass)
                cmdToExecute.Parameters.Add("@fldKillDamageNote", SqlDbType.VarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillDamageNote)
                cmdToExecute.Parameters.Add("@fldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(clsDbKill.FieldNamefldKillDestinationID)
                ' Decimal is added without precision or scale, so SqlClient derives them from the
                ' value it receives, e.g. 512.75 goes as precision 5, scale 2.
                cmdToExecute.Parameters.Add("@fldKillLiveWgt", SqlDbType.Decimal).Value = drRow.Item(clsDbKill.FieldNamefldKillLiveWgt)
                ' These two RFID parameters and their columns have no fld prefix; the placeholder
                ' and column names used above follow that spelling exactly.
                cmdToExecute.Parameters.Add("@KillRFIDRight", SqlDbType.NVarChar).Value = drRow.Item(clsDbKill.FieldNameKillRFIDRight)
                cmdToExecute.Parameters.Add("@KillRFIDLeft", SqlDbType.NVarChar).Value = drRow.Item(clsDbKill.FieldNameKillRFIDLeft)
                cmdToExecute.Parameters.Add("@fldKillStampHalal", SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldKillStampHalal)
                cmdToExecute.Parameters.Add("@fldKillStampAA", SqlDbType.Bit).Value = drRow.Item(clsDbKill.FieldNamefldKillStampAA)
                ' If any row item yields Nothing rather than DBNull.Value, SqlClient leaves that
                ' parameter out of the call and the server reports it as not supplied;
                ' DBNull.Value is sent as a SQL NULL.
                cmdToExecute.Parameters.Add("@fldKillGroupCode", SqlDbType.NVarChar).Value = drRow.Item(clsDbKill.FieldNamefldKillGroupCode)

                ' The affected-row count returned here is discarded, so success is signalled only
                ' by the absence of an exception.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch exp As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so the general handler below does not wrap it;
            ' this Catch must stay before the Exception Catch, since the first matching Catch
            ' wins.
            Throw
        Catch exp As Exception
            ' The original exception is kept as InnerException, so a caller that needs the
            ' SqlException details, such as its error number, must read them from there; the
            ' message text adds only the table name in front.
            Throw New ApplicationException("clsDbKill.Insert: Error inserting record to table ""Kill"": " + exp.Message, exp)
        End Try
    End Sub


#End Region

End Class
