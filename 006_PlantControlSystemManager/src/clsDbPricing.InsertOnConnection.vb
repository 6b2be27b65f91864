' Inserts one row into the Pricing table over a SqlConnection the caller has already opened; the
' shared Insert method is the only member this part of the partial class adds. Insert takes one
' argument per column, builds a fixed parameterized INSERT text, binds each argument to a named
' parameter, runs the statement once and returns nothing. An empty nullable argument is sent as
' DBNull.Value, and non-nullable arguments are sent as given. The caller owns the connection's
' lifetime, while the method creates and disposes only its own command. Failures surface as an
' ApplicationException carrying the original exception, except a thread abort, which passes
' through unchanged.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient


Partial Friend NotInheritable Class clsDbPricing

#Region "Methods"

    ''' <summary>
    ''' Given an existing and open SQLConnection object inserts a record into the Pricing table with ALL fields
    ''' Throws an exception if an error occurs
    ''' </summary>
    ''' <param name="scConnection">An open SQLConnection object to the database</param>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, _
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

        ' Everything from building the command to executing it sits inside this Try, so an error
        ' in any step reaches the handlers below, including a connection that is not open when
        ' ExecuteNonQuery runs. The method has no return value: a normal return only means the
        ' statement ran without raising, and the affected-row count from ExecuteNonQuery is
        ' discarded.
        Try
            'Insert the new record
            Dim strSQL As String = "INSERT INTO [Pricing] ([fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]) " & _
                                                    "VALUES (@fldPricingCode, @fldPricingName, @fldPricingMinWeight, @fldPricingMaxWeightUnit, @fldPricingMinFat, @fldPricingMinFatPenalty, @fldPricingMinWeightUnit, @fldPricingMSAPenalty, @fldPricingDentureThreshold, @fldPricingDentureThersholdPenalty, @fldPricingDentureThresholdUnit, @fldPricingDentureLevel1, @fldPricingDentureLevel1Penalty, @fldPricingDentureLevel2, @fldPricingDentureLevel2Penalty, @fldPricingMinWeight2, @fldPricingMaxWeight2, @fldPricingMinWeightUnit2, @fldPricingMaxWeightUnit2, @fldPricingFat1Min, @fldPricingFat1Penalty, @fldPricingFat2Penalty, @fldPricingFat1Max, @fldPricingFat2Max, @fldPricingFat2Min, @fldPricingFat3Min, @fldPricingFat3Max, @fldPricingFat3Penalty, @fldPricingFat4Min, @fldPricingFat4Max, @fldPricingFat4Penalty, @fldPricingFat5Min, @fldPricingFat5Max, @fldPricingFat5Penalty, @fldPricingMaxWeight, @fldPricingMinWeight3, @fldPricingMinWeightUnit3, @fldPricingMaxWeight3, @fldPricingMaxWeightUnit3, @fldPricingMinWeight4, @fldPricingMinWeightUnit4, @fldPricingMaxWeightUnit4, @fldPricingMaxWeight4, @fldPricingWeightPenalty, @fldPricingWeightPenalty2, @fldPricingWeightPenalty3, @fldPricingWeightPenalty4, @fldPricingMinWeight5, @fldPricingMinWeightUnit5, @fldPricingWeightPenalty5, @fldPricingMaxWeight5, @fldPricingMaxWeightUnit5, @fldPricingMinWeight6, @fldPricingMinWeightUnit6, @fldPricingWeightPenalty6, @fldPricingMaxWeight6, @fldPricingMaxWeightUnit6, @fldPricingMinWeight7, @fldPricingMinWeightUnit7, @fldPricingWeightPenalty7, @fldPricingMaxWeight7, @fldPricingMaxWeightUnit7)"

            'By using the "Using" construct the object should be auto cleaned - not have to be disposed
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)

                'Be sure to set the timeout or the default is way to short.
                'Set the timeout to 30 seconds (the default)
                cmdToExecute.CommandTimeout = 30

                ' The SQL text is a fixed string with one @ placeholder per column and no argument
                ' text joined into it, so every value travels only through the parameters added
                ' from here on. SqlClient matches parameters to placeholders by name, so each name
                ' passed to Add must match its placeholder in the VALUES list character for
                ' character, including the spelling of @fldPricingDentureThersholdPenalty; a
                ' mismatch leaves a placeholder undeclared and the statement fails when executed.
                ' The code is sent as VarChar with no size given, so its size comes from the value
                ' itself.
                cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                ' The name, like the code, is assigned directly with no HasValue-style test, so a
                ' Nothing string is not converted to DBNull.Value the way the nullable numeric
                ' arguments below are.
                cmdToExecute.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = strfldPricingName

                ' Every Decimal? and Integer? argument follows this same two-branch pattern. An
                ' argument without a value becomes DBNull.Value, so its column receives SQL NULL,
                ' and an argument with a value is sent as its number. For example,
                ' decfldPricingMinWeight = Nothing gives HasValue False and sends NULL, while
                ' decfldPricingMinWeight = 12.5D takes the Else branch and sends 12.5. Both
                ' branches add a parameter with the same name and type, so exactly one parameter
                ' per name exists whichever way the test goes.
                If Not decfldPricingMinWeight.HasValue Then
                    ' DBNull.Value, not Nothing, is the value ADO.NET uses to mean a database NULL
                    ' in a parameter.
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' Assigning the Decimal? to the Object-typed Value property boxes the
                    ' contained Decimal rather than the Nullable wrapper, because HasValue has
                    ' already tested True on this branch.
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = decfldPricingMinWeight
                End If

                ' The Unit and non-Unit weight arguments are separate parameters with columns of
                ' their own. Each is tested and bound by itself, so any one of them may be NULL
                ' while its neighbours hold values.
                If Not decfldPricingMaxWeightUnit.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = decfldPricingMaxWeightUnit
                End If

                ' Fat bounds are bound as SqlDbType.Int from Integer? arguments, while the penalty
                ' amounts beside them are bound as Money from Decimal? arguments. When changing a
                ' column, keep the argument's .NET type in step with the SqlDbType used for it
                ' here.
                If Not intfldPricingMinFat.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = intfldPricingMinFat
                End If

                If Not decfldPricingMinFatPenalty.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = decfldPricingMinFatPenalty
                End If

                ' fldPricingMinWeightUnit sits in the column list after MinFat and MinFatPenalty
                ' rather than next to fldPricingMinWeight, and the parameters are added in that
                ' same order. Binding is by name, though, so the order of the Add calls does not
                ' change which column gets which value.
                If Not decfldPricingMinWeightUnit.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = decfldPricingMinWeightUnit
                End If

                ' These eight arguments are plain Decimal and Integer, not nullable, so they are
                ' bound directly with no DBNull branch and their columns always receive a value
                ' from this method. A caller with nothing to give must still pass a number, and a
                ' 0 passed in is stored as 0, not NULL.
                cmdToExecute.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = decfldPricingMSAPenalty
                cmdToExecute.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = decfldPricingDentureThreshold
                cmdToExecute.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = decfldPricingDentureThersholdPenalty
                ' The threshold unit and the two level bounds go in as Int parameters, while the
                ' threshold and the three penalties around them go in as Money, following the
                ' Integer and Decimal types of their arguments.
                cmdToExecute.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = intfldPricingDentureThresholdUnit
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = intfldPricingDentureLevel1
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel1Penalty
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = intfldPricingDentureLevel2
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel2Penalty

                ' The columns suffixed 2 start here: min and max weight plus their Unit variants,
                ' each nullable and set to NULL on its own when the caller passes Nothing.
                If Not decfldPricingMinWeight2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = decfldPricingMinWeight2
                End If

                If Not decfldPricingMaxWeight2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = decfldPricingMaxWeight2
                End If

                If Not decfldPricingMinWeightUnit2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = decfldPricingMinWeightUnit2
                End If

                If Not decfldPricingMaxWeightUnit2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = decfldPricingMaxWeightUnit2
                End If

                ' The Fat1 to Fat5 columns are Integer Min/Max bounds with a Money penalty for
                ' each number, all nullable. Their order is not a plain Min, Max, Penalty run per
                ' number, since Fat1Penalty and Fat2Penalty come before Fat1Max. Check any added
                ' or moved parameter against the column list rather than against the pattern.
                If Not intfldPricingFat1Min.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = intfldPricingFat1Min
                End If

                If Not decfldPricingFat1Penalty.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = decfldPricingFat1Penalty
                End If

                If Not decfldPricingFat2Penalty.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = decfldPricingFat2Penalty
                End If

                If Not intfldPricingFat1Max.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = intfldPricingFat1Max
                End If

                If Not intfldPricingFat2Max.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = intfldPricingFat2Max
                End If

                ' Fat2Min is bound after Fat2Max, following its place in the column list and in
                ' the method signature.
                If Not intfldPricingFat2Min.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = intfldPricingFat2Min
                End If

                If Not intfldPricingFat3Min.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = intfldPricingFat3Min
                End If

                If Not intfldPricingFat3Max.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = intfldPricingFat3Max
                End If

                If Not decfldPricingFat3Penalty.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = decfldPricingFat3Penalty
                End If

                If Not intfldPricingFat4Min.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = intfldPricingFat4Min
                End If

                If Not intfldPricingFat4Max.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = intfldPricingFat4Max
                End If

                If Not decfldPricingFat4Penalty.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = decfldPricingFat4Penalty
                End If

                If Not intfldPricingFat5Min.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = intfldPricingFat5Min
                End If

                If Not intfldPricingFat5Max.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = intfldPricingFat5Max
                End If

                If Not decfldPricingFat5Penalty.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = decfldPricingFat5Penalty
                End If

                ' fldPricingMaxWeight, the unsuffixed maximum weight, sits between the Fat5
                ' columns and the suffix-3 weight columns in both the column list and the argument
                ' list. That is why it is bound here and not beside fldPricingMinWeight.
                If Not decfldPricingMaxWeight.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = decfldPricingMaxWeight
                End If

                ' The suffix-3 and suffix-4 weight columns are all nullable Money parameters bound
                ' with the same pattern as the earlier weights.
                If Not decfldPricingMinWeight3.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = decfldPricingMinWeight3
                End If

                If Not decfldPricingMinWeightUnit3.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = decfldPricingMinWeightUnit3
                End If

                If Not decfldPricingMaxWeight3.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = decfldPricingMaxWeight3
                End If

                If Not decfldPricingMaxWeightUnit3.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = decfldPricingMaxWeightUnit3
                End If

                If Not decfldPricingMinWeight4.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = decfldPricingMinWeight4
                End If

                If Not decfldPricingMinWeightUnit4.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = decfldPricingMinWeightUnit4
                End If

                ' For suffix 4, MaxWeightUnit4 is added before MaxWeight4, matching the column
                ' list. Binding is by name, so swapping these Add calls would not change which
                ' column gets which value.
                If Not decfldPricingMaxWeightUnit4.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = decfldPricingMaxWeightUnit4
                End If

                If Not decfldPricingMaxWeight4.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = decfldPricingMaxWeight4
                End If

                ' The four weight penalty columns, unsuffixed and suffixes 2 to 4, are grouped
                ' together after all the suffix-4 weights rather than inside each weight group,
                ' again following the column list.
                If Not decfldPricingWeightPenalty.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = decfldPricingWeightPenalty
                End If

                If Not decfldPricingWeightPenalty2.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = decfldPricingWeightPenalty2
                End If

                If Not decfldPricingWeightPenalty3.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = decfldPricingWeightPenalty3
                End If

                If Not decfldPricingWeightPenalty4.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = decfldPricingWeightPenalty4
                End If

                ' From this point the suffix-5 to suffix-7 columns are added as SqlDbType.Decimal,
                ' not Money as for the earlier weight and penalty columns. No Precision or Scale
                ' is set on these parameters, so SqlClient infers them from each Decimal value
                ' sent. When adding or editing a parameter, copy the SqlDbType its neighbours in
                ' the same group use so it is sent the same way as before.
                If Not decfldPricingMinWeight5.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = decfldPricingMinWeight5
                End If

                If Not decfldPricingMinWeightUnit5.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit5
                End If

                ' Suffixes 5 to 7 each keep their own penalty column inside the group, between
                ' MinWeightUnit and MaxWeight, unlike the earlier groups, whose penalties are
                ' collected after suffix 4.
                If Not decfldPricingWeightPenalty5.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = decfldPricingWeightPenalty5
                End If

                If Not decfldPricingMaxWeight5.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = decfldPricingMaxWeight5
                End If

                If Not decfldPricingMaxWeightUnit5.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit5
                End If

                If Not decfldPricingMinWeight6.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = decfldPricingMinWeight6
                End If

                If Not decfldPricingMinWeightUnit6.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit6
                End If

                If Not decfldPricingWeightPenalty6.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = decfldPricingWeightPenalty6
                End If

                If Not decfldPricingMaxWeight6.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = decfldPricingMaxWeight6
                End If

                If Not decfldPricingMaxWeightUnit6.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit6
                End If

                If Not decfldPricingMinWeight7.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = decfldPricingMinWeight7
                End If

                If Not decfldPricingMinWeightUnit7.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit7
                End If

                If Not decfldPricingWeightPenalty7.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = decfldPricingWeightPenalty7
                End If

                If Not decfldPricingMaxWeight7.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = decfldPricingMaxWeight7
                End If

                ' This is the last parameter added. Once it is in place, every placeholder in the
                ' VALUES list has one matching parameter and the command runs a single
                ' ExecuteNonQuery over scConnection. The command's Transaction property is never
                ' set, so the caller must not have a local transaction pending on scConnection;
                ' SqlClient rejects such a command, and that error would arrive wrapped as an
                ' ApplicationException.
                If Not decfldPricingMaxWeightUnit7.HasValue Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = System.DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit7
                End If

                'Execute the query
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched, keeping its own type and stack, and this
            ' handler has to stay above the general Exception handler. Catch clauses are tried in
            ' order, so if it were removed or moved below, the abort would be caught there and
            ' wrapped into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped here, such as a SqlException from a constraint
            ' violation, a timeout after the 30 seconds set above, or an InvalidOperationException
            ' from a connection that is not open. The new message starts with the method and table
            ' name and then the original message, giving for example clsDbPricing.Insert: Error
            ' inserting record to table "Pricing": followed by the SQL error text. The original
            ' exception is kept as InnerException, so callers needing the SqlException details
            ' must look there rather than catch SqlException directly.
            Throw New ApplicationException("clsDbPricing.Insert: Error inserting record to table ""Pricing"": " & ex.Message, ex)
        End Try

    End Sub



#End Region

End Class
