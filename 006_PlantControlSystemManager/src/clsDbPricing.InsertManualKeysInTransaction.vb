' Inserts one row into the Pricing table from a pricing row object, as part of a transaction the
' caller already holds. The single shared method builds a fixed INSERT statement with 62 named
' placeholders, binds each placeholder to the matching field of the row, and runs it on the
' caller's connection and transaction. Any failure except a thread abort comes back as an
' ApplicationException that carries the original error as its inner exception. Opening, committing
' and rolling back the connection and transaction stay with the caller, so this insert only
' becomes permanent when the caller commits.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

#Region "Field Name"

#End Region

#Region "Instance Methods"
    ''' <summary>
    ''' Writes every pricing column of drRow as one new row and returns nothing; the insert is one
    ''' step of the caller's transaction. scConnection must be open, and stTransaction must be the
    ''' pending transaction started on that same connection. If drRow is Nothing, the first field
    ''' read fails, and that error reaches the caller wrapped as an ApplicationException.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbPricing.clsDrPricing)

        ' Everything that can fail sits inside this block (reading fields, building the command,
        ' running it), so the caller sees one exception type except for a thread abort.
        Try
            Dim sSQL As String
            With drRow
                ' The column list and the VALUES list must stay in the same order, because SQL
                ' Server pairs them by position: 62 columns to 62 placeholders. The parameters
                ' below bind by name, so their Add order does not matter, but each name must match
                ' its placeholder character for character, including the Thershold spelling. A
                ' column added here needs a column, a placeholder and a parameter; if one is
                ' missing, SQL Server rejects the statement.
                sSQL = "INSERT INTO [Pricing] " &
                       "([fldPricingCode], " &
                       "[fldPricingName], " &
                       "[fldPricingMinWeight], " &
                       "[fldPricingMaxWeightUnit], " &
                       "[fldPricingMinFat], " &
                       "[fldPricingMinFatPenalty], " &
                       "[fldPricingMinWeightUnit], " &
                       "[fldPricingMSAPenalty], " &
                       "[fldPricingDentureThreshold], " &
                       "[fldPricingDentureThersholdPenalty], " &
                       "[fldPricingDentureThresholdUnit], " &
                       "[fldPricingDentureLevel1], " &
                       "[fldPricingDentureLevel1Penalty], " &
                       "[fldPricingDentureLevel2], " &
                       "[fldPricingDentureLevel2Penalty], " &
                       "[fldPricingMinWeight2], " &
                       "[fldPricingMaxWeight2], " &
                       "[fldPricingMinWeightUnit2], " &
                       "[fldPricingMaxWeightUnit2], " &
                       "[fldPricingFat1Min], " &
                       "[fldPricingFat1Penalty], " &
                       "[fldPricingFat2Penalty], " &
                       "[fldPricingFat1Max], " &
                       "[fldPricingFat2Max], " &
                       "[fldPricingFat2Min], " &
                       "[fldPricingFat3Min], " &
                       "[fldPricingFat3Max], " &
                       "[fldPricingFat3Penalty], " &
                       "[fldPricingFat4Min], " &
                       "[fldPricingFat4Max], " &
                       "[fldPricingFat4Penalty], " &
                       "[fldPricingFat5Min], " &
                       "[fldPricingFat5Max], " &
                       "[fldPricingFat5Penalty], " &
                       "[fldPricingMaxWeight], " &
                       "[fldPricingMinWeight3], " &
                       "[fldPricingMinWeightUnit3], " &
                       "[fldPricingMaxWeight3], " &
                       "[fldPricingMaxWeightUnit3], " &
                       "[fldPricingMinWeight4], " &
                       "[fldPricingMinWeightUnit4], " &
                       "[fldPricingMaxWeightUnit4], " &
                       "[fldPricingMaxWeight4], " &
                       "[fldPricingWeightPenalty], " &
                       "[fldPricingWeightPenalty2], " &
                       "[fldPricingWeightPenalty3], " &
                       "[fldPricingWeightPenalty4], " &
                       "[fldPricingMinWeight5], " &
                       "[fldPricingMinWeightUnit5], " &
                       "[fldPricingWeightPenalty5], " &
                       "[fldPricingMaxWeight5], " &
                       "[fldPricingMaxWeightUnit5], " &
                       "[fldPricingMinWeight6], " &
                       "[fldPricingMinWeightUnit6], " &
                       "[fldPricingWeightPenalty6], " &
                       "[fldPricingMaxWeight6], " &
                       "[fldPricingMaxWeightUnit6], " &
                       "[fldPricingMinWeight7], " &
                       "[fldPricingMinWeightUnit7], " &
                       "[fldPricingWeightPenalty7], " &
                       "[fldPricingMaxWeight7], " &
                       "[fldPricingMaxWeightUnit7]) " &
                       "VALUES (@fldPricingCode, @fldPricingName, @fldPricingMinWeight, @fldPricingMaxWeightUnit, @fldPricingMinFat, @fldPricingMinFatPenalty, @fldPricingMinWeightUnit, @fldPricingMSAPenalty, @fldPricingDentureThreshold, @fldPricingDentureThersholdPenalty, @fldPricingDentureThresholdUnit, @fldPricingDentureLevel1, @fldPricingDentureLevel1Penalty, @fldPricingDentureLevel2, @fldPricingDentureLevel2Penalty, @fldPricingMinWeight2, @fldPricingMaxWeight2, @fldPricingMinWeightUnit2, @fldPricingMaxWeightUnit2, @fldPricingFat1Min, @fldPricingFat1Penalty, @fldPricingFat2Penalty, @fldPricingFat1Max, @fldPricingFat2Max, @fldPricingFat2Min, @fldPricingFat3Min, @fldPricingFat3Max, @fldPricingFat3Penalty, @fldPricingFat4Min, @fldPricingFat4Max, @fldPricingFat4Penalty, @fldPricingFat5Min, @fldPricingFat5Max, @fldPricingFat5Penalty, @fldPricingMaxWeight, @fldPricingMinWeight3, @fldPricingMinWeightUnit3, @fldPricingMaxWeight3, @fldPricingMaxWeightUnit3, @fldPricingMinWeight4, @fldPricingMinWeightUnit4, @fldPricingMaxWeightUnit4, @fldPricingMaxWeight4, @fldPricingWeightPenalty, @fldPricingWeightPenalty2, @fldPricingWeightPenalty3, @fldPricingWeightPenalty4, @fldPricingMinWeight5, @fldPricingMinWeightUnit5, @fldPricingWeightPenalty5, @fldPricingMaxWeight5, @fldPricingMaxWeightUnit5, @fldPricingMinWeight6, @fldPricingMinWeightUnit6, @fldPricingWeightPenalty6, @fldPricingMaxWeight6, @fldPricingMaxWeightUnit6, @fldPricingMinWeight7, @fldPricingMinWeightUnit7, @fldPricingWeightPenalty7, @fldPricingMaxWeight7, @fldPricingMaxWeightUnit7)"
                ' Passing stTransaction is required. SqlClient refuses to run a command on a
                ' connection with a pending local transaction unless the command is enlisted in
                ' it. The Using block disposes only the command; the connection and transaction
                ' remain the caller's to close, commit or roll back.
                Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                    ' If the insert runs longer than 30 seconds, for example because it is blocked
                    ' by locks held by another transaction, SqlClient raises a SqlException, which
                    ' the catch below wraps.
                    cmdToExecute.CommandTimeout = 30
                    ' Each value is read from drRow by field-name key through the With block.
                    ' DBNull.Value is sent as SQL NULL. A value of Nothing, however, leaves the
                    ' parameter with no value, and SQL Server then fails the statement as missing
                    ' a parameter. No size is given for VarChar, so the length is taken from the
                    ' value supplied.
                    cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = .Item(FieldNamefldPricingCode)
                    cmdToExecute.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = .Item(FieldNamefldPricingName)
                    ' Weight limits and unit rates in slots 1 to 4 are sent as SQL money, which
                    ' holds four decimal places, so finer fractions do not survive the round trip.
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = .Item(FieldNamefldPricingMinWeight)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = .Item(FieldNamefldPricingMaxWeightUnit)
                    ' Fat thresholds, denture threshold units and denture levels are sent as Int.
                    ' A value that cannot be converted to an integer fails when the command
                    ' executes, not here.
                    cmdToExecute.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = .Item(FieldNamefldPricingMinFat)
                    cmdToExecute.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingMinFatPenalty)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = .Item(FieldNamefldPricingMinWeightUnit)
                    cmdToExecute.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingMSAPenalty)
                    cmdToExecute.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = .Item(FieldNamefldPricingDentureThreshold)
                    ' The parameter name keeps the same Thershold spelling as the column and its
                    ' placeholder; changing one without the others breaks the binding.
                    cmdToExecute.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingDentureThersholdPenalty)
                    cmdToExecute.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = .Item(FieldNamefldPricingDentureThresholdUnit)
                    cmdToExecute.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = .Item(FieldNamefldPricingDentureLevel1)
                    cmdToExecute.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingDentureLevel1Penalty)
                    cmdToExecute.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = .Item(FieldNamefldPricingDentureLevel2)
                    cmdToExecute.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingDentureLevel2Penalty)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = .Item(FieldNamefldPricingMinWeight2)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = .Item(FieldNamefldPricingMaxWeight2)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = .Item(FieldNamefldPricingMinWeightUnit2)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = .Item(FieldNamefldPricingMaxWeightUnit2)
                    cmdToExecute.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat1Min)
                    cmdToExecute.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingFat1Penalty)
                    ' Fat2Penalty is added before Fat1Max and Fat2Min, following the column list.
                    ' Because binding is by name, this order has no effect on which value goes to
                    ' which column.
                    cmdToExecute.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingFat2Penalty)
                    cmdToExecute.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat1Max)
                    cmdToExecute.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat2Max)
                    cmdToExecute.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat2Min)
                    cmdToExecute.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat3Min)
                    cmdToExecute.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat3Max)
                    cmdToExecute.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingFat3Penalty)
                    cmdToExecute.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat4Min)
                    cmdToExecute.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat4Max)
                    cmdToExecute.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingFat4Penalty)
                    cmdToExecute.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat5Min)
                    cmdToExecute.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = .Item(FieldNamefldPricingFat5Max)
                    cmdToExecute.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingFat5Penalty)
                    ' The plain MaxWeight column, with no number, sits after the fat bands in both
                    ' the SQL and the parameter list, away from MinWeight. It still binds by name
                    ' like the rest.
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = .Item(FieldNamefldPricingMaxWeight)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = .Item(FieldNamefldPricingMinWeight3)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = .Item(FieldNamefldPricingMinWeightUnit3)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = .Item(FieldNamefldPricingMaxWeight3)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = .Item(FieldNamefldPricingMaxWeightUnit3)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = .Item(FieldNamefldPricingMinWeight4)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = .Item(FieldNamefldPricingMinWeightUnit4)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = .Item(FieldNamefldPricingMaxWeightUnit4)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = .Item(FieldNamefldPricingMaxWeight4)
                    ' Penalties for weight slots 1 to 4 are money, like their bounds. Slots 5 to 7
                    ' below switch to Decimal.
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = .Item(FieldNamefldPricingWeightPenalty)
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = .Item(FieldNamefldPricingWeightPenalty2)
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = .Item(FieldNamefldPricingWeightPenalty3)
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = .Item(FieldNamefldPricingWeightPenalty4)
                    ' Slots 5 to 7 use SqlDbType.Decimal, not Money. No precision or scale is set
                    ' on these parameters, so both come from each value supplied, and the column's
                    ' own definition decides what is finally stored.
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMinWeight5)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMinWeightUnit5)
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingWeightPenalty5)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMaxWeight5)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMaxWeightUnit5)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMinWeight6)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMinWeightUnit6)
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingWeightPenalty6)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMaxWeight6)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMaxWeightUnit6)
                    ' Slot 7 is the last weight band; its five fields close both the column list
                    ' and the VALUES list, so any new band must be added to the SQL text and here
                    ' alike.
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMinWeight7)
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMinWeightUnit7)
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingWeightPenalty7)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMaxWeight7)
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = .Item(FieldNamefldPricingMaxWeightUnit7)
                    ' The affected-row count is ignored; success means the statement raised no
                    ' error. A key or constraint violation, or a type conversion failure, raises a
                    ' SqlException here. The transaction is left for the caller to roll back or
                    ' commit.
                    cmdToExecute.ExecuteNonQuery()
                End Using
            End With
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not wrapped as an ApplicationException
            ' and callers that check for it still see the original type.
            Throw
        Catch ex As Exception
            ' Any other failure is rethrown as an ApplicationException that names the table and
            ' keeps the original exception as InnerException, so SqlException details such as the
            ' error number stay available. This method does not roll back; the caller's handler
            ' must do that.
            Throw New System.ApplicationException("clsDbPricing.Insert: Error inserting record to table ""Pricing"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
