' Writes one row of the Pricing table back to SQL Server by running a single parameterized UPDATE
' over a connection the caller has already opened. The Update method takes every non-key column as
' an argument, binds each one to a named parameter, and finds the row by the pricing code, which
' is itself never changed. Nullable arguments passed as Nothing are stored as SQL NULL, while the
' plain Decimal and Integer arguments are always written as concrete values. The caller owns the
' connection's lifetime; only the command is created and disposed here. Any failure other than a
' thread abort reaches the caller as an ApplicationException that wraps the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

#Region "Update Method"

    ''' <summary>
    ''' Update Pricing record in table "Pricing".
    ''' </summary>
    ''' <param name="scConnection">Existing, open SqlConnection to SQL</param>
    ''' <param name="decfldPricingMinWeight">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeightUnit">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingMinFat">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinFatPenalty">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeightUnit">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeight2">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeight2">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeightUnit2">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeightUnit2">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat1Min">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingFat1Penalty">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingFat2Penalty">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat1Max">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat2Max">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat2Min">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat3Min">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat3Max">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingFat3Penalty">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat4Min">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat4Max">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingFat4Penalty">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat5Min">Parameter value may be passed as Nothing.</param>
    ''' <param name="intfldPricingFat5Max">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingFat5Penalty">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeight">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeight3">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeightUnit3">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeight3">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeightUnit3">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeight4">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeightUnit4">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeightUnit4">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeight4">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingWeightPenalty">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingWeightPenalty2">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingWeightPenalty3">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingWeightPenalty4">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeight5">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeightUnit5">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingWeightPenalty5">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeight5">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeightUnit5">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeight6">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeightUnit6">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingWeightPenalty6">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeight6">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeightUnit6">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeight7">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMinWeightUnit7">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingWeightPenalty7">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeight7">Parameter value may be passed as Nothing.</param>
    ''' <param name="decfldPricingMaxWeightUnit7">Parameter value may be passed as Nothing.</param>
    Friend Shared Overloads Sub Update(scConnection As SqlConnection, _
                       ByVal strfldPricingCode As String, _
                       ByVal strfldPricingName As String, _
                       ByVal decfldPricingMinWeight As Decimal?, _
                       ByVal decfldPricingMaxWeightUnit As Decimal?, _
                       ByVal intfldPricingMinFat As Integer?, _
                       ByVal decfldPricingMinFatPenalty As Decimal?, _
                       ByVal decfldPricingMinWeightUnit As Decimal?, _
                       ByVal decfldPricingMSAPenalty As Decimal, _
                       ByVal decfldPricingDentureThreshold As Decimal, _
                       ByVal decfldPricingDentureThersholdPenalty As Decimal, _
                       ByVal intfldPricingDentureThresholdUnit As Integer, _
                       ByVal intfldPricingDentureLevel1 As Integer, _
                       ByVal decfldPricingDentureLevel1Penalty As Decimal, _
                       ByVal intfldPricingDentureLevel2 As Integer, _
                       ByVal decfldPricingDentureLevel2Penalty As Decimal, _
                       ByVal decfldPricingMinWeight2 As Decimal?, _
                       ByVal decfldPricingMaxWeight2 As Decimal?, _
                       ByVal decfldPricingMinWeightUnit2 As Decimal?, _
                       ByVal decfldPricingMaxWeightUnit2 As Decimal?, _
                       ByVal intfldPricingFat1Min As Integer?, _
                       ByVal decfldPricingFat1Penalty As Decimal?, _
                       ByVal decfldPricingFat2Penalty As Decimal?, _
                       ByVal intfldPricingFat1Max As Integer?, _
                       ByVal intfldPricingFat2Max As Integer?, _
                       ByVal intfldPricingFat2Min As Integer?, _
                       ByVal intfldPricingFat3Min As Integer?, _
                       ByVal intfldPricingFat3Max As Integer?, _
                       ByVal decfldPricingFat3Penalty As Decimal?, _
                       ByVal intfldPricingFat4Min As Integer?, _
                       ByVal intfldPricingFat4Max As Integer?, _
                       ByVal decfldPricingFat4Penalty As Decimal?, _
                       ByVal intfldPricingFat5Min As Integer?, _
                       ByVal intfldPricingFat5Max As Integer?, _
                       ByVal decfldPricingFat5Penalty As Decimal?, _
                       ByVal decfldPricingMaxWeight As Decimal?, _
                       ByVal decfldPricingMinWeight3 As Decimal?, _
                       ByVal decfldPricingMinWeightUnit3 As Decimal?, _
                       ByVal decfldPricingMaxWeight3 As Decimal?, _
                       ByVal decfldPricingMaxWeightUnit3 As Decimal?, _
                       ByVal decfldPricingMinWeight4 As Decimal?, _
                       ByVal decfldPricingMinWeightUnit4 As Decimal?, _
                       ByVal decfldPricingMaxWeightUnit4 As Decimal?, _
                       ByVal decfldPricingMaxWeight4 As Decimal?, _
                       ByVal decfldPricingWeightPenalty As Decimal?, _
                       ByVal decfldPricingWeightPenalty2 As Decimal?, _
                       ByVal decfldPricingWeightPenalty3 As Decimal?, _
                       ByVal decfldPricingWeightPenalty4 As Decimal?, _
                       ByVal decfldPricingMinWeight5 As Decimal?, _
                       ByVal decfldPricingMinWeightUnit5 As Decimal?, _
                       ByVal decfldPricingWeightPenalty5 As Decimal?, _
                       ByVal decfldPricingMaxWeight5 As Decimal?, _
                       ByVal decfldPricingMaxWeightUnit5 As Decimal?, _
                       ByVal decfldPricingMinWeight6 As Decimal?, _
                       ByVal decfldPricingMinWeightUnit6 As Decimal?, _
                       ByVal decfldPricingWeightPenalty6 As Decimal?, _
                       ByVal decfldPricingMaxWeight6 As Decimal?, _
                       ByVal decfldPricingMaxWeightUnit6 As Decimal?, _
                       ByVal decfldPricingMinWeight7 As Decimal?, _
                       ByVal decfldPricingMinWeightUnit7 As Decimal?, _
                       ByVal decfldPricingWeightPenalty7 As Decimal?, _
                       ByVal decfldPricingMaxWeight7 As Decimal?, _
                       ByVal decfldPricingMaxWeightUnit7 As Decimal?)

        ' Every column except fldPricingCode is overwritten on each call, so a caller that wants
        ' to keep a stored value must pass it back in; there is no partial update. Each @name here
        ' needs a matching Parameters.Add below, or the server rejects the batch with an
        ' undeclared-variable error that surfaces as the wrapped ApplicationException. When
        ' appending a column, note that the last SET item ends with a space, not a comma, before
        ' WHERE. Rows are matched on fldPricingCode alone, so every row with that code is updated.
        Const strUpdate As String = "UPDATE [Pricing] " & _
                                    "SET [fldPricingName] = @fldPricingName, " & _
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

        ' The Try covers command creation, parameter binding and execution, so a binding problem
        ' and a server error during execution are reported to the caller in the same way.
        Try
            ' Using disposes the command but not scConnection, which is neither opened nor closed
            ' here: the caller must open it first and stays responsible for closing it. The
            ' command's Transaction property is never set, so SqlClient refuses to execute it
            ' while the connection has a pending local SqlTransaction.
            Using cmdToExecute As SqlCommand = New SqlCommand(strUpdate, scConnection)
                ' If the server has not finished the UPDATE within 30 seconds, ExecuteNonQuery
                ' throws a timeout SqlException, which is wrapped like any other error.
                cmdToExecute.CommandTimeout = 30

                ' The key is used only in the WHERE clause. SqlClient binds parameters by name, so
                ' the order of these Add calls does not need to follow the SET list or the
                ' argument list. No Size is given, so the length sent follows each string value.
                cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                ' Unlike the nullable arguments below, the two strings get no Nothing-to-DBNull
                ' mapping; they are bound exactly as passed.
                cmdToExecute.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = strfldPricingName

                ' Each nullable argument follows the same pattern: Nothing becomes DBNull.Value,
                ' so the column is set to SQL NULL; otherwise the unwrapped value is sent. For
                ' example, decfldPricingMinWeight = Nothing stores NULL in fldPricingMinWeight,
                ' while 250.5D stores 250.5. The explicit DBNull is what produces NULL, because
                ' SqlClient treats a parameter whose Value is Nothing as having no value at all
                ' rather than as NULL.
                If decfldPricingMinWeight Is Nothing Then
                    ' The NULL branch declares the same SqlDbType.Money as the value branch, so
                    ' the parameter's declared type is the same whichever branch runs.
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' The Else branch runs only when the argument has a value, so CType to Decimal
                    ' just unwraps it and cannot fail on an empty Nullable.
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = CType(decfldPricingMinWeight, Decimal)
                End If

                ' SqlDbType.Money carries four decimal places and a range of about plus or minus
                ' 922 trillion; a value outside that range makes the call fail rather than being
                ' stored.
                If decfldPricingMaxWeightUnit Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = CType(decfldPricingMaxWeightUnit, Decimal)
                End If

                ' Integer arguments are bound as SqlDbType.Int, which has the same 32-bit range as
                ' Integer, so no value that reaches here can overflow the parameter.
                If intfldPricingMinFat Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = CType(intfldPricingMinFat, Integer)
                End If

                ' This penalty and fldPricingMinFat are bound independently: a penalty with a NULL
                ' minimum, or the reverse, is stored as given, because nothing here checks that
                ' paired values are both present.
                If decfldPricingMinFatPenalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = CType(decfldPricingMinFatPenalty, Decimal)
                End If

                If decfldPricingMinWeightUnit Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = CType(decfldPricingMinWeightUnit, Decimal)
                End If

                ' These eight arguments are plain Decimal and Integer, not nullable, so they skip
                ' the DBNull mapping. Each call writes a concrete value to these columns and can
                ' never set them to NULL. A caller with no value must choose one, for example 0D,
                ' which is then stored as 0.
                cmdToExecute.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = decfldPricingMSAPenalty
                cmdToExecute.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = decfldPricingDentureThreshold
                cmdToExecute.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = decfldPricingDentureThersholdPenalty
                ' The unit and level values are Integer and bound as Int, while their penalties
                ' use Money, matching the Int/Money split of the nullable fields.
                cmdToExecute.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = intfldPricingDentureThresholdUnit
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = intfldPricingDentureLevel1
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel1Penalty
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = intfldPricingDentureLevel2
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel2Penalty

                ' The second weight group takes a minimum, a maximum and two unit values, and each
                ' of the four may be NULL on its own. For example, MinWeight2 = 200 with
                ' MaxWeight2 = Nothing stores 200 and NULL.
                If decfldPricingMinWeight2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = CType(decfldPricingMinWeight2, Decimal)
                End If

                If decfldPricingMaxWeight2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = CType(decfldPricingMaxWeight2, Decimal)
                End If

                If decfldPricingMinWeightUnit2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = CType(decfldPricingMinWeightUnit2, Decimal)
                End If

                If decfldPricingMaxWeightUnit2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = CType(decfldPricingMaxWeightUnit2, Decimal)
                End If

                ' Fat ranges arrive as Min/Max integer pairs, each with a Money penalty. They are
                ' never compared, so Fat1Min = 30 with Fat1Max = 20 is written exactly as passed;
                ' any ordering rule must be enforced by the caller or the database.
                If intfldPricingFat1Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = CType(intfldPricingFat1Min, Integer)
                End If

                If decfldPricingFat1Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = CType(decfldPricingFat1Penalty, Decimal)
                End If

                ' Fat2Penalty is bound before Fat1Max and Fat2Min, following the argument list
                ' rather than any grouping; reordering these blocks has no effect on the result.
                If decfldPricingFat2Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = CType(decfldPricingFat2Penalty, Decimal)
                End If

                ' Every block adds its parameter exactly once, in one branch or the other, so each
                ' @name in strUpdate is declared on every path through the method.
                If intfldPricingFat1Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = CType(intfldPricingFat1Max, Integer)
                End If

                If intfldPricingFat2Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = CType(intfldPricingFat2Max, Integer)
                End If

                If intfldPricingFat2Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = CType(intfldPricingFat2Min, Integer)
                End If

                ' Fat3 through Fat5 repeat the same min, max and penalty triple. Adding another
                ' range means extending the signature, the SET list and this sequence together,
                ' using the same parameter name in the SQL and in the Add call.
                If intfldPricingFat3Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = CType(intfldPricingFat3Min, Integer)
                End If

                If intfldPricingFat3Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = CType(intfldPricingFat3Max, Integer)
                End If

                If decfldPricingFat3Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = CType(decfldPricingFat3Penalty, Decimal)
                End If

                If intfldPricingFat4Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = CType(intfldPricingFat4Min, Integer)
                End If

                If intfldPricingFat4Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = CType(intfldPricingFat4Max, Integer)
                End If

                If decfldPricingFat4Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = CType(decfldPricingFat4Penalty, Decimal)
                End If

                ' Fat5 is the last fat range in both the SQL and the signature. The unnumbered
                ' MinFat and MinFatPenalty fields are bound earlier and sit outside this numbered
                ' series.
                If intfldPricingFat5Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = CType(intfldPricingFat5Min, Integer)
                End If

                If intfldPricingFat5Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = CType(intfldPricingFat5Max, Integer)
                End If

                If decfldPricingFat5Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = CType(decfldPricingFat5Penalty, Decimal)
                End If

                ' fldPricingMaxWeight, the unnumbered maximum, comes late in the argument list,
                ' after the fat ranges. Callers passing arguments by position must follow the
                ' signature order, and because neighbouring arguments share the Decimal? type, a
                ' swapped pair still compiles.
                If decfldPricingMaxWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = CType(decfldPricingMaxWeight, Decimal)
                End If

                ' Weight groups 3 and 4 keep the Money parameter type used by the earlier weight
                ' fields.
                If decfldPricingMinWeight3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = CType(decfldPricingMinWeight3, Decimal)
                End If

                If decfldPricingMinWeightUnit3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = CType(decfldPricingMinWeightUnit3, Decimal)
                End If

                If decfldPricingMaxWeight3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = CType(decfldPricingMaxWeight3, Decimal)
                End If

                If decfldPricingMaxWeightUnit3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = CType(decfldPricingMaxWeightUnit3, Decimal)
                End If

                ' Group 4 lists MinWeightUnit4 before MaxWeightUnit4 and puts MaxWeight4 last, and
                ' strUpdate uses the same order. Comparing the two side by side is the quickest
                ' check that no column was missed.
                If decfldPricingMinWeight4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = CType(decfldPricingMinWeight4, Decimal)
                End If

                If decfldPricingMinWeightUnit4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = CType(decfldPricingMinWeightUnit4, Decimal)
                End If

                If decfldPricingMaxWeightUnit4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = CType(decfldPricingMaxWeightUnit4, Decimal)
                End If

                ' MaxWeight4 comes after MaxWeightUnit4 here and in the signature, unlike group 3;
                ' binding by name still puts each value in its own column.
                If decfldPricingMaxWeight4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = CType(decfldPricingMaxWeight4, Decimal)
                End If

                ' The weight penalties for groups 1 to 4 are bound together as Money, separately
                ' from the weight fields they are numbered after.
                If decfldPricingWeightPenalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = CType(decfldPricingWeightPenalty, Decimal)
                End If

                ' Each of these penalties is optional on its own. Passing Nothing for
                ' WeightPenalty3 alone clears only fldPricingWeightPenalty3 and leaves the other
                ' penalties as passed.
                If decfldPricingWeightPenalty2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = CType(decfldPricingWeightPenalty2, Decimal)
                End If

                If decfldPricingWeightPenalty3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = CType(decfldPricingWeightPenalty3, Decimal)
                End If

                If decfldPricingWeightPenalty4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = CType(decfldPricingWeightPenalty4, Decimal)
                End If

                ' From group 5 onward the parameters use SqlDbType.Decimal instead of
                ' SqlDbType.Money. With no Precision or Scale set, SqlClient derives them from
                ' each value, so 12.75 is sent with scale 2, and the server then converts it to
                ' the column's own type.
                If decfldPricingMinWeight5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = CType(decfldPricingMinWeight5, Decimal)
                End If

                ' No rounding happens here. The server converts each value to the column type,
                ' which may round extra decimal places or raise an arithmetic overflow error that
                ' comes back wrapped.
                If decfldPricingMinWeightUnit5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = CType(decfldPricingMinWeightUnit5, Decimal)
                End If

                ' In groups 5 to 7 the penalty sits between the minimum and maximum fields, in
                ' both the SQL and the argument list.
                If decfldPricingWeightPenalty5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = CType(decfldPricingWeightPenalty5, Decimal)
                End If

                If decfldPricingMaxWeight5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = CType(decfldPricingMaxWeight5, Decimal)
                End If

                If decfldPricingMaxWeightUnit5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = CType(decfldPricingMaxWeightUnit5, Decimal)
                End If

                If decfldPricingMinWeight6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = CType(decfldPricingMinWeight6, Decimal)
                End If

                If decfldPricingMinWeightUnit6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = CType(decfldPricingMinWeightUnit6, Decimal)
                End If

                If decfldPricingWeightPenalty6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = CType(decfldPricingWeightPenalty6, Decimal)
                End If

                If decfldPricingMaxWeight6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = CType(decfldPricingMaxWeight6, Decimal)
                End If

                If decfldPricingMaxWeightUnit6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = CType(decfldPricingMaxWeightUnit6, Decimal)
                End If

                If decfldPricingMinWeight7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = CType(decfldPricingMinWeight7, Decimal)
                End If

                If decfldPricingMinWeightUnit7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = CType(decfldPricingMinWeightUnit7, Decimal)
                End If

                If decfldPricingWeightPenalty7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = CType(decfldPricingWeightPenalty7, Decimal)
                End If

                If decfldPricingMaxWeight7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = CType(decfldPricingMaxWeight7, Decimal)
                End If

                ' fldPricingMaxWeightUnit7 is the final SET column, the one with no trailing comma
                ' in strUpdate, so any column added after it needs that comma inserted.
                If decfldPricingMaxWeightUnit7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = CType(decfldPricingMaxWeightUnit7, Decimal)
                End If

                ' Runs the UPDATE and discards the returned row count. A code that matches no row
                ' completes silently with nothing changed, and a code that matches several rows
                ' updates all of them; callers that need to know must check separately.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ExceptionErr As System.Threading.ThreadAbortException
            ' The bare Throw rethrows the abort with its original stack. This Catch must stay
            ' above the System.Exception clause, because Catch clauses are tried in order and the
            ' general one would otherwise wrap the abort in an ApplicationException.
            Throw
        Catch ExceptionErr As System.Exception
            ' Every other failure, such as an unopened connection, a timeout, an overflow or a SQL
            ' error, is rethrown as an ApplicationException whose message names the method and
            ' table and then adds the original message. The original exception is kept as
            ' InnerException, so callers that want the SqlException details must look there rather
            ' than catching SqlException directly.
            Throw New ApplicationException("clsDbPricing.Update: Error updating record in table ""Pricing"": " & ExceptionErr.Message, ExceptionErr)
        End Try

    End Sub

#End Region

End Class
