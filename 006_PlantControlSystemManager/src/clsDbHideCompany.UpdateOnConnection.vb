' Writes a full set of new values over an existing row of the HideCompany table, using a SQL
' Server connection supplied by the caller. The method builds one fixed UPDATE statement that sets
' every column except the ID. It binds each argument to a typed, named parameter and runs the
' statement once. Optional text and the weight-tier decimals become database NULL when absent,
' while the code, name, active flag and ID are always bound directly. The connection is not
' opened, closed or disposed here, so the caller owns its lifetime and must have it open, and any
' failure other than a thread abort reaches the caller as an ApplicationException wrapping the
' original error.
Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

#Region "Methods"
#Region "Modify records"
    ''' <summary>
    ''' Update a record in table "HideCompany".
    ''' </summary>
    ''' <param name="scConnection">SQL connection to use</param>
    ''' <param name="lngfldHideCompanyID">ID of the record to update.</param>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
                             ByVal lngfldHideCompanyID As Long, _
                             ByVal strfldHideCompanyCode As String, _
                             ByVal strfldHideCompanyName As String, _
                             ByVal strfldHideCompanyAddress As String, _
                             ByVal strfldHideCompanyCity As String, _
                             ByVal strfldHideCompanyState As String, _
                             ByVal strfldHideCompanyPostcode As String, _
                             ByVal strfldHideCompanyTel As String, _
                             ByVal strfldHideCompanyFax As String, _
                             ByVal strfldHideCompanyEmail As String, _
                             ByVal strfldHideCompanyWeb As String, _
                             ByVal strfldHideCompanyABN As String, _
                             ByVal strfldHideCompanyContact1 As String, _
                             ByVal strfldHideCompanyContact2 As String, _
                             ByVal blnfldHideCompanyActive As Boolean, _
                             ByVal decfldHideCompanyWeight1Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight1Price As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight2Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight2Max As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight2Price As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight3Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight3Max As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight3Price As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight4Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight4Max As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight4Price As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight5Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight5Max As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight5Price As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight6Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight6Max As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight6Price As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight7Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight7Max As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight7Price As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight8Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight8Max As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight8Price As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight9Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight9Max As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight9Price As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight10Min As Nullable(Of Decimal), _
                             ByVal decfldHideCompanyWeight10Price As Nullable(Of Decimal))

        Dim strSQL As String

        ' The Try covers building, binding and running the command, so an exception from any of
        ' those steps reaches the Catch blocks below and is reported with this method's name.
        Try

            ' The statement is built only from literals, with no argument text spliced into it,
            ' and every value reaches the server through the @ parameters bound below. It sets 42
            ' columns: code, name, eleven optional text columns, the active flag and 28 money
            ' columns. Tiers 1 and 10 have only Min and Price, while tiers 2 to 9 also have Max.
            ' Adding a tier column therefore means changing this text, the parameter list and the
            ' binding code together.
            strSQL = "UPDATE [HideCompany]" & _
                        " SET [fldHideCompanyCode] = @fldHideCompanyCode," & _
                        " [fldHideCompanyName] = @fldHideCompanyName," & _
                        " [fldHideCompanyAddress] = @fldHideCompanyAddress," & _
                        " [fldHideCompanyCity] = @fldHideCompanyCity," & _
                        " [fldHideCompanyState] = @fldHideCompanyState," & _
                        " [fldHideCompanyPostcode] = @fldHideCompanyPostcode," & _
                        " [fldHideCompanyTel] = @fldHideCompanyTel," & _
                        " [fldHideCompanyFax] = @fldHideCompanyFax," & _
                        " [fldHideCompanyEmail] = @fldHideCompanyEmail," & _
                        " [fldHideCompanyWeb] = @fldHideCompanyWeb," & _
                        " [fldHideCompanyABN] = @fldHideCompanyABN," & _
                        " [fldHideCompanyContact1] = @fldHideCompanyContact1," & _
                        " [fldHideCompanyContact2] = @fldHideCompanyContact2," & _
                        " [fldHideCompanyActive] = @fldHideCompanyActive," & _
                        " [fldHideCompanyWeight1Min] = @fldHideCompanyWeight1Min," & _
                        " [fldHideCompanyWeight1Price] = @fldHideCompanyWeight1Price," & _
                        " [fldHideCompanyWeight2Min] = @fldHideCompanyWeight2Min," & _
                        " [fldHideCompanyWeight2Max] = @fldHideCompanyWeight2Max," & _
                        " [fldHideCompanyWeight2Price] = @fldHideCompanyWeight2Price," & _
                        " [fldHideCompanyWeight3Min] = @fldHideCompanyWeight3Min," & _
                        " [fldHideCompanyWeight3Max] = @fldHideCompanyWeight3Max," & _
                        " [fldHideCompanyWeight3Price] = @fldHideCompanyWeight3Price," & _
                        " [fldHideCompanyWeight4Min] = @fldHideCompanyWeight4Min," & _
                        " [fldHideCompanyWeight4Max] = @fldHideCompanyWeight4Max," & _
                        " [fldHideCompanyWeight4Price] = @fldHideCompanyWeight4Price," & _
                        " [fldHideCompanyWeight5Min] = @fldHideCompanyWeight5Min," & _
                        " [fldHideCompanyWeight5Max] = @fldHideCompanyWeight5Max," & _
                        " [fldHideCompanyWeight5Price] = @fldHideCompanyWeight5Price," & _
                        " [fldHideCompanyWeight6Min] = @fldHideCompanyWeight6Min," & _
                        " [fldHideCompanyWeight6Max] = @fldHideCompanyWeight6Max," & _
                        " [fldHideCompanyWeight6Price] = @fldHideCompanyWeight6Price," & _
                        " [fldHideCompanyWeight7Min] = @fldHideCompanyWeight7Min," & _
                        " [fldHideCompanyWeight7Max] = @fldHideCompanyWeight7Max," & _
                        " [fldHideCompanyWeight7Price] = @fldHideCompanyWeight7Price," & _
                        " [fldHideCompanyWeight8Min] = @fldHideCompanyWeight8Min," & _
                        " [fldHideCompanyWeight8Max] = @fldHideCompanyWeight8Max," & _
                        " [fldHideCompanyWeight8Price] = @fldHideCompanyWeight8Price," & _
                        " [fldHideCompanyWeight9Min] = @fldHideCompanyWeight9Min," & _
                        " [fldHideCompanyWeight9Max] = @fldHideCompanyWeight9Max," & _
                        " [fldHideCompanyWeight9Price] = @fldHideCompanyWeight9Price," & _
                        " [fldHideCompanyWeight10Min] = @fldHideCompanyWeight10Min," & _
                        " [fldHideCompanyWeight10Price] = @fldHideCompanyWeight10Price" & _
                        " WHERE [fldHideCompanyID] = @fldHideCompanyID"

            ' The Using disposes the command when the block ends, even when an exception escapes
            ' it, but leaves scConnection untouched. No Transaction is assigned to the command.
            ' With SqlClient, a connection holding a pending local transaction from
            ' BeginTransaction makes ExecuteNonQuery throw, so this method only succeeds on a
            ' connection without such a transaction.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Gives the server thirty seconds, the same as the SqlCommand default, before the
                ' call times out. A timeout surfaces as an exception and is wrapped by the general
                ' Catch.
                cmdTemp.CommandTimeout = 30
                ' SqlClient matches parameters by name, so the order of these Add calls need not
                ' follow the order of the placeholders in the SQL text; only the names must match
                ' exactly. The ID is bound as BigInt to match the Long argument.
                cmdTemp.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                ' Code and Name are bound without a Nothing check. SqlClient treats a parameter
                ' whose Value is Nothing, as opposed to DBNull.Value, as not supplied. Passing
                ' Nothing for either therefore makes the statement fail, and the caller receives
                ' the wrapped exception instead of a NULL being stored.
                cmdTemp.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = strfldHideCompanyCode
                cmdTemp.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = strfldHideCompanyName
                ' Each optional text field follows the same pattern, in which only Nothing is
                ' turned into DBNull.Value and so gives a NULL column. An empty string is not
                ' Nothing, so Address = "" writes an empty string while Address = Nothing writes
                ' NULL.
                If strfldHideCompanyAddress Is Nothing Then
                    ' Both branches add a parameter with the same name, so exactly one
                    ' @fldHideCompanyAddress is bound whichever way the test goes.
                    cmdTemp.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    ' No Size is given, so SqlClient sets the parameter size from the length of
                    ' each supplied string.
                    cmdTemp.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = strfldHideCompanyAddress
                End If
                ' City, State, Postcode, Tel and Fax repeat the Address pattern unchanged. Each
                ' tests only for Nothing and does no trimming, length check or format check.
                If strfldHideCompanyCity Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = strfldHideCompanyCity
                End If
                If strfldHideCompanyState Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = strfldHideCompanyState
                End If
                If strfldHideCompanyPostcode Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = strfldHideCompanyPostcode
                End If
                If strfldHideCompanyTel Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = strfldHideCompanyTel
                End If
                If strfldHideCompanyFax Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = strfldHideCompanyFax
                End If
                ' Email and Web are passed through as given, with no format check here, so any
                ' text, including an empty string, is written as is.
                If strfldHideCompanyEmail Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = strfldHideCompanyEmail
                End If
                If strfldHideCompanyWeb Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = strfldHideCompanyWeb
                End If
                ' The ABN value is stored as VarChar text exactly as supplied, with only Nothing
                ' becoming NULL.
                If strfldHideCompanyABN Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = strfldHideCompanyABN
                End If
                ' The two contact fields are independent, so either may be NULL while the other
                ' holds text.
                If strfldHideCompanyContact1 Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = strfldHideCompanyContact1
                End If
                If strfldHideCompanyContact2 Is Nothing Then
                    cmdTemp.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = strfldHideCompanyContact2
                End If
                ' The active flag is a non-nullable Boolean, so it is always written: True goes to
                ' the Bit column as 1 and False as 0. This method gives no way to leave that
                ' column NULL.
                cmdTemp.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = blnfldHideCompanyActive
                ' The weight-tier values are Nullable(Of Decimal). Boxing a Nullable with no value
                ' yields Nothing, which would leave the parameter unsupplied, so HasValue is
                ' tested and DBNull.Value is used instead. Zero counts as a value, so Weight1Min =
                ' 0D stores 0 while Weight1Min = Nothing stores NULL.
                If decfldHideCompanyWeight1Min.HasValue = False Then
                    ' Tier 1 has a Min and a Price but no Max parameter or column in this
                    ' statement.
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    ' When HasValue is True, boxing puts the underlying Decimal into Value, and it
                    ' is sent as Money, a type with four decimal places.
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = decfldHideCompanyWeight1Min
                End If
                If decfldHideCompanyWeight1Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = decfldHideCompanyWeight1Price
                End If
                ' Tiers 2 to 9 each bind Min, Max and Price in that order, using the same HasValue
                ' test.
                If decfldHideCompanyWeight2Min.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = decfldHideCompanyWeight2Min
                End If
                ' Nothing here checks that Max is at least Min or that tiers do not overlap. For
                ' example, Weight2Min = 50 and Weight2Max = 20 are written exactly as given.
                If decfldHideCompanyWeight2Max.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = decfldHideCompanyWeight2Max
                End If
                ' A tier's three values are independent, so a Price may be stored with a NULL Min
                ' or Max and the reverse.
                If decfldHideCompanyWeight2Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = decfldHideCompanyWeight2Price
                End If
                If decfldHideCompanyWeight3Min.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = decfldHideCompanyWeight3Min
                End If
                If decfldHideCompanyWeight3Max.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = decfldHideCompanyWeight3Max
                End If
                If decfldHideCompanyWeight3Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = decfldHideCompanyWeight3Price
                End If
                If decfldHideCompanyWeight4Min.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = decfldHideCompanyWeight4Min
                End If
                If decfldHideCompanyWeight4Max.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = decfldHideCompanyWeight4Max
                End If
                If decfldHideCompanyWeight4Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = decfldHideCompanyWeight4Price
                End If
                ' Tiers 5 to 9 continue the same three-parameter pattern. A misspelt name in any
                ' of them would leave its placeholder without a matching parameter, and the
                ' statement would fail.
                If decfldHideCompanyWeight5Min.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = decfldHideCompanyWeight5Min
                End If
                If decfldHideCompanyWeight5Max.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = decfldHideCompanyWeight5Max
                End If
                If decfldHideCompanyWeight5Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = decfldHideCompanyWeight5Price
                End If
                If decfldHideCompanyWeight6Min.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = decfldHideCompanyWeight6Min
                End If
                If decfldHideCompanyWeight6Max.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = decfldHideCompanyWeight6Max
                End If
                If decfldHideCompanyWeight6Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = decfldHideCompanyWeight6Price
                End If
                If decfldHideCompanyWeight7Min.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = decfldHideCompanyWeight7Min
                End If
                If decfldHideCompanyWeight7Max.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = decfldHideCompanyWeight7Max
                End If
                If decfldHideCompanyWeight7Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = decfldHideCompanyWeight7Price
                End If
                If decfldHideCompanyWeight8Min.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = decfldHideCompanyWeight8Min
                End If
                If decfldHideCompanyWeight8Max.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = decfldHideCompanyWeight8Max
                End If
                If decfldHideCompanyWeight8Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = decfldHideCompanyWeight8Price
                End If
                If decfldHideCompanyWeight9Min.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = decfldHideCompanyWeight9Min
                End If
                If decfldHideCompanyWeight9Max.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = decfldHideCompanyWeight9Max
                End If
                If decfldHideCompanyWeight9Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = decfldHideCompanyWeight9Price
                End If
                ' Tier 10, like tier 1, has only Min and Price, and there is no
                ' @fldHideCompanyWeight10Max in the SQL text. A Max parameter added here without
                ' changing that text would have no placeholder to fill.
                If decfldHideCompanyWeight10Min.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = decfldHideCompanyWeight10Min
                End If
                ' This is the last of the 43 parameters, and every placeholder in the SQL text now
                ' has a parameter with a matching name.
                If decfldHideCompanyWeight10Price.HasValue = False Then
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = System.DBNull.Value
                Else
                    cmdTemp.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = decfldHideCompanyWeight10Price
                End If

                ' Runs the UPDATE once against every row whose ID equals @fldHideCompanyID. The
                ' returned count of affected rows is discarded, so an ID that matches no row
                ' leaves the table unchanged and the method still returns normally. The connection
                ' must already be open, because a closed connection makes this call throw, and
                ' that error is reported through the general Catch.
                cmdTemp.ExecuteNonQuery()

            End Using

        Catch Threadex As Threading.ThreadAbortException

            ' A thread abort is rethrown unchanged, ahead of the general Catch, so it is not
            ' wrapped in an ApplicationException. The runtime would re-raise it at the end of any
            ' catch block anyway.
            Throw

        Catch ex As Exception

            ' Every other failure, such as a SqlException for a constraint violation, a timeout or
            ' a closed connection, is replaced by an ApplicationException whose message starts
            ' with the method and table name. The original exception is kept as InnerException, so
            ' callers that need the SQL error number must look there. A Catch for SqlException
            ' around a call to this method will not match.
            Throw New ApplicationException("clsDbHideCompany.Update: Error updating record in table ""HideCompany"": " & ex.Message, ex)

        End Try

    End Sub
#End Region
#End Region

End Class
