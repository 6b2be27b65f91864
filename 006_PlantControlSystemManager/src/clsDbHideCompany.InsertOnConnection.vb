' Inserts one row into the HideCompany table over a connection the caller already holds, and
' returns the identity value the server generated for that row. The single Insert function builds
' a fixed parameterized INSERT naming 42 columns and binds each argument to the parameter of the
' same name. A Nothing string or an empty Nullable(Of Decimal) becomes DBNull, so that column
' receives NULL. It then runs a second command on the same connection to read @@Identity and
' converts the result to Long. The caller must open the connection first and remains responsible
' for closing it. Any failure other than a thread abort comes back as an ApplicationException
' wrapping the original error.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

#Region " Methods "
    ''' <summary>
    ''' Insert a HideCompany into database
    ''' </summary>
    ''' <param name="scConnection">The connection to use</param>
    ''' <param name="strfldHideCompanyCode">Mapping to field: fldHideCompanyCode</param>
    ''' <param name="strfldHideCompanyName">Mapping to field: fldHideCompanyName</param>
    ''' <param name="strfldHideCompanyAddress">Mapping to field: fldHideCompanyAddress</param>
    ''' <param name="strfldHideCompanyCity">Mapping to field: fldHideCompanyCity</param>
    ''' <param name="strfldHideCompanyState">Mapping to field: fldHideCompanyState</param>
    ''' <param name="strfldHideCompanyPostcode">Mapping to field: fldHideCompanyPostcode</param>
    ''' <param name="strfldHideCompanyTel">Mapping to field: fldHideCompanyTel</param>
    ''' <param name="strfldHideCompanyFax">Mapping to field: fldHideCompanyFax</param>
    ''' <param name="strfldHideCompanyEmail">Mapping to field: fldHideCompanyEmail</param>
    ''' <param name="strfldHideCompanyWeb">Mapping to field: fldHideCompanyWeb</param>
    ''' <param name="strfldHideCompanyABN">Mapping to field: fldHideCompanyABN</param>
    ''' <param name="strfldHideCompanyContact1">Mapping to field: fldHideCompanyContact1</param>
    ''' <param name="strfldHideCompanyContact2">Mapping to field: fldHideCompanyContact2</param>
    ''' <param name="blnfldHideCompanyActive">Mapping to field: fldHideCompanyActive</param>
    ''' <param name="decfldHideCompanyWeight1Min">Mapping to field: fldHideCompanyWeight1Min</param>
    ''' <param name="decfldHideCompanyWeight1Price">Mapping to field: fldHideCompanyWeight1Price</param>
    ''' <param name="decfldHideCompanyWeight2Min">Mapping to field: fldHideCompanyWeight2Min</param>
    ''' <param name="decfldHideCompanyWeight2Max">Mapping to field: fldHideCompanyWeight2Max</param>
    ''' <param name="decfldHideCompanyWeight2Price">Mapping to field: fldHideCompanyWeight2Price</param>
    ''' <param name="decfldHideCompanyWeight3Min">Mapping to field: fldHideCompanyWeight3Min</param>
    ''' <param name="decfldHideCompanyWeight3Max">Mapping to field: fldHideCompanyWeight3Max</param>
    ''' <param name="decfldHideCompanyWeight3Price">Mapping to field: fldHideCompanyWeight3Price</param>
    ''' <param name="decfldHideCompanyWeight4Min">Mapping to field: fldHideCompanyWeight4Min</param>
    ''' <param name="decfldHideCompanyWeight4Max">Mapping to field: fldHideCompanyWeight4Max</param>
    ''' <param name="decfldHideCompanyWeight4Price">Mapping to field: fldHideCompanyWeight4Price</param>
    ''' <param name="decfldHideCompanyWeight5Min">Mapping to field: fldHideCompanyWeight5Min</param>
    ''' <param name="decfldHideCompanyWeight5Max">Mapping to field: fldHideCompanyWeight5Max</param>
    ''' <param name="decfldHideCompanyWeight5Price">Mapping to field: fldHideCompanyWeight5Price</param>
    ''' <param name="decfldHideCompanyWeight6Min">Mapping to field: fldHideCompanyWeight6Min</param>
    ''' <param name="decfldHideCompanyWeight6Max">Mapping to field: fldHideCompanyWeight6Max</param>
    ''' <param name="decfldHideCompanyWeight6Price">Mapping to field: fldHideCompanyWeight6Price</param>
    ''' <param name="decfldHideCompanyWeight7Min">Mapping to field: fldHideCompanyWeight7Min</param>
    ''' <param name="decfldHideCompanyWeight7Max">Mapping to field: fldHideCompanyWeight7Max</param>
    ''' <param name="decfldHideCompanyWeight7Price">Mapping to field: fldHideCompanyWeight7Price</param>
    ''' <param name="decfldHideCompanyWeight8Min">Mapping to field: fldHideCompanyWeight8Min</param>
    ''' <param name="decfldHideCompanyWeight8Max">Mapping to field: fldHideCompanyWeight8Max</param>
    ''' <param name="decfldHideCompanyWeight8Price">Mapping to field: fldHideCompanyWeight8Price</param>
    ''' <param name="decfldHideCompanyWeight9Min">Mapping to field: fldHideCompanyWeight9Min</param>
    ''' <param name="decfldHideCompanyWeight9Max">Mapping to field: fldHideCompanyWeight9Max</param>
    ''' <param name="decfldHideCompanyWeight9Price">Mapping to field: fldHideCompanyWeight9Price</param>
    ''' <param name="decfldHideCompanyWeight10Min">Mapping to field: fldHideCompanyWeight10Min</param>
    ''' <param name="decfldHideCompanyWeight10Price">Mapping to field: fldHideCompanyWeight10Price</param>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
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
                        ByVal decfldHideCompanyWeight10Price As Nullable(Of Decimal) _
                        ) As Long

        ' Everything inside this Try, from building the command to reading the new ID, runs on
        ' scConnection exactly as passed in; nothing here opens, closes or enlists it. If the
        ' connection is closed, ExecuteNonQuery throws InvalidOperationException. If the
        ' connection has a pending local transaction, SqlClient refuses to run these commands,
        ' because they set no Transaction. Both cases reach the general Catch and are reported as
        ' an ApplicationException.
        Try
            ' Create Instance of Command Object
            Dim strSQL As String = "INSERT INTO [HideCompany] ([fldHideCompanyCode], [fldHideCompanyName], [fldHideCompanyAddress], [fldHideCompanyCity], [fldHideCompanyState], [fldHideCompanyPostcode], [fldHideCompanyTel], [fldHideCompanyFax], [fldHideCompanyEmail], [fldHideCompanyWeb], [fldHideCompanyABN], [fldHideCompanyContact1], [fldHideCompanyContact2], [fldHideCompanyActive], [fldHideCompanyWeight1Min], [fldHideCompanyWeight1Price], [fldHideCompanyWeight2Min], [fldHideCompanyWeight2Max], [fldHideCompanyWeight2Price], [fldHideCompanyWeight3Min], [fldHideCompanyWeight3Max], [fldHideCompanyWeight3Price], [fldHideCompanyWeight4Min], [fldHideCompanyWeight4Max], [fldHideCompanyWeight4Price], [fldHideCompanyWeight5Min], [fldHideCompanyWeight5Max], [fldHideCompanyWeight5Price], [fldHideCompanyWeight6Min], [fldHideCompanyWeight6Max], [fldHideCompanyWeight6Price], [fldHideCompanyWeight7Min], [fldHideCompanyWeight7Max], [fldHideCompanyWeight7Price], [fldHideCompanyWeight8Min], [fldHideCompanyWeight8Max], [fldHideCompanyWeight8Price], [fldHideCompanyWeight9Min], [fldHideCompanyWeight9Max], [fldHideCompanyWeight9Price], [fldHideCompanyWeight10Min], [fldHideCompanyWeight10Price]) VALUES (@fldHideCompanyCode, @fldHideCompanyName, @fldHideCompanyAddress, @fldHideCompanyCity, @fldHideCompanyState, @fldHideCompanyPostcode, @fldHideCompanyTel, @fldHideCompanyFax, @fldHideCompanyEmail, @fldHideCompanyWeb, @fldHideCompanyABN, @fldHideCompanyContact1, @fldHideCompanyContact2, @fldHideCompanyActive, @fldHideCompanyWeight1Min, @fldHideCompanyWeight1Price, @fldHideCompanyWeight2Min, @fldHideCompanyWeight2Max, @fldHideCompanyWeight2Price, @fldHideCompanyWeight3Min, @fldHideCompanyWeight3Max, @fldHideCompanyWeight3Price, @fldHideCompanyWeight4Min, @fldHideCompanyWeight4Max, @fldHideCompanyWeight4Price, @fldHideCompanyWeight5Min, @fldHideCompanyWeight5Max, @fldHideCompanyWeight5Price, @fldHideCompanyWeight6Min, @fldHideCompanyWeight6Max, @fldHideCompanyWeight6Price, @fldHideCompanyWeight7Min, @fldHideCompanyWeight7Max, @fldHideCompanyWeight7Price, @fldHideCompanyWeight8Min, @fldHideCompanyWeight8Max, @fldHideCompanyWeight8Price, @fldHideCompanyWeight9Min, @fldHideCompanyWeight9Max, @fldHideCompanyWeight9Price, @fldHideCompanyWeight10Min, @fldHideCompanyWeight10Price)"
            ' The SQL text is a constant with 42 column names and 42 matching @-placeholders, and
            ' no argument is concatenated into it, so values containing quotes or brackets travel
            ' as data. The Using block disposes the command after the insert. That releases the
            ' command but leaves scConnection open for the identity query that follows.
            Using cmdToExecute As SqlCommand = New SqlCommand(strSQL, scConnection)
                ' The insert has thirty seconds to finish; if the server takes longer, SqlClient
                ' raises a timeout SqlException, which the Catch below wraps. The same limit is
                ' set again on the identity command.
                cmdToExecute.CommandTimeout = 30

                ' Add Paramaters to Command Object
                cmdToExecute.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = strfldHideCompanyCode
                ' Code (bound just above) and Name are the only text fields added without a
                ' Nothing test, so callers must pass real strings for both. SqlClient treats a
                ' parameter whose Value is Nothing, as opposed to DBNull.Value, as not supplied,
                ' and the server then rejects the statement instead of storing NULL.
                cmdToExecute.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = strfldHideCompanyName
                ' From Address through Contact2, every optional text field follows the same rule:
                ' only Nothing becomes NULL in the table. A zero-length string is not Nothing
                ' under Is, so it is stored as given and the column is not NULL; callers that want
                ' NULL must pass Nothing.
                If strfldHideCompanyAddress Is Nothing Then
                    ' DBNull.Value is what makes SqlClient send SQL NULL. The parameter still has
                    ' to be added, because the INSERT text references @fldHideCompanyAddress
                    ' either way and a missing parameter would make the statement fail.
                    cmdToExecute.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' No size is given to the VarChar parameter, so SqlClient sizes it from the
                    ' string itself. Nothing is trimmed here, and a value longer than the column
                    ' holds is left to the server to reject.
                    cmdToExecute.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = strfldHideCompanyAddress
                End If
                ' City, State and Postcode below repeat the Address pattern, where each If chooses
                ' which of two identical Add calls supplies the value. The parameter name is
                ' therefore written twice and must match in both branches and in the SQL text.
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
                ' Postcode is bound as VarChar, not as a number, so leading zeros and any spacing
                ' the caller includes are stored unchanged.
                If strfldHideCompanyPostcode Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = strfldHideCompanyPostcode
                End If
                ' Tel and Fax are free text as well, and no format is checked here.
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
                ' Email and Web are passed through as given; nothing here validates their form.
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
                ' ABN is also bound as text, so any spaces or grouping in the caller's string are
                ' kept exactly.
                If strfldHideCompanyABN Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = strfldHideCompanyABN
                End If
                ' The two contact fields are independent: either may be Nothing, and so stored as
                ' NULL, while the other has a value.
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
                ' Active is a plain Boolean and is never NULL from this method. As a Bit
                ' parameter, True is sent as 1 and False as 0.
                cmdToExecute.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = blnfldHideCompanyActive
                ' From here on the weight columns are Nullable(Of Decimal). Is Nothing is True
                ' when the argument has no value, so an unset tier figure is stored as NULL, while
                ' an explicit 0 has a value and is stored as 0. No comparison between Min, Max and
                ' Price is made, and the values are written exactly as passed.
                If decfldHideCompanyWeight1Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' When the Nullable holds a value, assigning it to the Object-typed Value
                    ' boxes the underlying Decimal. The parameter type is Money, whose range is
                    ' about plus or minus 922 trillion with four decimal places. A Decimal outside
                    ' that range cannot be sent, and the call fails into the Catch.
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = decfldHideCompanyWeight1Min
                End If
                ' Tier 1 has only Min and Price; there is no Weight1Max parameter or column in the
                ' INSERT.
                If decfldHideCompanyWeight1Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = decfldHideCompanyWeight1Price
                End If
                ' Tiers 2 through 9 each bind three values: Min, Max and Price. The order of the
                ' Add calls does not matter to the statement, because SqlClient matches parameters
                ' to placeholders by name. What matters is that each name here matches one in the
                ' SQL text.
                If decfldHideCompanyWeight2Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = decfldHideCompanyWeight2Min
                End If
                ' Weight2Max is the first Max value. Any of a tier's three figures may be NULL
                ' independently of the others.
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
                ' Tiers 3 to 9 have the same three-column shape as tier 2 and differ only in the
                ' number inside each parameter and argument name. Copying a block means changing
                ' that number in four places per field: the If test, both parameter names and the
                ' Else argument.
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
                ' Tier 10, like tier 1, has only Min and Price. That gives 28 weight parameters in
                ' all: 2 for tier 1, 24 for tiers 2 to 9 and 2 for tier 10. Together with the 13
                ' text fields and Active, that makes the 42 parameters the INSERT names.
                If decfldHideCompanyWeight10Min Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = decfldHideCompanyWeight10Min
                End If
                ' This is the last parameter; once it is added, all 42 placeholders are bound and
                ' ExecuteNonQuery can run the INSERT. A constraint or type error raised by the
                ' server at that point arrives as a SqlException and is wrapped below.
                If decfldHideCompanyWeight10Price Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = decfldHideCompanyWeight10Price
                End If

                ' Execute Query
                cmdToExecute.ExecuteNonQuery()
            End Using

            ' Get Record ID
            Using cmdGetID As SqlCommand = New SqlCommand("SELECT @@Identity", scConnection)
                ' @@Identity returns the last identity value produced in this connection's
                ' session. The query must therefore run on the same scConnection, right after the
                ' insert; a fresh connection would be a different session and would not see the
                ' new row's value.
                cmdGetID.CommandTimeout = 30
                ' ExecuteScalar returns the single value as Object, which is a Decimal for
                ' @@Identity, and CType narrows it to Long. If the session has produced no
                ' identity, the result is DBNull, the conversion throws InvalidCastException, and
                ' the caller gets the wrapped ApplicationException. Assigning to Insert sets the
                ' function's return value, which is returned when the Try ends normally.
                Insert = CType(cmdGetID.ExecuteScalar, Long)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as is, so it keeps its own type and is not turned into
            ' the ApplicationException below. This Catch must stay before the general one, because
            ' VB takes the first matching Catch.
            Throw
        Catch ex As Exception
            ' Every other error is wrapped. The message is prefixed with the method and table, for
            ' example clsDbHideCompany.Insert: Error inserting record to table "HideCompany":
            ' followed by the original text. ex is kept as InnerException, so the SqlException
            ' details stay reachable. No transaction is used, so an error raised while reading the
            ' ID comes after the row was already inserted; this exception alone does not mean
            ' nothing was written.
            Throw New ApplicationException("clsDbHideCompany.Insert: Error inserting record to table ""HideCompany"": " & ex.Message, ex)
        End Try
    End Function
#End Region


End Class
