' Writes single rows into the KnockingBox table of the database named by
' Connection.PcsConnectionString. The FieldName and FieldType constants pair each column name with
' the SqlDbType that the insert methods bind it as. There are four insert paths: two take loose
' values and two take a clsDrKnockingBox row. One of each pair lets the server assign the identity
' key and reads it back with SELECT @@Identity on the same still-open connection. The other
' supplies the key itself, with IDENTITY_INSERT switched on and off inside the same batch. Each
' call opens and disposes its own connection, and every failure except a thread abort reaches the
' caller as an ApplicationException that keeps the original error as its inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKnockingBox

#Region "Constants"

#Region "Table"

    ''' <summary>
    ''' Each FieldName constant holds a KnockingBox column name exactly as it appears in the SQL
    ''' below, and the FieldType beside it holds the SqlDbType used for that column's parameter.
    ''' InsertAutoKeys and InsertManualKeys index the row by these names, so renaming a column means
    ''' changing the constant, the SQL text and the parameter name together.
    ''' </summary>
    Public Const FieldNamefldKnockingBoxID As String = "fldKnockingBoxID"
    Public Const FieldTypefldKnockingBoxID As SqlDbType = SqlDbType.BigInt

    ''' <summary>
    ''' The RFID column is the one text value the loose-value Insert overloads bind without a
    ''' Nothing check, so callers must pass a string there; an empty string is accepted and stored
    ''' as empty.
    ''' </summary>
    Public Const FieldNamefldKnockingBoxRFID As String = "fldKnockingBoxRFID"
    Public Const FieldTypefldKnockingBoxRFID As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldKnockingBoxSex As String = "fldKnockingBoxSex"
    Public Const FieldTypefldKnockingBoxSex As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Dentition is a SmallInt, which matches the Short? parameters of the Insert overloads. A
    ''' missing value is stored as NULL rather than zero.
    ''' </summary>
    Public Const FieldNamefldKnockingBoxDentition As String = "fldKnockingBoxDentition"
    Public Const FieldTypefldKnockingBoxDentition As SqlDbType = SqlDbType.SmallInt

    Public Const FieldNamefldKnockingBoxEarTag As String = "fldKnockingBoxEarTag"
    Public Const FieldTypefldKnockingBoxEarTag As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldKnockingBoxNotes As String = "fldKnockingBoxNotes"
    Public Const FieldTypefldKnockingBoxNotes As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' Processed is a Bit column. Both Insert overloads take a plain Boolean for it, so it never
    ''' goes in as NULL from those paths.
    ''' </summary>
    Public Const FieldNamefldKnockingBoxProcessed As String = "fldKnockingBoxProcessed"
    Public Const FieldTypefldKnockingBoxProcessed As SqlDbType = SqlDbType.Bit

    Public Const FieldNamefldNLISException As String = "fldNLISException"
    Public Const FieldTypefldNLISException As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldNLISTestingAction As String = "fldNLISTestingAction"
    Public Const FieldTypefldNLISTestingAction As SqlDbType = SqlDbType.VarChar

    Public Const FieldNamefldNLISTestingInstructions As String = "fldNLISTestingInstructions"
    Public Const FieldTypefldNLISTestingInstructions As SqlDbType = SqlDbType.VarChar

    ''' <summary>
    ''' DateTime maps to SQL Server's datetime type, which has a narrower range than .NET DateTime.
    ''' Out-of-range values fail at execution and surface as the wrapped ApplicationException.
    ''' </summary>
    Public Const FieldNamefldKnockingBoxDateTime As String = "fldKnockingBoxDateTime"
    Public Const FieldTypefldKnockingBoxDateTime As SqlDbType = SqlDbType.DateTime

    ''' <summary>
    ''' The Decimal parameter is bound without an explicit precision or scale, so the value is sent
    ''' as given and the column definition decides how it is stored.
    ''' </summary>
    Public Const FieldNamefldKnockingBoxLiveWgt As String = "fldKnockingBoxLiveWgt"
    Public Const FieldTypefldKnockingBoxLiveWgt As SqlDbType = SqlDbType.Decimal


    ''' <summary>
    ''' The two hook RFID columns are bound as NVarChar, unlike the other text columns, which are
    ''' VarChar. Their names lack the fld prefix, and the constant names follow them as they stand.
    ''' </summary>
    Public Const FieldNameRFIDRightHook As String = "RFIDRightHook"
    Public Const FieldTypeRFIDRightHook As SqlDbType = SqlDbType.NVarChar

    Public Const FieldNameRFIDLeftHook As String = "RFIDLeftHook"
    Public Const FieldTypeRFIDLeftHook As SqlDbType = SqlDbType.NVarChar

#End Region


#End Region


    ''' <summary>
    ''' Inserts one row and lets the server generate fldKnockingBoxID, then returns that new key as
    ''' a Long. Parameters that are Nothing, or nullable parameters with no value, are stored as
    ''' NULL, except the RFID, which must be supplied.
    ''' </summary>
    Friend Shared Function Insert(ByVal strfldKnockingBoxRFID As String, ByVal strfldKnockingBoxSex As String,
        ByVal shtfldKnockingBoxDentition As Short?, ByVal strfldKnockingBoxEarTag As String, ByVal strfldKnockingBoxNotes As String, ByVal blnfldKnockingBoxProcessed As Boolean, ByVal strfldNLISException As String, ByVal strfldNLISTestingAction As String, ByVal strfldNLISTestingInstructions As String, ByVal dtfldKnockingBoxDateTime As DateTime?, ByVal decfldKnockingBoxLiveWgt As Decimal?, ByVal strRFIDRightHook As String, ByVal strRFIDLeftHook As String) As Long


        Try
            ' The column list leaves out fldKnockingBoxID so that the identity column fills
            ' itself. The parameter names here must match the Parameters.Add names below one for
            ' one, or execution fails with an undeclared-variable or missing-parameter error.
            Dim sSQL As String =
                "INSERT INTO [KnockingBox] " &
                "([fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]) " &
                "VALUES (@fldKnockingBoxRFID, @fldKnockingBoxSex, @fldKnockingBoxDentition, @fldKnockingBoxEarTag, @fldKnockingBoxNotes, @fldKnockingBoxProcessed, @fldNLISException, @fldNLISTestingAction, @fldNLISTestingInstructions, @fldKnockingBoxDateTime, @fldKnockingBoxLiveWgt, @RFIDRightHook, @RFIDLeftHook)"
            ' Both the insert and the identity query must run on this one connection, because
            ' @@Identity is scoped to the session that produced the value.
            Using SQLCn As New SqlConnection(Connection.PcsConnectionString)

                SQLCn.Open()

                Using SQLCm As New SqlCommand(sSQL, SQLCn)
                    ' Every command in this class uses a 30-second timeout. A slow insert past
                    ' that limit raises a SqlException, which the Catch below wraps.
                    SQLCm.CommandTimeout = 30

                    ' Bound directly with no DBNull substitution. An SqlParameter whose Value is
                    ' Nothing is not sent at all, so a Nothing RFID makes the statement fail
                    ' instead of storing NULL.
                    SQLCm.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = strfldKnockingBoxRFID

                    ' Nothing is swapped for DBNull.Value because ADO.NET sends DBNull as SQL NULL
                    ' but omits a parameter whose value is Nothing. The same pattern repeats for
                    ' every optional text column below.
                    If strfldKnockingBoxSex Is Nothing Then
                        SQLCm.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = strfldKnockingBoxSex
                    End If

                    ' Nullable value types are tested with HasValue. When a value is present, the
                    ' boxed Short is bound, so a Dentition of 4 is stored as 4 and an empty Short?
                    ' is stored as NULL.
                    If Not shtfldKnockingBoxDentition.HasValue Then
                        SQLCm.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = shtfldKnockingBoxDentition
                    End If

                    If strfldKnockingBoxEarTag Is Nothing Then
                        SQLCm.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = strfldKnockingBoxEarTag
                    End If

                    If strfldKnockingBoxNotes Is Nothing Then
                        SQLCm.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = strfldKnockingBoxNotes
                    End If

                    ' The Boolean is bound as a Bit, so True is stored as 1 and False as 0, with
                    ' no NULL case.
                    SQLCm.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = blnfldKnockingBoxProcessed

                    If strfldNLISException Is Nothing Then
                        SQLCm.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = strfldNLISException
                    End If

                    If strfldNLISTestingAction Is Nothing Then
                        SQLCm.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                    End If

                    If strfldNLISTestingInstructions Is Nothing Then
                        SQLCm.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
                    End If

                    ' An empty DateTime? becomes NULL. Any supplied value is passed through
                    ' unchanged, time part included.
                    If Not dtfldKnockingBoxDateTime.HasValue Then
                        SQLCm.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = dtfldKnockingBoxDateTime
                    End If

                    ' The live weight follows the same nullable rule, so an empty Decimal? is
                    ' stored as NULL rather than as 0.
                    If Not decfldKnockingBoxLiveWgt.HasValue Then
                        SQLCm.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = decfldKnockingBoxLiveWgt
                    End If

                    ' The hook RFIDs use the same Nothing-to-DBNull rule as the other text
                    ' columns, but they are bound as NVarChar to match their constants.
                    If strRFIDRightHook Is Nothing Then
                        SQLCm.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = strRFIDRightHook
                    End If

                    If strRFIDLeftHook Is Nothing Then
                        SQLCm.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = strRFIDLeftHook
                    End If

                    ' The row count returned by ExecuteNonQuery is ignored. A constraint violation
                    ' or type error raises a SqlException here, and the identity query never runs.
                    SQLCm.ExecuteNonQuery()

                End Using
                ' A second command on the same connection fetches @@Identity, which is the last
                ' identity value generated in this session. Running it on a new connection would
                ' give NULL, and CLng would then fail on DBNull.
                Using SQLCm As New SqlCommand("SELECT @@Identity", SQLCn)
                    SQLCm.CommandTimeout = 30
                    ' ExecuteScalar returns the identity as a boxed Decimal, which CLng narrows to
                    ' Long. For example, if the server assigned 1042, the function returns 1042L.
                    ' Assigning to the function name sets the return value that the caller
                    ' receives after the Using blocks end.
                    Insert = CLng(SQLCm.ExecuteScalar)
                End Using
                ' Closing explicitly releases the connection back to the pool at once. The
                ' enclosing Using would also dispose it on any exit path.
                SQLCn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A ThreadAbortException is rethrown as it is, so an aborting thread sees the abort
            ' and not an ApplicationException wrapper.
            Throw

        Catch ex As Exception
            ' Any other failure, from opening the connection through to reading the identity, is
            ' wrapped with the method and table name. The original exception is kept as
            ' InnerException for diagnosis.
            Throw New ApplicationException("clsDbKnockingBox.Insert: Error inserting record to table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' An overload of Insert, told apart by the leading Long key, that writes a row with a
    ''' caller-chosen fldKnockingBoxID and returns nothing, since the caller already knows the key.
    ''' The other columns follow the same null rules as the auto-key Insert.
    ''' </summary>
    Friend Shared Sub Insert(ByVal lngfldKnockingBoxID As Long, ByVal strfldKnockingBoxRFID As String, ByVal strfldKnockingBoxSex As String,
        ByVal shtfldKnockingBoxDentition As Short?, ByVal strfldKnockingBoxEarTag As String, ByVal strfldKnockingBoxNotes As String, ByVal blnfldKnockingBoxProcessed As Boolean, ByVal strfldNLISException As String, ByVal strfldNLISTestingAction As String, ByVal strfldNLISTestingInstructions As String, ByVal dtfldKnockingBoxDateTime As DateTime?, ByVal decfldKnockingBoxLiveWgt As Decimal?, ByVal strRFIDRightHook As String, ByVal strRFIDLeftHook As String)

        Try
            ' IDENTITY_INSERT must be ON for an explicit value to go into an identity column, and
            ' SQL Server allows it on for only one table per session. Both switches therefore sit
            ' in the same batch as the insert, so the setting is off again before the connection
            ' returns to the pool. The login needs rights to change the table's identity setting.
            Dim sSQL As String =
                "SET IDENTITY_INSERT [KnockingBox] ON; INSERT INTO [KnockingBox] " &
                "([fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]) " &
                "VALUES (@fldKnockingBoxID, @fldKnockingBoxRFID, @fldKnockingBoxSex, @fldKnockingBoxDentition, @fldKnockingBoxEarTag, @fldKnockingBoxNotes, @fldKnockingBoxProcessed, @fldNLISException, @fldNLISTestingAction, @fldNLISTestingInstructions, @fldKnockingBoxDateTime, @fldKnockingBoxLiveWgt, @RFIDRightHook, @RFIDLeftHook); SET IDENTITY_INSERT [KnockingBox] OFF"
            ' Only one command runs here, so no identity read-back follows. The explicit key is
            ' the one the caller passed.
            Using SQLCn As New SqlConnection(Connection.PcsConnectionString)

                SQLCn.Open()

                Using SQLCm As New SqlCommand(sSQL, SQLCn)
                    SQLCm.CommandTimeout = 30

                    ' The explicit key is bound as BigInt, matching FieldTypefldKnockingBoxID. It
                    ' is never null-checked because a Long always has a value.
                    SQLCm.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = lngfldKnockingBoxID

                    ' As in the auto-key overload, the RFID is bound without a Nothing check and
                    ' must be supplied.
                    SQLCm.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = strfldKnockingBoxRFID

                    If strfldKnockingBoxSex Is Nothing Then
                        SQLCm.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = strfldKnockingBoxSex
                    End If

                    If Not shtfldKnockingBoxDentition.HasValue Then
                        SQLCm.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = shtfldKnockingBoxDentition
                    End If

                    If strfldKnockingBoxEarTag Is Nothing Then
                        SQLCm.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = strfldKnockingBoxEarTag
                    End If

                    If strfldKnockingBoxNotes Is Nothing Then
                        SQLCm.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = strfldKnockingBoxNotes
                    End If

                    ' Processed is again a non-nullable Boolean, stored as 1 or 0.
                    SQLCm.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = blnfldKnockingBoxProcessed

                    If strfldNLISException Is Nothing Then
                        SQLCm.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = strfldNLISException
                    End If

                    If strfldNLISTestingAction Is Nothing Then
                        SQLCm.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                    End If

                    If strfldNLISTestingInstructions Is Nothing Then
                        SQLCm.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
                    End If

                    If Not dtfldKnockingBoxDateTime.HasValue Then
                        SQLCm.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = dtfldKnockingBoxDateTime
                    End If

                    If Not decfldKnockingBoxLiveWgt.HasValue Then
                        SQLCm.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = decfldKnockingBoxLiveWgt
                    End If

                    If strRFIDRightHook Is Nothing Then
                        SQLCm.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = strRFIDRightHook
                    End If

                    If strRFIDLeftHook Is Nothing Then
                        SQLCm.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        SQLCm.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = strRFIDLeftHook
                    End If

                    ' The batch runs as one call: the identity switch, the insert, then the
                    ' identity switch back off. An error raised by the server here comes back as a
                    ' SqlException and is wrapped below.
                    SQLCm.ExecuteNonQuery()

                End Using

                ' Nothing is read back after the insert. The connection is closed as soon as the
                ' batch completes.
                SQLCn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, just as in the other insert methods.
            Throw

        Catch ex As Exception
            ' This overload uses the same message text as the key-returning Insert, so the two are
            ' told apart only by the stack trace in the inner exception.
            Throw New ApplicationException("clsDbKnockingBox.Insert: Error inserting record to table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts the values held in a clsDrKnockingBox row, lets the server assign the key, and then
    ''' stores the new key back into that same row. The caller can read it from the row's
    ''' fldKnockingBoxID field after the call returns.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal drRow As clsDbKnockingBox.clsDrKnockingBox)

        Try
            ' The SQL text is the same as the auto-key Insert function's, so both paths write the
            ' same thirteen columns in the same order.
            Dim sSQL As String =
                "INSERT INTO [KnockingBox] " &
                "([fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]) " &
                "VALUES (@fldKnockingBoxRFID, @fldKnockingBoxSex, @fldKnockingBoxDentition, @fldKnockingBoxEarTag, @fldKnockingBoxNotes, @fldKnockingBoxProcessed, @fldNLISException, @fldNLISTestingAction, @fldNLISTestingInstructions, @fldKnockingBoxDateTime, @fldKnockingBoxLiveWgt, @RFIDRightHook, @RFIDLeftHook)"
            Using SQLCn As New SqlConnection(Connection.PcsConnectionString)

                SQLCn.Open()

                Using SQLCm As New SqlCommand(sSQL, SQLCn)
                    SQLCm.CommandTimeout = 30

                    ' Each value is taken from the row through its column-name constant and bound
                    ' as it comes back, with no Nothing-to-DBNull step. Empty columns must
                    ' therefore already read as DBNull, because a Nothing value would leave that
                    ' parameter unsent and make the insert fail.
                    SQLCm.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxRFID)
                    SQLCm.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxSex)
                    SQLCm.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDentition)
                    SQLCm.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxEarTag)
                    SQLCm.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxNotes)
                    SQLCm.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxProcessed)
                    SQLCm.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldNLISException)
                    SQLCm.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldNLISTestingAction)
                    SQLCm.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldNLISTestingInstructions)
                    ' The row's date value is passed straight to a DateTime parameter, so it must
                    ' be a DateTime or DBNull for the conversion at execution to succeed.
                    SQLCm.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDateTime)
                    SQLCm.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxLiveWgt)
                    SQLCm.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = drRow(clsDbKnockingBox.FieldNameRFIDRightHook)
                    SQLCm.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = drRow(clsDbKnockingBox.FieldNameRFIDLeftHook)

                    ' If this insert throws, the row's key field is left unchanged, because the
                    ' write-back further down is never reached.
                    SQLCm.ExecuteNonQuery()

                End Using

                ' The identity query runs on the same open connection as the insert, which
                ' @@Identity requires in order to see the new value.
                Using SQLCm As New SqlCommand("SELECT @@Identity", SQLCn)
                    SQLCm.CommandTimeout = 30
                    ' The boxed scalar, a Decimal holding the new key, goes into the row's ID
                    ' field without a CLng conversion. Whatever conversion happens is left to the
                    ' row's indexer.
                    drRow(clsDbKnockingBox.FieldNamefldKnockingBoxID) = SQLCm.ExecuteScalar()
                End Using

                SQLCn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' ThreadAbortException is rethrown unchanged here as well.
            Throw

        Catch ex As Exception
            ' The wrapped message names InsertAutoKeys, so failures from this path can be told
            ' apart from the loose-value overloads.
            Throw New ApplicationException("clsDbKnockingBox.InsertAutoKeys: Error inserting record to table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a clsDrKnockingBox row with the key it already holds in fldKnockingBoxID, using the
    ''' same IDENTITY_INSERT batch as the explicit-key Insert. The row is not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDbKnockingBox.clsDrKnockingBox)

        Try
            ' The batch text matches the explicit-key Insert overload, including the switch back
            ' to OFF at the end, so the session's identity setting is restored after a successful
            ' run.
            Dim sSQL As String =
                "SET IDENTITY_INSERT [KnockingBox] ON; INSERT INTO [KnockingBox] " &
                "([fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook]) " &
                "VALUES (@fldKnockingBoxID, @fldKnockingBoxRFID, @fldKnockingBoxSex, @fldKnockingBoxDentition, @fldKnockingBoxEarTag, @fldKnockingBoxNotes, @fldKnockingBoxProcessed, @fldNLISException, @fldNLISTestingAction, @fldNLISTestingInstructions, @fldKnockingBoxDateTime, @fldKnockingBoxLiveWgt, @RFIDRightHook, @RFIDLeftHook); SET IDENTITY_INSERT [KnockingBox] OFF"
            Using SQLCn As New SqlConnection(Connection.PcsConnectionString)

                SQLCn.Open()

                Using SQLCm As New SqlCommand(sSQL, SQLCn)
                    SQLCm.CommandTimeout = 30

                    ' The key comes from the row and is bound as BigInt, so the row's ID field
                    ' must hold a value that converts to a 64-bit integer. A DBNull there would be
                    ' sent as NULL into the identity column.
                    SQLCm.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxID)
                    SQLCm.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxRFID)
                    SQLCm.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxSex)
                    SQLCm.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDentition)
                    SQLCm.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxEarTag)
                    SQLCm.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxNotes)
                    SQLCm.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxProcessed)
                    SQLCm.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldNLISException)
                    SQLCm.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldNLISTestingAction)
                    SQLCm.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(clsDbKnockingBox.FieldNamefldNLISTestingInstructions)
                    SQLCm.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDateTime)
                    SQLCm.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxLiveWgt)
                    SQLCm.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = drRow(clsDbKnockingBox.FieldNameRFIDRightHook)
                    SQLCm.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = drRow(clsDbKnockingBox.FieldNameRFIDLeftHook)

                    ' The whole batch executes in this one call. The row count is ignored and no
                    ' key is read back.
                    SQLCm.ExecuteNonQuery()

                End Using

                ' The connection is closed right after the single batch, since no follow-up query
                ' is needed.
                SQLCn.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' As in every method here, an abort passes through unwrapped.
            Throw

        Catch ex As Exception
            ' Other errors are wrapped with the table name, and the original exception is kept as
            ' InnerException.
            Throw New ApplicationException("clsDbKnockingBox.Insert: Error inserting record to table ""KnockingBox"": " & ex.Message, ex)
        End Try

    End Sub

End Class
