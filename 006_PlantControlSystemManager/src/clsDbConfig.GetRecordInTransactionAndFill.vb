Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbConfig

#Region "Select Statements"
    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet. Returns records using criteria of Like.
    ''' </summary>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <param name="stTransaction">[in] Database transaction to use when retrieving the record.</param>
    ''' <param name="aspParams">[in] Array of parameters used in WHERE statement.</param>
    ''' <returns>Strongly typed dataset.</returns>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As clsDsConfig = clsDbConfig.GetRecordLike(mscConnection, mstTransaction, New SqlClient.SqlParameter("@fldFirstName", "Mich%"), New SqlClient.SqlParameter("@fldLastName", "%Jack%"))
    ''' </code>
    ''' </remarks>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsConfig

        ' Same filtering as FillLike, but it runs on the caller's connection and transaction. It
        ' returns a new clsDsConfig instead of filling one passed in.
        Try
            Dim objParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim alWhere As New List(Of String)

            strSQL = "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription] FROM [Config]"

            For Each objParam In aspParams
                ' The same name is both the SQL placeholder and, once '@' is trimmed, the column
                ' name, so it must start with '@'. This exception is thrown inside the Try, so
                ' callers receive it wrapped in the ApplicationException below.
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is System.String Then
                    ' The column comes from the parameter name with '@' trimmed. For example,
                    ' "@fldConfigKey" with value "AB%" gives "[fldConfigKey] LIKE @fldConfigKey".
                    ' Only string values get LIKE. Any other type, DBNull included, takes the
                    ' equality branch.
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & objParam.ParameterName)
                Else
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                ' Conditions are joined with AND, so every parameter must match. For example, two
                ' parameters give "WHERE [fldConfigKey] LIKE @fldConfigKey AND [fldConfigValue] =
                ' @fldConfigValue". With no parameters the WHERE is left off and every row is
                ' returned.
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            ' The command uses the caller's connection and transaction. Neither is committed,
            ' rolled back or disposed here, so the caller owns both.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Limit of 30 seconds. A longer query is cancelled and surfaces through the catch
                ' below.
                cmdToExecute.CommandTimeout = 30
                ' Each SqlParameter joins this command's collection and stays there after the
                ' command is disposed. The same instances therefore cannot be passed to a later
                ' call; build new ones each time.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' A new dataset is built on every call, so results never mix with those of
                    ' earlier calls. Rows land in its "Config" table.
                    GetRecordLike = New clsDsConfig
                    daAdapter.Fill(GetRecordLike, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Rethrown unchanged so that a thread abort is not reported as a data-access error.
            Throw
        Catch ex As Exception
            ' Every other failure is wrapped with the original kept as InnerException. This
            ' includes the '@' check above and command timeouts.
            Throw New System.ApplicationException("clsDbConfig.GetRecord: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.Fill(dsData)
    ''' </code>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)

        ' Opens its own connection for this one read. Rows are added to the "Config" table of the
        ' given dataset without clearing it first. Repeated calls therefore accumulate rows,
        ' unless the table has a primary key, in which case matching rows are refreshed.
        Try
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                ' End Using disposes, and so closes, the connection even when an exception skips
                ' this line.
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="strOrderBy">[in] Fieldnames to sort by.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillSort(dsData, "[FirstName] ASC")
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)

        ' strOrderBy is appended as-is after ORDER BY, so it must be a valid sort list over the
        ' Config columns, for example "[fldConfigKey] ASC".
        Try
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config] ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet. Returns records using criteria of Equals.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="aspParams">[in] Array of parameters used in WHERE statement.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.Fill(dsData, New SqlClient.SqlParameter("@fldFirstName", "Michael"), New SqlClient.SqlParameter("@fldLastName", "Jackson"))
    ''' </code>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Equality only. Every parameter, string or not, compares with =, so a '%' in a value is
        ' matched literally rather than as a wildcard.
        Try
            Dim objParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim alWhere As New List(Of String)

            strSQL = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' For example, "@fldConfigKey" gives "[fldConfigKey] = @fldConfigKey".
                alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    ' Parameter instances are bound to this command and cannot be reused in
                    ' another call.
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet. Returns records using criteria of Equals.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="strOrderBy">[in] Fieldnames to sort by.</param>
    ''' <param name="aspParams">[in] Array of parameters used in WHERE statement.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillSort(dsData, "[FirstName] ASC", New SqlClient.SqlParameter("@fldFirstName", "Michael"), New SqlClient.SqlParameter("@fldLastName", "Jackson"))
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Combines the equality filter with a caller-supplied sort. The same rules for strOrderBy
        ' apply as in the overload without parameters.
        Try
            Dim objParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim alWhere As New List(Of String)

            strSQL = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after the conditions.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet. Returns records using criteria of Like.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="aspParams">[in] Array of parameters used in WHERE statement.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillLike(dsData, New SqlClient.SqlParameter("@fldFirstName", "Mich%"), New SqlClient.SqlParameter("@fldLastName", "%Jack%"))
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' String values match by pattern, where %, _ and [ ] act as wildcards; a string without
        ' them must match the whole value. Non-string values compare with =.
        Try
            Dim objParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim alWhere As New List(Of String)

            strSQL = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' The choice between LIKE and = is made per parameter from the runtime type of its
                ' Value, not from the column type.
                If TypeOf objParam.Value Is System.String Then
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & objParam.ParameterName)
                Else
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet. Returns records using criteria of Like.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="strOrderBy">[in] Fieldnames to sort by.</param>
    ''' <param name="aspParams">[in] Array of parameters used in WHERE statement.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillLikeSort(dsData, "[FirstName] ASC", New SqlClient.SqlParameter("@fldFirstName", "Mich%"), New SqlClient.SqlParameter("@fldLastName", "%Jack%"))
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Pattern filter followed by a sort. ORDER BY is added last, after any WHERE.
        Try
            Dim objParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim alWhere As New List(Of String)

            strSQL = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is System.String Then
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & objParam.ParameterName)
                Else
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            ' Appended verbatim, so it must name Config columns in valid ORDER BY syntax.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddRange(aspParams)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a record in the dsDataSet DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="strfldConfigKey">[in] fldConfigKey of record to Fill.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.Fill(dsData, "07e1657c-6dc6-4052-bded-df0ee26c0d25")
    ''' </code>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal strfldConfigKey As String)

        ' Lookup by exact key. AddWithValue infers the type from the String, so the key is sent as
        ' nvarchar. No row is added if the key is absent.
        Try
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]" & _
            " WHERE [fldConfigKey] = @fldConfigKey"

            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a record in the dsDataSet DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="strOrderBy">[in] Fieldnames to sort by.</param>
    ''' <param name="strfldConfigKey">[in] fldConfigKey of record to Fill.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillSort(dsData, "[FirstName] ASC", "07e1657c-6dc6-4052-bded-df0ee26c0d25")
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal strfldConfigKey As String)

        Try
            ' The key filter comes before ORDER BY. The sort only affects the result when more
            ' than one row shares the key.
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]" & _
            " WHERE [fldConfigKey] = @fldConfigKey ORDER BY " & OrderByTerm(strOrderBy)

            Using cnConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection(Connection.PcsConnectionString)
                cnConnection.Open()
                Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmdToExecute.CommandTimeout = 30
                    cmdToExecute.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                    Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                        daAdapter.Fill(dsDataSet, "Config")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.Fill(dsData, mscConnection)
    ''' </code>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection)

        ' Uses the caller's connection and never disposes it. Fill opens a closed connection for
        ' the read and closes it again; an open one is left open. If the connection has a pending
        ' local transaction this overload fails, because the command carries none; use the
        ' transaction overload instead.
        Try
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            ' No transaction is passed, so this read runs outside any transaction started on
            ' scConnection.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="strOrderBy">[in] Fieldnames to sort by.</param>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillSort(dsData, "[FirstName] ASC", mscConnection)
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection)

        ' The caller's connection is used as in the unsorted overload, and strOrderBy is appended
        ' after FROM as-is.
        Try
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config] ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet. Returns records using criteria of Equals.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <param name="aspParams">[in] Array of parameters used in WHERE statement.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.Fill(dsData, mscConnection, New SqlClient.SqlParameter("@fldFirstName", "Michael"), New SqlClient.SqlParameter("@fldLastName", "Jackson"))
    ''' </code>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Equality filter run on the caller's connection. Names, the AND joining and empty input
        ' behave as in the overload that opens its own connection.
        Try
            Dim objParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim alWhere As New List(Of String)

            strSQL = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' These parameter instances stay bound to this command, so they cannot be reused
                ' in a later call.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet. Returns records using criteria of Equals.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="strOrderBy">[in] Fieldnames to sort by.</param>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <param name="aspParams">[in] Array of parameters used in WHERE statement.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillSort(dsData, "[FirstName] ASC", mscConnection, New SqlClient.SqlParameter("@fldFirstName", "Michael"), New SqlClient.SqlParameter("@fldLastName", "Jackson"))
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Equality filter plus sort on the caller's connection. WHERE is built first and ORDER BY
        ' appended after it.
        Try
            Dim objParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim alWhere As New List(Of String)

            strSQL = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            ' Must follow the conditions.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet. Returns records using criteria of Like.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <param name="aspParams">[in] Array of parameters used in WHERE statement.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillLike(dsData, mscConnection, New SqlClient.SqlParameter("@fldFirstName", "Mich%"), New SqlClient.SqlParameter("@fldLastName", "%Jack%"))
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Pattern filter on the caller's connection. Strings use LIKE and everything else uses =,
        ' decided per parameter.
        Try
            Dim objParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim alWhere As New List(Of String)

            strSQL = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                ' Any Value that is not a String, including DBNull, takes the equality branch.
                If TypeOf objParam.Value Is System.String Then
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & objParam.ParameterName)
                Else
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' Binds the caller's instances to this command, so they cannot be passed to
                ' another call afterwards.
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet. Returns records using criteria of Like.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="strOrderBy">[in] Fieldnames to sort by.</param>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <param name="aspParams">[in] Array of parameters used in WHERE statement.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillLikeSort(dsData, "[FirstName] ASC", mscConnection, New SqlClient.SqlParameter("@fldFirstName", "Mich%"), New SqlClient.SqlParameter("@fldLastName", "%Jack%"))
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Pattern filter plus sort on the caller's connection. Filtering rules match FillLike, and
        ' sort text rules match FillSort.
        Try
            Dim objParam As SqlClient.SqlParameter
            Dim strSQL As String
            Dim alWhere As New List(Of String)

            strSQL = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            For Each objParam In aspParams
                If Not objParam.ParameterName.StartsWith("@") Then
                    Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If
                If TypeOf objParam.Value Is System.String Then
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] LIKE " & objParam.ParameterName)
                Else
                    alWhere.Add("[" & objParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & objParam.ParameterName)
                End If
            Next

            If alWhere.Count > 0 Then
                strSQL &= " WHERE " & Join(alWhere.ToArray, " AND ")
            End If
            ' Appended after WHERE so the clause order stays valid SQL.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddRange(aspParams)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a record in the dsDataSet DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <param name="strfldConfigKey">[in] fldConfigKey of record to Fill.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.Fill(dsData, mscConnection, "07e1657c-6dc6-4052-bded-df0ee26c0d25")
    ''' </code>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldConfigKey As String)

        ' Exact key lookup on the caller's connection. The connection is not opened, closed or
        ' disposed here beyond what Fill itself does.
        Try
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]" & _
            " WHERE [fldConfigKey] = @fldConfigKey"

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                ' The type is inferred from the String, so the key is sent as nvarchar.
                cmdToExecute.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a record in the dsDataSet DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="strOrderBy">[in] Fieldnames to sort by.</param>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <param name="strfldConfigKey">[in] fldConfigKey of record to Fill.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.FillSort(dsData, "[FirstName] ASC", mscConnection, "07e1657c-6dc6-4052-bded-df0ee26c0d25")
    ''' </code>
    ''' </remarks>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal strfldConfigKey As String)

        ' Key lookup with a sort on the caller's connection. The sort only matters if several rows
        ' share the key.
        Try
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]" & _
            " WHERE [fldConfigKey] = @fldConfigKey ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection)
                cmdToExecute.CommandTimeout = 30
                cmdToExecute.Parameters.AddWithValue("@fldConfigKey", strfldConfigKey)
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Populates a records in the dsDataSet DataSet.
    ''' </summary>
    ''' <param name="dsDataSet">[in] Dataset to fill.</param>
    ''' <param name="scConnection">[in] Database connection to use when retrieving the record.</param>
    ''' <param name="stTransaction">[in] Database transaction to use when retrieving the record.</param>
    ''' <remarks>
    ''' Usage Example:
    ''' <code>
    ''' Dim dsData As New clsDsConfig
    ''' clsDbConfig.Fill(dsData, mscConnection, mstTransaction)
    ''' </code>
    ''' </remarks>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction)

        ' The command is enlisted in stTransaction, which must belong to scConnection. The read
        ' then also sees changes made earlier in that transaction that are not yet committed.
        Try
            Dim strSQL As String = _
                "SELECT [fldConfigKey], [fldConfigValue], [ConfigDescription]" & _
            " FROM [Config]"

            ' Passing the transaction is required when scConnection has one pending; a command
            ' without it is rejected by SqlClient.
            Using cmdToExecute As SqlClient.SqlCommand = New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmdToExecute.CommandTimeout = 30
                Using daAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(cmdToExecute)
                    ' Rows are added to the existing "Config" table without clearing it, as in the
                    ' other Fill overloads.
                    daAdapter.Fill(dsDataSet, "Config")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New System.ApplicationException("clsDbConfig.Fill: Error retrieving data from table ""Config"": " & ex.Message, ex)
        End Try

    End Sub

#End Region

End Class
