' Writes changes to one row of the Pricing table, found by its fldPricingCode, through two
' overloads of Update. The first sets every pricing column from a clsDrPricing row, with each
' parameter typed explicitly. The second builds its SET clause from whatever SqlParameter objects
' the caller passes, so that only those columns change. Both open their own connection from
' modGlobals.Connection.PcsConnectionString, run one UPDATE, and dispose the connection when done,
' so no call order or shared state is involved. Any failure other than a thread abort reaches the
' caller as an ApplicationException that keeps the original exception as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

    ''' <summary>
    ''' Update a record in data table "Pricing"
    ''' </summary>
    ''' <param name="drRow">DataRow.</param>
    Friend Shared Overloads Sub Update(ByVal drRow As clsDrPricing)
        ' Everything from building the SQL to running it sits inside this Try, so that a failure
        ' at any step comes out as the same wrapped error.
        Try
            ' Each name in the SET list must match a real column of Pricing character for
            ' character, including fldPricingDentureThersholdPenalty, and each needs a matching
            ' parameter added below. fldPricingCode appears only in the WHERE clause, so this
            ' overload can select a record by its code but never change the code itself.
            Dim strSQL As String = _
                "UPDATE [Pricing] SET " & _
                    "[fldPricingName] = @fldPricingName, " & _
                    "[fldPricingMinWeight] = @fldPricingMinWeight, " & _
                    "[fldPricingMaxWeightUnit] = @fldPricingMaxWeightUnit, " & _
                    "[fldPricingMinFat] = @fldPricingMinFat, " & _
                    "[fldPricingMinFatPenalty] = @fldPricingMinFatPenalty, " & _
                    "[fldPricingMinWeightUnit] = @fldPricingMinWeightUnit, " & _
                    "[fldPricingMSAPenalty] = @fldPricingMSAPenalty, " & _
                    "[fldPricingDentureThreshold] = @fldPricingDentureThreshold, " & _
                    "[fldPricingDentureThersholdPenalty] = @fldPricingDentureThersholdPenalty, " & _
                    "[fldPricingDentureThresholdUnit] = @fldPricingDentureThresholdUnit, " & _
                    "[fldPricingDentureLevel1] = @fldPricingDentureLevel1, " & _
                    "[fldPricingDentureLevel1Penalty] = @fldPricingDentureLevel1Penalty, " & _
                    "[fldPricingDentureLevel2] = @fldPricingDentureLevel2, " & _
                    "[fldPricingDentureLevel2Penalty] = @fldPricingDentureLevel2Penalty, " & _
                    "[fldPricingMinWeight2] = @fldPricingMinWeight2, " & _
                    "[fldPricingMaxWeight2] = @fldPricingMaxWeight2, " & _
                    "[fldPricingMinWeightUnit2] = @fldPricingMinWeightUnit2, " & _
                    "[fldPricingMaxWeightUnit2] = @fldPricingMaxWeightUnit2, " & _
                    "[fldPricingFat1Min] = @fldPricingFat1Min, " & _
                    "[fldPricingFat1Penalty] = @fldPricingFat1Penalty, " & _
                    "[fldPricingFat2Penalty] = @fldPricingFat2Penalty, " & _
                    "[fldPricingFat1Max] = @fldPricingFat1Max, " & _
                    "[fldPricingFat2Max] = @fldPricingFat2Max, " & _
                    "[fldPricingFat2Min] = @fldPricingFat2Min, " & _
                    "[fldPricingFat3Min] = @fldPricingFat3Min, " & _
                    "[fldPricingFat3Max] = @fldPricingFat3Max, " & _
                    "[fldPricingFat3Penalty] = @fldPricingFat3Penalty, " & _
                    "[fldPricingFat4Min] = @fldPricingFat4Min, " & _
                    "[fldPricingFat4Max] = @fldPricingFat4Max, " & _
                    "[fldPricingFat4Penalty] = @fldPricingFat4Penalty, " & _
                    "[fldPricingFat5Min] = @fldPricingFat5Min, " & _
                    "[fldPricingFat5Max] = @fldPricingFat5Max, " & _
                    "[fldPricingFat5Penalty] = @fldPricingFat5Penalty, " & _
                    "[fldPricingMaxWeight] = @fldPricingMaxWeight, " & _
                    "[fldPricingMinWeight3] = @fldPricingMinWeight3, " & _
                    "[fldPricingMinWeightUnit3] = @fldPricingMinWeightUnit3, " & _
                    "[fldPricingMaxWeight3] = @fldPricingMaxWeight3, " & _
                    "[fldPricingMaxWeightUnit3] = @fldPricingMaxWeightUnit3, " & _
                    "[fldPricingMinWeight4] = @fldPricingMinWeight4, " & _
                    "[fldPricingMinWeightUnit4] = @fldPricingMinWeightUnit4, " & _
                    "[fldPricingMaxWeightUnit4] = @fldPricingMaxWeightUnit4, " & _
                    "[fldPricingMaxWeight4] = @fldPricingMaxWeight4, " & _
                    "[fldPricingWeightPenalty] = @fldPricingWeightPenalty, " & _
                    "[fldPricingWeightPenalty2] = @fldPricingWeightPenalty2, " & _
                    "[fldPricingWeightPenalty3] = @fldPricingWeightPenalty3, " & _
                    "[fldPricingWeightPenalty4] = @fldPricingWeightPenalty4, " & _
                    "[fldPricingMinWeight5] = @fldPricingMinWeight5, " & _
                    "[fldPricingMinWeightUnit5] = @fldPricingMinWeightUnit5, " & _
                    "[fldPricingWeightPenalty5] = @fldPricingWeightPenalty5, " & _
                    "[fldPricingMaxWeight5] = @fldPricingMaxWeight5, " & _
                    "[fldPricingMaxWeightUnit5] = @fldPricingMaxWeightUnit5, " & _
                    "[fldPricingMinWeight6] = @fldPricingMinWeight6, " & _
                    "[fldPricingMinWeightUnit6] = @fldPricingMinWeightUnit6, " & _
                    "[fldPricingWeightPenalty6] = @fldPricingWeightPenalty6, " & _
                    "[fldPricingMaxWeight6] = @fldPricingMaxWeight6, " & _
                    "[fldPricingMaxWeightUnit6] = @fldPricingMaxWeightUnit6, " & _
                    "[fldPricingMinWeight7] = @fldPricingMinWeight7, " & _
                    "[fldPricingMinWeightUnit7] = @fldPricingMinWeightUnit7, " & _
                    "[fldPricingWeightPenalty7] = @fldPricingWeightPenalty7, " & _
                    "[fldPricingMaxWeight7] = @fldPricingMaxWeight7, " & _
                    "[fldPricingMaxWeightUnit7] = @fldPricingMaxWeightUnit7 " & _
                "WHERE [fldPricingCode] = @fldPricingCode"
            ' The Using block disposes the connection even if Open or the command throws, so a
            ' failed update does not leave a connection open.
            Using cnUpdate As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnUpdate.Open()
                Using cmSQL As New SqlCommand(strSQL, cnUpdate)
                    ' The command may run for up to 30 seconds before SqlClient cancels it and
                    ' throws, and that exception is then wrapped by the handler below.
                    cmSQL.CommandTimeout = 30
                    ' SqlClient binds parameters by name, so the order of these Add calls does not
                    ' need to follow the order of the placeholders in the SQL text.
                    cmSQL.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingCode)
                    cmSQL.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingName)
                    ' Each SqlDbType here (Money, Int, VarChar, and Decimal further down) must
                    ' suit the value the row returns for that field. If the row returns
                    ' DBNull.Value, the column is set to NULL.
                    cmSQL.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight)
                    cmSQL.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit)
                    ' Fat limits and denture levels are sent as Int, while their penalties are
                    ' sent as Money.
                    cmSQL.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = drRow(FieldNamefldPricingMinFat)
                    cmSQL.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinFatPenalty)
                    cmSQL.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit)
                    cmSQL.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingMSAPenalty)
                    cmSQL.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureThreshold)
                    cmSQL.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureThersholdPenalty)
                    cmSQL.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureThresholdUnit)
                    cmSQL.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureLevel1)
                    cmSQL.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureLevel1Penalty)
                    cmSQL.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureLevel2)
                    cmSQL.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureLevel2Penalty)
                    cmSQL.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight2)
                    cmSQL.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight2)
                    cmSQL.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit2)
                    cmSQL.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit2)
                    cmSQL.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat1Min)
                    cmSQL.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat1Penalty)
                    cmSQL.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat2Penalty)
                    cmSQL.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat1Max)
                    cmSQL.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat2Max)
                    cmSQL.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat2Min)
                    cmSQL.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat3Min)
                    cmSQL.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat3Max)
                    cmSQL.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat3Penalty)
                    cmSQL.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat4Min)
                    cmSQL.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat4Max)
                    cmSQL.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat4Penalty)
                    cmSQL.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat5Min)
                    cmSQL.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat5Max)
                    cmSQL.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat5Penalty)
                    cmSQL.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight)
                    cmSQL.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight3)
                    cmSQL.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit3)
                    cmSQL.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight3)
                    cmSQL.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit3)
                    cmSQL.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight4)
                    cmSQL.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit4)
                    cmSQL.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit4)
                    cmSQL.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight4)
                    cmSQL.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty)
                    cmSQL.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty2)
                    cmSQL.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty3)
                    cmSQL.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty4)
                    ' From weight band 5 through band 7, minimum, maximum, unit and penalty are
                    ' sent as Decimal rather than Money.
                    cmSQL.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight5)
                    cmSQL.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit5)
                    cmSQL.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty5)
                    cmSQL.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight5)
                    cmSQL.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit5)
                    cmSQL.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight6)
                    cmSQL.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit6)
                    cmSQL.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty6)
                    cmSQL.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight6)
                    cmSQL.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit6)
                    cmSQL.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight7)
                    cmSQL.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit7)
                    cmSQL.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty7)
                    cmSQL.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight7)
                    cmSQL.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit7)
                    ' The returned count of affected rows is ignored. If no record has the given
                    ' code, nothing is updated and no error is raised, so the caller cannot tell
                    ' whether the update took effect.
                    cmSQL.ExecuteNonQuery()
                End Using
                ' This closes the connection on the success path, and the enclosing Using still
                ' disposes it.
                cnUpdate.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so that it is not turned into an
            ' ApplicationException by the general handler below.
            Throw
        Catch ex As Exception
            ' The message starts with the method name and carries the database or conversion
            ' message, and the original exception is kept as InnerException for diagnosis.
            Throw New ApplicationException("clsDbPricing.Update: " & _
                    "Error updating record in table ""Pricing"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update a record in data table "Pricing"
    ''' </summary>
    ''' <param name="aspParams">Array of SQL parameters.</param>
    Friend Shared Overloads Sub Update(ByVal strfldPricingCode As String, ByVal ParamArray aspParams() As SqlParameter)
        ' strSQL is declared outside the Try but is built and used only inside it.
        Dim strSQL As String
        ' Collects one "[column] = @column" fragment for each parameter the caller passes.
        Dim aryFieldUpdates As New System.Collections.Generic.List(Of String)
        Try
            ' Each parameter's name, minus the @ sign, is used as the column name. Parameter names
            ' must therefore equal Pricing column names: for example, "@fldPricingName" produces
            ' "[fldPricingName] = @fldPricingName".
            For Each spCur As SqlParameter In aspParams
                ' A name without a leading @ is rejected before any SQL is built. This
                ' ApplicationException is caught by the general handler below, so the caller
                ' receives it wrapped inside "clsDbPricing.Update: Error updating record...".
                If Not spCur.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spCur.ParameterName)
                End If
                ' TrimStart strips every leading @, not just one. A name such as "@@x" becomes the
                ' column "[x]" while the placeholder stays "@@x".
                aryFieldUpdates.Add("[" & spCur.ParameterName.TrimStart("@"c) & "] = " & spCur.ParameterName)
            Next
            ' The fragments are joined with commas. Two parameters give, for example, "SET [a] =
            ' @a, [b] = @b WHERE ...". With no parameters the SET list is empty, the server
            ' rejects the statement, and the error is wrapped below.
            strSQL = "UPDATE [Pricing] SET " & String.Join(", ", aryFieldUpdates.ToArray) & " WHERE [fldPricingCode] = @fldPricingCode"
            Using cnUpdate As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnUpdate.Open()
                Using cmSQL As New SqlCommand(strSQL, cnUpdate)
                    cmSQL.CommandTimeout = 30
                    ' The key comes from the separate string argument rather than the parameter
                    ' array, so it sets the WHERE clause and never appears in the SET list.
                    cmSQL.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                    ' AddRange adds the caller's own SqlParameter objects to this command. A
                    ' parameter that already belongs to another command's collection causes an
                    ' exception here, which is then wrapped.
                    cmSQL.Parameters.AddRange(aspParams)
                    ' As in the row overload, a code that matches no record updates nothing, and
                    ' no error results.
                    cmSQL.ExecuteNonQuery()
                End Using
                ' This closes the connection on the success path, and Using still disposes it if
                ' anything above throws.
                cnUpdate.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unchanged rather than being wrapped.
            Throw
        Catch ex As Exception
            ' The wrapping is the same as in the row overload, so callers can handle failures from
            ' both overloads in the same way.
            Throw New ApplicationException("clsDbPricing.Update: " & _
                    "Error updating record in table ""Pricing"": " & ex.Message, ex)
        End Try
    End Sub

End Class
