Imports System.Data.SqlClient
Imports PlantControlSystemManager.clsDbPCSList

Partial Friend NotInheritable Class clsDbPCSList
    ''' <summary>
    ''' Select records from the "PCSList" table, ordering the results.
    ''' </summary>
    ''' <param name="strOrderBy">Column(s) to order the results by.</param>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <returns>clsDsPCSList DataSet containing the returned table.</returns>
    ''' <remarks>This method does not use any Transaction object.</remarks>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection _
            ) As clsDsPCSList
        ' strOrderBy is appended to the SQL text as it stands, not sent as a parameter. It must be
        ' a complete ORDER BY list of PCSList columns, e.g. "[fldProducerName] ASC".
        Try

            ' Compose SQL Select statement
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList] ORDER BY " + OrderByTerm(strOrderBy)

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                ' The value is in seconds. A slower query raises a SqlException, which the handler
                ' below wraps in an ApplicationException with the original as InnerException.
                scCommand.CommandTimeout = 30
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataSet
                    GetDataSetSort = New clsDsPCSList
                    ' Rows go into the DataSet table named "PCSList"; Fill creates that table if
                    ' the set has none by that name. Fill opens a closed connection and closes it
                    ' again afterwards, and leaves an already open connection open. If Fill fails,
                    ' the handler below rethrows, so a partly filled set is never returned.
                    daAdapter.Fill(GetDataSetSort, "PCSList")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' ThreadAbortException is caught first and rethrown unchanged so the general handler
            ' below does not wrap it in an ApplicationException. Catch clauses are tested in
            ' order, so this one must stay above the Exception handler.
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select records from the "PCSList" table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="aspParams">SqlParameter items, containing query parameters.</param>
    ''' <returns>clsDsPCSList DataSet containing the returned table.</returns>
    ''' <remarks>This method does not use any Transaction object.</remarks>
    Friend Shared Function GetDataSet( _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDsPCSList
        ' Same composition as GetDataSetSort, without the ORDER BY, so row order is whatever the
        ' server returns.
        Try

            ' Compose SQL Select statement and parameters
            Dim aastrParamList As New List(Of String)
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam As SqlParameter In aspParams
                ' This check runs before any SQL is built, so one badly named parameter stops the
                ' whole query without a call to the server.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The parameter name doubles as the column name. For example, "@fldProducerCode"
                ' becomes "[fldProducerCode] = @fldProducerCode". Trim strips every '@' from both
                ' ends, so the name without them must match a PCSList column exactly, or the
                ' server rejects the statement.
                aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the WHERE clause is left off and every row of PCSList is
            ' returned. With several, all conditions must hold. For example, two parameters give
            ' "WHERE [a] = @a AND [b] = @b".
            If aastrParamList.Count > 0 Then strSql &= " WHERE " & Join(aastrParamList.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Each SqlParameter joins this command's collection and is not removed when the
                ' command is disposed, so the same instances cannot be passed to another call.
                ' Build new ones each time. The placeholders in the WHERE clause came from this
                ' same array, so every name in the SQL has a matching value.
                scCommand.Parameters.AddRange(aspParams)
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataSet
                    GetDataSet = New clsDsPCSList
                    daAdapter.Fill(GetDataSet, "PCSList")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Kept above the general handler for the same reason as in GetDataSetSort:
            ' ThreadAbortException must reach the caller unwrapped.
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select records from the "PCSList" table, ordering the results.
    ''' </summary>
    ''' <param name="strOrderBy">Column(s) to order the results by.</param>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="aspParams">SqlParameter items, containing query parameters.</param>
    ''' <returns>clsDsPCSList DataSet containing the returned table.</returns>
    ''' <remarks>This method does not use any Transaction object.</remarks>
    Friend Shared Function GetDataSetSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDsPCSList
        Try

            ' Compose SQL Select statement and parameters
            Dim aastrParamList As New List(Of String)
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aastrParamList.Count > 0 Then strSql &= " WHERE " & Join(aastrParamList.ToArray, " AND ")
            ' The ORDER BY goes after the WHERE clause, so it is appended last.
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataSet
                    GetDataSetSort = New clsDsPCSList
                    daAdapter.Fill(GetDataSetSort, "PCSList")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select records from the "PCSList" table, using LIKE for strings.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="aspParams">SqlParameter items, containing query parameters.</param>
    ''' <returns>clsDsPCSList DataSet containing the returned table.</returns>
    ''' <remarks>This method does not use any Transaction object.</remarks>
    Friend Shared Function GetDataSetLike( _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDsPCSList
        ' Mixes LIKE and "=" per parameter, depending on the type of each parameter's Value. Row
        ' order is not fixed.
        Try

            ' Compose SQL Select statement and parameters
            Dim aastrParamList As New List(Of String)
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only String values are matched with LIKE, so the caller supplies any wildcards.
                ' "Smith%" matches every value starting with Smith, while "Smith" with no wildcard
                ' matches only that value. Values of any other type, including DBNull, fall back
                ' to "=".
                If TypeOf spParam.Value Is String Then
                    aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParamList.Count > 0 Then strSql &= " WHERE " & Join(aastrParamList.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataSet
                    GetDataSetLike = New clsDsPCSList
                    daAdapter.Fill(GetDataSetLike, "PCSList")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select records from the "PCSList" table, using LIKE for strings, ordering the results.
    ''' </summary>
    ''' <param name="strOrderBy">Column(s) to order the results by.</param>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="aspParams">SqlParameter items, containing query parameters.</param>
    ''' <returns>clsDsPCSList DataSet containing the returned table.</returns>
    ''' <remarks>This method does not use any Transaction object.</remarks>
    Friend Shared Function GetDataSetLikeSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDsPCSList
        ' Same conditions as GetDataSetLike, with strOrderBy appended after the WHERE clause.
        Try

            ' Compose SQL Select statement and parameters
            Dim aastrParamList As New List(Of String)
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParamList.Count > 0 Then strSql &= " WHERE " & Join(aastrParamList.ToArray, " AND ")
            strSql &= " ORDER BY " & OrderByTerm(strOrderBy)

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataSet
                    GetDataSetLikeSort = New clsDsPCSList
                    daAdapter.Fill(GetDataSetLikeSort, "PCSList")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataSet: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select a single record from the "PCSList" table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <returns>clsDsPCSList DataSet containing the returned record.</returns>
    ''' <remarks>This method does not use any Transaction object.</remarks>
    Friend Shared Function GetRecord( _
                ByVal scConnection As SqlConnection _
            ) As clsDsPCSList
        ' There is no WHERE clause here, so every row of PCSList comes back in the set. The caller
        ' picks the record it needs.
        Try

            ' Compose SQL Select statement and parameters
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataSet
                    GetRecord = New clsDsPCSList()
                    daAdapter.Fill(GetRecord, "PCSList")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetRecord: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select a single record from the "PCSList" table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="aspParams">SqlParameter items, containing query parameters.</param>
    ''' <returns>clsDsPCSList DataSet containing the returned record.</returns>
    ''' <remarks>This method does not use any Transaction object.</remarks>
    Friend Shared Function GetRecord( _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDsPCSList
        ' Nothing here limits the result to one row. If the parameters match several records, all
        ' of them are returned in the set.
        Try

            ' Compose SQL Select statement and parameters
            Dim aastrParamList As New List(Of String)
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aastrParamList.Count > 0 Then strSql &= " WHERE " & Join(aastrParamList.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataSet
                    GetRecord = New clsDsPCSList
                    daAdapter.Fill(GetRecord, "PCSList")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetRecord: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select a single record from the "PCSList" table, using LIKE for strings.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="aspParams">SqlParameter items, containing query parameters.</param>
    ''' <returns>clsDsPCSList DataSet containing the returned record.</returns>
    ''' <remarks>This method does not use any Transaction object.</remarks>
    Friend Shared Function GetRecordLike( _
                ByVal scConnection As SqlConnection, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDsPCSList
        ' A LIKE pattern such as "A%" can match many producers. All matches come back in the set.
        Try

            ' Compose SQL Select statement and parameters
            Dim aastrParamList As New List(Of String)
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParamList.Count > 0 Then strSql &= " WHERE " & Join(aastrParamList.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataSet
                    GetRecordLike = New clsDsPCSList
                    daAdapter.Fill(GetRecordLike, "PCSList")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetRecord: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select a single record from the "PCSList" table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="stTransaction">SqlTransaction object to assign the command to.</param>
    ''' <returns>clsDrPCSList DataRow containing the returned record.</returns>
    Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction _
            ) As clsDbPCSList.clsDrPCSList
        ' drReturn starts as Nothing, which is what the caller receives when the table is empty.
        Dim drReturn As clsDbPCSList.clsDrPCSList = Nothing
        Try

            ' Compose SQL Select statement and parameters
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' stTransaction may be Nothing, in which case the command runs outside any
                ' transaction. A transaction that is passed must belong to scConnection. If the
                ' connection has a pending local transaction, the command must carry it, or
                ' SqlClient refuses to run the query.
                scCommand.CommandTimeout = 30
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtPCSList
                        ' Fill table
                        daAdapter.Fill(dtTable)
                        ' Only the first row is kept. Without an ORDER BY, which row comes first
                        ' is up to the server. When no rows come back, drReturn stays Nothing.
                        If dtTable.Rows.Count > 0 Then drReturn = dtTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This must stay above the general handler so that ThreadAbortException is rethrown as
            ' is, not wrapped.
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataRow: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try

        ' This line is reached only when no exception escaped. On failure the caller gets an
        ' ApplicationException, never Nothing.
        Return drReturn
    End Function
    ''' <summary>
    ''' Select a single record from the "PCSList" table.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="stTransaction">SqlTransaction object to assign the command to.</param>
    ''' <param name="aspParams">SqlParameter items, containing query parameters.</param>
    ''' <returns>clsDrPCSList DataRow containing the returned record.</returns>
    Friend Shared Function GetDataRow( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDbPCSList.clsDrPCSList
        ' drReturn stays Nothing when no record matches the parameters. Callers must test for
        ' Nothing before using the row.
        Dim drReturn As clsDbPCSList.clsDrPCSList = Nothing
        Try

            ' Compose SQL Select statement and parameters
            Dim aastrParamList As New List(Of String)
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If aastrParamList.Count > 0 Then strSql &= " WHERE " & Join(aastrParamList.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The same transaction rules as the parameterless overload apply. Nothing is
                ' allowed, but an active local transaction on scConnection must be passed in.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtPCSList
                        ' Fill table
                        daAdapter.Fill(dtTable)
                        ' If several rows match the parameters, only the first is returned and the
                        ' rest are dropped.
                        If dtTable.Rows.Count > 0 Then drReturn = dtTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataRow: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try

        Return drReturn
    End Function
    ''' <summary>
    ''' Select a single record from the "PCSList" table, using LIKE for strings.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="stTransaction">SqlTransaction object to assign the command to.</param>
    ''' <param name="aspParams">SqlParameter items, containing query parameters.</param>
    ''' <returns>clsDrPCSList DataRow containing the returned record.</returns>
    Friend Shared Function GetDataRowLike( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDbPCSList.clsDrPCSList
        ' drReturn stays Nothing when no record matches the patterns.
        Dim drReturn As clsDbPCSList.clsDrPCSList = Nothing
        Try

            ' Compose SQL Select statement and parameters
            Dim aastrParamList As New List(Of String)
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If aastrParamList.Count > 0 Then strSql &= " WHERE " & Join(aastrParamList.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The same transaction rules apply. Nothing runs the query outside a transaction,
                ' and a passed transaction must belong to scConnection.
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    Using dtTable As New clsDtPCSList
                        ' Fill table
                        daAdapter.Fill(dtTable)
                        ' A LIKE pattern can match many producers. Only the first returned row is
                        ' kept, and without an ORDER BY the server decides which one that is.
                        If dtTable.Rows.Count > 0 Then drReturn = dtTable.Rows(0)
                    End Using
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataRow: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try

        ' The caller receives Nothing when nothing matched, or an ApplicationException when the
        ' query failed.
        Return drReturn
    End Function
    ''' <summary>
    ''' Select records from the "PCSList" table and return as a DataTable object, assigning the command to a Transaction object, if provided.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="stTransaction">SqlTransaction object to assign the command to.</param>
    ''' <returns>clsDtPCSList DataTable containing the returned table.</returns>
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction _
            ) As clsDbPCSList.clsDtPCSList
        ' Returns every row of PCSList in the typed table. There is no filter, so the result size
        ' grows with the table.
        Try

            ' Compose SQL Select statement and parameters
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' With stTransaction Nothing the command runs on its own. When a local transaction
                ' is pending on scConnection, it must be passed, or the query is refused.
                scCommand.CommandTimeout = 30
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataTable
                    GetDataTable = New clsDtPCSList
                    ' This overload fills the typed table directly, so there is no table name to
                    ' match, unlike the DataSet methods. If Fill fails, the handler rethrows, so a
                    ' partly filled table is never returned.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select records from the "PCSList" table, ordering the results, and return as a DataTable object, assigning the command to a Transaction object, if provided.
    ''' </summary>
    ''' <param name="strOrderBy">Column(s) to order the results by.</param>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="stTransaction">SqlTransaction object to assign the command to.</param>
    ''' <returns>clsDtPCSList DataTable containing the returned table.</returns>
    Friend Shared Function GetDataTableSort( _
                ByVal strOrderBy As String, _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction _
            ) As clsDbPCSList.clsDtPCSList
        Try

            ' Compose SQL Select statement and parameters
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList] ORDER BY " + OrderByTerm(strOrderBy)

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                ' The same transaction rules as GetDataTable apply. A passed transaction must
                ' belong to scConnection.
                scCommand.CommandTimeout = 30
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataTable
                    GetDataTableSort = New clsDtPCSList
                    ' Rows arrive in the order given by strOrderBy. If Fill fails, the handler
                    ' rethrows and nothing is returned.
                    daAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Select records from the "PCSList" table and return as a DataTable object, assigning the command to a Transaction object, if provided.
    ''' </summary>
    ''' <param name="scConnection">SqlConnection object to the database to be used.</param>
    ''' <param name="stTransaction">SqlTransaction object to assign the command to.</param>
    ''' <param name="aspParams">SqlParameter items, containing query parameters.</param>
    ''' <returns>clsDtPCSList DataTable containing the returned table.</returns>
    Friend Shared Function GetDataTable( _
                ByVal scConnection As SqlConnection, _
                ByVal stTransaction As SqlTransaction, _
                ByVal ParamArray aspParams() As SqlParameter _
            ) As clsDbPCSList.clsDtPCSList
        ' Exact-match filter as in GetDataSet, but the result is a typed table and the command can
        ' take part in the caller's transaction.
        Try

            ' Compose SQL Select statement and parameters
            Dim aastrParamList As New List(Of String)
            Dim strSql As String = "SELECT [fldProducerID], [fldProducerCode], [fldProducerName], [fldProducerAddress], [fldProducerCity], [fldProducerState], [fldProcucerPostcode], [fldProducerTel], [fldProducerFax], [fldPRoducerEmail], [fldProducerWeb], [fldProducerContact1], [fldProducerContact2], [fldProducerActive], [fldProducerABN], [fldProducerAttacheCode] FROM [PCSList]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                aastrParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters the result is every row of PCSList, the same as the overload
            ' without aspParams.
            If aastrParamList.Count > 0 Then strSql &= " WHERE " & Join(aastrParamList.ToArray, " AND ")

            ' Create command object
            Using scCommand As New SqlCommand(strSql, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' These parameter instances stay attached to this command, so pass new ones on
                ' each call.
                scCommand.Parameters.AddRange(aspParams)
                ' Open data adapter
                Using daAdapter As New SqlDataAdapter(scCommand)
                    ' Create and fill DataTable
                    GetDataTable = New clsDtPCSList
                    ' Fill opens a closed connection and closes it afterwards. When a transaction
                    ' is passed, the connection is already open and stays open.
                    daAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' This must stay above the general handler so that ThreadAbortException is rethrown as
            ' is, not wrapped.
            Throw
        Catch ex As Exception
            ' Error occured.  Raise error to caller.
            Throw New ApplicationException("clsDbPCSList.GetDataTable: Error retrieving data from table ""PCSList"": " & ex.Message, ex)
        End Try
    End Function
End Class
