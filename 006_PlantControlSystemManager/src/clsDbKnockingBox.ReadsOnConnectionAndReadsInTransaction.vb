' Reads rows of the KnockingBox table through ADO.NET and returns them as a typed dataset, a typed
' data table or a single typed row. Every method selects the same fixed list of fourteen columns
' and differs only in how it filters: by the key, by caller-supplied SqlParameters whose names
' double as column names, or not at all. Some variants match string parameters with LIKE, some
' append an ORDER BY that is checked against SortListOrBlankPattern and built by OrderByTerm, and
' some enlist the command in the caller's SqlTransaction. The caller owns the connection and any
' transaction, while each method creates, fills from and disposes its own SqlCommand and
' SqlDataAdapter. Any failure other than a thread abort is rethrown as an ApplicationException
' that wraps the original error.
Partial Friend NotInheritable Class clsDbKnockingBox

    ''' <summary>
    ''' Returns a clsDsKnockingBox filled with the rows that match every parameter, sorted by
    ''' strOrderBy. With no parameters the query has no WHERE clause and returns the whole table,
    ''' still sorted.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsKnockingBox
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereClauses As New List(Of String)

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"

            ' Each parameter's name, minus the '@', becomes the column it filters, so callers must
            ' name parameters after real columns. An unknown name is only rejected by the server
            ' when the query runs, and that error is wrapped by the handler below.
            For Each spParam In aspParams
                ' This exception is raised inside the Try block, so the general handler below
                ' catches it and rewraps it with the method prefix and the table name in front of
                ' this text.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)

                ' Only a String value selects LIKE. Nothing, DBNull, numbers, dates and Booleans
                ' fall to the equality branch, because TypeOf Nothing Is String is False.
                If TypeOf spParam.Value Is String Then
                    ' Trim removes '@' from both ends of the name. For example,
                    ' "@fldKnockingBoxEarTag" with value "AB%" yields "[fldKnockingBoxEarTag] LIKE
                    ' @fldKnockingBoxEarTag", and the value itself stays a parameter rather than
                    ' being written into the SQL text.
                    lstWhereClauses.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    ' A non-string value, for example @fldKnockingBoxProcessed = True, yields
                    ' "[fldKnockingBoxProcessed] = @fldKnockingBoxProcessed".
                    lstWhereClauses.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            ' The Count check keeps an empty filter from producing a bare " WHERE ", which would
            ' be invalid SQL. With two parameters the clauses are joined as "a AND b", so a row
            ' must satisfy all of them.
            If lstWhereClauses.Count > 0 Then strSQL = strSQL & _
                    " WHERE " & Join(lstWhereClauses.ToArray, " AND ")

            ' The sort text is concatenated into the SQL rather than passed as a parameter, so it
            ' must match the pattern before it is used. Nothing skips the check and goes straight
            ' to OrderByTerm.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The ORDER BY is appended after the WHERE clause, so its position in the query does
            ' not depend on whether any filters were added.
            strSQL = strSQL & " ORDER BY " & OrderByTerm(strOrderBy)

            ' The command only borrows scConnection; disposing it here does not close or dispose
            ' the caller's connection.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                ' This value is in seconds. A query that runs longer raises a SqlException, which
                ' the general handler below wraps.
                scmdCommand.CommandTimeout = 30
                ' The same SqlParameter objects are attached to this command's collection. ADO.NET
                ' refuses a parameter that already belongs to another command's collection, so
                ' each call needs parameter objects that are not attached elsewhere.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsKnockingBox
                    ' Fill opens the connection if it is closed and closes it again afterwards; an
                    ' open connection is left open. Rows go into the dataset table named
                    ' KnockingBox, and Fill creates that table if the dataset has none by that
                    ' name.
                    sdaAdapter.Fill(dsDataSet, "KnockingBox")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Reads the row with the given key into a new clsDsKnockingBox. If no row has that key, the
    ''' KnockingBox table is still filled but empty, and the method does not return Nothing.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldKnockingBoxID As Long) As clsDsKnockingBox
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long value, so the key is sent as a
                ' bigint parameter.
                scmdCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsKnockingBox
                    sdaAdapter.Fill(dsDataSet, "KnockingBox")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Same key lookup as GetDataSet, but with an ORDER BY. Because the filter is on the key, the
    ''' sort only matters when more than one row shares that key value.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldKnockingBoxID As Long) As clsDsKnockingBox
        Try
            Dim strSQL As String

            ' The sort text is validated before the SQL is built, so an invalid expression throws,
            ' and is then wrapped, without ever reaching the server.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsKnockingBox
                    sdaAdapter.Fill(dsDataSet, "KnockingBox")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataSet: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query and fill as GetDataSet for a key; only the method named in the error
    ''' message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As System.Data.SqlClient.SqlConnection, ByVal lngfldKnockingBoxID As Long) As clsDsKnockingBox
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsKnockingBox
                    sdaAdapter.Fill(dsDataSet, "KnockingBox")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKnockingBox
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereClauses As New List(Of String)

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)

                ' With no parameters the list stays empty and the WHERE clause is omitted, so the
                ' call returns every row in the table.
                lstWhereClauses.Add("[" & _
                    spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then strSQL = strSQL & _
                    " WHERE " & Join(lstWhereClauses.ToArray, " AND ")

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                ' These parameters must not already belong to another command's collection, so
                ' callers should not pass the same objects to two calls.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsKnockingBox
                    sdaAdapter.Fill(dsDataSet, "KnockingBox")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Same as GetRecord with parameters, except that String values use LIKE. The caller supplies
    ''' any wildcards, and a string with no wildcards still matches as LIKE on that exact pattern.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsKnockingBox
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereClauses As New List(Of String)

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)

                ' The choice between LIKE and = is made per parameter, so one call can mix a LIKE
                ' on text with an equality test on a number or a date.
                If TypeOf spParam.Value Is String Then
                    lstWhereClauses.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then strSQL = strSQL & _
                    " WHERE " & Join(lstWhereClauses.ToArray, " AND ")

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dsDataSet As New clsDsKnockingBox
                    sdaAdapter.Fill(dsDataSet, "KnockingBox")
                    Return dsDataSet
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            ' The message prefix reads GetRecord for this LIKE variant as well.
            Throw New ApplicationException("clsDbKnockingBox.GetRecord: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of the whole table inside the caller's transaction, or Nothing when
    ''' the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction) _
    As clsDrKnockingBox
        Dim drDataRow As clsDrKnockingBox = Nothing
        Try
            Dim strSQL As String

            ' There is no WHERE or ORDER BY, so every row is transferred to keep only one. Which
            ' row comes first is whatever order the server returns.
            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"

            ' The command is given stTransaction because SQL Server rejects a command on a
            ' connection with a pending local transaction unless it is enlisted. Passing Nothing
            ' works when no transaction is open.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    ' The table is disposed when the Using block ends, but the row has already
                    ' been copied into drDataRow, and that row is what the method returns.
                    Using dtDataTable As New clsDtKnockingBox
                        sdaAdapter.Fill(dtDataTable)
                        ' Rows(0) is converted implicitly to clsDrKnockingBox, so the filled table
                        ' must produce rows of that type. An empty result leaves drDataRow as
                        ' Nothing.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
        ' Reached only when no exception was raised, so callers get either a row or Nothing, never
        ' a partly read result.
        Return drDataRow
    End Function

    ''' <summary>
    ''' Equality filter inside a transaction that returns only the first matching row. Extra matches
    ''' are read from the server and then discarded.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
    As clsDrKnockingBox
        Dim drDataRow As clsDrKnockingBox = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereClauses As New List(Of String)

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)

                lstWhereClauses.Add("[" & _
                    spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then strSQL = strSQL & _
                    " WHERE " & Join(lstWhereClauses.ToArray, " AND ")

            ' Both the connection and the transaction come from the caller, and neither is
            ' committed, rolled back or closed here.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtKnockingBox
                        sdaAdapter.Fill(dtDataTable)
                        ' Without an ORDER BY, when several rows match, the row that is returned
                        ' is not fixed by the query.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
        Return drDataRow
    End Function

    ''' <summary>
    ''' LIKE variant of the transactional single-row read. String parameters use LIKE and other
    ''' values use =, and the first matching row or Nothing is returned.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter) _
    As clsDrKnockingBox
        Dim drDataRow As clsDrKnockingBox = Nothing
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereClauses As New List(Of String)

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)

                ' Example: @fldKnockingBoxRFID = "982%" gives "[fldKnockingBoxRFID] LIKE
                ' @fldKnockingBoxRFID", which can match many rows, of which only the first is
                ' kept.
                If TypeOf spParam.Value Is String Then
                    lstWhereClauses.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName)
                Else
                    lstWhereClauses.Add("[" & _
                        spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
                End If
            Next
            If lstWhereClauses.Count > 0 Then strSQL = strSQL & _
                    " WHERE " & Join(lstWhereClauses.ToArray, " AND ")

            ' Enlisting in stTransaction lets the read see rows the caller has changed but not yet
            ' committed in that transaction.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtKnockingBox
                        sdaAdapter.Fill(dtDataTable)
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
        Return drDataRow
    End Function

    ''' <summary>
    ''' Key lookup inside the caller's transaction that returns the single typed row, or Nothing if
    ''' no row has that key.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal lngfldKnockingBoxID As Long) _
        As clsDrKnockingBox
        Dim drDataRow As clsDrKnockingBox = Nothing
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox] WHERE [fldKnockingBoxID] = @fldKnockingBoxID"

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The key is bound as a bigint parameter, so no conversion to text takes place.
                scmdCommand.Parameters.AddWithValue("@fldKnockingBoxID", lngfldKnockingBoxID)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Using dtDataTable As New clsDtKnockingBox
                        sdaAdapter.Fill(dtDataTable)
                        ' When no row has the key, Rows.Count is 0 and the method returns Nothing
                        ' instead of throwing.
                        If dtDataTable.Rows.Count > 0 Then drDataRow = dtDataTable.Rows(0)
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataRow: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
        Return drDataRow
    End Function

    ''' <summary>
    ''' Returns the whole table, unfiltered and unsorted, as a new clsDtKnockingBox read within the
    ''' caller's transaction.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction) As clsDtKnockingBox
        Try
            Dim strSQL As String

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"

            ' A Nothing transaction is accepted only while the connection has no local transaction
            ' pending.
            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtDataTable As New clsDtKnockingBox
                    ' This table is not in a Using block, because it is the return value and the
                    ' caller takes ownership of it.
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Whole table inside the caller's transaction, sorted by strOrderBy. strOrderBy must be a
    ''' column list; an empty one leaves the rows unsorted.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction) As clsDtKnockingBox
        Try
            Dim strSQL As String

            ' This is the same check as in the other sorted reads: an expression that fails the
            ' pattern throws before any SQL is built, and the error message names GetDataTable.
            If strOrderBy IsNot Nothing AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then _
                Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' There is no WHERE clause, so every row is returned, in the order the ORDER BY term
            ' gives.
            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox] ORDER BY " & OrderByTerm(strOrderBy)

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtDataTable As New clsDtKnockingBox
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
    End Function

    ''' <summary>
    ''' Equality-filtered read of all matching rows into a new clsDtKnockingBox, inside the caller's
    ''' transaction. With no parameters it returns the whole table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtKnockingBox
        Try
            Dim strSQL As String
            Dim spParam As SqlClient.SqlParameter
            Dim lstWhereClauses As New List(Of String)

            strSQL = "SELECT [fldKnockingBoxID], [fldKnockingBoxRFID], [fldKnockingBoxSex], [fldKnockingBoxDentition], [fldKnockingBoxEarTag], [fldKnockingBoxNotes], [fldKnockingBoxProcessed], [fldNLISException], [fldNLISTestingAction], [fldNLISTestingInstructions], [fldKnockingBoxDateTime], [fldKnockingBoxLiveWgt], [RFIDRightHook], [RFIDLeftHook] FROM [KnockingBox]"

            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                    spParam.ParameterName)

                ' String values also use = here; use GetDataSetLikeSort, GetRecordLike or
                ' GetDataRowLike for pattern matching.
                lstWhereClauses.Add("[" & _
                    spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next
            If lstWhereClauses.Count > 0 Then strSQL = strSQL & _
                    " WHERE " & Join(lstWhereClauses.ToArray, " AND ")

            Using scmdCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scmdCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects join this command's collection, so they must
                ' not already be attached to another command.
                scmdCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlClient.SqlDataAdapter(scmdCommand)
                    Dim dtDataTable As New clsDtKnockingBox
                    sdaAdapter.Fill(dtDataTable)
                    Return dtDataTable
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch exError As Exception
            Throw New ApplicationException("clsDbKnockingBox.GetDataTable: Error retrieving data from table ""KnockingBox"": " _
                & exError.Message, exError)
        End Try
    End Function

End Class
