Option Strict Off
Option Explicit On

Partial Friend NotInheritable Class clsDbServiceTasks


#Region "Public Methods - Get*DataSet*Sort"

    '''<summary>
    ''' Get records from the database as a DataSet.
    ''' The calling function is responsible for closing the DataSet.
    '''</summary>
    Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, _
                                                    stTransaction As SqlClient.SqlTransaction, ByVal ParamArray _
                                                    aspParams() As SqlClient.SqlParameter) As clsDsServiceTasks

        ' Builds the SELECT with an optional WHERE and a checked ORDER BY, and runs it on the
        ' caller's connection and transaction. The connection may be open or closed, because
        ' SqlDataAdapter.Fill opens a closed connection and closes it again afterwards. If the
        ' connection has a pending local transaction, that transaction must be passed here or
        ' SqlClient refuses to run the command. Pass Nothing when there is none.
        Try
            ' Every method in this class repeats this column list, so a change to the table's
            ' columns has to be made in each copy.
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"
            Dim strWhere As String
            Dim spParam As SqlClient.SqlParameter

            ' Dynamic WHERE clause, allows variable number of parameters
            Dim aList As New List(Of String)
            ' The same parameter objects are added to the command below. The names checked here
            ' are therefore the placeholders the server binds.
            For Each spParam In aspParams
                ' Each parameter name doubles as the column name, so it must match a column of
                ' ServiceTasks exactly apart from the leading '@'. This exception is raised inside
                ' the Try, so the caller receives it as the InnerException of the
                ' ApplicationException thrown below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    ' Example: a parameter named "@fldServiceTasksActive" yields
                    ' "[fldServiceTasksActive] = @fldServiceTasksActive". Trim strips every '@' at
                    ' either end of the name, not just the first one. A DBNull value still
                    ' produces "=", and "= NULL" matches no rows under the default ANSI_NULLS
                    ' setting.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            strWhere = ""
            ' An empty parameter array adds no WHERE, and every row is returned. Two parameters
            ' give "WHERE [a] = @a AND [b] = @b" in array order.
            If aList.Count > 0 Then strWhere = " WHERE " & Join(aList.ToArray(), " AND ")

            ' SQL requires ORDER BY after WHERE, so it is appended last. Only the characters of
            ' the sort text are checked, so an unknown column name fails when the command
            ' executes.
            Dim strSQL As String = strSQLCommand & strWhere & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command
            Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                sqlcomCommand.CommandTimeout = 30

                ' Add the parameters to the command object
                sqlcomCommand.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)
                    ' Create the DataSet
                    GetDataSetSort = New clsDsServiceTasks()
                    ' Fill the DataSet
                    sdaDataAdapter.Fill(GetDataSetSort, "ServiceTasks")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            ' Rethrown as is, so an aborting thread is seen as an abort and is not wrapped as a
            ' data error below.
            Throw

        Catch exp As Exception
            ' Every other failure reaches the caller as an ApplicationException with the original
            ' as InnerException. This includes SqlClient errors, a command exceeding the 30 second
            ' timeout, and the validation errors above.
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region "Public Methods - Get*DataSet*Sort Like"

    '''<summary>
    ''' Get records from the database as a data set.
    ''' The calling function is responsible for closing the data set.
    '''</summary>
    Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, _
                                                    stTransaction As SqlClient.SqlTransaction, ByVal ParamArray _
                                                    aspParams() As SqlClient.SqlParameter) As clsDsServiceTasks

        ' Same query as GetDataSetSort but without ORDER BY, so the row order is whatever the
        ' server returns. String values are compared with LIKE and all other values with "=".
        Try
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"
            Dim strWhere As String
            Dim spParam As SqlClient.SqlParameter

            ' Dynamic WHERE clause, allows variable number of parameters
            Dim aList As New List(Of String)
            For Each spParam In aspParams
                ' As in the exact-match methods, the name must start with '@', and the failure
                ' arrives wrapped by the catch below.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' LIKE only widens the match when the value carries wildcards. Example:
                    ' "@fldServiceTasksDescription" with the value "Pump%" matches every
                    ' description starting with "Pump". A string with no '%' or '_' behaves as an
                    ' exact match, and a '%' or '_' meant literally is still read as a wildcard.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    ' The test uses the runtime type of Value, so a number or date passed as a
                    ' String still goes through LIKE. DBNull and Nothing are not String and fall
                    ' to "=".
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            strWhere = ""
            If aList.Count > 0 Then strWhere = " WHERE " & Join(aList.ToArray(), " AND ")

            ' No ORDER BY in this variant.
            Dim strSQL As String = strSQLCommand & strWhere

            ' Create the command
            Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                sqlcomCommand.CommandTimeout = 30

                ' Add the parameters to the command object
                sqlcomCommand.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)
                    ' Create the DataSet
                    GetDataSetLike = New clsDsServiceTasks()
                    ' Fill the DataSet
                    sdaDataAdapter.Fill(GetDataSetLike, "ServiceTasks")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Function

    '''<summary>
    ''' Get records from the database as a data set.
    ''' The calling function is responsible for closing the data set.
    '''</summary>
    Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, _
                                                        stTransaction As SqlClient.SqlTransaction, ByVal ParamArray _
                                                        aspParams() As SqlClient.SqlParameter) As clsDsServiceTasks

        ' Combines the LIKE/= selection of GetDataSetLike with the checked ORDER BY of
        ' GetDataSetSort, on the caller's connection and transaction.
        Try
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"
            Dim strWhere As String
            Dim spParam As SqlClient.SqlParameter

            ' Dynamic WHERE clause, allows variable number of parameters
            Dim aList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Only String values get LIKE; the caller supplies any '%' or '_' wildcards in
                    ' the value itself.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            strWhere = ""
            If aList.Count > 0 Then strWhere = " WHERE " & Join(aList.ToArray(), " AND ")

            ' The sort text is validated only after the WHERE list is built, so a bad parameter
            ' name is reported before a bad sort clause.
            Dim strSQL As String = strSQLCommand & strWhere & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the command
            Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                sqlcomCommand.CommandTimeout = 30

                ' Add the parameters to the command object
                sqlcomCommand.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)
                    ' Create the DataSet
                    GetDataSetLikeSort = New clsDsServiceTasks()
                    ' Fill the DataSet
                    sdaDataAdapter.Fill(GetDataSetLikeSort, "ServiceTasks")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region "Public Methods - Get*DataSet*Fill*Sort"

    '''<summary>
    ''' Get a record from the database as a DataSet
    ''' The calling function is responsible for closing the DataSet.
    '''</summary>
    Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, _
                                                stTransaction As SqlClient.SqlTransaction, lngfldServiceTasksID As Long) As  _
                                                clsDsServiceTasks

        ' Returns the rows whose fldServiceTasksID equals the given number. When there is no match
        ' the table is empty, and Nothing is never returned on a normal exit. AddWithValue infers
        ' the parameter type from the Long argument, so the key is sent as bigint.
        Try
            Const strSQL                            As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"
            ' Create the command
            Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the command timeout
                sqlcomCommand.CommandTimeout = 30

                ' Add the parameters to the command object
                sqlcomCommand.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                ' Create the DataAdapter & DataSet
                Using sdaDataAdapter    As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)
                    ' Create the DataSet
                    GetDataSet = New clsDsServiceTasks()
                    ' Fill the DataSet
                    sdaDataAdapter.Fill(GetDataSet, "ServiceTasks")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetDataSet: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Function

    '''<summary>
    ''' Get a record from the database as a DataSet.
    ''' The calling function is responsible for closing the DataSet.
    '''</summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, _
                                               stTransaction As SqlClient.SqlTransaction, _
                                               lngfldServiceTasksID As Long) As clsDsServiceTasks

        ' Same query and result as GetDataSet with a key. Only the method name in the error
        ' message differs.
        Try
            Const strSQL                             As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"
            ' Create the command
            Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set the command timeout
                sqlcomCommand.CommandTimeout = 30

                ' Add the parameters to the command object
                sqlcomCommand.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                ' Create the DataAdapter & DataSet
                Using sdaDataAdapter    As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)
                    ' Create the DataSet
                    GetRecord = New clsDsServiceTasks()
                    ' Fill the DataSet
                    sdaDataAdapter.Fill(GetRecord, "ServiceTasks")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetRecord: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region "Public Methods - Get*DataSet"

    '''<summary>
    ''' Get records from the database dataset.
    ''' The calling function is responsible for closing the dataset.
    '''</summary>
    Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, _
                                               stTransaction As SqlClient.SqlTransaction, ByVal ParamArray _
                                               aspParams() As SqlClient.SqlParameter) As clsDsServiceTasks

        ' Exact-match counterpart of GetRecordLike: each parameter becomes "[column] = @column",
        ' joined with AND, with no ORDER BY. With no parameters it returns the whole table.
        Try
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"
            Dim strWhere As String
            Dim spParam As SqlClient.SqlParameter

            ' Dynamic WHERE clause, allows variable number of parameters
            Dim aList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            strWhere = ""
            If aList.Count > 0 Then strWhere = " WHERE " & Join(aList.ToArray(), " AND ")

            Dim strSQL As String = strSQLCommand & strWhere

            ' Create the command
            Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                sqlcomCommand.CommandTimeout = 30

                ' Add the parameters to the command object
                sqlcomCommand.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)
                    ' Create the DataSet
                    GetRecord = New clsDsServiceTasks()
                    ' Fill the DataSet
                    sdaDataAdapter.Fill(GetRecord, "ServiceTasks")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetRecord: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Function

    '''<summary>
    ''' Get records from the database dataset.
    ''' The calling function is responsible for closing the dataset.
    '''</summary>
    Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection, _
                                                   stTransaction As SqlClient.SqlTransaction, ByVal ParamArray _
                                                   aspParams() As SqlClient.SqlParameter) As clsDsServiceTasks

        ' Same selection rules as GetDataSetLike: LIKE for String values and "=" for the rest,
        ' with no ORDER BY.
        Try
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"
            Dim strWhere As String
            Dim spParam As SqlClient.SqlParameter

            ' Dynamic WHERE clause, allows variable number of parameters
            Dim aList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            strWhere = ""
            If aList.Count > 0 Then strWhere = " WHERE " & Join(aList.ToArray(), " AND ")

            Dim strSQL As String = strSQLCommand & strWhere

            ' Create the command
            Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)

                ' Set the command timeout
                sqlcomCommand.CommandTimeout = 30

                ' Add the parameters to the command object
                sqlcomCommand.Parameters.AddRange(aspParams)

                ' Create the DataAdapter & DataSet
                Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)
                    ' Create the DataSet
                    GetRecordLike = New clsDsServiceTasks()
                    ' Fill the DataSet
                    sdaDataAdapter.Fill(GetRecordLike, "ServiceTasks")
                End Using
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.GetRecord: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Function

#End Region

#Region "Public Methods - Fill*Sort"

    '''<summary>
    ''' Fill a DataSet from the database
    '''</summary>
    Friend Shared Sub Fill(dsDataSet As DataSet)

        ' Opens its own connection from Connection.PcsConnectionString, so it runs outside any
        ' transaction the caller holds. Rows go into the "ServiceTasks" table of the given
        ' DataSet, which Fill creates if absent. If that table has a primary key, rows with the
        ' same key are refreshed; otherwise repeated calls append duplicate rows.
        Try
            Const strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"

            ' Create the connection
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the connection
                scnConnection.Open()

                ' Create the command
                Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scnConnection)

                    ' Set the command timeout
                    sqlcomCommand.CommandTimeout = 30

                    ' Create the DataAdapter & DataSet
                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)

                        ' Fill the DataSet
                        sdaDataAdapter.Fill(dsDataSet, "ServiceTasks")
                    End Using
                End Using

                ' Close the connection
                scnConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Sub

    '''<summary>
    ''' Fill a dataset from the database
    '''</summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String)

        ' Loads the whole table into the given DataSet on a separate connection, sorted by the
        ' checked clause. The constant already ends in "ORDER BY ", so the sort text is appended
        ' directly.
        Try
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] ORDER BY "
            Dim strSQL As String
            ' CheckOrderBy returns the text unchanged, so exactly what the caller passed follows
            ' ORDER BY.
            strSQL = strSQLCommand & CheckOrderBy(strOrderBy)

            ' Create the connection
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the connection
                scnConnection.Open()

                ' Create the command
                Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scnConnection)

                    ' Set the command timeout
                    sqlcomCommand.CommandTimeout = 30

                    ' Create the DataAdapter & DataSet
                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)

                        ' Fill the DataSet
                        sdaDataAdapter.Fill(dsDataSet, "ServiceTasks")
                    End Using
                End Using

                ' Close the connection
                scnConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

#Region "Public Methods - Fill"

    '''<summary>
    ''' Fill a dataset from the database
    '''</summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Exact-match filter into the caller's DataSet on a separate connection. Merge or append
        ' behaviour is the same as the unfiltered Fill.
        Try
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"
            Dim strWhere As String
            Dim spParam As SqlClient.SqlParameter

            ' Dynamic WHERE clause, allows variable number of parameters
            Dim aList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            strWhere = ""
            If aList.Count > 0 Then strWhere = " WHERE " & Join(aList.ToArray(), " AND ")

            Dim strSQL As String = strSQLCommand & strWhere

            ' Create the connection
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the connection
                scnConnection.Open()

                ' Create the command
                Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scnConnection)

                    ' Set the command timeout
                    sqlcomCommand.CommandTimeout = 30

                    ' Add the parameters to the command object
                    sqlcomCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)

                        ' Fill the DataSet
                        sdaDataAdapter.Fill(dsDataSet, "ServiceTasks")
                    End Using
                End Using

                ' Close the connection
                scnConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Sub

    '''<summary>
    ''' Fill a dataset from the database
    '''</summary>
    Friend Shared Sub FillSort(dsDataSet As DataSet, strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' Exact-match filter plus checked ORDER BY into the caller's DataSet. The order only
        ' matters for rows newly added to the table.
        Try
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"
            Dim strWhere As String
            Dim spParam As SqlClient.SqlParameter

            ' Dynamic WHERE clause, allows variable number of parameters
            Dim aList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            strWhere = ""
            If aList.Count > 0 Then strWhere = " WHERE " & Join(aList.ToArray(), " AND ")

            ' WHERE comes before ORDER BY. An empty parameter array sorts the whole table.
            Dim strSQL As String = strSQLCommand & strWhere & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the connection
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the connection
                scnConnection.Open()

                ' Create the command
                Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scnConnection)

                    ' Set the command timeout
                    sqlcomCommand.CommandTimeout = 30

                    ' Add the parameters to the command object
                    sqlcomCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)

                        ' Fill the DataSet
                        sdaDataAdapter.Fill(dsDataSet, "ServiceTasks")
                    End Using
                End Using

                ' Close the connection
                scnConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

#Region "Public Methods - Fill*Like*Sort"

    '''<summary>
    ''' Fill a DataSet from the database by comparing the selection criteria for a record using LIKE comparison
    '''</summary>
    Friend Shared Sub FillLike(dsDataSet As DataSet, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' LIKE for String values and "=" for the rest, into the caller's DataSet on a separate
        ' connection.
        Try
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"
            Dim strWhere As String
            Dim spParam As SqlClient.SqlParameter

            ' Dynamic WHERE clause, allows variable number of parameters
            Dim aList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Wildcards must be in the value. Example: "%valve%" on @fldServiceTasksNote
                    ' matches any note containing "valve".
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            strWhere = ""
            If aList.Count > 0 Then strWhere = " WHERE " & Join(aList.ToArray(), " AND ")

            Dim strSQL As String = strSQLCommand & strWhere

            ' Create the connection
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the connection
                scnConnection.Open()

                ' Create the command
                Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scnConnection)

                    ' Set the command timeout
                    sqlcomCommand.CommandTimeout = 30

                    ' Add the parameters to the command object
                    sqlcomCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)

                        ' Fill the DataSet
                        sdaDataAdapter.Fill(dsDataSet, "ServiceTasks")
                    End Using
                End Using

                ' Close the connection
                scnConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Sub

    '''<summary>
    ''' Fill a DataSet from the database by comparing the selection criteria for a record using LIKE comparison
    '''</summary>
    Friend Shared Sub FillLikeSort(dsDataSet As DataSet, strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter)

        ' LIKE/= filter and checked ORDER BY, into the caller's DataSet on a separate connection.
        Try
            Const strSQLCommand As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks]"
            Dim strWhere As String
            Dim spParam As SqlClient.SqlParameter

            ' Dynamic WHERE clause, allows variable number of parameters
            Dim aList As New List(Of String)
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next

            strWhere = ""
            If aList.Count > 0 Then strWhere = " WHERE " & Join(aList.ToArray(), " AND ")

            Dim strSQL As String = strSQLCommand & strWhere & " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Create the connection
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the connection
                scnConnection.Open()

                ' Create the command
                Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scnConnection)

                    ' Set the command timeout
                    sqlcomCommand.CommandTimeout = 30

                    ' Add the parameters to the command object
                    sqlcomCommand.Parameters.AddRange(aspParams)

                    ' Create the DataAdapter & DataSet
                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)

                        ' Fill the DataSet
                        sdaDataAdapter.Fill(dsDataSet, "ServiceTasks")
                    End Using
                End Using

                ' Close the connection
                scnConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

#Region "Public Methods - Fill w/Key(s)"

    '''<summary>
    ''' Fill a DataSet from the database based upon the table's primary key(s)
    '''</summary>
    Friend Shared Sub Fill(dsDataSet As DataSet, lngfldServiceTasksID As Long)

        ' Adds the rows with the given fldServiceTasksID to the caller's DataSet. A missing key
        ' adds nothing and raises no error.
        Try
            Const strSQL As String = "SELECT [fldServiceTasksID], [fldServiceTasksDescription], [fldServiceTasksSchedule], [fldServiceTasksExecuted], [fldServiceTasksActive], [fldServiceTasksDays], [fldServiceTasksTypeID], [fldServiceTasksPriority], " & _
                 "[fldServiceTasksNote], [fldServiceTasksParameters] FROM [ServiceTasks] WHERE [fldServiceTasksID] = @fldServiceTasksID"
            ' Create the connection
            Using scnConnection As New SqlClient.SqlConnection(Connection.PcsConnectionString)

                ' Open the connection
                scnConnection.Open()

                ' Create the command
                Using sqlcomCommand As New SqlClient.SqlCommand(strSQL, scnConnection)

                    ' Set the command timeout
                    sqlcomCommand.CommandTimeout = 30

                    ' Add the parameters to the command object
                    sqlcomCommand.Parameters.AddWithValue("@fldServiceTasksID", lngfldServiceTasksID)

                    ' Create the DataAdapter & DataSet
                    Using sdaDataAdapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(sqlcomCommand)

                        ' Fill the DataSet
                        sdaDataAdapter.Fill(dsDataSet, "ServiceTasks")
                    End Using
                End Using

                ' Close the connection
                scnConnection.Close()
            End Using

        Catch exp As Threading.ThreadAbortException
            Throw

        Catch exp As Exception
            Throw New ApplicationException("clsDbServiceTasks.Fill: Error retrieving data from table ""ServiceTasks"": " & exp.Message, exp)
        End Try

    End Sub

#End Region

#Region "Private Methods"

    '''<summary>
    ''' Allow only column names, brackets, commas, periods and sort keywords in an ORDER BY clause
    '''</summary>
    Private Shared Function CheckOrderBy(strOrderBy As String) As String

        ' Nothing and "" skip the check and leave the rows unsorted.
        ' Example: "[fldServiceTasksPriority] DESC, fldServiceTasksID" passes because it is a
        ' list of column names, each optionally followed by ASC or DESC. Text containing ';', a
        ' quote, '-', '(', '@' or other words is rejected.
        If strOrderBy IsNot Nothing AndAlso Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, SortListOrBlankPattern) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If

        ' Returned unmodified, neither trimmed nor quoted. Column names are not checked here and
        ' are left for the server to accept or reject.
        Return OrderByTerm(strOrderBy)

    End Function

#End Region

End Class
