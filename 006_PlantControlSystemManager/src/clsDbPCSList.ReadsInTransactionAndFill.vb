' Reads rows of the PCSList table from SQL Server into a new typed DataTable (clsDtPCSList), a new
' typed DataSet (clsDsPCSList) or a DataSet the caller supplies. Every method sends the same
' sixteen-column SELECT. Methods taking SqlParameter arguments add a WHERE clause derived from the
' parameter names, and the Sort variants add an ORDER BY built by OrderByTerm. A SqlDataAdapter
' then runs the query with a 30-second timeout. The Get methods use the caller's connection and
' optional transaction, while Fill and FillSort open and close their own connection. Any failure
' other than a thread abort reaches the caller as an ApplicationException wrapping the original
' exception.
Imports System.Data.SqlClient
Imports System.Data

Partial Friend NotInheritable Class clsDbPCSList
    ''' <summary>
    ''' Returns a new clsDtPCSList holding the rows whose columns equal every supplied parameter,
    ''' sorted by OrderByTerm(strOrderBy). With no parameters, every row of PCSList is returned in
    ''' that order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPCSList
        'Cannot use GetDataTableWhere because it's CommandText assumes an ORDER BY clause
        Try
            Dim dtDataTable As clsDtPCSList
            Dim strCommandText As String
            Dim spParam As SqlParameter
            ' Collects one condition per parameter, in argument order; the conditions are joined
            ' with AND further down.
            Dim strWhere As New List(Of String)

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam In aspParams
                ' Each name must start with '@' because the same name serves both as the SQL
                ' placeholder and, once stripped, as the column name. This exception is raised
                ' inside the Try, so the general Catch below wraps it. The caller therefore sees
                ' an outer "Error retrieving data" ApplicationException, with this message as its
                ' InnerException.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A parameter named "@fldProducerCode" produces "[fldProducerCode] =
                ' @fldProducerCode". Trim strips '@' from both ends, so "@@fldProducerCode" still
                ' gives [fldProducerCode]. The stripped name is not checked against the SELECT
                ' list, so a name that is not a PCSList column makes the server reject the query
                ' when Fill runs.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With zero parameters no WHERE is added, and all rows come back. Two parameters
            ' @fldProducerState and @fldProducerActive give "WHERE [fldProducerState] =
            ' @fldProducerState AND [fldProducerActive] = @fldProducerActive".
            If strWhere.Count > 0 Then
                strCommandText = strCommandText & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' strOrderBy is inserted into the SQL text as written, so it must be a valid ORDER BY
            ' list such as "[fldProducerName], [fldProducerCode]".
            strCommandText = strCommandText & " ORDER BY " & OrderByTerm(strOrderBy)
            ' stTransaction, when given, must belong to scConnection. If the connection has an
            ' open transaction and Nothing is passed here, SqlCommand refuses to execute and the
            ' error is wrapped below.
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                ' Timeout is in seconds; a query running longer raises a SqlException, which the
                ' Catch below wraps.
                scmCommand.CommandTimeout = 30
                ' The caller's SqlParameter objects themselves are attached to this command. A
                ' SqlParameter can sit in only one parameter collection at a time, so a caller
                ' reusing the same objects for another command may get an exception from AddRange.
                scmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    ' A fresh table is created for every call, so rows from an earlier call never
                    ' mix into this result.
                    dtDataTable = New clsDtPCSList
                    ' When the connection is closed, Fill opens it and closes it again afterwards;
                    ' an already open connection is left open. If no rows match, the returned
                    ' table is empty rather than Nothing.
                    adpAdapter.Fill(dtDataTable)
                End Using
            End Using
            'Return results
            Return (dtDataTable)
        Catch Threadex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not hidden inside an
            ' ApplicationException.
            Throw
        Catch ex As Exception
            ' The new message is a fixed prefix followed by the original message, and the original
            ' exception is kept as InnerException for callers that need the SQL error details.
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPCSList
        'Cannot use GetDataTableWhere which assumes an = condition
        Try
            Dim dtDataTable As clsDtPCSList
            Dim strCommandText As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            ' Same column list as the other methods, so clsDtPCSList receives the same sixteen
            ' columns whichever method fills it.
            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The choice depends on the runtime type of Value, not on the column type. A
                ' String gives LIKE, so '%', '_' and '[' in the text act as patterns: "AB_1" also
                ' matches "ABX1". An Integer, Boolean, Nothing or DBNull value gives =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Mixed parameters: @fldProducerName = "Sm%" with @fldProducerActive = True gives
            ' "WHERE [fldProducerName] LIKE @fldProducerName AND [fldProducerActive] =
            ' @fldProducerActive".
            If strWhere.Count > 0 Then
                strCommandText = strCommandText & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Placeholder names in the text match the parameter names exactly, because both
                ' were taken from the same ParameterName.
                scmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dtDataTable = New clsDtPCSList
                    ' Rows are added to the freshly created table, so the result holds only this
                    ' query's rows.
                    adpAdapter.Fill(dtDataTable)
                End Using
            End Using
            'Return results
            Return (dtDataTable)
        Catch Threadex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unwrapped, as in the other methods.
            Throw
        Catch ex As Exception
            ' Wraps every other failure, including the missing '@' check above and SQL errors from
            ' Fill.
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Combines the LIKE rule for string parameters with the ORDER BY of the Sort variants,
    ''' returning a new clsDtPCSList. With no parameters it returns all rows sorted by
    ''' OrderByTerm(strOrderBy).
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDtPCSList
        'Cannot use GetDataTableWhere which assumes an = condition or use GetDataTableSort which assumes an = condition
        Try
            Dim dtDataTable As clsDtPCSList
            Dim strCommandText As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value, even one without wildcards, is compared with LIKE; any other
                ' value type, including Nothing, is compared with =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' The WHERE is only added when at least one condition exists, so "SELECT ... FROM
            ' [PCSList] ORDER BY ..." is produced for an empty parameter list.
            If strWhere.Count > 0 Then
                strCommandText = strCommandText & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause in SQL, which is why it is appended only after
            ' the conditions.
            strCommandText = strCommandText & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dtDataTable = New clsDtPCSList
                    ' Zero matching rows give an empty clsDtPCSList, never Nothing.
                    adpAdapter.Fill(dtDataTable)
                End Using
            End Using
            'Return results
            Return (dtDataTable)
        Catch Threadex As System.Threading.ThreadAbortException
            ' Thread aborts are not wrapped.
            Throw
        Catch ex As Exception
            ' Any other error, including the '@' validation, is returned wrapped with the original
            ' as InnerException.
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns every PCSList row, unsorted, in a new clsDsPCSList. A call with just the two
    ''' arguments binds to this overload rather than the ParamArray one below, because Visual Basic
    ''' prefers the overload that needs no ParamArray expansion.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPCSList
        'In TRANSACTION context, can run in CONNECTION context by passing NOTHING to transaction parameter
        Try
            Dim dsDataSet As clsDsPCSList
            Dim strCommandText As String

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPCSList
                    ' Rows go into the dataset's table named "PCSList"; the adapter adds a table
                    ' of that name if the dataset has none.
                    adpAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
            'Return results
            Return (dsDataSet)
        Catch Threadex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' Errors are wrapped with the table name and the original message.
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns all rows in a new clsDsPCSList, sorted by OrderByTerm(strOrderBy). There are no
    ''' filter parameters.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPCSList
        'In TRANSACTION context, can run in CONNECTION context by passing NOTHING to transaction parameter
        Try
            Dim dsDataSet As clsDsPCSList
            Dim strCommandText As String

            ' With no WHERE to place between them, the ORDER BY is written straight after FROM
            ' [PCSList] in a single expression.
            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList] ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPCSList
                    ' The sorted rows land in the "PCSList" table in server order.
                    adpAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
            'Return results
            Return (dsDataSet)
        Catch Threadex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown as-is.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns the rows whose columns equal every parameter, unsorted, in a new clsDsPCSList. An
    ''' empty parameter array builds the same SQL as the two-argument overload above.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPCSList
        'Cannot be run in CONNECTION context, use GetDataSetWhere instead
        Try
            Dim dsDataSet As clsDsPCSList
            Dim strCommandText As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Always =, whatever the value type; use GetDataSetLike for pattern matching on
                ' strings.
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' Conditions are joined with AND, so a row must satisfy every parameter to be
            ' returned.
            If strWhere.Count > 0 Then
                strCommandText = strCommandText & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' The caller's parameter objects are bound to this command's collection.
                scmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPCSList
                    ' Matches go into the "PCSList" table of the new dataset; no match leaves that
                    ' table empty.
                    adpAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
            'Return results
            Return (dsDataSet)
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Equality filter plus ORDER BY, returning a new clsDsPCSList. Each parameter name must be a
    ''' PCSList column prefixed with '@'.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPCSList
        'Cannot use GetDataSetWhere because it's CommandText assumes an ORDER BY clause
        Try
            Dim dsDataSet As clsDsPCSList
            Dim strCommandText As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For "@fldProducerID" this adds "[fldProducerID] = @fldProducerID".
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                strCommandText = strCommandText & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' The sort comes after any WHERE clause; with no parameters it directly follows FROM
            ' [PCSList].
            strCommandText = strCommandText & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Parameters are attached only after the text is final; their names must match the
                ' placeholders built above.
                scmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPCSList
                    ' Result table is "PCSList" inside the new typed dataset.
                    adpAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
            'Return results
            Return (dsDataSet)
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Same filtering as GetDataTableLike, but the rows are returned in the "PCSList" table of a
    ''' new clsDsPCSList, unsorted.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPCSList
        'Cannot use GetDataSetWhere which assumes an = condition
        Try
            Dim dsDataSet As clsDsPCSList
            Dim strCommandText As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Strings compare with LIKE, so the caller supplies wildcards; all other value
                ' types compare with =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            ' Example with one string parameter: "WHERE [fldProducerCity] LIKE @fldProducerCity".
            If strWhere.Count > 0 Then
                strCommandText = strCommandText & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                ' Binds the caller's parameter objects to the command.
                scmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPCSList
                    ' No matches give an empty "PCSList" table.
                    adpAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
            'Return results
            Return (dsDataSet)
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' LIKE for string parameters, = for others, sorted by OrderByTerm(strOrderBy), returning a new
    ''' clsDsPCSList.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPCSList
        'Cannot use GetDataSetWhere which assumes an = condition or use GetDataSetSort which assumes an = condition
        Try
            Dim dsDataSet As clsDsPCSList
            Dim strCommandText As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The type test runs once per parameter, so one call can mix LIKE and =
                ' conditions.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                strCommandText = strCommandText & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            ' ORDER BY is placed after the WHERE clause, as SQL requires.
            strCommandText = strCommandText & " ORDER BY " & OrderByTerm(strOrderBy)
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPCSList
                    ' Rows land in the "PCSList" table of the new dataset.
                    adpAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
            'Return results
            Return (dsDataSet)
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures, including bad parameter names, come back wrapped.
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The query has no row limit, so the returned clsDsPCSList holds every row of PCSList, not a
    ''' single one.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) As clsDsPCSList
        'In TRANSACTION context, can run in CONNECTION context by passing NOTHING to transaction parameter
        Try
            Dim dsDataSet As clsDsPCSList
            Dim strCommandText As String

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPCSList
                    ' The rows go into the "PCSList" table of the returned dataset.
                    adpAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
            'Return results
            Return (dsDataSet)
        Catch Threadex As System.Threading.ThreadAbortException
            ' Thread aborts are rethrown without wrapping.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbPCSList.GetRecord: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns every row matching all parameters by equality, with no row limit. A caller expecting
    ''' one record must check the row count of the "PCSList" table: zero means not found, and more
    ''' than one is possible.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPCSList
        'Cannot be run in CONNECTION context, use GetRecordWhere instead
        Try
            Dim dsDataSet As clsDsPCSList
            Dim strCommandText As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter becomes "[column] = @column".
                strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If strWhere.Count > 0 Then
                ' Zero parameters leave the query unfiltered, returning all rows.
                strCommandText = strCommandText & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPCSList
                    ' Results are placed in the "PCSList" table of a new dataset.
                    adpAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
            'Return results
            Return (dsDataSet)
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wrapped errors keep the original exception as InnerException.
            Throw New ApplicationException("clsDbPCSList.GetRecord: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Like GetRecord with parameters, but string values compare with LIKE. A single pattern can
    ''' match many rows, so the result is not limited to one record.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter) As clsDsPCSList
        'Cannot use GetRecordWhere which assumes an = condition
        Try
            Dim dsDataSet As clsDsPCSList
            Dim strCommandText As String
            Dim spParam As SqlParameter
            Dim strWhere As New List(Of String)

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values switch to LIKE; numeric or Boolean values such as
                ' @fldProducerActive still compare with =.
                If TypeOf spParam.Value Is String Then
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    strWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If strWhere.Count > 0 Then
                ' Example: "WHERE [fldProducerCode] LIKE @fldProducerCode" for a parameter with
                ' Value "A%".
                strCommandText = strCommandText & " WHERE " & Join(strWhere.ToArray, " AND ")
            End If
            Using scmCommand As New SqlCommand(strCommandText, scConnection, stTransaction)
                scmCommand.CommandTimeout = 30
                scmCommand.Parameters.AddRange(aspParams)
                Using adpAdapter As New SqlDataAdapter(scmCommand)
                    dsDataSet = New clsDsPCSList
                    ' Zero matches give an empty "PCSList" table, not Nothing.
                    adpAdapter.Fill(dsDataSet, "PCSList")
                End Using
            End Using
            'Return results
            Return (dsDataSet)
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' All failures other than a thread abort are wrapped with this method's prefix.
            Throw New ApplicationException("clsDbPCSList.GetRecord: Error retrieving data from table ""PCSList"": " & _
                    ex.Message, ex)
        End Try
    End Function


    'Fill unconditional dsDataset with all records
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet)
        'Creates and disposes of own connection
        Try
            ' Fills the caller's DataSet with all rows and returns nothing; the dataset is changed
            ' in place.
            Dim strCommandText As String

            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            ' The connection string comes from modGlobals.Connection.PcsConnectionString. The
            ' Using block disposes the connection even when Fill throws, so no connection is left
            ' open on failure.
            Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                ' The connection is opened before Fill, so the adapter finds it open and leaves
                ' closing to the code below.
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strCommandText, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using adpAdapter As New SqlDataAdapter(scmCommand)
                        ' Rows are added to the dataset's "PCSList" table, which is created if
                        ' missing. Calling Fill twice on the same dataset appends the rows again,
                        ' unless that table has a primary key; then matching rows are refreshed
                        ' instead of duplicated.
                        adpAdapter.Fill(dsDataSet, "PCSList")
                    End Using
                End Using
                ' Closed explicitly before the Using block disposes the connection.
                scnConnection.Close()
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch ex As Exception
            ' Connection or query errors reach the caller wrapped, with the original as
            ' InnerException.
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Like Fill but sorted by OrderByTerm(strOrderBy). The dataset comes first and the order
    ''' string second, the reverse of the Get Sort methods.
    ''' </summary>
    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String)
        'Creates and disposes of own connection
        Try
            Dim strCommandText As String

            ' ORDER BY follows FROM directly, because this method never filters.
            strCommandText = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList] ORDER BY " & OrderByTerm(strOrderBy)
            ' Uses its own connection, independent of any caller transaction, so it cannot see
            ' rows another connection has not yet committed.
            Using scnConnection As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                scnConnection.Open()
                Using scmCommand As New SqlCommand(strCommandText, scnConnection)
                    scmCommand.CommandTimeout = 30
                    Using adpAdapter As New SqlDataAdapter(scmCommand)
                        ' Sorted rows are appended to the caller's "PCSList" table; rows already
                        ' in that table keep their positions.
                        adpAdapter.Fill(dsDataSet, "PCSList")
                    End Using
                End Using
                ' The connection is closed before disposal, as in Fill.
                scnConnection.Close()
            End Using
        Catch Threadex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' This method shares Fill's message prefix, so the prefix alone does not tell which of
            ' the two failed.
            Throw New ApplicationException("clsDbPCSList.Fill: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Sub


End Class
