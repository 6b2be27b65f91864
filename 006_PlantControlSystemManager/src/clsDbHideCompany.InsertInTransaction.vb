' Adds one row to the HideCompany table inside a connection and transaction that the caller
' supplies, and returns the identity value the database gave that row. Insert builds a fixed,
' parameterized INSERT over 42 columns and binds each argument to the parameter of the same name,
' turning Nothing strings and empty nullable decimals into DBNull. It runs the insert, then runs
' SELECT @@Identity on the same connection and transaction to read back the new key. The caller
' must open the connection and begin the transaction first, and must commit or roll it back
' afterwards, because nothing here opens, commits, rolls back or closes them. Failures other than
' thread aborts reach the caller as an ApplicationException that wraps the original exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbHideCompany

#Region " Insert "

    ''' <summary>
    ''' Inserts a record into the HideCompany table
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, _
                                  ByVal stTransaction As SqlTransaction, _
                                  ByVal strfldHideCompanyCode As String, _
                                  ByVal strfldHideCompanyName As String, _
                                  ByVal strfldHideCompanyAddress As System.String, _
                                  ByVal strfldHideCompanyCity As System.String, _
                                  ByVal strfldHideCompanyState As System.String, _
                                  ByVal strfldHideCompanyPostcode As System.String, _
                                  ByVal strfldHideCompanyTel As System.String, _
                                  ByVal strfldHideCompanyFax As System.String, _
                                  ByVal strfldHideCompanyEmail As System.String, _
                                  ByVal strfldHideCompanyWeb As System.String, _
                                  ByVal strfldHideCompanyABN As System.String, _
                                  ByVal strfldHideCompanyContact1 As System.String, _
                                  ByVal strfldHideCompanyContact2 As System.String, _
                                  ByVal blnfldHideCompanyActive As Boolean, _
                                  ByVal decfldHideCompanyWeight1Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight1Price As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight2Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight2Max As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight2Price As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight3Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight3Max As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight3Price As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight4Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight4Max As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight4Price As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight5Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight5Max As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight5Price As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight6Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight6Max As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight6Price As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight7Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight7Max As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight7Price As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight8Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight8Max As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight8Price As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight9Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight9Max As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight9Price As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight10Min As System.Nullable(Of Decimal), _
                                  ByVal decfldHideCompanyWeight10Price As System.Nullable(Of Decimal)) As Long

        ' The Try covers building the SQL text, binding, the insert and the identity query. A
        ' failure at any step skips the later steps and goes to the handlers at the end, so a
        ' failed insert never runs the identity query.
        Try

            ' The SQL text comes only from constant pieces, and no argument value is concatenated
            ' into it. Every value travels through a named parameter, so quotes or brackets inside
            ' a company name or address cannot change the statement.
            Dim strSQL As String
            ' The column list and the VALUES list pair up by position, and each @name in VALUES
            ' must have a matching Parameters.Add below. Adding a column therefore needs three
            ' edits: the column name, the placeholder and the Add call. Tiers 1 and 10 carry only
            ' Min and Price, while tiers 2 to 9 carry Min, Max and Price, giving 13 text columns,
            ' 1 bit and 28 money columns.
            strSQL = "INSERT INTO [HideCompany] " & _
                        "([fldHideCompanyCode], " & _
                        "[fldHideCompanyName], " & _
                        "[fldHideCompanyAddress], " & _
                        "[fldHideCompanyCity], " & _
                        "[fldHideCompanyState], " & _
                        "[fldHideCompanyPostcode], " & _
                        "[fldHideCompanyTel], " & _
                        "[fldHideCompanyFax], " & _
                        "[fldHideCompanyEmail], " & _
                        "[fldHideCompanyWeb], " & _
                        "[fldHideCompanyABN], " & _
                        "[fldHideCompanyContact1], " & _
                        "[fldHideCompanyContact2], " & _
                        "[fldHideCompanyActive], " & _
                        "[fldHideCompanyWeight1Min], " & _
                        "[fldHideCompanyWeight1Price], " & _
                        "[fldHideCompanyWeight2Min], " & _
                        "[fldHideCompanyWeight2Max], " & _
                        "[fldHideCompanyWeight2Price], " & _
                        "[fldHideCompanyWeight3Min], " & _
                        "[fldHideCompanyWeight3Max], " & _
                        "[fldHideCompanyWeight3Price], " & _
                        "[fldHideCompanyWeight4Min], " & _
                        "[fldHideCompanyWeight4Max], " & _
                        "[fldHideCompanyWeight4Price], " & _
                        "[fldHideCompanyWeight5Min], " & _
                        "[fldHideCompanyWeight5Max], " & _
                        "[fldHideCompanyWeight5Price], " & _
                        "[fldHideCompanyWeight6Min], " & _
                        "[fldHideCompanyWeight6Max], " & _
                        "[fldHideCompanyWeight6Price], " & _
                        "[fldHideCompanyWeight7Min], " & _
                        "[fldHideCompanyWeight7Max], " & _
                        "[fldHideCompanyWeight7Price], " & _
                        "[fldHideCompanyWeight8Min], " & _
                        "[fldHideCompanyWeight8Max], " & _
                        "[fldHideCompanyWeight8Price], " & _
                        "[fldHideCompanyWeight9Min], " & _
                        "[fldHideCompanyWeight9Max], " & _
                        "[fldHideCompanyWeight9Price], " & _
                        "[fldHideCompanyWeight10Min], " & _
                        "[fldHideCompanyWeight10Price]) " & _
                    "VALUES " & _
                        "(@fldHideCompanyCode, " & _
                        "@fldHideCompanyName, " & _
                        "@fldHideCompanyAddress, " & _
                        "@fldHideCompanyCity, " & _
                        "@fldHideCompanyState, " & _
                        "@fldHideCompanyPostcode, " & _
                        "@fldHideCompanyTel, " & _
                        "@fldHideCompanyFax, " & _
                        "@fldHideCompanyEmail, " & _
                        "@fldHideCompanyWeb, " & _
                        "@fldHideCompanyABN, " & _
                        "@fldHideCompanyContact1, " & _
                        "@fldHideCompanyContact2, " & _
                        "@fldHideCompanyActive, " & _
                        "@fldHideCompanyWeight1Min, " & _
                        "@fldHideCompanyWeight1Price, " & _
                        "@fldHideCompanyWeight2Min, " & _
                        "@fldHideCompanyWeight2Max, " & _
                        "@fldHideCompanyWeight2Price, " & _
                        "@fldHideCompanyWeight3Min, " & _
                        "@fldHideCompanyWeight3Max, " & _
                        "@fldHideCompanyWeight3Price, " & _
                        "@fldHideCompanyWeight4Min, " & _
                        "@fldHideCompanyWeight4Max, " & _
                        "@fldHideCompanyWeight4Price, " & _
                        "@fldHideCompanyWeight5Min, " & _
                        "@fldHideCompanyWeight5Max, " & _
                        "@fldHideCompanyWeight5Price, " & _
                        "@fldHideCompanyWeight6Min, " & _
                        "@fldHideCompanyWeight6Max, " & _
                        "@fldHideCompanyWeight6Price, " & _
                        "@fldHideCompanyWeight7Min, " & _
                        "@fldHideCompanyWeight7Max, " & _
                        "@fldHideCompanyWeight7Price, " & _
                        "@fldHideCompanyWeight8Min, " & _
                        "@fldHideCompanyWeight8Max, " & _
                        "@fldHideCompanyWeight8Price, " & _
                        "@fldHideCompanyWeight9Min, " & _
                        "@fldHideCompanyWeight9Max, " & _
                        "@fldHideCompanyWeight9Price, " & _
                        "@fldHideCompanyWeight10Min, " & _
                        "@fldHideCompanyWeight10Price)"

            ' The command is tied to the caller's transaction as well as its connection. SqlClient
            ' refuses to run a command without its Transaction set on a connection that has a
            ' pending local transaction, and it throws InvalidOperationException in that case. The
            ' Using block disposes the command even when binding or execution throws, but it
            ' leaves the connection and transaction alone.
            Using sqlCmd As New SqlCommand(strSQL, scConnection, stTransaction)
                ' A statement that runs longer than 30 seconds is cancelled with a SqlException.
                ' That exception reaches the general handler below and comes back wrapped in an
                ' ApplicationException.
                sqlCmd.CommandTimeout = 30

                ' Code and Name get no Nothing check, so unlike the optional text columns they are
                ' never turned into DBNull here. A parameter whose Value is Nothing counts as not
                ' supplied, so passing Nothing for either makes the insert fail.
                sqlCmd.Parameters.Add("@fldHideCompanyCode", SqlDbType.VarChar).Value = strfldHideCompanyCode
                ' Bound as VarChar with no size, so SqlClient takes the size from the string
                ' passed in. Any limit on length comes from the column definition, not from this
                ' code.
                sqlCmd.Parameters.Add("@fldHideCompanyName", SqlDbType.VarChar).Value = strfldHideCompanyName

                ' Only Nothing becomes SQL NULL. An empty string is a real value and is stored as
                ' an empty string, so "" and Nothing give different rows. The same rule holds for
                ' every optional text column down to Contact2.
                If strfldHideCompanyAddress Is Nothing Then
                    ' DBNull.Value is required because a parameter left at Nothing would be
                    ' treated as missing. The command would then fail instead of storing NULL.
                    sqlCmd.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    ' The text is stored exactly as passed, with no trimming or case change. "
                    ' Main St " keeps its surrounding spaces.
                    sqlCmd.Parameters.Add("@fldHideCompanyAddress", SqlDbType.VarChar).Value = strfldHideCompanyAddress
                End If

                If strfldHideCompanyCity Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyCity", SqlDbType.VarChar).Value = strfldHideCompanyCity
                End If

                ' State goes in as free text, and nothing here checks it against a fixed list of
                ' values.
                If strfldHideCompanyState Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyState", SqlDbType.VarChar).Value = strfldHideCompanyState
                End If

                ' Postcode is a string, so leading zeros survive. "0800" is stored as "0800" and
                ' not as 800.
                If strfldHideCompanyPostcode Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyPostcode", SqlDbType.VarChar).Value = strfldHideCompanyPostcode
                End If

                If strfldHideCompanyTel Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyTel", SqlDbType.VarChar).Value = strfldHideCompanyTel
                End If

                If strfldHideCompanyFax Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyFax", SqlDbType.VarChar).Value = strfldHideCompanyFax
                End If

                If strfldHideCompanyEmail Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyEmail", SqlDbType.VarChar).Value = strfldHideCompanyEmail
                End If

                If strfldHideCompanyWeb Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeb", SqlDbType.VarChar).Value = strfldHideCompanyWeb
                End If

                ' ABN is kept as text with no check on its format or digits here. Nothing still
                ' maps to NULL, and "" is stored as an empty string.
                If strfldHideCompanyABN Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyABN", SqlDbType.VarChar).Value = strfldHideCompanyABN
                End If

                If strfldHideCompanyContact1 Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyContact1", SqlDbType.VarChar).Value = strfldHideCompanyContact1
                End If

                ' Contact2 is the last optional text column. After this block every text
                ' placeholder in the VALUES list has a parameter.
                If strfldHideCompanyContact2 Is Nothing Then
                    sqlCmd.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyContact2", SqlDbType.VarChar).Value = strfldHideCompanyContact2
                End If

                ' A Boolean cannot be Nothing, so the Active column always receives a value: True
                ' is sent as bit 1 and False as bit 0. This column never gets NULL from this
                ' method.
                sqlCmd.Parameters.Add("@fldHideCompanyActive", SqlDbType.Bit).Value = blnfldHideCompanyActive

                ' Weight and price values are nullable decimals. A value without HasValue becomes
                ' SQL NULL, and any present value is sent as money. The same Nothing-to-NULL rule
                ' covers every weight and price parameter through tier 10.
                If Not decfldHideCompanyWeight1Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    ' The nullable is boxed as its Decimal value. Money keeps four decimal places,
                    ' so 12.5 is stored as 12.5000, and a value outside the money range makes the
                    ' insert fail.
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight1Min", SqlDbType.Money).Value = decfldHideCompanyWeight1Min
                End If

                ' Tier 1 has no Max parameter, which matches the column list, so its row gets only
                ' a minimum and a price.
                If Not decfldHideCompanyWeight1Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight1Price", SqlDbType.Money).Value = decfldHideCompanyWeight1Price
                End If

                ' Tiers 2 to 9 each bind Min, Max and Price. No check is made that a Min is at
                ' most its Max or that the tiers rise in order, so values such as Min 50 and Max
                ' 20 are stored as given.
                If Not decfldHideCompanyWeight2Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight2Min", SqlDbType.Money).Value = decfldHideCompanyWeight2Min
                End If

                ' A missing Max with a present Min is allowed. For example, Min 20 and Max Nothing
                ' stores 20.0000 and NULL.
                If Not decfldHideCompanyWeight2Max.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight2Max", SqlDbType.Money).Value = decfldHideCompanyWeight2Max
                End If

                ' Each Price is independent of its Min and Max. A tier may carry a price with NULL
                ' bounds, or bounds with a NULL price.
                If Not decfldHideCompanyWeight2Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight2Price", SqlDbType.Money).Value = decfldHideCompanyWeight2Price
                End If

                If Not decfldHideCompanyWeight3Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight3Min", SqlDbType.Money).Value = decfldHideCompanyWeight3Min
                End If

                If Not decfldHideCompanyWeight3Max.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight3Max", SqlDbType.Money).Value = decfldHideCompanyWeight3Max
                End If

                If Not decfldHideCompanyWeight3Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight3Price", SqlDbType.Money).Value = decfldHideCompanyWeight3Price
                End If

                If Not decfldHideCompanyWeight4Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight4Min", SqlDbType.Money).Value = decfldHideCompanyWeight4Min
                End If

                If Not decfldHideCompanyWeight4Max.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight4Max", SqlDbType.Money).Value = decfldHideCompanyWeight4Max
                End If

                If Not decfldHideCompanyWeight4Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight4Price", SqlDbType.Money).Value = decfldHideCompanyWeight4Price
                End If

                If Not decfldHideCompanyWeight5Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight5Min", SqlDbType.Money).Value = decfldHideCompanyWeight5Min
                End If

                If Not decfldHideCompanyWeight5Max.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight5Max", SqlDbType.Money).Value = decfldHideCompanyWeight5Max
                End If

                If Not decfldHideCompanyWeight5Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight5Price", SqlDbType.Money).Value = decfldHideCompanyWeight5Price
                End If

                ' Tier 6 follows the same three-parameter pattern as tiers 2 to 5, and each name
                ' matches a placeholder in VALUES exactly.
                If Not decfldHideCompanyWeight6Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight6Min", SqlDbType.Money).Value = decfldHideCompanyWeight6Min
                End If

                If Not decfldHideCompanyWeight6Max.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight6Max", SqlDbType.Money).Value = decfldHideCompanyWeight6Max
                End If

                If Not decfldHideCompanyWeight6Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight6Price", SqlDbType.Money).Value = decfldHideCompanyWeight6Price
                End If

                If Not decfldHideCompanyWeight7Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight7Min", SqlDbType.Money).Value = decfldHideCompanyWeight7Min
                End If

                If Not decfldHideCompanyWeight7Max.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight7Max", SqlDbType.Money).Value = decfldHideCompanyWeight7Max
                End If

                If Not decfldHideCompanyWeight7Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight7Price", SqlDbType.Money).Value = decfldHideCompanyWeight7Price
                End If

                If Not decfldHideCompanyWeight8Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight8Min", SqlDbType.Money).Value = decfldHideCompanyWeight8Min
                End If

                If Not decfldHideCompanyWeight8Max.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight8Max", SqlDbType.Money).Value = decfldHideCompanyWeight8Max
                End If

                If Not decfldHideCompanyWeight8Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight8Price", SqlDbType.Money).Value = decfldHideCompanyWeight8Price
                End If

                ' Tier 9 is the last tier that binds a Max value.
                If Not decfldHideCompanyWeight9Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight9Min", SqlDbType.Money).Value = decfldHideCompanyWeight9Min
                End If

                If Not decfldHideCompanyWeight9Max.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight9Max", SqlDbType.Money).Value = decfldHideCompanyWeight9Max
                End If

                If Not decfldHideCompanyWeight9Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight9Price", SqlDbType.Money).Value = decfldHideCompanyWeight9Price
                End If

                ' Tier 10, like tier 1, binds a minimum and a price but no Max, matching the
                ' column list.
                If Not decfldHideCompanyWeight10Min.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight10Min", SqlDbType.Money).Value = decfldHideCompanyWeight10Min
                End If

                ' This is the final parameter. After it the command holds one value for each of
                ' the 42 placeholders.
                If Not decfldHideCompanyWeight10Price.HasValue Then
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = DBNull.Value
                Else
                    sqlCmd.Parameters.Add("@fldHideCompanyWeight10Price", SqlDbType.Money).Value = decfldHideCompanyWeight10Price
                End If

                ' The affected-row count is ignored. A constraint violation, such as a duplicate
                ' key or a NOT NULL column given NULL, raises a SqlException that goes to the
                ' general handler, and the identity query below is skipped.
                sqlCmd.ExecuteNonQuery()
            End Using

            'Get the primary key value of the row inserted
            Using sqlCmd As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The identity query must share the insert's connection and transaction.
                ' @@IDENTITY belongs to the session, so a separate connection would not see the
                ' value just generated.
                sqlCmd.CommandTimeout = 30

                ' @@IDENTITY gives the last identity value generated in this session across all
                ' scopes, returned as a numeric that arrives as a Decimal. If the new row got
                ' 1234, ExecuteScalar returns 1234D and CLng turns it into 1234L. If no identity
                ' was generated in the session, the result is DBNull, CLng throws
                ' InvalidCastException, and the caller sees it wrapped.
                Return CLng(sqlCmd.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, keeping its type and stack, so it is not caught
            ' by the general handler below and turned into an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is rethrown as an ApplicationException whose message starts with
            ' the method and table name, followed by the original message. The original exception
            ' is kept as InnerException. The doubled quotes put literal quote marks around
            ' HideCompany, for example: clsDbHideCompany.Insert: Error inserting record to table
            ' "HideCompany": <original message>.
            Throw New System.ApplicationException(String.Concat( _
                            "clsDbHideCompany.Insert: Error inserting record to table ""HideCompany"": ", _
                            ex.Message), ex)
        End Try

    End Function

#End Region

End Class
