Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsRalbetoDbLogType

#Region "Table Fill Methods (Public)"

    ''' <summary>
    ''' Returns a data set containing the requested information from the [LogType] table.
    ''' </summary>
    ''' <param name="scConnection">Connection to be used for the Select command.</param>
    ''' <param name="stTransaction">Existing transaction for this connection.</param>
    ''' <param name="aspParams">Optional list of parameters used to filter the data in the table.</param>
    ''' <exception cref="ApplicationException">Thrown when the data cannot be retrieved from the database.</exception>
    ''' <returns></returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Exact-match query: each parameter filters the column whose name it carries, and all
        ' conditions have to hold.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                ' This check sits inside the Try, so the ApplicationException is caught below and
                ' rethrown wrapped with the method prefix, with the bad name kept in the message.
                ' Nothing has been sent to the server yet.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' The parameter name, minus its "@", becomes the column name, so every name has to
                ' match a [LogType] column exactly. Trim strips each leading and trailing "@". For
                ' example, "@fldLogTypeActive" yields "[fldLogTypeActive] = @fldLogTypeActive".
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next
            ' With no parameters, no WHERE clause is added and every row comes back. Two
            ' parameters are joined with AND, e.g. "WHERE [fldLogTypeID] = @fldLogTypeID AND
            ' [fldLogTypeActive] = @fldLogTypeActive", so a row has to satisfy all of them.
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            ' This uses the caller's connection and transaction instead of opening its own, so the
            ' read joins the caller's unit of work. The transaction has to belong to this
            ' connection. If the connection holds an open transaction, it has to be passed here or
            ' the command fails.
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                ' Fifteen seconds, half the SqlCommand default of 30. A query that runs longer
                ' ends in a timeout SqlException, which the handler below wraps.
                cmdSelect.CommandTimeout = 15
                ' The parameters are attached only after the SQL text has been built from their
                ' names. Their values travel separately and never enter the text. A SqlParameter
                ' can belong to only one command's collection at a time, so the caller's objects
                ' are now attached to this command.
                cmdSelect.Parameters.AddRange(aspParams)

                ' The adapter opens a closed connection for the fill and closes it again
                ' afterwards; an already open connection is left open.
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    ' The function name holds the result. On any failure the exception takes its
                    ' place, so a partly filled dataset is never returned.
                    GetDataSet = New clsRalbetoDsLogType
                    ' The rows land in the table named "LogType"; Fill creates a table of that
                    ' name if the dataset has none.
                    daAdapter.Fill(GetDataSet, "LogType")
                End Using  'SqlDataAdapter
            End Using  'SqlCommand

        Catch ex As Threading.ThreadAbortException
            ' This handler comes before the general one so a thread abort passes out as it is,
            ' instead of being wrapped in ApplicationException.
            Throw
        Catch ex As Exception
            ' Every other failure, including timeouts, SQL errors and the parameter-name check
            ' above, is rethrown as ApplicationException with the original as InnerException.
            ' Callers therefore need to catch only that one type.
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing the requested information from the [LogType] table.
    ''' </summary>
    ''' <param name="strOrderBy">Field name(s) to sort the data set by.</param>
    ''' <param name="scConnection">Connection to be used for the Select command.</param>
    ''' <param name="stTransaction">Existing transaction for this connection.</param>
    ''' <param name="aspParams">Optional list of parameters used to filter the data in the table.</param>
    ''' <exception cref="ApplicationException">Thrown when the data cannot be retrieved from the database.</exception>
    ''' <returns></returns>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Same exact-match filtering as the parameter overload of GetDataSet, plus an ORDER BY
        ' taken from strOrderBy.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' The sort text is appended exactly as given, so it has to be valid ORDER BY syntax,
            ' e.g. "[fldLogTypeDescription], [fldLogTypeID] DESC".
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataSetSort = New clsRalbetoDsLogType
                    daAdapter.Fill(GetDataSetSort, "LogType")
                End Using  'SqlDataAdapter
            End Using  'SqlCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing the requested information from the [LogType] table.
    ''' </summary>
    ''' <param name="scConnection">Connection to be used for the Select command.</param>
    ''' <param name="stTransaction">Existing transaction for this connection.</param>
    ''' <param name="aspParams">Optional list of parameters used to filter the data in the table.</param>
    ''' <exception cref="ApplicationException">Thrown when the data cannot be retrieved from the database.</exception>
    ''' <returns></returns>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Like the parameter overload of GetDataSet, except that string parameters filter with
        ' LIKE.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                ' Only String values are compared with LIKE; any other type, such as Integer or
                ' Boolean, falls back to equality. Wildcards come from the caller's value: "Err%"
                ' matches descriptions starting with "Err", and "_" in a value matches any single
                ' character. A value with no wildcard has to match the whole column value.
                If TypeOf spParam.Value Is String Then _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName) _
                Else _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataSetLike = New clsRalbetoDsLogType
                    daAdapter.Fill(GetDataSetLike, "LogType")
                End Using  'SqlDataAdapter
            End Using  'SqlCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing the requested information from the [LogType] table.
    ''' </summary>
    ''' <param name="strOrderBy">Field name(s) to sort the data set by.</param>
    ''' <param name="scConnection">Connection to be used for the Select command.</param>
    ''' <param name="stTransaction">Existing transaction for this connection.</param>
    ''' <param name="aspParams">Optional list of parameters used to filter the data in the table.</param>
    ''' <exception cref="ApplicationException">Thrown when the data cannot be retrieved from the database.</exception>
    ''' <returns></returns>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' LIKE filtering as in GetDataSetLike, plus an ORDER BY taken from strOrderBy.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                If TypeOf spParam.Value Is String Then _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName) _
                Else _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' ORDER BY is appended only after the WHERE clause, because SQL Server requires WHERE
            ' to come first.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataSetLikeSort = New clsRalbetoDsLogType
                    daAdapter.Fill(GetDataSetLikeSort, "LogType")
                End Using  'SqlDataAdapter
            End Using  'SqlCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing the requestion information from the supplied primary key from the [LogType] table.
    ''' </summary>
    ''' <param name="scConnection">Connection to be used for the Select command.</param>
    ''' <param name="stTransaction">Existing transaction for this connection.</param>
    ''' <param name="intfldLogTypeID">Value for parameter from field "fldLogTypeID".</param>
    ''' <exception cref="ApplicationException">Thrown when the data cannot be retrieved from the database.</exception>
    ''' <returns></returns>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intfldLogTypeID As Integer) As clsRalbetoDsLogType
        ' Integer overload. A call such as GetDataSet(cn, tx, 5) binds here, while a call with no
        ' filter values binds to the ParamArray overload and returns all rows. An id with no
        ' matching row gives an empty table, not an error.
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                ' AddWithValue infers SqlDbType.Int from the Integer argument; the name has to
                ' match "@fldLogTypeID" in the SQL text.
                cmdSelect.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)
                'Parameters to use to retrieve data
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetDataSet = New clsRalbetoDsLogType
                    daAdapter.Fill(GetDataSet, "LogType")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetDataSet: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing the requestion information from the supplied primary key from the [LogType] table.
    ''' </summary>
    ''' <param name="scConnection">Connection to be used for the Select command.</param>
    ''' <param name="stTransaction">Existing transaction for this connection.</param>
    ''' <param name="intfldLogTypeID">Value for parameter from field "fldLogTypeID".</param>
    ''' <exception cref="ApplicationException">Thrown when the data cannot be retrieved from the database.</exception>
    ''' <returns></returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal intfldLogTypeID As Integer) As clsRalbetoDsLogType
        ' Runs the same query as the id overload of GetDataSet, returning a new dataset.
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)
                'Parameters to use to retrieve data
                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetRecord = New clsRalbetoDsLogType
                    daAdapter.Fill(GetRecord, "LogType")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetRecord: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing the requested information from the [LogType] table.
    ''' </summary>
    ''' <param name="scConnection">Connection to be used for the Select command.</param>
    ''' <param name="stTransaction">Existing transaction for this connection.</param>
    ''' <param name="aspParams">Optional list of parameters used to filter the data in the table.</param>
    ''' <exception cref="ApplicationException">Thrown when the data cannot be retrieved from the database.</exception>
    ''' <returns></returns>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Same exact-match filtering as the parameter overload of GetDataSet.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetRecord = New clsRalbetoDsLogType
                    daAdapter.Fill(GetRecord, "LogType")
                End Using  'SqlDataAdapter
            End Using  'SqlCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetRecord: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns a data set containing the requested information from the [LogType] table.
    ''' </summary>
    ''' <param name="scConnection">Connection to be used for the Select command.</param>
    ''' <param name="stTransaction">Existing transaction for this connection.</param>
    ''' <param name="aspParams">Optional list of parameters used to filter the data in the table.</param>
    ''' <exception cref="ApplicationException">Thrown when the data cannot be retrieved from the database.</exception>
    ''' <returns></returns>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
        ByVal stTransaction As SqlTransaction, _
        ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsLogType
        ' Same LIKE filtering as GetDataSetLike.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                If TypeOf spParam.Value Is String Then _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName) _
                Else _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using cmdSelect As New SqlCommand(strSQL, scConnection, stTransaction)
                cmdSelect.CommandTimeout = 15
                cmdSelect.Parameters.AddRange(aspParams)

                Using daAdapter As New SqlDataAdapter(cmdSelect)
                    GetRecordLike = New clsRalbetoDsLogType
                    daAdapter.Fill(GetRecordLike, "LogType")
                End Using  'SqlDataAdapter
            End Using  'SqlCommand

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.GetRecord: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Fills the given dataset with all records from the table [LogType].
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill.</param>
    ''' <exception cref="ApplicationException">Thrown when the dataset cannot be filled properly.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        ' Works on its own connection, built from Connection.RalbetoConnectionString, with no
        ' transaction. It takes no part in any transaction the caller holds.
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            Using cnMain As New SqlConnection(Connection.RalbetoConnectionString)
                ' The connection is opened here, so the adapter leaves it open and the Using block
                ' closes it even when Fill throws.
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    Using daMain As New SqlDataAdapter(cmMain)
                        ' Rows are added to the caller's dataset without clearing it first. If its
                        ' "LogType" table has a primary key, rows with a matching key are
                        ' refreshed in place; without one, repeated calls add duplicate rows.
                        daMain.Fill(dsDataSet, "LogType")
                    End Using  'daMain
                End Using  'cmMain
                cnMain.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Fill: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with all records from the table [LogType].
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill.</param>
    ''' <param name="strOrderBy">Field name(s) to sort the data set by.</param>
    ''' <exception cref="ApplicationException">Thrown when the dataset cannot be filled properly.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String)
        ' The sort text goes straight into the statement, so the same ORDER BY rules as in
        ' GetDataSetSort apply.
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]" & _
                " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnMain As New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    Using daMain As New SqlDataAdapter(cmMain)
                        daMain.Fill(dsDataSet, "LogType")
                    End Using  'daMain
                End Using  'cmMain
                cnMain.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Fill: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with selected records from the table [LogType].
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill.</param>
    ''' <param name="aspParams">List of search parameters.</param>
    ''' <exception cref="ApplicationException">Thrown when the dataset cannot be filled properly.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filtering as in GetDataSet, but on its own connection and into the caller's
        ' dataset.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using cnMain As New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        daMain.Fill(dsDataSet, "LogType")
                    End Using  'daMain
                End Using  'cmMain
                cnMain.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Fill: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with selected records from the table [LogType].
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill.</param>
    ''' <param name="strOrderBy">Field name(s) to sort the data set by.</param>
    ''' <param name="aspParams">List of search parameters.</param>
    ''' <exception cref="ApplicationException">Thrown when the dataset cannot be filled properly.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)
        ' Exact-match filtering followed by ORDER BY, on its own connection and into the caller's
        ' dataset.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                    spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            ' Appended after the WHERE clause, which SQL Server requires to come first.
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        daMain.Fill(dsDataSet, "LogType")
                    End Using  'daMain
                End Using  'cmMain
                cnMain.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Fill: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with selected records from the table [LogType].
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill.</param>
    ''' <param name="aspParams">List of search parameters.</param>
    ''' <exception cref="ApplicationException">Thrown when the dataset cannot be filled properly.</exception>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
        ByVal ParamArray aspParams() As SqlParameter)
        ' String values filter with LIKE and all others with equality, as in GetDataSetLike, into
        ' the caller's dataset.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                If TypeOf spParam.Value Is String Then _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName) _
                Else _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")

            Using cnMain As New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        daMain.Fill(dsDataSet, "LogType")
                    End Using  'daMain
                End Using  'cmMain
                cnMain.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Fill: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with selected records from the table [LogType].
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill.</param>
    ''' <param name="strOrderBy">Field name(s) to sort the data set by.</param>
    ''' <param name="aspParams">List of search parameters.</param>
    ''' <exception cref="ApplicationException">Thrown when the dataset cannot be filled properly.</exception>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal ParamArray aspParams() As SqlParameter)
        ' LIKE filtering followed by ORDER BY, on its own connection and into the caller's
        ' dataset.
        Try
            Dim lstrWhere As New List(Of String)
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                        spParam.ParameterName)
                If TypeOf spParam.Value Is String Then _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & _
                        spParam.ParameterName) _
                Else _
                    lstrWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & _
                        spParam.ParameterName)
            Next
            If lstrWhere.Count > 0 Then strSQL &= " WHERE " & Join(lstrWhere.ToArray, " AND ")
            strSQL &= " ORDER BY " & OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        daMain.Fill(dsDataSet, "LogType")
                    End Using  'daMain
                End Using  'cmMain
                cnMain.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Fill: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with selected records from the table [LogType].
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill.</param>
    ''' <param name="intfldLogTypeID">Value for parameter from field "fldLogTypeID".</param>
    ''' <exception cref="ApplicationException">Thrown when the dataset cannot be filled properly.</exception>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal intfldLogTypeID As Integer)
        ' An id with no matching row adds nothing and leaves the caller's dataset as it was.
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID"
            Using cnMain As New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)
                    Using daMain As New SqlDataAdapter(cmMain)
                        daMain.Fill(dsDataSet, "LogType")
                    End Using
                End Using
                cnMain.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Fill: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given dataset with selected records from the table [LogType].
    ''' </summary>
    ''' <param name="dsDataSet">The dataset to fill.</param>
    ''' <param name="strOrderBy">Field name(s) to sort the data set by.</param>
    ''' <param name="intfldLogTypeID">Value for parameter from field "fldLogTypeID".</param>
    ''' <exception cref="ApplicationException">Thrown when the dataset cannot be filled properly.</exception>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
        ByVal strOrderBy As String, _
        ByVal intfldLogTypeID As Integer)
        ' The sort only changes the result when more than one row shares the id, but strOrderBy
        ' still has to be valid because it is part of the statement.
        Try
            Dim strSQL As String = "SELECT [fldLogTypeID], [fldLogTypeDescription], " & _
                "[fldLogTypeActive] FROM [LogType] WHERE [fldLogTypeID] = @fldLogTypeID" & _
                " ORDER BY " & OrderByTerm(strOrderBy)
            Using cnMain As New SqlConnection(Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddWithValue("@fldLogTypeID", intfldLogTypeID)
                    Using daMain As New SqlDataAdapter(cmMain)
                        daMain.Fill(dsDataSet, "LogType")
                    End Using
                End Using
                cnMain.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbLogType.Fill: " & _
                "Error retrieving data from table ""LogType"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

End Class
