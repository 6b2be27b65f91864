' Writes one Pricing row's settings back to the database inside a transaction that the caller
' supplies. The shared Update builds a fixed, parameterised UPDATE keyed on the pricing code. It
' binds each argument to a named parameter, turning absent nullable values into database NULLs,
' and runs the statement on the caller's open connection. Nothing is kept between calls: the
' caller opens the connection and begins the transaction before calling, then commits or rolls
' back afterwards. Failures other than thread aborts reach the caller wrapped in an
' ApplicationException that holds the original error as its inner exception.
Partial Friend NotInheritable Class clsDbPricing

    ''' <summary>
    ''' Overwrites every non-key column of each Pricing row whose code equals strfldPricingCode.
    ''' There is no partial update, so a caller that wants to keep a column unchanged must pass its
    ''' current value back in. Arguments are positional, and many neighbours share the type
    ''' Nullable(Of Decimal), so two swapped arguments still compile. Their order also differs from
    ''' the column order in the SQL; for example, decfldPricingMaxWeight comes after the Fat5 group.
    ''' Arguments typed plain Decimal or Integer can never be Nothing, so this method can never set
    ''' those columns to NULL.
    ''' </summary>
    Friend Overloads Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal strfldPricingCode As String, ByVal strfldPricingName As String, ByVal decfldPricingMinWeight As Nullable(Of Decimal), ByVal decfldPricingMaxWeightUnit As Nullable(Of Decimal), ByVal intfldPricingMinFat As Nullable(Of Integer), ByVal decfldPricingMinFatPenalty As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit As Nullable(Of Decimal), ByVal decfldPricingMSAPenalty As Decimal, ByVal decfldPricingDentureThreshold As Decimal, ByVal decfldPricingDentureThersholdPenalty As Decimal, ByVal intfldPricingDentureThresholdUnit As Integer, ByVal intfldPricingDentureLevel1 As Integer, ByVal decfldPricingDentureLevel1Penalty As Decimal, ByVal intfldPricingDentureLevel2 As Integer, ByVal decfldPricingDentureLevel2Penalty As Decimal, ByVal decfldPricingMinWeight2 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight2 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit2 As Nullable(Of Decimal), ByVal decfldPricingMaxWeightUnit2 As Nullable(Of Decimal), ByVal intfldPricingFat1Min As Nullable(Of Integer), ByVal decfldPricingFat1Penalty As Nullable(Of Decimal), ByVal decfldPricingFat2Penalty As Nullable(Of Decimal), ByVal intfldPricingFat1Max As Nullable(Of Integer), ByVal intfldPricingFat2Max As Nullable(Of Integer), ByVal intfldPricingFat2Min As Nullable(Of Integer), ByVal intfldPricingFat3Min As Nullable(Of Integer), ByVal intfldPricingFat3Max As Nullable(Of Integer), ByVal decfldPricingFat3Penalty As Nullable(Of Decimal), ByVal intfldPricingFat4Min As Nullable(Of Integer), ByVal intfldPricingFat4Max As Nullable(Of Integer), ByVal decfldPricingFat4Penalty As Nullable(Of Decimal), ByVal intfldPricingFat5Min As Nullable(Of Integer), ByVal intfldPricingFat5Max As Nullable(Of Integer), ByVal decfldPricingFat5Penalty As Nullable(Of Decimal), ByVal decfldPricingMaxWeight As Nullable(Of Decimal), ByVal decfldPricingMinWeight3 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit3 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight3 As Nullable(Of Decimal), ByVal decfldPricingMaxWeightUnit3 As Nullable(Of Decimal), ByVal decfldPricingMinWeight4 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit4 As Nullable(Of Decimal), ByVal decfldPricingMaxWeightUnit4 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight4 As Nullable(Of Decimal), ByVal decfldPricingWeightPenalty As Nullable(Of Decimal), ByVal decfldPricingWeightPenalty2 As Nullable(Of Decimal), ByVal decfldPricingWeightPenalty3 As Nullable(Of Decimal), ByVal decfldPricingWeightPenalty4 As Nullable(Of Decimal), ByVal decfldPricingMinWeight5 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit5 As Nullable(Of Decimal), ByVal decfldPricingWeightPenalty5 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight5 As Nullable(Of Decimal), ByVal decfldPricingMaxWeightUnit5 As Nullable(Of Decimal), ByVal decfldPricingMinWeight6 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit6 As Nullable(Of Decimal), ByVal decfldPricingWeightPenalty6 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight6 As Nullable(Of Decimal), ByVal decfldPricingMaxWeightUnit6 As Nullable(Of Decimal), ByVal decfldPricingMinWeight7 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit7 As Nullable(Of Decimal), ByVal decfldPricingWeightPenalty7 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight7 As Nullable(Of Decimal), ByVal decfldPricingMaxWeightUnit7 As Nullable(Of Decimal))
        ' The Try covers both building the command and executing it, so an error from any
        ' Parameters.Add call or from the server reaches the Catch blocks at the end.
        Try
            ' The SQL text is constant and every value enters through an @-parameter, so argument
            ' contents never change the statement itself. fldPricingCode appears only in the WHERE
            ' clause, so this method cannot change a row's code. If no row has that code, the
            ' UPDATE affects zero rows and raises no error. Each @name here needs exactly one
            ' matching Parameters.Add below, or the server rejects the statement. Adding a column
            ' therefore means editing three places: the signature, this SET list and a matching
            ' Add.
            Dim strSQL As String = "UPDATE [Pricing] " & _
                                   "SET [fldPricingName] = @fldPricingName, [fldPricingMinWeight] = @fldPricingMinWeight, [fldPricingMaxWeightUnit] = @fldPricingMaxWeightUnit, [fldPricingMinFat] = @fldPricingMinFat, [fldPricingMinFatPenalty] = @fldPricingMinFatPenalty, [fldPricingMinWeightUnit] = @fldPricingMinWeightUnit, [fldPricingMSAPenalty] = @fldPricingMSAPenalty, [fldPricingDentureThreshold] = @fldPricingDentureThreshold, [fldPricingDentureThersholdPenalty] = @fldPricingDentureThersholdPenalty, [fldPricingDentureThresholdUnit] = @fldPricingDentureThresholdUnit, [fldPricingDentureLevel1] = @fldPricingDentureLevel1, [fldPricingDentureLevel1Penalty] = @fldPricingDentureLevel1Penalty, [fldPricingDentureLevel2] = @fldPricingDentureLevel2, [fldPricingDentureLevel2Penalty] = @fldPricingDentureLevel2Penalty, [fldPricingMinWeight2] = @fldPricingMinWeight2, [fldPricingMaxWeight2] = @fldPricingMaxWeight2, [fldPricingMinWeightUnit2] = @fldPricingMinWeightUnit2, [fldPricingMaxWeightUnit2] = @fldPricingMaxWeightUnit2, [fldPricingFat1Min] = @fldPricingFat1Min, [fldPricingFat1Penalty] = @fldPricingFat1Penalty, [fldPricingFat2Penalty] = @fldPricingFat2Penalty, [fldPricingFat1Max] = @fldPricingFat1Max, [fldPricingFat2Max] = @fldPricingFat2Max, [fldPricingFat2Min] = @fldPricingFat2Min, [fldPricingFat3Min] = @fldPricingFat3Min, [fldPricingFat3Max] = @fldPricingFat3Max, [fldPricingFat3Penalty] = @fldPricingFat3Penalty, [fldPricingFat4Min] = @fldPricingFat4Min, [fldPricingFat4Max] = @fldPricingFat4Max, [fldPricingFat4Penalty] = @fldPricingFat4Penalty, [fldPricingFat5Min] = @fldPricingFat5Min, [fldPricingFat5Max] = @fldPricingFat5Max, [fldPricingFat5Penalty] = @fldPricingFat5Penalty, [fldPricingMaxWeight] = @fldPricingMaxWeight, [fldPricingMinWeight3] = @fldPricingMinWeight3, [fldPricingMinWeightUnit3] = @fldPricingMinWeightUnit3, [fldPricingMaxWeight3] = @fldPricingMaxWeight3, [fldPricingMaxWeightUnit3] = @fldPricingMaxWeightUnit3, [fldPricingMinWeight4] = @fldPricingMinWeight4, [fldPricingMinWeightUnit4] = @fldPricingMinWeightUnit4, [fldPricingMaxWeightUnit4] = @fldPricingMaxWeightUnit4, [fldPricingMaxWeight4] = @fldPricingMaxWeight4, [fldPricingWeightPenalty] = @fldPricingWeightPenalty, [fldPricingWeightPenalty2] = @fldPricingWeightPenalty2, [fldPricingWeightPenalty3] = @fldPricingWeightPenalty3, [fldPricingWeightPenalty4] = @fldPricingWeightPenalty4, [fldPricingMinWeight5] = @fldPricingMinWeight5, [fldPricingMinWeightUnit5] = @fldPricingMinWeightUnit5, [fldPricingWeightPenalty5] = @fldPricingWeightPenalty5, [fldPricingMaxWeight5] = @fldPricingMaxWeight5, [fldPricingMaxWeightUnit5] = @fldPricingMaxWeightUnit5, [fldPricingMinWeight6] = @fldPricingMinWeight6, [fldPricingMinWeightUnit6] = @fldPricingMinWeightUnit6, [fldPricingWeightPenalty6] = @fldPricingWeightPenalty6, [fldPricingMaxWeight6] = @fldPricingMaxWeight6, [fldPricingMaxWeightUnit6] = @fldPricingMaxWeightUnit6, [fldPricingMinWeight7] = @fldPricingMinWeight7, [fldPricingMinWeightUnit7] = @fldPricingMinWeightUnit7, [fldPricingWeightPenalty7] = @fldPricingWeightPenalty7, [fldPricingMaxWeight7] = @fldPricingMaxWeight7, [fldPricingMaxWeightUnit7] = @fldPricingMaxWeightUnit7 " & _
                                   "WHERE [fldPricingCode] = @fldPricingCode"

            ' The command runs on the caller's connection and is enlisted in stTransaction.
            ' SqlClient refuses to execute a command on a connection with a pending local
            ' transaction unless the command carries that transaction, so passing it is required.
            ' The connection must already be open. Using disposes only the command; the connection
            ' and the transaction stay owned by the caller.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The value is in seconds. If the statement runs longer, an exception is raised
                ' and wrapped below, and the transaction is left open for the caller to roll back.
                cmdToExecute.CommandTimeout = 30
                ' No Size is given, so the VarChar length follows the string passed in. The code
                ' and the name are assigned directly, without the DBNull check used for the
                ' nullable arguments. A Nothing string therefore leaves the parameter value null,
                ' which SqlClient treats as a parameter that was not supplied.
                cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                ' The name is written as given. Since it is part of every call, a caller that only
                ' changes weights must still resend the existing name.
                cmdToExecute.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = strfldPricingName
                ' This pattern repeats for every Nullable argument. A Nullable without a value
                ' boxes to Nothing, and a parameter whose Value is Nothing is not sent, which
                ' makes the statement fail. DBNull.Value is sent instead, so the column becomes
                ' NULL. For example, Nothing here stores NULL in fldPricingMinWeight, while 12.5
                ' stores 12.5.
                If decfldPricingMinWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' Boxing a Nullable that has a value yields the plain Decimal, so the Money
                    ' parameter receives the number itself rather than a wrapper. Money keeps four
                    ' decimal places.
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = decfldPricingMinWeight
                End If
                ' Each column is checked on its own, so a band may have a weight limit set while
                ' its unit value is NULL, or the reverse.
                If decfldPricingMaxWeightUnit.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = decfldPricingMaxWeightUnit
                End If
                ' Integer-valued fields use SqlDbType.Int. A fat minimum of 4 is sent as 4, and
                ' Nothing becomes NULL as above.
                If intfldPricingMinFat.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = intfldPricingMinFat
                End If
                ' The penalty and the minimum are independent, so a row can hold a penalty with a
                ' NULL minimum. Whatever pairing the caller sends is stored.
                If decfldPricingMinFatPenalty.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = decfldPricingMinFatPenalty
                End If
                If decfldPricingMinWeightUnit.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = decfldPricingMinWeightUnit
                End If
                ' The eight denture and MSA values below are not nullable and are always written
                ' with their value. Passing 0 stores 0, not NULL, so these columns can be zeroed
                ' but never cleared. The thresholds and penalties go as Money, and the unit and
                ' level values go as Int.
                cmdToExecute.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = decfldPricingMSAPenalty
                cmdToExecute.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = decfldPricingDentureThreshold
                cmdToExecute.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = decfldPricingDentureThersholdPenalty
                ' The parameter name keeps the spelling used in the SET list. Names are matched
                ' exactly, so renaming one side alone breaks the statement.
                cmdToExecute.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = intfldPricingDentureThresholdUnit
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = intfldPricingDentureLevel1
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel1Penalty
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = intfldPricingDentureLevel2
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel2Penalty
                ' The second weight band binds its minimum, maximum and both unit values, each
                ' independently nullable. Any ordering between a band's minimum and maximum is
                ' left to the caller, because the values are stored exactly as passed.
                If decfldPricingMinWeight2.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = decfldPricingMinWeight2
                End If
                If decfldPricingMaxWeight2.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = decfldPricingMaxWeight2
                End If
                If decfldPricingMinWeightUnit2.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = decfldPricingMinWeightUnit2
                End If
                If decfldPricingMaxWeightUnit2.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = decfldPricingMaxWeightUnit2
                End If
                ' Fat groups 1 to 5 each have a Min, a Max and a Penalty. They are added in a
                ' mixed order, for example Fat1Penalty and Fat2Penalty before Fat1Max. This works
                ' because SqlClient binds parameters by name, not by position.
                If intfldPricingFat1Min.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = intfldPricingFat1Min
                End If
                If decfldPricingFat1Penalty.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = decfldPricingFat1Penalty
                End If
                If decfldPricingFat2Penalty.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = decfldPricingFat2Penalty
                End If
                ' Fat1Max is bound only after both penalties and before Fat2Min. Following the
                ' signature order rather than grouping by band is harmless here for the same
                ' name-binding reason.
                If intfldPricingFat1Max.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = intfldPricingFat1Max
                End If
                If intfldPricingFat2Max.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = intfldPricingFat2Max
                End If
                If intfldPricingFat2Min.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = intfldPricingFat2Min
                End If
                ' Groups 3 to 5 follow the Min, Max, Penalty order. Each value is NULL-converted
                ' separately, so a group can be partly filled.
                If intfldPricingFat3Min.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = intfldPricingFat3Min
                End If
                If intfldPricingFat3Max.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = intfldPricingFat3Max
                End If
                If decfldPricingFat3Penalty.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = decfldPricingFat3Penalty
                End If
                If intfldPricingFat4Min.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = intfldPricingFat4Min
                End If
                If intfldPricingFat4Max.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = intfldPricingFat4Max
                End If
                If decfldPricingFat4Penalty.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = decfldPricingFat4Penalty
                End If
                If intfldPricingFat5Min.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = intfldPricingFat5Min
                End If
                If intfldPricingFat5Max.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = intfldPricingFat5Max
                End If
                If decfldPricingFat5Penalty.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = decfldPricingFat5Penalty
                End If
                ' The first band's maximum weight is bound here, after the fat groups, matching
                ' where it sits in the signature. It still fills fldPricingMaxWeight correctly
                ' because binding is by name.
                If decfldPricingMaxWeight.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = decfldPricingMaxWeight
                End If
                ' Bands 3 and 4 repeat the minimum, unit and maximum pattern with Money
                ' parameters. In band 4, the unit maximum is added before the maximum itself,
                ' following the signature.
                If decfldPricingMinWeight3.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = decfldPricingMinWeight3
                End If
                If decfldPricingMinWeightUnit3.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = decfldPricingMinWeightUnit3
                End If
                If decfldPricingMaxWeight3.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = decfldPricingMaxWeight3
                End If
                If decfldPricingMaxWeightUnit3.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = decfldPricingMaxWeightUnit3
                End If
                If decfldPricingMinWeight4.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = decfldPricingMinWeight4
                End If
                If decfldPricingMinWeightUnit4.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = decfldPricingMinWeightUnit4
                End If
                If decfldPricingMaxWeightUnit4.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = decfldPricingMaxWeightUnit4
                End If
                If decfldPricingMaxWeight4.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = decfldPricingMaxWeight4
                End If
                ' The unnumbered WeightPenalty and penalties 2 to 4 are sent as Money, one per
                ' weight band 1 to 4. Each is NULL when its argument has no value.
                If decfldPricingWeightPenalty.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = decfldPricingWeightPenalty
                End If
                ' A penalty is stored whether or not its band's limits are set. Any link between a
                ' penalty and its band's limits is not enforced here.
                If decfldPricingWeightPenalty2.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = decfldPricingWeightPenalty2
                End If
                If decfldPricingWeightPenalty3.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = decfldPricingWeightPenalty3
                End If
                If decfldPricingWeightPenalty4.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = decfldPricingWeightPenalty4
                End If
                ' From band 5 onward the parameters are typed SqlDbType.Decimal instead of Money,
                ' and no Precision or Scale is set on them here. How many digits are kept then
                ' depends on the value sent and on the column's own type. Bands 5 to 7 each bind a
                ' minimum, minimum unit, penalty, maximum and maximum unit, in that order.
                If decfldPricingMinWeight5.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = decfldPricingMinWeight5
                End If
                If decfldPricingMinWeightUnit5.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit5
                End If
                If decfldPricingWeightPenalty5.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = decfldPricingWeightPenalty5
                End If
                ' The band 5 maximum is handled like the others: Nothing clears the column and any
                ' value overwrites it.
                If decfldPricingMaxWeight5.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = decfldPricingMaxWeight5
                End If
                If decfldPricingMaxWeightUnit5.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit5
                End If
                ' Band 6 uses the same five-field Decimal pattern as band 5, with the penalty
                ' bound between the minimums and the maximums.
                If decfldPricingMinWeight6.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = decfldPricingMinWeight6
                End If
                If decfldPricingMinWeightUnit6.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit6
                End If
                If decfldPricingWeightPenalty6.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = decfldPricingWeightPenalty6
                End If
                If decfldPricingMaxWeight6.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = decfldPricingMaxWeight6
                End If
                If decfldPricingMaxWeightUnit6.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit6
                End If
                ' Band 7 is the last weight band and has the same shape. Extending to an eighth
                ' band would need new arguments, new SET entries and new Adds in the same style.
                If decfldPricingMinWeight7.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = decfldPricingMinWeight7
                End If
                If decfldPricingMinWeightUnit7.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit7
                End If
                If decfldPricingWeightPenalty7.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = decfldPricingWeightPenalty7
                End If
                ' The band 7 maximum follows the same rule as the other bands, with no check
                ' against its minimum.
                If decfldPricingMaxWeight7.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = decfldPricingMaxWeight7
                End If
                ' This is the last Add. After it, every @name in strSQL has exactly one parameter
                ' with the same name.
                If decfldPricingMaxWeightUnit7.HasValue = False Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit7
                End If
                ' Runs the UPDATE inside the caller's transaction. The affected-row count that
                ' ExecuteNonQuery returns is discarded, so a caller cannot tell from this method
                ' whether any row matched. The change becomes permanent only when the caller
                ' commits stTransaction, and a rollback undoes it.
                cmdToExecute.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is caught first so it passes through unchanged instead of being
            ' wrapped by the general handler below. A bare Throw keeps the original stack trace.
            Throw
        Catch ex As Exception
            ' Every other exception is wrapped in an ApplicationException whose message names the
            ' method and the table, followed by the original message. This covers server
            ' SqlExceptions, timeouts and errors while adding parameters. The original stays in
            ' InnerException, so callers can still read SQL error details. The transaction is not
            ' touched, so the caller must decide whether to roll it back.
            Throw New ApplicationException("clsDbPricing.Update: Error updating record in table ""Pricing"": " & ex.Message, ex)
        End Try
    End Sub

End Class
