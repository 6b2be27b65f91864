' Reads and writes rows of the ServiceTasks table through ADO.NET, as shared members of the
' partial class clsDbServiceTasks. The Update overloads overwrite one record, chosen by
' fldServiceTasksID, from one of three sources: separate field values, a typed clsDrServiceTasks
' row, or a caller-built list of SqlParameter objects. Each of these also has a form that runs
' inside a caller-owned SqlTransaction. The Update overloads run on a connection the caller has
' already opened. The GetDataRow, GetDataRowLike and GetDataTable functions open and close their
' own connection from modGlobals.Connection.PcsConnectionString and fill a clsDtServiceTasks
' table. Every member rethrows ThreadAbortException unchanged and wraps any other exception in an
' ApplicationException that names the method.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbServiceTasks

#Region " Field name constants "

#End Region

    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update record in table "ServiceTasks".
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection object. Must be open when calling this method.
    ''' </param>
    ''' <param name="lngfldServiceTasksID">
    ''' Value for field fldServiceTasksID.
    ''' </param>
    ''' <param name="strfldServiceTasksDescription">
    ''' Value for field fldServiceTasksDescription.
    ''' </param>
    ''' <param name="dtfldServiceTasksSchedule">
    ''' Value for field fldServiceTasksSchedule.
    ''' </param>
    ''' <param name="dtfldServiceTasksExecuted">
    ''' Value for field fldServiceTasksExecuted.
    ''' </param>
    ''' <param name="blnfldServiceTasksActive">
    ''' Value for field fldServiceTasksActive.
    ''' </param>
    ''' <param name="strfldServiceTasksDays">
    ''' Value for field fldServiceTasksDays.
    ''' </param>
    ''' <param name="lngfldServiceTasksTypeID">
    ''' Value for field fldServiceTasksTypeID.
    ''' </param>
    ''' <param name="intfldServiceTasksPriority">
    ''' Value for field fldServiceTasksPriority.
    ''' </param>
    ''' <param name="strfldServiceTasksNote">
    ''' Value for field fldServiceTasksNote.
    ''' </param>
    ''' <param name="strfldServiceTasksParameters">
    ''' Value for field fldServiceTasksParameters.
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldServiceTasksID As Int64, _
            ByVal strfldServiceTasksDescription As String, _
            ByVal dtfldServiceTasksSchedule As Date, _
            ByVal dtfldServiceTasksExecuted As Date, _
            ByVal blnfldServiceTasksActive As Boolean, _
            ByVal strfldServiceTasksDays As String, _
            ByVal lngfldServiceTasksTypeID As Int64, _
            ByVal intfldServiceTasksPriority As Int32, _
            ByVal strfldServiceTasksNote As String, _
            ByVal strfldServiceTasksParameters As String _
    )

        ' Catch clauses are tested in order, so ThreadAbortException must come before the general
        ' Exception clause. If the order were swapped, the abort would be wrapped as an
        ' ApplicationException like any other error.
        Try

            ' All nine non-key columns are overwritten on every call, so the caller must pass the
            ' current value of any field it does not mean to change. fldServiceTasksID appears
            ' only in the WHERE clause, so the key itself is never altered.
            Dim strSql As String _
                    = "UPDATE [ServiceTasks] SET " _
                    & "[fldServiceTasksDescription] = @fldServiceTasksDescription, " _
                    & "[fldServiceTasksSchedule] = @fldServiceTasksSchedule, " _
                    & "[fldServiceTasksExecuted] = @fldServiceTasksExecuted, " _
                    & "[fldServiceTasksActive] = @fldServiceTasksActive, " _
                    & "[fldServiceTasksDays] = @fldServiceTasksDays, " _
                    & "[fldServiceTasksTypeID] = @fldServiceTasksTypeID, " _
                    & "[fldServiceTasksPriority] = @fldServiceTasksPriority, " _
                    & "[fldServiceTasksNote] = @fldServiceTasksNote, " _
                    & "[fldServiceTasksParameters] = @fldServiceTasksParameters " _
                    & "WHERE [fldServiceTasksID] = @fldServiceTasksID"

            ' The connection is neither opened nor closed here; the caller keeps ownership of it.
            ' The Using block disposes only the command. If the connection has a pending local
            ' transaction, this overload fails, because the command has no Transaction set; use
            ' the overload that takes a SqlTransaction instead.
            Using cmCommand As New SqlCommand(strSql, scConnection)

                ' The timeout is in seconds. A statement that runs longer raises a SqlException,
                ' which the general catch wraps.
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = lngfldServiceTasksID
                cmCommand.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = strfldServiceTasksDescription
                ' SqlDbType.DateTime only covers years 1753 through 9999. An unset Date (year 1)
                ' therefore fails at execution and surfaces as the wrapped ApplicationException.
                cmCommand.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = dtfldServiceTasksSchedule
                cmCommand.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = dtfldServiceTasksExecuted
                cmCommand.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = blnfldServiceTasksActive
                ' Nothing is turned into DBNull.Value so that the column is stored as SQL NULL.
                ' ADO.NET treats a parameter Value of Nothing as a missing value, not as NULL. The
                ' same pattern is repeated below for Note and Parameters.
                If strfldServiceTasksDays Is Nothing Then
                    cmCommand.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = strfldServiceTasksDays
                End If
                cmCommand.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
                cmCommand.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = intfldServiceTasksPriority
                If strfldServiceTasksNote Is Nothing Then
                    cmCommand.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = strfldServiceTasksNote
                End If
                If strfldServiceTasksParameters Is Nothing Then
                    cmCommand.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = strfldServiceTasksParameters
                End If

                ' The affected-row count is discarded. If no record has the given ID, nothing
                ' changes and no error is raised.
                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            ' The original exception is kept as InnerException, and its message is appended to
            ' this one. Callers get both the method name and the server's reason, for example a
            ' timeout or a constraint violation.
            Throw New ApplicationException _
                    ("clsDbServiceTasks.Update: Error updating record in table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update record in table "ServiceTasks".
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection object. Must be open when calling this method.
    ''' </param>
    ''' <param name="drRow">
    ''' DataRow of table "ServiceTasks".
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal drRow As clsDbServiceTasks.clsDrServiceTasks _
    )

        Try

            Dim strSql As String _
                    = "UPDATE [ServiceTasks] SET " _
                    & "[fldServiceTasksDescription] = @fldServiceTasksDescription, " _
                    & "[fldServiceTasksSchedule] = @fldServiceTasksSchedule, " _
                    & "[fldServiceTasksExecuted] = @fldServiceTasksExecuted, " _
                    & "[fldServiceTasksActive] = @fldServiceTasksActive, " _
                    & "[fldServiceTasksDays] = @fldServiceTasksDays, " _
                    & "[fldServiceTasksTypeID] = @fldServiceTasksTypeID, " _
                    & "[fldServiceTasksPriority] = @fldServiceTasksPriority, " _
                    & "[fldServiceTasksNote] = @fldServiceTasksNote, " _
                    & "[fldServiceTasksParameters] = @fldServiceTasksParameters " _
                    & "WHERE [fldServiceTasksID] = @fldServiceTasksID"

            ' Builds the same statement as the field-value overload; only the source of the values
            ' differs.
            Using cmCommand As New SqlCommand(strSql, scConnection)

                cmCommand.CommandTimeout = 30

                ' Each value is read from the row's column by name and passed as an Object. A NULL
                ' column comes back from the DataRow indexer as DBNull.Value, so it is written as
                ' SQL NULL without any Nothing checks. The ID in the WHERE clause is the row's
                ' current value of fldServiceTasksID.
                cmCommand.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksID)
                cmCommand.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDescription)
                cmCommand.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksSchedule)
                cmCommand.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksExecuted)
                cmCommand.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = drRow(FieldNamefldServiceTasksActive)
                cmCommand.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDays)
                cmCommand.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksTypeID)
                cmCommand.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = drRow(FieldNamefldServiceTasksPriority)
                cmCommand.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksNote)
                cmCommand.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksParameters)

                ' The row's RowState is left as it was, because nothing here calls AcceptChanges.
                ' A row that is Modified before the call is still Modified afterwards.
                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            Throw New ApplicationException _
                    ("clsDbServiceTasks.Update: Error updating record in table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update records in table "ServiceTasks".
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection object. Must be open when calling this method.
    ''' </param>
    ''' <param name="lngfldServiceTasksID">
    ''' Value for field fldServiceTasksID of the record to update.
    ''' </param>
    ''' <param name="aspParams">
    ''' Variable length array of SqlClient.SqlParameter containing field names and the new values to assign.
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal lngfldServiceTasksID As Int64, _
            ByVal ParamArray aspParams() As SqlParameter _
    )

        ' The validation loop runs inside the Try block. Its ApplicationException is therefore
        ' caught by the general clause and wrapped a second time, giving for example
        ' "clsDbServiceTasks.Update: Error updating record in table "ServiceTasks": Parameter name
        ' missing leading '@'. Parameter: fldServiceTasksNote".
        Try

            Dim strSql As String
            ' Holds one "[column] = @column" assignment per supplied parameter, in the order the
            ' parameters were passed.
            Dim lstAssignments As New List(Of String)

            ' The SET list is built only from the parameters passed in, so columns not named by
            ' any parameter keep their stored values.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                            + "Parameter: " + spParam.ParameterName)
                Else
                    ' The column name is the parameter name with its leading '@' characters
                    ' removed. For example, "@fldServiceTasksPriority" becomes
                    ' "[fldServiceTasksPriority] = @fldServiceTasksPriority", so each parameter
                    ' name must match a real column name exactly.
                    lstAssignments.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters the text becomes "UPDATE [ServiceTasks] SET  WHERE ...". The
            ' server rejects this as a syntax error, which is wrapped like any other failure.
            strSql = "UPDATE [ServiceTasks] SET " & String.Join(", ", lstAssignments.ToArray) & " WHERE [fldServiceTasksID] = @fldServiceTasksID"

            Using cmCommand As New SqlCommand(strSql, scConnection)

                cmCommand.CommandTimeout = 30

                ' The key parameter is added separately, because the WHERE clause always refers to
                ' @fldServiceTasksID whatever the caller supplies.
                cmCommand.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = lngfldServiceTasksID
                ' AddRange attaches the caller's own SqlParameter objects to this command's
                ' collection. A SqlParameter can belong to only one collection at a time, so the
                ' same instances cannot then be added to another command.
                cmCommand.Parameters.AddRange(aspParams)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            Throw New ApplicationException _
                    ("clsDbServiceTasks.Update: Error updating record in table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Sub


    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update record in table "ServiceTasks".
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection object. Must be open when calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SqlTransaction object. The Tranaction Begin, Commit, and Rollback methods are the responsibility of the caller.
    ''' </param>
    ''' <param name="lngfldServiceTasksID">
    ''' Value for field fldServiceTasksID.
    ''' </param>
    ''' <param name="strfldServiceTasksDescription">
    ''' Value for field fldServiceTasksDescription.
    ''' </param>
    ''' <param name="dtfldServiceTasksSchedule">
    ''' Value for field fldServiceTasksSchedule.
    ''' </param>
    ''' <param name="dtfldServiceTasksExecuted">
    ''' Value for field fldServiceTasksExecuted.
    ''' </param>
    ''' <param name="blnfldServiceTasksActive">
    ''' Value for field fldServiceTasksActive.
    ''' </param>
    ''' <param name="strfldServiceTasksDays">
    ''' Value for field fldServiceTasksDays.
    ''' </param>
    ''' <param name="lngfldServiceTasksTypeID">
    ''' Value for field fldServiceTasksTypeID.
    ''' </param>
    ''' <param name="intfldServiceTasksPriority">
    ''' Value for field fldServiceTasksPriority.
    ''' </param>
    ''' <param name="strfldServiceTasksNote">
    ''' Value for field fldServiceTasksNote.
    ''' </param>
    ''' <param name="strfldServiceTasksParameters">
    ''' Value for field fldServiceTasksParameters.
    ''' </param>
    ''' <remarks>
    ''' Throws exception upon database access error.
    ''' </remarks>
    ''' 
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldServiceTasksID As Int64, _
            ByVal strfldServiceTasksDescription As String, _
            ByVal dtfldServiceTasksSchedule As Date, _
            ByVal dtfldServiceTasksExecuted As Date, _
            ByVal blnfldServiceTasksActive As Boolean, _
            ByVal strfldServiceTasksDays As String, _
            ByVal lngfldServiceTasksTypeID As Int64, _
            ByVal intfldServiceTasksPriority As Int32, _
            ByVal strfldServiceTasksNote As String, _
            ByVal strfldServiceTasksParameters As String _
    )

        ' Same error handling as the other overloads. A failure here does not roll back the
        ' transaction; Commit or Rollback stays with the caller.
        Try

            Dim strSql As String _
                    = "UPDATE [ServiceTasks] SET " _
                    & "[fldServiceTasksDescription] = @fldServiceTasksDescription, " _
                    & "[fldServiceTasksSchedule] = @fldServiceTasksSchedule, " _
                    & "[fldServiceTasksExecuted] = @fldServiceTasksExecuted, " _
                    & "[fldServiceTasksActive] = @fldServiceTasksActive, " _
                    & "[fldServiceTasksDays] = @fldServiceTasksDays, " _
                    & "[fldServiceTasksTypeID] = @fldServiceTasksTypeID, " _
                    & "[fldServiceTasksPriority] = @fldServiceTasksPriority, " _
                    & "[fldServiceTasksNote] = @fldServiceTasksNote, " _
                    & "[fldServiceTasksParameters] = @fldServiceTasksParameters " _
                    & "WHERE [fldServiceTasksID] = @fldServiceTasksID"

            ' Passing the transaction enlists the command in it. ADO.NET requires this whenever
            ' the connection has a pending local transaction, and the transaction must belong to
            ' scConnection.
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' The parameters match the non-transactional field-value overload: only Days, Note
                ' and Parameters have Nothing turned into DBNull.
                cmCommand.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = lngfldServiceTasksID
                cmCommand.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = strfldServiceTasksDescription
                cmCommand.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = dtfldServiceTasksSchedule
                cmCommand.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = dtfldServiceTasksExecuted
                cmCommand.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = blnfldServiceTasksActive
                If strfldServiceTasksDays Is Nothing Then
                    cmCommand.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = strfldServiceTasksDays
                End If
                cmCommand.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = lngfldServiceTasksTypeID
                cmCommand.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = intfldServiceTasksPriority
                If strfldServiceTasksNote Is Nothing Then
                    cmCommand.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = strfldServiceTasksNote
                End If
                If strfldServiceTasksParameters Is Nothing Then
                    cmCommand.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = DBNull.Value
                Else
                    cmCommand.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = strfldServiceTasksParameters
                End If

                ' The change becomes permanent only when the caller commits stTransaction. The
                ' affected-row count is discarded here as well.
                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            Throw New ApplicationException _
                    ("clsDbServiceTasks.Update: Error updating record in table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update record in table "ServiceTasks".
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection object. Must be open when calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SQL Transaction to use.
    ''' </param>
    ''' <param name="drRow">
    ''' DataRow of table "ServiceTasks".
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal drRow As clsDbServiceTasks.clsDrServiceTasks _
    )

        Try

            Dim strSql As String _
                    = "UPDATE [ServiceTasks] SET " _
                    & "[fldServiceTasksDescription] = @fldServiceTasksDescription, " _
                    & "[fldServiceTasksSchedule] = @fldServiceTasksSchedule, " _
                    & "[fldServiceTasksExecuted] = @fldServiceTasksExecuted, " _
                    & "[fldServiceTasksActive] = @fldServiceTasksActive, " _
                    & "[fldServiceTasksDays] = @fldServiceTasksDays, " _
                    & "[fldServiceTasksTypeID] = @fldServiceTasksTypeID, " _
                    & "[fldServiceTasksPriority] = @fldServiceTasksPriority, " _
                    & "[fldServiceTasksNote] = @fldServiceTasksNote, " _
                    & "[fldServiceTasksParameters] = @fldServiceTasksParameters " _
                    & "WHERE [fldServiceTasksID] = @fldServiceTasksID"

            ' Same as the DataRow overload above, except that the command runs inside the caller's
            ' transaction.
            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                ' Values come straight from the typed row, so DBNull columns are written as NULL.
                cmCommand.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksID)
                cmCommand.Parameters.Add("@fldServiceTasksDescription", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDescription)
                cmCommand.Parameters.Add("@fldServiceTasksSchedule", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksSchedule)
                cmCommand.Parameters.Add("@fldServiceTasksExecuted", SqlDbType.DateTime).Value = drRow(FieldNamefldServiceTasksExecuted)
                cmCommand.Parameters.Add("@fldServiceTasksActive", SqlDbType.Bit).Value = drRow(FieldNamefldServiceTasksActive)
                cmCommand.Parameters.Add("@fldServiceTasksDays", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksDays)
                cmCommand.Parameters.Add("@fldServiceTasksTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldServiceTasksTypeID)
                cmCommand.Parameters.Add("@fldServiceTasksPriority", SqlDbType.Int).Value = drRow(FieldNamefldServiceTasksPriority)
                cmCommand.Parameters.Add("@fldServiceTasksNote", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksNote)
                cmCommand.Parameters.Add("@fldServiceTasksParameters", SqlDbType.VarChar).Value = drRow(FieldNamefldServiceTasksParameters)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            Throw New ApplicationException _
                    ("clsDbServiceTasks.Update: Error updating record in table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Update records in table "ServiceTasks".
    ''' </summary>
    ''' <param name="scConnection">
    ''' SqlConnection object. Must be open when calling this method.
    ''' </param>
    ''' <param name="stTransaction">
    ''' SQL Transaction to use.
    ''' </param>
    ''' <param name="lngfldServiceTasksID">
    ''' Value for field fldServiceTasksID of the record to update.
    ''' </param>
    ''' <param name="aspParams">
    ''' Variable length array of SqlClient.SqlParameter containing field names and the new values to assign.
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Sub Update( _
            ByVal scConnection As SqlConnection, _
            ByVal stTransaction As SqlTransaction, _
            ByVal lngfldServiceTasksID As Int64, _
            ByVal ParamArray aspParams() As SqlParameter _
    )

        ' Any failure, including the missing '@' check below, is rethrown wrapped. The caller
        ' decides whether to roll back stTransaction.
        Try

            Dim strSql As String
            Dim lstAssignments As New List(Of String)

            ' Every parameter name must start with '@'. The first one that does not stops the loop
            ' before any SQL is sent.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                            + "Parameter: " + spParam.ParameterName)
                Else
                    ' TrimStart drops only leading '@' characters: "@fldServiceTasksActive" yields
                    ' "[fldServiceTasksActive] = @fldServiceTasksActive".
                    lstAssignments.Add("[" & spParam.ParameterName.TrimStart(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' Comma-joins the assignments. Two parameters, Note and Priority, give "UPDATE
            ' [ServiceTasks] SET [fldServiceTasksNote] = @fldServiceTasksNote,
            ' [fldServiceTasksPriority] = @fldServiceTasksPriority WHERE [fldServiceTasksID] =
            ' @fldServiceTasksID".
            strSql = "UPDATE [ServiceTasks] SET " & String.Join(", ", lstAssignments.ToArray) & " WHERE [fldServiceTasksID] = @fldServiceTasksID"

            Using cmCommand As New SqlCommand(strSql, scConnection, stTransaction)

                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@fldServiceTasksID", SqlDbType.BigInt).Value = lngfldServiceTasksID
                ' The caller's parameter objects join this command's collection, after the key
                ' parameter that was added first.
                cmCommand.Parameters.AddRange(aspParams)

                cmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            Throw New ApplicationException _
                    ("clsDbServiceTasks.Update: Error updating record in table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Sub


    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve single record from table "ServiceTasks".
    ''' </summary>
    ''' <returns>
    ''' clsDrServiceTasks containing retrieved record. Null if no record.
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Function GetDataRow() As clsDbServiceTasks.clsDrServiceTasks

        ' Starts as Nothing, so it remains the result when the query returns no rows.
        GetDataRow = Nothing

        Try

            ' There is no WHERE and no ORDER BY, so this reads the whole table. SQL gives no
            ' guaranteed row order, so which record ends up first is not fixed.
            Dim strSql As String _
                        = "SELECT " _
                        & "[fldServiceTasksID], " _
                        & "[fldServiceTasksDescription], " _
                        & "[fldServiceTasksSchedule], " _
                        & "[fldServiceTasksExecuted], " _
                        & "[fldServiceTasksActive], " _
                        & "[fldServiceTasksDays], " _
                        & "[fldServiceTasksTypeID], " _
                        & "[fldServiceTasksPriority], " _
                        & "[fldServiceTasksNote], " _
                        & "[fldServiceTasksParameters] " _
                        & "FROM [ServiceTasks]"

            ' Unlike Update, this function owns its connection: it creates and opens it from the
            ' global connection string and closes it before returning.
            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)

                        ' Filling the typed table shapes each record as a clsDrServiceTasks, which
                        ' the DirectCast below relies on.
                        Using dtDataTable As New clsDbServiceTasks.clsDtServiceTasks

                            ' Fill reads every matching row into memory, even though only the
                            ' first one is returned.
                            daDataAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then
                                ' Returns only the first row. The row still refers to the table
                                ' created here through its Table property. If the row is not of
                                ' the typed class, DirectCast throws InvalidCastException, which
                                ' is wrapped.
                                GetDataRow = DirectCast(dtDataTable.Rows(0), clsDbServiceTasks.clsDrServiceTasks)
                            End If

                        End Using

                    End Using

                End Using

                ' The explicit Close happens before the Using disposes the connection. Calling
                ' Dispose on an already-closed connection does nothing further.
                cnConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            Throw New ApplicationException _
                    ("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve single record from table "ServiceTasks".
    ''' </summary>
    ''' <param name="aspParams">
    ''' Variable length array of SqlClient.SqlParameter containing field names and the values to test for. Currently only equality tests 
    ''' are supported.
    ''' </param>
    ''' <returns>
    ''' clsDrServiceTasks containing retrieved record. Null if no record.
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Function GetDataRow( _
            ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbServiceTasks.clsDrServiceTasks

        ' Stays Nothing when no row matches the conditions.
        GetDataRow = Nothing

        Try

            Dim strSql As String
            Dim lstConditions As New List(Of String)

            strSql = "SELECT " _
                        & "[fldServiceTasksID], " _
                        & "[fldServiceTasksDescription], " _
                        & "[fldServiceTasksSchedule], " _
                        & "[fldServiceTasksExecuted], " _
                        & "[fldServiceTasksActive], " _
                        & "[fldServiceTasksDays], " _
                        & "[fldServiceTasksTypeID], " _
                        & "[fldServiceTasksPriority], " _
                        & "[fldServiceTasksNote], " _
                        & "[fldServiceTasksParameters] " _
                        & "FROM [ServiceTasks]"

            ' Each parameter becomes one equality test. A name without '@' throws at once and is
            ' wrapped by the general catch.
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                            + "Parameter: " + spParam.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, not only the start:
                    ' "@fldServiceTasksTypeID" gives "[fldServiceTasksTypeID] =
                    ' @fldServiceTasksTypeID".
                    lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next

            ' With no parameters the WHERE clause is left out, and the call behaves like the
            ' parameterless GetDataRow. With two conditions the text ends in "WHERE [a] = @a AND
            ' [b] = @b"; VB's Join does the concatenation.
            If lstConditions.Count > 0 Then
                strSql = strSql + " WHERE " + Join(lstConditions.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    ' The parameters are added after the text has been built, and their names must
                    ' match the placeholders that the loop wrote.
                    cmCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)

                        Using dtDataTable As New clsDbServiceTasks.clsDtServiceTasks

                            daDataAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then
                                GetDataRow = DirectCast(dtDataTable.Rows(0), clsDbServiceTasks.clsDrServiceTasks)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            Throw New ApplicationException _
                    ("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve single record from table "ServiceTasks".
    ''' </summary>
    ''' <param name="aspParams">
    ''' Variable length array of SqlClient.SqlParameter containing field names and the values to test for. String values are 
    ''' matched with LIKE, all others with equality.
    ''' </param>
    ''' <returns>
    ''' clsDrServiceTasks containing retrieved record. Null if no record.
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Function GetDataRowLike( _
            ByVal ParamArray aspParams() As SqlParameter _
    ) As clsDbServiceTasks.clsDrServiceTasks

        GetDataRowLike = Nothing

        ' Same connection handling and error wrapping as GetDataRow. The wrapped message names
        ' GetDataRow, not GetDataRowLike.
        Try

            Dim strSql As String
            Dim lstConditions As New List(Of String)

            strSql = "SELECT " _
                        & "[fldServiceTasksID], " _
                        & "[fldServiceTasksDescription], " _
                        & "[fldServiceTasksSchedule], " _
                        & "[fldServiceTasksExecuted], " _
                        & "[fldServiceTasksActive], " _
                        & "[fldServiceTasksDays], " _
                        & "[fldServiceTasksTypeID], " _
                        & "[fldServiceTasksPriority], " _
                        & "[fldServiceTasksNote], " _
                        & "[fldServiceTasksParameters] " _
                        & "FROM [ServiceTasks]"

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. " _
                            + "Parameter: " + spParam.ParameterName)
                Else
                    ' The comparison is chosen from the runtime type of Value. A String such as
                    ' "Pump%" becomes "[column] LIKE @column", so the caller supplies any % or _
                    ' wildcards. A string with no wildcards matches like equality.
                    If TypeOf spParam.Value Is String Then
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                    Else
                        ' Any other value, including numbers, dates and Booleans, is compared with
                        ' "=".
                        lstConditions.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                    End If
                End If

            Next

            ' The conditions are ANDed, so every test must hold for a row to match. With no
            ' parameters, the first row of the whole table is returned.
            If lstConditions.Count > 0 Then
                strSql = strSql + " WHERE " + Join(lstConditions.ToArray, " AND ")
            End If

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.AddRange(aspParams)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)

                        Using dtDataTable As New clsDbServiceTasks.clsDtServiceTasks

                            daDataAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then
                                GetDataRowLike = DirectCast(dtDataTable.Rows(0), clsDbServiceTasks.clsDrServiceTasks)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            Throw New ApplicationException _
                    ("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve single record from table "ServiceTasks".
    ''' </summary>
    ''' <param name="lngfldServiceTasksID">
    ''' Value for field fldServiceTasksID.
    ''' </param>
    ''' <returns>
    ''' clsDrServiceTasks containing retrieved record. Null if no record.
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Function GetDataRow( _
            ByVal lngfldServiceTasksID As Int64 _
    ) As clsDbServiceTasks.clsDrServiceTasks

        ' Remains Nothing if no record has this ID.
        GetDataRow = Nothing

        Try

            ' Filters on the key, so at most one row is expected; the Rows.Count test below
            ' handles the case where there is none.
            Dim strSql As String _
                        = "SELECT " _
                        & "[fldServiceTasksID], " _
                        & "[fldServiceTasksDescription], " _
                        & "[fldServiceTasksSchedule], " _
                        & "[fldServiceTasksExecuted], " _
                        & "[fldServiceTasksActive], " _
                        & "[fldServiceTasksDays], " _
                        & "[fldServiceTasksTypeID], " _
                        & "[fldServiceTasksPriority], " _
                        & "[fldServiceTasksNote], " _
                        & "[fldServiceTasksParameters] " _
                        & "FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    ' AddWithValue infers the SQL type from the Int64 argument, which maps to
                    ' BigInt and matches the explicit BigInt used by the Update overloads.
                    cmCommand.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)

                        Using dtDataTable As New clsDbServiceTasks.clsDtServiceTasks

                            daDataAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then
                                ' Returns the single matching row cast to the typed row class.
                                GetDataRow = DirectCast(dtDataTable.Rows(0), clsDbServiceTasks.clsDrServiceTasks)
                            End If

                        End Using

                    End Using

                End Using

                cnConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            Throw New ApplicationException _
                    ("clsDbServiceTasks.GetDataRow: Error retrieving data from table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Function

    '----------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieve records from table "ServiceTasks".
    ''' </summary>
    ''' <returns>
    ''' clsDtServiceTasks containing retrieved records.
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    ''' 
    Friend Shared Function GetDataTable(
    ) As clsDbServiceTasks.clsDtServiceTasks

        ' On any failure the function throws instead of returning, so callers never receive a
        ' partly filled table.
        Try

            Dim strSql As String _
                        = "SELECT " _
                        & "[fldServiceTasksID], " _
                        & "[fldServiceTasksDescription], " _
                        & "[fldServiceTasksSchedule], " _
                        & "[fldServiceTasksExecuted], " _
                        & "[fldServiceTasksActive], " _
                        & "[fldServiceTasksDays], " _
                        & "[fldServiceTasksTypeID], " _
                        & "[fldServiceTasksPriority], " _
                        & "[fldServiceTasksNote], " _
                        & "[fldServiceTasksParameters] " _
                        & "FROM [ServiceTasks]"

            Using cnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)

                cnConnection.Open()

                Using cmCommand As New SqlCommand(strSql, cnConnection)
                    cmCommand.CommandTimeout = 30

                    Using daDataAdapter As New SqlDataAdapter(cmCommand)

                        ' The table is created outside any Using block because it is the return
                        ' value; the caller owns it from this point on.
                        GetDataTable = New clsDbServiceTasks.clsDtServiceTasks
                        ' Loads every record. An empty table gives a clsDtServiceTasks with zero
                        ' rows, not Nothing.
                        daDataAdapter.Fill(GetDataTable)

                    End Using

                End Using

                ' Closes the connection before the Using disposes it; the returned table keeps its
                ' rows after the connection is gone.
                cnConnection.Close()

            End Using

        Catch Ex As System.Threading.ThreadAbortException

            Throw
            '------------------------------------------------------------

        Catch Ex As Exception

            ' Wraps the failure with this function's name and keeps the original exception as
            ' InnerException.
            Throw New ApplicationException _
                    ("clsDbServiceTasks.GetDataTable: Error retrieving data from table ""ServiceTasks"": " _
                    & Ex.Message, Ex)
            '------------------------------------------------------------

        End Try

    End Function

End Class
