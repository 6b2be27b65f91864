' Updates one row of the CompanyContact table, chosen by CompanyContactID, through seven overloads
' of one shared Update method. The overloads differ in how the connection is supplied: one opens
' its own from Connection.RalbetoConnectionString, and the others use a caller's connection, with
' or without a caller's transaction. They also differ in how values arrive: as a full set of typed
' arguments, as a clsRalbetoDrCompanyContact row read through field-name constants, or as a
' ParamArray of SqlParameter objects that also chooses which columns are set. Each builds a
' parameterised UPDATE with a 15-second timeout and runs ExecuteNonQuery. Each discards the
' affected-row count and wraps any failure except a thread abort in an ApplicationException that
' names the table.
Imports PlantControlSystemManager.modGlobals
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbCompanyContact


#Region "Constants"

#End Region

#Region "Update Methods"

    Friend Shared Sub Update(ByVal intCompanyContactID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQLUpdate As String
        ' Holds one "[Column] = @Column" fragment per passed parameter, in the order the caller
        ' gave them.
        Dim aList As New List(Of String)

        Try
            For Each p As SqlParameter In aspParams
                ' The right-hand side of each fragment is the raw parameter name, so it must begin
                ' with @ to be read as a parameter and not as a column. The exception thrown here
                ' is caught below and rewrapped like any other failure.
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                ' TrimStart removes the leading @ characters to form the column name, while the
                ' unchanged name stays on the right as the parameter reference.
                aList.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
            Next
            ' With an empty aspParams, SET is followed directly by WHERE, which SQL Server rejects
            ' at execution, and the caller receives the wrapped ApplicationException.
            strSQLUpdate = "UPDATE [CompanyContact] SET " & String.Join(", ", aList.ToArray) & " WHERE [CompanyContactID] = @CompanyContactID"

            ' The connection exists only for this call and is disposed by Using even when the
            ' command throws.
            Using cnDB As New SqlClient.SqlConnection(Connection.RalbetoConnectionString)

                cnDB.Open()

                Using cmdDB As New SqlCommand(strSQLUpdate, cnDB)

                    ' Every overload uses the same 15-second limit; a slower update raises a
                    ' timeout that is wrapped below.
                    cmdDB.CommandTimeout = 15

                    ' The key parameter is added separately from aspParams, because the WHERE
                    ' clause always refers to @CompanyContactID.
                    cmdDB.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID
                    ' The caller's SqlParameter objects are attached themselves, not copied. An
                    ' SqlParameter already held by another command's collection makes AddRange
                    ' throw an ArgumentException.
                    cmdDB.Parameters.AddRange(aspParams)

                    ' The affected-row count is ignored, so an ID that matches no row finishes
                    ' without error and changes nothing.
                    cmdDB.ExecuteNonQuery()

                End Using

                ' Dispose at End Using would also close the connection; closing it here only
                ' releases it slightly earlier.
                cnDB.Close()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            ' A bare Throw keeps the abort and its stack unchanged instead of wrapping it, so
            ' thread-abort handling higher up still sees the original type.
            Throw

        Catch ex As Exception

            ' All other failures are wrapped, including the missing-@ check, SQL errors and
            ' timeouts. The message is prefixed with the method and table name, and the original
            ' is kept as InnerException.
            Throw New ApplicationException( _
                "clsRalbetoDbCompanyContact.Update: Error updating record in table " & """" & "CompanyContact" & """" & ": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Overwrites every non-key column of the row on the caller's connection. The connection must
    ''' already be open, because this method neither opens nor closes it. The Boolean arguments and
    ''' the SET list put Wednesday after Completed; values bind by parameter name, so that ordering
    ''' has no effect on which column receives which value.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, _
        ByVal intCompanyContactID As Integer, ByVal intCompanyID As Integer, ByVal strCompanyContactFirstName As String, _
        ByVal strCompanyContactLastName As String, ByVal strCompanyContactNo As String, ByVal strCompanyFaxNo As String, _
        ByVal strCompanyEmail As String, ByVal blnCompanyContactInactive As Boolean, _
        ByVal blnCompanyContactSunday As Boolean, _
        ByVal blnCompanyContactMonday As Boolean, _
        ByVal blnCompanyContactTuesday As Boolean, _
        ByVal blnCompanyContactThursday As Boolean, _
        ByVal blnCompanyContactFriday As Boolean, _
        ByVal blnCompanyContactSaturday As Boolean, _
        ByVal blnCompanyContactCompleted As Boolean, _
        ByVal blnCompanyContactWednesday As Boolean, _
        ByVal dtCompanyContactAnotherCallDateTime As System.Nullable(Of Date), _
        ByVal strCompanyContactCallTime As String, _
        ByVal strCompanyContactMobile As String)

        Try

            Dim strSQLUpdate As String

            ' Every @name in this text needs a matching Parameters.Add below, or execution fails
            ' with a parameter-not-supplied error.
            strSQLUpdate = "UPDATE [CompanyContact] SET [CompanyID] = @CompanyID, [CompanyContactFirstName] = @CompanyContactFirstName, [CompanyContactLastName] = @CompanyContactLastName, [CompanyContactNo] = @CompanyContactNo, [CompanyFaxNo] = @CompanyFaxNo, [CompanyEmail] = @CompanyEmail, [CompanyContactInactive] = @CompanyContactInactive, [CompanyContactSunday] = @CompanyContactSunday, [CompanyContactMonday] = @CompanyContactMonday, [CompanyContactTuesday] = @CompanyContactTuesday, [CompanyContactThursday] = @CompanyContactThursday, [CompanyContactFriday] = @CompanyContactFriday, [CompanyContactSaturday] = @CompanyContactSaturday, [CompanyContactCompleted] = @CompanyContactCompleted, [CompanyContactWednesday] = @CompanyContactWednesday, [CompanyContactAnotherCallDateTime] = @CompanyContactAnotherCallDateTime, [CompanyContactCallTime] = @CompanyContactCallTime, [CompanyContactMobile] = @CompanyContactMobile WHERE [CompanyContactID] = @CompanyContactID"

            Using cmdDB As New SqlCommand(strSQLUpdate, scConnection)

                cmdDB.CommandTimeout = 15

                ' The string parameters are VarChar with no size, so SqlClient sizes each from its
                ' value. Only the call date and the mobile number are turned into DBNull when
                ' absent. A Nothing first name, for example, leaves its parameter without a value,
                ' and SqlClient reports it as not supplied.
                cmdDB.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID
                cmdDB.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                cmdDB.Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar).Value = strCompanyContactFirstName
                cmdDB.Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar).Value = strCompanyContactLastName
                cmdDB.Parameters.Add("@CompanyContactNo", SqlDbType.VarChar).Value = strCompanyContactNo
                cmdDB.Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar).Value = strCompanyFaxNo
                cmdDB.Parameters.Add("@CompanyEmail", SqlDbType.VarChar).Value = strCompanyEmail
                cmdDB.Parameters.Add("@CompanyContactInactive", SqlDbType.Bit).Value = blnCompanyContactInactive
                cmdDB.Parameters.Add("@CompanyContactSunday", SqlDbType.Bit).Value = blnCompanyContactSunday
                cmdDB.Parameters.Add("@CompanyContactMonday", SqlDbType.Bit).Value = blnCompanyContactMonday
                cmdDB.Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit).Value = blnCompanyContactTuesday
                cmdDB.Parameters.Add("@CompanyContactThursday", SqlDbType.Bit).Value = blnCompanyContactThursday
                cmdDB.Parameters.Add("@CompanyContactFriday", SqlDbType.Bit).Value = blnCompanyContactFriday
                cmdDB.Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit).Value = blnCompanyContactSaturday
                cmdDB.Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit).Value = blnCompanyContactCompleted
                cmdDB.Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit).Value = blnCompanyContactWednesday
                ' A Nullable with no value is sent as DBNull.Value, so the column is written as
                ' SQL NULL.
                If Not dtCompanyContactAnotherCallDateTime.HasValue Then
                    cmdDB.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    ' Assigning the Nullable boxes its Date value when HasValue is true.
                    cmdDB.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = dtCompanyContactAnotherCallDateTime
                End If
                cmdDB.Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar).Value = strCompanyContactCallTime
                ' Only Nothing becomes NULL; an empty string is stored as an empty string.
                If strCompanyContactMobile Is Nothing Then
                    cmdDB.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = strCompanyContactMobile
                End If

                ' No transaction is attached to this command. If the caller has begun a local
                ' transaction on this connection, SqlClient refuses to execute it, and the
                ' transaction overload must be used instead.
                cmdDB.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCompanyContact.Update: Error updating record in table " & """" & "CompanyContact" & """" & ": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full-row update on the caller's open connection, with every value read from drRow by the
    ''' class's field-name constants. The values are assigned exactly as drRow.Item returns them,
    ''' with no conversion or null handling here.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal drRow As clsRalbetoDrCompanyContact)

        Try

            Dim strSQLUpdate As String

            strSQLUpdate = "UPDATE [CompanyContact] SET [CompanyID] = @CompanyID, [CompanyContactFirstName] = @CompanyContactFirstName, [CompanyContactLastName] = @CompanyContactLastName, [CompanyContactNo] = @CompanyContactNo, [CompanyFaxNo] = @CompanyFaxNo, [CompanyEmail] = @CompanyEmail, [CompanyContactInactive] = @CompanyContactInactive, [CompanyContactSunday] = @CompanyContactSunday, [CompanyContactMonday] = @CompanyContactMonday, [CompanyContactTuesday] = @CompanyContactTuesday, [CompanyContactThursday] = @CompanyContactThursday, [CompanyContactFriday] = @CompanyContactFriday, [CompanyContactSaturday] = @CompanyContactSaturday, [CompanyContactCompleted] = @CompanyContactCompleted, [CompanyContactWednesday] = @CompanyContactWednesday, [CompanyContactAnotherCallDateTime] = @CompanyContactAnotherCallDateTime, [CompanyContactCallTime] = @CompanyContactCallTime, [CompanyContactMobile] = @CompanyContactMobile WHERE [CompanyContactID] = @CompanyContactID"

            ' Get a SqlCommand with the parameters initialized for each column of the DB table.
            ' Then set the parameter value from each DataRow field.

            Using cmdDB As New SqlCommand(strSQLUpdate, scConnection)

                cmdDB.CommandTimeout = 15

                ' The key is also read from the row, so the row itself decides which record is
                ' overwritten.
                cmdDB.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyContactID)
                cmdDB.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
                cmdDB.Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactFirstName)
                cmdDB.Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactLastName)
                cmdDB.Parameters.Add("@CompanyContactNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactNo)
                cmdDB.Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyFaxNo)
                cmdDB.Parameters.Add("@CompanyEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyEmail)
                cmdDB.Parameters.Add("@CompanyContactInactive", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactInactive)
                cmdDB.Parameters.Add("@CompanyContactSunday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactSunday)
                cmdDB.Parameters.Add("@CompanyContactMonday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactMonday)
                cmdDB.Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactTuesday)
                cmdDB.Parameters.Add("@CompanyContactThursday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactThursday)
                cmdDB.Parameters.Add("@CompanyContactFriday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactFriday)
                cmdDB.Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactSaturday)
                cmdDB.Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactCompleted)
                cmdDB.Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactWednesday)
                ' Unlike the argument overloads, there is no HasValue or Nothing check here.
                ' Whether this column is written as NULL depends entirely on what the row field
                ' holds.
                cmdDB.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNameCompanyContactAnotherCallDateTime)
                cmdDB.Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactCallTime)
                cmdDB.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactMobile)

                ' As in the other overloads, the affected-row count is discarded. A row whose key
                ' matches nothing in the table updates nothing and raises no error.
                cmdDB.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCompanyContact.Update: Error updating record in table " & """" & "CompanyContact" & """" & ": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Same partial update as the first overload, but on the caller's connection. The connection
    ''' must already be open and is left open afterwards.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal intCompanyContactID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQLUpdate As String
        Dim aList As New List(Of String)

        Try

            ' The same @-check and column-name derivation as the first overload. For example,
            ' @CompanyContactMobile yields "[CompanyContactMobile] = @CompanyContactMobile".
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                aList.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
            Next
            ' An empty aspParams again leaves "SET  WHERE", which fails at execution and is
            ' wrapped below.
            strSQLUpdate = "UPDATE [CompanyContact] SET " & String.Join(", ", aList.ToArray) & " WHERE [CompanyContactID] = @CompanyContactID"

            ' No transaction is passed here either, so a pending local transaction on scConnection
            ' makes execution fail.
            Using cmdDB As New SqlCommand(strSQLUpdate, scConnection)

                cmdDB.CommandTimeout = 15

                cmdDB.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID
                ' The caller's parameter objects join this command's collection directly, so the
                ' same instances cannot already belong to another command.
                cmdDB.Parameters.AddRange(aspParams)

                cmdDB.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCompanyContact.Update: Error updating record in table " & """" & "CompanyContact" & """" & ": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full-argument update enlisted in the caller's transaction. Commit or rollback is the
    ''' caller's job: a failure here is only wrapped and rethrown, and the transaction is left as it
    ''' was.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                            ByVal intCompanyContactID As Integer, ByVal intCompanyID As Integer, ByVal strCompanyContactFirstName As String, _
        ByVal strCompanyContactLastName As String, ByVal strCompanyContactNo As String, ByVal strCompanyFaxNo As String, _
        ByVal strCompanyEmail As String, ByVal blnCompanyContactInactive As Boolean, _
        ByVal blnCompanyContactSunday As Boolean, _
        ByVal blnCompanyContactMonday As Boolean, _
        ByVal blnCompanyContactTuesday As Boolean, _
        ByVal blnCompanyContactThursday As Boolean, _
        ByVal blnCompanyContactFriday As Boolean, _
        ByVal blnCompanyContactSaturday As Boolean, _
        ByVal blnCompanyContactCompleted As Boolean, _
        ByVal blnCompanyContactWednesday As Boolean, _
        ByVal dtCompanyContactAnotherCallDateTime As System.Nullable(Of Date), _
        ByVal strCompanyContactCallTime As String, _
        ByVal strCompanyContactMobile As String)

        Try

            Dim strSQLUpdate As String

            strSQLUpdate = "UPDATE [CompanyContact] SET [CompanyID] = @CompanyID, [CompanyContactFirstName] = @CompanyContactFirstName, [CompanyContactLastName] = @CompanyContactLastName, [CompanyContactNo] = @CompanyContactNo, [CompanyFaxNo] = @CompanyFaxNo, [CompanyEmail] = @CompanyEmail, [CompanyContactInactive] = @CompanyContactInactive, [CompanyContactSunday] = @CompanyContactSunday, [CompanyContactMonday] = @CompanyContactMonday, [CompanyContactTuesday] = @CompanyContactTuesday, [CompanyContactThursday] = @CompanyContactThursday, [CompanyContactFriday] = @CompanyContactFriday, [CompanyContactSaturday] = @CompanyContactSaturday, [CompanyContactCompleted] = @CompanyContactCompleted, [CompanyContactWednesday] = @CompanyContactWednesday, [CompanyContactAnotherCallDateTime] = @CompanyContactAnotherCallDateTime, [CompanyContactCallTime] = @CompanyContactCallTime, [CompanyContactMobile] = @CompanyContactMobile WHERE [CompanyContactID] = @CompanyContactID"

            ' The transaction must belong to scConnection and still be pending; SqlClient rejects
            ' a transaction from another connection or one already completed.
            Using cmdDB As New SqlCommand(strSQLUpdate, scConnection, stTransaction)

                cmdDB.CommandTimeout = 15

                ' The parameter values follow the same rules as the non-transaction overload,
                ' including DBNull for a missing call date or a Nothing mobile number.
                cmdDB.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID
                cmdDB.Parameters.Add("@CompanyID", SqlDbType.Int).Value = intCompanyID
                cmdDB.Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar).Value = strCompanyContactFirstName
                cmdDB.Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar).Value = strCompanyContactLastName
                cmdDB.Parameters.Add("@CompanyContactNo", SqlDbType.VarChar).Value = strCompanyContactNo
                cmdDB.Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar).Value = strCompanyFaxNo
                cmdDB.Parameters.Add("@CompanyEmail", SqlDbType.VarChar).Value = strCompanyEmail
                cmdDB.Parameters.Add("@CompanyContactInactive", SqlDbType.Bit).Value = blnCompanyContactInactive
                cmdDB.Parameters.Add("@CompanyContactSunday", SqlDbType.Bit).Value = blnCompanyContactSunday
                cmdDB.Parameters.Add("@CompanyContactMonday", SqlDbType.Bit).Value = blnCompanyContactMonday
                cmdDB.Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit).Value = blnCompanyContactTuesday
                cmdDB.Parameters.Add("@CompanyContactThursday", SqlDbType.Bit).Value = blnCompanyContactThursday
                cmdDB.Parameters.Add("@CompanyContactFriday", SqlDbType.Bit).Value = blnCompanyContactFriday
                cmdDB.Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit).Value = blnCompanyContactSaturday
                cmdDB.Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit).Value = blnCompanyContactCompleted
                cmdDB.Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit).Value = blnCompanyContactWednesday
                If Not dtCompanyContactAnotherCallDateTime.HasValue Then
                    cmdDB.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = dtCompanyContactAnotherCallDateTime
                End If
                cmdDB.Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar).Value = strCompanyContactCallTime
                If strCompanyContactMobile Is Nothing Then
                    cmdDB.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmdDB.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = strCompanyContactMobile
                End If

                ' The update becomes permanent only when the caller commits stTransaction; a
                ' rollback undoes it.
                cmdDB.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCompanyContact.Update: Error updating record in table " & """" & "CompanyContact" & """" & ": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Full-row update inside the caller's transaction. It combines the row-based value mapping
    ''' with the transaction binding above.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal drRow As clsRalbetoDrCompanyContact)

        Try

            Dim strSQLUpdate As String

            strSQLUpdate = "UPDATE [CompanyContact] SET [CompanyID] = @CompanyID, [CompanyContactFirstName] = @CompanyContactFirstName, [CompanyContactLastName] = @CompanyContactLastName, [CompanyContactNo] = @CompanyContactNo, [CompanyFaxNo] = @CompanyFaxNo, [CompanyEmail] = @CompanyEmail, [CompanyContactInactive] = @CompanyContactInactive, [CompanyContactSunday] = @CompanyContactSunday, [CompanyContactMonday] = @CompanyContactMonday, [CompanyContactTuesday] = @CompanyContactTuesday, [CompanyContactThursday] = @CompanyContactThursday, [CompanyContactFriday] = @CompanyContactFriday, [CompanyContactSaturday] = @CompanyContactSaturday, [CompanyContactCompleted] = @CompanyContactCompleted, [CompanyContactWednesday] = @CompanyContactWednesday, [CompanyContactAnotherCallDateTime] = @CompanyContactAnotherCallDateTime, [CompanyContactCallTime] = @CompanyContactCallTime, [CompanyContactMobile] = @CompanyContactMobile WHERE [CompanyContactID] = @CompanyContactID"

            ' Get a SqlCommand with the parameters initialized for each column of the DB table.
            ' Then set the parameter value from each DataRow field.

            Using cmdDB As New SqlCommand(strSQLUpdate, scConnection, stTransaction)

                ' The same 15-second limit applies inside the transaction; a timeout surfaces as
                ' the wrapped ApplicationException, and rollback is still left to the caller.
                cmdDB.CommandTimeout = 15

                ' As in the other row overload, the key and every column value come straight from
                ' drRow.Item, without conversion.
                cmdDB.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyContactID)
                cmdDB.Parameters.Add("@CompanyID", SqlDbType.Int).Value = drRow.Item(FieldNameCompanyID)
                cmdDB.Parameters.Add("@CompanyContactFirstName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactFirstName)
                cmdDB.Parameters.Add("@CompanyContactLastName", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactLastName)
                cmdDB.Parameters.Add("@CompanyContactNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactNo)
                cmdDB.Parameters.Add("@CompanyFaxNo", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyFaxNo)
                cmdDB.Parameters.Add("@CompanyEmail", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyEmail)
                cmdDB.Parameters.Add("@CompanyContactInactive", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactInactive)
                cmdDB.Parameters.Add("@CompanyContactSunday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactSunday)
                cmdDB.Parameters.Add("@CompanyContactMonday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactMonday)
                cmdDB.Parameters.Add("@CompanyContactTuesday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactTuesday)
                cmdDB.Parameters.Add("@CompanyContactThursday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactThursday)
                cmdDB.Parameters.Add("@CompanyContactFriday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactFriday)
                cmdDB.Parameters.Add("@CompanyContactSaturday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactSaturday)
                cmdDB.Parameters.Add("@CompanyContactCompleted", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactCompleted)
                cmdDB.Parameters.Add("@CompanyContactWednesday", SqlDbType.Bit).Value = drRow.Item(FieldNameCompanyContactWednesday)
                cmdDB.Parameters.Add("@CompanyContactAnotherCallDateTime", SqlDbType.DateTime).Value = drRow.Item(FieldNameCompanyContactAnotherCallDateTime)
                cmdDB.Parameters.Add("@CompanyContactCallTime", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactCallTime)
                cmdDB.Parameters.Add("@CompanyContactMobile", SqlDbType.VarChar).Value = drRow.Item(FieldNameCompanyContactMobile)

                ' Success only means the statement ran within the transaction; nothing is saved
                ' until the caller commits.
                cmdDB.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            Throw New ApplicationException( _
                "clsRalbetoDbCompanyContact.Update: Error updating record in table " & """" & "CompanyContact" & """" & ": " & ex.Message, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Partial update inside the caller's transaction, with the column list built from aspParams as
    ''' in the other ParamArray overloads. This lets several updates to different columns commit or
    ''' roll back together.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal intCompanyContactID As Integer, ByVal ParamArray aspParams() As SqlParameter)

        Dim strSQLUpdate As String
        Dim aList As New List(Of String)

        Try

            ' A missing @ is rejected before any command exists, so nothing runs against the
            ' transaction in that case.
            For Each p As SqlParameter In aspParams
                If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
                aList.Add("[" & p.ParameterName.TrimStart("@"c) & "] = " & p.ParameterName)
            Next
            ' The key column is matched in WHERE. A caller parameter named @CompanyContactID would
            ' also appear in SET and would share its name with the key parameter added below.
            strSQLUpdate = "UPDATE [CompanyContact] SET " & String.Join(", ", aList.ToArray) & " WHERE [CompanyContactID] = @CompanyContactID"

            Using cmdDB As New SqlCommand(strSQLUpdate, scConnection, stTransaction)

                cmdDB.CommandTimeout = 15

                cmdDB.Parameters.Add("@CompanyContactID", SqlDbType.Int).Value = intCompanyContactID
                ' The caller's parameters are added after the key, and each object can sit in only
                ' one command's collection at a time.
                cmdDB.Parameters.AddRange(aspParams)

                cmdDB.ExecuteNonQuery()

            End Using

        Catch ex As System.Threading.ThreadAbortException

            Throw

        Catch ex As Exception

            ' The wrapped exception does not end the transaction. The caller decides whether to
            ' roll back after catching it.
            Throw New ApplicationException( _
                "clsRalbetoDbCompanyContact.Update: Error updating record in table " & """" & "CompanyContact" & """" & ": " & ex.Message, ex)

        End Try

    End Sub

#End Region

End Class
