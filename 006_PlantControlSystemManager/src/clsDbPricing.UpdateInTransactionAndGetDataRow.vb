' Reads and writes rows of the Pricing table through ADO.NET. Both Update overloads run on a
' connection and transaction supplied by the caller, so they can join a larger unit of work. One
' writes every column from a typed row; the other writes only the columns named by the passed
' parameters. Both match the row on fldPricingCode. Both GetDataRow overloads open their own
' connection from modGlobals.Connection.PcsConnectionString, fill a clsDtPricing and return its
' first row or Nothing, optionally filtered by column equality. Every method rethrows
' ThreadAbortException unchanged and wraps any other error in an ApplicationException that keeps
' the original as its inner exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing

    ''' <summary>
    ''' Copies every column value held in drRow onto the table row whose fldPricingCode equals
    ''' drRow's own code. The caller owns scConnection and stTransaction: the connection must
    ''' already be open, the transaction must belong to it, and commit or rollback is left to the
    ''' caller. If no row matches, the statement affects zero rows and the method still returns
    ''' normally.
    ''' </summary>
    Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
                             ByVal drRow As clsDrPricing)

        ' Everything that can fail sits inside this block, so the SQL build, the parameter binding
        ' and the execution all reach the same two handlers.
        Try

            ' Each SET clause needs a parameter of the same name added below. SqlClient binds
            ' parameters by name, so the order of the clauses here and the order of the Add calls
            ' do not have to match. The key column is only in the WHERE clause and is never
            ' rewritten.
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

            ' The command is created on the caller's transaction. On SQL Server, a command sent
            ' over a connection that has an open transaction must be enlisted in it.
            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds before the server call is abandoned; a timeout surfaces as an
                ' exception and is wrapped by the general handler.
                cmdTemp.CommandTimeout = 30
                ' Every value is read from drRow by the column-name constant of the same field.
                ' Parameter.Value accepts Object, so whatever the row holds is passed as is; a
                ' DBNull.Value is sent as SQL NULL.
                cmdTemp.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingCode)
                cmdTemp.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = drRow(FieldNamefldPricingName)
                ' Weight, unit and penalty fields in the first four bands use Money, while fat and
                ' denture thresholds use Int. Each parameter type should stay in step with the
                ' type of the column it writes.
                cmdTemp.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight)
                cmdTemp.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit)
                ' Int parameters: a value in the row must be convertible to a 32-bit integer when
                ' the command executes, or the execution throws.
                cmdTemp.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = drRow(FieldNamefldPricingMinFat)
                cmdTemp.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinFatPenalty)
                cmdTemp.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit)
                cmdTemp.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingMSAPenalty)
                cmdTemp.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureThreshold)
                cmdTemp.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureThersholdPenalty)
                cmdTemp.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureThresholdUnit)
                cmdTemp.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureLevel1)
                cmdTemp.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureLevel1Penalty)
                cmdTemp.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = drRow(FieldNamefldPricingDentureLevel2)
                cmdTemp.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingDentureLevel2Penalty)
                cmdTemp.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight2)
                cmdTemp.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight2)
                cmdTemp.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit2)
                cmdTemp.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit2)
                ' Fat bands 1 to 5 each have a Min, a Max and a Penalty parameter. The SET list
                ' names them in the same grouping, so a new band needs a clause and three
                ' parameters.
                cmdTemp.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat1Min)
                cmdTemp.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat1Penalty)
                cmdTemp.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat2Penalty)
                cmdTemp.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat1Max)
                cmdTemp.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat2Max)
                cmdTemp.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat2Min)
                cmdTemp.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat3Min)
                cmdTemp.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat3Max)
                cmdTemp.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat3Penalty)
                cmdTemp.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat4Min)
                cmdTemp.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat4Max)
                cmdTemp.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat4Penalty)
                cmdTemp.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat5Min)
                cmdTemp.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = drRow(FieldNamefldPricingFat5Max)
                cmdTemp.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingFat5Penalty)
                cmdTemp.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight)
                cmdTemp.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight3)
                cmdTemp.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit3)
                cmdTemp.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight3)
                cmdTemp.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit3)
                cmdTemp.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeight4)
                cmdTemp.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMinWeightUnit4)
                cmdTemp.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeightUnit4)
                cmdTemp.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = drRow(FieldNamefldPricingMaxWeight4)
                cmdTemp.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty)
                cmdTemp.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty2)
                cmdTemp.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty3)
                cmdTemp.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = drRow(FieldNamefldPricingWeightPenalty4)
                ' Weight bands 5 to 7 use Decimal rather than Money. No Precision or Scale is set
                ' on these parameters, so SqlClient infers them from each value it sends.
                cmdTemp.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight5)
                cmdTemp.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit5)
                cmdTemp.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty5)
                cmdTemp.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight5)
                cmdTemp.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit5)
                cmdTemp.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight6)
                cmdTemp.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit6)
                cmdTemp.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty6)
                cmdTemp.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight6)
                cmdTemp.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit6)
                cmdTemp.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeight7)
                cmdTemp.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMinWeightUnit7)
                cmdTemp.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingWeightPenalty7)
                cmdTemp.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeight7)
                cmdTemp.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = drRow(FieldNamefldPricingMaxWeightUnit7)
                ' The affected-row count that ExecuteNonQuery returns is not used, so the caller
                ' cannot tell an update from a miss on the code.
                cmdTemp.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Caught first so the general handler below never wraps a thread abort; a bare Throw
            ' keeps the original stack trace.
            Throw
        Catch exp As Exception
            ' The message text names Update for both overloads, and the original exception is kept
            ' as InnerException for diagnosis.
            Throw New ApplicationException("clsDbPricing.Update: Error updating record in table ""Pricing"": " _
                & exp.Message, _
                exp)
        End Try

    End Sub

    Friend Shared Overloads Sub Update(ByVal scConnection As SqlConnection, _
                            ByVal stTransaction As SqlTransaction, _
                            ByVal strfldPricingCode As String, _
                            ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQL As String
        ' Collects one "[column] = @parameter" fragment per passed parameter, in the order the
        ' caller gave them.
        Dim liParamList As New List(Of String)

        Try

            For Each spParam As SqlParameter In aspParams
                ' Only the name is checked here, not whether the column exists. An unknown column
                ' surfaces later as a server error.
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw happens inside the Try, so the general handler wraps it again and
                    ' the final message carries both texts.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For @fldPricingName, TrimStart gives fldPricingName, which is bracketed as the
                ' column and paired with the unchanged parameter name.
                liParamList.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Fragments are joined with commas into one SET list; the key comparison always uses
            ' @fldPricingCode.
            strSQL = "UPDATE [Pricing] SET " & _
                     String.Join(", ", liParamList.ToArray) & _
                     " WHERE [fldPricingCode] = @fldPricingCode"

            Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdTemp.CommandTimeout = 30
                ' The key comes from strfldPricingCode as VarChar rather than from aspParams, so
                ' the row to change is fixed by that argument.
                cmdTemp.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                ' The caller's SqlParameter objects themselves are attached to this command, not
                ' copies, and their names must match the fragments built above.
                cmdTemp.Parameters.AddRange(aspParams)

                ' As in the other overload, the affected-row count is discarded.
                cmdTemp.ExecuteNonQuery()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbPricing.Update: Error updating record in table ""Pricing"": " _
                & exp.Message, _
                exp)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the whole Pricing table and returns its first row, or Nothing when the table is empty.
    ''' With no ORDER BY, which row comes first is whatever order the server returns.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrPricing

        ' Stays Nothing unless a row is found; on an error the method throws instead of returning.
        Dim drPricing As clsDrPricing = Nothing

        Try
            ' Selects the same columns that the full-row Update writes, so a row read here can be
            ' edited and passed back to it.
            Dim strSQL As String = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

            ' A private connection, independent of any caller transaction. The Using block
            ' disposes it even when an exception leaves early.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSQL, scConnection)
                    ' The same thirty-second limit as the updates; it applies to the query that
                    ' Fill runs.
                    cmdTemp.CommandTimeout = 30
                    ' The adapter runs cmdTemp as its select command. Because the connection is
                    ' already open, Fill leaves it open afterwards.
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        ' The row kept from this table still refers to it through DataRow.Table,
                        ' so its values stay readable after this block ends.
                        Using dtPricing As New clsDtPricing
                            ' Fill loads every row the query returns, even though only the first
                            ' is kept.
                            daTemp.Fill(dtPricing)
                            If dtPricing.Rows.Count > 0 Then
                                ' Rows(0) is typed as DataRow. With Option Strict Off, assigning
                                ' it to a clsDrPricing variable compiles and the conversion is
                                ' checked only at run time.
                                drPricing = dtPricing.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Closes the connection explicitly on the success path, since Fill left it open.
                ' Disposal at End Using covers the error path.
                scConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Lets a thread abort pass unwrapped, as in the Update methods.
            Throw
        Catch exp As Exception
            ' Wraps database and conversion errors with the method name and the table, keeping the
            ' original as InnerException.
            Throw New ApplicationException("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " _
                & exp.Message, _
                exp)
        End Try

        ' Either the first row read or Nothing when the query returned no rows.
        Return drPricing

    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrPricing

        Dim drPricing As clsDrPricing = Nothing

        Try
            Dim strSQL As String
            ' Holds one "[column] = @parameter" condition per parameter.
            Dim liParamList As New List(Of String)

            ' The base query reads the whole table; the WHERE clause is appended only if
            ' conditions exist.
            strSQL = "SELECT [fldPricingCode], [fldPricingName], [fldPricingMinWeight], [fldPricingMaxWeightUnit], [fldPricingMinFat], [fldPricingMinFatPenalty], [fldPricingMinWeightUnit], [fldPricingMSAPenalty], [fldPricingDentureThreshold], [fldPricingDentureThersholdPenalty], [fldPricingDentureThresholdUnit], [fldPricingDentureLevel1], [fldPricingDentureLevel1Penalty], [fldPricingDentureLevel2], [fldPricingDentureLevel2Penalty], [fldPricingMinWeight2], [fldPricingMaxWeight2], [fldPricingMinWeightUnit2], [fldPricingMaxWeightUnit2], [fldPricingFat1Min], [fldPricingFat1Penalty], [fldPricingFat2Penalty], [fldPricingFat1Max], [fldPricingFat2Max], [fldPricingFat2Min], [fldPricingFat3Min], [fldPricingFat3Max], [fldPricingFat3Penalty], [fldPricingFat4Min], [fldPricingFat4Max], [fldPricingFat4Penalty], [fldPricingFat5Min], [fldPricingFat5Max], [fldPricingFat5Penalty], [fldPricingMaxWeight], [fldPricingMinWeight3], [fldPricingMinWeightUnit3], [fldPricingMaxWeight3], [fldPricingMaxWeightUnit3], [fldPricingMinWeight4], [fldPricingMinWeightUnit4], [fldPricingMaxWeightUnit4], [fldPricingMaxWeight4], [fldPricingWeightPenalty], [fldPricingWeightPenalty2], [fldPricingWeightPenalty3], [fldPricingWeightPenalty4], [fldPricingMinWeight5], [fldPricingMinWeightUnit5], [fldPricingWeightPenalty5], [fldPricingMaxWeight5], [fldPricingMaxWeightUnit5], [fldPricingMinWeight6], [fldPricingMinWeightUnit6], [fldPricingWeightPenalty6], [fldPricingMaxWeight6], [fldPricingMaxWeightUnit6], [fldPricingMinWeight7], [fldPricingMinWeightUnit7], [fldPricingWeightPenalty7], [fldPricingMaxWeight7], [fldPricingMaxWeightUnit7] FROM [Pricing]"

            For Each spParam As SqlParameter In aspParams
                ' A name without @ is rejected before any database work; the rejection is wrapped
                ' again by the general handler.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips the @ so that @fldPricingName produces "[fldPricingName] =
                ' @fldPricingName".
                liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With an empty parameter array no WHERE is added, and the method behaves like the
            ' parameterless overload.
            If liParamList.Count > 0 Then
                ' Conditions are combined with AND, so a row must match every passed value to be
                ' returned.
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If

            ' Opens its own connection, so filtering never takes part in a caller's transaction.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()
                Using cmdTemp As New SqlCommand(strSQL, scConnection)
                    cmdTemp.CommandTimeout = 30
                    ' The parameters are attached before Fill runs, so every name used in the
                    ' WHERE clause is bound.
                    cmdTemp.Parameters.AddRange(aspParams)
                    Using daTemp As New SqlDataAdapter(cmdTemp)
                        Using dtPricing As New clsDtPricing
                            ' Fills the typed table with every matching row, although only the
                            ' first is used.
                            daTemp.Fill(dtPricing)
                            If dtPricing.Rows.Count > 0 Then
                                ' Same run-time narrowing as in the parameterless overload;
                                ' without a match drPricing remains Nothing.
                                drPricing = dtPricing.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                ' Explicit close after Fill, which left the opened connection open.
                scConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Thread aborts are passed on without wrapping.
            Throw
        Catch exp As Exception
            ' Errors from the filter check, the query or the conversion all arrive here and are
            ' wrapped with the method name.
            Throw New ApplicationException("clsDbPricing.GetDataRow: Error retrieving data from table ""Pricing"": " _
                & exp.Message, _
                exp)
        End Try

        ' The caller must handle Nothing when no row matches the filter.
        Return drPricing

    End Function

End Class
