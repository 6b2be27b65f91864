Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbLotDestination
    ''' <summary>
    ''' These names are the keys used to read a clsDrLotDestination by column. The SQL text below
    ''' spells the same column names out literally, so renaming a column means changing both places.
    ''' </summary>
    Public Const FieldNamefldLotID As String = "fldLotID"
    ''' <summary>
    ''' Both columns are BigInt, which matches the Int64 arguments and the SqlDbType.BigInt
    ''' parameters added in every command.
    ''' </summary>
    Public Const FieldTypefldLotID As SqlDbType = SqlDbType.BigInt
    Public Const FieldNameDestfldKillDestinationID As String = "DestfldKillDestinationID"
    Public Const FieldTypeDestfldKillDestinationID As SqlDbType = SqlDbType.BigInt
#Region "Inserts"

    ''' <summary>
    ''' Every data member is Shared, so an instance carries no state.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Inserts a record into the LotDestination table using only columns accepting user input.
    ''' </summary>
    ''' <param name="lngfldLotID">An Int64 value for fldLotID</param>
    ''' <param name="lngDestfldKillDestinationID">An Int64 value for DestfldKillDestinationID</param>
    ''' <remarks>Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub Insert(ByVal lngfldLotID As Int64, ByVal lngDestfldKillDestinationID As Int64)
        ' This method opens and closes its own connection, so the insert never joins a caller's
        ' transaction. Use the connection or transaction overloads when the row must commit or
        ' roll back with other work. ThreadAbortException is caught before Exception so it reaches
        ' callers as itself rather than wrapped in an ApplicationException.
        Try
            'Insert statement, using only populated parameters
            Const strSql As String = _
                  "INSERT INTO [LotDestination] ([fldLotID], [DestfldKillDestinationID])" & _
                  " VALUES (@fldLotID, @DestfldKillDestinationID)"
            'Database connection
            Using cnPcs As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                'Open connection
                cnPcs.Open()
                'Database command, using parameters
                Using cmdPcs As New SqlCommand(strSql, cnPcs)
                    ' After thirty seconds the SqlException raised is wrapped below like any other
                    ' failure.
                    cmdPcs.CommandTimeout = 30

                    'Populate parameters
                    cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                    ' Both values go in as parameters, so no value is ever pasted into the SQL
                    ' text.
                    cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = lngDestfldKillDestinationID

                    'Execute insert statement
                    cmdPcs.ExecuteNonQuery()
                End Using
                'Close connection
                cnPcs.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Insert: Error inserting record to table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a record into the LotDestination table using all managed columns that do not have database defaults.
    ''' </summary>
    ''' <param name="drRow">A LotDestination DataRow</param>
    ''' <remarks>Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub InsertManualKeys(ByVal drRow As clsDrLotDestination)
        ' Both values are read from drRow by column name, so the row must come from a table that
        ' has both columns. A DBNull.Value in the row is sent as SQL NULL.
        Try
            'Insert statement, using specific keys
            Const strSql As String = _
                  "INSERT INTO [LotDestination] ([fldLotID], [DestfldKillDestinationID])" & _
                  " VALUES (@fldLotID, @DestfldKillDestinationID)"
            'Database connection
            Using cnPcs As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                'Open connection
                cnPcs.Open()
                'Database command, using parameters
                Using cmdPcs As New SqlCommand(strSql, cnPcs)
                    cmdPcs.CommandTimeout = 30

                    'Populate parameters
                    cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                    ' Item returns Object, so the declared BigInt type fixes how the value is sent
                    ' whatever its runtime type.
                    cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDestfldKillDestinationID)

                    'Execute insert statement
                    cmdPcs.ExecuteNonQuery()
                End Using
                'Close connection
                cnPcs.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Insert: Error inserting record to table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Inserts a record into the LotDestination table using only columns accepting user input.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="lngfldLotID">An Int64 value for fldLotID</param>
    ''' <param name="lngDestfldKillDestinationID">An Int64 value for DestfldKillDestinationID</param>
    ''' <remarks>Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Int64, ByVal lngDestfldKillDestinationID As Int64)
        ' This runs on the caller's connection, which must already be open and is neither opened
        ' nor closed here. If that connection has an uncommitted local transaction, ADO.NET
        ' rejects a command that has none, so use the transaction overload in that case.
        Try
            'Insert statement, using only populated parameters
            Const strSql As String = _
                  "INSERT INTO [LotDestination] ([fldLotID], [DestfldKillDestinationID])" & _
                  " VALUES (@fldLotID, @DestfldKillDestinationID)"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = lngDestfldKillDestinationID

                'Execute insert statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Insert: Error inserting record to table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a record into the LotDestination table using all managed columns that do not have database defaults.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="drRow">A LotDestination DataRow</param>
    ''' <remarks>Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal drRow As clsDrLotDestination)
        ' Same rules as InsertManualKeys(drRow), but on the caller's open connection, which stays
        ' open afterwards.
        Try
            'Insert statement, using specific keys
            Const strSql As String = _
                  "INSERT INTO [LotDestination] ([fldLotID], [DestfldKillDestinationID])" & _
                  " VALUES (@fldLotID, @DestfldKillDestinationID)"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDestfldKillDestinationID)

                'Execute insert statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Insert: Error inserting record to table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' Inserts a record into the LotDestination table using only columns accepting user input.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="stTransaction">A SQL transaction.</param>
    ''' <param name="lngfldLotID">An Int64 value for fldLotID</param>
    ''' <param name="lngDestfldKillDestinationID">An Int64 value for DestfldKillDestinationID</param>
    ''' <remarks>Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub Insert(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Int64, ByVal lngDestfldKillDestinationID As Int64)
        ' stTransaction must belong to scConnection. Commit and rollback stay with the caller: a
        ' failure here is wrapped and rethrown, and nothing is rolled back.
        Try
            'Insert statement, using only populated parameters
            Const strSql As String = _
                  "INSERT INTO [LotDestination] ([fldLotID], [DestfldKillDestinationID])" & _
                  " VALUES (@fldLotID, @DestfldKillDestinationID)"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection, stTransaction)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = lngDestfldKillDestinationID

                'Execute insert statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Insert: Error inserting record to table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a record into the LotDestination table using all managed columns that do not have database defaults.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="stTransaction">A SQL transaction.</param>
    ''' <param name="drRow">A LotDestination DataRow</param>
    ''' <remarks>Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub InsertManualKeys(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrLotDestination)
        ' Same as the transaction overload of Insert, with both values read from drRow by column
        ' name.
        Try
            'Insert statement, using specific keys
            Const strSql As String = _
                  "INSERT INTO [LotDestination] ([fldLotID], [DestfldKillDestinationID])" & _
                  " VALUES (@fldLotID, @DestfldKillDestinationID)"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection, stTransaction)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDestfldKillDestinationID)

                'Execute insert statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Insert: Error inserting record to table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub


#End Region
#Region "Updates"

    ''' <summary>
    ''' Updates a record in the LotDestination table using only non-key fields.
    ''' </summary>
    ''' <param name="lngfldLotID">An Int64 value for fldLotID</param>
    ''' <param name="lngDestfldKillDestinationID">An Int64 value for DestfldKillDestinationID</param>
    ''' <remarks>Located by primary key fields.  Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub Update(ByVal lngfldLotID As Int64, ByVal lngDestfldKillDestinationID As Int64)
        ' Both key columns form the WHERE clause, so only rows holding exactly this pair are
        ' touched. The affected-row count from ExecuteNonQuery is discarded, so a pair that
        ' matches nothing raises no error.
        Try
            'Update statement, using all populated parameters
            Const strSql As String = _
                  "UPDATE [LotDestination]" & _
                  " SET [fldLotID] = @fldLotID" & _
                  " WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            'Database connection
            Using cnPcs As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                'Open connection
                cnPcs.Open()
                'Database command, using parameters
                Using cmdPcs As New SqlCommand(strSql, cnPcs)
                    cmdPcs.CommandTimeout = 30

                    'Populate parameters
                    cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                    cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = lngDestfldKillDestinationID

                    'Execute update statement
                    cmdPcs.ExecuteNonQuery()
                End Using
                'Close connection
                cnPcs.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Update: Error updating record in table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the LotDestination table using non-key fields from an existing DataRow.
    ''' </summary>
    ''' <param name="drRow">A LotDestination DataRow</param>
    ''' <remarks>Located by primary key fields.  Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub Update(ByVal drRow As clsDrLotDestination)
        ' The key pair that locates the row is read from drRow by column name.
        Try
            'Update statement, using all populated parameters
            Const strSql As String = _
                  "UPDATE [LotDestination]" & _
                  " SET [fldLotID] = @fldLotID" & _
                  " WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            'Database connection
            Using cnPcs As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                'Open connection
                cnPcs.Open()
                'Database command, using parameters
                Using cmdPcs As New SqlCommand(strSql, cnPcs)
                    cmdPcs.CommandTimeout = 30

                    'Populate parameters
                    cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                    cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDestfldKillDestinationID)

                    'Execute update statement
                    cmdPcs.ExecuteNonQuery()
                End Using
                'Close connection
                cnPcs.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Update: Error updating record in table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dynamically updates a record in the LotDestination table by setting a specified list of columns to specified values.
    ''' </summary>
    ''' <param name="lngfldLotID">An Int64 value for fldLotID</param>
    ''' <param name="lngDestfldKillDestinationID">An Int64 value for DestfldKillDestinationID</param>
    ''' <param name="aspParams">One or more SqlParameter objects as name/value pairs.</param>
    ''' <remarks>For example, 
    ''' <code>Update(lngSomeId, New SqlParameter("City",strSomeCity))</code> or 
    ''' <code>Update(lngSomeId, New SqlParameter("City",strSomeCity), New SqlParameter("PostalCode",strSomePostalCode))</code></remarks>
    Friend Shared Sub Update(ByVal lngfldLotID As Int64, ByVal lngDestfldKillDestinationID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        ' The SET list is built from the parameter names. For example, "@Note" becomes "[Note] =
        ' @Note", and several entries are joined with ", ". Each name must start with '@', or the
        ' call fails before any connection opens. The key parameters @fldLotID and
        ' @DestfldKillDestinationID are added as well, so a supplied parameter with either name
        ' appears twice in the command.
        Try
            'Simple DML escalation check
            Dim strColumnList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' TrimStart drops every leading '@', so the bracketed column name never starts
                ' with one.
                strColumnList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            'Update statement, using the specified params
            Dim strSql As String = "UPDATE [LotDestination]" & _
                  " SET " & String.Join(", ", strColumnList.ToArray()) & _
                  " WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            'Database connection
            Using cnPcs As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                'Open connection
                cnPcs.Open()
                'Database command, using parameters
                Using cmdPcs As New SqlCommand(strSql, cnPcs)
                    cmdPcs.CommandTimeout = 30

                    'Populate parameters
                    cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                    ' The supplied SqlParameter objects are attached to this command's collection,
                    ' and ADO.NET lets a parameter belong to only one collection at a time. Pass
                    ' new parameter objects on every call.
                    cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = lngDestfldKillDestinationID

                    'Add the additional params
                    cmdPcs.Parameters.AddRange(aspParams)

                    'Execute update statement
                    cmdPcs.ExecuteNonQuery()
                End Using
                'Close connection
                cnPcs.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Update: Error updating record in table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the LotDestination table using only non-key fields.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="lngfldLotID">An Int64 value for fldLotID</param>
    ''' <param name="lngDestfldKillDestinationID">An Int64 value for DestfldKillDestinationID</param>
    ''' <remarks>Located by primary key fields.  Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Int64, ByVal lngDestfldKillDestinationID As Int64)
        ' This runs on the caller's open connection and leaves it open. If the connection has a
        ' pending local transaction, use the transaction overload.
        Try
            'Update statement, using all populated parameters
            Const strSql As String = _
                  "UPDATE [LotDestination]" & _
                  " SET [fldLotID] = @fldLotID" & _
                  " WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = lngDestfldKillDestinationID

                'Execute update statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Update: Error updating record in table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the LotDestination table using non-key fields from an existing DataRow.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="drRow">A LotDestination DataRow</param>
    ''' <remarks>Located by primary key fields.  Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal drRow As clsDrLotDestination)
        ' The key pair is read from drRow by column name, and the caller's connection stays open.
        Try
            'Update statement, using all populated parameters
            Const strSql As String = _
                  "UPDATE [LotDestination]" & _
                  " SET [fldLotID] = @fldLotID" & _
                  " WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDestfldKillDestinationID)

                'Execute update statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Update: Error updating record in table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dynamically updates a record in the LotDestination table by setting a specified list of columns to specified values.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="lngfldLotID">An Int64 value for fldLotID</param>
    ''' <param name="lngDestfldKillDestinationID">An Int64 value for DestfldKillDestinationID</param>
    ''' <param name="aspParams">One or more SqlParameter objects as name/value pairs.</param>
    ''' <remarks>For example, 
    ''' <code>Update(lngSomeId, New SqlParameter("City",strSomeCity))</code> or 
    ''' <code>Update(lngSomeId, New SqlParameter("City",strSomeCity), New SqlParameter("PostalCode",strSomePostalCode))</code></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal lngfldLotID As Int64, ByVal lngDestfldKillDestinationID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        ' Same naming rules as the overload without a connection: each name needs a leading '@',
        ' and the column name is the name without it. This one runs on the caller's open
        ' connection and leaves it open.
        Try
            'Simple DML escalation check
            Dim strColumnList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strColumnList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next

            'Update statement, using the specified params
            Dim strSql As String = "UPDATE [LotDestination]" & _
                  " SET " & String.Join(", ", strColumnList.ToArray()) & _
                  " WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                ' As above, the supplied parameters become attached to this command, so reuse of
                ' the same objects in a later call is rejected by ADO.NET.
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = lngDestfldKillDestinationID

                'Add the additional params
                cmdPcs.Parameters.AddRange(aspParams)

                'Execute update statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Update: Error updating record in table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the LotDestination table using only non-key fields.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="stTransaction">A SQL transaction.</param>
    ''' <param name="lngfldLotID">An Int64 value for fldLotID</param>
    ''' <param name="lngDestfldKillDestinationID">An Int64 value for DestfldKillDestinationID</param>
    ''' <remarks>Located by primary key fields.  Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Int64, ByVal lngDestfldKillDestinationID As Int64)
        ' The command joins stTransaction, so the change commits or rolls back with the caller's
        ' other work. A failure is wrapped without rolling back.
        Try
            'Update statement, using all populated parameters
            Const strSql As String = _
                  "UPDATE [LotDestination]" & _
                  " SET [fldLotID] = @fldLotID" & _
                  " WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection, stTransaction)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = lngDestfldKillDestinationID

                'Execute update statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Update: Error updating record in table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in the LotDestination table using non-key fields from an existing DataRow.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="stTransaction">A SQL transaction.</param>
    ''' <param name="drRow">A LotDestination DataRow</param>
    ''' <remarks>Located by primary key fields.  Used when UpdateMode = OnDatabase.</remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal drRow As clsDrLotDestination)
        ' The key pair is read from drRow. Commit and rollback stay with the caller.
        Try
            'Update statement, using all populated parameters
            Const strSql As String = _
                  "UPDATE [LotDestination]" & _
                  " SET [fldLotID] = @fldLotID" & _
                  " WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection, stTransaction)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = drRow.Item(FieldNamefldLotID)
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDestfldKillDestinationID)

                'Execute update statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Update: Error updating record in table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Dynamically updates a record in the LotDestination table by setting a specified list of columns to specified values.
    ''' </summary>
    ''' <param name="scConnection">An open database connection in transaction scope.</param>
    ''' <param name="stTransaction">A SQL transaction.</param>
    ''' <param name="lngfldLotID">An Int64 value for fldLotID</param>
    ''' <param name="lngDestfldKillDestinationID">An Int64 value for DestfldKillDestinationID</param>
    ''' <param name="aspParams">One or more SqlParameter objects as name/value pairs.</param>
    ''' <remarks>For example, 
    ''' <code>Update(lngSomeId, New SqlParameter("City",strSomeCity))</code> or 
    ''' <code>Update(lngSomeId, New SqlParameter("City",strSomeCity), New SqlParameter("PostalCode",strSomePostalCode))</code></remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal lngfldLotID As Int64, ByVal lngDestfldKillDestinationID As Int64, ByVal ParamArray aspParams() As SqlParameter)
        ' Same naming rules and key parameters as the other dynamic updates. The command joins
        ' stTransaction, which must belong to scConnection.
        Try
            'Simple DML escalation check
            Dim strColumnList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                strColumnList.Add("[" & spParam.ParameterName.TrimStart("@"c) & "] = " & spParam.ParameterName)
            Next
            'Update statement, using the specified params
            Dim strSql As String = "UPDATE [LotDestination]" & _
                  " SET " & String.Join(", ", strColumnList.ToArray()) & _
                  " WHERE [fldLotID] = @fldLotID AND [DestfldKillDestinationID] = @DestfldKillDestinationID"
            'Database command, using parameters
            Using cmdPcs As New SqlCommand(strSql, scConnection, stTransaction)
                cmdPcs.CommandTimeout = 30

                'Populate parameters
                cmdPcs.Parameters.Add("@fldLotID", SqlDbType.BigInt).Value = lngfldLotID
                ' Supplied parameters named like these two would sit beside them in the same
                ' collection.
                cmdPcs.Parameters.Add("@DestfldKillDestinationID", SqlDbType.BigInt).Value = lngDestfldKillDestinationID

                'Add the additional params
                cmdPcs.Parameters.AddRange(aspParams)

                'Execute update statement
                cmdPcs.ExecuteNonQuery()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.Update: Error updating record in table ""LotDestination"": " & ex.Message, ex)
        End Try
    End Sub

#End Region
#Region "Gets"

    ''' <summary>
    ''' Gets the first LotDestination DataRow from the database.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrLotDestination
        ' Returns Nothing when the table has no rows.
        Dim drTarget As clsDrLotDestination = Nothing
        Try
            'Get Select SQL
            Const strSql As String = "SELECT [fldLotID], [DestfldKillDestinationID]" & _
                  " FROM [LotDestination]"
            'Database connection
            Using cnPcs As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                'Open connection
                cnPcs.Open()
                'Database command, using parameters
                Using cmdPcs As New SqlCommand(strSql, cnPcs)
                    cmdPcs.CommandTimeout = 30


                    'Fill data adapter
                    Using daTarget As New SqlDataAdapter(cmdPcs)

                        'Fill datatable
                        Using dt As New clsDtLotDestination()

                            'First table
                            daTarget.Fill(dt)

                            'Set drTarget to first row in dt
                            If dt.Rows.Count > 0 Then
                                ' The whole table is filled, but only the first row is kept. The
                                ' SELECT has no ORDER BY, so the server decides which row comes
                                ' first.
                                drTarget = dt.Rows(0)
                            End If

                        End Using
                    End Using
                End Using
                'Close connection
                cnPcs.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
        End Try
        'Give 'em what they want
        Return drTarget
    End Function

    ''' <summary>
    ''' Gets a LotDestination DataRow from the database by Primary Key or Unique index.
    ''' </summary>
    ''' <param name="aspParams">One or more SqlParameter objects as name/value pairs.</param>
    ''' <remarks>For example, 
    ''' <code>GetDataRow(New SqlParameter("P1",lngP1), New SqlParameter("P2",lngP1))</code></remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDrLotDestination
        ' Each parameter adds "[column] = @column", and the conditions are joined with AND. For
        ' example, a single "@fldLotID" parameter holding 42 gives "WHERE [fldLotID] = @fldLotID",
        ' which matches lots with ID 42. With no parameters there is no WHERE clause, and this
        ' behaves like GetDataRow(). Names need a leading '@'; a name such as "P1" is rejected
        ' before the connection opens.
        Dim drTarget As clsDrLotDestination = Nothing
        Try
            'Get Select SQL
            Dim strSql As String = "SELECT [fldLotID], [DestfldKillDestinationID]" & _
                  " FROM [LotDestination]"


            'Create WHERE clause if params for columns are supplied
            Dim strColumnList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name, whereas the update methods strip
                ' only the leading ones.
                strColumnList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next
            'Append non-null params
            If strColumnList.Count > 0 Then
                strSql = strSql & " WHERE " & String.Join(" AND ", strColumnList.ToArray())
            End If

            'Database connection
            Using cnPcs As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                'Open connection
                cnPcs.Open()
                'Database command, using parameters
                Using cmdPcs As New SqlCommand(strSql, cnPcs)
                    ' The supplied SqlParameter objects become attached to this command, so
                    ' callers must pass new ones on each call.
                    cmdPcs.CommandTimeout = 30

                    'Add parameters
                    cmdPcs.Parameters.AddRange(aspParams)

                    'Fill data adapter
                    Using daTarget As New SqlDataAdapter(cmdPcs)

                        'Fill datatable
                        Using dt As New clsDtLotDestination()

                            'First table
                            daTarget.Fill(dt)

                            'Set drTarget to first row in dt
                            If dt.Rows.Count > 0 Then
                                ' When several rows match, only the first is returned, and their
                                ' order is not fixed.
                                drTarget = dt.Rows(0)
                            End If

                        End Using
                    End Using
                End Using
                'Close connection
                cnPcs.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
        End Try
        'Give 'em what they want
        Return drTarget
    End Function


    ''' <summary>
    ''' Gets a LotDestination DataRow from the database by Primary Key or Unique index.
    ''' </summary>
    ''' <param name="aspParams">One or more SqlParameter objects as name/value pairs.</param>
    ''' <remarks>For example, 
    ''' <code>GetDataRow(New SqlParameter("P1",lngP1), New SqlParameter("P2",lngP1))</code></remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDrLotDestination
        ' String values are matched with LIKE, so the caller writes any % or _ wildcards into the
        ' value. For example, "12%" matches text starting with 12. All other values use =. With no
        ' parameters there is no filter, and the first row of the table comes back.
        Dim drTarget As clsDrLotDestination = Nothing
        Try
            'Get Select SQL
            Dim strSql As String = "SELECT [fldLotID], [DestfldKillDestinationID]" & _
                  " FROM [LotDestination]"


            'Create WHERE clause if params for columns are supplied
            Dim strColumnList As New List(Of String)
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                'Compare strings with LIKE, others with =
                If TypeOf spParam.Value Is String Then
                    ' The pattern travels as a parameter value, so wildcards come only from its
                    ' content and never from the SQL text.
                    strColumnList.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A value of Nothing or DBNull.Value is not a String, so it takes this =
                    ' branch.
                    strColumnList.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next
            'Append non-null params
            If strColumnList.Count > 0 Then
                strSql = strSql & " WHERE " & String.Join(" AND ", strColumnList.ToArray())
            End If

            'Database connection
            Using cnPcs As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                'Open connection
                cnPcs.Open()
                'Database command, using parameters
                Using cmdPcs As New SqlCommand(strSql, cnPcs)
                    ' The same attach-once rule applies: the supplied SqlParameter objects are
                    ' added to this command below.
                    cmdPcs.CommandTimeout = 30

                    'Add parameters
                    cmdPcs.Parameters.AddRange(aspParams)

                    'Fill data adapter
                    Using daTarget As New SqlDataAdapter(cmdPcs)

                        'Fill datatable
                        Using dt As New clsDtLotDestination()

                            'First table
                            daTarget.Fill(dt)

                            'Set drTarget to first row in dt
                            If dt.Rows.Count > 0 Then
                                ' Only the first match is returned, and without ORDER BY which
                                ' match that is can vary.
                                drTarget = dt.Rows(0)
                            End If

                        End Using
                    End Using
                End Using
                'Close connection
                cnPcs.Close()
            End Using
        Catch exThread As Threading.ThreadAbortException
            'Ignore this one
            Throw
        Catch ex As Exception
            'Wrap and throw
            Throw New ApplicationException("clsDbLotDestination.GetDataRow: Error retrieving data from table ""LotDestination"": " & ex.Message, ex)
        End Try
        'Give 'em what they want
        Return drTarget
    End Function


#End Region

End Class
