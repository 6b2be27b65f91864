' Writes one pricing record into the Pricing table from a clsDrPricing row. A fixed INSERT
' statement names every column and gives each a placeholder of the same name. Each placeholder is
' filled by a typed parameter whose value is read from the row through its default indexer with a
' FieldName constant. The command runs on a new connection built from
' Connection.PcsConnectionString. The Using blocks dispose the command and connection whether the
' insert succeeds or throws. Any failure except a thread abort reaches the caller as an
' ApplicationException that wraps the original error.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing


    ''' <summary>
    ''' Inserts exactly one row per call, with no transaction and no check for an existing code, so
    ''' whether a repeated fldPricingCode is rejected depends only on the table's own constraints.
    ''' The key comes from the row rather than being generated. If drRow is Nothing, the first
    ''' indexer call raises a NullReferenceException, which the handler below rewraps like any other
    ''' failure.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrPricing)
        ' The single Try spans opening the connection, reading the row and executing the
        ' statement, so a failure at any of these stages produces the same wrapped exception.
        Try

            ' The column list and the VALUES list bind by position, so both must keep the same
            ' count and order. The parameters below bind to placeholders by name, so their Add
            ' order does not have to match. Adding a column therefore needs three matching edits:
            ' the column list, the placeholder list and a Parameters.Add line. A placeholder with
            ' no parameter makes ExecuteNonQuery fail with a SqlException. The spelling
            ' "Thershold" appears identically in the column, the placeholder and the parameter,
            ' and must match the real column name.
            Const msQ As String = _
                "INSERT INTO [Pricing] (" & _
                "[fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], " & _
                "[fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], " & _
                "[fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], " & _
                "[fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], " & _
                "[fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], " & _
                "[fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], " & _
                "[fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], " & _
                "[fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], " & _
                "[fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], " & _
                "[fldPricingFat5Penalty], [fldPricingMaxWeight], " & _
                "[fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], " & _
                "[fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], " & _
                "[fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], " & _
                "[fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], " & _
                "[fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], " & _
                "[fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], " & _
                "[fldPricingMinWeight7], [fldPricingMinWeightUnit7], " & _
                "[fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7]) " & _
                          "VALUES (" & _
                "@fldPricingCode, @fldPricingName, @fldPricingMinWeight, @fldPricingMaxWeightUnit, @fldPricingMinFat, " & _
                "@fldPricingMinFatPenalty, @fldPricingMinWeightUnit, @fldPricingMSAPenalty, @fldPricingDentureThreshold, " & _
                "@fldPricingDentureThersholdPenalty, @fldPricingDentureThresholdUnit, @fldPricingDentureLevel1, " & _
                "@fldPricingDentureLevel1Penalty, @fldPricingDentureLevel2, @fldPricingDentureLevel2Penalty, " & _
                "@fldPricingMinWeight2, @fldPricingMaxWeight2, @fldPricingMinWeightUnit2, @fldPricingMaxWeightUnit2, " & _
                "@fldPricingFat1Min, @fldPricingFat1Penalty, @fldPricingFat2Penalty, @fldPricingFat1Max, " & _
                "@fldPricingFat2Max, @fldPricingFat2Min, @fldPricingFat3Min, @fldPricingFat3Max, " & _
                "@fldPricingFat3Penalty, @fldPricingFat4Min, @fldPricingFat4Max, " & _
                "@fldPricingFat4Penalty, @fldPricingFat5Min, @fldPricingFat5Max, " & _
                "@fldPricingFat5Penalty, @fldPricingMaxWeight, " & _
                "@fldPricingMinWeight3, @fldPricingMinWeightUnit3, @fldPricingMaxWeight3, " & _
                "@fldPricingMaxWeightUnit3, @fldPricingMinWeight4, @fldPricingMinWeightUnit4, " & _
                "@fldPricingMaxWeightUnit4, @fldPricingMaxWeight4, @fldPricingWeightPenalty, @fldPricingWeightPenalty2, " & _
                "@fldPricingWeightPenalty3, @fldPricingWeightPenalty4, @fldPricingMinWeight5, @fldPricingMinWeightUnit5, " & _
                "@fldPricingWeightPenalty5, @fldPricingMaxWeight5, @fldPricingMaxWeightUnit5, @fldPricingMinWeight6, " & _
                "@fldPricingMinWeightUnit6, @fldPricingWeightPenalty6, @fldPricingMaxWeight6, @fldPricingMaxWeightUnit6, " & _
                "@fldPricingMinWeight7, @fldPricingMinWeightUnit7, " & _
                "@fldPricingWeightPenalty7, @fldPricingMaxWeight7, @fldPricingMaxWeightUnit7)"

            ' Open connection.
            Using oConn As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened before any parameter is read. A connection failure is
                ' therefore reported even when the row itself would have caused an error.
                oConn.Open()

                ' Create the command.
                Using oCmd As New SqlCommand(msQ, oConn)

                    ' Add timeout.
                    oCmd.CommandTimeout = 30

                    ' Add parameters.
                    oCmd.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingCode)
                    ' Each value goes into SqlParameter.Value as an Object. A value of Nothing
                    ' leaves the parameter unsent, and the statement then fails for a missing
                    ' parameter; a SQL NULL needs DBNull.Value.
                    oCmd.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingName)
                    ' Weight limits and penalties for the first four bands use SqlDbType.Money,
                    ' which stores four decimal places. For example, 12.34567 is sent as 12.3457.
                    oCmd.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight)
                    oCmd.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit)
                    ' Fat limits, denture levels and the denture threshold unit are sent as Int.
                    ' Each row value must convert to a 32-bit integer, or the conversion fails
                    ' when the command executes.
                    oCmd.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = drRow(FieldNamefldPricingMinFat)
                    oCmd.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinFatPenalty)
                    oCmd.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit)
                    oCmd.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingMSAPenalty)
                    oCmd.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureThreshold)
                    ' This parameter name must stay identical to the placeholder in the statement,
                    ' including its spelling, or the value is never bound.
                    oCmd.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureThersholdPenalty)
                    oCmd.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureThresholdUnit)
                    oCmd.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureLevel1)
                    oCmd.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureLevel1Penalty)
                    oCmd.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureLevel2)
                    oCmd.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureLevel2Penalty)
                    oCmd.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight2)
                    oCmd.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight2)
                    oCmd.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit2)
                    oCmd.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit2)
                    ' Fat bands 1 to 5 each supply a min, a max and a penalty. The Fat2Penalty
                    ' line sits between Fat1Penalty and Fat1Max, which is harmless because binding
                    ' is by name.
                    oCmd.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat1Min)
                    oCmd.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat1Penalty)
                    oCmd.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat2Penalty)
                    oCmd.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat1Max)
                    oCmd.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat2Max)
                    oCmd.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat2Min)
                    oCmd.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat3Min)
                    oCmd.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat3Max)
                    oCmd.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat3Penalty)
                    oCmd.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat4Min)
                    oCmd.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat4Max)
                    oCmd.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat4Penalty)
                    oCmd.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat5Min)
                    oCmd.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat5Max)
                    oCmd.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat5Penalty)
                    ' The unnumbered MaxWeight is the first band's upper limit. It pairs with
                    ' MinWeight, MinWeightUnit and MaxWeightUnit, which are added near the top.
                    oCmd.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight)
                    ' Bands 3 and 4 follow the band 2 pattern of min weight, min unit, max weight
                    ' and max unit, all as Money. Band 4 adds its max unit before its max weight.
                    oCmd.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight3)
                    oCmd.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit3)
                    oCmd.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight3)
                    oCmd.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit3)
                    oCmd.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight4)
                    oCmd.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit4)
                    oCmd.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit4)
                    oCmd.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight4)
                    ' The first four weight penalties are grouped after the band 4 limits instead
                    ' of inside their bands. Their place in this sequence does not affect binding.
                    oCmd.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty)
                    oCmd.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty2)
                    oCmd.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty3)
                    oCmd.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty4)
                    ' From band 5 onward the weight fields use SqlDbType.Decimal instead of Money.
                    ' No Precision or Scale is set, so SqlClient derives them from each value. If
                    ' a column is narrower, the database may reject or round a value.
                    oCmd.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight5)
                    oCmd.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit5)
                    ' In bands 5 to 7 the penalty is added between the min unit and the max
                    ' weight, mirroring the order of these columns in the statement.
                    oCmd.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty5)
                    oCmd.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight5)
                    oCmd.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit5)
                    ' Band 6 repeats the band 5 layout, so a new band would need the same five
                    ' parameters plus the matching column and placeholder entries.
                    oCmd.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight6)
                    oCmd.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit6)
                    oCmd.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty6)
                    oCmd.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight6)
                    oCmd.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit6)
                    ' Band 7 is the last band the statement knows about. Any further band needs
                    ' new columns in the table as well as new lines here.
                    oCmd.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight7)
                    oCmd.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit7)
                    oCmd.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty7)
                    oCmd.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight7)
                    ' After this line every placeholder in the statement has a parameter.
                    ' ExecuteNonQuery then runs the insert once; its affected-row count is not
                    ' checked.
                    oCmd.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit7)

                    ' Execute query.
                    oCmd.ExecuteNonQuery()

                End Using

                ' Close the connection.
                oConn.Close()
            End Using
        Catch resumeExc As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched, so the generic handler below never wraps it.
            ' The catch order matters: placed after the Exception handler, this clause would never
            ' be reached.
            Throw
        Catch ex As Exception
            ' The original exception stays as InnerException, so a caller can still read
            ' SqlException details such as the error number. The message only adds a fixed prefix
            ' naming the table.
            Throw New ApplicationException("clsDbPricing.Insert: Error inserting record to table ""Pricing"": " & ex.Message, ex)
        End Try
    End Sub

End Class
