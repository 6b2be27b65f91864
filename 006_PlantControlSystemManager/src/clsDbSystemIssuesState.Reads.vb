' Reads rows of the SystemIssuesState table into the typed table, dataset and row classes
' clsDtSystemIssuesState, clsDsSystemIssuesState and clsDrSystemIssuesState, always selecting the
' same three columns. Each method builds one SELECT text, opens its own connection from
' Connection.PcsConnectionString (except GetDataRow, which uses the caller's), runs it through a
' SqlDataAdapter and returns the filled object. Filters come from a single Long ID or from
' caller-built SqlParameters, whose names minus the '@' become column names joined with AND. The
' Like variants switch string-valued parameters from = to LIKE, and the Sort variants append an
' ORDER BY built from what CheckOrderBy returns. Any failure other than a thread abort is rethrown
' as an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbSystemIssuesState

#Region "Methods"


#Region "GetDataTable"

    ''' <summary>
    ''' Filters with the caller's parameters, using LIKE for string values and = for all others.
    ''' Sorts by the checked strOrderBy and returns the rows in a typed table rather than a dataset.
    ''' With no parameters the WHERE clause is skipped, and every row comes back sorted.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtSystemIssuesState
        Dim dtGetDataTable As clsDtSystemIssuesState
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            ' asList collects one condition per parameter, in the order the parameters were
            ' passed.
            Dim asList As New List(Of String)
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"
            For Each spParam In aspParams
                ' The '@' check runs before any SQL is sent, so one badly named parameter aborts
                ' the whole call. The exception is caught below and rewrapped with the table
                ' message.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a value whose runtime type is String picks LIKE; a DBNull, Boolean or
                ' number falls to =. For example, @fldSystemIssuesStateDescription = "Open%" gives
                ' [fldSystemIssuesStateDescription] LIKE @fldSystemIssuesStateDescription, so any
                ' % or _ wildcard must be inside the value the caller supplies.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so "@fldSystemIssuesStateActive"
                    ' becomes the bracketed column [fldSystemIssuesStateActive]. The untrimmed
                    ' name stays as the placeholder that the attached parameter fills.
                    asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asList.Count > 0 Then
                ' Conditions are ANDed. Two parameters, a description "A%" and an active value
                ' True, yield WHERE [fldSystemIssuesStateDescription] LIKE
                ' @fldSystemIssuesStateDescription AND [fldSystemIssuesStateActive] =
                ' @fldSystemIssuesStateActive.
                strSQL &= " WHERE " & Join(asList.ToArray(), " AND ")
            End If
            ' ORDER BY is appended after the WHERE clause, as SQL requires, and only the text
            ' CheckOrderBy returns goes into the statement, never strOrderBy itself.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            ' A fresh connection per call; the nested Using blocks dispose the adapter, command
            ' and connection even when Open or Fill throws.
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    ' The query gets thirty seconds before the provider raises a timeout
                    ' exception, which then ends up wrapped by the catch below.
                    cmSelect.CommandTimeout = 30
                    ' The caller's own parameter objects are attached, so each placeholder written
                    ' into the WHERE text finds its value under the same name.
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        ' The table is only created once the adapter exists. If Open or the query
                        ' fails, the catch always throws, so an unassigned variable is never
                        ' returned.
                        dtGetDataTable = New clsDtSystemIssuesState
                        ' Fill adds one row per result row; when nothing matches, the caller gets
                        ' an empty table, not Nothing.
                        daSelect.Fill(dtGetDataTable)
                    End Using
                End Using
                ' Closes explicitly before disposal; if an exception skips this line, End Using
                ' still releases the connection.
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged so it is not hidden inside the
            ' ApplicationException below.
            Throw
        Catch ex As Exception
            ' Every other failure, including the '@' check above, becomes an ApplicationException
            ' whose InnerException is the original error.
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dtGetDataTable
    End Function

    'fetch and fill the unique row
    Friend Shared Function GetDataTable(ByVal lngfldSystemIssuesStateID As Long) As clsDtSystemIssuesState
        Dim dtGetDataTable As clsDtSystemIssuesState
        Try
            Dim strSQL As String
            ' Filters on the key column only. The Long ID travels as a parameter, so an ID that
            ' does not exist gives an empty table rather than an error.
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    ' AddWithValue takes its SQL type from the Long argument, so the ID is sent as
                    ' a bigint value.
                    cmSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dtGetDataTable = New clsDtSystemIssuesState
                        ' The table is left empty when no row carries this ID.
                        daSelect.Fill(dtGetDataTable)
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dtGetDataTable
    End Function

    ''' <summary>
    ''' Runs the same key lookup as GetDataTable(Long) and appends an ORDER BY built from
    ''' CheckOrderBy; the result is still limited to rows with this ID.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngfldSystemIssuesStateID As Long) As clsDtSystemIssuesState
        Dim dtGetDataTable As clsDtSystemIssuesState
        Try
            Dim strSQL As String
            ' The sort text follows the WHERE clause in one statement, so both the filter and the
            ' ordering run on the server.
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dtGetDataTable = New clsDtSystemIssuesState
                        daSelect.Fill(dtGetDataTable)
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataTable: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dtGetDataTable
    End Function

#End Region

#Region "GetDataSet"

    ''' <summary>
    ''' Reads the whole table into a new typed dataset with no filter and no ORDER BY, so the row
    ''' order is whatever the server returns.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsSystemIssuesState
        Dim dsGetDataSet As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetDataSet = New clsDsSystemIssuesState
                        ' Filling with the source name "SystemIssuesState" loads the rows into the
                        ' dataset table of that name, creating it if the dataset has none. Callers
                        ' should read that table.
                        daSelect.Fill(dsGetDataSet, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetDataSet
    End Function

    ''' <summary>
    ''' Whole table, no filter, sorted by the text CheckOrderBy returns for strOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsSystemIssuesState
        Dim dsGetDataSet As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            ' ORDER BY directly follows FROM here because this overload has no WHERE clause.
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] ORDER BY " & CheckOrderBy(strOrderBy)
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetDataSet = New clsDsSystemIssuesState
                        daSelect.Fill(dsGetDataSet, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetDataSet
    End Function

    ''' <summary>
    ''' Every parameter becomes column = placeholder, whatever its value type, so a string such as
    ''' "Open%" matches only that literal text. This differs from GetDataSetLike.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState
        Dim dsGetDataSet As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim asList As New List(Of String)
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"
            For Each spParam In aspParams
                ' Same '@' rule as the Like methods; without it the trimmed column name and the
                ' placeholder could not be derived from one string.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, @fldSystemIssuesStateID with value 3 becomes
                ' [fldSystemIssuesStateID] = @fldSystemIssuesStateID.
                asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' An empty parameter array leaves the plain SELECT, giving the same rows as
            ' GetDataSet().
            If asList.Count > 0 Then
                strSQL &= " WHERE " & Join(asList.ToArray(), " AND ")
            End If
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    ' The attached parameters are the same objects that named the conditions, so
                    ' every placeholder in the text has a value.
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetDataSet = New clsDsSystemIssuesState
                        daSelect.Fill(dsGetDataSet, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetDataSet
    End Function

    ''' <summary>
    ''' Exact-match filtering as in GetDataSet(params), followed by a sort; string values are
    ''' compared with =, not LIKE.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState
        Dim dsGetDataSet As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim asList As New List(Of String)
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asList.Count > 0 Then
                strSQL &= " WHERE " & Join(asList.ToArray(), " AND ")
            End If
            ' Appended only after the optional WHERE so the clause order stays valid whether or
            ' not any parameter was given.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetDataSet = New clsDsSystemIssuesState
                        daSelect.Fill(dsGetDataSet, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetDataSet
    End Function

    ''' <summary>
    ''' Pattern filtering into a dataset without a sort. A string value selects LIKE, and any other
    ''' value selects =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState
        Dim dsGetDataSet As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim asList As New List(Of String)
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The type test is on the parameter's Value, not its SqlDbType. A string set on a
                ' parameter declared as another type still produces LIKE.
                If TypeOf spParam.Value Is String Then
                    asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asList.Count > 0 Then
                strSQL &= " WHERE " & Join(asList.ToArray(), " AND ")
            End If
            ' Executed only after the WHERE text is complete, so a bad name throws before any
            ' connection is opened.
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetDataSet = New clsDsSystemIssuesState
                        daSelect.Fill(dsGetDataSet, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetDataSet
    End Function

    ''' <summary>
    ''' Builds the same SQL as GetDataTableLikeSort; only the returned container differs, a dataset
    ''' holding the table "SystemIssuesState".
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState
        Dim dsGetDataSet As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim asList As New List(Of String)
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For example, a description value "%pump%" gives LIKE and matches any description
                ' containing that text, while an Integer value for the same column would give =.
                If TypeOf spParam.Value Is String Then
                    asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asList.Count > 0 Then
                strSQL &= " WHERE " & Join(asList.ToArray(), " AND ")
            End If
            ' The checked sort text comes last, after any LIKE or = conditions.
            strSQL &= " ORDER BY " & CheckOrderBy(strOrderBy)
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetDataSet = New clsDsSystemIssuesState
                        daSelect.Fill(dsGetDataSet, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetDataSet
    End Function

    'fetch and fill the unique row
    Friend Shared Function GetDataSet(ByVal lngfldSystemIssuesStateID As Long) As clsDsSystemIssuesState
        Dim dsGetDataSet As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            ' Key lookup, loaded into the dataset's "SystemIssuesState" table instead of a
            ' standalone typed table.
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    ' The ID is a bound bigint parameter, so the statement text is identical for
                    ' every ID.
                    cmSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetDataSet = New clsDsSystemIssuesState
                        daSelect.Fill(dsGetDataSet, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetDataSet
    End Function

    ''' <summary>
    ''' Same key lookup as GetDataSet(Long), plus an ORDER BY from CheckOrderBy.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngfldSystemIssuesStateID As Long) As clsDsSystemIssuesState
        Dim dsGetDataSet As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            ' Filter first, then sort, in one statement sent to the server.
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID ORDER BY " & CheckOrderBy(strOrderBy)
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetDataSet = New clsDsSystemIssuesState
                        daSelect.Fill(dsGetDataSet, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataSet: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetDataSet
    End Function

#End Region

#Region "GetRecord"

    ''' <summary>
    ''' Runs the same query and returns the same container type as GetDataSet(Long). It does not
    ''' check how many rows came back, so the caller must handle an empty table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngfldSystemIssuesStateID As Long) As clsDsSystemIssuesState
        Dim dsGetRecord As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState] WHERE [fldSystemIssuesStateID] = @fldSystemIssuesStateID"
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@fldSystemIssuesStateID", lngfldSystemIssuesStateID)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetRecord = New clsDsSystemIssuesState
                        ' No matching ID leaves the "SystemIssuesState" table in the dataset with
                        ' zero rows.
                        daSelect.Fill(dsGetRecord, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetRecord: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetRecord
    End Function

    ''' <summary>
    ''' Exact-match filter built from the caller's parameters, identical in SQL to
    ''' GetDataSet(params). An empty array reads the whole table.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState
        Dim dsGetRecord As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim asList As New List(Of String)
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each condition uses =, so string values must match exactly.
                asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If asList.Count > 0 Then
                strSQL &= " WHERE " & Join(asList.ToArray(), " AND ")
            End If
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetRecord = New clsDsSystemIssuesState
                        daSelect.Fill(dsGetRecord, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetRecord: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetRecord
    End Function

    ''' <summary>
    ''' Pattern variant of GetRecord. String values compare with LIKE and others with =, the same
    ''' text GetDataSetLike produces.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsSystemIssuesState
        Dim dsGetRecord As clsDsSystemIssuesState
        Try
            Dim strSQL As String
            Dim spParam As SqlParameter
            Dim asList As New List(Of String)
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A DBNull value is not a String, so it produces = @name. In SQL, = NULL is never
                ' true, so that condition matches no rows.
                If TypeOf spParam.Value Is String Then
                    asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    asList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If asList.Count > 0 Then
                strSQL &= " WHERE " & Join(asList.ToArray(), " AND ")
            End If
            ' Each call opens and closes its own connection, so the returned dataset is
            ' disconnected from the database.
            Using scSelect As New SqlConnection(Connection.PcsConnectionString)
                scSelect.Open()
                Using cmSelect As New SqlCommand(strSQL, scSelect)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daSelect As New SqlDataAdapter(cmSelect)
                        dsGetRecord = New clsDsSystemIssuesState
                        daSelect.Fill(dsGetRecord, "SystemIssuesState")
                    End Using
                End Using
                scSelect.Close()
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbSystemIssuesState.GetRecord: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        Return dsGetRecord
    End Function

#End Region

    ''' <summary>
    ''' Reads the whole table through the caller's connection and returns only the first row as a
    ''' typed row, or Nothing when the table is empty.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrSystemIssuesState
        ' Starts as Nothing so that an empty result returns Nothing rather than an unassigned
        ' reference.
        Dim drGetDataRow As clsDrSystemIssuesState = Nothing
        Try
            Dim strSQL As String
            strSQL = "SELECT [fldSystemIssuesStateID], [fldSystemIssuesStateDescription], [fldSystemIssuesStateActive] FROM [SystemIssuesState]"
            ' No connection is opened or closed here. SqlDataAdapter.Fill opens a closed
            ' connection itself and closes it again afterwards, while an already open connection
            ' is left open for the caller.
            Using cmSelect As New SqlCommand(strSQL, scConnection)
                cmSelect.CommandTimeout = 30
                Using daSelect As New SqlDataAdapter(cmSelect)
                    ' Disposing the table at End Using does not clear its rows, so the returned
                    ' row still holds the values just read.
                    Using dtGetDataRow As New clsDtSystemIssuesState
                        daSelect.Fill(dtGetDataRow)
                        ' Guards against reading Rows(0) from an empty table, which would throw.
                        If dtGetDataRow.Rows.Count > 0 Then
                            ' The cast relies on the typed table producing clsDrSystemIssuesState
                            ' rows. With no ORDER BY, which row comes first is up to the server.
                            drGetDataRow = CType(dtGetDataRow.Rows(0), clsDrSystemIssuesState)
                        End If
                    End Using
                End Using
            End Using
        Catch threadEx As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Failures are wrapped as in the other methods. The caller's connection is not closed
            ' here and stays in whatever state Fill left it.
            Throw New ApplicationException("clsDbSystemIssuesState.GetDataRow: Error retrieving data from table ""SystemIssuesState"": " & ex.Message, ex)
        End Try
        ' Returns the first row or Nothing. Callers must check for Nothing before reading its
        ' fields.
        Return drGetDataRow
    End Function

#End Region

End Class
