Option Explicit On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbLog

    ''' <summary>Updates a record in the Log table.</summary>
    ''' <param name="drRow">The <b>clsDbLog.clsDrLog</b> (DataRow) object holding the new field values.</param>
    ''' <remarks>A connection to the database is established and closed.</remarks>
    Friend Shared Sub Update(ByVal drRow As clsDbLog.clsDrLog)
        ' If fldLogID matches no record, the UPDATE changes nothing and raises no error. The
        ' affected-row count returned by ExecuteNonQuery is never checked.
        Try
            ' Set up the SQL statement and open a connection to the database.
            Dim strSQL As String = "UPDATE [Log] " & _
             "SET [fldLogDateTime] = @fldLogDateTime, [fldOperatorCode] = @fldOperatorCode, " & _
             "[fldLogDescription] = @fldLogDescription, [fldLogTypeID] = @fldLogTypeID" & _
             " WHERE [fldLogID] = @fldLogID"
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the SqlCommand and its parameters.
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    ' Thirty seconds matches the SqlCommand default. A longer run raises a timeout
                    ' SqlException, which is wrapped below.
                    scCommand.CommandTimeout = 30
                    ' Add the parameters.
                    scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogID)
                    scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldLogDateTime)
                    scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                    scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = drRow(FieldNamefldLogDescription)
                    scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)

                    ' Execute the UPDATE
                    scCommand.ExecuteNonQuery()
                End Using
                ' The Using block disposes the connection on every path, including exceptions.
                ' This Close only covers the normal path.
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            ' The abort is rethrown unchanged so that it is not reported to callers as a database
            ' error.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException and its message is appended. A name
            ' without '@', for example, yields: clsDbLog.Update: Error updating record in table
            ' "Log": Parameter name missing leading '@'. Parameter: fldLogTypeID
            Throw New ApplicationException( _
             "clsDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates a record in the Log table.</summary>
    ''' <param name="lngfldLogID">The <b>Long</b> holding the Primary Key field value identifying the record.</param>
    ''' <param name="aspParams">Optional PARAMETER ARRAY of <b>SqlParameter</b> specifying the fields to be updated.</param>
    ''' <remarks>A connection to the database is established and closed.</remarks>
    ''' <remarks>
    ''' EXAMPLE: Update the description of a Log record.
    ''' <code>
    ''' clsDbLog.Update(5, _
    '''  new SqlParameter("@fldLogDescription", description))
    ''' </code>
    ''' </remarks>
    Friend Shared Sub Update(ByVal lngfldLogID As Long, ByVal ParamArray aspParams() As SqlParameter)
        ' aspParams must specify as @ParameterName a field name in the Log table
        Dim strSQL As String
        Dim strSet As New List(Of String)
        Try
            ' Each parameter names its own column: "@fldLogDescription" produces
            ' "[fldLogDescription] = @fldLogDescription". Every name must therefore equal a column
            ' of the Log table, or the server rejects the statement. With no parameters there is
            ' nothing to set, so nothing is updated.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' TrimStart removes every leading '@', so "@@x" and "@x" both give the column
                    ' [x]. Two fields give "SET [fldLogDescription] = @fldLogDescription,
                    ' [fldLogTypeID] = @fldLogTypeID".
                    strSet.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strSet.Count = 0 Then Exit Sub

            ' Set up the SQL statement.
            strSQL = "UPDATE [Log] SET " & String.Join(", ", strSet.ToArray()) & " WHERE [fldLogID] = @fldLogID"

            ' Open a connection to the database.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Create the SqlCommand and its parameters.
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Add the parameters.
                    scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                    ' The caller's SqlParameter objects are added to this command's collection as
                    ' they are. A SqlParameter can belong to only one SqlParameterCollection at a
                    ' time.
                    scCommand.Parameters.AddRange(aspParams)

                    ' Execute the UPDATE
                    scCommand.ExecuteNonQuery()
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates a record in the Log table from the scConnection database connection.</summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the database connection.</param>
    ''' <param name="lngfldLogID">The <b>Long</b> holding the Primary Key field value identifying the record.</param>
    ''' <param name="dtfldLogDateTime">The <b>Date</b> holding the new fldLogDateTime field value.</param>
    ''' <param name="shtfldOperatorCode">The <b>Short</b> holding the new fldOperatorCode field value.</param>
    ''' <param name="strfldLogDescription">The <b>String</b> holding the new fldLogDescription field value.</param>
    ''' <param name="lngfldLogTypeID">The <b>Long</b> holding the new fldLogTypeID field value.</param>
    ''' <remarks>
    ''' The connection to the database is managed external to this routine.
    ''' It is not closed by this routine, but may be in an error condition.
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
     ByVal lngfldLogID As Long, _
     ByVal dtfldLogDateTime As Date, _
     ByVal shtfldOperatorCode As Short, _
     ByVal strfldLogDescription As String, _
     ByVal lngfldLogTypeID As Long)
        ' scConnection must already be open, because this routine never opens it. If a local
        ' transaction is pending on that connection, a command created without that transaction
        ' fails when it executes. In that case use the overloads that take stTransaction.
        Try
            ' Set up the SQL statement.
            Dim strSQL As String
            strSQL = "UPDATE [Log] SET [fldLogDateTime] = @fldLogDateTime, [fldOperatorCode] = @fldOperatorCode, [fldLogDescription] = @fldLogDescription, [fldLogTypeID] = @fldLogTypeID WHERE [fldLogID] = @fldLogID"

            ' Create the SqlCommand and its parameters.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                ' A Date outside the SQL Server datetime range, such as an unset Date
                ' (Date.MinValue), fails with an overflow when the command executes.
                scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                ' A parameter whose Value is Nothing is not sent at all, and the server then
                ' reports a missing parameter. DBNull.Value stores NULL instead.
                If strfldLogDescription Is Nothing Then
                    scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = strfldLogDescription
                End If
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID

                ' Execute the UPDATE
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates a record in the Log table from the scConnection database connection.</summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the database connection.</param>
    ''' <param name="drRow">The <b>clsDbLog.clsDrLog</b> (DataRow) object holding the new field values.</param>
    ''' <remarks>
    ''' The connection to the database is managed external to this routine.
    ''' It is not closed by this routine, but may be in an error condition.
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
     ByVal drRow As clsDbLog.clsDrLog)
        Try
            ' Set up the SQL statement.
            Dim strSQL As String
            strSQL = "UPDATE [Log] " & _
             "SET [fldLogDateTime] = @fldLogDateTime, [fldOperatorCode] = @fldOperatorCode, " & _
             "[fldLogDescription] = @fldLogDescription, [fldLogTypeID] = @fldLogTypeID" & _
             " WHERE [fldLogID] = @fldLogID"

            ' Create the SqlCommand and its parameters.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogID)
                scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldLogDateTime)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = drRow(FieldNamefldLogDescription)
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)

                ' Execute the UPDATE
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates a record in the Log table from the scConnection database connection.</summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the database connection.</param>
    ''' <param name="lngfldLogID">The <b>Long</b> holding the Primary Key field value identifying the record.</param>
    ''' <param name="aspParams">Optional PARAMETER ARRAY of <b>SqlParameter</b> specifying the fields to be updated.</param>
    ''' <remarks>
    ''' The connection to the database is managed external to this routine.
    ''' It is not closed by this routine, but may be in an error condition.
    ''' <para>
    ''' EXAMPLE: Update the description of a Log record.
    ''' <code>
    ''' clsDbLog.Update(scConnection, 5, _
    '''  new SqlParameter("@fldLogDescription", description))
    ''' </code>
    ''' </para>
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
     ByVal lngfldLogID As Long, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' aspParams must specify as @ParameterName a field name in the Log table
        Dim strSQL As String
        Dim strSet As New List(Of String)
        Try
            ' Same column-from-name rule as the overload that opens its own connection. An empty
            ' aspParams updates nothing.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    strSet.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strSet.Count = 0 Then Exit Sub

            ' Set up the SQL statement.
            strSQL = "UPDATE [Log] SET " & String.Join(", ", strSet.ToArray()) & " WHERE [fldLogID] = @fldLogID"

            ' Create the SqlCommand and its parameters.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                ' These SqlParameter objects join this command's collection, so they cannot be in
                ' another command's collection at the same time.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the UPDATE
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates a record in the Log table under transaction control.</summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the database connection.</param>
    ''' <param name="stTransaction">The <b>SqlTransaction</b> object defining the transaction boundaries.</param>
    ''' <param name="lngfldLogID">The <b>Long</b> holding the Primary Key field value identifying the record.</param>
    ''' <param name="dtfldLogDateTime">The <b>Date</b> holding the new fldLogDateTime field value.</param>
    ''' <param name="shtfldOperatorCode">The <b>Short</b> holding the new fldOperatorCode field value.</param>
    ''' <param name="strfldLogDescription">The <b>String</b> holding the new fldLogDescription field value.</param>
    ''' <param name="lngfldLogTypeID">The <b>Long</b> holding the new fldLogTypeID field value.</param>
    ''' <remarks>
    ''' The connection to the database is managed external to this routine.
    ''' It is not closed by this routine, but may be in an error condition.
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal lngfldLogID As Long, _
     ByVal dtfldLogDateTime As Date, _
     ByVal shtfldOperatorCode As Short, _
     ByVal strfldLogDescription As String, _
     ByVal lngfldLogTypeID As Long)
        ' stTransaction must be the pending transaction of scConnection. The UPDATE then commits
        ' or rolls back with it, and the caller decides which.
        Try
            ' Set up the SQL statement.
            Dim strSQL As String
            strSQL = "UPDATE [Log] SET [fldLogDateTime] = @fldLogDateTime, [fldOperatorCode] = @fldOperatorCode, [fldLogDescription] = @fldLogDescription, [fldLogTypeID] = @fldLogTypeID WHERE [fldLogID] = @fldLogID"

            ' Create the SqlCommand and its parameters.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = dtfldLogDateTime
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = shtfldOperatorCode
                If strfldLogDescription Is Nothing Then
                    scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = DBNull.Value
                Else
                    scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = strfldLogDescription
                End If
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = lngfldLogTypeID

                ' Execute the UPDATE
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates a record in the Log table under transaction control.</summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the database connection.</param>
    ''' <param name="stTransaction">The <b>SqlTransaction</b> object defining the transaction boundaries.</param>
    ''' <param name="drRow">The <b>clsDbLog.clsDrLog</b> (DataRow) object holding the new field values.</param>
    ''' <remarks>
    ''' The connection to the database is managed external to this routine.
    ''' It is not closed by this routine, but may be in an error condition.
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal drRow As clsDbLog.clsDrLog)
        Try
            ' Set up the SQL statement.
            Dim strSQL As String
            strSQL = "UPDATE [Log] " & _
             "SET [fldLogDateTime] = @fldLogDateTime, [fldOperatorCode] = @fldOperatorCode, " & _
             "[fldLogDescription] = @fldLogDescription, [fldLogTypeID] = @fldLogTypeID" & _
             " WHERE [fldLogID] = @fldLogID"

            ' Create the SqlCommand and its parameters.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogID)
                scCommand.Parameters.Add("@fldLogDateTime", SqlDbType.DateTime).Value = drRow(FieldNamefldLogDateTime)
                scCommand.Parameters.Add("@fldOperatorCode", SqlDbType.SmallInt).Value = drRow(FieldNamefldOperatorCode)
                scCommand.Parameters.Add("@fldLogDescription", SqlDbType.NVarChar).Value = drRow(FieldNamefldLogDescription)
                scCommand.Parameters.Add("@fldLogTypeID", SqlDbType.BigInt).Value = drRow(FieldNamefldLogTypeID)

                ' Execute the UPDATE
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Updates a record in the Log table under transaction control.</summary>
    ''' <param name="scConnection">A <b>SqlConnection</b> object specifying the database connection.</param>
    ''' <param name="stTransaction">The <b>SqlTransaction</b> object defining the transaction boundaries.</param>
    ''' <param name="lngfldLogID">The <b>Long</b> holding the Primary Key field value identifying the record.</param>
    ''' <param name="aspParams">Optional PARAMETER ARRAY of <b>SqlParameter</b> specifying the fields to be updated.</param>
    ''' <remarks>
    ''' The connection to the database is managed external to this routine.
    ''' It is not closed by this routine, but may be in an error condition.
    ''' <para>
    ''' EXAMPLE: Update the description of a Log record.
    ''' <code>
    ''' clsDbLog.Update(scConnection, stTransaction, 5, _
    '''  new SqlParameter("@fldLogDescription", description))
    ''' </code>
    ''' </para>
    ''' </remarks>
    Friend Shared Sub Update(ByVal scConnection As SqlConnection, _
     ByVal stTransaction As SqlTransaction, _
     ByVal lngfldLogID As Long, _
     ByVal ParamArray aspParams() As SqlParameter)
        ' aspParams must specify as @ParameterName a field name in the Log table
        Dim strSQL As String
        Dim strSet As New List(Of String)
        Try
            ' Same column-from-name rule as the other ParamArray Update overloads, run inside
            ' stTransaction.
            For Each sp As SqlParameter In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    strSet.Add("[" & sp.ParameterName.TrimStart("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strSet.Count = 0 Then Exit Sub

            ' Set up the SQL statement.
            strSQL = "UPDATE [Log] SET " & String.Join(", ", strSet.ToArray()) & " WHERE [fldLogID] = @fldLogID"

            ' Create the SqlCommand and its parameters.
            Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' Add the parameters.
                scCommand.Parameters.Add("@fldLogID", SqlDbType.BigInt).Value = lngfldLogID
                ' These SqlParameter objects join this command's collection, so they cannot be in
                ' another command's collection at the same time.
                scCommand.Parameters.AddRange(aspParams)

                ' Execute the UPDATE
                scCommand.ExecuteNonQuery()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.Update: Error updating record in table ""Log"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>Returns the first matching record in Log table formatted as a clsDrLog (DataRow) object.</summary>
    ''' <returns>
    ''' <para>
    ''' On success, the <b>clsDbLog.clsDrLog</b> (DataRow) object containing the returned record's
    ''' field values; otherwise returns <b>Nothing</b>.
    ''' </para>
    ''' </returns>
    ''' <remarks>Properties may be by key or index number.</remarks>
    Friend Shared Function GetDataRow() As clsDbLog.clsDrLog
        ' There is no WHERE and no ORDER BY, so the "first" record is whichever row the server
        ' returns first. Which row that is can change between calls.
        GetDataRow = Nothing
        Try
            ' Set up the SQL statement and open a connection to the database.
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            ' Open a connection to the database.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Fill the DataTable from the DataAdapter.
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daData As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtData As clsDbLog.clsDtLog = New clsDbLog.clsDtLog
                            daData.Fill(dtData)
                            ' Nothing means the table has no rows. Errors never return Nothing;
                            ' they are raised as ApplicationException.
                            If dtData.Rows.Count > 0 Then
                                GetDataRow = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the first record in Log table matching the specified criteria formatted as a clsDrLog (DataRow) object.</summary>
    ''' <param name="aspParams">Optional PARAMETER ARRAY of <b>SqlParameter</b> limiting the records returned.</param>
    ''' <returns>
    ''' <para>
    ''' On success, the <b>clsDbLog.clsDrLog</b> (DataRow) object containing the returned record's
    ''' field values; otherwise returns <b>Nothing</b>.
    ''' </para>
    ''' </returns>
    ''' <remarks>Properties may be by key or index number.</remarks>
    ''' <remarks>
    ''' EXAMPLE: Return the Log record having fldLogID 5.
    ''' <code>
    ''' Dim drLog As clsDbLog.clsDrLog = clsDbLog.GetDataRow( _
    '''  New SqlParameter("@fldLogID", 5))
    ''' </code>
    ''' </remarks>
    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlParameter) As clsDbLog.clsDrLog
        ' aspParams must specify as @ParameterName a field name in the Log table
        GetDataRow = Nothing
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strWhere As New List(Of String)

            ' Set up the SQL statement and open a connection to the database.
            strSQL = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            ' Conditions are joined with AND. For example, @fldLogTypeID and @fldOperatorCode give
            ' "WHERE [fldLogTypeID] = @fldLogTypeID AND [fldOperatorCode] = @fldOperatorCode". An
            ' empty aspParams adds no WHERE, which returns the first row of the whole table. A
            ' DBNull value compares with "= NULL", which matches no row under the default
            ' ANSI_NULLS setting.
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                Else
                    ' Trim removes '@' from both ends of the name, so the name must equal a column
                    ' of the Log table.
                    strWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Open a connection to the database.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Fill the DataTable from the DataAdapter.
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Add the parameters to fill in the blanks in the WHERE clause (if any are passed).
                    scCommand.Parameters.AddRange(aspParams)

                    Using daData As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtData As clsDbLog.clsDtLog = New clsDbLog.clsDtLog
                            daData.Fill(dtData)
                            ' Only the first matching row is returned, and no ORDER BY is applied,
                            ' so with several matches the row returned is not fixed.
                            If dtData.Rows.Count > 0 Then
                                GetDataRow = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the first record in Log table matching the specified criteria formatted as a clsDrLog (DataRow) object using SqlParameter providing Like comparison for strings.</summary>
    ''' <param name="aspParams">Optional PARAMETER ARRAY of <b>SqlParameter</b> limiting the records returned.</param>
    ''' <returns>
    ''' <para>
    ''' On success, the <b>clsDbLog.clsDrLog</b> (DataRow) object containing the returned record's
    ''' field values; otherwise returns <b>Nothing</b>.
    ''' </para>
    ''' </returns>
    ''' <remarks>Properties may be by key or index number.</remarks>
    ''' <remarks>
    ''' EXAMPLE: Return first Log record having a description like "%Pump%".
    ''' <code>
    ''' Dim drLog As clsDbLog.clsDrLog = clsDbLog.GetDataRowLike( _
    '''  New SqlParameter("@fldLogDescription", "%Pump%"))
    ''' </code>
    ''' </remarks>
    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlParameter) As clsDbLog.clsDrLog
        ' aspParams must specify as @ParameterName a field name in the Log table
        GetDataRowLike = Nothing
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strWhere As New List(Of String)

            ' Set up the SQL statement and open a connection to the database.
            strSQL = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            ' The comparison depends on the runtime type of the value. String values use LIKE, so
            ' '%' and '_' act as wildcards, and "%Pump%" matches any description containing
            ' "Pump". Numbers, dates, DBNull and Nothing use "=".
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                ElseIf TypeOf sp.Value Is String Then
                    ' A string without wildcards behaves like an equality test. To match a literal
                    ' '%' or '_', it must be escaped in the value itself.
                    strWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
                Else
                    strWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Open a connection to the database.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Fill the DataTable from the DataAdapter.
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Add the parameters to fill in the blanks in the WHERE clause (if any are passed).
                    scCommand.Parameters.AddRange(aspParams)

                    Using daData As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtData As clsDbLog.clsDtLog = New clsDbLog.clsDtLog
                            daData.Fill(dtData)
                            If dtData.Rows.Count > 0 Then
                                GetDataRowLike = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns the Log record specified by the Primary Key formatted as a clsDrLog (DataRow) object.</summary>
    ''' <param name="lngfldLogID">The <b>Long</b> value specifying the record to return the values from.</param>
    ''' <returns>
    ''' <para>
    ''' On success, the <b>clsDbLog.clsDrLog</b> (DataRow) object containing the returned record's
    ''' field values; otherwise returns <b>Nothing</b>.
    ''' </para>
    ''' </returns>
    ''' <remarks>Properties may be by key or index number.</remarks>
    Friend Shared Function GetDataRow(ByVal lngfldLogID As Long) As clsDbLog.clsDrLog
        GetDataRow = Nothing
        Try
            ' Set up the SQL statement and open a connection to the database.
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"

            ' Open a connection to the database.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Fill the DataTable from the DataAdapter.
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Add the parameters to fill in the blanks in the WHERE clause.
                    scCommand.Parameters.AddWithValue("@fldLogID", lngfldLogID)

                    Using daData As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        Using dtData As clsDbLog.clsDtLog = New clsDbLog.clsDtLog
                            daData.Fill(dtData)
                            ' fldLogID identifies a single record, so at most one row is expected.
                            ' Nothing means no record has that key.
                            If dtData.Rows.Count > 0 Then
                                GetDataRow = dtData.Rows(0)
                            End If
                        End Using
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns all records in Log table.</summary>
    ''' <returns>
    ''' <para>
    ''' On success, the <b>clsDbLog.clsDtLog</b> (DataTable) object containing the returned records'
    ''' field values; otherwise, <b>Nothing</b>.
    ''' </para>
    ''' </returns>
    Friend Shared Function GetDataTable() As clsDbLog.clsDtLog
        Try
            ' Set up the SQL statement and open a connection to the database.
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            ' Open a connection to the database.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Fill the DataTable from the DataAdapter.
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daData As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' The table is created before Fill, so with no records the caller receives
                        ' an empty table, not Nothing. Errors are raised, not returned as Nothing.
                        GetDataTable = New clsDbLog.clsDtLog
                        daData.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns all records in Log table in column order.</summary>
    ''' <param name="strOrderBy">The field (column) names to sort by.</param>
    ''' <returns>
    ''' <para>
    ''' On success, the <b>clsDbLog.clsDtLog</b> (DataTable) object containing the returned records'
    ''' field values; otherwise, <b>Nothing</b>.
    ''' </para>
    ''' </returns>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDbLog.clsDtLog
        Try
            ' Allow only column names, each with an optional sort direction.
            If Not Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase) Then
                ' The catch block below also catches this exception and wraps it, so callers get
                ' an ApplicationException whose InnerException is this ArgumentException. A
                ' Nothing strOrderBy makes Regex.IsMatch throw, and that is wrapped the same way.
                Throw New ArgumentException("Invalid sort order: " & strOrderBy)
            End If

            ' Set up the SQL statement and open a connection to the database.
            Dim strSQL As String = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] ORDER BY " & strOrderBy

            ' Open a connection to the database.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Fill the DataTable from the DataAdapter.
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30

                    Using daData As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' Rows come back in the order given by strOrderBy. Columns not named in it
                        ' leave ties in server order.
                        GetDataTableSort = New clsDbLog.clsDtLog
                        daData.Fill(GetDataTableSort)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>Returns all records in Log table matching the specified criteria.</summary>
    ''' <param name="aspParams">Optional PARAMETER ARRAY of <b>SqlParameter</b> limiting the records returned.</param>
    ''' <returns>
    ''' <para>
    ''' On success, the <b>clsDbLog.clsDtLog</b> (DataTable) object containing the returned records'
    ''' field values; otherwise, <b>Nothing</b>.
    ''' </para>
    ''' </returns>
    ''' <remarks>
    ''' EXAMPLE:
    ''' <code>
    ''' Dim dtLogs As clsDbLog.clsDtLog = clsDbLog.GetDataTable( _
    '''  New SqlParameter("@fldLogTypeID", 5))
    ''' </code>
    ''' </remarks>
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDbLog.clsDtLog
        ' aspParams must specify as @ParameterName a field name in the Log table
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim strWhere As New List(Of String)

            ' Set up the SQL statement and open a connection to the database.
            strSQL = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"

            ' Conditions are built and joined with AND exactly as in the filtered GetDataRow. An
            ' empty aspParams returns every record.
            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException( _
                     "Parameter name missing leading '@'. " _
                     & "Parameter: " & sp.ParameterName)
                Else
                    strWhere.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If

            ' Open a connection to the database.
            Using scConnection As SqlConnection = New SqlConnection(Connection.PcsConnectionString)
                scConnection.Open()

                ' Fill the DataTable from the DataAdapter.
                Using scCommand As SqlCommand = New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    ' Add the parameters to fill in the blanks in the WHERE clause (if any are passed).
                    scCommand.Parameters.AddRange(aspParams)

                    Using daData As SqlDataAdapter = New SqlDataAdapter(scCommand)
                        ' No matches give an empty table, not Nothing.
                        GetDataTable = New clsDbLog.clsDtLog
                        daData.Fill(GetDataTable)
                    End Using
                End Using
                scConnection.Close()
            End Using

        Catch exThread As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException( _
             "clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

End Class
