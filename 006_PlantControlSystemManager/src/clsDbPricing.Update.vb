' Writes an edited pricing definition back to the Pricing table. One shared Update routine opens a
' connection and binds each argument to a named parameter of a single UPDATE statement keyed on
' the pricing code, then executes it. Optional settings arrive as nullable numbers and are stored
' as SQL NULL when empty. The MSA and denture settings are always written as values. Any failure
' other than a thread abort is rethrown as an ApplicationException that names the method and the
' table, and it keeps the original error as the inner exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing
#Region "Update Procedures"

    ''' <summary>
    ''' Overwrites every stored setting of the pricing row whose code matches strfldPricingCode; the
    ''' code is used only in the WHERE clause and is itself never changed. The arguments form
    ''' groups: a name, a minimum-fat rule, the MSA penalty, a denture threshold with two levels,
    ''' five fat bands (min, max, penalty) and seven weight tiers (min, min unit, max, max unit,
    ''' penalty), where tier one uses the unnumbered names. No value is checked against any other
    ''' here, so ordering such as min below max is left to the caller.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal strfldPricingCode As String, ByVal strfldPricingName As String, ByVal decfldPricingMinWeight As Nullable(Of Decimal),
                          ByVal decfldPricingMaxWeightUnit As Nullable(Of Decimal), ByVal intfldPricingMinFat As Nullable(Of Integer),
                          ByVal decfldPricingMinFatPenalty As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit As Nullable(Of Decimal),
                          ByVal decfldPricingMSAPenalty As Decimal, ByVal decfldPricingDentureThreshold As Decimal,
                          ByVal decfldPricingDentureThersholdPenalty As Decimal, ByVal intfldPricingDentureThresholdUnit As Integer,
                          ByVal intfldPricingDentureLevel1 As Integer, ByVal decfldPricingDentureLevel1Penalty As Decimal, ByVal intfldPricingDentureLevel2 As Integer,
                          ByVal decfldPricingDentureLevel2Penalty As Decimal, ByVal decfldPricingMinWeight2 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight2 As Nullable(Of Decimal),
                          ByVal decfldPricingMinWeightUnit2 As Nullable(Of Decimal), ByVal decfldPricingMaxWeightUnit2 As Nullable(Of Decimal), ByVal intfldPricingFat1Min As Nullable(Of Integer),
                          ByVal decfldPricingFat1Penalty As Nullable(Of Decimal), ByVal decfldPricingFat2Penalty As Nullable(Of Decimal), ByVal intfldPricingFat1Max As Nullable(Of Integer),
                          ByVal intfldPricingFat2Max As Nullable(Of Integer), ByVal intfldPricingFat2Min As Nullable(Of Integer),
                          ByVal intfldPricingFat3Min As Nullable(Of Integer), ByVal intfldPricingFat3Max As Nullable(Of Integer), ByVal decfldPricingFat3Penalty As Nullable(Of Decimal),
                          ByVal intfldPricingFat4Min As Nullable(Of Integer), ByVal intfldPricingFat4Max As Nullable(Of Integer), ByVal decfldPricingFat4Penalty As Nullable(Of Decimal),
                          ByVal intfldPricingFat5Min As Nullable(Of Integer), ByVal intfldPricingFat5Max As Nullable(Of Integer), ByVal decfldPricingFat5Penalty As Nullable(Of Decimal),
                          ByVal decfldPricingMaxWeight As Nullable(Of Decimal), ByVal decfldPricingMinWeight3 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit3 As Nullable(Of Decimal),
                          ByVal decfldPricingMaxWeight3 As Nullable(Of Decimal), ByVal decfldPricingMaxWeightUnit3 As Nullable(Of Decimal),
                          ByVal decfldPricingMinWeight4 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit4 As Nullable(Of Decimal),
                          ByVal decfldPricingMaxWeightUnit4 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight4 As Nullable(Of Decimal),
                          ByVal decfldPricingWeightPenalty As Nullable(Of Decimal), ByVal decfldPricingWeightPenalty2 As Nullable(Of Decimal),
                          ByVal decfldPricingWeightPenalty3 As Nullable(Of Decimal), ByVal decfldPricingWeightPenalty4 As Nullable(Of Decimal),
                          ByVal decfldPricingMinWeight5 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit5 As Nullable(Of Decimal),
                          ByVal decfldPricingWeightPenalty5 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight5 As Nullable(Of Decimal),
                          ByVal decfldPricingMaxWeightUnit5 As Nullable(Of Decimal),
                          ByVal decfldPricingMinWeight6 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit6 As Nullable(Of Decimal),
                          ByVal decfldPricingWeightPenalty6 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight6 As Nullable(Of Decimal),
                          ByVal decfldPricingMaxWeightUnit6 As Nullable(Of Decimal),
                          ByVal decfldPricingMinWeight7 As Nullable(Of Decimal), ByVal decfldPricingMinWeightUnit7 As Nullable(Of Decimal),
                          ByVal decfldPricingWeightPenalty7 As Nullable(Of Decimal), ByVal decfldPricingMaxWeight7 As Nullable(Of Decimal),
                          ByVal decfldPricingMaxWeightUnit7 As Nullable(Of Decimal))
        ' One parameterized statement sets all non-key columns at once, so a caller that wants to
        ' change a single field must still pass the current values of all the others, or those
        ' columns are overwritten, the nullable ones with NULL. Every @name in this text needs a
        ' matching Add below with exactly the same spelling, including
        ' fldPricingDentureThersholdPenalty, or SQL Server rejects the statement. Values never
        ' enter the SQL text itself, so quotes or other characters in the name are stored as
        ' given.
        Const strUpdate As String = "UPDATE [Pricing] " &
                "SET [fldPricingName] = @fldPricingName, [fldPricingMinWeight] = @fldPricingMinWeight, " &
                "[fldPricingMaxWeightUnit] = @fldPricingMaxWeightUnit, [fldPricingMinFat] = @fldPricingMinFat, " &
                "[fldPricingMinFatPenalty] = @fldPricingMinFatPenalty, [fldPricingMinWeightUnit] = @fldPricingMinWeightUnit, " &
                "[fldPricingMSAPenalty] = @fldPricingMSAPenalty, [fldPricingDentureThreshold] = @fldPricingDentureThreshold, " &
                "[fldPricingDentureThersholdPenalty] = @fldPricingDentureThersholdPenalty, " & _
                                         "[fldPricingDentureThresholdUnit] = @fldPricingDentureThresholdUnit, [fldPricingDentureLevel1] = @fldPricingDentureLevel1, [fldPricingDentureLevel1Penalty] = @fldPricingDentureLevel1Penalty, [fldPricingDentureLevel2] = @fldPricingDentureLevel2, [fldPricingDentureLevel2Penalty] = @fldPricingDentureLevel2Penalty, [fldPricingMinWeight2] = @fldPricingMinWeight2, [fldPricingMaxWeight2] = @fldPricingMaxWeight2, [fldPricingMinWeightUnit2] = @fldPricingMinWeightUnit2, [fldPricingMaxWeightUnit2] = @fldPricingMaxWeightUnit2, [fldPricingFat1Min] = @fldPricingFat1Min, [fldPricingFat1Penalty] = @fldPricingFat1Penalty, [fldPricingFat2Penalty] = @fldPricingFat2Penalty, [fldPricingFat1Max] = @fldPricingFat1Max, [fldPricingFat2Max] = @fldPricingFat2Max, [fldPricingFat2Min] = @fldPricingFat2Min, [fldPricingFat3Min] = @fldPricingFat3Min, [fldPricingFat3Max] = @fldPricingFat3Max, [fldPricingFat3Penalty] = @fldPricingFat3Penalty, [fldPricingFat4Min] = @fldPricingFat4Min, [fldPricingFat4Max] = @fldPricingFat4Max, [fldPricingFat4Penalty] = @fldPricingFat4Penalty, [fldPricingFat5Min] = @fldPricingFat5Min, [fldPricingFat5Max] = @fldPricingFat5Max, [fldPricingFat5Penalty] = @fldPricingFat5Penalty, " &
                "[fldPricingMaxWeight] = @fldPricingMaxWeight, [fldPricingMinWeight3] = @fldPricingMinWeight3, " &
                "[fldPricingMinWeightUnit3] = @fldPricingMinWeightUnit3, " &
                "[fldPricingMaxWeight3] = @fldPricingMaxWeight3, " &
                "[fldPricingMaxWeightUnit3] = @fldPricingMaxWeightUnit3, " &
                "[fldPricingMinWeight4] = @fldPricingMinWeight4, [fldPricingMinWeightUnit4] = @fldPricingMinWeightUnit4, " &
                "[fldPricingMaxWeightUnit4] = @fldPricingMaxWeightUnit4, " &
                "[fldPricingMaxWeight4] = @fldPricingMaxWeight4, [fldPricingWeightPenalty] = @fldPricingWeightPenalty, " &
                "[fldPricingWeightPenalty2] = @fldPricingWeightPenalty2, " &
                "[fldPricingWeightPenalty3] = @fldPricingWeightPenalty3, " &
                "[fldPricingWeightPenalty4] = @fldPricingWeightPenalty4, " &
                "[fldPricingMinWeight5] = @fldPricingMinWeight5, [fldPricingMinWeightUnit5] = @fldPricingMinWeightUnit5, " &
                "[fldPricingWeightPenalty5] = @fldPricingWeightPenalty5, [fldPricingMaxWeight5] = @fldPricingMaxWeight5, " &
                "[fldPricingMaxWeightUnit5] = @fldPricingMaxWeightUnit5, " &
                "[fldPricingMinWeight6] = @fldPricingMinWeight6, [fldPricingMinWeightUnit6] = @fldPricingMinWeightUnit6, " &
                "[fldPricingWeightPenalty6] = @fldPricingWeightPenalty6, [fldPricingMaxWeight6] = @fldPricingMaxWeight6, " &
                "[fldPricingMaxWeightUnit6] = @fldPricingMaxWeightUnit6, " &
                "[fldPricingMinWeight7] = @fldPricingMinWeight7, [fldPricingMinWeightUnit7] = @fldPricingMinWeightUnit7, " &
                "[fldPricingWeightPenalty7] = @fldPricingWeightPenalty7, [fldPricingMaxWeight7] = @fldPricingMaxWeight7, " &
                "[fldPricingMaxWeightUnit7] = @fldPricingMaxWeightUnit7 " &
                "WHERE [fldPricingCode] = @fldPricingCode"

        ' Opening, binding and executing all sit inside this Try, so a bad connection string, an
        ' unreachable server or a failed statement all end up in the handlers at the bottom.
        Try
            ' Each call opens its own connection from the shared connection string and holds it
            ' for this one statement only; the Using block disposes it even when an exception
            ' skips the Close further down.
            Using sqlConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                sqlConnection.Open()

                ' Parameters are added by name, so their order here need not follow the SET list.
                ' SQL Server matches each one to its placeholder by name, which is why binding
                ' them in a different order from the SQL text does no harm.
                Using sqlCommand As New SqlCommand(strUpdate, sqlConnection)
                    ' A 30-second limit; if the update runs longer, for example while another
                    ' session holds a lock on the row, the call times out and the resulting
                    ' SqlException is wrapped below.
                    sqlCommand.CommandTimeout = 30
                    ' The code and name are bound directly with no Nothing check, unlike the
                    ' nullable fields below, so neither can be cleared to NULL through this
                    ' method. VarChar is given without a size, so the length is taken from the
                    ' string passed.
                    sqlCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                    sqlCommand.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = strfldPricingName
                    ' Each optional field follows the same pattern. An empty nullable (Is Nothing
                    ' is true when HasValue is False) binds DBNull.Value, so the column is set to
                    ' NULL; otherwise the contained number is bound. For example, Nothing for
                    ' decfldPricingMinWeight stores NULL and 12.5 stores 12.5. Passing 0 stores
                    ' zero, which is a value and not the same as leaving the limit unset. Money
                    ' parameters carry four decimal places.
                    If decfldPricingMinWeight Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = decfldPricingMinWeight
                    End If
                    If decfldPricingMaxWeightUnit Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = decfldPricingMaxWeightUnit
                    End If
                    ' Fat limits are whole numbers bound as Int, while their penalties are Money.
                    ' A Nothing min fat stores NULL independently of its penalty, so the pair can
                    ' be stored half set if the caller supplies only one of them.
                    If intfldPricingMinFat Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = intfldPricingMinFat
                    End If
                    If decfldPricingMinFatPenalty Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = decfldPricingMinFatPenalty
                    End If
                    If decfldPricingMinWeightUnit Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = decfldPricingMinWeightUnit
                    End If
                    ' The MSA penalty and all denture settings are plain Decimal and Integer
                    ' arguments, so they are always written as values and are never NULL after
                    ' this update. A caller with nothing to set must still pass a number, and 0 is
                    ' then what gets stored.
                    sqlCommand.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = decfldPricingMSAPenalty
                    sqlCommand.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = decfldPricingDentureThreshold
                    sqlCommand.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = decfldPricingDentureThersholdPenalty
                    sqlCommand.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = intfldPricingDentureThresholdUnit

                    ' Each of the two denture levels pairs an Int value with a Money penalty,
                    ' bound in the same shape as the threshold and its unit above.
                    sqlCommand.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = intfldPricingDentureLevel1
                    sqlCommand.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel1Penalty
                    sqlCommand.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = intfldPricingDentureLevel2
                    sqlCommand.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel2Penalty
                    ' Tier two binds its four limits in the order min, max, min unit, max unit,
                    ' matching the signature. Its penalty is bound later with the other weight
                    ' penalties, as @fldPricingWeightPenalty2.
                    If decfldPricingMinWeight2 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = decfldPricingMinWeight2
                    End If
                    If decfldPricingMaxWeight2 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = decfldPricingMaxWeight2
                    End If
                    If decfldPricingMinWeightUnit2 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = decfldPricingMinWeightUnit2
                    End If
                    If decfldPricingMaxWeightUnit2 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = decfldPricingMaxWeightUnit2
                    End If

                    ' Fat bands are bound in signature order, not band order: band one's min and
                    ' penalty, band two's penalty, band one's max, then band two's max and min.
                    ' Because each parameter is matched by name, this order matters only to
                    ' someone editing this code alongside the signature.
                    If intfldPricingFat1Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = intfldPricingFat1Min
                    End If
                    If decfldPricingFat1Penalty Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = decfldPricingFat1Penalty
                    End If
                    If decfldPricingFat2Penalty Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = decfldPricingFat2Penalty
                    End If
                    If intfldPricingFat1Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = intfldPricingFat1Max
                    End If
                    If intfldPricingFat2Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = intfldPricingFat2Max
                    End If
                    If intfldPricingFat2Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = intfldPricingFat2Min
                    End If
                    If intfldPricingFat3Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = intfldPricingFat3Min
                    End If
                    If intfldPricingFat3Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = intfldPricingFat3Max
                    End If
                    If decfldPricingFat3Penalty Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = decfldPricingFat3Penalty
                    End If
                    'Fat 4 Related Values that may be null
                    If intfldPricingFat4Min Is Nothing Then
                        ' Each of the three band-four values is tested separately, so a band can
                        ' be stored with a penalty but NULL limits, or the reverse; nothing here
                        ' requires a band to be either fully set or fully empty.
                        sqlCommand.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = intfldPricingFat4Min
                    End If
                    If intfldPricingFat4Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = intfldPricingFat4Max
                    End If
                    If decfldPricingFat4Penalty Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = decfldPricingFat4Penalty
                    End If
                    'Fat 5 Related Values that may be null
                    If intfldPricingFat5Min Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = intfldPricingFat5Min
                    End If
                    If intfldPricingFat5Max Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = intfldPricingFat5Max
                    End If
                    If decfldPricingFat5Penalty Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = decfldPricingFat5Penalty
                    End If

                    ' Tier one's maximum weight sits after the fat bands, both in the signature
                    ' and here, away from its minimum. Positional callers must follow the
                    ' signature order exactly, because swapping two adjacent Decimal? arguments
                    ' compiles without complaint and stores each value in the other's column.
                    If decfldPricingMaxWeight Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = decfldPricingMaxWeight
                    End If

                    ' Tier three binds min, min unit, max, max unit, which is a different order
                    ' from tier two; the named placeholders keep each value in its own column
                    ' either way.
                    If decfldPricingMinWeight3 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = decfldPricingMinWeight3
                    End If
                    If decfldPricingMinWeightUnit3 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = decfldPricingMinWeightUnit3
                    End If
                    If decfldPricingMaxWeight3 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = decfldPricingMaxWeight3
                    End If
                    If decfldPricingMaxWeightUnit3 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = decfldPricingMaxWeightUnit3
                    End If

                    ' In tier four the signature gives the max unit before the max weight, and the
                    ' binding follows it. A positional caller who assumes tier three's order would
                    ' swap these two values.
                    If decfldPricingMinWeight4 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = decfldPricingMinWeight4
                    End If
                    If decfldPricingMinWeightUnit4 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = decfldPricingMinWeightUnit4
                    End If
                    If decfldPricingMaxWeightUnit4 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = decfldPricingMaxWeightUnit4
                    End If
                    If decfldPricingMaxWeight4 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = decfldPricingMaxWeight4
                    End If


                    ' Each weight penalty is its own nullable argument. The four bound here are
                    ' Money, and the unnumbered one belongs to tier one. Tiers five to seven bind
                    ' their penalties inside their own groups below.
                    If decfldPricingWeightPenalty Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = decfldPricingWeightPenalty
                    End If
                    If decfldPricingWeightPenalty2 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = decfldPricingWeightPenalty2
                    End If
                    If decfldPricingWeightPenalty3 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = decfldPricingWeightPenalty3
                    End If
                    If decfldPricingWeightPenalty4 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = decfldPricingWeightPenalty4
                    End If

                    ' From tier five onward, parameters are bound as SqlDbType.Decimal instead of
                    ' Money, and no precision or scale is set here; when adding a tier, match the
                    ' type to its column rather than copying the earlier Money bindings. Tiers
                    ' five to seven take min, min unit, penalty, max and max unit, in that order.
                    If decfldPricingMinWeight5 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = decfldPricingMinWeight5
                    End If
                    If decfldPricingMinWeightUnit5 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit5
                    End If
                    If decfldPricingWeightPenalty5 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = decfldPricingWeightPenalty5
                    End If
                    If decfldPricingMaxWeight5 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = decfldPricingMaxWeight5
                    End If
                    If decfldPricingMaxWeightUnit5 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit5
                    End If

                    ' Tier six repeats tier five's pattern with its own numbered placeholders, and
                    ' each of its five values becomes NULL on its own when its argument is
                    ' Nothing.
                    If decfldPricingMinWeight6 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = decfldPricingMinWeight6
                    End If
                    If decfldPricingMinWeightUnit6 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit6
                    End If
                    If decfldPricingWeightPenalty6 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = decfldPricingWeightPenalty6
                    End If
                    If decfldPricingMaxWeight6 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = decfldPricingMaxWeight6
                    End If
                    If decfldPricingMaxWeightUnit6 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit6
                    End If

                    ' Tier seven is the last group, and its max unit closes the SET list. Adding a
                    ' tier means extending the signature, the SQL text and these bindings
                    ' together, since a placeholder with no matching parameter makes the statement
                    ' fail.
                    If decfldPricingMinWeight7 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = decfldPricingMinWeight7
                    End If
                    If decfldPricingMinWeightUnit7 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit7
                    End If
                    If decfldPricingWeightPenalty7 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = decfldPricingWeightPenalty7
                    End If
                    If decfldPricingMaxWeight7 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = decfldPricingMaxWeight7
                    End If
                    If decfldPricingMaxWeightUnit7 Is Nothing Then
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit7
                    End If

                    ' The count of affected rows returned by ExecuteNonQuery is discarded. An
                    ' unmatched code therefore changes nothing and raises no error, and every row
                    ' that shares the code is overwritten.
                    sqlCommand.ExecuteNonQuery()
                End Using

                ' Close ends the connection on the normal path. When an error occurs this line is
                ' skipped, and the Using disposal closes the connection instead.
                sqlConnection.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged rather than wrapped, so the code above sees the
            ' ThreadAbortException itself.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException, for example a SqlException from
            ' a timeout, a missing placeholder or a value outside the column's range. Its message
            ' names this method and the Pricing table and includes the original message. The
            ' original exception stays as InnerException, so callers that need the SQL error
            ' number must read it from there.
            Throw New ApplicationException(String.Format("clsDbPricing.Update: Error updating record in table ""Pricing"": {0}", ex.Message), ex)
        End Try
    End Sub

#End Region

End Class
