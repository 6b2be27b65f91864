' Writes rows of the KnockingBox table in SQL Server through parameterized INSERT and UPDATE
' statements. The three insert routines run on a connection and transaction supplied by the
' caller, so they commit or roll back together with the caller's other work; the caller must open
' the connection and begin the transaction before calling them. Insert takes each column as a
' separate argument and turns Nothing strings and empty nullables into DBNull. InsertAutoKeys and
' InsertManualKeys read their values from a clsDrKnockingBox row using the class's FieldName
' constants: the first lets the database assign the key and writes it back into the row, and the
' second sends the key that is already in the row. Both Update overloads open their own connection
' from Connection.PcsConnectionString, so they run outside any caller transaction, and every
' method passes ThreadAbortException through unchanged while wrapping any other failure in an
' ApplicationException.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbKnockingBox

    ''' <summary>
    ''' Inserts one KnockingBox row with an explicit key inside the caller's transaction. The key,
    ''' the RFID and the Processed flag are always bound exactly as given. Every other String
    ''' argument that is Nothing, and every Nullable argument without a value, is stored as SQL
    ''' NULL. For example, passing Nothing for the sex and an empty Nullable for the dentition
    ''' leaves both columns NULL in the new row.
    ''' </summary>
    Friend Shared Sub Insert( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldKnockingBoxID As Long, _
            ByVal strfldKnockingBoxRFID As String, _
            ByVal strfldKnockingBoxSex As String, _
            ByVal shtfldKnockingBoxDentition As System.Nullable(Of Short), _
            ByVal strfldKnockingBoxEarTag As String, _
            ByVal strfldKnockingBoxNotes As String, _
            ByVal blnfldKnockingBoxProcessed As Boolean, _
            ByVal strfldNLISException As String, _
            ByVal strfldNLISTestingAction As String, _
            ByVal strfldNLISTestingInstructions As String, _
            ByVal dtfldKnockingBoxDateTime As System.Nullable(Of Date), _
            ByVal decfldKnockingBoxLiveWgt As System.Nullable(Of Decimal), _
            ByVal strRFIDRightHook As String, _
            ByVal strRFIDLeftHook As String _
            )
        ' All work happens inside this Try so that any failure reaches the caller as an
        ' ApplicationException, apart from a thread abort.
        Try
            Dim strSql As String
            ' The column list and the VALUES list must stay in the same order and must use the
            ' same names as the parameters added below, because SQL pairs them by position and
            ' binds them by name.
            strSql = _
                    "INSERT INTO [KnockingBox] (" _
                      & "[fldKnockingBoxID]" _
                      & ", [fldKnockingBoxRFID]" _
                      & ", [fldKnockingBoxSex]" _
                      & ", [fldKnockingBoxDentition]" _
                      & ", [fldKnockingBoxEarTag]" _
                      & ", [fldKnockingBoxNotes]" _
                      & ", [fldKnockingBoxProcessed]" _
                      & ", [fldNLISException]" _
                      & ", [fldNLISTestingAction]" _
                      & ", [fldNLISTestingInstructions]" _
                      & ", [fldKnockingBoxDateTime]" _
                      & ", [fldKnockingBoxLiveWgt]" _
                      & ", [RFIDRightHook]" _
                      & ", [RFIDLeftHook])" _
                    & " VALUES (" _
                      & "@fldKnockingBoxID" _
                      & ", @fldKnockingBoxRFID" _
                      & ", @fldKnockingBoxSex" _
                      & ", @fldKnockingBoxDentition" _
                      & ", @fldKnockingBoxEarTag" _
                      & ", @fldKnockingBoxNotes" _
                      & ", @fldKnockingBoxProcessed" _
                      & ", @fldNLISException" _
                      & ", @fldNLISTestingAction" _
                      & ", @fldNLISTestingInstructions" _
                      & ", @fldKnockingBoxDateTime" _
                      & ", @fldKnockingBoxLiveWgt" _
                      & ", @RFIDRightHook" _
                      & ", @RFIDLeftHook" _
                      & ")"
            ' The command is enlisted in the caller's transaction. SqlClient refuses to run a
            ' command on a connection that has a pending local transaction unless that transaction
            ' is assigned. Using disposes only the command, so the connection stays open for the
            ' caller's next step.
            Using cmCommand As New SqlClient.SqlCommand( _
                    strSql, scConnection, stTransaction)
                ' A 30-second limit applies to each command in this class, and a timeout surfaces
                ' as the wrapped ApplicationException.
                cmCommand.CommandTimeout = 30
                ' BigInt matches the 64-bit Long key.
                cmCommand.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = lngfldKnockingBoxID
                cmCommand.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = strfldKnockingBoxRFID
                ' A SqlParameter whose Value is Nothing counts as not supplied rather than as
                ' NULL, so absent strings are sent as DBNull.Value to store SQL NULL.
                If strfldKnockingBoxSex Is Nothing Then
                    cmCommand.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = strfldKnockingBoxSex
                End If
                ' An empty Nullable becomes NULL. When it has a value, assigning it to Value boxes
                ' the underlying Short, so 4 is sent as smallint 4.
                If shtfldKnockingBoxDentition.HasValue = False Then
                    cmCommand.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = shtfldKnockingBoxDentition
                End If
                If strfldKnockingBoxEarTag Is Nothing Then
                    cmCommand.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = strfldKnockingBoxEarTag
                End If
                If strfldKnockingBoxNotes Is Nothing Then
                    cmCommand.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = strfldKnockingBoxNotes
                End If
                ' True is stored as bit 1 and False as bit 0, and because the argument is a plain
                ' Boolean this column is never NULL from this method.
                cmCommand.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = blnfldKnockingBoxProcessed
                If strfldNLISException Is Nothing Then
                    cmCommand.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = strfldNLISException
                End If
                If strfldNLISTestingAction Is Nothing Then
                    cmCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                End If
                If strfldNLISTestingInstructions Is Nothing Then
                    cmCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
                End If
                ' SQL datetime cannot hold dates before the year 1753, so an earlier Date fails
                ' when the command runs and reaches the caller as the wrapped
                ' ApplicationException.
                If dtfldKnockingBoxDateTime.HasValue = False Then
                    cmCommand.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = dtfldKnockingBoxDateTime
                End If
                If decfldKnockingBoxLiveWgt.HasValue = False Then
                    cmCommand.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = decfldKnockingBoxLiveWgt
                End If
                ' The two hook RFID columns are bound as NVarChar (Unicode), while the other text
                ' columns use VarChar.
                If strRFIDRightHook Is Nothing Then
                    cmCommand.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = strRFIDRightHook
                End If
                If strRFIDLeftHook Is Nothing Then
                    cmCommand.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = strRFIDLeftHook
                End If

                ' The count of affected rows is ignored. A duplicate key or another constraint
                ' violation throws a SqlException, which is wrapped below and leaves the caller's
                ' transaction for the caller to roll back.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch Ex As Exception
            ' The original exception is kept as InnerException, and its message is appended after
            ' the method and table name for logs.
            Throw New ApplicationException("clsDbKnockingBox.Insert: Error inserting record to table ""KnockingBox""" _
                    & ": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the values held in drRow and lets the database generate the key, then writes the new
    ''' key back into drRow. Each value is copied from the row without conversion, so a DBNull in
    ''' the row becomes NULL in the table. The insert and the key lookup both run on the caller's
    ''' connection and transaction.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDrKnockingBox _
            )
        Try
            Dim strSql As String
            ' fldKnockingBoxID is left out of the column list so that the table supplies the key
            ' itself.
            strSql = _
                    "INSERT INTO [KnockingBox] (" _
                      & "[fldKnockingBoxRFID]" _
                      & ", [fldKnockingBoxSex]" _
                      & ", [fldKnockingBoxDentition]" _
                      & ", [fldKnockingBoxEarTag]" _
                      & ", [fldKnockingBoxNotes]" _
                      & ", [fldKnockingBoxProcessed]" _
                      & ", [fldNLISException]" _
                      & ", [fldNLISTestingAction]" _
                      & ", [fldNLISTestingInstructions]" _
                      & ", [fldKnockingBoxDateTime]" _
                      & ", [fldKnockingBoxLiveWgt]" _
                      & ", [RFIDRightHook]" _
                      & ", [RFIDLeftHook])" _
                    & " VALUES (" _
                      & "@fldKnockingBoxRFID" _
                      & ", @fldKnockingBoxSex" _
                      & ", @fldKnockingBoxDentition" _
                      & ", @fldKnockingBoxEarTag" _
                      & ", @fldKnockingBoxNotes" _
                      & ", @fldKnockingBoxProcessed" _
                      & ", @fldNLISException" _
                      & ", @fldNLISTestingAction" _
                      & ", @fldNLISTestingInstructions" _
                      & ", @fldKnockingBoxDateTime" _
                      & ", @fldKnockingBoxLiveWgt" _
                      & ", @RFIDRightHook" _
                      & ", @RFIDLeftHook" _
                      & ")"
            Using cmCommand As New SqlClient.SqlCommand( _
                    strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' Each parameter takes the row's value found by the class's field-name constant.
                ' There is no Nothing check here because the row already holds DBNull for empty
                ' columns.
                cmCommand.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxRFID)
                cmCommand.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxSex)
                cmCommand.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDentition)
                cmCommand.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxEarTag)
                cmCommand.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxNotes)
                cmCommand.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxProcessed)
                cmCommand.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldNLISException)
                cmCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldNLISTestingAction)
                cmCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldNLISTestingInstructions)
                cmCommand.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDateTime)
                cmCommand.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxLiveWgt)
                cmCommand.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNameRFIDRightHook)
                cmCommand.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNameRFIDLeftHook)

                ' This must run before the identity lookup below, which reads the value this
                ' insert generated.
                cmCommand.ExecuteNonQuery()
            End Using

            ' @@Identity is scoped to the session, so it must run on the same connection and
            ' transaction, right after the insert and before any other insert there.
            Using cmCommand As New SqlClient.SqlCommand( _
                    "SELECT @@Identity", scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' ExecuteScalar returns the identity as a numeric object, for example 42, and it
                ' is stored through the row's indexer so that the caller's row now carries the key
                ' the database assigned.
                drRow(clsDbKnockingBox.FieldNamefldKnockingBoxID) = cmCommand.ExecuteScalar
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unwrapped, as it does in Insert.
            Throw
        Catch Ex As Exception
            ' Wraps any failure, including one in the identity lookup, with this method's name.
            ' The original exception stays as InnerException.
            Throw New ApplicationException("clsDbKnockingBox.InsertAutoKeys: Error inserting record to table ""KnockingBox""" _
                    & ": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts drRow including its key column, inside the caller's transaction. The caller must
    ''' have placed a key in the row first. A key that already exists fails with a SqlException,
    ''' which is wrapped below. All other values are copied from the row without conversion, as in
    ''' InsertAutoKeys.
    ''' </summary>
    Friend Shared Sub InsertManualKeys( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDrKnockingBox _
            )
        Try
            Dim strSql As String
            ' This is the same column list as Insert, key first, and it must stay aligned position
            ' by position with the VALUES list.
            strSql = _
                    "INSERT INTO [KnockingBox] (" _
                      & "[fldKnockingBoxID]" _
                      & ", [fldKnockingBoxRFID]" _
                      & ", [fldKnockingBoxSex]" _
                      & ", [fldKnockingBoxDentition]" _
                      & ", [fldKnockingBoxEarTag]" _
                      & ", [fldKnockingBoxNotes]" _
                      & ", [fldKnockingBoxProcessed]" _
                      & ", [fldNLISException]" _
                      & ", [fldNLISTestingAction]" _
                      & ", [fldNLISTestingInstructions]" _
                      & ", [fldKnockingBoxDateTime]" _
                      & ", [fldKnockingBoxLiveWgt]" _
                      & ", [RFIDRightHook]" _
                      & ", [RFIDLeftHook])" _
                    & " VALUES (" _
                      & "@fldKnockingBoxID" _
                      & ", @fldKnockingBoxRFID" _
                      & ", @fldKnockingBoxSex" _
                      & ", @fldKnockingBoxDentition" _
                      & ", @fldKnockingBoxEarTag" _
                      & ", @fldKnockingBoxNotes" _
                      & ", @fldKnockingBoxProcessed" _
                      & ", @fldNLISException" _
                      & ", @fldNLISTestingAction" _
                      & ", @fldNLISTestingInstructions" _
                      & ", @fldKnockingBoxDateTime" _
                      & ", @fldKnockingBoxLiveWgt" _
                      & ", @RFIDRightHook" _
                      & ", @RFIDLeftHook" _
                      & ")"
            Using cmCommand As New SqlClient.SqlCommand( _
                    strSql, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' The key comes from the row rather than from the database, unlike InsertAutoKeys,
                ' so no identity lookup follows.
                cmCommand.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxID)
                cmCommand.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxRFID)
                cmCommand.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxSex)
                cmCommand.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDentition)
                cmCommand.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxEarTag)
                cmCommand.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxNotes)
                cmCommand.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxProcessed)
                cmCommand.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldNLISException)
                cmCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldNLISTestingAction)
                cmCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldNLISTestingInstructions)
                cmCommand.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDateTime)
                cmCommand.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value _
                        = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxLiveWgt)
                cmCommand.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNameRFIDRightHook)
                cmCommand.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value _
                        = drRow(clsDbKnockingBox.FieldNameRFIDLeftHook)

                ' The affected row count is ignored, and errors surface as exceptions.
                cmCommand.ExecuteNonQuery()
            End Using
        Catch Ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged.
            Throw
        Catch Ex As Exception
            ' The original exception is kept as InnerException, with its message appended for
            ' diagnosis.
            Throw New ApplicationException("clsDbKnockingBox.Insert: Error inserting record to table ""KnockingBox""" _
                    & ": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the 13 non-key columns of the row whose fldKnockingBoxID equals the given key,
    ''' using the same Nothing-to-NULL rules as Insert. The method opens and closes its own
    ''' connection, so the change commits on its own and cannot join a caller's transaction. If no
    ''' row has that key, the statement changes nothing and no error is raised.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal lngfldKnockingBoxID As Long, _
            ByVal strfldKnockingBoxRFID As String, _
            ByVal strfldKnockingBoxSex As String, _
            ByVal shtfldKnockingBoxDentition As System.Nullable(Of Short), _
            ByVal strfldKnockingBoxEarTag As String, _
            ByVal strfldKnockingBoxNotes As String, _
            ByVal blnfldKnockingBoxProcessed As Boolean, _
            ByVal strfldNLISException As String, _
            ByVal strfldNLISTestingAction As String, _
            ByVal strfldNLISTestingInstructions As String, _
            ByVal dtfldKnockingBoxDateTime As System.Nullable(Of Date), _
            ByVal decfldKnockingBoxLiveWgt As System.Nullable(Of Decimal), _
            ByVal strRFIDRightHook As String, _
            ByVal strRFIDLeftHook As String _
            )
        Try
            Dim strSql As String
            ' The key only appears in the WHERE clause, so an update never changes a row's key.
            ' Every listed column is overwritten, including with NULL when an argument is empty.
            strSql = _
                    "UPDATE [KnockingBox] SET" _
                      & " [fldKnockingBoxRFID] = @fldKnockingBoxRFID" _
                      & ", [fldKnockingBoxSex] = @fldKnockingBoxSex" _
                      & ", [fldKnockingBoxDentition] = @fldKnockingBoxDentition" _
                      & ", [fldKnockingBoxEarTag] = @fldKnockingBoxEarTag" _
                      & ", [fldKnockingBoxNotes] = @fldKnockingBoxNotes" _
                      & ", [fldKnockingBoxProcessed] = @fldKnockingBoxProcessed" _
                      & ", [fldNLISException] = @fldNLISException" _
                      & ", [fldNLISTestingAction] = @fldNLISTestingAction" _
                      & ", [fldNLISTestingInstructions] = @fldNLISTestingInstructions" _
                      & ", [fldKnockingBoxDateTime] = @fldKnockingBoxDateTime" _
                      & ", [fldKnockingBoxLiveWgt] = @fldKnockingBoxLiveWgt" _
                      & ", [RFIDRightHook] = @RFIDRightHook" _
                      & ", [RFIDLeftHook] = @RFIDLeftHook" _
                    & " WHERE [fldKnockingBoxID] = @fldKnockingBoxID"
            ' A new connection is built from the shared connection string for this single
            ' statement. SqlClient pools connections by default, so this does not open a physical
            ' connection on every call.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection must be open before ExecuteNonQuery, because SqlCommand does not
                ' open it by itself.
                scConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand( _
                        strSql, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' This value selects the target row through the WHERE clause. It is not an
                    ' assignment.
                    cmCommand.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = lngfldKnockingBoxID
                    cmCommand.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = strfldKnockingBoxRFID
                    ' Absent strings become DBNull.Value, as in Insert, because a Nothing value
                    ' would count as a missing parameter.
                    If strfldKnockingBoxSex Is Nothing Then
                        cmCommand.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = strfldKnockingBoxSex
                    End If
                    ' An empty Nullable clears the column to NULL. It does not leave the column's
                    ' existing value in place.
                    If shtfldKnockingBoxDentition.HasValue = False Then
                        cmCommand.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = shtfldKnockingBoxDentition
                    End If
                    If strfldKnockingBoxEarTag Is Nothing Then
                        cmCommand.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = strfldKnockingBoxEarTag
                    End If
                    If strfldKnockingBoxNotes Is Nothing Then
                        cmCommand.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = strfldKnockingBoxNotes
                    End If
                    ' The Boolean is always written, so Processed can never be set to NULL through
                    ' this overload.
                    cmCommand.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = blnfldKnockingBoxProcessed
                    If strfldNLISException Is Nothing Then
                        cmCommand.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = strfldNLISException
                    End If
                    If strfldNLISTestingAction Is Nothing Then
                        cmCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                    End If
                    If strfldNLISTestingInstructions Is Nothing Then
                        cmCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
                    End If
                    ' The same datetime range limit as in Insert applies here, and a Date before
                    ' 1753 fails at execution.
                    If dtfldKnockingBoxDateTime.HasValue = False Then
                        cmCommand.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = dtfldKnockingBoxDateTime
                    End If
                    If decfldKnockingBoxLiveWgt.HasValue = False Then
                        cmCommand.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = decfldKnockingBoxLiveWgt
                    End If
                    If strRFIDRightHook Is Nothing Then
                        cmCommand.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = strRFIDRightHook
                    End If
                    If strRFIDLeftHook Is Nothing Then
                        cmCommand.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = DBNull.Value
                    Else
                        cmCommand.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = strRFIDLeftHook
                    End If

                    ' The affected row count is not checked, so an update of a missing key passes
                    ' silently.
                    cmCommand.ExecuteNonQuery()
                End Using
                ' This explicit Close is followed by disposal at End Using, which returns the
                ' connection to the pool.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown without wrapping.
            Throw
        Catch ex As Exception
            ' Other failures, such as an unreachable server or a constraint violation, are wrapped
            ' with the method and table name.
            Throw New ApplicationException("clsDbKnockingBox.Update: Error updating record in table ""KnockingBox""" _
                    & ": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the values held in drRow back to the table row that has the same key, on its own
    ''' connection and outside any caller transaction. Values are copied from the row without
    ''' conversion, so a DBNull in the row clears that column.
    ''' </summary>
    Friend Shared Sub Update( _
            ByVal drRow As clsDrKnockingBox _
            )
        Try
            Dim strSql As String
            ' This is the same statement as the other overload. The SET list and the WHERE key
            ' must match the parameter names bound below.
            strSql = _
                    "UPDATE [KnockingBox] SET" _
                      & " [fldKnockingBoxRFID] = @fldKnockingBoxRFID" _
                      & ", [fldKnockingBoxSex] = @fldKnockingBoxSex" _
                      & ", [fldKnockingBoxDentition] = @fldKnockingBoxDentition" _
                      & ", [fldKnockingBoxEarTag] = @fldKnockingBoxEarTag" _
                      & ", [fldKnockingBoxNotes] = @fldKnockingBoxNotes" _
                      & ", [fldKnockingBoxProcessed] = @fldKnockingBoxProcessed" _
                      & ", [fldNLISException] = @fldNLISException" _
                      & ", [fldNLISTestingAction] = @fldNLISTestingAction" _
                      & ", [fldNLISTestingInstructions] = @fldNLISTestingInstructions" _
                      & ", [fldKnockingBoxDateTime] = @fldKnockingBoxDateTime" _
                      & ", [fldKnockingBoxLiveWgt] = @fldKnockingBoxLiveWgt" _
                      & ", [RFIDRightHook] = @RFIDRightHook" _
                      & ", [RFIDLeftHook] = @RFIDLeftHook" _
                    & " WHERE [fldKnockingBoxID] = @fldKnockingBoxID"
            ' This overload also uses a short-lived connection of its own, so its change cannot be
            ' rolled back together with the caller's inserts.
            Using scConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand( _
                        strSql, scConnection)
                    cmCommand.CommandTimeout = 30
                    ' The row's own key chooses which record is overwritten. If the row's key was
                    ' never set or does not exist, no record changes.
                    cmCommand.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxID)
                    ' Each remaining column value is taken from the row as it is, with no Nothing
                    ' check, because the row holds DBNull for empty columns.
                    cmCommand.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxRFID)
                    cmCommand.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxSex)
                    cmCommand.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDentition)
                    cmCommand.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxEarTag)
                    cmCommand.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxNotes)
                    cmCommand.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxProcessed)
                    cmCommand.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldNLISException)
                    cmCommand.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldNLISTestingAction)
                    cmCommand.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldNLISTestingInstructions)
                    cmCommand.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxDateTime)
                    cmCommand.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value _
                            = drRow(clsDbKnockingBox.FieldNamefldKnockingBoxLiveWgt)
                    cmCommand.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value _
                            = drRow(clsDbKnockingBox.FieldNameRFIDRightHook)
                    cmCommand.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value _
                            = drRow(clsDbKnockingBox.FieldNameRFIDLeftHook)

                    ' The number of updated rows is ignored here as well.
                    cmCommand.ExecuteNonQuery()
                End Using
                ' The connection is closed explicitly, and End Using then disposes it.
                scConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort passes through unchanged.
            Throw
        Catch ex As Exception
            ' Any other failure is wrapped with the method name, and the original exception is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbKnockingBox.Update: Error updating record in table ""KnockingBox""" _
                    & ": " & ex.Message, ex)
        End Try
    End Sub

End Class
