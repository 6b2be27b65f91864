' Writes one new row to the Pricing table from the values a caller passes in. The method is Shared
' and uses no fields, so calls are independent of each other and of the rest of the class. It
' builds a single parameterized INSERT and binds each argument to its placeholder. A Nullable
' argument without a value becomes DBNull.Value, so its column receives SQL NULL. The statement
' runs on a connection opened for this call only. Any failure other than a thread abort is
' rethrown as an ApplicationException that names the method and the table and keeps the original
' error as its inner exception.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing
   ''' <summary>
   ''' Inserts one Pricing row per call and returns nothing; success is signalled only by returning
   ''' without an exception. The code, name, MSA and denture arguments have no Nullable form, so
   ''' they must always be supplied. Every Nullable argument may be left without a value to store
   ''' NULL. The argument order mirrors the column list in the SQL, which is not grouped by band
   ''' (MaxWeight, for example, comes after Fat5Penalty). Callers passing arguments positionally
   ''' must follow this signature exactly: two swapped arguments of the same type still compile and
   ''' land in the wrong columns.
   ''' </summary>
   Friend Shared Sub Insert(ByVal strfldPricingCode As String, _
                           ByVal strfldPricingName As String, _
                           ByVal decfldPricingMinWeight As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeightUnit As Nullable(Of Decimal), _
                           ByVal intfldPricingMinFat As Nullable(Of Int32), _
                           ByVal decfldPricingMinFatPenalty As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeightUnit As Nullable(Of Decimal), _
                           ByVal decfldPricingMSAPenalty As Decimal, _
                           ByVal decfldPricingDentureThreshold As Decimal, _
                           ByVal decfldPricingDentureThersholdPenalty As Decimal, _
                           ByVal intfldPricingDentureThresholdUnit As Int32, _
                           ByVal intfldPricingDentureLevel1 As Int32, _
                           ByVal decfldPricingDentureLevel1Penalty As Decimal, _
                           ByVal intfldPricingDentureLevel2 As Int32, _
                           ByVal decfldPricingDentureLevel2Penalty As Decimal, _
                           ByVal decfldPricingMinWeight2 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeight2 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeightUnit2 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeightUnit2 As Nullable(Of Decimal), _
                           ByVal intfldPricingFat1Min As Nullable(Of Int32), _
                           ByVal decfldPricingFat1Penalty As Nullable(Of Decimal), _
                           ByVal decfldPricingFat2Penalty As Nullable(Of Decimal), _
                           ByVal intfldPricingFat1Max As Nullable(Of Int32), _
                           ByVal intfldPricingFat2Max As Nullable(Of Int32), _
                           ByVal intfldPricingFat2Min As Nullable(Of Int32), _
                           ByVal intfldPricingFat3Min As Nullable(Of Int32), _
                           ByVal intfldPricingFat3Max As Nullable(Of Int32), _
                           ByVal decfldPricingFat3Penalty As Nullable(Of Decimal), _
                           ByVal intfldPricingFat4Min As Nullable(Of Int32), _
                           ByVal intfldPricingFat4Max As Nullable(Of Int32), _
                           ByVal decfldPricingFat4Penalty As Nullable(Of Decimal), _
                           ByVal intfldPricingFat5Min As Nullable(Of Int32), _
                           ByVal intfldPricingFat5Max As Nullable(Of Int32), _
                           ByVal decfldPricingFat5Penalty As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeight As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeight3 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeightUnit3 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeight3 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeightUnit3 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeight4 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeightUnit4 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeightUnit4 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeight4 As Nullable(Of Decimal), _
                           ByVal decfldPricingWeightPenalty As Nullable(Of Decimal), _
                           ByVal decfldPricingWeightPenalty2 As Nullable(Of Decimal), _
                           ByVal decfldPricingWeightPenalty3 As Nullable(Of Decimal), _
                           ByVal decfldPricingWeightPenalty4 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeight5 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeightUnit5 As Nullable(Of Decimal), _
                           ByVal decfldPricingWeightPenalty5 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeight5 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeightUnit5 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeight6 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeightUnit6 As Nullable(Of Decimal), _
                           ByVal decfldPricingWeightPenalty6 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeight6 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeightUnit6 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeight7 As Nullable(Of Decimal), _
                           ByVal decfldPricingMinWeightUnit7 As Nullable(Of Decimal), _
                           ByVal decfldPricingWeightPenalty7 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeight7 As Nullable(Of Decimal), _
                           ByVal decfldPricingMaxWeightUnit7 As Nullable(Of Decimal))
      ' Opening the connection, building the parameters and executing all sit inside this Try, so
      ' apart from a thread abort the caller sees every failure as an ApplicationException.
      Try

         ' Columns and VALUES placeholders pair by position: the nth column receives the nth
         ' placeholder, and each placeholder is named after its column. To add or remove a column,
         ' edit both lists at the same position and add a matching Parameters.Add below. If a
         ' placeholder has no parameter, SQL Server rejects the statement as expecting a parameter
         ' that was not supplied. A column count that differs from the value count fails as well.
         ' Only the @ names enter the SQL text, never the values, so quotes in the code or name
         ' are stored as typed.
         Dim strInsertQuery As String = "INSERT INTO [Pricing] ([fldPricingCode], [fldPricingName], " & _
                                                               "[fldPricingMinWeight], [fldPricingMaxWeightUnit], " & _
                                                               "[fldPricingMinFat], [fldPricingMinFatPenalty], " & _
                                                               "[fldPricingMinWeightUnit], [fldPricingMSAPenalty], " & _
                                                               "[fldPricingDentureThreshold], " & _
                                                               "[fldPricingDentureThersholdPenalty], " & _
                                                               "[fldPricingDentureThresholdUnit], " & _
                                                               "[fldPricingDentureLevel1], " & _
                                                               "[fldPricingDentureLevel1Penalty], " & _
                                                               "[fldPricingDentureLevel2], " & _
                                                               "[fldPricingDentureLevel2Penalty], " & _
                                                               "[fldPricingMinWeight2], [fldPricingMaxWeight2], " & _
                                                               "[fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], " & _
                                                               "[fldPricingFat1Min], [fldPricingFat1Penalty], " & _
                                                               "[fldPricingFat2Penalty], [fldPricingFat1Max], " & _
                                                               "[fldPricingFat2Max], [fldPricingFat2Min], " & _
                                                               "[fldPricingFat3Min], [fldPricingFat3Max], " & _
                                                               "[fldPricingFat3Penalty], [fldPricingFat4Min], " & _
                                                               "[fldPricingFat4Max], [fldPricingFat4Penalty], " & _
                                                               "[fldPricingFat5Min], [fldPricingFat5Max], " & _
                                                               "[fldPricingFat5Penalty], [fldPricingMaxWeight], " & _
                                                               "[fldPricingMinWeight3], [fldPricingMinWeightUnit3], " & _
                                                               "[fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], " & _
                                                               "[fldPricingMinWeight4], [fldPricingMinWeightUnit4], " & _
                                                               "[fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], " & _
                                                               "[fldPricingWeightPenalty], [fldPricingWeightPenalty2], " & _
                                                               "[fldPricingWeightPenalty3], [fldPricingWeightPenalty4], " & _
                                                               "[fldPricingMinWeight5], [fldPricingMinWeightUnit5], " & _
                                                               "[fldPricingWeightPenalty5], [fldPricingMaxWeight5], " & _
                                                               "[fldPricingMaxWeightUnit5], [fldPricingMinWeight6], " & _
                                                               "[fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], " & _
                                                               "[fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], " & _
                                                               "[fldPricingMinWeight7], [fldPricingMinWeightUnit7], " & _
                                                               "[fldPricingWeightPenalty7], [fldPricingMaxWeight7], " & _
                                                               "[fldPricingMaxWeightUnit7]) " & _
                                           "VALUES (@fldPricingCode, @fldPricingName, @fldPricingMinWeight, " & _
                                                   "@fldPricingMaxWeightUnit, @fldPricingMinFat, @fldPricingMinFatPenalty, " & _
                                                   "@fldPricingMinWeightUnit, @fldPricingMSAPenalty, @fldPricingDentureThreshold, " & _
                                                   "@fldPricingDentureThersholdPenalty, @fldPricingDentureThresholdUnit, " & _
                                                   "@fldPricingDentureLevel1, @fldPricingDentureLevel1Penalty, " & _
                                                   "@fldPricingDentureLevel2, @fldPricingDentureLevel2Penalty, " & _
                                                   "@fldPricingMinWeight2, @fldPricingMaxWeight2, " & _
                                                   "@fldPricingMinWeightUnit2, @fldPricingMaxWeightUnit2, " & _
                                                   "@fldPricingFat1Min, @fldPricingFat1Penalty, " & _
                                                   "@fldPricingFat2Penalty, @fldPricingFat1Max, @fldPricingFat2Max, " & _
                                                   "@fldPricingFat2Min, @fldPricingFat3Min, @fldPricingFat3Max, " & _
                                                   "@fldPricingFat3Penalty, @fldPricingFat4Min, @fldPricingFat4Max, " & _
                                                   "@fldPricingFat4Penalty, @fldPricingFat5Min, @fldPricingFat5Max, " & _
                                                   "@fldPricingFat5Penalty, @fldPricingMaxWeight, @fldPricingMinWeight3, " & _
                                                   "@fldPricingMinWeightUnit3, @fldPricingMaxWeight3, " & _
                                                   "@fldPricingMaxWeightUnit3, @fldPricingMinWeight4, " & _
                                                   "@fldPricingMinWeightUnit4, @fldPricingMaxWeightUnit4, " & _
                                                   "@fldPricingMaxWeight4, @fldPricingWeightPenalty, " & _
                                                   "@fldPricingWeightPenalty2, @fldPricingWeightPenalty3, @fldPricingWeightPenalty4, " & _
                                                   "@fldPricingMinWeight5, @fldPricingMinWeightUnit5, " & _
                                                   "@fldPricingWeightPenalty5, @fldPricingMaxWeight5, " & _
                                                   "@fldPricingMaxWeightUnit5, @fldPricingMinWeight6, " & _
                                                   "@fldPricingMinWeightUnit6, @fldPricingWeightPenalty6, " & _
                                                   "@fldPricingMaxWeight6, @fldPricingMaxWeightUnit6, @fldPricingMinWeight7, " & _
                                                   "@fldPricingMinWeightUnit7, @fldPricingWeightPenalty7, " & _
                                                   "@fldPricingMaxWeight7, @fldPricingMaxWeightUnit7)"

         ' Opens a new connection from Connection.PcsConnectionString for each call. The Using
         ' block disposes it even when an exception leaves early, which matters because the
         ' explicit Close further down is skipped on any error.
         Using cnnPCS As New SqlConnection(Connection.PcsConnectionString)
            ' Open the Connection.
            cnnPCS.Open()


            ' The command has its own Using, so it is disposed before the connection is closed and
            ' never outlives the connection it runs on.
            Using cmdDb As New SqlCommand(strInsertQuery, cnnPCS)
               ' The timeout is in seconds. If the insert has not finished after 30, SqlClient
               ' raises a SqlException, which the outer Catch wraps like any other failure; a
               ' value of 0 would mean waiting without limit.
               cmdDb.CommandTimeout = 30
               ' The code and name skip the HasValue test used for the nullable arguments, so a
               ' Nothing string is not turned into DBNull.Value here. VarChar is set without a
               ' size, so SqlClient sizes the parameter from the string it is given.
               cmdDb.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode

               ' VarChar is the non-Unicode SQL type, so characters the column's code page cannot
               ' represent are not kept as typed.
               cmdDb.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = strfldPricingName

               ' Every nullable argument follows this pattern. A Nullable without a value boxes to
               ' Nothing, and SqlClient treats a parameter whose Value is Nothing as not supplied
               ' rather than as NULL, so DBNull.Value is set explicitly. For example, Nothing
               ' stores NULL in fldPricingMinWeight, while 250.5 is sent as money 250.5000.
               If Not decfldPricingMinWeight.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = DBNull.Value
               Else
                  ' HasValue is True here, so the Nullable boxes to a plain Decimal that the Money
                  ' type accepts. Money holds four decimal places, so any digits beyond the fourth
                  ' are not kept.
                  cmdDb.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = decfldPricingMinWeight

               End If

               ' Parameters are matched by name, not by position, so the Add order does not have
               ' to follow the VALUES list. Keeping it in the same order makes a missing or
               ' doubled Add easier to spot when columns change.
               If Not decfldPricingMaxWeightUnit.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = decfldPricingMaxWeightUnit

               End If

               ' Fat limits are bound as Int, unlike the Money weights. The Else branch boxes the
               ' Nullable(Of Int32) to a plain Int32, so 3 is stored as 3, and NULL comes only
               ' from the HasValue test.
               If Not intfldPricingMinFat.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = intfldPricingMinFat

               End If

               ' Nothing here checks that the minimum-fat penalty and intfldPricingMinFat are set
               ' together, so either may be NULL while the other has a value.
               If Not decfldPricingMinFatPenalty.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = decfldPricingMinFatPenalty

               End If

               ' Zero and no value are different cases: 0 is stored as 0.0000, and only a Nullable
               ' whose HasValue is False becomes NULL.
               If Not decfldPricingMinWeightUnit.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = decfldPricingMinWeightUnit

               End If

               ' The MSA and denture arguments are plain Decimal and Int32 and can never be
               ' Nothing, so they are bound directly with no NULL branch. A caller with no real
               ' value for them still stores whatever number it passes, such as 0, and never NULL.
               cmdDb.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = decfldPricingMSAPenalty

               ' The denture threshold is bound as Money, while the threshold unit below is an
               ' Int, so the two are sent as different SQL types.
               cmdDb.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = decfldPricingDentureThreshold

               cmdDb.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = decfldPricingDentureThersholdPenalty

               ' Like the other non-nullable values, the threshold unit always stores a number.
               cmdDb.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = intfldPricingDentureThresholdUnit

               ' Each denture level is an Int paired with a Money penalty, bound level first, then
               ' penalty. The method does not check that level 2 exceeds level 1, or the sign of
               ' any penalty, so the table keeps whatever is passed.
               cmdDb.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = intfldPricingDentureLevel1

               cmdDb.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel1Penalty

               cmdDb.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = intfldPricingDentureLevel2

               cmdDb.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel2Penalty

               ' Weight band 2 starts here. Bands 2 to 4 are bound as Money, while bands 5 to 7
               ' further down use Decimal. No check compares MinWeight2 with MaxWeight2, so a
               ' minimum above the maximum is stored as given.
               If Not decfldPricingMinWeight2.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = decfldPricingMinWeight2

               End If

               If Not decfldPricingMaxWeight2.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = decfldPricingMaxWeight2

               End If

               ' The unit values of a band are separate arguments from its limits. MinWeightUnit2
               ' and MaxWeightUnit2 may each be set or NULL regardless of whether MinWeight2 and
               ' MaxWeight2 are set.
               If Not decfldPricingMinWeightUnit2.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = decfldPricingMinWeightUnit2

               End If

               If Not decfldPricingMaxWeightUnit2.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = decfldPricingMaxWeightUnit2

               End If

               ' Each of the five fat bands has a Min, a Max and a Penalty, but their arguments
               ' and columns are interleaved: Fat2Penalty is bound before Fat1Max, and Fat2Max
               ' before Fat2Min. Edit them by name, not by their neighbours. Any part of a band
               ' may be NULL on its own.
               If Not intfldPricingFat1Min.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = intfldPricingFat1Min

               End If

               If Not decfldPricingFat1Penalty.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = decfldPricingFat1Penalty

               End If

               ' Fat2Penalty sits ahead of Fat2's limits because the binding follows the column
               ' list. The name, not the position, is what ties it to its placeholder.
               If Not decfldPricingFat2Penalty.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = decfldPricingFat2Penalty

               End If

               If Not intfldPricingFat1Max.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = intfldPricingFat1Max

               End If

               ' Fat limits are Int and fat penalties are Money, so a fractional fat limit has to
               ' be converted to an Int32 before the call.
               If Not intfldPricingFat2Max.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = intfldPricingFat2Max

               End If

               If Not intfldPricingFat2Min.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = intfldPricingFat2Min

               End If

               ' Bands 3 to 5 keep the Min, Max, Penalty order. As with the other bands, a band
               ' whose limits are set but whose penalty is NULL is accepted unchanged.
               If Not intfldPricingFat3Min.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = intfldPricingFat3Min

               End If

               If Not intfldPricingFat3Max.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = intfldPricingFat3Max

               End If

               If Not decfldPricingFat3Penalty.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = decfldPricingFat3Penalty

               End If

               If Not intfldPricingFat4Min.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = intfldPricingFat4Min

               End If

               If Not intfldPricingFat4Max.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = intfldPricingFat4Max

               End If

               ' Like every fat penalty, Fat4Penalty passes through with whatever sign and size
               ' the caller gives, within the range the Money type allows.
               If Not decfldPricingFat4Penalty.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = decfldPricingFat4Penalty

               End If

               If Not intfldPricingFat5Min.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = intfldPricingFat5Min

               End If

               If Not intfldPricingFat5Max.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = intfldPricingFat5Max

               End If

               If Not decfldPricingFat5Penalty.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = decfldPricingFat5Penalty

               End If

               ' MaxWeight is bound here, after the fat bands, because the column list places it
               ' here; MinWeight, bound near the top, is far from it in both the SQL and the
               ' arguments.
               If Not decfldPricingMaxWeight.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = decfldPricingMaxWeight

               End If

               ' Band 3 is still bound as Money, so its values keep four decimal places.
               If Not decfldPricingMinWeight3.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = decfldPricingMinWeight3

               End If

               If Not decfldPricingMinWeightUnit3.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = decfldPricingMinWeightUnit3

               End If

               If Not decfldPricingMaxWeight3.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = decfldPricingMaxWeight3

               End If

               If Not decfldPricingMaxWeightUnit3.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = decfldPricingMaxWeightUnit3

               End If

               ' Band 4 lists MaxWeightUnit4 before MaxWeight4, the reverse of band 3. The
               ' argument list repeats this reversal, so callers passing positionally must follow
               ' it.
               If Not decfldPricingMinWeight4.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = decfldPricingMinWeight4

               End If

               If Not decfldPricingMinWeightUnit4.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = decfldPricingMinWeightUnit4

               End If

               If Not decfldPricingMaxWeightUnit4.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = decfldPricingMaxWeightUnit4

               End If

               If Not decfldPricingMaxWeight4.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = decfldPricingMaxWeight4

               End If

               ' WeightPenalty through WeightPenalty4 are bound together after the limits of bands
               ' 1 to 4. WeightPenalty5 to WeightPenalty7 below sit among the MinWeight and
               ' MaxWeight values that carry the same suffix.
               If Not decfldPricingWeightPenalty.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = decfldPricingWeightPenalty

               End If

               If Not decfldPricingWeightPenalty2.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = decfldPricingWeightPenalty2

               End If

               If Not decfldPricingWeightPenalty3.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = decfldPricingWeightPenalty3

               End If

               If Not decfldPricingWeightPenalty4.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = decfldPricingWeightPenalty4

               End If

               ' From here on the weight values use SqlDbType.Decimal instead of Money. No
               ' precision or scale is set, so SqlClient derives them from each value: 12.345 is
               ' sent with scale 3 and 12.3 with scale 1. The column's own type then decides what
               ' is stored.
               If Not decfldPricingMinWeight5.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = decfldPricingMinWeight5

               End If

               ' A missing value takes the same DBNull.Value branch. The parameter is still
               ' declared as Decimal, so the server receives a typed NULL.
               If Not decfldPricingMinWeightUnit5.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit5

               End If

               If Not decfldPricingWeightPenalty5.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = decfldPricingWeightPenalty5

               End If

               ' In bands 5 to 7, MaxWeight comes after WeightPenalty in both the column list and
               ' the arguments, so each band's penalty sits between its minimum and maximum
               ' values.
               If Not decfldPricingMaxWeight5.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = decfldPricingMaxWeight5

               End If

               If Not decfldPricingMaxWeightUnit5.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit5

               End If

               ' Band 6 repeats band 5's order: MinWeight, MinWeightUnit, WeightPenalty,
               ' MaxWeight, MaxWeightUnit.
               If Not decfldPricingMinWeight6.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = decfldPricingMinWeight6

               End If

               If Not decfldPricingMinWeightUnit6.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit6

               End If

               If Not decfldPricingWeightPenalty6.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = decfldPricingWeightPenalty6

               End If

               If Not decfldPricingMaxWeight6.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = decfldPricingMaxWeight6

               End If

               If Not decfldPricingMaxWeightUnit6.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit6

               End If

               ' Band 7 is the last group. After its five Add calls, every placeholder in the
               ' VALUES list has a parameter of the same name.
               If Not decfldPricingMinWeight7.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = decfldPricingMinWeight7
               End If

               If Not decfldPricingMinWeightUnit7.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit7
               End If

               If Not decfldPricingWeightPenalty7.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = decfldPricingWeightPenalty7
               End If

               If Not decfldPricingMaxWeight7.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = decfldPricingMaxWeight7
               End If

               ' This is the last column in both lists. A new column appended to the table would
               ' need its placeholder after this one and its Add after this block.
               If Not decfldPricingMaxWeightUnit7.HasValue Then
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = DBNull.Value
               Else
                  cmdDb.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit7
               End If

               ' Sends the INSERT. Its returned row count is discarded, so the caller learns of
               ' success only by the method returning normally. No transaction is opened, so this
               ' single statement commits on its own. If the table rejects the row, for example
               ' over a constraint or a NULL in a column that does not allow one, the resulting
               ' SqlException is wrapped by the Catch below.
               cmdDb.ExecuteNonQuery()

            End Using

            ' Close the Connection.
            cnnPCS.Close()

         End Using

      Catch ex As System.Threading.ThreadAbortException
         ' A thread abort is rethrown unchanged so it is not hidden inside an
         ' ApplicationException. The runtime would raise it again at the end of the Catch in any
         ' case, and a bare Throw keeps the original stack trace.
         Throw
      Catch ex As Exception
         ' Every other failure, from opening the connection to executing the statement, becomes an
         ' ApplicationException. Its message names the method and the table, followed by the
         ' original message. The original exception is kept as InnerException for callers that
         ' need details such as the SqlException error number.
         Throw New ApplicationException("clsDbPricing.Insert: Error inserting record to table ""Pricing"": " & ex.Message, ex)

      End Try

   End Sub

End Class
