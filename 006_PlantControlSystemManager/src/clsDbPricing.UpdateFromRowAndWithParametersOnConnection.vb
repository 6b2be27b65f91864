' Writes edits to rows of the Pricing table, each picked by its fldPricingCode, over a
' SqlConnection the caller supplies and must already have open, since neither overload opens or
' closes it. One overload copies every editable column from a typed pricing row into a fixed
' UPDATE. The other builds the SET list from whatever parameters the caller passes, using each
' parameter's name as the column name. Both bind the key as @fldPricingCode, allow 30 seconds, and
' run the statement once with ExecuteNonQuery. Both let a thread abort pass unchanged and wrap
' every other error in an ApplicationException that names the method and table.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

    ''' <summary>
    ''' Full-row update. Each column in the SET list gets the value the row's Item returns for the
    ''' matching field-name constant, passed on without checks, so a DBNull there writes NULL. The
    ''' key column appears only in the WHERE clause, so this overload can never change a row's code.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDbPricing.clsDrPricing)

        Try

            ' Every @name placeholder in this text must match, character for character, a
            ' parameter added below, including the fldPricingDentureThersholdPenalty spelling. A
            ' placeholder with no added parameter makes SQL Server reject the batch when it runs.
            ' Columns not listed here keep their stored values.
            Dim strSql As String = _
                "UPDATE [Pricing] " & _
                       "SET [fldPricingName] = @fldPricingName, [fldPricingMinWeight] = @fldPricingMinWeight, [fldPricingMaxWeightUnit] = @fldPricingMaxWeightUnit, [fldPricingMinFat] = @fldPricingMinFat, [fldPricingMinFatPenalty] = @fldPricingMinFatPenalty, [fldPricingMinWeightUnit] = @fldPricingMinWeightUnit, [fldPricingMSAPenalty] = @fldPricingMSAPenalty, [fldPricingDentureThreshold] = @fldPricingDentureThreshold, [fldPricingDentureThersholdPenalty] = @fldPricingDentureThersholdPenalty, [fldPricingDentureThresholdUnit] = @fldPricingDentureThresholdUnit, [fldPricingDentureLevel1] = @fldPricingDentureLevel1, [fldPricingDentureLevel1Penalty] = @fldPricingDentureLevel1Penalty, [fldPricingDentureLevel2] = @fldPricingDentureLevel2, [fldPricingDentureLevel2Penalty] = @fldPricingDentureLevel2Penalty, [fldPricingMinWeight2] = @fldPricingMinWeight2, [fldPricingMaxWeight2] = @fldPricingMaxWeight2, [fldPricingMinWeightUnit2] = @fldPricingMinWeightUnit2, [fldPricingMaxWeightUnit2] = @fldPricingMaxWeightUnit2, [fldPricingFat1Min] = @fldPricingFat1Min, [fldPricingFat1Penalty] = @fldPricingFat1Penalty, [fldPricingFat2Penalty] = @fldPricingFat2Penalty, [fldPricingFat1Max] = @fldPricingFat1Max, [fldPricingFat2Max] = @fldPricingFat2Max, [fldPricingFat2Min] = @fldPricingFat2Min, [fldPricingFat3Min] = @fldPricingFat3Min, [fldPricingFat3Max] = @fldPricingFat3Max, [fldPricingFat3Penalty] = @fldPricingFat3Penalty, [fldPricingFat4Min] = @fldPricingFat4Min, [fldPricingFat4Max] = @fldPricingFat4Max, [fldPricingFat4Penalty] = @fldPricingFat4Penalty, [fldPricingFat5Min] = @fldPricingFat5Min, [fldPricingFat5Max] = @fldPricingFat5Max, [fldPricingFat5Penalty] = @fldPricingFat5Penalty, [fldPricingMaxWeight] = @fldPricingMaxWeight, [fldPricingMinWeight3] = @fldPricingMinWeight3, [fldPricingMinWeightUnit3] = @fldPricingMinWeightUnit3, [fldPricingMaxWeight3] = @fldPricingMaxWeight3, [fldPricingMaxWeightUnit3] = @fldPricingMaxWeightUnit3, [fldPricingMinWeight4] = @fldPricingMinWeight4, [fldPricingMinWeightUnit4] = @fldPricingMinWeightUnit4, [fldPricingMaxWeightUnit4] = @fldPricingMaxWeightUnit4, [fldPricingMaxWeight4] = @fldPricingMaxWeight4, [fldPricingWeightPenalty] = @fldPricingWeightPenalty, [fldPricingWeightPenalty2] = @fldPricingWeightPenalty2, [fldPricingWeightPenalty3] = @fldPricingWeightPenalty3, [fldPricingWeightPenalty4] = @fldPricingWeightPenalty4, [fldPricingMinWeight5] = @fldPricingMinWeight5, [fldPricingMinWeightUnit5] = @fldPricingMinWeightUnit5, [fldPricingWeightPenalty5] = @fldPricingWeightPenalty5, [fldPricingMaxWeight5] = @fldPricingMaxWeight5, [fldPricingMaxWeightUnit5] = @fldPricingMaxWeightUnit5, [fldPricingMinWeight6] = @fldPricingMinWeight6, [fldPricingMinWeightUnit6] = @fldPricingMinWeightUnit6, [fldPricingWeightPenalty6] = @fldPricingWeightPenalty6, [fldPricingMaxWeight6] = @fldPricingMaxWeight6, [fldPricingMaxWeightUnit6] = @fldPricingMaxWeightUnit6, [fldPricingMinWeight7] = @fldPricingMinWeight7, [fldPricingMinWeightUnit7] = @fldPricingMinWeightUnit7, [fldPricingWeightPenalty7] = @fldPricingWeightPenalty7, [fldPricingMaxWeight7] = @fldPricingMaxWeight7, [fldPricingMaxWeightUnit7] = @fldPricingMaxWeightUnit7 " & _
                "WHERE [fldPricingCode] = @fldPricingCode"

            ' The Using block disposes only the command; the connection stays with the caller, who
            ' may run further commands on it.
            Using sqlCmd As New SqlCommand(strSql, scConnection)

                ' A statement that runs longer than 30 seconds raises a SqlException, which the
                ' general Catch below wraps.
                sqlCmd.CommandTimeout = 30

                ' SqlClient binds parameters by name, so the order of these Add calls does not
                ' have to follow the order of the SET list. The declared SqlDbType controls how
                ' each boxed row value is converted when the command runs.
                sqlCmd.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow.Item(clsDbPricing.FieldNamefldPricingCode)
				sqlCmd.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = drRow.Item(clsDbPricing.FieldNamefldPricingName)
                ' Weight limits, weight units and penalties in this first block are sent as Money,
                ' so their values must convert to a decimal amount.
                sqlCmd.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeight)
                sqlCmd.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeightUnit)
                ' Fat limits, the denture threshold unit and the denture levels are sent as Int,
                ' so a value with a fractional part, or one that will not convert to an integer,
                ' fails when the command runs.
                sqlCmd.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinFat)
                sqlCmd.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinFatPenalty)
                sqlCmd.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeightUnit)
				sqlCmd.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMSAPenalty)
                sqlCmd.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingDentureThreshold)
                sqlCmd.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingDentureThersholdPenalty)
                sqlCmd.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingDentureThresholdUnit)
                sqlCmd.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingDentureLevel1)
                sqlCmd.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingDentureLevel1Penalty)
                sqlCmd.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingDentureLevel2)
                sqlCmd.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingDentureLevel2Penalty)
                sqlCmd.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeight2)
                sqlCmd.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeight2)
                sqlCmd.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeightUnit2)
                sqlCmd.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeightUnit2)
				sqlCmd.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat1Min)
                sqlCmd.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat1Penalty)
                sqlCmd.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat2Penalty)
                sqlCmd.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat1Max)
                sqlCmd.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat2Max)
                sqlCmd.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat2Min)
                sqlCmd.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat3Min)
                sqlCmd.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat3Max)
                sqlCmd.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat3Penalty)
                sqlCmd.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat4Min)
                sqlCmd.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat4Max)
                sqlCmd.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat4Penalty)
                sqlCmd.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat5Min)
                sqlCmd.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat5Max)
                sqlCmd.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingFat5Penalty)
                sqlCmd.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeight)
                sqlCmd.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeight3)
                sqlCmd.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeightUnit3)
                sqlCmd.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeight3)
                sqlCmd.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeightUnit3)
				sqlCmd.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeight4)
                sqlCmd.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeightUnit4)
                sqlCmd.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeightUnit4)
                sqlCmd.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeight4)
                sqlCmd.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingWeightPenalty)
                sqlCmd.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingWeightPenalty2)
                sqlCmd.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingWeightPenalty3)
                sqlCmd.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = drRow.Item(clsDbPricing.FieldNamefldPricingWeightPenalty4)
                ' From the fifth weight band on, the fields are sent as Decimal instead of Money.
                ' No precision or scale is set on these parameters, so SqlClient takes them from
                ' each value it is given.
                sqlCmd.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeight5)
                sqlCmd.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeightUnit5)
                sqlCmd.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingWeightPenalty5)
                sqlCmd.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeight5)
                sqlCmd.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeightUnit5)
                sqlCmd.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeight6)
                sqlCmd.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeightUnit6)
                sqlCmd.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingWeightPenalty6)
                sqlCmd.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeight6)
                sqlCmd.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeightUnit6)
                sqlCmd.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeight7)
                sqlCmd.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMinWeightUnit7)
                sqlCmd.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingWeightPenalty7)
                sqlCmd.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeight7)
                sqlCmd.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = drRow.Item(clsDbPricing.FieldNamefldPricingMaxWeightUnit7)

                ' The count of affected rows is discarded. A code that matches no row updates
                ' nothing and raises no error, so callers cannot tell a missing row from a
                ' successful write.
                sqlCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' The abort is rethrown as-is so that it does not turn into the ApplicationException
            ' below.
            Throw

        Catch ex As System.Exception
            ' The original exception is kept as InnerException. Its message is appended after a
            ' fixed prefix, so callers can see the SQL Server text.
            Throw New System.ApplicationException("clsDbPricing.Update: " & _
                                                  "Error updating record in table ""Pricing"": " & _
                                                  ex.Message, ex)
        End Try

    End Sub

    Friend Shared Overloads Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
                                             ByVal strfldPricingCode As String, _
                                             ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Collects one "[column] = @column" item per caller parameter, in the order the parameters
        ' were passed.
        Dim strFieldList As New System.Collections.Generic.List(Of String)
        Try

            For Each sp As SqlClient.SqlParameter In aspParams
                ' This throw happens inside the Try, so the general Catch wraps it as well. The
                ' caller sees "clsDbPricing.Update: Error updating record in table "Pricing":
                ' Parameter name missing leading '@'..." rather than the bare message.
                If (Not sp.ParameterName.StartsWith("@")) Then _
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ' TrimStart removes every leading '@', not just one. A name like "@@x" would
                ' therefore give the column [x] but keep @@x as the placeholder. The name goes
                ' into the SQL text inside brackets, while the value is still sent as a bound
                ' parameter.
                strFieldList.Add("[" & sp.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            ' With no caller parameters the list is empty and the text reads "SET  WHERE ...",
            ' which SQL Server rejects. The resulting SqlException comes back wrapped by the Catch
            ' below.
            Dim strSql As String = _
                "UPDATE [Pricing] " & _
                       "SET " & String.Join(", ", strFieldList.ToArray) & " " & _
                "WHERE [fldPricingCode] = @fldPricingCode"

            Using sqlCmd As New SqlClient.SqlCommand(strSql, scConnection)

                sqlCmd.CommandTimeout = 30

                ' The key parameter is added first and typed as VarChar, whatever type the column
                ' has. Its value comes from the separate argument, not from the caller's parameter
                ' list.
                sqlCmd.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                ' The caller's SqlParameter objects are attached as they are, so each one keeps
                ' the type, size and value the caller gave it.
                sqlCmd.Parameters.AddRange(aspParams)

                ' As in the full-row overload, the affected-row count is ignored, so an unmatched
                ' code changes nothing without an error.
                sqlCmd.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, as in the other overload.
            Throw

        Catch ex As System.Exception
            ' The message prefix matches the full-row overload's exactly, so the text alone does
            ' not show which overload failed. The stack trace and InnerException do show it.
            Throw New System.ApplicationException("clsDbPricing.Update: " & _
                                                  "Error updating record in table ""Pricing"": " & _
                                                  ex.Message, ex)
        End Try

    End Sub

End Class
