' Writes one row into the KnockingBox table through parameterised INSERT statements, in five
' variants that differ in where the values come from and who supplies the key. The two Function
' overloads take the fields as arguments, let the database generate the key and read it back with
' a second command, SELECT @@Identity, on the same connection. One of them runs both commands
' inside a transaction that the caller supplies. The Sub overload and InsertManualKeys send an
' explicit fldKnockingBoxID, while InsertAutoKeys reads its values from a clsDrKnockingBox row and
' writes the generated key back into that row. Every variant needs an already open connection,
' does no opening, closing or committing itself, and wraps any failure other than a thread abort
' in an ApplicationException that keeps the original exception as its inner exception.
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Partial Friend NotInheritable Class clsDbKnockingBox

    ''' <summary>
    ''' Inserts one row from individual field values and returns the key the database generated for
    ''' it. Strings that are Nothing and Nullable values with no value are stored as SQL NULL. The
    ''' connection must be open and must not have an uncommitted local transaction, because a
    ''' SqlCommand created without one on such a connection throws InvalidOperationException; use
    ''' the overload that takes a SqlTransaction in that case.
    ''' </summary>
    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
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
                  ByVal strRFIDLeftHook As String) As Long

        ' Both commands sit inside one Try, so a failure in either the insert or the key lookup
        ' reaches the caller as the same wrapped error.
        Try
            Dim strSQL As String
            Dim lngfldKnockingBoxID As Long

            ' The column list and the VALUES list must stay aligned one for one. The key column is
            ' left out so the database assigns it. Adding a column means adding it to both lists
            ' and adding exactly one matching parameter below.
            strSQL = "INSERT INTO [KnockingBox] " & _
            "([fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition]," & _
            " [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed]," & _
            " [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime]," & _
            " [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook])" & _
                    " VALUES (@fldKnockingBoxRFID, @fldKnockingBoxSex, @fldKnockingBoxDentition," & _
                    " @fldKnockingBoxEarTag, @fldKnockingBoxNotes, @fldKnockingBoxProcessed," & _
                    " @fldNLISException, @fldNLISTestingAction, @fldNLISTestingInstructions, @fldKnockingBoxDateTime," & _
                    " @fldKnockingBoxLiveWgt, @RFIDRightHook, @RFIDLeftHook)"

            'Define insert command
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                ' Each command gets thirty seconds; the key lookup below sets its own timeout the
                ' same way.
                cmdToExecute.CommandTimeout = 30

                'Add parameters
                cmdToExecute.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = strfldKnockingBoxRFID

                ' Each optional string is checked for Nothing and replaced with DBNull.Value,
                ' because SqlClient treats a parameter whose Value is Nothing as not supplied and
                ' the statement then fails. The RFID parameter above gets no such check, so the
                ' RFID argument has to be a real string. An empty string is not Nothing and is
                ' stored as an empty string, not as NULL.
                If strfldKnockingBoxSex Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = strfldKnockingBoxSex
                End If

                ' Nullable values are tested with HasValue rather than against Nothing. For
                ' example, a dentition of Nothing is sent as NULL, while 4 is sent as SmallInt 4.
                If Not shtfldKnockingBoxDentition.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = shtfldKnockingBoxDentition
                End If

                If strfldKnockingBoxEarTag Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = strfldKnockingBoxEarTag
                End If

                If strfldKnockingBoxNotes Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = strfldKnockingBoxNotes
                End If

                ' Processed is a plain Boolean, so it always has a value and is sent as a bit:
                ' True as 1 and False as 0.
                cmdToExecute.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = blnfldKnockingBoxProcessed

                If strfldNLISException Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = strfldNLISException
                End If
                If strfldNLISTestingAction Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                End If
                If strfldNLISTestingInstructions Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
                End If
                ' The SqlDbType.DateTime parameter maps to the SQL datetime type, whose range is
                ' narrower than that of the .NET Date type. A value outside that range fails when
                ' the command runs and reaches the caller inside the wrapped exception.
                If Not dtfldKnockingBoxDateTime.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = dtfldKnockingBoxDateTime
                End If
                ' No precision or scale is set on the Decimal parameter, so SqlClient derives them
                ' from the value itself; 512.5, for instance, goes as precision 4 and scale 1. The
                ' column's own definition then decides how the value is stored.
                If Not decfldKnockingBoxLiveWgt.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = decfldKnockingBoxLiveWgt
                End If

                ' The two hook RFIDs are sent as NVarChar, while the other text fields use
                ' VarChar. Parameters are bound by name, so the order of these Add calls need not
                ' match the column list, but each name may be added only once.
                If strRFIDRightHook Is Nothing Then
                    cmdToExecute.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = strRFIDRightHook
                End If

                If strRFIDLeftHook Is Nothing Then
                    cmdToExecute.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = strRFIDLeftHook
                End If

                ' ExecuteNonQuery returns the affected row count, which is not used here; success
                ' is judged only by the absence of an exception.
                cmdToExecute.ExecuteNonQuery()
            End Using

            'Get primary key value
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                cmdToExecute.CommandTimeout = 30
                ' @@Identity can be read in a separate round trip because it belongs to the
                ' session on this connection, not to one command. It gives the last identity value
                ' generated in that session and comes back as a decimal, so CLng turns 1042 into
                ' 1042L. If no identity was generated the result is DBNull, CLng throws, and the
                ' caller gets the wrapped exception.
                lngfldKnockingBoxID = CLng(cmdToExecute.ExecuteScalar)
            End Using

            ' Assigning to the function name sets the return value, which the function returns
            ' when it reaches End Function.
            Insert = lngfldKnockingBoxID

        Catch e As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged, so the general handler below does not turn it
            ' into an ApplicationException.
            Throw

        Catch e As Exception
            ' All other errors, including a SqlException from either command, are wrapped in a
            ' message that names the method and the table. The original exception is kept as
            ' InnerException, so callers can still read the SQL error number.
            Throw New ApplicationException("clsDbKnockingBox.Insert: Error inserting record to table ""KnockingBox"": " _
                & e.Message, e)

        End Try

    End Function

    ''' <summary>
    ''' Inserts one row with a key chosen by the caller instead of a generated one, so nothing is
    ''' read back and no value is returned. The key is sent as BigInt to match the Long argument.
    ''' Whether the table accepts an explicit key value depends on the table's own definition, and
    ''' any rejection reaches the caller as the wrapped exception.
    ''' </summary>
    Friend Shared Sub Insert(ByVal scConnection As SqlClient.SqlConnection, _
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
                  ByVal strRFIDLeftHook As String)

        Try
            Dim strSQL As String

            ' This is the same statement as in the generated-key overload, with fldKnockingBoxID
            ' placed first in both lists. That extra column and its parameter have to move
            ' together if either list is edited.
            strSQL = "INSERT INTO [KnockingBox] " & _
            "([fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition]," & _
            " [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed]," & _
            " [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions]," & _
            " [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook])" & _
                    " VALUES (@fldKnockingBoxID, @fldKnockingBoxRFID, @fldKnockingBoxSex, @fldKnockingBoxDentition," & _
                    " @fldKnockingBoxEarTag, @fldKnockingBoxNotes, @fldKnockingBoxProcessed," & _
                    " @fldNLISException, @fldNLISTestingAction, @fldNLISTestingInstructions," & _
                    " @fldKnockingBoxDateTime, @fldKnockingBoxLiveWgt, @RFIDRightHook, @RFIDLeftHook)"

            'Define insert command
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                'Add parameters
                cmdToExecute.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = lngfldKnockingBoxID
                ' From here the parameter handling matches the first overload field for field, so
                ' a change to one field's mapping has to be repeated in each field-argument
                ' overload in this file.
                cmdToExecute.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = strfldKnockingBoxRFID

                If strfldKnockingBoxSex Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = strfldKnockingBoxSex
                End If

                If Not shtfldKnockingBoxDentition.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = shtfldKnockingBoxDentition
                End If

                If strfldKnockingBoxEarTag Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = strfldKnockingBoxEarTag
                End If

                If strfldKnockingBoxNotes Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = strfldKnockingBoxNotes
                End If

                cmdToExecute.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = blnfldKnockingBoxProcessed

                If strfldNLISException Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = strfldNLISException
                End If
                If strfldNLISTestingAction Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                End If
                If strfldNLISTestingInstructions Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
                End If
                If Not dtfldKnockingBoxDateTime.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = dtfldKnockingBoxDateTime
                End If
                If Not decfldKnockingBoxLiveWgt.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = decfldKnockingBoxLiveWgt
                End If

                If strRFIDRightHook Is Nothing Then
                    cmdToExecute.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = strRFIDRightHook
                End If

                If strRFIDLeftHook Is Nothing Then
                    cmdToExecute.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = strRFIDLeftHook
                End If

                ' No @@Identity lookup follows, because the caller supplied the key.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbKnockingBox.Insert: Error inserting record to table ""KnockingBox"": " _
                & e.Message, e)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the values held in a clsDrKnockingBox row, lets the database generate the key and
    ''' stores that key back into the same row. The caller therefore sees the new key through the
    ''' row rather than through a return value.
    ''' </summary>
    Friend Shared Sub InsertAutoKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrKnockingBox)

        Try
            Dim strSQL As String

            ' The column list is identical to the first Function overload, without the key column.
            strSQL = "INSERT INTO [KnockingBox] " & _
            "([fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition]," & _
            " [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed]," & _
            " [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime]," & _
            " [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook])" & _
                    " VALUES (@fldKnockingBoxRFID, @fldKnockingBoxSex, @fldKnockingBoxDentition," & _
                    " @fldKnockingBoxEarTag, @fldKnockingBoxNotes, @fldKnockingBoxProcessed," & _
                    " @fldNLISException, @fldNLISTestingAction, @fldNLISTestingInstructions, @fldKnockingBoxDateTime," & _
                    " @fldKnockingBoxLiveWgt, @RFIDRightHook, @RFIDLeftHook)"

            'Define insert command
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                'Add parameters
                cmdToExecute.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxRFID)
                ' Row values are passed through as they are, with no Nothing test, so empty
                ' columns must already hold DBNull.Value in the row. The SqlDbType given on each
                ' Add still governs how each value is converted when the command runs.
                cmdToExecute.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxSex)
                cmdToExecute.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = drRow(FieldNamefldKnockingBoxDentition)
                cmdToExecute.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxEarTag)
                cmdToExecute.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxNotes)
                cmdToExecute.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldKnockingBoxProcessed)
                cmdToExecute.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISException)
                cmdToExecute.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingAction)
                cmdToExecute.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingInstructions)
                cmdToExecute.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldKnockingBoxDateTime)
                cmdToExecute.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = drRow(FieldNamefldKnockingBoxLiveWgt)
                cmdToExecute.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = drRow(FieldNameRFIDRightHook)
                cmdToExecute.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = drRow(FieldNameRFIDLeftHook)

                ' The key lookup that follows relies on this insert having generated an identity
                ' in this session.
                cmdToExecute.ExecuteNonQuery()
            End Using

            'Get primary key value
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The raw scalar from @@Identity, a decimal or DBNull, is stored without CLng, so
                ' any conversion to the row's key type happens in the row's indexer. The row is
                ' changed only after the insert has succeeded; if the insert throws, the row keeps
                ' its old key value.
                drRow(FieldNamefldKnockingBoxID) = cmdToExecute.ExecuteScalar
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbKnockingBox.InsertAutoKeys: Error inserting record to table ""KnockingBox"": " _
                & e.Message, e)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts the values of a clsDrKnockingBox row, including the key already held in that row.
    ''' Nothing is read back and the row is not modified.
    ''' </summary>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsDrKnockingBox)

        Try
            Dim strSQL As String

            ' This list matches the explicit-key Sub, with the key column first in both the column
            ' list and the VALUES list.
            strSQL = "INSERT INTO [KnockingBox] " & _
            "([fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition]," & _
            " [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed]," & _
            " [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime]," & _
            " [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook])" & _
            " VALUES (@fldKnockingBoxID, @fldKnockingBoxRFID, @fldKnockingBoxSex, @fldKnockingBoxDentition," & _
            " @fldKnockingBoxEarTag, @fldKnockingBoxNotes, @fldKnockingBoxProcessed," & _
            " @fldNLISException, @fldNLISTestingAction, @fldNLISTestingInstructions, @fldKnockingBoxDateTime," & _
            " @fldKnockingBoxLiveWgt, @RFIDRightHook, @RFIDLeftHook)"

            'Define insert command
            Using cmdToExecute As New SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30

                'Add parameters
                cmdToExecute.Parameters.Add("@fldKnockingBoxID", SqlDbType.BigInt).Value = drRow(FieldNamefldKnockingBoxID)
                ' The key from the row goes first as BigInt. Like the other fields it is not
                ' checked, so a DBNull key in the row is sent as NULL.
                cmdToExecute.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxRFID)
                cmdToExecute.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxSex)
                cmdToExecute.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = drRow(FieldNamefldKnockingBoxDentition)
                cmdToExecute.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxEarTag)
                cmdToExecute.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = drRow(FieldNamefldKnockingBoxNotes)
                cmdToExecute.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = drRow(FieldNamefldKnockingBoxProcessed)
                cmdToExecute.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISException)
                cmdToExecute.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingAction)
                cmdToExecute.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = drRow(FieldNamefldNLISTestingInstructions)
                cmdToExecute.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldKnockingBoxDateTime)
                cmdToExecute.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = drRow(FieldNamefldKnockingBoxLiveWgt)
                cmdToExecute.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = drRow(FieldNameRFIDRightHook)
                cmdToExecute.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = drRow(FieldNameRFIDLeftHook)

                ' As in the explicit-key Sub, no key lookup follows.
                cmdToExecute.ExecuteNonQuery()
            End Using

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            Throw New ApplicationException("clsDbKnockingBox.Insert: Error inserting record to table ""KnockingBox"": " _
                & e.Message, e)

        End Try

    End Sub

    Friend Shared Function Insert(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal stTransaction As SqlTransaction, _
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
                  ByVal strRFIDLeftHook As String) As Long

        Try
            Dim strSQL As String
            Dim lngfldKnockingBoxID As Long

            strSQL = "INSERT INTO [KnockingBox] " & _
            "([fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition]," & _
            " [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed]," & _
            " [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime]," & _
            " [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook])" & _
                    " VALUES (@fldKnockingBoxRFID, @fldKnockingBoxSex, @fldKnockingBoxDentition," & _
                    " @fldKnockingBoxEarTag, @fldKnockingBoxNotes, @fldKnockingBoxProcessed," & _
                    " @fldNLISException, @fldNLISTestingAction, @fldNLISTestingInstructions, @fldKnockingBoxDateTime," & _
                    " @fldKnockingBoxLiveWgt, @RFIDRightHook, @RFIDLeftHook)"

            'Define insert command
            Using cmdToExecute As New SqlCommand(strSQL, scConnection, stTransaction)
                ' The transaction is passed to both commands here, because a command on this
                ' connection without it would throw while the transaction is open.
                cmdToExecute.CommandTimeout = 30

                'Add parameters
                cmdToExecute.Parameters.Add("@fldKnockingBoxRFID", SqlDbType.VarChar).Value = strfldKnockingBoxRFID

                If strfldKnockingBoxSex Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxSex", SqlDbType.VarChar).Value = strfldKnockingBoxSex
                End If

                ' The Nothing and HasValue handling repeats the first overload exactly; only the
                ' transaction differs.
                If Not shtfldKnockingBoxDentition.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDentition", SqlDbType.SmallInt).Value = shtfldKnockingBoxDentition
                End If

                If strfldKnockingBoxEarTag Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxEarTag", SqlDbType.VarChar).Value = strfldKnockingBoxEarTag
                End If

                If strfldKnockingBoxNotes Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxNotes", SqlDbType.VarChar).Value = strfldKnockingBoxNotes
                End If

                cmdToExecute.Parameters.Add("@fldKnockingBoxProcessed", SqlDbType.Bit).Value = blnfldKnockingBoxProcessed

                If strfldNLISException Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldNLISException", SqlDbType.VarChar).Value = strfldNLISException
                End If
                If strfldNLISTestingAction Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldNLISTestingAction", SqlDbType.VarChar).Value = strfldNLISTestingAction
                End If
                If strfldNLISTestingInstructions Is Nothing Then
                    cmdToExecute.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldNLISTestingInstructions", SqlDbType.VarChar).Value = strfldNLISTestingInstructions
                End If
                If Not dtfldKnockingBoxDateTime.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxDateTime", SqlDbType.DateTime).Value = dtfldKnockingBoxDateTime
                End If
                If Not decfldKnockingBoxLiveWgt.HasValue Then
                    cmdToExecute.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@fldKnockingBoxLiveWgt", SqlDbType.Decimal).Value = decfldKnockingBoxLiveWgt
                End If

                If strRFIDRightHook Is Nothing Then
                    cmdToExecute.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@RFIDRightHook", SqlDbType.NVarChar).Value = strRFIDRightHook
                End If

                If strRFIDLeftHook Is Nothing Then
                    cmdToExecute.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    cmdToExecute.Parameters.Add("@RFIDLeftHook", SqlDbType.NVarChar).Value = strRFIDLeftHook
                End If

                cmdToExecute.ExecuteNonQuery()
            End Using

            'Get primary key value
            Using cmdToExecute As New SqlCommand("SELECT @@Identity", scConnection, stTransaction)
                ' The lookup runs in the same session and transaction as the insert, so it sees
                ' the identity generated by the still-uncommitted row.
                cmdToExecute.CommandTimeout = 30
                lngfldKnockingBoxID = CLng(cmdToExecute.ExecuteScalar)
            End Using

            ' The returned key is valid only as long as the caller's transaction is later
            ' committed.
            Insert = lngfldKnockingBoxID

        Catch e As System.Threading.ThreadAbortException
            Throw

        Catch e As Exception
            ' The handler does not roll back. After a failure the transaction is still open, and
            ' rolling it back or committing it is left to the caller.
            Throw New ApplicationException("clsDbKnockingBox.Insert: Error inserting record to table ""KnockingBox"": " _
                & e.Message, e)

        End Try

    End Function

End Class
