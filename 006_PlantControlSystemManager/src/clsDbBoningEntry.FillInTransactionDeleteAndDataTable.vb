Imports System.Data.SqlClient
Imports System.Runtime.Serialization
Imports System.Globalization

Partial Friend NotInheritable Class clsDbBoningEntry
#Region "Methods"
    ''' <summary>
    ''' Fill a DataSet with data from the "BoningEntry" table.
    ''' </summary>
    ''' <remarks>The SELECT uses LIKE comparisons rather than = comparisons.</remarks>
    ''' <param name="dsDataSet">Instance of the DataSet class to fill.</param>
    ''' <param name="scConnection">SqlConnection instance.</param>
    ''' <param name="stTransaction">SqlTransaction instance.</param>
    ''' <param name="aspParams">0 or More SqlParameter instances to use for filtering the data retrieved.</param>
    ''' <exception cref="ApplicationException">If an error occurs populating the DataSet instance.</exception>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection _
                    , ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' Rows are added to the "BoningEntry" table of the data set; an existing table of that
        ' name is not cleared first. A transaction, if given, must belong to scConnection.
        Try
            ' Create a list of the WHERE statements that can then be concatenated together.
            Dim strWhereStatements As New List(Of String)

            ' Create an SQL statement for the select.
            Dim strCommand As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            ' Each parameter instance is later added to the command's parameter collection, so
            ' the same instances cannot be passed to a second call.
            Dim spParam As SqlParameter
            For Each spParam In aspParams
                ' The column name is taken from the parameter name, so it must be "@" followed
                ' by the exact column name, e.g. "@fldOperatorCode" gives "[fldOperatorCode] =
                ' @fldOperatorCode". The exception thrown here is caught by the general
                ' handler below and wrapped again.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' for string based fields build a like style WHERE criterion.
                If TypeOf spParam.Value Is String Then
                    ' String values get LIKE, so the caller supplies any wildcards, e.g.
                    ' LikeParamfldBoningEntryBodyNumber turns "AB" into "%AB%". DBNull and all
                    ' other values are not String and take the equality branch.
                    strWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' for other types just use equality.
                    strWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next

            ' If the has been at least one WHERE criteria specified then add a WHERE clause.
            If strWhereStatements.Count > 0 Then
                ' All criteria must hold, e.g. "WHERE [fldBoningEntryBodyNumber] LIKE
                ' @fldBoningEntryBodyNumber AND [fldOperatorCode] = @fldOperatorCode". With no
                ' parameters every row is selected.
                strCommand += " WHERE " + Join(strWhereStatements.ToArray(), " AND ")
            End If

            ' Create the SqlCommand instance and set the timeout to be larger.
            Using cmdSelect As New SqlCommand(strCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                ' Add all parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlAdapter.  This will open and close the SqlConnection.
                Using adAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the datable.
                    adAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as is so the general handler below does not wrap it.
            Throw

        Catch Ex As Exception
            ' Any other failure, including the name check above, is wrapped with the original
            ' kept as the inner exception.
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the "BoningEntry" table with a LIKE style WHERE 
    ''' condition, sorted by a specific field.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to contain the data.</param>
    ''' <param name="strOrderBy">Sort order definition.</param>
    ''' <param name="scConnection">SqlConnection instance.</param><param name="stTransaction">SqlTransaction instance.</param><param name="aspParams">0 or More SqlParameter instances to use for filtering the data retrieved.</param>
    ''' <exception cref="ApplicationException">If an error occurs populating the DataSet instance.</exception>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String _
                    , ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
                    , ByVal ParamArray aspParams() As SqlParameter)
        Try
            ' Create a list of the WHERE statements that can then be concatenated together.
            Dim strWhereStatements As New List(Of String)

            ' Create an SQL statement for the select.
            Dim strCommand As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry]"

            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' for string based fields build a like style WHERE criterion.
                If TypeOf spParam.Value Is String Then
                    ' As in FillLike, strings are compared with LIKE and all other values with
                    ' equality.
                    strWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] LIKE " + spParam.ParameterName)
                Else
                    ' for other types just use equality.
                    strWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                End If
            Next

            ' If the has been at least one WHERE criteria specified then add a WHERE clause.
            If strWhereStatements.Count > 0 Then
                ' ORDER BY must follow WHERE, so the sort clause is appended only after the
                ' criteria are in place.
                strCommand += " WHERE " + Join(strWhereStatements.ToArray(), " AND ")
            End If

            ' Add the ordering clause.
            strCommand += " ORDER BY " + OrderByTerm(strOrderBy)

            ' Create the SqlCommand instance and set the timeout to be larger.
            Using cmdSelect As New SqlCommand(strCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                ' Add all parameters.
                cmdSelect.Parameters.AddRange(aspParams)

                ' Create the SqlAdapter.
                Using adAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the datable.
                    adAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fill a DataSet with data from the "BoningEntry" table.
    ''' </summary>
    ''' <remarks>The SELECT uses = comparisons (not LIKE comparisons).</remarks>
    ''' <param name="dsDataSet">Instance of the DataSet class to fill.</param>
    ''' <param name="scConnection">SqlConnection instance.</param>
    ''' <param name="stTransaction">SqlTransaction instance.</param>
    ''' <param name="lngfldBoningEntryID">Value for parameter "BoningEntryID".</param>
    ''' <exception cref="ApplicationException">If an error occurs populating the DataSet instance.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection _
                    , ByVal stTransaction As SqlTransaction, ByVal lngfldBoningEntryID As Long)
        ' Only the row with this fldBoningEntryID is read, and it is appended to any rows
        ' already in the "BoningEntry" table of the set.
        Try
            ' Create an SQL statement for the select.
            Dim strCommand As String = "SELECT [fldBoningEntryID], [fldBoningEntryDate], [fldOperatorCode], [fldBoningEntryWeight], [fldBoningEntryBodyNumber], [fldBoningEntryStatusID], [fldBoningEntrySize] FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"
            ' AddWithValue below infers BigInt from the Long argument, the same type
            ' ParamfldBoningEntryID sets.
            Using cmdSelect As New SqlCommand(strCommand, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30

                ' Define parameter @BoningEntryID
                cmdSelect.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                ' Create the SqlAdapter.  This will open and close the SqlConnection.
                Using adAdapter As New SqlDataAdapter(cmdSelect)

                    ' Fill the datable.
                    adAdapter.Fill(dsDataSet, "BoningEntry")
                End Using
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Fill: Error retrieving data from table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete a row of data from the "BoningEntry" table using primary key.
    ''' </summary>
    ''' <param name="lngfldBoningEntryID">Value for parameter "BoningEntryID".</param>
    ''' <exception cref="ApplicationException">If an error occurs deleting the data.</exception>
    Friend Shared Sub Delete(lngfldBoningEntryID As Long)
        ' Uses its own connection from modGlobals.Connection.PcsConnectionString, so the
        ' delete commits at once and takes no part in a caller's transaction. An id with no
        ' row deletes nothing and raises no error.
        Try
            ' Create an SQL statement for the delete.
            Dim strCommand As String = "DELETE FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"

            ' Create the objects which implement the IDisposable interface.
            Using cnMain As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' Open the connection.
                cnMain.Open()

                Using cmdDelete As New SqlCommand(strCommand, cnMain)
                    cmdDelete.CommandTimeout = 30

                    ' Define parameter @BoningEntryID
                    cmdDelete.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                    ' Execute the command.
                    cmdDelete.ExecuteNonQuery()
                End Using

                ' Close the connection.  Using blocks automatically dispose.
                cnMain.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Delete: Error deleting data from table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete rows from the "BoningEntry" table with explicit values for parameters.
    ''' </summary>
    ''' <remarks>Using this function can be dangerous as rows from the table will be deleted
    ''' without any further checking.  It is recommended to use the other Delete method version.</remarks>
    ''' <param name="aspParams">0 or More SqlParameter instances to use for filtering the data deleted.</param>
    ''' <exception cref="ApplicationException">If an error occurs deleting the data.</exception>
    Friend Shared Sub Delete(ParamArray aspParams() As SqlParameter)
        Try
            ' Create a list of the WHERE statements that can then be concatenated together.
            Dim strWhereStatements As New List(Of String)

            ' Create an SQL statement for the delete.
            Dim strCommand As String = "DELETE FROM [BoningEntry]"

            ' Create the objects which implement the IDisposable interface.
            Using cnMain As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before the name checks; if one fails, the Using
                ' block still closes it.
                cnMain.Open()

                Dim spParam As SqlParameter
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                    End If

                    ' Deletes always use equality, even for string values, so a value built by
                    ' LikeParamfldBoningEntryBodyNumber is matched literally, e.g. "%AB%" only
                    ' matches that exact text.
                    strWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
                Next

                ' If the has been at least one WHERE criteria specified then add a WHERE clause.
                If strWhereStatements.Count > 0 Then
                    ' With no parameters the WHERE clause is left off and every row in the
                    ' table is deleted.
                    strCommand += " WHERE " + Join(strWhereStatements.ToArray(), " AND ")
                End If

                ' Create the SqlCommand instance and set the timeout to be larger.
                Using cmdDelete As New SqlCommand(strCommand, cnMain)
                    cmdDelete.CommandTimeout = 30

                    ' Add all parameters.
                    cmdDelete.Parameters.AddRange(aspParams)

                    ' Execute the command.
                    cmdDelete.ExecuteNonQuery()
                End Using

                ' Close the connection.  Using blocks automatically dispose.
                cnMain.Close()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Delete: Error deleting data from table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete a row of data from the "BoningEntry" table based on primary key.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance.</param><param name="lngfldBoningEntryID">Value for parameter "BoningEntryID".</param>
    ''' <exception cref="ApplicationException">If an error occurs deleting the data.</exception>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, lngfldBoningEntryID As Long)
        ' The caller owns scConnection: it must already be open and is left open. If it has a
        ' pending transaction, use the overload that takes the transaction, since a command
        ' without it cannot run on that connection.
        Try
            ' Create an SQL statement for the delete.
            Dim strCommand As String = "DELETE FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"
            Using cmdDelete As New SqlCommand(strCommand, scConnection)
                cmdDelete.CommandTimeout = 30

                ' Define parameter @BoningEntryID
                cmdDelete.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                ' Execute the command.
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Delete: Error deleting data from table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete rows from the "BoningEntry" table with explicit values for parameters.
    ''' </summary>
    ''' <remarks>Using this function can be dangerous as rows from the table will be deleted
    ''' without any further checking.  It is recommended to use the other Delete method version.</remarks>
    ''' <param name="scConnection">SqlConnection instance.</param><param name="aspParams">0 or More SqlParameter instances to use for filtering the data deleted.</param>
    ''' <exception cref="ApplicationException">If an error occurs deleting the data.</exception>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        ' Same ownership as the single key overload: scConnection must be open and is not
        ' closed here.
        Try
            ' Create a list of the WHERE statements that can then be concatenated together.
            Dim strWhereStatements As New List(Of String)

            ' Create an SQL statement for the delete.
            Dim strCommand As String = "DELETE FROM [BoningEntry]"

            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Equality only, as in the other criteria deletes.
                strWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next

            ' If the has been at least one WHERE criteria specified then add a WHERE clause.
            If strWhereStatements.Count > 0 Then
                ' With no parameters the WHERE clause is left off and every row in the table
                ' is deleted.
                strCommand += " WHERE " + Join(strWhereStatements.ToArray(), " AND ")
            End If

            ' Create the SqlCommand instance and set the timeout to be larger.
            Using cmdDelete As New SqlCommand(strCommand, scConnection)
                cmdDelete.CommandTimeout = 30

                ' Add all parameters.
                cmdDelete.Parameters.AddRange(aspParams)

                ' Execute the command.
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Delete: Error deleting data from table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete a row of data in the "BoningEntry" table by primary key using a transaction.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection instance.</param><param name="stTransaction">SqlTransaction instance.</param><param name="lngfldBoningEntryID">Value for parameter "BoningEntryID".</param>
    ''' <exception cref="ApplicationException">If an error occurs deleting the data.</exception>
    Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, lngfldBoningEntryID As Long)
        ' The delete runs inside stTransaction, which must belong to scConnection; commit or
        ' rollback is left to the caller.
        Try
            ' Create an SQL statement for the delete.
            Dim strCommand As String = "DELETE FROM [BoningEntry] WHERE [fldBoningEntryID] = @fldBoningEntryID"
            Using cmdDelete As New SqlCommand(strCommand, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30

                ' Define parameter @BoningEntryID
                cmdDelete.Parameters.AddWithValue("@fldBoningEntryID", lngfldBoningEntryID)

                ' Execute the command.
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Delete: Error deleting data from table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Delete rows in the "BoningEntry" table with explicit values for parameters using a transaction.
    ''' </summary>
    ''' <remarks>Using this function can be dangerous as rows from the table will be deleted
    ''' without any further checking.  It is recommended to use the other Delete method version.</remarks>
    ''' <param name="scConnection">SqlConnection instance.</param><param name="stTransaction">SqlTransaction instance.</param><param name="aspParams">0 or More SqlParameter instances to use for filtering the data deleted.</param>
    ''' <exception cref="ApplicationException">If an error occurs deleting the data.</exception>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction _
                    , ParamArray aspParams() As SqlParameter)
        Try
            ' Create a list of the WHERE statements that can then be concatenated together.
            Dim strWhereStatements As New List(Of String)

            ' Create an SQL statement for the delete.
            Dim strCommand As String = "DELETE FROM [BoningEntry]"

            Dim spParam As SqlParameter
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                strWhereStatements.Add("[" + spParam.ParameterName.Trim("@"c) + "] = " + spParam.ParameterName)
            Next

            ' If the has been at least one WHERE criteria specified then add a WHERE clause.
            If strWhereStatements.Count > 0 Then
                ' As in the other criteria deletes, an empty parameter list removes every row,
                ' here within the caller's transaction.
                strCommand += " WHERE " + Join(strWhereStatements.ToArray(), " AND ")
            End If

            ' Create the SqlCommand instance and set the timeout to be larger.
            Using cmdDelete As New SqlCommand(strCommand, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30

                ' Add all parameters.
                cmdDelete.Parameters.AddRange(aspParams)

                ' Execute the command.
                cmdDelete.ExecuteNonQuery()
            End Using
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.Delete: Error deleting data from table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lookup a row of data from the "BoningEntry" table using a string query.
    ''' DataRow is returned if found, otherwise Nothing is returned.
    ''' </summary>
    ''' <remarks>The string to search on must be formatted first for the various data types.</remarks>
    ''' <param name="dtTable">DataTable to be searched.</param><param name="aspParams">0 or More SqlParameter instances to use for filtering the data retrieved.</param>
    ''' <exception cref="ApplicationException">If an error occurs searching for the data.</exception>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtBoningEntry _
                    , ParamArray aspParams() As SqlParameter) As clsDrBoningEntry
        ' Searches rows already loaded in dtTable with a DataTable.Select expression, not SQL;
        ' nothing is read from the database.
        Dim strWhereStatements As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrSelectedDataRows() As clsDrBoningEntry
        Try
            ' Build array of where statements to run search with.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Based on the type of the parameter, build up the where clause attempting to handle various kinds of data.
                If TypeOf spParam.Value Is String Then
                    ' The column name is the parameter name minus its first character. Quotes
                    ' are doubled to stay inside the literal, e.g. AB'C becomes 'AB''C'.
                    ' String is tested first so text such as "0123" stays quoted instead of
                    ' being treated as a number.
                    strWhereStatements.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr gives True or False, which the Select expression reads as Boolean
                    ' literals.
                    strWhereStatements.Add(spParam.ParameterName.Substring(1) + " = " + CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf spParam.Value Is Date Then
                    strWhereStatements.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Invariant culture keeps the decimal point as ".", e.g. 12.5 gives
                    ' "fldBoningEntryWeight = 12.5" whatever the user's regional settings.
                    strWhereStatements.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    strWhereStatements.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString() + "'")
                Else
                    ' DBNull and other unsupported values end here; a value of Nothing fails
                    ' already at GetType. Both are wrapped again by the handler below.
                    Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType().ToString() + "' on field [" + spParam.ParameterName.Substring(1) + "]")
                End If
            Next

            ' Return the row from the table.
            adrSelectedDataRows = CType(dtTable.Select(String.Join(" AND ", strWhereStatements.ToArray())), clsDrBoningEntry())
            ' Only the first matching row is returned; further matches are ignored. With no
            ' parameters the filter is empty, Select returns every row, and the first row of
            ' the table comes back.
            If adrSelectedDataRows Is Nothing OrElse adrSelectedDataRows.Length = 0 Then
                Return Nothing
            Else
                Return adrSelectedDataRows(0)
            End If
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.LookupDataRowFromTable: Error filtering data in table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Function

    ''' <summary>
    ''' Lookup rows of data from the "BoningEntry" table using a DataRowFilter.
    ''' Returns a DataTable containing all the data that satisifies the filter.
    ''' </summary>
    ''' <remarks>The string to search on must be formatted first for the various data types.</remarks>
    ''' <param name="dtTable">DataTable to be searched.</param><param name="aspParams">0 or More SqlParameter instances to use for filtering the data retrieved.</param>
    ''' <exception cref="ApplicationException">If an error occurs searching for the data.</exception>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtBoningEntry _
                    , ParamArray aspParams() As SqlParameter) As clsDtBoningEntry

        Dim strWhereStatements As New List(Of String)
        Dim spParam As SqlParameter
        Dim adrSelectedDataRows() As clsDrBoningEntry
        Dim drBoningEntry As clsDrBoningEntry
        Dim nwDataTable As clsDtBoningEntry
        Try
            ' A new table from the default constructor, so the result is never Nothing; no
            ' match gives an empty table.
            nwDataTable = New clsDtBoningEntry()

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If

                ' Based on the type of the parameter, build up the where clause attempting to handle various kinds of data.
                If TypeOf spParam.Value Is String Then
                    ' Same expression rules as LookupDataRowFromTable.
                    strWhereStatements.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    strWhereStatements.Add(spParam.ParameterName.Substring(1) + " = " + CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf spParam.Value Is Date Then
                    strWhereStatements.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    strWhereStatements.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    strWhereStatements.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString() + "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType().ToString() + "' on field [" + spParam.ParameterName.Substring(1) + "]")
                End If
            Next

            ' Copy rows into new datatable.
            adrSelectedDataRows = CType(dtTable.Select(String.Join(" AND ", strWhereStatements.ToArray())), clsDrBoningEntry())
            If Not adrSelectedDataRows Is Nothing Then
                For Each drBoningEntry In adrSelectedDataRows
                    ' ImportRow copies the row's values and state into the new table; dtTable
                    ' itself is not changed.
                    nwDataTable.ImportRow(drBoningEntry)
                Next
            End If

            ' Return results.
            Return nwDataTable
        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbBoningEntry.LookupDataTableFromTable: Error filtering data in table ""BoningEntry"": " + Ex.Message, Ex)
        End Try
    End Function
#End Region

#Region "Parameters"
    ''' <summary>
    ''' Create an instance of a parameter for the [BoningEntryID] column.
    ''' </summary>
    Friend Shared Function ParamfldBoningEntryID(ByVal lngfldBoningEntryID As Long) As SqlParameter
        ' BigInt matches Long. The parameter names in this region must stay "@" plus the
        ' column name, because the criteria methods derive the column from them.
        Return New SqlParameter With { _
                    .ParameterName = "@fldBoningEntryID", _
                    .SqlDbType = Data.SqlDbType.BigInt, _
                    .Value = lngfldBoningEntryID _
                }
    End Function

    ''' <summary>
    ''' Create an instance of a parameter for the [BoningEntryDate] column.
    ''' </summary>
    Friend Shared Function ParamfldBoningEntryDate(ByVal dtfldBoningEntryDate As Date) As SqlParameter
        Return New SqlParameter With { _
                    .ParameterName = "@fldBoningEntryDate", _
                    .SqlDbType = Data.SqlDbType.DateTime, _
                    .Value = dtfldBoningEntryDate _
                }
    End Function

    ''' <summary>
    ''' Create an instance of a parameter for the [OperatorCode] column.
    ''' </summary>
    Friend Shared Function ParamfldOperatorCode(ByVal shtfldOperatorCode As Short) As SqlParameter
        Return New SqlParameter With { _
                    .ParameterName = "@fldOperatorCode", _
                    .SqlDbType = Data.SqlDbType.SmallInt, _
                    .Value = shtfldOperatorCode _
                }
    End Function

    ''' <summary>
    ''' Create an instance of a parameter for the [BoningEntryWeight] column.
    ''' </summary>
    Friend Shared Function ParamfldBoningEntryWeight(ByVal decfldBoningEntryWeight As Decimal) As SqlParameter
        ' Money keeps at most four decimal places, so finer weight values are rounded when
        ' sent.
        Return New SqlParameter With { _
                    .ParameterName = "@fldBoningEntryWeight", _
                    .SqlDbType = Data.SqlDbType.Money, _
                    .Value = decfldBoningEntryWeight _
                }
    End Function

    ''' <summary>
    ''' Create an instance of a parameter for the [BoningEntryBodyNumber] column.
    ''' </summary>
    Friend Shared Function ParamfldBoningEntryBodyNumber(ByVal strfldBoningEntryBodyNumber As String) As SqlParameter
        Dim spParameter As New SqlParameter

        spParameter.ParameterName = "@fldBoningEntryBodyNumber"
        spParameter.SqlDbType = Data.SqlDbType.VarChar
        ' A Value of Nothing makes the parameter count as not supplied, so a missing body
        ' number is sent as DBNull instead. Since DBNull is not a String, FillLike compares it
        ' with equality.
        If strfldBoningEntryBodyNumber Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = strfldBoningEntryBodyNumber
        End If

        Return spParameter
    End Function

    ''' <summary>
    ''' Create an instance of parameter for the [BoningEntryBodyNumber] column for use in a LIKE comparison.
    ''' </summary>
    Friend Shared Function LikeParamfldBoningEntryBodyNumber(ByVal strfldBoningEntryBodyNumber As String) As SqlParameter
        ' Wraps the value in % for a contains match and escapes a literal %, _ or [ as [%],
        ' [_] or [[], e.g. "12%3" becomes "%12[%]3%". The argument must not be Nothing, since
        ' Replace is called on it. It has the same name as the exact parameter, so pass only
        ' one of the two to a call.
        Return New SqlParameter With { _
                    .ParameterName = "@fldBoningEntryBodyNumber", _
                    .SqlDbType = Data.SqlDbType.VarChar, _
                    .Value = "%" + EscapeLikeWildcards(strfldBoningEntryBodyNumber) + "%" _
                }
    End Function

    ''' <summary>
    ''' Create an instance of a parameter for the [BoningEntryStatusID] column.
    ''' </summary>
    Friend Shared Function ParamfldBoningEntryStatusID(ByVal lngfldBoningEntryStatusID As Nullable(Of Long)) As SqlParameter
        Dim spParameter As New SqlParameter

        spParameter.ParameterName = "@fldBoningEntryStatusID"
        spParameter.SqlDbType = Data.SqlDbType.BigInt
        ' Same null handling as the body number; a Long? with a value is stored as a plain
        ' Long.
        If lngfldBoningEntryStatusID Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = lngfldBoningEntryStatusID
        End If

        Return spParameter
    End Function

    ''' <summary>
    ''' Create an instance of a parameter for the [BoningEntrySize] column.
    ''' </summary>
    Friend Shared Function ParamfldBoningEntrySize(ByVal decfldBoningEntrySize As Nullable(Of Decimal)) As SqlParameter
        Dim spParameter As New SqlParameter

        spParameter.ParameterName = "@fldBoningEntrySize"
        ' Size is also sent as Money, with four decimal places.
        spParameter.SqlDbType = Data.SqlDbType.Money
        If decfldBoningEntrySize Is Nothing Then
            spParameter.Value = DBNull.Value
        Else
            spParameter.Value = decfldBoningEntrySize
        End If

        Return spParameter
    End Function
#End Region

#Region "Table level class"
    ''' <summary>
    ''' Strongly typed DataTable containing "BoningEntry" data.
    ''' </summary>
    Partial Friend Class clsDtBoningEntry
        Inherits TypedTableBase(Of clsDrBoningEntry)

#Region "Fields"
        ' Holds a reference to the fldBoningEntryID column.

        ' Holds a reference to the fldBoningEntryDate column.

        ' Holds a reference to the fldOperatorCode column.

        ' Holds a reference to the fldBoningEntryWeight column.

        ' Holds a reference to the fldBoningEntryBodyNumber column.

        ' Holds a reference to the fldBoningEntryStatusID column.

        ' Holds a reference to the fldBoningEntrySize column.
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Default constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' This name matches the one used by the Fill methods, so when this table is in the
            ' data set the filled rows go into it.
            Me.TableName = "BoningEntry"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Constructor for an existing table.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            ' Only settings that differ from the source's DataSet are copied, so matching ones
            ' stay inherited from whichever DataSet this table joins. table must belong to a
            ' DataSet, since its DataSet is read here. Columns are not copied.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' .Net Serialization constructor
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' Column definition for the fldBoningEntryID column.
        ''' </summary>
        Public ReadOnly Property fldBoningEntryIDColumn() As DataColumn
            Get
                Return Me.m_dcfldBoningEntryID
            End Get
        End Property

        ''' <summary>
        ''' Column definition for the fldBoningEntryDate column.
        ''' </summary>
        Public ReadOnly Property fldBoningEntryDateColumn() As DataColumn
            Get
                Return Me.m_dcfldBoningEntryDate
            End Get
        End Property

        ''' <summary>
        ''' Column definition for the fldOperatorCode column.
        ''' </summary>
        Public ReadOnly Property fldOperatorCodeColumn() As DataColumn
            Get
                Return Me.m_dcfldOperatorCode
            End Get
        End Property

        ''' <summary>
        ''' Column definition for the fldBoningEntryWeight column.
        ''' </summary>
        Public ReadOnly Property fldBoningEntryWeightColumn() As DataColumn
            Get
                Return Me.m_dcfldBoningEntryWeight
            End Get
        End Property

        ''' <summary>
        ''' Column definition for the fldBoningEntryBodyNumber column.
        ''' </summary>
        Public ReadOnly Property fldBoningEntryBodyNumberColumn() As DataColumn
            Get
                Return Me.m_dcfldBoningEntryBodyNumber
            End Get
        End Property

        ''' <summary>
        ''' Column definition for the fldBoningEntryStatusID column.
        ''' </summary>
        Public ReadOnly Property fldBoningEntryStatusIDColumn() As DataColumn
            Get
                Return Me.m_dcfldBoningEntryStatusID
            End Get
        End Property

        ''' <summary>
        ''' Column definition for the fldBoningEntrySize column.
        ''' </summary>
        Public ReadOnly Property fldBoningEntrySizeColumn() As DataColumn
            Get
                Return Me.m_dcfldBoningEntrySize
            End Get
        End Property

        ''' <summary>
        ''' Return the count of the total number of BoningEntryRows
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Return a strongly typed row by number.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrBoningEntry
            Get
                ' The cast needs a row created as clsDrBoningEntry; an index outside 0 to
                ' Count - 1 throws.
                Return CType(Me.Rows(index), clsDrBoningEntry)
            End Get
        End Property
#End Region

#Region "Events"
        ''' <summary>
        ''' Occurs when a row is being changed.
        ''' </summary>
        Public Event BoningEntryRowChanging As BoningEntryRowChangeEventHandler
#End Region
    End Class
#End Region
End Class
