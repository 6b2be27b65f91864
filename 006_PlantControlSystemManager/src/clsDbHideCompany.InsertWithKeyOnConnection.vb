' Adds one row to the HideCompany table through a connection the caller supplies and keeps
' ownership of. The method builds a fixed, parameterized INSERT statement and binds each argument
' to a typed SqlParameter of the same name. Optional strings and nullable decimals that are
' Nothing become DBNull, so they are stored as SQL NULL. The statement runs once with
' ExecuteNonQuery, and the connection must already be open because nothing here opens or closes
' it. Any failure other than a thread abort comes back as an ApplicationException that names the
' method and table and keeps the original exception as its InnerException.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

#Region "Insert"
    '''<summary>Insert a row into the HideCompany table.</summary>
    Friend Shared Sub Insert(
                    ByVal scConnection As SqlConnection,
                    ByVal lngfldHideCompanyID As Long,
                    ByVal strfldHideCompanyCode As String,
                    ByVal strfldHideCompanyName As String,
                    ByVal strfldHideCompanyAddress As String,
                    ByVal strfldHideCompanyCity As String,
                    ByVal strfldHideCompanyState As String,
                    ByVal strfldHideCompanyPostcode As String,
                    ByVal strfldHideCompanyTel As String,
                    ByVal strfldHideCompanyFax As String,
                    ByVal strfldHideCompanyEmail As String,
                    ByVal strfldHideCompanyWeb As String,
                    ByVal strfldHideCompanyABN As String,
                    ByVal strfldHideCompanyContact1 As String,
                    ByVal strfldHideCompanyContact2 As String,
                    ByVal blnfldHideCompanyActive As Boolean,
                    ByVal decfldHideCompanyWeight1Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight1Price As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight2Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight2Max As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight2Price As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight3Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight3Max As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight3Price As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight4Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight4Max As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight4Price As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight5Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight5Max As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight5Price As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight6Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight6Max As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight6Price As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight7Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight7Max As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight7Price As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight8Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight8Max As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight8Price As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight9Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight9Max As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight9Price As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight10Min As Nullable(Of Decimal),
                    ByVal decfldHideCompanyWeight10Price As Nullable(Of Decimal))

        ' The statement is a compile-time constant, so the same text is sent on every call, and no
        ' argument value is ever spliced into it. It lists 43 columns, and each one has a matching
        ' @-placeholder with the column's name. SqlClient matches the values to the placeholders
        ' by name, not by position, so the Parameters.Add calls below may appear in any order.
        ' Every placeholder name must still be spelled exactly as it is here. Adding a column
        ' means changing the column list, the VALUES list, the method signature and the binding
        ' block together.
        Const strSQL As String = "INSERT INTO [HideCompany]" &
            " ([fldHideCompanyID]" &
            ", [fldHideCompanyCode]" &
            ", [fldHideCompanyName]" &
            ", [fldHideCompanyAddress]" &
            ", [fldHideCompanyCity]" &
            ", [fldHideCompanyState]" &
            ", [fldHideCompanyPostcode]" &
            ", [fldHideCompanyTel]" &
            ", [fldHideCompanyFax]" &
            ", [fldHideCompanyEmail]" &
            ", [fldHideCompanyWeb]" &
            ", [fldHideCompanyABN]" &
            ", [fldHideCompanyContact1]" &
            ", [fldHideCompanyContact2]" &
            ", [fldHideCompanyActive]" &
            ", [fldHideCompanyWeight1Min]" &
            ", [fldHideCompanyWeight1Price]" &
            ", [fldHideCompanyWeight2Min]" &
            ", [fldHideCompanyWeight2Max]" &
            ", [fldHideCompanyWeight2Price]" &
            ", [fldHideCompanyWeight3Min]" &
            ", [fldHideCompanyWeight3Max]" &
            ", [fldHideCompanyWeight3Price]" &
            ", [fldHideCompanyWeight4Min]" &
            ", [fldHideCompanyWeight4Max]" &
            ", [fldHideCompanyWeight4Price]" &
            ", [fldHideCompanyWeight5Min]" &
            ", [fldHideCompanyWeight5Max]" &
            ", [fldHideCompanyWeight5Price]" &
            ", [fldHideCompanyWeight6Min]" &
            ", [fldHideCompanyWeight6Max]" &
            ", [fldHideCompanyWeight6Price]" &
            ", [fldHideCompanyWeight7Min]" &
            ", [fldHideCompanyWeight7Max]" &
            ", [fldHideCompanyWeight7Price]" &
            ", [fldHideCompanyWeight8Min]" &
            ", [fldHideCompanyWeight8Max]" &
            ", [fldHideCompanyWeight8Price]" &
            ", [fldHideCompanyWeight9Min]" &
            ", [fldHideCompanyWeight9Max]" &
            ", [fldHideCompanyWeight9Price]" &
            ", [fldHideCompanyWeight10Min]" &
            ", [fldHideCompanyWeight10Price])" &
            " VALUES" &
            " (@fldHideCompanyID" &
            ", @fldHideCompanyCode" &
            ", @fldHideCompanyName" &
            ", @fldHideCompanyAddress" &
            ", @fldHideCompanyCity" &
            ", @fldHideCompanyState" &
            ", @fldHideCompanyPostcode" &
            ", @fldHideCompanyTel" &
            ", @fldHideCompanyFax" &
            ", @fldHideCompanyEmail" &
            ", @fldHideCompanyWeb" &
            ", @fldHideCompanyABN" &
            ", @fldHideCompanyContact1" &
            ", @fldHideCompanyContact2" &
            ", @fldHideCompanyActive" &
            ", @fldHideCompanyWeight1Min" &
            ", @fldHideCompanyWeight1Price" &
            ", @fldHideCompanyWeight2Min" &
            ", @fldHideCompanyWeight2Max" &
            ", @fldHideCompanyWeight2Price" &
            ", @fldHideCompanyWeight3Min" &
            ", @fldHideCompanyWeight3Max" &
            ", @fldHideCompanyWeight3Price" &
            ", @fldHideCompanyWeight4Min" &
            ", @fldHideCompanyWeight4Max" &
            ", @fldHideCompanyWeight4Price" &
            ", @fldHideCompanyWeight5Min" &
            ", @fldHideCompanyWeight5Max" &
            ", @fldHideCompanyWeight5Price" &
            ", @fldHideCompanyWeight6Min" &
            ", @fldHideCompanyWeight6Max" &
            ", @fldHideCompanyWeight6Price" &
            ", @fldHideCompanyWeight7Min" &
            ", @fldHideCompanyWeight7Max" &
            ", @fldHideCompanyWeight7Price" &
            ", @fldHideCompanyWeight8Min" &
            ", @fldHideCompanyWeight8Max" &
            ", @fldHideCompanyWeight8Price" &
            ", @fldHideCompanyWeight9Min" &
            ", @fldHideCompanyWeight9Max" &
            ", @fldHideCompanyWeight9Price" &
            ", @fldHideCompanyWeight10Min" &
            ", @fldHideCompanyWeight10Price)"

        ' The Try block covers building the command and binding the parameters as well as running
        ' it. A failure at any of those stages is reported through the same wrapped exception.
        Try
            ' Using disposes the command when the block ends, whether it ends normally or by an
            ' exception. The connection passed in is not disposed and stays usable for the
            ' caller's later work. A new command and parameter collection are built on every call,
            ' and nothing is cached or prepared between calls.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL,
                    scConnection)

                ' The timeout is 30 seconds, which is the same as SqlCommand's default, so a
                ' blocked insert gives up after that long. The timeout raises a SqlException,
                ' which the second Catch below wraps.
                cmdToExecute.CommandTimeout = 30
                ' The key value comes from the caller and is bound as BigInt to match the Long
                ' argument. This method does not generate an ID or read one back, so the caller
                ' must pass a value the table will accept.
                cmdToExecute.Parameters.Add("@fldHideCompanyID", SqlDbType.BigInt).Value = lngfldHideCompanyID
                ' Code is bound with no Nothing check, unlike the optional fields below. If Code
                ' is Nothing, the parameter's Value stays null, and SqlClient reports that as a
                ' parameter that was not supplied. That surfaces as the wrapped
                ' ApplicationException.
                cmdToExecute.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = strfldHideCompanyCode
                ' Name follows the same rule as Code: it must not be Nothing. No size is given for
                ' either VarChar parameter, so SqlClient infers the size from each string's
                ' length.
                cmdToExecute.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = strfldHideCompanyName
                ' Each optional string follows this pattern. Nothing is sent as DBNull.Value,
                ' which stores NULL. Any other value, including an empty string, is stored as
                ' given. For example, Address = "" writes an empty string rather than NULL.
                If strfldHideCompanyAddress Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = strfldHideCompanyAddress
                End If
                ' City, State and Postcode are each tested on their own. Any mix of NULL and
                ' non-NULL values can be stored for them.
                If strfldHideCompanyCity Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = strfldHideCompanyCity
                End If
                If strfldHideCompanyState Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = strfldHideCompanyState
                End If
                ' Postcode is sent as text, not as a number, so leading zeros and letters pass
                ' through unchanged.
                If strfldHideCompanyPostcode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = strfldHideCompanyPostcode
                End If
                ' Telephone and fax values are stored as given. No format check or normalisation
                ' happens here.
                If strfldHideCompanyTel Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = strfldHideCompanyTel
                End If
                If strfldHideCompanyFax Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = strfldHideCompanyFax
                End If
                ' Email and web values are not validated by this method. Any non-Nothing string is
                ' written as is.
                If strfldHideCompanyEmail Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = strfldHideCompanyEmail
                End If
                If strfldHideCompanyWeb Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = strfldHideCompanyWeb
                End If
                ' ABN is bound as VarChar like the other text fields. Its value is written exactly
                ' as the caller passes it, with no check digit or length test in this code.
                If strfldHideCompanyABN Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = strfldHideCompanyABN
                End If
                ' The two contact fields are independent, so either one, both or neither may be
                ' NULL in the stored row.
                If strfldHideCompanyContact1 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = strfldHideCompanyContact1
                End If
                If strfldHideCompanyContact2 Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = strfldHideCompanyContact2
                End If
                ' A Boolean cannot be Nothing, so this value always has a concrete value and never
                ' becomes NULL. True is stored as bit 1 and False as bit 0.
                cmdToExecute.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = blnfldHideCompanyActive
                ' A Nullable(Of Decimal) argument counts as Nothing when HasValue is False, and
                ' then it is sent as DBNull. Every tier value below is bound as Money, including
                ' the Min and Max bounds as well as the prices. Money keeps at most four decimal
                ' places, so a value such as 12.345678 cannot be stored exactly.
                If decfldHideCompanyWeight1Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' Assigning a Nullable that has a value to Value boxes the underlying Decimal,
                    ' so the parameter receives a plain Decimal rather than a Nullable wrapper.
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = decfldHideCompanyWeight1Min
                End If
                ' Tier 1 has no Max column in the statement or in the signature. Tier 1 is
                ' described only by its Min and Price.
                If decfldHideCompanyWeight1Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = decfldHideCompanyWeight1Price
                End If
                ' Tiers 2 through 9 each carry a Min, a Max and a Price. Each of these values is
                ' tested for Nothing separately. A tier can therefore be stored with only some of
                ' its three columns filled, for example a Min of 10 and a Price of 2.5 with a NULL
                ' Max.
                If decfldHideCompanyWeight2Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = decfldHideCompanyWeight2Min
                End If
                ' This method does not compare Min with Max, within a tier or across tiers. Bounds
                ' are written as passed even if a Min is larger than its Max.
                If decfldHideCompanyWeight2Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = decfldHideCompanyWeight2Max
                End If
                If decfldHideCompanyWeight2Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = decfldHideCompanyWeight2Price
                End If
                If decfldHideCompanyWeight3Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = decfldHideCompanyWeight3Min
                End If
                If decfldHideCompanyWeight3Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = decfldHideCompanyWeight3Max
                End If
                If decfldHideCompanyWeight3Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = decfldHideCompanyWeight3Price
                End If
                If decfldHideCompanyWeight4Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = decfldHideCompanyWeight4Min
                End If
                If decfldHideCompanyWeight4Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = decfldHideCompanyWeight4Max
                End If
                If decfldHideCompanyWeight4Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = decfldHideCompanyWeight4Price
                End If
                ' Tier 5 uses the same pattern as the other middle tiers. Because the placeholder
                ' names follow the tier number, a typo in a number here would bind a value to the
                ' wrong placeholder or leave one unsupplied.
                If decfldHideCompanyWeight5Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = decfldHideCompanyWeight5Min
                End If
                If decfldHideCompanyWeight5Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = decfldHideCompanyWeight5Max
                End If
                If decfldHideCompanyWeight5Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = decfldHideCompanyWeight5Price
                End If
                If decfldHideCompanyWeight6Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = decfldHideCompanyWeight6Min
                End If
                If decfldHideCompanyWeight6Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = decfldHideCompanyWeight6Max
                End If
                If decfldHideCompanyWeight6Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = decfldHideCompanyWeight6Price
                End If
                If decfldHideCompanyWeight7Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = decfldHideCompanyWeight7Min
                End If
                If decfldHideCompanyWeight7Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = decfldHideCompanyWeight7Max
                End If
                If decfldHideCompanyWeight7Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = decfldHideCompanyWeight7Price
                End If
                If decfldHideCompanyWeight8Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = decfldHideCompanyWeight8Min
                End If
                If decfldHideCompanyWeight8Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = decfldHideCompanyWeight8Max
                End If
                If decfldHideCompanyWeight8Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = decfldHideCompanyWeight8Price
                End If
                If decfldHideCompanyWeight9Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = decfldHideCompanyWeight9Min
                End If
                If decfldHideCompanyWeight9Max Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = decfldHideCompanyWeight9Max
                End If
                If decfldHideCompanyWeight9Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = decfldHideCompanyWeight9Price
                End If
                ' Tier 10 matches tier 1 in having only a Min and a Price, with no Max column. Any
                ' ordering of the tiers is therefore up to whatever code reads these columns back.
                If decfldHideCompanyWeight10Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = decfldHideCompanyWeight10Min
                End If
                ' This is the last of the 43 parameters. After it, every placeholder in the
                ' statement has a bound value, whether real or DBNull.
                If decfldHideCompanyWeight10Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = decfldHideCompanyWeight10Price
                End If

                ' The row count that ExecuteNonQuery returns is discarded, so success is shown
                ' only by the absence of an exception. The connection must already be open,
                ' because an unopened connection makes this call throw. The insert runs in
                ' whatever state the caller has put that connection.
                cmdToExecute.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged so that the general handler does not wrap
            ' it. This Catch must stay above the Exception Catch, because the first matching Catch
            ' wins and Exception would otherwise catch the abort too.
            Throw

        Catch ex As Exception
            ' Every other exception is wrapped, including SqlException from timeouts and
            ' constraint errors and the missing-parameter case. The message combines the method
            ' name, the table name and the original message. The original exception is kept as
            ' InnerException, so callers can still inspect SqlException details such as its error
            ' number. For example, a 30-second timeout arrives as an ApplicationException whose
            ' InnerException is that SqlException.
            Throw New ApplicationException(
                    "clsDbHideCompany.Insert: Error inserting record to" &
                    " table ""HideCompany"": " & ex.Message, ex)
        End Try

    End Sub 'Insert
#End Region

End Class
