' Inserts one pricing record into the Pricing table using a caller-supplied SQL Server connection
' and a clsDrPricing row holding the values. The single shared method builds a parameterised
' INSERT, binds each column's value from the row by its field-name constant, and runs it with
' ExecuteNonQuery. The connection is neither opened nor closed here, so the caller owns its
' lifetime and must open it first, which also lets several inserts share one connection or
' transaction scope. Any failure other than a thread abort reaches the caller as an
' ApplicationException that wraps the original error.
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing
#Region " Field name constants "

#End Region

    ''' <summary>
    ''' The pricing code comes from the row and is written as an ordinary column value, so the
    ''' caller decides the key rather than the database generating it. If the table enforces
    ''' uniqueness on that column, a repeated code makes ExecuteNonQuery fail, and the error
    ''' surfaces through the wrapper below.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrPricing)
        ' The column list and the VALUES list pair up by position, so a column added, removed or
        ' reordered in one list must change at the same position in the other. Every placeholder
        ' also needs a parameter of exactly the same name below, or SQL Server rejects the
        ' statement for an undeclared variable.
        Const ksSQL As String = "INSERT INTO " & _
                        "[Pricing] ([fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]) VALUES (@fldPricingCode, @fldPricingName, @fldPricingMinWeight, @fldPricingMaxWeightUnit, @fldPricingMinFat, @fldPricingMinFatPenalty, @fldPricingMinWeightUnit, @fldPricingMSAPenalty, @fldPricingDentureThreshold, @fldPricingDentureThersholdPenalty, @fldPricingDentureThresholdUnit, @fldPricingDentureLevel1, @fldPricingDentureLevel1Penalty, @fldPricingDentureLevel2, @fldPricingDentureLevel2Penalty, @fldPricingMinWeight2, @fldPricingMaxWeight2, @fldPricingMinWeightUnit2, @fldPricingMaxWeightUnit2, @fldPricingFat1Min, @fldPricingFat1Penalty, @fldPricingFat2Penalty, @fldPricingFat1Max, @fldPricingFat2Max, @fldPricingFat2Min, @fldPricingFat3Min, @fldPricingFat3Max, @fldPricingFat3Penalty, @fldPricingFat4Min, @fldPricingFat4Max, @fldPricingFat4Penalty, @fldPricingFat5Min, @fldPricingFat5Max, @fldPricingFat5Penalty, @fldPricingMaxWeight, @fldPricingMinWeight3, @fldPricingMinWeightUnit3, @fldPricingMaxWeight3, @fldPricingMaxWeightUnit3, @fldPricingMinWeight4, @fldPricingMinWeightUnit4, @fldPricingMaxWeightUnit4, @fldPricingMaxWeight4, @fldPricingWeightPenalty, @fldPricingWeightPenalty2, @fldPricingWeightPenalty3, @fldPricingWeightPenalty4, @fldPricingMinWeight5, @fldPricingMinWeightUnit5, @fldPricingWeightPenalty5, @fldPricingMaxWeight5, @fldPricingMaxWeightUnit5, @fldPricingMinWeight6, @fldPricingMinWeightUnit6, @fldPricingWeightPenalty6, @fldPricingMaxWeight6, @fldPricingMaxWeightUnit6, @fldPricingMinWeight7, @fldPricingMinWeightUnit7, @fldPricingWeightPenalty7, @fldPricingMaxWeight7, @fldPricingMaxWeightUnit7)"
        Try
            ' Using disposes only the command, so the connection stays open for the caller.
            ' ExecuteNonQuery throws InvalidOperationException if the connection was not opened
            ' beforehand.
            Using cmCommand As New SqlClient.SqlCommand(ksSQL, scConnection)
                ' 30 seconds is the same as the SqlCommand default; it is set explicitly so the
                ' limit is visible and can be changed in one place.
                cmCommand.CommandTimeout = 30

                ' Parameters bind by name, not by the order of these Add calls. The order here
                ' only mirrors the SQL for readability. Each value is read from the row by its
                ' field-name constant and assigned without conversion, so a value the SqlDbType
                ' cannot accept fails at ExecuteNonQuery rather than here.
                cmCommand.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingCode)
                cmCommand.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingName)
                ' Weight bounds, weight units and penalties for the first four weight bands and
                ' the denture thresholds are sent as Money, which keeps four decimal places. A
                ' value such as 12.34567 reaches the column as 12.3457.
                cmCommand.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight)
                cmCommand.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit)
                ' Fat limits, denture levels and the denture threshold unit are sent as Int, so
                ' the row must hold whole numbers for these fields; a fractional or non-numeric
                ' value fails when the parameter is converted.
                cmCommand.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = drRow(FieldNamefldPricingMinFat)
                cmCommand.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinFatPenalty)
                cmCommand.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit)
                cmCommand.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingMSAPenalty)
                cmCommand.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureThreshold)
                ' Thershold is spelled this way in the placeholder, in this parameter, in the
                ' constant and in the column list. All four must stay identical, or the binding or
                ' the column lookup fails.
                cmCommand.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureThersholdPenalty)
                cmCommand.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureThresholdUnit)
                cmCommand.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureLevel1)
                cmCommand.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureLevel1Penalty)
                cmCommand.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureLevel2)
                cmCommand.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureLevel2Penalty)
                cmCommand.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight2)
                cmCommand.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight2)
                cmCommand.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit2)
                cmCommand.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit2)
                ' The five fat bands each carry a min, a max and a penalty. They are added here in
                ' an interleaved order, such as Fat2Penalty before Fat1Max, which is harmless
                ' because binding is by name.
                cmCommand.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat1Min)
                cmCommand.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat1Penalty)
                cmCommand.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat2Penalty)
                cmCommand.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat1Max)
                cmCommand.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat2Max)
                cmCommand.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat2Min)
                cmCommand.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat3Min)
                cmCommand.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat3Max)
                cmCommand.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat3Penalty)
                cmCommand.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat4Min)
                cmCommand.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat4Max)
                cmCommand.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat4Penalty)
                cmCommand.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat5Min)
                cmCommand.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat5Max)
                cmCommand.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat5Penalty)
                ' The unnumbered max weight is bound among the band-3 and band-4 fields rather
                ' than beside the first band. This matches where it sits in the SQL lists; the
                ' name-based binding makes its position here irrelevant.
                cmCommand.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight)
                cmCommand.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight3)
                cmCommand.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit3)
                cmCommand.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight3)
                cmCommand.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit3)
                cmCommand.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight4)
                cmCommand.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit4)
                cmCommand.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit4)
                cmCommand.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight4)
                cmCommand.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty)
                cmCommand.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty2)
                cmCommand.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty3)
                cmCommand.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty4)
                ' Bands 5 to 7 use Decimal instead of Money. No precision or scale is set, so
                ' SqlClient infers them from each value, and the column definition then decides
                ' any rounding on storage.
                cmCommand.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight5)
                cmCommand.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit5)
                cmCommand.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty5)
                cmCommand.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight5)
                cmCommand.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit5)
                cmCommand.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight6)
                cmCommand.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit6)
                cmCommand.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty6)
                cmCommand.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight6)
                cmCommand.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit6)
                cmCommand.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight7)
                cmCommand.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit7)
                cmCommand.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty7)
                cmCommand.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight7)
                cmCommand.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit7)

                ' The returned row count is ignored. Success means only that no exception was
                ' raised; a constraint violation, type conversion error or timeout throws instead.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This catch must come before the general Exception catch, or a thread abort would be
            ' wrapped like any other error. The bare Throw rethrows it unchanged with its original
            ' stack trace, so the abort keeps propagating as itself.
            Throw
        Catch ex As System.Exception
            ' The original exception is kept as InnerException, so callers can still inspect the
            ' underlying SqlException (for example its error number) after catching the
            ' ApplicationException.
            Throw New System.ApplicationException("clsDbPricing.Insert: Error inserting record to table ""Pricing"": " & ex.Message, ex)
        End Try

    End Sub

End Class
