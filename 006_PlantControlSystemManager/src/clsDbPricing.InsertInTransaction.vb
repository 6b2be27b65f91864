' Writes one new row into the Pricing table inside a transaction the caller already holds. Insert
' builds a fixed parameterized INSERT, binds every argument to a named parameter, turns each empty
' Nullable argument into a database NULL, and runs the statement once. The method never opens,
' commits or rolls back anything. The caller must open the connection and begin the transaction
' first, and afterwards decides whether to commit. Any failure other than a thread abort comes
' back as an ApplicationException wrapping the original error, and the caller's transaction is
' left for the caller to roll back.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbPricing


    'Sub Insert
    'Inserts one record into the table
    Friend Shared Sub Insert( _
      ByVal scConnection As SqlConnection, _
      ByVal stTransaction As SqlTransaction, _
      ByVal strfldPricingCode As String, _
      ByVal strfldPricingName As String, _
      ByVal decfldPricingMinWeight As Nullable(Of Decimal), _
      ByVal decfldPricingMaxWeightUnit As Nullable(Of Decimal), _
      ByVal intfldPricingMinFat As Nullable(Of Integer), _
      ByVal decfldPricingMinFatPenalty As Nullable(Of Decimal), _
      ByVal decfldPricingMinWeightUnit As Nullable(Of Decimal), _
      ByVal decfldPricingMSAPenalty As Decimal, _
      ByVal decfldPricingDentureThreshold As Decimal, _
      ByVal decfldPricingDentureThersholdPenalty As Decimal, _
      ByVal intfldPricingDentureThresholdUnit As Integer, _
      ByVal intfldPricingDentureLevel1 As Integer, _
      ByVal decfldPricingDentureLevel1Penalty As Decimal, _
      ByVal intfldPricingDentureLevel2 As Integer, _
      ByVal decfldPricingDentureLevel2Penalty As Decimal, _
      ByVal decfldPricingMinWeight2 As Nullable(Of Decimal), _
      ByVal decfldPricingMaxWeight2 As Nullable(Of Decimal), _
      ByVal decfldPricingMinWeightUnit2 As Nullable(Of Decimal), _
      ByVal decfldPricingMaxWeightUnit2 As Nullable(Of Decimal), _
      ByVal intfldPricingFat1Min As Nullable(Of Integer), _
      ByVal decfldPricingFat1Penalty As Nullable(Of Decimal), _
      ByVal decfldPricingFat2Penalty As Nullable(Of Decimal), _
      ByVal intfldPricingFat1Max As Nullable(Of Integer), _
      ByVal intfldPricingFat2Max As Nullable(Of Integer), _
      ByVal intfldPricingFat2Min As Nullable(Of Integer), _
      ByVal intfldPricingFat3Min As Nullable(Of Integer), _
      ByVal intfldPricingFat3Max As Nullable(Of Integer), _
      ByVal decfldPricingFat3Penalty As Nullable(Of Decimal), _
      ByVal intfldPricingFat4Min As Nullable(Of Integer), _
      ByVal intfldPricingFat4Max As Nullable(Of Integer), _
      ByVal decfldPricingFat4Penalty As Nullable(Of Decimal), _
      ByVal intfldPricingFat5Min As Nullable(Of Integer), _
      ByVal intfldPricingFat5Max As Nullable(Of Integer), _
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
      ByVal decfldPricingMaxWeightUnit7 As Nullable(Of Decimal) _
    )
        ' The Try covers both building and running the command, so an error from either step
        ' reaches the same wrapping handler at the end. Such errors include a closed connection or
        ' a timed-out statement.
        Try

            ' The SQL text is built only from literals, and every value travels as a named
            ' parameter, so the text is identical on every call. Columns and placeholders pair by
            ' position: the nth column receives the nth placeholder. Adding a column means adding
            ' it to both lists at the same position, adding a matching Parameters.Add below, and
            ' adding a new method argument. A placeholder with no parameter added fails at
            ' execution with a SqlException, which the caller then sees wrapped by the handler at
            ' the end.
            Dim sSQL As String = "INSERT INTO [Pricing] (" & _
              "[fldPricingCode], " & _
              "[fldPricingName], " & _
              "[fldPricingMinWeight], " & _
              "[fldPricingMaxWeightUnit], " & _
              "[fldPricingMinFat], " & _
              "[fldPricingMinFatPenalty], " & _
              "[fldPricingMinWeightUnit], " & _
              "[fldPricingMSAPenalty], " & _
              "[fldPricingDentureThreshold], " & _
              "[fldPricingDentureThersholdPenalty], " & _
              "[fldPricingDentureThresholdUnit], " & _
              "[fldPricingDentureLevel1], " & _
              "[fldPricingDentureLevel1Penalty], " & _
              "[fldPricingDentureLevel2], " & _
              "[fldPricingDentureLevel2Penalty], " & _
              "[fldPricingMinWeight2], " & _
              "[fldPricingMaxWeight2], " & _
              "[fldPricingMinWeightUnit2], " & _
              "[fldPricingMaxWeightUnit2], " & _
              "[fldPricingFat1Min], " & _
              "[fldPricingFat1Penalty], " & _
              "[fldPricingFat2Penalty], " & _
              "[fldPricingFat1Max], " & _
              "[fldPricingFat2Max], " & _
              "[fldPricingFat2Min], " & _
              "[fldPricingFat3Min], " & _
              "[fldPricingFat3Max], " & _
              "[fldPricingFat3Penalty], " & _
              "[fldPricingFat4Min], " & _
              "[fldPricingFat4Max], " & _
              "[fldPricingFat4Penalty], " & _
              "[fldPricingFat5Min], " & _
              "[fldPricingFat5Max], " & _
              "[fldPricingFat5Penalty], " & _
              "[fldPricingMaxWeight], " & _
              "[fldPricingMinWeight3], " & _
              "[fldPricingMinWeightUnit3], " & _
              "[fldPricingMaxWeight3], " & _
              "[fldPricingMaxWeightUnit3], " & _
              "[fldPricingMinWeight4], " & _
              "[fldPricingMinWeightUnit4], " & _
              "[fldPricingMaxWeightUnit4], " & _
              "[fldPricingMaxWeight4], " & _
              "[fldPricingWeightPenalty], " & _
              "[fldPricingWeightPenalty2], " & _
              "[fldPricingWeightPenalty3], " & _
              "[fldPricingWeightPenalty4], " & _
              "[fldPricingMinWeight5], " & _
              "[fldPricingMinWeightUnit5], " & _
              "[fldPricingWeightPenalty5], " & _
              "[fldPricingMaxWeight5], " & _
              "[fldPricingMaxWeightUnit5], " & _
              "[fldPricingMinWeight6], " & _
              "[fldPricingMinWeightUnit6], " & _
              "[fldPricingWeightPenalty6], " & _
              "[fldPricingMaxWeight6], " & _
              "[fldPricingMaxWeightUnit6], " & _
              "[fldPricingMinWeight7], " & _
              "[fldPricingMinWeightUnit7], " & _
              "[fldPricingWeightPenalty7], " & _
              "[fldPricingMaxWeight7], " & _
              "[fldPricingMaxWeightUnit7]" & _
              ") VALUES (" & _
              "@fldPricingCode, " & _
              "@fldPricingName, " & _
              "@fldPricingMinWeight, " & _
              "@fldPricingMaxWeightUnit, " & _
              "@fldPricingMinFat, " & _
              "@fldPricingMinFatPenalty, " & _
              "@fldPricingMinWeightUnit, " & _
              "@fldPricingMSAPenalty, " & _
              "@fldPricingDentureThreshold, " & _
              "@fldPricingDentureThersholdPenalty, " & _
              "@fldPricingDentureThresholdUnit, " & _
              "@fldPricingDentureLevel1, " & _
              "@fldPricingDentureLevel1Penalty, " & _
              "@fldPricingDentureLevel2, " & _
              "@fldPricingDentureLevel2Penalty, " & _
              "@fldPricingMinWeight2, " & _
              "@fldPricingMaxWeight2, " & _
              "@fldPricingMinWeightUnit2, " & _
              "@fldPricingMaxWeightUnit2, " & _
              "@fldPricingFat1Min, " & _
              "@fldPricingFat1Penalty, " & _
              "@fldPricingFat2Penalty, " & _
              "@fldPricingFat1Max, " & _
              "@fldPricingFat2Max, " & _
              "@fldPricingFat2Min, " & _
              "@fldPricingFat3Min, " & _
              "@fldPricingFat3Max, " & _
              "@fldPricingFat3Penalty, " & _
              "@fldPricingFat4Min, " & _
              "@fldPricingFat4Max, " & _
              "@fldPricingFat4Penalty, " & _
              "@fldPricingFat5Min, " & _
              "@fldPricingFat5Max, " & _
              "@fldPricingFat5Penalty, " & _
              "@fldPricingMaxWeight, " & _
              "@fldPricingMinWeight3, " & _
              "@fldPricingMinWeightUnit3, " & _
              "@fldPricingMaxWeight3, " & _
              "@fldPricingMaxWeightUnit3, " & _
              "@fldPricingMinWeight4, " & _
              "@fldPricingMinWeightUnit4, " & _
              "@fldPricingMaxWeightUnit4, " & _
              "@fldPricingMaxWeight4, " & _
              "@fldPricingWeightPenalty, " & _
              "@fldPricingWeightPenalty2, " & _
              "@fldPricingWeightPenalty3, " & _
              "@fldPricingWeightPenalty4, " & _
              "@fldPricingMinWeight5, " & _
              "@fldPricingMinWeightUnit5, " & _
              "@fldPricingWeightPenalty5, " & _
              "@fldPricingMaxWeight5, " & _
              "@fldPricingMaxWeightUnit5, " & _
              "@fldPricingMinWeight6, " & _
              "@fldPricingMinWeightUnit6, " & _
              "@fldPricingWeightPenalty6, " & _
              "@fldPricingMaxWeight6, " & _
              "@fldPricingMaxWeightUnit6, " & _
              "@fldPricingMinWeight7, " & _
              "@fldPricingMinWeightUnit7, " & _
              "@fldPricingWeightPenalty7, " & _
              "@fldPricingMaxWeight7, " & _
              "@fldPricingMaxWeightUnit7)"
            ' The transaction must be passed here. When the connection has a pending local
            ' transaction, SqlClient refuses to run a command whose Transaction is not that same
            ' one. The connection must also already be open, because nothing here opens it. Inside
            ' the transaction, the row becomes permanent only when the caller commits and
            ' disappears if the caller rolls back. Using disposes the command at End Using, also
            ' when an exception leaves the block, but the connection and transaction stay the
            ' caller's and are left untouched.
            Using cmdToExecute As SqlCommand = New SqlCommand(sSQL, scConnection, stTransaction)
                ' The server has thirty seconds to finish the INSERT. If it runs longer, SqlClient
                ' raises a timeout error, which the handler wraps like any other failure.
                cmdToExecute.CommandTimeout = 30
                ' Parameters match placeholders by name, not by the order they are added. Each
                ' name here must therefore equal its placeholder exactly, but the Add order need
                ' not follow the column list.
                cmdToExecute.Parameters.Add("@fldPricingCode", SqlDbType.VarChar).Value = strfldPricingCode
                ' The two VarChar parameters set no size, so SqlClient takes the length from each
                ' string value as it is sent.
                cmdToExecute.Parameters.Add("@fldPricingName", SqlDbType.VarChar).Value = strfldPricingName
                ' For a Nullable argument, Is Nothing is true when it holds no value. In that case
                ' DBNull.Value is sent and the column is stored as NULL; otherwise the contained
                ' Decimal is sent. For example, an empty decfldPricingMinWeight stores NULL while
                ' a value of 0 stores 0, so the table keeps NULL and zero apart.
                If decfldPricingMinWeight Is Nothing Then
                    ' DBNull.Value, not Nothing, is what makes SqlClient send a NULL. A parameter
                    ' whose Value is Nothing is treated as not supplied rather than as NULL.
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight", SqlDbType.Money).Value = decfldPricingMinWeight
                End If
                ' Every Nullable argument follows this same two-branch pattern. The parameter is
                ' added in exactly one branch, so each placeholder is declared once whichever way
                ' the test goes.
                If decfldPricingMaxWeightUnit Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit", SqlDbType.Money).Value = decfldPricingMaxWeightUnit
                End If
                ' Fat values are sent as SqlDbType.Int, so they carry the Integer range. An empty
                ' intfldPricingMinFat stores NULL, while 0 stores 0.
                If intfldPricingMinFat Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinFat", SqlDbType.Int).Value = intfldPricingMinFat
                End If
                ' Penalty and unit values for the first weight and fat settings are sent as
                ' SqlDbType.Money. The server's money type holds four decimal places.
                If decfldPricingMinFatPenalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinFatPenalty", SqlDbType.Money).Value = decfldPricingMinFatPenalty
                End If
                If decfldPricingMinWeightUnit Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit", SqlDbType.Money).Value = decfldPricingMinWeightUnit
                End If
                ' From here to the second level penalty, the arguments are plain Decimal and
                ' Integer rather than Nullable, so there is no NULL branch. A new row always gets
                ' values in these columns, and a caller without a real value must pass a number
                ' such as 0, which is stored as 0.
                cmdToExecute.Parameters.Add("@fldPricingMSAPenalty", SqlDbType.Money).Value = decfldPricingMSAPenalty
                cmdToExecute.Parameters.Add("@fldPricingDentureThreshold", SqlDbType.Money).Value = decfldPricingDentureThreshold
                ' The placeholder, parameter name and column all keep the spelling Thershold. They
                ' must stay identical to one another, or the statement fails at execution.
                cmdToExecute.Parameters.Add("@fldPricingDentureThersholdPenalty", SqlDbType.Money).Value = decfldPricingDentureThersholdPenalty
                ' The threshold unit and the two level columns are Int. The two level penalties
                ' between them are Money.
                cmdToExecute.Parameters.Add("@fldPricingDentureThresholdUnit", SqlDbType.Int).Value = intfldPricingDentureThresholdUnit
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel1", SqlDbType.Int).Value = intfldPricingDentureLevel1
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel1Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel1Penalty
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel2", SqlDbType.Int).Value = intfldPricingDentureLevel2
                cmdToExecute.Parameters.Add("@fldPricingDentureLevel2Penalty", SqlDbType.Money).Value = decfldPricingDentureLevel2Penalty
                ' Second weight band: minimum, maximum and their two unit values. Each is nullable
                ' and is stored as NULL when empty.
                If decfldPricingMinWeight2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight2", SqlDbType.Money).Value = decfldPricingMinWeight2
                End If
                ' This block and the next two bind the rest of band 2 in column-list order:
                ' maximum, then minimum unit, then maximum unit.
                If decfldPricingMaxWeight2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight2", SqlDbType.Money).Value = decfldPricingMaxWeight2
                End If
                If decfldPricingMinWeightUnit2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit2", SqlDbType.Money).Value = decfldPricingMinWeightUnit2
                End If
                If decfldPricingMaxWeightUnit2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit2", SqlDbType.Money).Value = decfldPricingMaxWeightUnit2
                End If
                ' The five fat bands each have a Min, a Max and a Penalty. Here bands 1 and 2 are
                ' interleaved rather than grouped by band. That order has no effect as long as the
                ' column list and the VALUES list keep matching each other, because binding is by
                ' name.
                If intfldPricingFat1Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Min", SqlDbType.Int).Value = intfldPricingFat1Min
                End If
                If decfldPricingFat1Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Penalty", SqlDbType.Money).Value = decfldPricingFat1Penalty
                End If
                If decfldPricingFat2Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Penalty", SqlDbType.Money).Value = decfldPricingFat2Penalty
                End If
                If intfldPricingFat1Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat1Max", SqlDbType.Int).Value = intfldPricingFat1Max
                End If
                If intfldPricingFat2Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Max", SqlDbType.Int).Value = intfldPricingFat2Max
                End If
                ' Fat2Min is bound last of band 2, after both maximums. This mirrors its place in
                ' the column list.
                If intfldPricingFat2Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat2Min", SqlDbType.Int).Value = intfldPricingFat2Min
                End If
                ' Bands 3, 4 and 5 each bind in the order Min, Max, Penalty, both here and in the
                ' two SQL lists.
                If intfldPricingFat3Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Min", SqlDbType.Int).Value = intfldPricingFat3Min
                End If
                If intfldPricingFat3Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Max", SqlDbType.Int).Value = intfldPricingFat3Max
                End If
                If decfldPricingFat3Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat3Penalty", SqlDbType.Money).Value = decfldPricingFat3Penalty
                End If
                If intfldPricingFat4Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Min", SqlDbType.Int).Value = intfldPricingFat4Min
                End If
                If intfldPricingFat4Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Max", SqlDbType.Int).Value = intfldPricingFat4Max
                End If
                If decfldPricingFat4Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat4Penalty", SqlDbType.Money).Value = decfldPricingFat4Penalty
                End If
                If intfldPricingFat5Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Min", SqlDbType.Int).Value = intfldPricingFat5Min
                End If
                If intfldPricingFat5Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Max", SqlDbType.Int).Value = intfldPricingFat5Max
                End If
                If decfldPricingFat5Penalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingFat5Penalty", SqlDbType.Money).Value = decfldPricingFat5Penalty
                End If
                ' The first band's maximum weight is bound here, after all the fat bands. This
                ' matches its late position in the column list rather than a place beside
                ' fldPricingMinWeight.
                If decfldPricingMaxWeight Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight", SqlDbType.Money).Value = decfldPricingMaxWeight
                End If
                ' Weight band 3 binds minimum, minimum unit, maximum and maximum unit in that
                ' order. Band 4 below binds its MaxWeightUnit before MaxWeight, again following
                ' the column list.
                If decfldPricingMinWeight3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight3", SqlDbType.Money).Value = decfldPricingMinWeight3
                End If
                If decfldPricingMinWeightUnit3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit3", SqlDbType.Money).Value = decfldPricingMinWeightUnit3
                End If
                If decfldPricingMaxWeight3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight3", SqlDbType.Money).Value = decfldPricingMaxWeight3
                End If
                If decfldPricingMaxWeightUnit3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit3", SqlDbType.Money).Value = decfldPricingMaxWeightUnit3
                End If
                If decfldPricingMinWeight4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight4", SqlDbType.Money).Value = decfldPricingMinWeight4
                End If
                If decfldPricingMinWeightUnit4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit4", SqlDbType.Money).Value = decfldPricingMinWeightUnit4
                End If
                If decfldPricingMaxWeightUnit4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit4", SqlDbType.Money).Value = decfldPricingMaxWeightUnit4
                End If
                If decfldPricingMaxWeight4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight4", SqlDbType.Money).Value = decfldPricingMaxWeight4
                End If
                ' The penalties for the first four weight bands are grouped here rather than
                ' beside their bands. The first band's penalty has no numeric suffix, and bands 2
                ' to 4 use suffixes 2 to 4.
                If decfldPricingWeightPenalty Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty", SqlDbType.Money).Value = decfldPricingWeightPenalty
                End If
                If decfldPricingWeightPenalty2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty2", SqlDbType.Money).Value = decfldPricingWeightPenalty2
                End If
                If decfldPricingWeightPenalty3 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty3", SqlDbType.Money).Value = decfldPricingWeightPenalty3
                End If
                If decfldPricingWeightPenalty4 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty4", SqlDbType.Money).Value = decfldPricingWeightPenalty4
                End If
                ' From band 5 on, parameters are typed SqlDbType.Decimal instead of Money. No
                ' Precision or Scale is set, so SqlClient derives them from each value; 12.5, for
                ' instance, goes as precision 3 and scale 1. The server then converts the value to
                ' the column's own type. Empty arguments are still sent as NULL.
                If decfldPricingMinWeight5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight5", SqlDbType.Decimal).Value = decfldPricingMinWeight5
                End If

                If decfldPricingMinWeightUnit5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit5
                End If

                ' Bands 5, 6 and 7 each bind in the order minimum, minimum unit, penalty, maximum,
                ' maximum unit. Their penalty therefore sits inside the band, unlike bands 1 to 4.
                If decfldPricingWeightPenalty5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty5", SqlDbType.Decimal).Value = decfldPricingWeightPenalty5
                End If

                If decfldPricingMaxWeight5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight5", SqlDbType.Decimal).Value = decfldPricingMaxWeight5
                End If

                ' Each blank line separates one field's block. The blocks for band 5 end here, and
                ' band 6 repeats the same five-field order.
                If decfldPricingMaxWeightUnit5 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit5", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit5
                End If

                If decfldPricingMinWeight6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight6", SqlDbType.Decimal).Value = decfldPricingMinWeight6
                End If

                If decfldPricingMinWeightUnit6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit6
                End If

                If decfldPricingWeightPenalty6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty6", SqlDbType.Decimal).Value = decfldPricingWeightPenalty6
                End If

                If decfldPricingMaxWeight6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight6", SqlDbType.Decimal).Value = decfldPricingMaxWeight6
                End If

                If decfldPricingMaxWeightUnit6 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit6", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit6
                End If

                ' Band 7 is the last group. Another band would need matching additions to the
                ' method signature, to both SQL lists, and to a binding block here.
                If decfldPricingMinWeight7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeight7", SqlDbType.Decimal).Value = decfldPricingMinWeight7
                End If

                If decfldPricingMinWeightUnit7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMinWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMinWeightUnit7
                End If

                If decfldPricingWeightPenalty7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingWeightPenalty7", SqlDbType.Decimal).Value = decfldPricingWeightPenalty7
                End If

                If decfldPricingMaxWeight7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeight7", SqlDbType.Decimal).Value = decfldPricingMaxWeight7
                End If

                ' This last block binds fldPricingMaxWeightUnit7, which pairs with the final
                ' placeholder before the closing parenthesis of the VALUES list.
                If decfldPricingMaxWeightUnit7 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldPricingMaxWeightUnit7", SqlDbType.Decimal).Value = decfldPricingMaxWeightUnit7
                End If

                ' Runs the INSERT once inside the caller's transaction. The affected-row count it
                ' returns is discarded, so success is shown only by the absence of an exception. A
                ' constraint or conversion error raised by the server arrives here as a
                ' SqlException.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch Excep As System.Threading.ThreadAbortException
            ' A thread abort is rethrown with a bare Throw, which keeps its stack. It is caught
            ' before the general Exception handler so it is never wrapped. The order of the two
            ' Catch clauses matters, because ThreadAbortException also derives from Exception and
            ' would otherwise fall into the general handler.
            Throw
        Catch Excep As Exception
            ' Every other failure, from SqlClient or elsewhere, is wrapped in an
            ' ApplicationException whose message names the method and the table, followed by the
            ' original message. An original message M becomes: clsDbPricing.Insert: Error
            ' inserting record to table "Pricing": M. The original exception is kept as
            ' InnerException, so a caller can still inspect a SqlException there. Nothing is
            ' rolled back here; the caller owns the transaction and must roll it back itself.
            Throw New System.ApplicationException("clsDbPricing.Insert: " & _
              "Error inserting record to table ""Pricing"": " & _
              Excep.Message, Excep)
        End Try
    End Sub

End Class
