' Reads rows of the MSABoningData table over a connection the caller supplies, and returns them
' either as a clsDtMSABoningData table or as a clsDsMSABoningData dataset. Each method builds a
' SELECT of the same eleven columns and filters it in one of three ways: by group ID, muscle code
' and hang type given as arguments, by a WHERE clause built from caller-supplied SqlParameters, or
' not at all. It may then append an ORDER BY that CheckOrderBy has vetted, and fills the result
' through a SqlDataAdapter. In the parameter-driven variants, each parameter's name also serves as
' its column name, and the Like variants switch string values to LIKE matching. Every failure,
' including the methods' own validation errors, is rethrown as an ApplicationException carrying
' the original as its inner exception; a ThreadAbortException is the one exception that passes
' through unwrapped.
Partial Friend NotInheritable Class clsDbMSABoningData

#Region "Methods"

    ''' <summary>
    ''' Guards every sort variant, because the ORDER BY text is concatenated into the SQL rather
    ''' than passed as a parameter. The pattern accepts only a comma-separated list of
    ''' word-character identifiers, each optionally in square brackets and optionally followed by
    ''' ASC or DESC in any case. For example, "fldMSAMuscleCode desc, [fldMSABoningGroupID]" passes.
    ''' "dbo.fldMSAMuscleCode" fails because the dot is not a word character, and "fld + 1" fails as
    ''' well.
    ''' </summary>
    Private Shared Sub CheckOrderBy(ByVal strOrderBy As String)
        ' Nothing is rejected before the regex runs, and an empty or all-blank string fails
        ' because at least one identifier is required. Digits count as word characters, so a bare
        ' "1" passes and SQL Server reads it as a column position.
        If strOrderBy Is Nothing OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Throw New System.ApplicationException("Invalid sort order: " & strOrderBy)
        End If
    End Sub

    ''' <summary>
    ''' Filters by the caller's parameters, using LIKE for string values and equality for everything
    ''' else, then sorts. With no parameters it returns every row in the requested order. Calling it
    ''' with an explicit Nothing for the array fails in the loop, and that failure surfaces as the
    ''' wrapped ApplicationException.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter() _
    ) As clsDtMSABoningData

        Try
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            ' Collects one condition per parameter; the conditions are later joined with AND, so
            ' every condition must hold for a row to be returned.
            Dim alstrWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                ' The name must start with '@' because it appears in the SQL as the placeholder,
                ' and its trimmed form appears as the column name. This check is the only one made
                ' on the name before it is concatenated into the statement.
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                ' String values switch to LIKE, so callers can pass wildcards: a muscle code of
                ' "AB%" matches every code beginning with AB. A value of DBNull or Nothing is not
                ' a String, so it takes the equality branch.
                If TypeOf aspParam.Value Is String Then
                    ' Trim strips '@' from both ends, so "@fldMSAMuscleCode" yields
                    ' "[fldMSAMuscleCode] LIKE @fldMSAMuscleCode". The parameter name therefore
                    ' has to match a column name exactly.
                    alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            ' With no parameters the WHERE keyword is omitted entirely. Writing it with nothing
            ' after it would make the statement invalid.
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            ' Validation runs after the parameter loop, so a bad parameter name is reported before
            ' a bad sort order. Either error is caught below and wrapped again.
            CheckOrderBy(strOrderBy)
            strSQL += " ORDER BY " & strOrderBy
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                ' The caller's own parameter objects are attached, and their names must equal the
                ' placeholders written into the WHERE clause above.
                sccmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    ' The function name holds the result, and it is assigned before Fill. If Fill
                    ' throws, the catch rethrows, so no half-filled table ever reaches the caller.
                    GetDataTableLikeSort = New clsDtMSABoningData
                    sdadapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not disguised as a data error by the
            ' general handler below.
            Throw
        Catch excpError As System.Exception
            ' Every other failure, including the ApplicationExceptions thrown deliberately above,
            ' is wrapped with the original kept as InnerException. The caller therefore sees the
            ' validation message both in the outer text and in the inner exception.
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Returns the rows that match all three values exactly, as a bare table. The connection is
    ''' neither opened nor disposed here; the data adapter opens a closed connection for the fill
    ''' and closes it again afterwards, and it leaves an open connection open.
    ''' </summary>
    Friend Shared Function GetDataTable( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal intfldMSABoningGroupID As Integer, _
        ByVal strfldMSAMuscleCode As String, _
        ByVal strfldMSAMuscleHangType As String _
    ) As clsDtMSABoningData

        Try
            Dim strSQL As String
            ' The three placeholders are fixed in the text and correspond one-to-one to the
            ' AddWithValue calls below, so renaming either side requires changing the other.
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataTable = New clsDtMSABoningData
                    sdadapter.Fill(GetDataTable)
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Same filter as GetDataTable plus a vetted ORDER BY. Because the three columns are matched
    ''' exactly, the sort matters only when more than one row shares those values.
    ''' </summary>
    Friend Shared Function GetDataTableSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal intfldMSABoningGroupID As Integer, _
        ByVal strfldMSAMuscleCode As String, _
        ByVal strfldMSAMuscleHangType As String _
    ) As clsDtMSABoningData

        Try
            Dim strSQL As String
            ' Here the order is checked before the SQL is built, unlike the parameter-driven
            ' sorts, which check it after their WHERE loop.
            CheckOrderBy(strOrderBy)
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType ORDER BY " & strOrderBy
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataTableSort = New clsDtMSABoningData
                    sdadapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataTable: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Loads the whole table with no filter into a new dataset, unsorted, so the row order is
    ''' whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataSet = New clsDsMSABoningData
                    ' The adapter maps the rows into the dataset table named MSABoningData and
                    ' creates that table if the dataset has none by that name. Every
                    ' dataset-returning method uses this same name, so consumers can look the
                    ' table up by it.
                    sdadapter.Fill(GetDataSet, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Whole table, sorted by the vetted ORDER BY text. An empty or Nothing sort string raises an
    ''' ApplicationException instead of returning unsorted rows.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            CheckOrderBy(strOrderBy)
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] ORDER BY " & strOrderBy
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataSetSort = New clsDsMSABoningData
                    sdadapter.Fill(GetDataSetSort, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Overload of GetDataSet that matches every parameter by equality, even string values, so
    ''' wildcards in a string are compared literally rather than as patterns.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter() _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim alstrWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' Always equality: "@fldMSABoningGroupID" with value 7 becomes
                ' "[fldMSABoningGroupID] = @fldMSABoningGroupID".
                alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                ' Attaches the same objects whose names were just written into the SQL, so the
                ' placeholders and the values line up by name.
                sccmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataSet = New clsDsMSABoningData
                    sdadapter.Fill(GetDataSet, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Equality filter from the parameters followed by the vetted sort. With an empty parameter
    ''' array this gives the same rows as the two-argument GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter() _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim alstrWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            ' Checked only after the WHERE clause is assembled, so a parameter name without '@' is
            ' reported first.
            CheckOrderBy(strOrderBy)
            strSQL += " ORDER BY " & strOrderBy
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                sccmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataSetSort = New clsDsMSABoningData
                    sdadapter.Fill(GetDataSetSort, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Dataset counterpart of the Like filtering: string values use LIKE, and other values use
    ''' equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter() _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim alstrWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' The decision is made per parameter, so a single call can mix conditions. For
                ' example, a string hang type of "S%" together with an integer group ID of 3
                ' produces "[fldMSAMuscleHangType] LIKE @fldMSAMuscleHangType AND
                ' [fldMSABoningGroupID] = @fldMSABoningGroupID".
                If TypeOf aspParam.Value Is String Then
                    alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                sccmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataSetLike = New clsDsMSABoningData
                    sdadapter.Fill(GetDataSetLike, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' LIKE or equality per parameter, as in GetDataSetLike, followed by a vetted ORDER BY appended
    ''' after the WHERE clause.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter() _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim alstrWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If

                If TypeOf aspParam.Value Is String Then
                    alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & aspParam.ParameterName)
                Else
                    alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
                End If
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            ' The ORDER BY must come after the WHERE clause in the statement, which is why it is
            ' appended only once the condition list has been joined.
            CheckOrderBy(strOrderBy)
            strSQL += " ORDER BY " & strOrderBy
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                sccmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataSetLikeSort = New clsDsMSABoningData
                    sdadapter.Fill(GetDataSetLikeSort, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Dataset overload that matches the three columns exactly. It runs the same query as GetRecord
    ''' with the same three arguments.
    ''' </summary>
    Friend Shared Function GetDataSet( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal intfldMSABoningGroupID As Integer, _
        ByVal strfldMSAMuscleCode As String, _
        ByVal strfldMSAMuscleHangType As String _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataSet = New clsDsMSABoningData
                    sdadapter.Fill(GetDataSet, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Exact three-column match with a vetted sort. The order is checked first, so an invalid sort
    ''' string fails before any SQL is built.
    ''' </summary>
    Friend Shared Function GetDataSetSort( _
        ByVal strOrderBy As String, _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal intfldMSABoningGroupID As Integer, _
        ByVal strfldMSAMuscleCode As String, _
        ByVal strfldMSAMuscleHangType As String _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            CheckOrderBy(strOrderBy)
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType ORDER BY " & strOrderBy
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    GetDataSetSort = New clsDsMSABoningData
                    sdadapter.Fill(GetDataSetSort, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetDataSet: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Fetches the rows matching group ID, muscle code and hang type into a new dataset. Nothing
    ''' here checks how many rows come back, so callers must test the row count for a missing match.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal intfldMSABoningGroupID As Integer, _
        ByVal strfldMSAMuscleCode As String, _
        ByVal strfldMSAMuscleHangType As String _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData] WHERE [fldMSABoningGroupID] = @fldMSABoningGroupID AND [fldMSAMuscleCode] = @fldMSAMuscleCode AND [fldMSAMuscleHangType] = @fldMSAMuscleHangType"
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSABoningGroupID", intfldMSABoningGroupID)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleCode", strfldMSAMuscleCode)
                sccmdSelectCommand.Parameters.AddWithValue("@fldMSAMuscleHangType", strfldMSAMuscleHangType)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    ' A new dataset is created on every call, so results never accumulate across
                    ' calls.
                    GetRecord = New clsDsMSABoningData
                    sdadapter.Fill(GetRecord, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetRecord: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

    ''' <summary>
    ''' Parameter-driven form of GetRecord, using equality only. With no parameters it returns the
    ''' whole table, so a caller expecting one record has to supply the filtering parameters.
    ''' </summary>
    Friend Shared Function GetRecord( _
        ByVal scConnection As System.Data.SqlClient.SqlConnection, _
        ByVal ParamArray aspParams As System.Data.SqlClient.SqlParameter() _
    ) As clsDsMSABoningData

        Try
            Dim strSQL As String
            Dim aspParam As System.Data.SqlClient.SqlParameter
            Dim alstrWhere As New System.Collections.Generic.List(Of String)

            strSQL = "SELECT [fldMSABoningGroupID], [fldMSAMuscleCode], [fldMSAMuscleHangType], [fldMSABoningDataMuscleGRL], [fldMSABoningDataMuscleRST], [fldMSABoningDataMuscleSFR], [fldMSABoningDataMuscleTSL], [fldMSABoningDataMuscleSC], [fldMSABoningDataMuscleCN], [fldMSABoningDataMuscleSSB], [fldMSABoningDataMuscleYAK] FROM [MSABoningData]"
            For Each aspParam In aspParams
                If Not aspParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & aspParam.ParameterName)
                End If
                ' "@fldMSAMuscleCode" produces "[fldMSAMuscleCode] = @fldMSAMuscleCode". A string
                ' value containing '%' is compared literally here, unlike in the Like variants.
                alstrWhere.Add("[" & aspParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & aspParam.ParameterName)
            Next
            If alstrWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If
            Using sccmdSelectCommand As New System.Data.SqlClient.SqlCommand(strSQL, scConnection)
                sccmdSelectCommand.CommandTimeout = 30
                sccmdSelectCommand.Parameters.AddRange(aspParams)
                Using sdadapter As New System.Data.SqlClient.SqlDataAdapter(sccmdSelectCommand)
                    ' The dataset is assigned before Fill, which means a failing Fill leaves
                    ' nothing to return and the wrapped exception propagates instead.
                    GetRecord = New clsDsMSABoningData
                    sdadapter.Fill(GetRecord, "MSABoningData")
                End Using
            End Using

        Catch excpError As Threading.ThreadAbortException
            Throw
        Catch excpError As System.Exception
            Throw New System.ApplicationException("clsDbMSABoningData.GetRecord: Error retrieving data from table ""MSABoningData"": " & excpError.Message, excpError)
        End Try

    End Function

#End Region

End Class
