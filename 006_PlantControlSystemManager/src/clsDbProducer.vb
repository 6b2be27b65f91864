' Inserts rows into the Producer table and keeps one constant pair per column: the column name,
' and the SqlDbType used when binding that column. The first Insert takes every value except the
' key, lets the server assign the identity, and returns that identity. The second Insert takes the
' key from the caller and writes it through IDENTITY_INSERT. InsertAutoKeys reads each value from
' a clsDrProducer by the field-name constants and writes the new identity back into that row. Each
' method opens its own connection from Connection.PcsConnectionString and runs its commands on it
' in order. Every failure except ThreadAbortException is rethrown as an ApplicationException that
' carries the method name and the original exception.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports PlantControlSystemManager.modGlobals
Imports System.Data.SqlTypes

Partial Friend NotInheritable Class clsDbProducer

    ''' <summary>
    ''' Constant for field name for Producer.ProducerID
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerID As String = "fldProducerID"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerID
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerID As System.Data.SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' Constant for field name for Producer.ProducerCode
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerCode As String = "fldProducerCode"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerCode
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerCode As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerName
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerName As String = "fldProducerName"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerName
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerName As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerAddress
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerAddress As String = "fldProducerAddress"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerAddress
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerAddress As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerCity
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerCity As String = "fldProducerCity"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerCity
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerCity As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerState
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerState As String = "fldProducerState"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerState
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerState As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerTel
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerTel As String = "fldProducerTel"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerTel
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerTel As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerFax
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerFax As String = "fldProducerFax"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerFax
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerFax As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.PRoducerEmail
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldPRoducerEmail As String = "fldPRoducerEmail"

    ''' <summary>
    ''' Constant for field type for Producer.PRoducerEmail
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldPRoducerEmail As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerWeb
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerWeb As String = "fldProducerWeb"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerWeb
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerWeb As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerContact1
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerContact1 As String = "fldProducerContact1"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerContact1
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerContact1 As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerContact2
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerContact2 As String = "fldProducerContact2"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerContact2
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerContact2 As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerActive
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerActive As String = "fldProducerActive"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerActive
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerActive As System.Data.SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Constant for field name for Producer.ProducerABN
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerABN As String = "fldProducerABN"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerABN
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerABN As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerAttacheCode
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerAttacheCode As String = "fldProducerAttacheCode"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerAttacheCode
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerAttacheCode As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerMSALicenseNumber
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerMSALicenseNumber As String = "fldProducerMSALicenseNumber"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerMSALicenseNumber
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerMSALicenseNumber As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerPostcode
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerPostcode As String = "fldProducerPostcode"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerPostcode
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerPostcode As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerPICCode
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerPICCode As String = "fldProducerPICCode"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerPICCode
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerPICCode As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerTaxExempt
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerTaxExempt As String = "fldProducerTaxExempt"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerTaxExempt
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerTaxExempt As System.Data.SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' Constant for field name for Producer.ProducerFile
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerFile As String = "fldProducerFile"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerFile
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerFile As System.Data.SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Constant for field name for Producer.ProducerLevyBioExempt
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldNamefldProducerLevyBioExempt As String = "fldProducerLevyBioExempt"

    ''' <summary>
    ''' Constant for field type for Producer.ProducerLevyBioExempt
    ''' </summary>
    ''' <remarks></remarks>
    Public Const FieldTypefldProducerLevyBioExempt As System.Data.SqlDbType = SqlDbType.Bit




    ''' <summary>
    ''' Runs the INSERT without fldProducerID, then asks the same connection for the identity the
    ''' server generated and returns it as a Long. Callers use the result as the new row's key, for
    ''' example to look the row up again or to link child rows. No value is returned on failure,
    ''' because every error leaves the method as an ApplicationException.
    ''' </summary>
    Friend Shared Function Insert(ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProducerTel As String, ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String, ByVal strfldProducerMSALicenseNumber As String, ByVal strfldProducerPostcode As String, ByVal strfldProducerPICCode As String, ByVal blnfldProducerTaxExempt As Nullable(Of Boolean), ByVal strfldProducerFile As String, ByVal blnfldProducerLevyBioExempt As Nullable(Of Boolean)) As Long

        ' Starts at 0 and is set only after the identity query succeeds, so a Return that is
        ' reached always carries the generated key.
        Dim lngReturnValue As Long

        ' The Try covers connecting, inserting and reading the identity, so a failure in any of
        ' these steps is wrapped by the same handlers below.
        Try

            ' The column list and the VALUES list must stay in the same order, because SQL Server
            ' pairs them by position. fldProducerID is left out so the identity column fills it.
            ' Adding a column means adding it to both lists and binding a parameter of the same
            ' name below.
            Const strSQL As String = "INSERT INTO [Producer] ([fldProducerCode], " & _
                "[fldProducerName], " & _
                "[fldProducerAddress], " & _
                "[fldProducerCity], " & _
                "[fldProducerState], " & _
                "[fldProducerTel], " & _
                "[fldProducerFax], " & _
                "[fldPRoducerEmail], " & _
                "[fldProducerWeb], " & _
                "[fldProducerContact1], " & _
                "[fldProducerContact2], " & _
                "[fldProducerActive], " & _
                "[fldProducerABN], " & _
                "[fldProducerAttacheCode], " & _
                "[fldProducerMSALicenseNumber], " & _
                "[fldProducerPostcode], " & _
                "[fldProducerPICCode], " & _
                "[fldProducerTaxExempt], " & _
                "[fldProducerFile], " & _
                "[fldProducerLevyBioExempt]) VALUES (@fldProducerCode, " & _
                "@fldProducerName, " & _
                "@fldProducerAddress, " & _
                "@fldProducerCity, " & _
                "@fldProducerState, " & _
                "@fldProducerTel, " & _
                "@fldProducerFax, " & _
                "@fldPRoducerEmail, " & _
                "@fldProducerWeb, " & _
                "@fldProducerContact1, " & _
                "@fldProducerContact2, " & _
                "@fldProducerActive, " & _
                "@fldProducerABN, " & _
                "@fldProducerAttacheCode, " & _
                "@fldProducerMSALicenseNumber, " & _
                "@fldProducerPostcode, " & _
                "@fldProducerPICCode, " & _
                "@fldProducerTaxExempt, " & _
                "@fldProducerFile, " & _
                "@fldProducerLevyBioExempt)"

            ' The Using disposes the connection even when an exception leaves the block, so no
            ' connection is left open after a failure.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Both the insert and the identity query run on this one open connection.
                ' @@Identity is scoped to the session, so the identity must be read here before
                ' the connection is closed.
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' CommandTimeout is in seconds. A command still running after 30 seconds
                    ' raises a SqlException, which the outer Catch wraps.
                    sqlCommand.CommandTimeout = 30

                    ' A Nothing code is sent as SQL NULL through DBNull.Value, so a producer can
                    ' be stored without a code.
                    If strfldProducerCode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = strfldProducerCode
                    End If

                    ' These ten strings are bound without the Nothing-to-DBNull check used for the
                    ' code and the optional fields. SqlClient treats a parameter whose Value is
                    ' Nothing as not supplied, and the server then rejects the statement for the
                    ' missing parameter. Callers must therefore pass a string here, and an empty
                    ' string is accepted.
                    sqlCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = strfldProducerName
                    sqlCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = strfldProducerAddress
                    sqlCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = strfldProducerCity
                    sqlCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = strfldProducerState
                    sqlCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = strfldProducerTel
                    sqlCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = strfldProducerFax
                    ' The parameter name must match the placeholder in strSQL, including the
                    ' capital R in PRoducer, or the statement finds no value for it.
                    sqlCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = strfldPRoducerEmail
                    sqlCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = strfldProducerWeb
                    sqlCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = strfldProducerContact1
                    sqlCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = strfldProducerContact2
                    ' The active flag is a plain Boolean, so it always has a value and needs no
                    ' null branch.
                    sqlCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive

                    ' The optional fields from ABN to PICCode follow the same rule as the code:
                    ' Nothing becomes NULL, and any other string, including an empty one, is
                    ' stored as given.
                    If strfldProducerABN Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = strfldProducerABN
                    End If

                    ' Same Nothing-to-NULL mapping as the ABN, for the attache code.
                    If strfldProducerAttacheCode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = strfldProducerAttacheCode
                    End If

                    ' Same mapping for the licence number, so a producer without one gets NULL
                    ' instead of an empty string.
                    If strfldProducerMSALicenseNumber Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = strfldProducerMSALicenseNumber
                    End If

                    ' Same mapping for the postcode.
                    If strfldProducerPostcode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = strfldProducerPostcode
                    End If

                    ' Same mapping for the PIC code.
                    If strfldProducerPICCode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = strfldProducerPICCode
                    End If

                    ' A Nullable(Of Boolean) with no value is stored as NULL. That makes three
                    ' states possible: True, False or unknown.
                    If blnfldProducerTaxExempt.HasValue = False Then
                        sqlCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        ' When HasValue is True, the boxed Boolean goes to the Bit parameter. For
                        ' example, True is stored as 1 and False as 0.
                        sqlCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = blnfldProducerTaxExempt
                    End If

                    ' Same Nothing-to-NULL mapping as the other optional strings, for the file
                    ' field.
                    If strfldProducerFile Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = strfldProducerFile
                    End If

                    ' Same three-state handling as the tax-exempt flag: no value becomes NULL,
                    ' otherwise 1 or 0.
                    If blnfldProducerLevyBioExempt.HasValue = False Then
                        sqlCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = blnfldProducerLevyBioExempt
                    End If


                    ' The count of affected rows is not checked. Any server error surfaces as an
                    ' exception and skips the identity query.
                    sqlCommand.ExecuteNonQuery()

                End Using

                'Return AutoKey
                Using sqlCommandGetIdentity As New SqlCommand("SELECT @@Identity", sqlConnection)
                    ' Gets its own 30-second timeout, because the timeout belongs to each command
                    ' and is not shared with the insert command.
                    sqlCommandGetIdentity.CommandTimeout = 30
                    ' @@Identity gives the last identity value created in this session as a
                    ' numeric, which ExecuteScalar returns as a Decimal. CType narrows it to Long.
                    ' For example, a Decimal of 1042 becomes the Long 1042.
                    lngReturnValue = CType(sqlCommandGetIdentity.ExecuteScalar, Long)
                End Using

                ' Closes the connection once both commands are done. The enclosing Using would
                ' dispose it anyway.
                sqlConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged before the general Catch can wrap it. The
            ' runtime raises it again at the end of the Catch anyway, and wrapping it would hide
            ' its type from callers.
            Throw
        Catch ex As Exception
            ' The message names the method and the table and appends the original message. ex is
            ' kept as InnerException so the SqlException details stay available.
            Throw New System.ApplicationException("clsDbProducer.Insert: Error inserting record to table ""Producer"": " & ex.Message, ex)
        End Try

        ' Reached only when no exception occurred, so the value is the identity read at the
        ' identity query, never the initial 0.
        Return lngReturnValue
    End Function

    ''' <summary>
    ''' Overload with the same parameters as the Insert function, plus an explicit fldProducerID. It
    ''' has no return value because the caller already chose the key. Null handling is the same as
    ''' in the function: the code and the optional fields map Nothing to NULL, while the ten contact
    ''' and address strings must not be Nothing.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldProducerID As Long, ByVal strfldProducerCode As String, ByVal strfldProducerName As String, ByVal strfldProducerAddress As String, ByVal strfldProducerCity As String, ByVal strfldProducerState As String, ByVal strfldProducerTel As String, ByVal strfldProducerFax As String, ByVal strfldPRoducerEmail As String, ByVal strfldProducerWeb As String, ByVal strfldProducerContact1 As String, ByVal strfldProducerContact2 As String, ByVal blnfldProducerActive As Boolean, ByVal strfldProducerABN As String, ByVal strfldProducerAttacheCode As String, ByVal strfldProducerMSALicenseNumber As String, ByVal strfldProducerPostcode As String, ByVal strfldProducerPICCode As String, ByVal blnfldProducerTaxExempt As Nullable(Of Boolean), ByVal strfldProducerFile As String, ByVal blnfldProducerLevyBioExempt As Nullable(Of Boolean))

        ' One Try around the connection and the command, with the same handlers as the function
        ' above.
        Try

            ' IDENTITY_INSERT ON lets this batch write an explicit value into the identity column.
            ' OFF at the end returns the table to server-generated keys for later statements on
            ' this session. All three statements travel as one batch, so the switch and the insert
            ' share one session.
            Const strSQL As String = "SET IDENTITY_INSERT [Producer] ON; INSERT INTO [Producer] ([fldProducerID], " & _
                "[fldProducerCode], " & _
                "[fldProducerName], " & _
                "[fldProducerAddress], " & _
                "[fldProducerCity], " & _
                "[fldProducerState], " & _
                "[fldProducerTel], " & _
                "[fldProducerFax], " & _
                "[fldPRoducerEmail], " & _
                "[fldProducerWeb], " & _
                "[fldProducerContact1], " & _
                "[fldProducerContact2], " & _
                "[fldProducerActive], " & _
                "[fldProducerABN], " & _
                "[fldProducerAttacheCode], " & _
                "[fldProducerMSALicenseNumber], " & _
                "[fldProducerPostcode], " & _
                "[fldProducerPICCode], " & _
                "[fldProducerTaxExempt], " & _
                "[fldProducerFile], " & _
                "[fldProducerLevyBioExempt]) VALUES (@fldProducerID, " & _
                "@fldProducerCode, " & _
                "@fldProducerName, " & _
                "@fldProducerAddress, " & _
                "@fldProducerCity, " & _
                "@fldProducerState, " & _
                "@fldProducerTel, " & _
                "@fldProducerFax, " & _
                "@fldPRoducerEmail, " & _
                "@fldProducerWeb, " & _
                "@fldProducerContact1, " & _
                "@fldProducerContact2, " & _
                "@fldProducerActive, " & _
                "@fldProducerABN, " & _
                "@fldProducerAttacheCode, " & _
                "@fldProducerMSALicenseNumber, " & _
                "@fldProducerPostcode, " & _
                "@fldProducerPICCode, " & _
                "@fldProducerTaxExempt, " & _
                "@fldProducerFile, " & _
                "@fldProducerLevyBioExempt); SET IDENTITY_INSERT [Producer] OFF"

            ' A fresh connection per call. The Using disposes it on both success and failure.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Opened before the command executes, because SqlCommand needs an open connection.
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' Timeout in seconds for the whole batch, including both IDENTITY_INSERT
                    ' switches.
                    sqlCommand.CommandTimeout = 30

                    ' Bound as BigInt, the same type that FieldTypefldProducerID declares for the
                    ' key column.
                    sqlCommand.Parameters.Add("@fldProducerID", SqlDbType.BigInt).Value = lngfldProducerID

                    ' Nothing becomes NULL, as in the function overload.
                    If strfldProducerCode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = strfldProducerCode
                    End If

                    ' Bound without a null check, so each of these ten values must be a string and
                    ' not Nothing.
                    sqlCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = strfldProducerName
                    sqlCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = strfldProducerAddress
                    sqlCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = strfldProducerCity
                    sqlCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = strfldProducerState
                    sqlCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = strfldProducerTel
                    sqlCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = strfldProducerFax
                    sqlCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = strfldPRoducerEmail
                    sqlCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = strfldProducerWeb
                    sqlCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = strfldProducerContact1
                    sqlCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = strfldProducerContact2
                    ' Non-nullable Boolean, stored as 1 or 0.
                    sqlCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = blnfldProducerActive

                    ' The optional strings below map Nothing to NULL, exactly as in the function
                    ' overload.
                    If strfldProducerABN Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = strfldProducerABN
                    End If

                    If strfldProducerAttacheCode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = strfldProducerAttacheCode
                    End If

                    If strfldProducerMSALicenseNumber Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = strfldProducerMSALicenseNumber
                    End If

                    If strfldProducerPostcode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = strfldProducerPostcode
                    End If

                    If strfldProducerPICCode Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = strfldProducerPICCode
                    End If

                    ' An empty Nullable becomes NULL. Otherwise the Boolean is stored as a Bit.
                    If blnfldProducerTaxExempt.HasValue = False Then
                        sqlCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = blnfldProducerTaxExempt
                    End If

                    If strfldProducerFile Is Nothing Then
                        sqlCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = strfldProducerFile
                    End If

                    ' The same three-state rule for the levy flag.
                    If blnfldProducerLevyBioExempt.HasValue = False Then
                        sqlCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = DBNull.Value
                    Else
                        sqlCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = blnfldProducerLevyBioExempt
                    End If


                    ' Runs the whole batch. No identity query follows, because the key was
                    ' supplied by the caller.
                    sqlCommand.ExecuteNonQuery()

                End Using

                ' Explicit close before the Using disposes the connection.
                sqlConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Same rethrow-unchanged rule for thread aborts as in the function overload.
            Throw
        Catch ex As Exception
            ' The same wrapper message as the function overload, so both Insert overloads report
            ' errors the same way.
            Throw New System.ApplicationException("clsDbProducer.Insert: Error inserting record to table ""Producer"": " & ex.Message, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Inserts the values held in drRow and stores the server-generated key back into drRow under
    ''' FieldNamefldProducerID. The caller's row object therefore carries its new key after the
    ''' call, with nothing returned.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDrProducer)

        Try

            ' The same statement as the function overload: the key column is omitted so the
            ' identity is generated.
            Const strSQL As String = "INSERT INTO [Producer] ([fldProducerCode], " & _
                "[fldProducerName], " & _
                "[fldProducerAddress], " & _
                "[fldProducerCity], " & _
                "[fldProducerState], " & _
                "[fldProducerTel], " & _
                "[fldProducerFax], " & _
                "[fldPRoducerEmail], " & _
                "[fldProducerWeb], " & _
                "[fldProducerContact1], " & _
                "[fldProducerContact2], " & _
                "[fldProducerActive], " & _
                "[fldProducerABN], " & _
                "[fldProducerAttacheCode], " & _
                "[fldProducerMSALicenseNumber], " & _
                "[fldProducerPostcode], " & _
                "[fldProducerPICCode], " & _
                "[fldProducerTaxExempt], " & _
                "[fldProducerFile], " & _
                "[fldProducerLevyBioExempt]) VALUES (@fldProducerCode, " & _
                "@fldProducerName, " & _
                "@fldProducerAddress, " & _
                "@fldProducerCity, " & _
                "@fldProducerState, " & _
                "@fldProducerTel, " & _
                "@fldProducerFax, " & _
                "@fldPRoducerEmail, " & _
                "@fldProducerWeb, " & _
                "@fldProducerContact1, " & _
                "@fldProducerContact2, " & _
                "@fldProducerActive, " & _
                "@fldProducerABN, " & _
                "@fldProducerAttacheCode, " & _
                "@fldProducerMSALicenseNumber, " & _
                "@fldProducerPostcode, " & _
                "@fldProducerPICCode, " & _
                "@fldProducerTaxExempt, " & _
                "@fldProducerFile, " & _
                "@fldProducerLevyBioExempt)"

            ' One connection per call, shared by the insert and the identity query.
            Using sqlConnection As New SqlConnection(Connection.PcsConnectionString)

                ' Opened here so that both commands below run in the same session.
                sqlConnection.Open()

                Using sqlCommand As New SqlCommand(strSQL, sqlConnection)
                    ' Timeout of 30 seconds for the insert.
                    sqlCommand.CommandTimeout = 30

                    ' Each value is read from the row through the field-name constant and bound as
                    ' it comes. No Nothing-to-DBNull mapping is done here, so the row must already
                    ' hold whatever value the column should receive.
                    sqlCommand.Parameters.Add("@fldProducerCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCode)
                    sqlCommand.Parameters.Add("@fldProducerName", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerName)
                    sqlCommand.Parameters.Add("@fldProducerAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAddress)
                    sqlCommand.Parameters.Add("@fldProducerCity", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerCity)
                    sqlCommand.Parameters.Add("@fldProducerState", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerState)
                    sqlCommand.Parameters.Add("@fldProducerTel", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerTel)
                    sqlCommand.Parameters.Add("@fldProducerFax", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFax)
                    sqlCommand.Parameters.Add("@fldPRoducerEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldPRoducerEmail)
                    sqlCommand.Parameters.Add("@fldProducerWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerWeb)
                    sqlCommand.Parameters.Add("@fldProducerContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact1)
                    sqlCommand.Parameters.Add("@fldProducerContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerContact2)
                    ' The Bit parameters take the row's values directly, with no Boolean
                    ' conversion made in this method.
                    sqlCommand.Parameters.Add("@fldProducerActive", SqlDbType.Bit).Value = drRow(FieldNamefldProducerActive)
                    sqlCommand.Parameters.Add("@fldProducerABN", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerABN)
                    sqlCommand.Parameters.Add("@fldProducerAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerAttacheCode)
                    sqlCommand.Parameters.Add("@fldProducerMSALicenseNumber", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerMSALicenseNumber)
                    sqlCommand.Parameters.Add("@fldProducerPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPostcode)
                    sqlCommand.Parameters.Add("@fldProducerPICCode", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerPICCode)
                    ' Tax-exempt and levy flags are passed as the row holds them, so a null in the
                    ' row reaches the column only if the row stores it as DBNull.
                    sqlCommand.Parameters.Add("@fldProducerTaxExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerTaxExempt)
                    sqlCommand.Parameters.Add("@fldProducerFile", SqlDbType.VarChar).Value = drRow(FieldNamefldProducerFile)
                    sqlCommand.Parameters.Add("@fldProducerLevyBioExempt", SqlDbType.Bit).Value = drRow(FieldNamefldProducerLevyBioExempt)

                    ' The affected-row count is ignored. Errors arrive as exceptions.
                    sqlCommand.ExecuteNonQuery()

                End Using

                'Return AutoKey
                Using sqlCommandGetIdentity As New SqlCommand("SELECT @@Identity", sqlConnection)
                    ' A separate 30-second timeout, because each command has its own timeout.
                    sqlCommandGetIdentity.CommandTimeout = 30
                    ' The identity comes back as the Decimal that ExecuteScalar returns for
                    ' @@Identity and is assigned through the row's indexer. Any conversion to the
                    ' key column's type is left to the row.
                    drRow(FieldNamefldProducerID) = sqlCommandGetIdentity.ExecuteScalar
                End Using

                ' Closed after the key has been written into the row.
                sqlConnection.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in both Insert overloads.
            Throw
        Catch ex As Exception
            ' The message names InsertAutoKeys so that failures from this path can be told apart
            ' from the Insert overloads. The original exception is kept as the inner one.
            Throw New System.ApplicationException("clsDbProducer.InsertAutoKeys: Error inserting record to table ""Producer"": " & ex.Message, ex)
        End Try

    End Sub

End Class
