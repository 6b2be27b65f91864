' Reads rows of the BatchProductTemplate table through ADO.NET, either into a new typed dataset or
' as a single typed row. Each query method selects the same seven columns, optionally adds a WHERE
' clause built from caller-supplied SqlParameter objects or from one ID, optionally appends a sort
' clause that CheckOrderBy has checked, and then runs the query through a SqlDataAdapter with a
' 30-second timeout. The dataset methods use the bare connection, while the GetDataRow family also
' enlists the command in the caller's transaction and keeps only the first row. In the query
' methods, any exception other than a thread abort is rethrown as an ApplicationException that
' keeps the original as its inner exception.
Partial Friend NotInheritable Class clsDbBatchProductTemplate

#Region "GetDataSetSort"

    ' Return records ordered by a string
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection) As clsDsBatchProductTemplate
        ' This sorts the whole table with no filter.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] " & _
                    "ORDER BY " & CheckOrderBy(strOrderBy)

            ' No parameters are added, so the SQL text is fixed apart from the sort term.
            ' CheckOrderBy has already run while strSQL was being built, so a rejected sort string
            ' never reaches the server.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command time out
                cmdTemp.CommandTimeout = 30
                ' Fill opens scConnection if it is closed and closes it again afterwards, but it
                ' leaves an already open connection open. The command has no transaction, so
                ' SqlClient refuses to run it on a connection that has a pending local
                ' transaction; the GetDataRow overloads exist for that case.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create dataset
                    GetDataSetSort = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetDataSetSort, "BatchProductTemplate")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            ' Rethrown unchanged so that an abort does not turn into a data error. The runtime
            ' would raise it again at the end of the catch block in any case.
            Throw
        Catch Exp As Exception
            ' Timeouts, missing columns, a rejected sort string and other failures all arrive here
            ' and are wrapped with the original as InnerException. The message prefix reads
            ' clsDbBatchProductTemplate.GetDataSet, which is the text to look for in logs from
            ' this method.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Returns the rows whose columns equal the given parameters, one condition per parameter
    ''' joined with AND. Each column name comes from the parameter's own name. With no parameters it
    ''' returns the whole table. A call such as GetDataSet(conn, 5L) binds to the Long overload
    ''' further down, because a Long cannot be passed as an SqlParameter.
    ''' </summary>
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' Create field parameter list for the query
            Dim aList As New Generic.List(Of String)
            ' process each parameter
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Check for on leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The leading @ is needed because the name is used twice: once stripped, as
                    ' the column, and once intact, as the placeholder. The throw happens inside
                    ' Try, so the caller receives this exception wrapped inside a second
                    ' ApplicationException.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to param list
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
            Next

            ' If where condtions are applied
            If aList.Count > 0 Then
                ' For example, @fldBatchProductTemplateActive and
                ' @fldBatchProductTemplateProductCode give WHERE [fldBatchProductTemplateActive] =
                ' @fldBatchProductTemplateActive AND [fldBatchProductTemplateProductCode] =
                ' @fldBatchProductTemplateProductCode. The conditions follow the order of the
                ' arguments. An empty list skips WHERE, so every row is returned.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' This runs only after the WHERE text is complete, so the placeholders in strSQL and
            ' the names in aspParams match because both come from the same ParameterName.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command time out
                cmdTemp.CommandTimeout = 30
                ' AddRange attaches the caller's own parameter objects. ADO.NET rejects an
                ' SqlParameter that another command's collection already holds, so each call needs
                ' parameter instances that no earlier command has used.
                cmdTemp.Parameters.AddRange(aspParams)
                ' A new dataset is created on every call. When nothing matches, the caller gets a
                ' dataset whose BatchProductTemplate table has zero rows rather than Nothing.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create dataset
                    GetDataSet = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetDataSet, "BatchProductTemplate")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            ' Rethrown as is, so that thread aborts stay distinguishable from query failures.
            Throw
        Catch Exp As Exception
            ' The '@' check above also lands here, so callers never see a bare exception from this
            ' method.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataSetSort"

    ''' <summary>
    ''' Builds the filter the same way as the GetDataSet overload with parameters, then appends the
    ''' sort clause after the WHERE text, which is the clause order SQL requires.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate
        ' If aspParams is empty, this gives the same query as the GetDataSetSort overload that
        ' takes only a sort string and a connection.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' Create field parameter list for the query
            Dim aList As New Generic.List(Of String)
            ' process each parameter
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Check for on leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The check runs before any SQL is built, so a bad name stops the call before
                    ' the sort string is even examined.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to param list
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
            Next

            ' If where condtions are applied
            If aList.Count > 0 Then
                ' Conditions are joined with AND only, so a row must satisfy every parameter to be
                ' returned.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' For example, strOrderBy "[fldBatchProductTemplateName] DESC" with one parameter
            ' @fldBatchProductTemplateActive gives "... WHERE [fldBatchProductTemplateActive] =
            ' @fldBatchProductTemplateActive ORDER BY " followed by the term that CheckOrderBy
            ' returns.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' The command's text now holds both the filter and the sort, and the parameter values
            ' are bound separately below.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command time out
                cmdTemp.CommandTimeout = 30
                ' The same parameter objects that shaped the WHERE text supply its values, so each
                ' name must be used only once per command.
                cmdTemp.Parameters.AddRange(aspParams)
                ' The results fill the table named BatchProductTemplate inside the new dataset;
                ' Fill creates that table if the dataset lacks it.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create dataset
                    GetDataSetSort = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetDataSetSort, "BatchProductTemplate")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            ' Passed through untouched for the same reason as in the other readers.
            Throw
        Catch Exp As Exception
            ' Sort errors from CheckOrderBy and filter errors both end up wrapped here.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataSetLike"

    ''' <summary>
    ''' Works like GetDataSet, except that a parameter whose Value is a String is compared with
    ''' LIKE. Wildcards must therefore be inside the value itself; all other values still use
    ''' equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate
        ' The choice between LIKE and equality is made per parameter, so one call can mix text
        ' patterns with exact numeric or Boolean matches.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' Create field parameter list for the query
            Dim aList As New Generic.List(Of String)
            ' process each parameter
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Check for on leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The @ rule matters here for the same reason: the column name and the
                    ' placeholder both come from this one string.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to param list
                If TypeOf spParam.Value Is String Then
                    ' For example, @fldBatchProductTemplateName with Value "Mix%" matches every
                    ' name that starts with Mix. A value without % or _ behaves like equality, and
                    ' a literal % or _ in the value acts as a wildcard unless it is escaped.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    ' The branch depends on the runtime type of Value, not on SqlDbType. Numbers,
                    ' Booleans, Nothing and DBNull all land here. Under the default ANSI_NULLS
                    ' setting, "= NULL" matches no row.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                            spParam.ParameterName)
                End If
            Next

            ' If where condtions are applied
            If aList.Count > 0 Then
                ' Example: a String name pattern plus a Long ID gives
                ' "[fldBatchProductTemplateName] LIKE @fldBatchProductTemplateName AND
                ' [fldBatchProductTemplateID] = @fldBatchProductTemplateID".
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' The command runs without a transaction, like the other dataset readers.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command time out
                cmdTemp.CommandTimeout = 30
                ' Values are bound rather than spliced into the text, so a pattern string is never
                ' read as SQL.
                cmdTemp.Parameters.AddRange(aspParams)
                ' An empty match still yields a dataset with an empty table, not Nothing.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create dataset
                    GetDataSetLike = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetDataSetLike, "BatchProductTemplate")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts are kept separate from wrapped data errors.
            Throw
        Catch Exp As Exception
            ' The GetDataSet prefix in this message also appears for GetDataSetLike failures.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataSetLikeSort"

    ''' <summary>
    ''' Combines the LIKE-or-equality filter of GetDataSetLike with the sort clause of
    ''' GetDataSetSort.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate
        ' The order of steps is: validate each parameter and build the conditions, then add WHERE,
        ' then add the checked sort, then execute.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' Create field parameter list for the query
            Dim aList As New Generic.List(Of String)
            ' process each parameter
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Check for on leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' A parameter without @ throws before the sort string is checked, so that
                    ' error is reported first.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to param list
                If TypeOf spParam.Value Is String Then
                    ' String values become patterns; pass "%" to match any non-null value in that
                    ' column.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    ' Non-string values keep exact matching even in this LIKE variant.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                            spParam.ParameterName)
                End If
            Next

            ' If where condtions are applied
            If aList.Count > 0 Then
                ' WHERE must come before ORDER BY, so the sort is appended only after this.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' An invalid sort string stops the call here, before anything is sent to the server.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)

            ' Both the filter and the sort text are final at this point.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command time out
                cmdTemp.CommandTimeout = 30
                ' The parameter objects are attached to this command, so callers should not reuse
                ' them on another command.
                cmdTemp.Parameters.AddRange(aspParams)
                ' Each call returns a fresh dataset.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create dataset
                    GetDataSetLikeSort = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetDataSetLikeSort, "BatchProductTemplate")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch Exp As Exception
            ' The error is wrapped with the GetDataSet prefix, as in the other dataset readers.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataSet"

    ' Return one or zero records in dataset
    Friend Shared Function GetDataSet( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal lngfldBatchProductTemplateID As Long) As clsDsBatchProductTemplate
        ' The ID is bound through one fixed parameter, so the caller cannot choose the column. The
        ' query returns one row or none only if fldBatchProductTemplateID is unique in the table.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] " & _
                    "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' With fixed SQL text and one parameter, a Long such as 42 is sent as a BigInt value
            ' through AddWithValue below.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command time out
                cmdTemp.CommandTimeout = 30

                ' Add record selection criteria
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                ' If no row has that ID, the returned dataset's table is empty rather than
                ' Nothing.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create dataset
                    GetDataSet = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetDataSet, "BatchProductTemplate")
                End Using

            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch Exp As Exception
            ' Wrapped the same way as every other dataset reader in this file.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataSetSort"

    ' Return one or zero records in dataset
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal lngfldBatchProductTemplateID As Long) As clsDsBatchProductTemplate
        ' The ID filter is fixed, so sorting changes the output only if several rows share that
        ' ID. The sort string is still checked, though, and can still make the call fail.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] " & _
                    "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID " & _
                    "ORDER BY " & CheckOrderBy(strOrderBy)

            ' The ORDER BY text is already inside strSQL, and the only bound value is the ID.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command time out
                cmdTemp.CommandTimeout = 30

                ' Add record selection criteria
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                ' The results go into a new dataset's BatchProductTemplate table.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Create dataset
                    GetDataSetSort = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetDataSetSort, "BatchProductTemplate")
                End Using

            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts are rethrown as is.
            Throw
        Catch Exp As Exception
            ' Sort-string rejections from CheckOrderBy are wrapped here too.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataSet: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetRecord"

    ' Return one record
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlClient.SqlConnection, _
             ByVal lngfldBatchProductTemplateID As Long) As clsDsBatchProductTemplate
        ' Uses the same query and parameter as the GetDataSet overload that takes a Long; the
        ' returned dataset has the same shape. Only the GetRecord prefix in the error message
        ' differs.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] " & _
                    "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' The command runs without a transaction on scConnection.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)

                ' Set command timeout
                cmdTemp.CommandTimeout = 30

                ' Add record selection criteria
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)

                ' A missing ID gives an empty table, not an exception.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Crate dataset
                    GetRecord = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetRecord, "BatchProductTemplate")
                End Using

            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch Exp As Exception
            ' The GetRecord prefix tells these failures apart from the GetDataSet ones in logs.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetRecord: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetRecord"

    ' Return on recod into a dataset
    Friend Shared Function GetRecord( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate
        ' Nothing here limits the result to one row. The filter is the same equality filter as
        ' GetDataSet with parameters, so calling it with no parameters returns every row.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' Create field parameter list for the query
            Dim aList As New Generic.List(Of String)
            ' process each parameter
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Check for on leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The name must start with @ so that stripping it leaves the column name.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to param list
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
            Next

            ' If where condtions are applied
            If aList.Count > 0 Then
                ' Several parameters narrow the result with AND; returning a single row still
                ' depends on the data.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Runs on the connection alone, with no transaction.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command time out
                cmdTemp.CommandTimeout = 30
                ' Each parameter object can belong to only one command's collection.
                cmdTemp.Parameters.AddRange(aspParams)
                ' The dataset may hold zero, one or many rows.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Crate dataset
                    GetRecord = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetRecord, "BatchProductTemplate")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch Exp As Exception
            ' Errors are wrapped with the GetRecord prefix.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetRecord: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetRecordLike"

    ' Return on recod into a dataset
    Friend Shared Function GetRecordLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsBatchProductTemplate
        ' Applies the same LIKE-or-equality filter as GetDataSetLike. CType("@", Char) in the
        ' equality branch gives the same character as CChar, so both branches strip @ the same
        ' way.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' Create field parameter list for the query
            Dim aList As New Generic.List(Of String)
            ' process each parameter
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Check for on leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' Any name without @ stops the call before a query is built.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to param list
                If TypeOf spParam.Value Is String Then
                    ' A pattern such as "%Mix%" can match many rows, so the result is not limited
                    ' to one.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    ' Values that are not strings, including DBNull, use equality.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CType("@", Char)}) & "] = " & _
                            spParam.ParameterName)
                End If
            Next

            ' If where condtions are applied
            If aList.Count > 0 Then
                ' Conditions are joined with AND, in the order of the arguments.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' Runs without a transaction, like the other dataset readers.
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection)
                ' Set command time out
                cmdTemp.CommandTimeout = 30
                ' The values are bound from the same parameter objects whose names built the WHERE
                ' text.
                cmdTemp.Parameters.AddRange(aspParams)
                ' A new dataset is created for each call.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Crate dataset
                    GetRecordLike = New clsDsBatchProductTemplate
                    ' Fill dataset
                    daTemp.Fill(GetRecordLike, "BatchProductTemplate")
                End Using
            End Using

        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch Exp As Exception
            ' Errors are wrapped with the GetRecord prefix.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetRecord: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "GetDataRow"

    ''' <summary>
    ''' Reads the whole table inside the caller's transaction and keeps only the first row. With no
    ''' ORDER BY, SQL Server does not define which row comes first.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction) As clsDbBatchProductTemplate.clsDrBatchProductTemplate

        ' Set before Try, so the function returns Nothing when no row comes back. Because every
        ' error throws, Nothing always means that no row was found.
        GetDataRow = Nothing

        ' Every row of the table is transferred, even though only the first one is kept.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"
            ' If fail gets record fails then an error is thrown
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmdTemp.CommandTimeout = 30
                ' The command carries stTransaction because SqlClient refuses to run a command on
                ' a connection with a pending local transaction unless that transaction is set on
                ' the command. Passing Nothing is accepted when the connection has no transaction.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' The typed table is filled directly, without a dataset. Its rows are created
                    ' as typed rows, which is what lets the cast below succeed.
                    Using dtTemp As New clsDtBatchProductTemplate
                        ' Fill temp table
                        daTemp.Fill(dtTemp)
                        ' If record found then return first row
                        If dtTemp.Rows.Count > 0 Then
                            ' The returned row still belongs to dtTemp. Its values stay readable
                            ' through the returned reference after this Using block ends.
                            GetDataRow = CType(dtTemp.Rows(0), clsDbBatchProductTemplate.clsDrBatchProductTemplate)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch Exp As Exception
            ' Errors are wrapped with the GetDataRow prefix.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Applies the equality filter of GetDataSet with parameters inside stTransaction. Returns the
    ''' first matching row, or Nothing when none match; when several rows match, the server decides
    ''' which one comes first.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbBatchProductTemplate.clsDrBatchProductTemplate

        ' The default of Nothing stands for "no matching row".
        GetDataRow = Nothing

        ' Name validation happens inside Try, so a missing @ reaches the caller as a wrapped
        ' ApplicationException.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' Create field parameter list for the query
            Dim aList As New Generic.List(Of String)
            ' process each parameter
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Check for on leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The throw happens before the command is created, so nothing is sent to the
                    ' server.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to param list
                aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                        spParam.ParameterName)
            Next

            ' If where condtions are applied
            If aList.Count > 0 Then
                ' With no parameters there is no WHERE clause, and the call behaves like the
                ' GetDataRow overload that takes only a connection and a transaction.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' If fail gets record fails then an error is thrown
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmdTemp.CommandTimeout = 30
                ' Add parameters
                cmdTemp.Parameters.AddRange(aspParams)
                ' Fill uses the connection state as found; inside a transaction the connection is
                ' already open.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' Only the first typed row is kept from this table.
                    Using dtTemp As New clsDtBatchProductTemplate
                        ' Fill temp table
                        daTemp.Fill(dtTemp)
                        ' If record found then return first row
                        If dtTemp.Rows.Count > 0 Then
                            ' The extra rows in dtTemp are discarded without notice.
                            GetDataRow = CType(dtTemp.Rows(0), clsDbBatchProductTemplate.clsDrBatchProductTemplate)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts are rethrown as is.
            Throw
        Catch Exp As Exception
            ' Errors are wrapped with the GetDataRow prefix.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' The transactional, single-row counterpart of GetDataSetLike: string values match with LIKE
    ''' and other values with equality.
    ''' </summary>
    Friend Shared Function GetDataRowLike( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbBatchProductTemplate.clsDrBatchProductTemplate

        ' If no row matches the pattern, the result stays Nothing.
        GetDataRowLike = Nothing

        ' Wildcards in a string value can match many rows, but only one row is returned.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate]"

            ' Create field parameter list for the query
            Dim aList As New Generic.List(Of String)
            ' process each parameter
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Check for on leading @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The @ check must pass, because the column name comes from the parameter
                    ' name.
                    Throw New ApplicationException( _
                        "Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Add to param list
                If TypeOf spParam.Value Is String Then
                    ' For example, "Mix%" returns the first row whose name begins with Mix, in an
                    ' order the server chooses.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & _
                            spParam.ParameterName)
                Else
                    ' Nothing, DBNull and non-string values all take this equality branch.
                    aList.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & _
                            spParam.ParameterName)
                End If
            Next

            ' If where condtions are applied
            If aList.Count > 0 Then
                ' Conditions are joined with AND, following the order of the arguments.
                strSQL &= " WHERE " & Join(aList.ToArray, " AND ")
            End If

            ' If fail gets record fails then an error is thrown
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmdTemp.CommandTimeout = 30
                ' Add parameters
                cmdTemp.Parameters.AddRange(aspParams)
                ' The command runs inside stTransaction, so it sees the uncommitted changes of
                ' that transaction.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' A typed table is filled so that the cast below yields a typed row.
                    Using dtTemp As New clsDtBatchProductTemplate
                        ' Fill temp table
                        daTemp.Fill(dtTemp)
                        ' If record found then return first row
                        If dtTemp.Rows.Count > 0 Then
                            ' The first row is taken from possibly many matches.
                            GetDataRowLike = CType(dtTemp.Rows(0), clsDbBatchProductTemplate.clsDrBatchProductTemplate)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts pass through unchanged.
            Throw
        Catch Exp As Exception
            ' The message reads GetDataRow for this LIKE variant as well.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a row by ID inside stTransaction, so a caller can read a row that its own
    ''' uncommitted changes in that transaction have inserted or altered.
    ''' </summary>
    Friend Shared Function GetDataRow( _
            ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
            ByVal lngfldBatchProductTemplateID As Long) As clsDbBatchProductTemplate.clsDrBatchProductTemplate

        ' A missing ID leaves the result as Nothing.
        GetDataRow = Nothing

        ' The SQL text is fixed, and only the ID value varies.
        Try
            ' Buid SQL Select statement
            Dim strSQL As String = _
                    "SELECT [fldBatchProductTemplateID], [fldBatchProductTemplateName], [fldBatchProductTemplateActive], [fldBatchProductTemplateProductCode], [BatchProductTemplateButtonOrder], [BatchProductTemplateTotal], [BatchProductTemplatePerKilo] " & _
                    "FROM [BatchProductTemplate] " & _
                    "WHERE [fldBatchProductTemplateID] = @fldBatchProductTemplateID"

            ' If fail gets record fails then an error is thrown
            Using cmdTemp As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Set command timeout
                cmdTemp.CommandTimeout = 30
                ' Add record selection criteria
                cmdTemp.Parameters.AddWithValue("@fldBatchProductTemplateID", lngfldBatchProductTemplateID)
                ' Fill reads within the caller's transaction, using the connection as it already
                ' stands.
                Using daTemp As New SqlClient.SqlDataAdapter(cmdTemp)
                    ' The typed table yields typed rows for the cast below.
                    Using dtTemp As New clsDtBatchProductTemplate
                        ' Fill temp table
                        daTemp.Fill(dtTemp)
                        ' If record found then return first row
                        If dtTemp.Rows.Count > 0 Then
                            ' If several rows share the ID, only the first returned by the server
                            ' is kept.
                            GetDataRow = CType(dtTemp.Rows(0), clsDbBatchProductTemplate.clsDrBatchProductTemplate)
                        End If
                    End Using
                End Using
            End Using
        Catch Exp As Threading.ThreadAbortException
            ' Thread aborts are rethrown unchanged.
            Throw
        Catch Exp As Exception
            ' Errors are wrapped with the GetDataRow prefix.
            Throw New ApplicationException( _
                "clsDbBatchProductTemplate.GetDataRow: Error retrieving data from table ""BatchProductTemplate"": " & Exp.Message, Exp)
        End Try
    End Function

#End Region

#Region "CheckOrderBy"

    ' Allow only column names, brackets, dots, commas and spaces in a sort clause
    Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
        ' The pattern accepts only a comma-separated list of column names, each optionally dotted
        ' or bracketed and followed by ASC or DESC. So "[fldBatchProductTemplateName] DESC, [fldBatchProductTemplateID]" passes,
        ' while any quote, semicolon, hyphen or parenthesis is rejected. Null or empty skips the
        ' check.
        If Not String.IsNullOrEmpty(strOrderBy) AndAlso _
                Not Text.RegularExpressions.Regex.IsMatch(strOrderBy, _
                    "^\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?\s*" & _
                    "(?:,\s*(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?\s*)*$", _
                    Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            ' Matching ignores case, so "desc" passes, and a bracketed name may contain spaces, as
            ' in "[Batch Name]". "fldBatchProductTemplateName DESCENDING" and a trailing comma are
            ' both rejected. Callers in this file receive this exception wrapped in their own
            ' ApplicationException.
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        End If
        ' The string is only validated, never quoted or rewritten. Whatever passes is spliced into
        ' the SQL text exactly as given.
        Return OrderByTerm(strOrderBy)
    End Function

#End Region
End Class
