Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbCustomer

    ''' <summary>For use with the Customer.fldCustomerID field in the database.</summary>
    Public Const FieldNamefldCustomerID As String = "fldCustomerID"
    ''' <summary>For use with the Customer.fldCustomerID field in the database.</summary>
    Public Const FieldTypefldCustomerID As SqlDbType = SqlDbType.BigInt
    ''' <summary>For use with the Customer.fldCustomerCode field in the database.</summary>
    Public Const FieldNamefldCustomerCode As String = "fldCustomerCode"
    ''' <summary>For use with the Customer.fldCustomerCode field in the database.</summary>
    Public Const FieldTypefldCustomerCode As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerName field in the database.</summary>
    Public Const FieldNamefldCustomerName As String = "fldCustomerName"
    ''' <summary>For use with the Customer.fldCustomerName field in the database.</summary>
    Public Const FieldTypefldCustomerName As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerAddress field in the database.</summary>
    Public Const FieldNamefldCustomerAddress As String = "fldCustomerAddress"
    ''' <summary>For use with the Customer.fldCustomerAddress field in the database.</summary>
    Public Const FieldTypefldCustomerAddress As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerCity field in the database.</summary>
    Public Const FieldNamefldCustomerCity As String = "fldCustomerCity"
    ''' <summary>For use with the Customer.fldCustomerCity field in the database.</summary>
    Public Const FieldTypefldCustomerCity As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerState field in the database.</summary>
    Public Const FieldNamefldCustomerState As String = "fldCustomerState"
    ''' <summary>For use with the Customer.fldCustomerState field in the database.</summary>
    Public Const FieldTypefldCustomerState As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerPostcode field in the database.</summary>
    Public Const FieldNamefldCustomerPostcode As String = "fldCustomerPostcode"
    ''' <summary>For use with the Customer.fldCustomerPostcode field in the database.</summary>
    Public Const FieldTypefldCustomerPostcode As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerTel field in the database.</summary>
    Public Const FieldNamefldCustomerTel As String = "fldCustomerTel"
    ''' <summary>For use with the Customer.fldCustomerTel field in the database.</summary>
    Public Const FieldTypefldCustomerTel As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerFax field in the database.</summary>
    Public Const FieldNamefldCustomerFax As String = "fldCustomerFax"
    ''' <summary>For use with the Customer.fldCustomerFax field in the database.</summary>
    Public Const FieldTypefldCustomerFax As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerEmail field in the database.</summary>
    Public Const FieldNamefldCustomerEmail As String = "fldCustomerEmail"
    ''' <summary>For use with the Customer.fldCustomerEmail field in the database.</summary>
    Public Const FieldTypefldCustomerEmail As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerWeb field in the database.</summary>
    Public Const FieldNamefldCustomerWeb As String = "fldCustomerWeb"
    ''' <summary>For use with the Customer.fldCustomerWeb field in the database.</summary>
    Public Const FieldTypefldCustomerWeb As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerABN field in the database.</summary>
    Public Const FieldNamefldCustomerABN As String = "fldCustomerABN"
    ''' <summary>For use with the Customer.fldCustomerABN field in the database.</summary>
    Public Const FieldTypefldCustomerABN As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerContact1 field in the database.</summary>
    Public Const FieldNamefldCustomerContact1 As String = "fldCustomerContact1"
    ''' <summary>For use with the Customer.fldCustomerContact1 field in the database.</summary>
    Public Const FieldTypefldCustomerContact1 As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerContact2 field in the database.</summary>
    Public Const FieldNamefldCustomerContact2 As String = "fldCustomerContact2"
    ''' <summary>For use with the Customer.fldCustomerContact2 field in the database.</summary>
    Public Const FieldTypefldCustomerContact2 As SqlDbType = SqlDbType.VarChar
    ''' <summary>For use with the Customer.fldCustomerActive field in the database.</summary>
    Public Const FieldNamefldCustomerActive As String = "fldCustomerActive"
    ''' <summary>For use with the Customer.fldCustomerActive field in the database.</summary>
    Public Const FieldTypefldCustomerActive As SqlDbType = SqlDbType.Bit
    ''' <summary>For use with the Customer.fldCustomerPoints field in the database.</summary>
    Public Const FieldNamefldCustomerPoints As String = "fldCustomerPoints"
    ''' <summary>For use with the Customer.fldCustomerPoints field in the database.</summary>
    Public Const FieldTypefldCustomerPoints As SqlDbType = SqlDbType.BigInt

    ' ----- Insert -----

    ''' <summary>
    ''' Inserts a new row in the database table. 
    ''' </summary>
    ''' <param name="strfldCustomerCode">For use with field: Customer.fldCustomerCode</param>
    ''' <param name="strfldCustomerName">For use with field: Customer.fldCustomerName</param>
    ''' <param name="strfldCustomerAddress">For use with field: Customer.fldCustomerAddress</param>
    ''' <param name="strfldCustomerCity">For use with field: Customer.fldCustomerCity</param>
    ''' <param name="strfldCustomerState">For use with field: Customer.fldCustomerState</param>
    ''' <param name="strfldCustomerPostcode">For use with field: Customer.fldCustomerPostcode</param>
    ''' <param name="strfldCustomerTel">For use with field: Customer.fldCustomerTel</param>
    ''' <param name="strfldCustomerFax">For use with field: Customer.fldCustomerFax</param>
    ''' <param name="strfldCustomerEmail">For use with field: Customer.fldCustomerEmail</param>
    ''' <param name="strfldCustomerWeb">For use with field: Customer.fldCustomerWeb</param>
    ''' <param name="strfldCustomerABN">For use with field: Customer.fldCustomerABN</param>
    ''' <param name="strfldCustomerContact1">For use with field: Customer.fldCustomerContact1</param>
    ''' <param name="strfldCustomerContact2">For use with field: Customer.fldCustomerContact2</param>
    ''' <param name="blnfldCustomerActive">For use with field: Customer.fldCustomerActive</param>
    ''' <param name="lngfldCustomerPoints">For use with field: Customer.fldCustomerPoints</param>
    ''' <returns>Returns the value of the automatic key field: Customer.fldCustomerID.</returns>
    ''' <remarks>Because the table has an automatic key field, this method returns its value after it was set by the database engine.</remarks>
    ''' <exception cref="ApplicationException">If the method fails.</exception>
    Friend Shared Function Insert(ByVal strfldCustomerCode As String, ByVal strfldCustomerName As String, ByVal strfldCustomerAddress As String, ByVal strfldCustomerCity As String, ByVal strfldCustomerState As String, ByVal strfldCustomerPostcode As String, ByVal strfldCustomerTel As String, ByVal strfldCustomerFax As String, ByVal strfldCustomerEmail As String, ByVal strfldCustomerWeb As String, ByVal strfldCustomerABN As String, ByVal strfldCustomerContact1 As String, ByVal strfldCustomerContact2 As String, ByVal blnfldCustomerActive As Nullable(Of Boolean), ByVal lngfldCustomerPoints As Nullable(Of Long)) As Long

        Try

            ' The column list and the VALUES list pair up by position. fldCustomerID is left out
            ' of both, so the database assigns the key; the following SELECT @@Identity depends on
            ' that.
            Const strSQL As String = "INSERT INTO [Customer] ([fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]) VALUES (@fldCustomerCode, @fldCustomerName, @fldCustomerAddress, @fldCustomerCity, @fldCustomerState, @fldCustomerPostcode, @fldCustomerTel, @fldCustomerFax, @fldCustomerEmail, @fldCustomerWeb, @fldCustomerABN, @fldCustomerContact1, @fldCustomerContact2, @fldCustomerActive, @fldCustomerPoints)"

            ' Each call opens its own connection. No transaction wraps the INSERT and the identity
            ' query, so the row is committed before the key is read back.
            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()

                Using cmd As New SqlCommand(strSQL, cnn)
                    ' The limit is 30 seconds per command. With the identity query adding its own
                    ' 30, one call can wait up to about 60 seconds.
                    cmd.CommandTimeout = 30
                    ' Code and name are assigned with no Nothing check, unlike the fields below.
                    ' Callers must pass a string for both, because a Nothing value is not
                    ' converted to DBNull here.
                    cmd.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = strfldCustomerCode
                    cmd.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = strfldCustomerName

                    ' Nothing is sent as SQL NULL. An empty string is not Nothing, so it is stored
                    ' as an empty string rather than NULL.
                    If strfldCustomerAddress Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = strfldCustomerAddress
                    End If

                    If strfldCustomerCity Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = strfldCustomerCity
                    End If

                    If strfldCustomerState Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = strfldCustomerState
                    End If

                    If strfldCustomerPostcode Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = strfldCustomerPostcode
                    End If

                    If strfldCustomerTel Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = strfldCustomerTel
                    End If

                    If strfldCustomerFax Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = strfldCustomerFax
                    End If

                    If strfldCustomerEmail Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = strfldCustomerEmail
                    End If

                    If strfldCustomerWeb Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = strfldCustomerWeb
                    End If

                    If strfldCustomerABN Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = strfldCustomerABN
                    End If

                    If strfldCustomerContact1 Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = strfldCustomerContact1
                    End If

                    If strfldCustomerContact2 Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = strfldCustomerContact2
                    End If

                    ' A Nullable without a value becomes SQL NULL. Otherwise the Boolean is sent
                    ' as bit 1 for True and 0 for False.
                    If blnfldCustomerActive Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = blnfldCustomerActive
                    End If

                    ' A Nullable without a value becomes SQL NULL. Otherwise the Long goes to the
                    ' BigInt column unchanged, so any Long value fits.
                    If lngfldCustomerPoints Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = lngfldCustomerPoints
                    End If

                    cmd.ExecuteNonQuery()
                End Using
                ' This must run on the same open connection as the INSERT, because @@Identity is
                ' kept per connection. A new connection would not report the key just assigned.
                Using cmd As New SqlCommand("SELECT @@Identity", cnn)
                    cmd.CommandTimeout = 30
                    ' @@Identity comes back as a numeric value, and CLng turns it into the Long
                    ' result, for example 1042 becomes 1042. If no identity value is reported,
                    ' CLng fails and the catch below wraps the error. By then the row has already
                    ' been stored.
                    Insert = CLng(cmd.ExecuteScalar)
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so callers still see ThreadAbortException and
            ' not an ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped in ApplicationException. The message is prefixed with
            ' the method and table, and the original exception is kept as InnerException.
            Throw New ApplicationException("clsDbCustomer.Insert: Error inserting record to table ""Customer"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Inserts a new row in the database table. 
    ''' </summary>
    ''' <param name="lngfldCustomerID">For use with field: Customer.fldCustomerID</param>
    ''' <param name="strfldCustomerCode">For use with field: Customer.fldCustomerCode</param>
    ''' <param name="strfldCustomerName">For use with field: Customer.fldCustomerName</param>
    ''' <param name="strfldCustomerAddress">For use with field: Customer.fldCustomerAddress</param>
    ''' <param name="strfldCustomerCity">For use with field: Customer.fldCustomerCity</param>
    ''' <param name="strfldCustomerState">For use with field: Customer.fldCustomerState</param>
    ''' <param name="strfldCustomerPostcode">For use with field: Customer.fldCustomerPostcode</param>
    ''' <param name="strfldCustomerTel">For use with field: Customer.fldCustomerTel</param>
    ''' <param name="strfldCustomerFax">For use with field: Customer.fldCustomerFax</param>
    ''' <param name="strfldCustomerEmail">For use with field: Customer.fldCustomerEmail</param>
    ''' <param name="strfldCustomerWeb">For use with field: Customer.fldCustomerWeb</param>
    ''' <param name="strfldCustomerABN">For use with field: Customer.fldCustomerABN</param>
    ''' <param name="strfldCustomerContact1">For use with field: Customer.fldCustomerContact1</param>
    ''' <param name="strfldCustomerContact2">For use with field: Customer.fldCustomerContact2</param>
    ''' <param name="blnfldCustomerActive">For use with field: Customer.fldCustomerActive</param>
    ''' <param name="lngfldCustomerPoints">For use with field: Customer.fldCustomerPoints</param>
    ''' <exception cref="ApplicationException">If the method fails.</exception>
    Friend Shared Sub Insert(ByVal lngfldCustomerID As Long, ByVal strfldCustomerCode As String, ByVal strfldCustomerName As String, ByVal strfldCustomerAddress As String, ByVal strfldCustomerCity As String, ByVal strfldCustomerState As String, ByVal strfldCustomerPostcode As String, ByVal strfldCustomerTel As String, ByVal strfldCustomerFax As String, ByVal strfldCustomerEmail As String, ByVal strfldCustomerWeb As String, ByVal strfldCustomerABN As String, ByVal strfldCustomerContact1 As String, ByVal strfldCustomerContact2 As String, ByVal blnfldCustomerActive As Nullable(Of Boolean), ByVal lngfldCustomerPoints As Nullable(Of Long))

        ' This overload takes the key from the caller and returns nothing, since the key is
        ' already known. It differs from the Function overload only by the leading Long parameter.
        Try

            ' fldCustomerID is included here, so the stored key is exactly lngfldCustomerID and no
            ' identity value is read back.
            Const strSQL As String = "SET IDENTITY_INSERT [Customer] ON; INSERT INTO [Customer] ([fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]) VALUES (@fldCustomerID, @fldCustomerCode, @fldCustomerName, @fldCustomerAddress, @fldCustomerCity, @fldCustomerState, @fldCustomerPostcode, @fldCustomerTel, @fldCustomerFax, @fldCustomerEmail, @fldCustomerWeb, @fldCustomerABN, @fldCustomerContact1, @fldCustomerContact2, @fldCustomerActive, @fldCustomerPoints); SET IDENTITY_INSERT [Customer] OFF"

            ' This uses a separate connection and no transaction, the same as the other insert
            ' methods. Nothing set on another connection affects this INSERT.
            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The key is not checked before sending. Any value the server rejects surfaces
                    ' through the catch below as an ApplicationException.
                    cmd.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = lngfldCustomerID
                    ' As in the overload above, code and name have no Nothing check and must be
                    ' real strings.
                    cmd.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = strfldCustomerCode
                    cmd.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = strfldCustomerName

                    ' Optional text fields map Nothing to SQL NULL. Empty strings are stored as
                    ' empty strings.
                    If strfldCustomerAddress Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = strfldCustomerAddress
                    End If

                    If strfldCustomerCity Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = strfldCustomerCity
                    End If

                    If strfldCustomerState Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = strfldCustomerState
                    End If

                    If strfldCustomerPostcode Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = strfldCustomerPostcode
                    End If

                    If strfldCustomerTel Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = strfldCustomerTel
                    End If

                    If strfldCustomerFax Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = strfldCustomerFax
                    End If

                    If strfldCustomerEmail Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = strfldCustomerEmail
                    End If

                    If strfldCustomerWeb Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = strfldCustomerWeb
                    End If

                    If strfldCustomerABN Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = strfldCustomerABN
                    End If

                    If strfldCustomerContact1 Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = strfldCustomerContact1
                    End If

                    If strfldCustomerContact2 Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = strfldCustomerContact2
                    End If

                    ' A Nullable without a value becomes SQL NULL. Otherwise the Boolean is sent
                    ' as bit 1 for True and 0 for False.
                    If blnfldCustomerActive Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = blnfldCustomerActive
                    End If

                    If lngfldCustomerPoints Is Nothing Then
                        cmd.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = DBNull.Value
                    Else
                        cmd.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = lngfldCustomerPoints
                    End If

                    cmd.ExecuteNonQuery()
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, so its type is kept for callers.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped in ApplicationException, and the original exception is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbCustomer.Insert: Error inserting record to table ""Customer"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new row in the database table where the table has an automatic key field. Updates the DataRow with the new key value.
    ''' </summary>
    ''' <param name="drRow">The datarow passed contains the new key value on return</param>
    ''' <remarks>Because the table has an automatic key field, this method sets the automatic key field in the DataRow after it has been set by the database engine.</remarks>
    ''' <exception cref="ApplicationException">If the method fails.</exception>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbCustomer.clsDrCustomer)

        ' This method changes the row it is given. After a successful call, the key column of
        ' drRow holds the identity the database assigned. If the call fails, the key column is not
        ' set.
        Try

            ' The same column list as the Function Insert. fldCustomerID is omitted so the
            ' database assigns it.
            Const strSQL As String = "INSERT INTO [Customer] ([fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]) VALUES (@fldCustomerCode, @fldCustomerName, @fldCustomerAddress, @fldCustomerCity, @fldCustomerState, @fldCustomerPostcode, @fldCustomerTel, @fldCustomerFax, @fldCustomerEmail, @fldCustomerWeb, @fldCustomerABN, @fldCustomerContact1, @fldCustomerContact2, @fldCustomerActive, @fldCustomerPoints)"

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' Row values are sent as they are, with no Nothing to DBNull mapping. A column
                    ' meant to be NULL must already hold DBNull.Value in the row, and each value
                    ' must suit the parameter type.
                    cmd.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerCode)
                    cmd.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerName)
                    cmd.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerAddress)
                    cmd.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerCity)
                    cmd.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerState)
                    cmd.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerPostcode)
                    cmd.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerTel)
                    cmd.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerFax)
                    cmd.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerEmail)
                    cmd.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerWeb)
                    cmd.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerABN)
                    cmd.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerContact1)
                    cmd.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerContact2)
                    ' The active flag is sent as a Bit parameter, so the row value must convert to
                    ' bit or be DBNull.
                    cmd.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = drRow(clsDbCustomer.FieldNamefldCustomerActive)
                    cmd.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = drRow(clsDbCustomer.FieldNamefldCustomerPoints)
                    cmd.ExecuteNonQuery()
                End Using
                ' This must use the same open connection as the INSERT above, because @@Identity
                ' is tracked per connection.
                Using cmd As New SqlCommand("SELECT @@Identity", cnn)
                    cmd.CommandTimeout = 30
                    ' The raw scalar is stored in the row without CLng, so any conversion to the
                    ' column type is left to the row. This step runs after the INSERT has been
                    ' stored, so a failure here leaves the row in the table but leaves drRow
                    ' without its key.
                    drRow(clsDbCustomer.FieldNamefldCustomerID) = cmd.ExecuteScalar
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged and not wrapped.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped in ApplicationException, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbCustomer.InsertAutoKeys: Error inserting record to table ""Customer"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new row in the database table where the table has an automatic key field. The automatic key field value is passed in the DataRow.
    ''' </summary>
    ''' <param name="drRow">The datarow passed contains the new key value</param>
    ''' <exception cref="ApplicationException">If the method fails.</exception>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbCustomer.clsDrCustomer)

        ' The key is taken from drRow and drRow is not changed. Unlike InsertAutoKeys, nothing is
        ' read back from the database.
        Try

            ' fldCustomerID is part of the column list, so the value already in the row becomes
            ' the stored key.
            Const strSQL As String = "SET IDENTITY_INSERT [Customer] ON; INSERT INTO [Customer] ([fldCustomerID], [fldCustomerCode], [fldCustomerName], [fldCustomerAddress], [fldCustomerCity], [fldCustomerState], [fldCustomerPostcode], [fldCustomerTel], [fldCustomerFax], [fldCustomerEmail], [fldCustomerWeb], [fldCustomerABN], [fldCustomerContact1], [fldCustomerContact2], [fldCustomerActive], [fldCustomerPoints]) VALUES (@fldCustomerID, @fldCustomerCode, @fldCustomerName, @fldCustomerAddress, @fldCustomerCity, @fldCustomerState, @fldCustomerPostcode, @fldCustomerTel, @fldCustomerFax, @fldCustomerEmail, @fldCustomerWeb, @fldCustomerABN, @fldCustomerContact1, @fldCustomerContact2, @fldCustomerActive, @fldCustomerPoints); SET IDENTITY_INSERT [Customer] OFF"

            Using cnn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                cnn.Open()
                Using cmd As New SqlCommand(strSQL, cnn)
                    cmd.CommandTimeout = 30
                    ' The key is read from the row as it stands and sent as BigInt. It must
                    ' already be set to a value the server accepts.
                    cmd.Parameters.Add("@fldCustomerID", SqlDbType.BigInt).Value = drRow(clsDbCustomer.FieldNamefldCustomerID)
                    ' Values are passed straight from the row. NULL columns must already hold
                    ' DBNull.Value, because no Nothing check is made here.
                    cmd.Parameters.Add("@fldCustomerCode", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerCode)
                    cmd.Parameters.Add("@fldCustomerName", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerName)
                    cmd.Parameters.Add("@fldCustomerAddress", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerAddress)
                    cmd.Parameters.Add("@fldCustomerCity", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerCity)
                    cmd.Parameters.Add("@fldCustomerState", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerState)
                    cmd.Parameters.Add("@fldCustomerPostcode", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerPostcode)
                    cmd.Parameters.Add("@fldCustomerTel", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerTel)
                    cmd.Parameters.Add("@fldCustomerFax", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerFax)
                    cmd.Parameters.Add("@fldCustomerEmail", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerEmail)
                    cmd.Parameters.Add("@fldCustomerWeb", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerWeb)
                    cmd.Parameters.Add("@fldCustomerABN", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerABN)
                    cmd.Parameters.Add("@fldCustomerContact1", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerContact1)
                    cmd.Parameters.Add("@fldCustomerContact2", SqlDbType.VarChar).Value = drRow(clsDbCustomer.FieldNamefldCustomerContact2)
                    cmd.Parameters.Add("@fldCustomerActive", SqlDbType.Bit).Value = drRow(clsDbCustomer.FieldNamefldCustomerActive)
                    cmd.Parameters.Add("@fldCustomerPoints", SqlDbType.BigInt).Value = drRow(clsDbCustomer.FieldNamefldCustomerPoints)
                    cmd.ExecuteNonQuery()
                End Using
                cnn.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged and not wrapped.
            Throw
        Catch ex As Exception
            ' Other failures are wrapped in ApplicationException, with the original kept as
            ' InnerException.
            Throw New ApplicationException("clsDbCustomer.Insert: Error inserting record to table ""Customer"": " & ex.Message, ex)
        End Try
    End Sub

End Class
