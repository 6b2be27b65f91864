' Inserts one row into the Producer table over a caller-supplied SqlConnection, in four shapes. A
' clsDrProducer row with its ID already set can be inserted without a transaction. Loose arguments
' can be inserted with either a server-generated ID or a caller-supplied one. A clsDrProducer row
' can be inserted with a server-generated ID that is then written back into the row. Each method
' builds a parameterised INSERT, binds every column with an explicit SqlDbType and runs it with a
' 30-second timeout. The generated-ID variants then run SELECT @@Identity on the same connection
' and transaction to read the new key. ThreadAbortException is rethrown unchanged and any other
' failure is wrapped in an ApplicationException; none of the methods opens, closes, commits or
' rolls back anything, so the connection must already be open and the caller owns the transaction.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbProducer


#Region " Insert "

    ''' <summary>
    ''' Inserts a row whose fldProducerID is already set on drRow, copying all 21 columns straight
    ''' from the row. No transaction is given to the command, so this only works when the connection
    ''' has no pending local transaction; otherwise SqlClient refuses to execute the command and the
    ''' error arrives wrapped by the Catch below.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDbProducer.clsDrProducer)

        ' The Try spans building the SQL, adding parameters and executing, so a failure at any of
        ' these steps reaches the same two Catch clauses.
        Try
            ' The column list and the VALUES list are matched by position, so adding, removing or
            ' reordering a column means changing both lists together. Parameters are then bound by
            ' name, so each @name here must also appear exactly once in the Add calls below.
            Dim strSQL As String = "INSERT INTO [Producer] ([fldProducerID], " & _
                                        "[fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                                        "[fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], " & _
                                        "[fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
                                        "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], " & _
                                        "[fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt]) VALUES (" & _
                                        "@fldProducerID, " & _
                                        "@fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, " & _
                                        "@fldProducerState, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, " & _
                                        "@fldProducerWeb, @fldProducerContact1, @fldProducerContact2, " & _
                                        "@fldProducerActive, @fldProducerABN, @fldProducerAttacheCode, @fldProducerMSALicenseNumber, @fldProducerPostcode, " & _
                                        "@fldProducerPICCode, @fldProducerTaxExempt, " & _
                                        "@fldProducerFile, " & _
                                        "@fldProducerLevyBioExempt)"
            ' Using disposes the command whether or not the insert succeeds; the connection itself
            ' is left open for the caller.
            Using cmCommand As New SqlCommand(strSQL, scConnection)
                ' 30 seconds is the same value SqlCommand uses by default; it is set explicitly on
                ' every command in this file.
                cmCommand.CommandTimeout = 30
                ' Each value is passed exactly as the row's indexer returns it, with no
                ' Nothing-to-DBNull translation, unlike the argument-based overloads further down.
                ' BigInt is the SQL type that corresponds to a 64-bit Long key.
                cmCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = drRow(FieldNamefldProducerID)
                ' VarChar is given without a size, so SqlClient infers the parameter length from
                ' each value at execution time.
                cmCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCode)
                cmCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerName)
                cmCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAddress)
                cmCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCity)
                cmCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerState)
                cmCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerTel)
                cmCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFax)
                ' The name @fldPRoducerEmail, with its capital R, matches the placeholder in
                ' strSQL; the two spellings must stay identical or the placeholder has no value.
                cmCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldPRoducerEmail)
                cmCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerWeb)
                cmCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact1)
                cmCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact2)
                ' Bit parameters send a Boolean True as 1 and False as 0.
                cmCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
                cmCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerABN)
                cmCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAttacheCode)
                cmCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerMSALicenseNumber)
                cmCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPostcode)
                cmCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPICCode)
                cmCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerTaxExempt)
                cmCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFile)
                cmCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerLevyBioExempt)
                ' ExecuteNonQuery returns the affected-row count, which is discarded here, so
                ' success is judged only by the absence of an exception.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' This clause must stay ahead of Catch ex As Exception, because the first matching
            ' clause wins. Placed here, a thread abort passes through with its original stack
            ' instead of being wrapped as a database error.
            Throw
        Catch ex As Exception
            ' Every other failure becomes an ApplicationException whose message carries the
            ' original text and whose InnerException keeps the original exception, so callers can
            ' still inspect the SqlException number and details.
            Throw New ApplicationException("clsDbProducer.Insert: Error inserting record to table ""Producer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a row without fldProducerID so the server assigns the key, then returns that key as
    ''' a Long. stTransaction is attached to both commands, and it must be the connection's active
    ''' transaction, or Nothing when there is none.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, _
                            ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProducerTel As String, _
                            ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, _
                            ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, _
                            ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String, _
                            ByVal strfldProducerMSALicenseNumber As String, ByVal strfldProducerPostcode As String, ByVal strfldProducerPICCode As String, _
                            ByVal blnfldProducerTaxExempt As System.Nullable(Of Boolean), ByVal strfldProducerFile As String, _
                            ByVal blnfldProducerLevyBioExempt As System.Nullable(Of Boolean)) As Long

        ' The Try also covers the identity read, so a failure reading the new key produces the
        ' same wrapped message as a failed insert. Nothing is rolled back here; if the insert
        ' succeeded and the read failed, the caller's transaction decides what survives.
        Try
            ' fldProducerID is absent from both lists, which is what lets the server generate it;
            ' the remaining 20 columns stay in the same order as in the other statements.
            Dim strSQL As String = "INSERT INTO [Producer] ([fldProducerCode], " & _
                                        "[fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                                        "[fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], " & _
                                        "[fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
                                        "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], " & _
                                        "[fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt]) VALUES (" & _
                                        "@fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, " & _
                                        "@fldProducerState, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, " & _
                                        "@fldProducerWeb, @fldProducerContact1, @fldProducerContact2, " & _
                                        "@fldProducerActive, @fldProducerABN, @fldProducerAttacheCode, @fldProducerMSALicenseNumber, @fldProducerPostcode, " & _
                                        "@fldProducerPICCode, @fldProducerTaxExempt, " & _
                                        "@fldProducerFile, " & _
                                        "@fldProducerLevyBioExempt)"
            ' The three-argument constructor enlists the command in stTransaction. Without that,
            ' SqlClient refuses to run a command on a connection that has a pending transaction.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' A parameter whose Value is Nothing is reported by SqlClient as not supplied, so
                ' optional strings are translated to DBNull.Value to store SQL NULL. For example,
                ' strfldProducerCode = Nothing stores NULL, while "" stores an empty string.
                If strfldProducerCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = strfldProducerCode
                End If

                ' Name through Contact2 are bound without the Nothing check, so callers must pass
                ' a real string for each of them; an empty string is accepted and stored as empty.
                cmCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = strfldProducerName
                cmCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = strfldProducerAddress
                cmCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = strfldProducerCity
                cmCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = strfldProducerState
                cmCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = strfldProducerTel
                cmCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = strfldProducerFax
                cmCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = strfldPRoducerEmail
                cmCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = strfldProducerWeb
                cmCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = strfldProducerContact1
                cmCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = strfldProducerContact2
                ' The Boolean parameter cannot be Nothing, so Active always receives 0 or 1 and
                ' never NULL.
                cmCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive

                ' The same Nothing-to-NULL rule covers ABN, AttacheCode, MSALicenseNumber,
                ' Postcode, PICCode and File, the optional text columns in this overload.
                If strfldProducerABN Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = strfldProducerABN
                End If

                If strfldProducerAttacheCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = strfldProducerAttacheCode
                End If

                If strfldProducerMSALicenseNumber Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = strfldProducerMSALicenseNumber
                End If

                If strfldProducerPostcode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = strfldProducerPostcode
                End If

                If strfldProducerPICCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = strfldProducerPICCode
                End If

                ' Nullable(Of Boolean) without a value becomes SQL NULL; with a value it becomes
                ' the corresponding bit. For example, New Nullable(Of Boolean)() stores NULL,
                ' while True stores 1.
                If Not blnfldProducerTaxExempt.HasValue Then
                    cmCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    ' Assigning a Nullable that has a value to Value boxes the underlying Boolean,
                    ' so the parameter receives a plain True or False.
                    cmCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = blnfldProducerTaxExempt
                End If

                If strfldProducerFile Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = strfldProducerFile
                End If

                ' LevyBioExempt follows the same three-way rule as TaxExempt: NULL, 0 or 1.
                If Not blnfldProducerLevyBioExempt.HasValue Then
                    cmCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = blnfldProducerLevyBioExempt
                End If
                ' The insert must finish before the identity query below, because @@Identity
                ' reports the last identity value produced on this session.
                cmCommand.ExecuteNonQuery()
            End Using

            ' The identity query reuses the same connection and transaction as the insert so that
            ' it sees the session value just produced. Running another identity-generating insert
            ' on this connection in between would change the value returned.
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' @@Identity comes back from ExecuteScalar as a boxed numeric value, which CLng
                ' converts to Long. If no identity value exists the result is DBNull and CLng
                ' throws, which the Catch then wraps. Assigning to the function name sets the
                ' return value.
                Insert = CLng(cmCommand.ExecuteScalar)
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbProducer.Insert: Error inserting record to table ""Producer"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Same binding rules as the Long-returning overload, but the caller supplies fldProducerID and
    ''' nothing is read back. The supplied key is sent as given, and any constraint violation raised
    ''' by the server comes back through the wrapped exception.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                             ByVal lngfldProducerID As Long, _
                                ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, _
                                ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProducerTel As String, _
                                ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, _
                                ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, _
                                ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String, _
                                ByVal strfldProducerMSALicenseNumber As String, ByVal strfldProducerPostcode As String, ByVal strfldProducerPICCode As String, _
                                ByVal blnfldProducerTaxExempt As System.Nullable(Of Boolean), ByVal strfldProducerFile As String, _
                                ByVal blnfldProducerLevyBioExempt As System.Nullable(Of Boolean))

        ' All failures from SQL construction to execution are funnelled into the Catch clauses
        ' below; the transaction is left untouched for the caller to commit or roll back.
        Try
            ' This statement is the same as the generated-ID insert except that fldProducerID
            ' appears first in both lists.
            Dim strSQL As String = "INSERT INTO [Producer] ([fldProducerID], [fldProducerCode], " & _
                                        "[fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                                        "[fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], " & _
                                        "[fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
                                        "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], " & _
                                        "[fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt]) VALUES (" & _
                                        "@fldProducerID, " & _
                                        "@fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, " & _
                                        "@fldProducerState, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, " & _
                                        "@fldProducerWeb, @fldProducerContact1, @fldProducerContact2, " & _
                                        "@fldProducerActive, @fldProducerABN, @fldProducerAttacheCode, @fldProducerMSALicenseNumber, @fldProducerPostcode, " & _
                                        "@fldProducerPICCode, @fldProducerTaxExempt, " & _
                                        "@fldProducerFile, " & _
                                        "@fldProducerLevyBioExempt)"
            ' The command is enlisted in stTransaction for the same reason as in the
            ' Long-returning overload.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' The key is always a value here, never NULL, because Long is not nullable.
                cmCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID

                ' Optional strings are translated from Nothing to DBNull.Value here exactly as in
                ' the Long-returning overload.
                If strfldProducerCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = strfldProducerCode
                End If

                ' Name through Contact2 again go in unchecked and must not be Nothing.
                cmCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = strfldProducerName
                cmCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = strfldProducerAddress
                cmCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = strfldProducerCity
                cmCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = strfldProducerState
                cmCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = strfldProducerTel
                cmCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = strfldProducerFax
                cmCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = strfldPRoducerEmail
                cmCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = strfldProducerWeb
                cmCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = strfldProducerContact1
                cmCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = strfldProducerContact2
                cmCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive

                If strfldProducerABN Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = strfldProducerABN
                End If

                If strfldProducerAttacheCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = strfldProducerAttacheCode
                End If

                If strfldProducerMSALicenseNumber Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = strfldProducerMSALicenseNumber
                End If

                If strfldProducerPostcode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = strfldProducerPostcode
                End If

                If strfldProducerPICCode Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = strfldProducerPICCode
                End If

                ' Nullable flags become NULL when they have no value, and 0 or 1 otherwise.
                If Not blnfldProducerTaxExempt.HasValue Then
                    cmCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = blnfldProducerTaxExempt
                End If

                If strfldProducerFile Is Nothing Then
                    cmCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = strfldProducerFile
                End If

                If Not blnfldProducerLevyBioExempt.HasValue Then
                    cmCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = System.DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = blnfldProducerLevyBioExempt
                End If
                ' Unlike the Long-returning overload, no identity query follows, because the
                ' caller already knows the key.
                cmCommand.ExecuteNonQuery()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped the same way as in the other overloads, with the original
            ' exception kept as InnerException.
            Throw New ApplicationException("clsDbProducer.Insert: Error inserting record to table ""Producer"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts drRow without its key, lets the server generate fldProducerID, and then stores that
    ''' key back into drRow. Afterwards the caller's row object carries the new ID.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDbProducer.clsDrProducer)

        ' The Try covers both the insert and the write-back of the key into drRow.
        Try
            ' This column list matches the Long-returning overload: fldProducerID is left out so
            ' the server supplies it.
            Dim strSQL As String = "INSERT INTO [Producer] ([fldProducerCode], " & _
                                        "[fldProducerName], [fldProducerAddress], [fldProducerCity], " & _
                                        "[fldProducerState], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], " & _
                                        "[fldProducerWeb], [fldProducerContact1], [fldProducerContact2], " & _
                                        "[fldProducerActive], [fldProducerABN], [fldProducerAttacheCode], [fldProducerMSALicenseNumber], " & _
                                        "[fldProducerPostcode], [fldProducerPICCode], [fldProducerTaxExempt], [fldProducerFile], [fldProducerLevyBioExempt]) VALUES (" & _
                                        "@fldProducerCode, @fldProducerName, @fldProducerAddress, @fldProducerCity, " & _
                                        "@fldProducerState, @fldProducerTel, @fldProducerFax, @fldPRoducerEmail, " & _
                                        "@fldProducerWeb, @fldProducerContact1, @fldProducerContact2, " & _
                                        "@fldProducerActive, @fldProducerABN, @fldProducerAttacheCode, @fldProducerMSALicenseNumber, @fldProducerPostcode, " & _
                                        "@fldProducerPICCode, @fldProducerTaxExempt, " & _
                                        "@fldProducerFile, " & _
                                        "@fldProducerLevyBioExempt)"
            ' The command is enlisted in the caller's transaction; the identity query below must
            ' share it.
            Using cmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' Values come straight from the row's indexer with no Nothing check, so whatever
                ' the row holds for an absent value is what SqlClient receives.
                cmCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCode)
                cmCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerName)
                cmCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAddress)
                cmCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCity)
                cmCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerState)
                cmCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerTel)
                cmCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFax)
                cmCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldPRoducerEmail)
                cmCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerWeb)
                cmCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact1)
                cmCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact2)
                ' Active, TaxExempt and LevyBioExempt are bound as Bit; a Boolean in the row sends
                ' 1 or 0.
                cmCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
                cmCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerABN)
                cmCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAttacheCode)
                cmCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerMSALicenseNumber)
                cmCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPostcode)
                cmCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPICCode)
                cmCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerTaxExempt)
                cmCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFile)
                cmCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerLevyBioExempt)
                ' The identity query must come after this statement on the same connection, with
                ' no other identity-producing insert in between.
                cmCommand.ExecuteNonQuery()
            End Using

            ' This is the same @@Identity read as in the Long-returning overload, scoped to this
            ' connection and transaction.
            Using cmCommand As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The raw ExecuteScalar result is stored in the row without the CLng conversion
                ' used in the Long-returning overload, so any type conversion is left to the row's
                ' indexer. A DBNull result would be written into the row unchanged.
                drRow(FieldNamefldProducerID) = cmCommand.ExecuteScalar
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown ahead of the general clause, so a thread abort is never reported as an
            ' insert failure.
            Throw
        Catch ex As Exception
            ' The message names InsertAutoKeys, and the original exception is kept as
            ' InnerException for callers that need the server error.
            Throw New ApplicationException("clsDbProducer.InsertAutoKeys: Error inserting record to table ""Producer"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
