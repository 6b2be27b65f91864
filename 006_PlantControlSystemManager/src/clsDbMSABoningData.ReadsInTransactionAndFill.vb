' Reads rows of the MSABoningData table into typed data tables and data sets, and every query
' selects the same eleven columns. Most methods run their command on a connection and transaction
' passed in by the caller, so the read joins that unit of work. Fill and FillSort instead open and
' close their own connection from the global connection string. Rows are filtered in one of three
' ways: by the fixed three-column key bound as parameters, by an equality WHERE built from
' SqlParameter names, or by the Like variants, which compare string-valued parameters with LIKE.
' Sorted variants pass the caller's ORDER BY text through CheckOrderByClause before it is joined
' to the SQL, and every method wraps failures the same way.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbMSABoningData

    ''' <summary>
    ''' Checks caller-supplied sort text against an allow-list pattern before it is joined into SQL,
    ''' because an ORDER BY list cannot be sent as a command parameter; only text that passes
    ''' reaches OrderByTerm, and OrderByTerm's return value is what every sorted method places after
    ''' ORDER BY.
    ''' </summary>
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' Nothing skips the check and leaves the rows unsorted. The empty string also matches, since
        ' the pattern allows blank text. Each comma-separated item is a column reference with an
        ' optional ASC or DESC.
        Dim strItem As String = "\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?\s*"
        ' The ^ and $ anchors force the whole text to match. For example, "fldMSAMuscleCode DESC,
        ' [fldMSABoningGroupID]" passes as two items, but "fldMSAMuscleCode; x" fails on the
        ' semicolon and "a," fails because each comma must be followed by another item. Case is
        ' ignored, so "asc" is accepted, dotted names such as t.col are allowed, and bracketed
        ' names may hold only word characters and spaces.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^(?:\s*|" & strItem & "(?:," & strItem & ")*)$", RegexOptions.IgnoreCase) Then
            ' This throws before any command is built, so no query runs. Every caller invokes the
            ' check inside its Try block, so the caller's general handler wraps this exception in
            ' an ApplicationException.
            Throw New System.ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' Nothing and text that passed the check both reach this point unchanged.
        Return OrderByTerm(strOrderBy)
    End Function

    ''' <summary>
    ''' Returns a typed clsDtMSABoningData table rather than a data set, so the rows are filled
    ''' straight into that table. The result is filtered on the group ID, muscle code and hang type,
    ''' and sorted by the checked clause.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDtMSABoningData
        Try
            ' The three key values travel as parameters, and only the checked sort text is joined
            ' into the SQL string itself.
            Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType ORDER BY " & CheckOrderByClause(strOrderBy)
            ' Passing stTransaction lets this read see changes already made in the caller's
            ' transaction. SqlClient rejects a command that leaves out the pending local
            ' transaction of its connection.
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds is the SqlCommand default, and it is set explicitly on every
                ' query in this class.
                scCommand.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the .NET value: an Integer binds as int,
                ' and a String binds as nvarchar. A Nothing string leaves its parameter without a
                ' value, so the command fails and the failure surfaces as the wrapped
                ' ApplicationException.
                scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                scCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dtTable As New clsDtMSABoningData
                    ' If no rows match, the returned table is empty, not Nothing. If the
                    ' connection is closed, Fill opens it and closes it again afterwards.
                    sdaAdapter.Fill(dtTable)
                    Return dtTable
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            ' This catch comes before the general handler so that a thread abort propagates
            ' unchanged instead of being turned into an ApplicationException.
            Throw

        Catch exc As Exception
            ' Every other failure is rethrown as an ApplicationException with a prefixed message,
            ' and the original is kept as InnerException. That includes SqlExceptions, the
            ' ArgumentException from CheckOrderByClause and the missing-'@' exception. Callers
            ' that need the SQL error number must read the inner exception.
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function

    '*******************************************************************************
    '
    ' GetDataSet Method
    '
    ' This routine provides the ability to retrieve all the data from the 
    '  MSABoningData table.
    '*******************************************************************************
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsMSABoningData
        Try
            ' There is no WHERE clause, so every row of the table is returned.
            Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    ' Giving the source table name makes the adapter fill the data set's table
                    ' called MSABoningData, where the typed data set's code can find it, instead
                    ' of a default table named Table.
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function


    '*******************************************************************************
    '
    ' GetDataSetSort Method
    '
    ' This routine provides the ability to retrieve all the data from the 
    '  MSABoningData table, sorted by the given ORDER BY clause.
    '*******************************************************************************
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsMSABoningData
        Try
            ' The sort text is checked before the SQL string is finished, so a bad clause throws
            ' without touching the connection.
            Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function


    ''' <summary>
    ''' Builds its filter from the parameters themselves: each parameter's name, without the '@', is
    ''' also the column it is compared to. Calling it with no parameters returns the whole table,
    ''' the same as the two-argument overload.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim asWhere As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

            For Each sp In aspParams
                ' The leading '@' is required because the same name must work both as a bracketed
                ' column and as a SQL parameter placeholder. A single bad name stops the whole
                ' call before any SQL runs.
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' Trim strips '@' from both ends of the name. For example, "@fldMSAMuscleCode"
                ' becomes the clause "[fldMSAMuscleCode] = @fldMSAMuscleCode".
                asWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If asWhere.Count > 0 Then
                ' Clauses are joined with AND in the order the parameters were passed. For
                ' example, @fldMSABoningGroupID = 3 and @fldMSAMuscleCode = "X" give " WHERE
                ' [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] =
                ' @fldMSAMuscleCode".
                strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects are attached as they are. SqlClient refuses a
                ' parameter that already belongs to another command's collection, so the same
                ' instances cannot be reused while still attached elsewhere.
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function


    ''' <summary>
    ''' Same filter building as the ParamArray GetDataSet, followed by a checked ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim asWhere As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                asWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' ORDER BY must follow the WHERE clause in SQL, so it is appended only after the
            ' filter is complete. With no parameters, it directly follows FROM [MSABoningData].
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function


    ''' <summary>
    ''' Filters like the ParamArray GetDataSet, but compares string-valued parameters with LIKE, so
    ''' wildcards such as % and _ in the caller's value take effect. No wildcards are added here, so
    ''' a plain string behaves much like equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim asWhere As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' The choice depends on the runtime type of Value. For example, "AB%" gives
                ' "[fldMSAMuscleCode] LIKE @fldMSAMuscleCode" and matches codes starting with AB,
                ' while 5, Nothing or DBNull.Value fall to the equality branch.
                If TypeOf sp.Value Is String Then
                    asWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    asWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function


    ''' <summary>
    ''' Combines the Like filter with a checked ORDER BY, and the sort is appended after the WHERE
    ''' clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim asWhere As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                If TypeOf sp.Value Is String Then
                    asWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    asWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            ' The sort text is checked only after the parameter names have been checked, so a bad
            ' parameter name is reported first.
            strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function


    ''' <summary>
    ''' Runs the same three-key query as GetDataTableSort without sorting, and returns the rows
    ''' inside a typed data set instead of a bare table.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDsMSABoningData
        Try
            Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                scCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same query as the three-key GetDataSet and also returns a whole data set. The
    ''' caller reads the row from its MSABoningData table, which holds no rows when the key is
    ''' absent.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intfldMSABoningGroupID As Integer, ByVal strfldMSAMuscleCode As String, ByVal strfldMSAMuscleHangType As String) As clsDsMSABoningData
        Try
            Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"
            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                scCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                scCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)

                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetRecord: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Builds its filter from parameter names exactly as the ParamArray GetDataSet does. Its error
    ''' message is labelled GetRecord.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim asWhere As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                asWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
            Next

            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetRecord: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same LIKE-or-equals rule as GetDataSetLike: string values use LIKE and all other
    ''' values use equality.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsMSABoningData
        Try
            Dim strSQL As String
            Dim sp As SqlParameter
            Dim asWhere As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"

            For Each sp In aspParams
                If Not sp.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & sp.ParameterName)
                End If
                ' A String value yields LIKE, and any other value, including Nothing, yields
                ' equality.
                If TypeOf sp.Value Is String Then
                    asWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & sp.ParameterName)
                Else
                    asWhere.Add("[" & sp.ParameterName.Trim(New Char() {"@"c}) & "] = " & sp.ParameterName)
                End If
            Next

            If asWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(asWhere.ToArray, " AND ")
            End If

            Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCommand)
                    Dim dsDataSet As New clsDsMSABoningData
                    sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    Return dsDataSet
                End Using
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetRecord: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Function

    '*******************************************************************************
    '
    ' Fill Method
    '
    ' This routine will fill a passed in dataset with MSABoningData records.  This
    '  method does not require a transaction.
    '*******************************************************************************
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        Try
            Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            ' Opens a private connection from modGlobals.Connection.PcsConnectionString with no
            ' transaction. This is why no transaction is needed, and the read runs outside any
            ' transaction the caller holds elsewhere.
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        ' Fills the caller's data set rather than a new one. Rows go into its
                        ' existing MSABoningData table, or into a new table of that name. If that
                        ' table has a primary key, rows with matching keys are updated instead of
                        ' added again.
                        sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    End Using
                End Using

                ' The end of the Using block also disposes the connection, so it is released on
                ' the exception path too.
                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Sub

    ''' <summary>
    ''' Same as Fill, but the rows come back sorted by the checked clause.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        Try
            ' The clause is checked before the connection is opened, so invalid sort text never
            ' costs a database round trip.
            Dim strSQL As String = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] ORDER BY " & CheckOrderByClause(strOrderBy)
            Using scConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scConnection.Open()

                Using scCommand As New SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    Using sdaAdapter As New SqlDataAdapter(scCommand)
                        sdaAdapter.Fill(dsDataSet, "MSABoningData")
                    End Using
                End Using

                scConnection.Close()
            End Using

        Catch exc As System.Threading.ThreadAbortException
            Throw

        Catch exc As Exception
            Throw New System.ApplicationException("clsDbMSABoningData.Fill: Error retrieving data from table ""MSABoningData"": " & exc.Message, exc)
        End Try
    End Sub

End Class
