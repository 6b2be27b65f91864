' Inserts single rows into the Agent table of a SQL Server database. The overloads differ in two
' ways: whether the ID comes from the identity column or from the caller, and whether the routine
' opens its own connection from Connection.PcsConnectionString or uses an open connection passed
' in. Values arrive either as separate arguments or from a clsDrAgent row, which is looked up
' through the column-name constants at the top. Generated IDs are read back with SELECT @@Identity
' on the same connection, right after the INSERT. Every failure except a thread abort is rethrown
' as ApplicationException, carrying the database message and the original exception.
Imports System.Data.SqlClient
Imports System.Threading

Partial Friend NotInheritable Class clsDbAgent

#Region "Field Consts"

    ''' <summary>
    ''' Column names paired with the SqlDbType each parameter is built with. The name constants are
    ''' the keys used to read and write clsDrAgent values in InsertAutoKeys and InsertManualKeys.
    ''' Renaming a column therefore means changing both the constant and every SQL text below.
    ''' </summary>
    Public Const FieldNamefldAgentID As String = "fldAgentID"
    ''' <summary>
    ''' BigInt maps to Long. This matches the lngfldAgentID arguments and the Long returned by the
    ''' auto-key Insert functions.
    ''' </summary>
    Public Const FieldTypefldAgentID As SqlDbType = SqlDbType.BigInt

    Public Const FieldNamefldAgentCode As String = "fldAgentCode"
    Public Const FieldTypefldAgentCode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentName As String = "fldAgentName"
    Public Const FieldTypefldAgentName As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentAddress As String = "fldAgentAddress"
    Public Const FieldTypefldAgentAddress As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentCity As String = "fldAgentCity"
    Public Const FieldTypefldAgentCity As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentState As String = "fldAgentState"
    Public Const FieldTypefldAgentState As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentPostcode As String = "fldAgentPostcode"
    Public Const FieldTypefldAgentPostcode As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentTel As String = "fldAgentTel"
    Public Const FieldTypefldAgentTel As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentFax As String = "fldAgentFax"
    Public Const FieldTypefldAgentFax As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentEmail As String = "fldAgentEmail"
    Public Const FieldTypefldAgentEmail As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentWeb As String = "fldAgentWeb"
    Public Const FieldTypefldAgentWeb As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentABN As String = "fldAgentABN"
    Public Const FieldTypefldAgentABN As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentContact1 As String = "fldAgentContact1"
    Public Const FieldTypefldAgentContact1 As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldAgentContact2 As String = "fldAgentContact2"
    Public Const FieldTypefldAgentContact2 As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Bit carries the Boolean active flag: True is stored as 1 and False as 0.
    ''' </summary>
    Public Const FieldNamefldAgentActive As String = "fldAgentActive"
    Public Const FieldTypefldAgentActive As SqlDbType = SqlDbType.Bit

    ''' <summary>
    ''' The attache code is the one column whose Nothing argument the argument-based overloads turn
    ''' into SQL NULL.
    ''' </summary>
    Public Const FieldNamefldAgentAttacheCode As String = "fldAgentAttacheCode"
    Public Const FieldTypefldAgentAttacheCode As SqlDbType = SqlDbType.VarChar

#End Region

    ''' <summary>
    ''' Insert full row sql command with "Auto Increment" field
    ''' </summary>
    Friend Shared Function Insert( _
        ByVal strfldAgentCode As String, _
        ByVal strfldAgentName As String, _
        ByVal strfldAgentAddress As String, _
        ByVal strfldAgentCity As String, _
        ByVal strfldAgentState As String, _
        ByVal strfldAgentPostcode As String, _
        ByVal strfldAgentTel As String, _
        ByVal strfldAgentFax As String, _
        ByVal strfldAgentEmail As String, _
        ByVal strfldAgentWeb As String, _
        ByVal strfldAgentABN As String, _
        ByVal strfldAgentContact1 As String, _
        ByVal strfldAgentContact2 As String, _
        ByVal blnfldAgentActive As Boolean, _
        ByVal strfldAgentAttacheCode As String _
    ) As Long

        ' Opens its own connection, inserts every column except fldAgentID and returns the
        ' identity value the database assigned. Each string argument other than the attache code
        ' goes to its parameter as given. A Nothing there leaves the parameter without a value, so
        ' SqlClient does not send it and the INSERT fails, surfacing as ApplicationException.
        Try
            '' If SQL schema has been changed, then please regenerate this Insert() function
            Dim strSQL As String = "INSERT INTO [Agent] ([fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) VALUES (@fldAgentCode, @fldAgentName, @fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, @fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, @fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"

            ' The Using block disposes the connection, and so closes it, on both the normal path
            ' and the exception path.
            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    ' 30 seconds is also the SqlCommand default, so this only makes the limit
                    ' explicit. A slower insert raises a SqlException, which the catch below
                    ' wraps.
                    scCommand.CommandTimeout = 30 ' Seconds

                    scCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = strfldAgentCode
                    scCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = strfldAgentName
                    scCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = strfldAgentAddress
                    scCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = strfldAgentCity
                    scCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = strfldAgentState
                    scCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = strfldAgentPostcode
                    scCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = strfldAgentTel
                    scCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = strfldAgentFax
                    scCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = strfldAgentEmail
                    scCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = strfldAgentWeb
                    scCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = strfldAgentABN
                    scCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = strfldAgentContact1
                    scCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = strfldAgentContact2
                    scCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = blnfldAgentActive
                    ' Nothing is replaced by DBNull.Value because a parameter whose Value is
                    ' Nothing is not sent at all, while DBNull makes SQL Server store NULL. An
                    ' empty string is not Nothing and is stored as an empty varchar.
                    If (strfldAgentAttacheCode Is Nothing) Then
                        scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = strfldAgentAttacheCode
                    End If

                    ' The affected-row count is ignored; success is shown only by the absence of
                    ' an exception.
                    scCommand.ExecuteNonQuery()
                End Using

                ' Must run on the same open connection after the INSERT, because @@Identity
                ' reports the last identity value generated in this session; a new connection
                ' would not see it. It is not limited to the current scope, so an identity
                ' generated by a trigger fired by this INSERT would be the value returned.
                Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scIdCommand.CommandTimeout = 30
                    ' @@Identity comes back as a numeric value boxed as Decimal, which CType
                    ' narrows to Long. For example, a new row numbered 42 returns 42D and the
                    ' function yields 42L. Assigning to the function name sets the return value
                    ' without leaving the method.
                    Insert = CType(scIdCommand.ExecuteScalar(), Long)
                End Using

                ' Closes the connection on the success path; if anything above throws, the Using
                ' disposal closes it instead.
                scConnection.Close()
            End Using

        Catch exp As ThreadAbortException
            ' A ThreadAbortException is rethrown with its own type, so the general handler below
            ' does not turn an abort into an ApplicationException.
            Throw
        Catch exp As Exception
            ' Wraps any other error, such as a failed Open, a timeout or a constraint violation.
            ' The database message stays in the text and the original exception becomes
            ' InnerException, for callers that need the SqlException details.
            Throw New ApplicationException("clsDbAgent.Insert: Error inserting record to table ""Agent"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Insert full row sql command with manual added keys
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal lngfldAgentID As Long, _
        ByVal strfldAgentCode As String, _
        ByVal strfldAgentName As String, _
        ByVal strfldAgentAddress As String, _
        ByVal strfldAgentCity As String, _
        ByVal strfldAgentState As String, _
        ByVal strfldAgentPostcode As String, _
        ByVal strfldAgentTel As String, _
        ByVal strfldAgentFax As String, _
        ByVal strfldAgentEmail As String, _
        ByVal strfldAgentWeb As String, _
        ByVal strfldAgentABN As String, _
        ByVal strfldAgentContact1 As String, _
        ByVal strfldAgentContact2 As String, _
        ByVal blnfldAgentActive As Boolean, _
        ByVal strfldAgentAttacheCode As String _
    )

        ' Same flow as the auto-key version, except that the caller supplies fldAgentID and
        ' nothing is read back, so this Sub returns no ID.
        Try
            '' If SQL schema has been changed, then please regenerate this Insert() function
            Dim strSQL As String = "SET IDENTITY_INSERT [Agent] ON; INSERT INTO [Agent] ([fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) VALUES (@fldAgentID, @fldAgentCode, @fldAgentName, @fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, @fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, @fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode); SET IDENTITY_INSERT [Agent] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30 ' Seconds

                    ' BigInt matches FieldTypefldAgentID, and the Long is sent unchanged as the
                    ' row's key.
                    scCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                    scCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = strfldAgentCode
                    scCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = strfldAgentName
                    scCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = strfldAgentAddress
                    scCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = strfldAgentCity
                    scCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = strfldAgentState
                    scCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = strfldAgentPostcode
                    scCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = strfldAgentTel
                    scCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = strfldAgentFax
                    scCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = strfldAgentEmail
                    scCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = strfldAgentWeb
                    scCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = strfldAgentABN
                    scCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = strfldAgentContact1
                    scCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = strfldAgentContact2
                    scCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = blnfldAgentActive
                    ' Only the attache code gets this Nothing-to-DBNull mapping; the other strings
                    ' follow the rule described for the auto-key Insert.
                    If (strfldAgentAttacheCode Is Nothing) Then
                        scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = strfldAgentAttacheCode
                    End If

                    ' A failure anywhere in the batch surfaces here as a SqlException and is
                    ' wrapped by the catch below.
                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAgent.Insert: Error inserting record to table ""Agent"": " + exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Insert sql command with "Auto Increment" field. drRow should be type of clsDrAgent.
    ''' </summary>
    Friend Overloads Shared Sub InsertAutoKeys(ByVal drRow As clsDrAgent)

        Dim strSQL As String

        ' Takes every value from the clsDrAgent row by column name instead of from arguments. The
        ' generated ID is written back into the row's fldAgentID column rather than returned.
        Try
            '' If SQL schema has been changed, then please regenerate this Insert() function
            strSQL = "INSERT INTO [Agent] ([fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) VALUES (@fldAgentCode, @fldAgentName, @fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, @fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, @fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30 ' Seconds

                    ' Row values are passed as they are, with no Nothing check. A DBNull held in
                    ' the row goes through as SQL NULL for any column, not only the attache code.
                    ' A value that cannot be converted to its VarChar or Bit parameter fails when
                    ' ExecuteNonQuery runs.
                    scCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCode)
                    scCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentName)
                    scCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAddress)
                    scCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCity)
                    scCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentState)
                    scCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentPostcode)
                    scCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentTel)
                    scCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentFax)
                    scCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentEmail)
                    scCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentWeb)
                    scCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentABN)
                    scCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact1)
                    scCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact2)
                    ' The row's active value must convert to Bit, for example a Boolean or 0 or 1.
                    scCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = drRow(FieldNamefldAgentActive)
                    scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAttacheCode)

                    ' Up to this point the row has only been read. It is written only after the
                    ' insert and the identity query succeed, so a failed call leaves its ID column
                    ' untouched.
                    scCommand.ExecuteNonQuery()
                End Using

                Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                    scIdCommand.CommandTimeout = 30
                    ' The Decimal from @@Identity is stored without CType, so the row's indexer
                    ' receives it as an object. For a row numbered 42, the ID column is set from
                    ' 42D.
                    drRow(FieldNamefldAgentID) = scIdCommand.ExecuteScalar()
                End Using

                scConnection.Close()
            End Using

        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAgent.InsertAutoKeys: Error inserting record to table ""Agent"": " + exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Insert sql command with manual added keys. drRow should be type of clsDrAgent.
    ''' </summary>
    Friend Overloads Shared Sub InsertManualKeys(ByVal drRow As clsDrAgent)

        Dim strSQL As String

        ' Reads every value, including fldAgentID, from the row and inserts it under
        ' IDENTITY_INSERT. The row's own ID becomes the stored key, and nothing is read back.
        Try
            '' If SQL schema has been changed, then please regenerate this Insert() function
            strSQL = "SET IDENTITY_INSERT [Agent] ON; INSERT INTO [Agent] ([fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) VALUES (@fldAgentID, @fldAgentCode, @fldAgentName, @fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, @fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, @fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode); SET IDENTITY_INSERT [Agent] OFF"

            Using scConnection As New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30 ' Seconds

                    ' Whatever the row holds in fldAgentID is sent as BigInt. A DBNull there asks
                    ' SQL Server to store NULL in an identity column, which it rejects, and that
                    ' error comes back wrapped.
                    scCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = drRow(FieldNamefldAgentID)
                    scCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCode)
                    scCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentName)
                    scCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAddress)
                    scCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentCity)
                    scCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentState)
                    scCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentPostcode)
                    scCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentTel)
                    scCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentFax)
                    scCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentEmail)
                    scCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentWeb)
                    scCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentABN)
                    scCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact1)
                    scCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentContact2)
                    scCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = drRow(FieldNamefldAgentActive)
                    scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = drRow(FieldNamefldAgentAttacheCode)

                    scCommand.ExecuteNonQuery()
                End Using

                scConnection.Close()
            End Using

        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbAgent.Insert: Error inserting record to table ""Agent"": " + exp.Message, exp)
        End Try

    End Sub

    ''' <summary>
    ''' Insert row sql command with "Auto Increment" field
    ''' </summary>
    Friend Shared Function Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal strfldAgentCode As String, _
        ByVal strfldAgentName As String, _
        ByVal strfldAgentAddress As String, _
        ByVal strfldAgentCity As String, _
        ByVal strfldAgentState As String, _
        ByVal strfldAgentPostcode As String, _
        ByVal strfldAgentTel As String, _
        ByVal strfldAgentFax As String, _
        ByVal strfldAgentEmail As String, _
        ByVal strfldAgentWeb As String, _
        ByVal strfldAgentABN As String, _
        ByVal strfldAgentContact1 As String, _
        ByVal strfldAgentContact2 As String, _
        ByVal blnfldAgentActive As Boolean, _
        ByVal strfldAgentAttacheCode As String _
    ) As Long

        ' Runs on a connection the caller owns, which must already be open; this method neither
        ' opens nor closes it, so the caller can group several inserts on one connection. The
        ' command is given no SqlTransaction, so it cannot run while the caller has a local
        ' transaction pending on that connection.
        Try
            '' If SQL schema has been changed, then please regenerate this Insert() function
            Dim strSQL As String = "INSERT INTO [Agent] ([fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) VALUES (@fldAgentCode, @fldAgentName, @fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, @fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, @fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30 ' Seconds

                scCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = strfldAgentCode
                scCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = strfldAgentName
                scCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = strfldAgentAddress
                scCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = strfldAgentCity
                scCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = strfldAgentState
                scCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = strfldAgentPostcode
                scCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = strfldAgentTel
                scCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = strfldAgentFax
                scCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = strfldAgentEmail
                scCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = strfldAgentWeb
                scCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = strfldAgentABN
                scCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = strfldAgentContact1
                scCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = strfldAgentContact2
                scCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = blnfldAgentActive
                If (strfldAgentAttacheCode Is Nothing) Then
                    scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = strfldAgentAttacheCode
                End If

                scCommand.ExecuteNonQuery()
            End Using

            ' Reading @@Identity on the caller's connection works because it is the same session
            ' as the INSERT. Another identity-generating insert run in between would change the
            ' value, but here the two commands run back to back.
            Using scIdCommand As New SqlCommand("SELECT @@Identity", scConnection)
                scIdCommand.CommandTimeout = 30
                ' Same Decimal-to-Long conversion as the self-connecting version. There is no
                ' Close here because the connection belongs to the caller.
                Insert = CType(scIdCommand.ExecuteScalar(), Long)
            End Using

        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            ' The connection is not closed here on error; what to do with it next is left to the
            ' caller.
            Throw New ApplicationException("clsDbAgent.Insert: Error inserting record to table ""Agent"": " + exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Insert row sql command with manual added keys
    ''' </summary>
    Friend Shared Sub Insert( _
        ByVal scConnection As SqlConnection, _
        ByVal lngfldAgentID As Long, _
        ByVal strfldAgentCode As String, _
        ByVal strfldAgentName As String, _
        ByVal strfldAgentAddress As String, _
        ByVal strfldAgentCity As String, _
        ByVal strfldAgentState As String, _
        ByVal strfldAgentPostcode As String, _
        ByVal strfldAgentTel As String, _
        ByVal strfldAgentFax As String, _
        ByVal strfldAgentEmail As String, _
        ByVal strfldAgentWeb As String, _
        ByVal strfldAgentABN As String, _
        ByVal strfldAgentContact1 As String, _
        ByVal strfldAgentContact2 As String, _
        ByVal blnfldAgentActive As Boolean, _
        ByVal strfldAgentAttacheCode As String _
    )

        ' Caller-connection counterpart of the manual-key Insert: the ID is passed in, nothing is
        ' read back, and the connection is neither opened nor closed here.
        Try
            '' If SQL schema has been changed, then please regenerate this Insert() function
            Dim strSQL As String = "INSERT INTO [Agent] ([fldAgentID], [fldAgentCode], [fldAgentName], [fldAgentAddress], [fldAgentCity], [fldAgentState], [fldAgentPostcode], [fldAgentTel], [fldAgentFax], [fldAgentEmail], [fldAgentWeb], [fldAgentABN], [fldAgentContact1], [fldAgentContact2], [fldAgentActive], [fldAgentAttacheCode]) VALUES (@fldAgentID, @fldAgentCode, @fldAgentName, @fldAgentAddress, @fldAgentCity, @fldAgentState, @fldAgentPostcode, @fldAgentTel, @fldAgentFax, @fldAgentEmail, @fldAgentWeb, @fldAgentABN, @fldAgentContact1, @fldAgentContact2, @fldAgentActive, @fldAgentAttacheCode)"

            Using scCommand As New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30 ' Seconds

                scCommand.Parameters.Add("@fldAgentID", SqlDbType.BigInt).Value = lngfldAgentID
                scCommand.Parameters.Add("@fldAgentCode", SqlDbType.VarChar).Value = strfldAgentCode
                scCommand.Parameters.Add("@fldAgentName", SqlDbType.VarChar).Value = strfldAgentName
                scCommand.Parameters.Add("@fldAgentAddress", SqlDbType.VarChar).Value = strfldAgentAddress
                scCommand.Parameters.Add("@fldAgentCity", SqlDbType.VarChar).Value = strfldAgentCity
                scCommand.Parameters.Add("@fldAgentState", SqlDbType.VarChar).Value = strfldAgentState
                scCommand.Parameters.Add("@fldAgentPostcode", SqlDbType.VarChar).Value = strfldAgentPostcode
                scCommand.Parameters.Add("@fldAgentTel", SqlDbType.VarChar).Value = strfldAgentTel
                scCommand.Parameters.Add("@fldAgentFax", SqlDbType.VarChar).Value = strfldAgentFax
                scCommand.Parameters.Add("@fldAgentEmail", SqlDbType.VarChar).Value = strfldAgentEmail
                scCommand.Parameters.Add("@fldAgentWeb", SqlDbType.VarChar).Value = strfldAgentWeb
                scCommand.Parameters.Add("@fldAgentABN", SqlDbType.VarChar).Value = strfldAgentABN
                scCommand.Parameters.Add("@fldAgentContact1", SqlDbType.VarChar).Value = strfldAgentContact1
                scCommand.Parameters.Add("@fldAgentContact2", SqlDbType.VarChar).Value = strfldAgentContact2
                scCommand.Parameters.Add("@fldAgentActive", SqlDbType.Bit).Value = blnfldAgentActive
                ' Nothing maps to SQL NULL only for the attache code, exactly as in the other
                ' argument-based overloads.
                If (strfldAgentAttacheCode Is Nothing) Then
                    scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldAgentAttacheCode", SqlDbType.VarChar).Value = strfldAgentAttacheCode
                End If

                ' End Using disposes only the command; the caller's connection stays in whatever
                ' state it was in.
                scCommand.ExecuteNonQuery()
            End Using

        Catch exp As ThreadAbortException
            Throw
        Catch exp As Exception
            ' Same wrapping as the other overloads: the message names the method and the table,
            ' and InnerException keeps the SqlException.
            Throw New ApplicationException("clsDbAgent.Insert: Error inserting record to table ""Agent"": " + exp.Message, exp)
        End Try

    End Sub

End Class
