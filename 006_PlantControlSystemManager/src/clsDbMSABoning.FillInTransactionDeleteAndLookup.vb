' Reads, deletes and filters rows of the MSABoning table, and builds typed SqlParameter objects
' that name its columns. The parameter factories name each parameter "@" plus a column name, and
' the Fill, FillLike and Delete overloads strip that "@" to rebuild "[column] = @column"
' conditions, so a parameter's name alone decides which column it filters. The Lookup functions
' run the same kind of criteria as a DataTable.Select filter over rows already held in memory
' instead of against the database. Every method wraps failures in an ApplicationException carrying
' the original as inner exception, except ThreadAbortException, which is rethrown unchanged.
Partial Friend NotInheritable Class clsDbMSABoning

#Region "Select Methods"

    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            'PREPARE THE SELECT COMMAND
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            ' Collects one condition per parameter, kept in argument order and joined with AND
            ' below.
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], " & _
                            "[fldMSABoningGroupMCMin], " & _
                            "[fldMSABoningGroupMCMax], " & _
                            "[fldMSABoningGroupPHMin], " & _
                            "[fldMSABoningGroupPHMax], " & _
                            "[fldMSABoningGroupRFTMin], " & _
                            "[fldMSABoningGroupRFTMax], " & _
                            "[fldMSABoningGroupOSSMin], " & _
                            "[fldMSABoningGroupOSSMax], " & _
                            "[fldMSABoningGroupMinWeight], " & _
                            "[fldMSABoningGroupMaxWeight], " & _
                            "[fldMSABoningGroupEMAMin], " & _
                            "[fldMSABoningGroupEMAMAx], " & _
                            "[fldMSABoningGroupEQSRef], " & _
                            "[fldMSABoningGroupDescription], " & _
                            "[fldMSABoningGroupLoinTempMin], " & _
                            "[fldMSABoningGroupLoinTempMax], " & _
                            "[fldMSABoningGroupActive], " & _
                            "[fldMSABoningGroupNo], " & _
                            "[fldMSABoningGroupBrand] " & _
                      "FROM [MSABoning]"

            With aspParams
                For Each aspParam In aspParams
                    ' The leading "@" is needed both for SQL Server to treat the name as a
                    ' parameter and for the Trim below to recover the column name, so a bare name
                    ' is rejected before any SQL runs.
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    ' Trim removes "@" from both ends of the name, so "@fldMSABoningGroupNo"
                    ' becomes the condition "[fldMSABoningGroupNo] = @fldMSABoningGroupNo".
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)

                Next
            End With

            ' Without this check an empty list would leave a dangling " WHERE " and the command
            ' would fail.
            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'POPULATE DATASET
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The timeout is in seconds and applies to this single query.
                cmdSelect.CommandTimeout = 30
                ' The caller's own parameter objects are attached, so the names in the WHERE text
                ' and in the collection are the same by construction.
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpTable As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' The adapter adds the rows to the DataSet table named "MSABoning", creating
                    ' that table if the DataSet has none. When a transaction is given it must
                    ' belong to scConnection.
                    adpTable.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch exSQL As Threading.ThreadAbortException
            ' Rethrown as is so the general handler below does not wrap an aborting thread in an
            ' ApplicationException.
            Throw
        Catch exp As Exception
            ' The original exception is kept as the inner exception, so the SQL error number and
            ' stack remain available to callers.
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Same query building as the equality Fill, with an optional ORDER BY added after the WHERE
    ''' clause. A null or empty strOrderBy leaves the rows in whatever order the server returns
    ''' them.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            'PREPARE THE SELECT COMMAND
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], " & _
                            "[fldMSABoningGroupMCMin], " & _
                            "[fldMSABoningGroupMCMax], " & _
                            "[fldMSABoningGroupPHMin], " & _
                            "[fldMSABoningGroupPHMax], " & _
                            "[fldMSABoningGroupRFTMin], " & _
                            "[fldMSABoningGroupRFTMax], " & _
                            "[fldMSABoningGroupOSSMin], " & _
                            "[fldMSABoningGroupOSSMax], " & _
                            "[fldMSABoningGroupMinWeight], " & _
                            "[fldMSABoningGroupMaxWeight], " & _
                            "[fldMSABoningGroupEMAMin], " & _
                            "[fldMSABoningGroupEMAMAx], " & _
                            "[fldMSABoningGroupEQSRef], " & _
                            "[fldMSABoningGroupDescription], " & _
                            "[fldMSABoningGroupLoinTempMin], " & _
                            "[fldMSABoningGroupLoinTempMax], " & _
                            "[fldMSABoningGroupActive], " & _
                            "[fldMSABoningGroupNo], " & _
                            "[fldMSABoningGroupBrand] " & _
                      "FROM [MSABoning]"

            With aspParams
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)

                Next
            End With

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' ORDER BY cannot take a parameter, so the text is spliced into the SQL. It is limited
            ' to column names, each with an optional ASC or DESC. "[fldMSABoningGroupNo] DESC,
            ' fldMSABoningGroupID" passes, while anything with a quote, semicolon, dash or
            ' parenthesis is rejected before any query is built.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' The sort text is appended only after the check above has passed, so it always comes
            ' after any WHERE clause.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            'POPULATE DATASET
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' Only the filter parameters are bound; the sort text is part of the SQL string
                ' itself.
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpTable As New SqlClient.SqlDataAdapter(cmdSelect)
                    adpTable.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Like the equality Fill, except that string-valued parameters are compared with LIKE, so the
    ''' caller puts any wildcards into the value itself. For example, a description parameter
    ''' holding "%Loin%" matches any description containing "Loin", while a string with no % or _
    ''' matches only that text.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            'PREPARE THE SELECT COMMAND
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], " & _
                            "[fldMSABoningGroupMCMin], " & _
                            "[fldMSABoningGroupMCMax], " & _
                            "[fldMSABoningGroupPHMin], " & _
                            "[fldMSABoningGroupPHMax], " & _
                            "[fldMSABoningGroupRFTMin], " & _
                            "[fldMSABoningGroupRFTMax], " & _
                            "[fldMSABoningGroupOSSMin], " & _
                            "[fldMSABoningGroupOSSMax], " & _
                            "[fldMSABoningGroupMinWeight], " & _
                            "[fldMSABoningGroupMaxWeight], " & _
                            "[fldMSABoningGroupEMAMin], " & _
                            "[fldMSABoningGroupEMAMAx], " & _
                            "[fldMSABoningGroupEQSRef], " & _
                            "[fldMSABoningGroupDescription], " & _
                            "[fldMSABoningGroupLoinTempMin], " & _
                            "[fldMSABoningGroupLoinTempMax], " & _
                            "[fldMSABoningGroupActive], " & _
                            "[fldMSABoningGroupNo], " & _
                            "[fldMSABoningGroupBrand] " & _
                      "FROM [MSABoning]"

            With aspParams
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    ' The choice between LIKE and = depends on the runtime type of Value, not on
                    ' SqlDbType; a Nothing value is not a String and therefore gets "=".
                    If TypeOf aspParam.Value Is String Then
                        aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        ' Numbers, booleans and other non-string values keep an exact match,
                        ' because LIKE is only meaningful for text here.
                        aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                    End If
                Next
            End With

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'POPULATE DATASET
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' The value is sent unchanged as a parameter, so wildcard characters inside it act
                ' as patterns and quotes in it need no escaping.
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpTable As New SqlClient.SqlDataAdapter(cmdSelect)
                    adpTable.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Combines the LIKE filtering of FillLike with the checked ORDER BY of FillSort; the WHERE
    ''' clause is built first and the sort text is appended after it.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            'PREPARE THE SELECT COMMAND
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], " & _
                            "[fldMSABoningGroupMCMin], " & _
                            "[fldMSABoningGroupMCMax], " & _
                            "[fldMSABoningGroupPHMin], " & _
                            "[fldMSABoningGroupPHMax], " & _
                            "[fldMSABoningGroupRFTMin], " & _
                            "[fldMSABoningGroupRFTMax], " & _
                            "[fldMSABoningGroupOSSMin], " & _
                            "[fldMSABoningGroupOSSMax], " & _
                            "[fldMSABoningGroupMinWeight], " & _
                            "[fldMSABoningGroupMaxWeight], " & _
                            "[fldMSABoningGroupEMAMin], " & _
                            "[fldMSABoningGroupEMAMAx], " & _
                            "[fldMSABoningGroupEQSRef], " & _
                            "[fldMSABoningGroupDescription], " & _
                            "[fldMSABoningGroupLoinTempMin], " & _
                            "[fldMSABoningGroupLoinTempMax], " & _
                            "[fldMSABoningGroupActive], " & _
                            "[fldMSABoningGroupNo], " & _
                            "[fldMSABoningGroupBrand] " & _
                      "FROM [MSABoning]"

            With aspParams
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    ' Same rule as FillLike: string values get LIKE, all other values get "=".
                    If TypeOf aspParam.Value Is String Then
                        aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                    Else
                        aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                    End If
                Next
            End With

            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Same limit on the sort text as in FillSort: only column names, each with an optional
            ' ASC or DESC, are accepted.
            If Not String.IsNullOrEmpty(strOrderBy) AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then Throw New ApplicationException("Invalid sort expression: " & strOrderBy)
            ' Skipped for null or empty text, leaving the result unsorted.
            If Not String.IsNullOrEmpty(strOrderBy) Then strSQL = strSQL & " ORDER BY " & strOrderBy

            'POPULATE DATASET
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                cmdSelect.Parameters.AddRange(aspParams)
                Using adpTable As New SqlClient.SqlDataAdapter(cmdSelect)
                    adpTable.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub
#End Region

#Region "Select Methods [by PK]"
    ''' <summary>
    ''' Reads at most the rows whose primary key equals intfldMSABoningGroupID into the "MSABoning"
    ''' table of dsDataSet. When no row matches, the table receives no new rows and no error is
    ''' raised.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldMSABoningGroupID As Integer)
        Try

            'PREPARE THE SELECT COMMAND
            Dim strSQL As String
            ' The key test is fixed in the SQL text, so this overload needs no parameter list from
            ' the caller.
            strSQL = "SELECT [fldMSABoningGroupID], " & _
                            "[fldMSABoningGroupMCMin], " & _
                            "[fldMSABoningGroupMCMax], " & _
                            "[fldMSABoningGroupPHMin], " & _
                            "[fldMSABoningGroupPHMax], " & _
                            "[fldMSABoningGroupRFTMin], " & _
                            "[fldMSABoningGroupRFTMax], " & _
                            "[fldMSABoningGroupOSSMin], " & _
                            "[fldMSABoningGroupOSSMax], " & _
                            "[fldMSABoningGroupMinWeight], " & _
                            "[fldMSABoningGroupMaxWeight], " & _
                            "[fldMSABoningGroupEMAMin], " & _
                            "[fldMSABoningGroupEMAMAx], " & _
                            "[fldMSABoningGroupEQSRef], " & _
                            "[fldMSABoningGroupDescription], " & _
                            "[fldMSABoningGroupLoinTempMin], " & _
                            "[fldMSABoningGroupLoinTempMax], " & _
                            "[fldMSABoningGroupActive], " & _
                            "[fldMSABoningGroupNo], " & _
                            "[fldMSABoningGroupBrand] " & _
                     "FROM [MSABoning] " & _
                     "WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            'POPULATE DATASET
            Using cmdSelect As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Integer argument, which matches the
                ' Int type used by ParamfldMSABoningGroupID.
                cmdSelect.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                Using adpTable As New SqlClient.SqlDataAdapter(cmdSelect)
                    ' Shares the table name used by the other Fill methods, so rows from several
                    ' calls collect in the same DataTable.
                    adpTable.Fill(dsDataSet, "MSABoning")
                End Using
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Fill: Error retrieving data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by primary key on a connection it opens and closes itself, so the delete commits on
    ''' its own and cannot join a caller's transaction. A key with no matching row deletes nothing
    ''' and raises no error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intfldMSABoningGroupID As Integer)
        Try

            'PREPARE THE DELETE COMMAND
            Dim strSQL As String
            strSQL = "DELETE FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            'DELETE THE SELECTED RECORD
            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                ' The connection is opened here because ExecuteNonQuery requires an open
                ' connection.
                cnConnection.Open()
                Using cmdDelete As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdDelete.CommandTimeout = 30
                    cmdDelete.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                    ' The affected-row count is discarded, so callers cannot tell whether a row
                    ' was actually removed.
                    cmdDelete.ExecuteNonQuery()
                End Using
                ' The Using block would also close the connection on disposal; this explicit Close
                ' runs only on the success path.
                cnConnection.Close()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Delete: Error deleting data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the rows matching every parameter by equality, on its own connection. With no
    ''' parameters, no WHERE is added and every row in MSABoning is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            'PREPARE THE DELETE COMMAND
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            ' This base statement affects the whole table unless at least one condition is
            ' appended below.
            strSQL = "DELETE FROM [MSABoning]"

            ' The connection is opened before the parameter names are checked, so a bad name still
            ' costs a connection open before the exception is thrown.
            Using cnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()

                With aspParams
                    For Each aspParam In aspParams
                        ' A rejected name throws before any DELETE is sent, so no rows are
                        ' removed.
                        If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                        aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                    Next
                End With

                ' An empty list leaves the unfiltered DELETE in place.
                If aList.Count > 0 Then
                    strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
                End If

                'DELETE THE MATCHING RECORDS
                Using cmdDelete As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdDelete.CommandTimeout = 30
                    cmdDelete.Parameters.AddRange(aspParams)
                    ' All conditions are ANDed, so a row is removed only when every given column
                    ' matches its value.
                    cmdDelete.ExecuteNonQuery()
                End Using
                cnConnection.Close()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Delete: Error deleting data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by key on the caller's connection, which must already be open; this method never
    ''' opens or closes it.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal intfldMSABoningGroupID As Integer)
        Try

            'PREPARE THE DELETE COMMAND
            Dim strSQL As String
            strSQL = "DELETE FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            'DELETE THE SELECTED RECORD
            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                ' No transaction is set on the command, so the delete runs outside any transaction
                ' the caller may have begun.
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Delete: Error deleting data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered delete on the caller's open connection, without a transaction. An empty
    ''' parameter list deletes all rows.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            'PREPARE THE DELETE COMMAND
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "DELETE FROM [MSABoning]"

            With aspParams
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                Next
            End With

            ' Same rule as the other overloads: no conditions means no WHERE and a table-wide
            ' delete.
            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'DELETE THE MATCHING RECORDS
            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Delete: Error deleting data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by key inside the caller's transaction, so the removal is undone if that transaction
    ''' is rolled back. stTransaction must belong to scConnection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal intfldMSABoningGroupID As Integer)
        Try

            'PREPARE THE DELETE COMMAND
            Dim strSQL As String
            strSQL = "DELETE FROM [MSABoning] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID"

            'DELETE THE SELECTED RECORD
            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                ' Runs on the caller's connection, so the connection's state is left unchanged
                ' afterwards.
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Delete: Error deleting data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

    ''' <summary>
    ''' Equality-filtered delete inside the caller's transaction. As with the other list overloads,
    ''' passing no parameters deletes every row, but here that can still be rolled back.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Try

            'PREPARE THE DELETE COMMAND
            Dim strSQL As String
            Dim aspParam As SqlClient.SqlParameter
            Dim aList As New List(Of String)

            strSQL = "DELETE FROM [MSABoning]"

            With aspParams
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    aList.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                Next
            End With

            ' Conditions are joined only when present; otherwise the plain DELETE applies to the
            ' whole table.
            If aList.Count > 0 Then
                strSQL = strSQL & " WHERE " & Join(aList.ToArray, " AND ")
            End If

            'DELETE THE MATCHING RECORDS
            Using cmdDelete As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdDelete.CommandTimeout = 30
                cmdDelete.Parameters.AddRange(aspParams)
                cmdDelete.ExecuteNonQuery()
            End Using

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.Delete: Error deleting data from table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Sub

#End Region

#Region "Lookup Data Row Methods"

    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDbMSABoning.clsDtMSABoning, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbMSABoning.clsDrMSABoning
        ' Declared outside the Try, though it is used only inside it.
        Dim aList As New List(Of String)
        Try
            Dim aspParam As SqlClient.SqlParameter
            With aspParams
                For Each aspParam In aspParams
                    ' The same leading-"@" rule as the SQL methods, because Substring(1) below
                    ' removes exactly one character to get the column name.
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    ' Strings are tested first, so a numeric-looking string such as "42" is still
                    ' compared as the text '42' rather than falling through to the numeric branch.
                    If TypeOf aspParam.Value Is String Then
                        ' Apostrophes are doubled because the value is written inside single
                        ' quotes in the filter expression.
                        aList.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                    ElseIf TypeOf aspParam.Value Is Boolean Then
                        ' CStr of a Boolean gives True or False, which the filter expression
                        ' accepts as boolean literals.
                        aList.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
                    ElseIf TypeOf aspParam.Value Is Date Then
                        ' The filter expression reads dates between # signs; the invariant culture
                        ' keeps month/day order and the seven fraction digits, so the text stays
                        ' the same on any regional setting.
                        aList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                    ElseIf IsNumeric(aspParam.Value) Then
                        ' The invariant culture forces "." as the decimal separator, so a value
                        ' such as 2.5 is never written with a comma that the expression parser
                        ' would misread.
                        aList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                    ElseIf TypeOf aspParam.Value Is Guid Then
                        ' A Guid is written as quoted text so the filter expression can compare it
                        ' with a Guid column.
                        aList.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                    Else
                        ' A value of any other type, including DBNull or Nothing, ends here or in
                        ' the catch below as an ApplicationException, so null cannot be used as a
                        ' lookup criterion.
                        Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                    End If
                Next
            End With

            ' All conditions are ANDed; Select evaluates the expression against the rows currently
            ' in dtTable.
            Dim adrFindRows As clsDbMSABoning.clsDrMSABoning() = dtTable.Select(String.Join(" AND ", aList.ToArray))

            ' Select returns an empty array when nothing matches; that case becomes Nothing, so
            ' callers must test for Nothing before using the row.
            If adrFindRows Is Nothing OrElse adrFindRows.Length = 0 Then
                Return Nothing
            Else
                ' When several rows match, only the first in Select's result order is returned and
                ' the rest are ignored.
                Return adrFindRows(0)
            End If


        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.LookupDataRowFromTable: Error filtering data in table ""MSABoning"": " & exp.Message, exp)
        End Try

    End Function

    ''' <summary>
    ''' Builds the same in-memory filter as LookupDataRowFromTable but returns every match, copied
    ''' into a new table. An empty result is an empty table, never Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDbMSABoning.clsDtMSABoning, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbMSABoning.clsDtMSABoning
        Dim aList As New List(Of String)
        Try
            ' A fresh table is built so that the returned rows are separate from dtTable.
            Dim dt As New clsDbMSABoning.clsDtMSABoning
            Dim aspParam As SqlClient.SqlParameter
            With aspParams
                For Each aspParam In aspParams
                    If Not aspParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                    If TypeOf aspParam.Value Is String Then
                        aList.Add(aspParam.ParameterName.Substring(1) & " = '" & CType(aspParam.Value, String).Replace("'", "''") & "'")
                    ElseIf TypeOf aspParam.Value Is Boolean Then
                        aList.Add(aspParam.ParameterName.Substring(1) & " = " & CStr(CBool(aspParam.Value)))
                    ElseIf TypeOf aspParam.Value Is Date Then
                        aList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, aspParam.ParameterName.Substring(1) & " = #{0:MM/dd/yyyy HH:mm:ss.fffffff}#", aspParam.Value))
                    ElseIf IsNumeric(aspParam.Value) Then
                        aList.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, aspParam.ParameterName.Substring(1) & " = {0}", aspParam.Value))
                    ElseIf TypeOf aspParam.Value Is Guid Then
                        aList.Add(aspParam.ParameterName.Substring(1) & " = '" & aspParam.Value.ToString & "'")
                    Else
                        Throw New ApplicationException("Cannot select by data type '" & aspParam.Value.GetType.ToString & "' on field [" & aspParam.ParameterName.Substring(1) & "]")
                    End If
                Next
            End With

            ' The filter text is identical to the single-row lookup, so both functions agree on
            ' which rows match.
            Dim adrFindRows As clsDbMSABoning.clsDrMSABoning() = dtTable.Select(String.Join(" AND ", aList.ToArray))
            ' Select returns an empty array rather than Nothing when no row matches, in which case
            ' the loop simply adds nothing.
            If Not adrFindRows Is Nothing Then
                Dim dr As clsDbMSABoning.clsDrMSABoning
                For Each dr In adrFindRows
                    ' ImportRow copies the row's values and row state into dt, so edits to the
                    ' returned rows do not reach dtTable.
                    dt.ImportRow(dr)
                Next
            End If

            ' Rows come back in the order Select produced them.
            Return dt

        Catch exSQL As Threading.ThreadAbortException
            Throw
        Catch exp As Exception
            Throw New ApplicationException("clsDbMSABoning.LookupDataTableFromTable: Error filtering data in table ""MSABoning"": " & exp.Message, exp)
        End Try
    End Function

#End Region

#Region "Parameter Methods"

    Friend Shared Function ParamfldMSABoningGroupID(ByVal intfldMSABoningGroupID As Integer) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldMSABoningGroupID", .SqlDbType = SqlDbType.Int, .Value = intfldMSABoningGroupID}
    End Function

    ''' <summary>
    ''' Each factory below sets an explicit SqlDbType rather than letting it be inferred; the
    ''' Decimal argument is sent as SQL Money.
    ''' </summary>
    Friend Shared Function ParamfldMSABoningGroupMCMin(ByVal decfldMSABoningGroupMCMin As Decimal) As SqlClient.SqlParameter
        ' When this parameter is given to the SQL builders, the "@" is removed and the rest
        ' becomes the column name, producing "[fldMSABoningGroupMCMin] = @fldMSABoningGroupMCMin".
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldMSABoningGroupMCMin", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupMCMin}
    End Function

    Friend Shared Function ParamfldMSABoningGroupMCMax(ByVal decfldMSABoningGroupMCMax As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldMSABoningGroupMCMax", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupMCMax}
    End Function

    Friend Shared Function ParamfldMSABoningGroupPHMin(ByVal decfldMSABoningGroupPHMin As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldMSABoningGroupPHMin", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupPHMin}
    End Function

    Friend Shared Function ParamfldMSABoningGroupPHMax(ByVal decfldMSABoningGroupPHMax As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldMSABoningGroupPHMax", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupPHMax}
    End Function

    Friend Shared Function ParamfldMSABoningGroupRFTMin(ByVal decfldMSABoningGroupRFTMin As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldMSABoningGroupRFTMin", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupRFTMin}
    End Function

    Friend Shared Function ParamfldMSABoningGroupRFTMax(ByVal decfldMSABoningGroupRFTMax As Decimal) As SqlClient.SqlParameter
        Return New SqlClient.SqlParameter With {.ParameterName = "@fldMSABoningGroupRFTMax", .SqlDbType = SqlDbType.Money, .Value = decfldMSABoningGroupRFTMax}
    End Function


#End Region

End Class
