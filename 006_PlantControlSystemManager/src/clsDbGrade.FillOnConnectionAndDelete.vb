Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbGrade


    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Filters given as parameters, treated as AND filter.
    ''' Sort order given as parameter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="strOrderBy">Sort order. Fields to sort by separated with comma.</param>
    ''' <param name="aspParams">Optional parameters for Where clause.</param>
    ''' <remarks>Leading "@" needs to be given in parameter name. Field names are unescaped.</remarks>
    Friend Overloads Shared Sub FillSort ( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim spParam As SqlParameter

        Try
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                ' Without "@" the placeholder text would be a bare column name rather than a
                ' parameter, so such a name is refused before any SQL runs.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The parameter name doubles as the column name, so "@fldSexCode" becomes
                ' "[fldSexCode] = @fldSexCode". Trim strips every "@" at either end, so the rest
                ' of the name must match a column of [Grade] exactly.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' Conditions are joined with AND, so each added parameter narrows the result. With no
            ' parameters all rows are read.
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' strOrderBy is appended exactly as given, without brackets or checks.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                ' The timeout is 30 seconds. A query that runs longer ends with a SqlException,
                ' which is wrapped below.
                scmCommand.CommandTimeout = 30

                ' A SqlParameter can belong to only one command's Parameters collection at a time,
                ' and disposing the command does not release it. Each call therefore needs its own
                ' parameter objects. Passing ones already added to another command throws an
                ' ArgumentException, which the catch below wraps.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    ' Fill opens the connection if it is closed and closes it again afterwards,
                    ' and leaves an open one open. Rows are added to an existing "Grade" table in
                    ' the DataSet, or merged by key if it has a primary key, rather than replacing
                    ' it. A second call on the same DataSet can therefore accumulate rows.
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            ' Rethrown as is so that a thread abort reaches callers as itself and is not wrapped
            ' in an ApplicationException.
            Throw

        Catch Ex As Exception

            ' Every other failure is rewrapped with the original as InnerException, including the
            ' ApplicationException from the missing-"@" check. All fill overloads use the
            ' "clsDbGrade.Fill" prefix, so only the inner exception's stack trace shows which
            ' overload failed.
            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Wilrdcard filters given as parameters, treated as AND filter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="aspParams">Optional parameters for Where clause.</param>
    ''' <remarks>Leading "@" needs to be given in parameter name. Field names are unescaped.</remarks>
    Friend Overloads Shared Sub FillLike ( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim spParam As SqlParameter

        Try
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Only String values are matched with LIKE, and the caller must put any "%" or "_"
                ' wildcards in the value itself because none are added here. Values of every other
                ' type get an exact "=" match.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                ' The same one-collection rule applies here, so each call needs parameter objects
                ' not already added to another command.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Wilrdcard filters given as parameters, treated as AND filter.
    ''' Sort order given as parameter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="strOrderBy">Sort order. Fields to sort by separated with comma.</param>
    ''' <param name="aspParams">Optional parameters for Where clause.</param>
    ''' <remarks>Leading "@" needs to be given in parameter name. Field names are unescaped.</remarks>
    Friend Overloads Shared Sub FillLikeSort ( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim spParam As SqlParameter

        Try
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Strings get LIKE with caller-supplied wildcards, and all other value types get
                ' an exact "=" match.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            ' strOrderBy is appended after the WHERE clause exactly as given. An empty one leaves
            ' the rows unsorted, and any column names in it are not bracketed.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Single filter given as parameter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="strfldGradeCode">Parameter field of same name.</param>
    ''' <remarks>Leading "@" need NOT be given in parameter name.</remarks>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal strfldGradeCode As String)
        Dim strSQL As String

        Try
            ' The code is always matched with "=" and never with LIKE, so wildcard characters in
            ' it are compared literally.
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]" & " WHERE [fldGradeCode] = @fldGradeCode"
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                ' If strfldGradeCode is Nothing, the parameter has no value and SQL Server rejects
                ' the command because the parameter was not supplied. That error comes back
                ' wrapped in the ApplicationException below.
                scmCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Single filter given as parameter.
    ''' Sort order given as parameter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="strOrderBy">Sort order. Fields to sort by separated with comma.</param>
    ''' <param name="strfldGradeCode">Parameter field of same name.</param>
    ''' <remarks>Leading "@" need NOT be given in parameter name.</remarks>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal strfldGradeCode As String)
        Dim strSQL As String

        Try
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]" & " WHERE [fldGradeCode] = @fldGradeCode" & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                scmCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' No Where clause.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <remarks>No parameters used.</remarks>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Dim strSQL As String

        Try
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            ' SqlCommand throws InvalidOperationException when its connection has a pending local
            ' transaction and the command is not given that transaction. Callers holding a
            ' transaction must use these overloads.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub


    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' No Where clause.
    ''' Sort order given as parameter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="strOrderBy">Sort order. Fields to sort by separated with comma.</param>
    ''' <remarks>No parameters used.</remarks>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction)

        Dim strSQL As String

        Try
            ' With no WHERE clause every row of [Grade] is read inside stTransaction, then sorted
            ' by strOrderBy as given.
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]" & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Filters given as parameters, treated as AND filter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="aspParams">Optional parameters for Where clause.</param>
    ''' <remarks>Leading "@" needs to be given in parameter name. Field names are unescaped.</remarks>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim spParam As SqlParameter

        Try
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            ' Each parameter name must start with "@", and its trimmed form is used as the [Grade]
            ' column name.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Filters given as parameters, treated as AND filter.
    ''' Sort order given as parameter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="strOrderBy">Sort order. Fields to sort by separated with comma.</param>
    ''' <param name="aspParams">Optional parameters for Where clause.</param>
    ''' <remarks>Leading "@" needs to be given in parameter name. Field names are unescaped.</remarks>
    Friend Overloads Shared Sub FillSort( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim spParam As SqlParameter

        Try
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                ' The parameters join this command's collection, so they cannot be passed to
                ' another command afterwards.
                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Wilrdcard filters given as parameters, treated as AND filter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="aspParams">Optional parameters for Where clause.</param>
    ''' <remarks>Leading "@" needs to be given in parameter name. Field names are unescaped.</remarks>
    Friend Overloads Shared Sub FillLike ( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim spParam As SqlParameter

        Try
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                ' Only String values use LIKE, and the caller supplies any wildcards in the value.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Wilrdcard filters given as parameters, treated as AND filter.
    ''' Sort order given as parameter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="strOrderBy">Sort order. Fields to sort by separated with comma.</param>
    ''' <param name="aspParams">Optional parameters for Where clause.</param>
    ''' <remarks>Leading "@" needs to be given in parameter name. Field names are unescaped.</remarks>
    Friend Overloads Shared Sub FillLikeSort ( _
        ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim spParam As SqlParameter

        Try
            Dim strWhere As New List(Of String)

            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)

                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                scmCommand.Parameters.AddRange(aspParams)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Populates a DataSet with records from the table.
    ''' Single filter given as parameter.
    ''' </summary>
    ''' <param name="dsDataSet">DataSet to fill. The table added as "Grade"</param>
    ''' <param name="strfldGradeCode">Parameter field of same name.</param>
    ''' <remarks>Leading "@" need NOT be given in parameter name.</remarks>
    Friend Shared Sub Fill( _
        ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal strfldGradeCode As String)
        Dim strSQL As String

        Try
            strSQL = "SELECT [fldGradeCode], [fldGradeDescription], [fldGradeActive], [fldSexCode], [fldDentition], [fldMinWeight], [fldMaxWeight], [fldSpecieCode], [fldGradeTare], [fldGRADEBarcode] FROM [Grade]" & " WHERE [fldGradeCode] = @fldGradeCode"
            ' The read runs inside stTransaction, so it sees rows the caller has changed but not
            ' yet committed.
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                scmCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)

                Using sdpDataAdapter As New SqlDataAdapter(scmCommand)
                    sdpDataAdapter.Fill(dsDataSet, "Grade")
                End Using
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Fill: Error retrieving data from table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes a record from the table.
    ''' </summary>
    ''' <param name="strfldGradeCode">Parameter field of same name.</param>
    ''' <remarks>Leading "@" need NOT be given in parameter name.</remarks>
    Friend Overloads Shared Sub Delete(ByVal strfldGradeCode As String)
        Dim strSQL As String

        Try
            strSQL = "DELETE FROM [Grade]" & " WHERE [fldGradeCode] = @fldGradeCode"
            ' This overload opens and disposes its own connection from
            ' Connection.PcsConnectionString, so it never takes part in a caller's transaction.
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)

                scnConnection.Open()
                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30

                    scmCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)
                    ' The row count from ExecuteNonQuery is not checked, so a code with no
                    ' matching row completes without error.
                    scmCommand.ExecuteNonQuery()

                End Using
                scnConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbGrade.Delete: Error deleting data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes records based on the given parameters.
    ''' Filters given as parameters, treated as AND filter.
    ''' </summary>
    ''' <param name="aspParams">Optional parameters for Where clause.</param>
    ''' <remarks>Leading "@" needs to be given in parameter name. Field names are unescaped.</remarks>
    Friend Overloads Shared Sub Delete(ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim spParam As SqlParameter

        Try
            Dim strWhere As New List(Of String)

            strSQL = "DELETE FROM [Grade]"
            Using scnConnection As New SqlConnection(Connection.PcsConnectionString)

                scnConnection.Open()
                ' Names are checked after Open. A bad name throws here, and the Using block still
                ' closes the connection.
                For Each spParam In aspParams
                    If Not spParam.ParameterName.StartsWith("@") Then _
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                Next

                ' With no parameters strWhere stays empty and no WHERE clause is added, so every
                ' row of [Grade] is deleted.
                If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

                Using scmCommand As New SqlCommand(strSQL, scnConnection)
                    scmCommand.CommandTimeout = 30

                    ' These parameters stay in this command's collection, so fresh objects are
                    ' needed for any later call.
                    scmCommand.Parameters.AddRange(aspParams)
                    scmCommand.ExecuteNonQuery()

                End Using
                scnConnection.Close()
            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbGrade.Delete: Error deleting data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes a record from the table.
    ''' </summary>
    ''' <param name="strfldGradeCode">Parameter field of same name.</param>
    ''' <remarks>Leading "@" need NOT be given in parameter name.</remarks>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal strfldGradeCode As String)
        Dim strSQL As String

        Try
            strSQL = "DELETE FROM [Grade]" & " WHERE [fldGradeCode] = @fldGradeCode"
            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                scmCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)
                ' The caller must pass an open connection, because unlike Fill, ExecuteNonQuery
                ' does not open it. If a transaction is pending on the connection, use the
                ' overload that takes the transaction.
                scmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Delete: Error deleting data from table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes records based on the given parameters.
    ''' Filters given as parameters, treated as AND filter.
    ''' </summary>
    ''' <param name="aspParams">Optional parameters for Where clause.</param>
    ''' <remarks>Leading "@" needs to be given in parameter name. Field names are unescaped.</remarks>
    Friend Overloads Shared Sub Delete( _
        ByVal scConnection As SqlConnection, _
        ByVal ParamArray aspParams As SqlParameter())

        Dim strSQL As String
        Dim spParam As SqlParameter

        Try
            Dim strWhere As New List(Of String)

            strSQL = "DELETE FROM [Grade]"
            ' The check runs before any SQL is built, so a bad name leaves [Grade] untouched.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next

            ' With no parameters no WHERE clause is added and every row of [Grade] is deleted.
            If strWhere.Count > 0 Then strSQL &= " WHERE " & Join(strWhere.ToArray, " AND ")

            Using scmCommand As New SqlCommand(strSQL, scConnection)
                scmCommand.CommandTimeout = 30

                scmCommand.Parameters.AddRange(aspParams)
                ' The connection must already be open, and a pending transaction on it makes this
                ' overload throw. Use the transactional overload instead.
                scmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception

            Throw New ApplicationException("clsDbGrade.Delete: Error deleting data from table ""Grade"": " & Ex.Message, Ex)

        End Try
    End Sub

    ''' <summary>
    ''' Deletes a record from the table.
    ''' </summary>
    ''' <param name="strfldGradeCode">Parameter field of same name.</param>
    ''' <remarks>Leading "@" need NOT be given in parameter name.</remarks>
    Friend Overloads Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal strfldGradeCode As String)
        Dim strSQL As String

        Try
            strSQL = "DELETE FROM [Grade]" & " WHERE [fldGradeCode] = @fldGradeCode"
            Using scmCommand As New SqlCommand(strSQL, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30

                scmCommand.Parameters.AddWithValue("@fldGradeCode", strfldGradeCode)
                ' The delete runs inside stTransaction, so it is undone if the caller rolls the
                ' transaction back. It is kept only once the caller commits.
                scmCommand.ExecuteNonQuery()

            End Using

        Catch Ex As Threading.ThreadAbortException
            Throw

        Catch Ex As Exception
            Throw New ApplicationException("clsDbGrade.Delete: Error deleting data from table ""Grade"": " & Ex.Message, Ex)
        End Try
    End Sub

End Class
