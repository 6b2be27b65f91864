' Reads rows of the Log table into typed containers (clsDsLog data sets, clsDtLog tables and
' clsDrLog rows), and every query selects the same five columns. Filtered variants turn each
' SqlParameter's name into a bracketed column name and join one condition per parameter with AND.
' The Like variants use LIKE for string values and equality for everything else, while the plain
' variants use equality throughout; values travel only as command parameters and never enter the
' SQL text. Sort variants append an ORDER BY clause only after ValidateOrderBy has accepted it.
' GetRecordLike opens and closes its own connection, and every other reader runs on a connection
' the caller supplies. All readers let ThreadAbortException pass unchanged and wrap any other
' failure in an ApplicationException that keeps the original as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbLog

#Region "OrderBy"

    'Accepts only a list of column names, each optionally followed by ASC or DESC
    Private Shared Function ValidateOrderBy(ByVal strOrderBy As String) As String
        ' One sort item is a name of word characters, optionally in brackets, optionally qualified
        ' by one dotted prefix, and optionally followed by whitespace and ASC or DESC. For
        ' example, "[Log].[fldLogDateTime] DESC" matches as a single item.
        Const strColumn As String = "\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?"
        ' The anchored pattern allows one item followed by any number of comma-separated items,
        ' with whitespace around them, and IgnoreCase lets "desc" pass. "fldLogTypeID,
        ' fldLogDateTime desc" is accepted. An empty string fails because \w+ needs at least one
        ' character, and text with semicolons, parentheses, quotes or extra words also fails.
        ' OrElse tests for Nothing first, so IsMatch never receives a null input.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strColumn & "(\s*,\s*" & strColumn & ")*\s*$", RegexOptions.IgnoreCase) Then
            ' For Nothing the concatenation yields an empty string, so the message ends right
            ' after the colon. Every caller in this file runs this inside its Try, so the
            ' ArgumentException reaches their callers wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The input is returned unchanged, so the ORDER BY text is exactly what the caller passed,
        ' including its spacing and letter case.
        Return strOrderBy
    End Function

#End Region

#Region "GetRecordLike"

    'Returns a data set containing records for the given parameters (fields are combined as AND).
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams As SqlParameter()) As clsDsLog
        ' Unlike the other readers, this one takes no connection: it builds a LIKE/equality filter
        ' and then opens its own connection.
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            'Build WHERE-Condition
            Dim lstConds As New List(Of String)

            ' If aspParams is empty, no WHERE is added and every Log row is returned.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam In aspParams
                ' The parameter name doubles as the column name, so it must be '@' plus the
                ' column, e.g. @fldOperatorCode for [fldOperatorCode]. A name without the leading
                ' '@' is rejected before any SQL runs.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only a String value switches to LIKE, where % and _ in the value act as
                ' wildcards. Nothing, DBNull.Value, numbers and dates get an equality test. For
                ' example, @fldOperatorCode = "AB%" produces [fldOperatorCode] LIKE
                ' @fldOperatorCode, which matches every code starting with AB.
                If TypeOf spParam.Value Is String Then
                    ' Trim strips '@' from both ends of the name, so "@fldLogTypeID" becomes the
                    ' column text [fldLogTypeID]. Only the name is written into the SQL; the value
                    ' stays in the parameter.
                    lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstConds.Count > 0 Then
                ' Two parameters give, for example, WHERE [fldOperatorCode] LIKE @fldOperatorCode
                ' AND [fldLogTypeID] = @fldLogTypeID, with the conditions in argument order.
                strSql &= " WHERE " & Join(lstConds.ToArray(), " AND ")
            End If

            'Build DataSet...
            Using scConn As New SqlConnection(Connection.PcsConnectionString)
                ' The connection is created per call from Connection.PcsConnectionString and
                ' disposed at End Using, so the caller never holds it and no connection outlives
                ' the call.
                scConn.Open()
                Using scCmd As New SqlCommand(strSql, scConn)
                    ' The timeout is in seconds and applies to each execution of this command.
                    scCmd.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached as they are. ADO.NET lets a
                    ' parameter belong to only one SqlParameterCollection at a time, so the same
                    ' instances cannot be added to another command while this one holds them.
                    scCmd.Parameters.AddRange(aspParams)
                    Using sdaAdapter As New SqlDataAdapter(scCmd)
                        ' Assigning to the function name sets the return value. If Fill throws,
                        ' the Catch throws in turn, so a partly filled data set never reaches the
                        ' caller.
                        GetRecordLike = New clsDsLog()
                        ' Rows are placed in the data set table named "Log"; Fill creates that
                        ' table if clsDsLog does not already have one by that name.
                        sdaAdapter.Fill(GetRecordLike, "Log")
                    End Using
                End Using
                ' This Close runs only on the success path; End Using closes the connection in
                ' every case, including when Fill throws.
                scConn.Close()
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            ' The abort is rethrown as it is, so the wrapping below does not turn it into an
            ' ordinary data error.
            Throw

        Catch ex As Exception
            ' Every other failure becomes an ApplicationException with the original as
            ' InnerException and its message appended. This includes the '@' check above, a null
            ' entry in aspParams and SQL errors.
            Throw New ApplicationException("clsDbLog.GetRecord: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try

    End Function

#End Region

#Region "GetDataRow"

    'Returns a single data row for the filled data set
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrLog
        ' The result stays Nothing when the table holds no rows.
        GetDataRow = Nothing
        Try
            Dim strSql As String

            ' With no WHERE and no ORDER BY the whole table is read, and SQL Server guarantees no
            ' row order, so the returned row is simply whichever came back first.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            ' The caller's connection is used as given. SqlDataAdapter.Fill opens a closed
            ' connection and closes it again afterwards, and it leaves an already open connection
            ' open.
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Using dt As New clsDtLog()
                        ' Every row is fetched into the table even though only the first one is
                        ' kept.
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' The cast depends on clsDtLog creating clsDrLog rows; if it did not,
                            ' the InvalidCastException would be wrapped by the Catch below.
                            GetDataRow = DirectCast(dt.Rows(0), clsDrLog)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a single data row for the filled data set
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrLog
        ' The result starts as Nothing, so when no row matches the caller gets Nothing rather than
        ' an exception.
        GetDataRow = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            'Build WHERE-Condition
            Dim lstConds As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam In aspParams
                ' The same naming rule as in GetRecordLike applies: '@' plus the column name.
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Every value here is compared with =, even strings, so % in a string is matched
                ' literally. GetDataRowLike is the variant that switches strings to LIKE.
                lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If lstConds.Count > 0 Then
                strSql &= " WHERE " & Join(lstConds.ToArray(), " AND ")
            End If

            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' The same parameter objects whose names produced the conditions are bound here,
                ' so each placeholder in the WHERE text has a matching value.
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Using dt As New clsDtLog()
                        sdaAdapter.Fill(dt)
                        ' When several rows match, only the first one returned is kept, and its
                        ' order is not defined.
                        If dt.Rows.Count > 0 Then
                            GetDataRow = DirectCast(dt.Rows(0), clsDrLog)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a single data row for the filled data set
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDrLog
        ' This reader combines the LIKE rule of GetRecordLike with the caller-supplied connection
        ' and the first-row result of GetDataRow.
        GetDataRowLike = Nothing
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            'Build WHERE-Condition
            Dim lstConds As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value becomes a LIKE test with % and _ as wildcards, while any other
                ' value, including Nothing, gets an equality test.
                If TypeOf spParam.Value Is String Then
                    lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstConds.Count > 0 Then
                strSql &= " WHERE " & Join(lstConds.ToArray(), " AND ")
            End If

            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' The parameters must not belong to another command's collection when they are
                ' added here.
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Using dt As New clsDtLog()
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' Several rows can match a wildcard pattern, but only the first one
                            ' returned is kept, with no defined order.
                            GetDataRowLike = DirectCast(dt.Rows(0), clsDrLog)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a single data row for the filled data set
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long) As clsDrLog
        ' The result stays Nothing when no row has the given ID.
        GetDataRow = Nothing
        Try
            Dim strSql As String

            ' The key is always bound as @fldLogID, so callers pass only the number and need no
            ' SqlParameter.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' AddWithValue with a Long infers SqlDbType.BigInt for the parameter.
                scCmd.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    Using dt As New clsDtLog()
                        sdaAdapter.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' If fldLogID identifies one row, this is that row; otherwise it is
                            ' the first of those returned.
                            GetDataRow = DirectCast(dt.Rows(0), clsDrLog)
                        End If
                    End Using
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataRow: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataTable"

    'Returns a data table containing all fields and rows
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDtLog
        Try
            Dim strSql As String

            ' Every row is read with no filter or order, so the result grows with the table.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    ' An empty Log table yields an empty clsDtLog, not Nothing.
                    GetDataTable = New clsDtLog()
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data table containing all fields and rows, sorted by given strOrderBy
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDtLog
        Try
            Dim strSql As String

            ' ValidateOrderBy runs while the SQL string is built, so a rejected clause stops the
            ' method before any command exists, and the Catch wraps its ArgumentException.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataTableSort = New clsDtLog()
                    ' Rows appear in the order SQL Server returned them, which the validated ORDER
                    ' BY determines.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data table containing all fields and rows for the given parameters
    'Parameters are combined as AND and compared for equality
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtLog
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            'Build WHERE-Condition
            Dim lstConds As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    ' Names are checked one by one, so a bad name later in the list still fails
                    ' the whole call before any query runs.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only: a String value such as "AB%" must match the column exactly,
                ' percent sign included.
                lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If lstConds.Count > 0 Then
                ' For example, @fldLogTypeID = 3 gives WHERE [fldLogTypeID] = @fldLogTypeID, and
                ' the value 3 travels only in the parameter.
                strSql &= " WHERE " & Join(lstConds.ToArray(), " AND ")
            End If

            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' The attached parameters must not already belong to another command's collection.
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataTable = New clsDtLog()
                    ' If no row matches, the table is empty rather than Nothing.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data table containing all fields and rows for the given parameters
    'Parameters are combined as AND and compared for equality
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtLog
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            'Build WHERE-Condition
            Dim lstConds As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' This is the same equality-only rule as the unsorted GetDataTable overload.
                lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If lstConds.Count > 0 Then
                strSql &= " WHERE " & Join(lstConds.ToArray(), " AND ")
            End If
            ' ORDER BY has to follow WHERE in T-SQL, so it is appended last, e.g. "... WHERE
            ' [fldLogTypeID] = @fldLogTypeID ORDER BY fldLogDateTime DESC". Parameter-name errors
            ' are raised before the clause is validated.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataTableSort = New clsDtLog()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data table containing all fields and rows for the given parameters which may contain wildcards
    'Parameters are combined as AND
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtLog
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            'Build WHERE-Condition
            Dim lstConds As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value becomes LIKE, with % and _ as wildcards, and any other value is
                ' compared with =. Mixed calls are allowed, e.g. a code pattern plus an exact
                ' fldLogTypeID.
                If TypeOf spParam.Value Is String Then
                    lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstConds.Count > 0 Then
                strSql &= " WHERE " & Join(lstConds.ToArray(), " AND ")
            End If

            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataTableLike = New clsDtLog()
                    ' The table holds every matching row, not just the first as in GetDataRowLike.
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data table containing all fields and rows for the given parameters which may contain wildcards
    'Parameters are combined as AND
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDtLog
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            'Build WHERE-Condition
            Dim lstConds As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The LIKE and equality rule is the same as in GetDataTableLike; only the ORDER BY
                ' differs.
                If TypeOf spParam.Value Is String Then
                    lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] LIKE " & spParam.ParameterName)
                Else
                    lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
                End If
            Next
            If lstConds.Count > 0 Then
                strSql &= " WHERE " & Join(lstConds.ToArray(), " AND ")
            End If
            ' The clause is validated after the WHERE text is complete, so an invalid parameter
            ' name is reported before an invalid ORDER BY.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataTableLikeSort = New clsDtLog()
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data table containing all fields and rows for the given fldID
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long) As clsDtLog
        Try
            Dim strSql As String

            ' Only rows whose fldLogID equals the argument are returned, and a missing ID gives an
            ' empty table.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID"
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' A Long argument is bound as a BigInt parameter named @fldLogID.
                scCmd.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataTable = New clsDtLog()
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data table containing all fields and rows for the given fldID, sorted by given strOrderBy
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal lngfldLogID As Long) As clsDtLog
        Try
            Dim strSql As String

            ' The ORDER BY follows the fixed WHERE and is validated before the command is created.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] WHERE [fldLogID] = @fldLogID ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddWithValue("@fldLogID", lngfldLogID)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataTableSort = New clsDtLog()
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataTable: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "GetDataSet"

    'Returns a data set containing a single table with all fields and rows
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) As clsDsLog
        Try
            Dim strSql As String

            ' This is the same unfiltered read as GetDataTable, but the rows are placed in a data
            ' set.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSet = New clsDsLog()
                    ' The rows go into the table named "Log", so callers reach them through that
                    ' table name inside the returned clsDsLog.
                    sdaAdapter.Fill(GetDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data set containing a single table with all fields and rows, sorted by given strOrderBy
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDsLog
        Try
            Dim strSql As String

            ' A rejected ORDER BY is raised from ValidateOrderBy before any command exists and
            ' reaches the caller wrapped by the Catch.
            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log] ORDER BY " & ValidateOrderBy(strOrderBy)
            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetSort = New clsDsLog()
                    sdaAdapter.Fill(GetDataSetSort, "Log")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data set containing a single table with all fields and rows for the given parameters
    'Parameters are combined as AND and compared for equality
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsLog
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            'Build WHERE-Condition
            Dim lstConds As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Equality only, as in the GetDataTable overload with parameters; use
                ' GetRecordLike for LIKE matching into a data set.
                lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If lstConds.Count > 0 Then
                strSql &= " WHERE " & Join(lstConds.ToArray(), " AND ")
            End If

            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                ' The parameters join this command's collection and cannot be added to another
                ' command while it holds them.
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSet = New clsDsLog()
                    ' If no row matches, the "Log" table in the data set is empty.
                    sdaAdapter.Fill(GetDataSet, "Log")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

    'Returns a data set containing a single table with all fields and rows, sorted by given strOrderBy
    'Parameters are combined as AND and compared for equality
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams As SqlParameter()) As clsDsLog
        Try
            Dim strSql As String
            Dim spParam As SqlParameter

            'Build WHERE-Condition
            Dim lstConds As New List(Of String)

            strSql = "SELECT [fldLogID], [fldLogDateTime], [fldOperatorCode], [fldLogDescription], [fldLogTypeID] FROM [Log]"
            For Each spParam In aspParams
                If Not (spParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Each parameter adds one equality condition, and all of them are joined with AND.
                lstConds.Add("[" & spParam.ParameterName.Trim("@") & "] = " & spParam.ParameterName)
            Next
            If lstConds.Count > 0 Then
                strSql &= " WHERE " & Join(lstConds.ToArray(), " AND ")
            End If
            ' The sort is appended after WHERE and checked by ValidateOrderBy, whose
            ' ArgumentException the Catch below wraps.
            strSql &= " ORDER BY " & ValidateOrderBy(strOrderBy)

            Using scCmd As New SqlCommand(strSql, scConnection)
                scCmd.CommandTimeout = 30
                scCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scCmd)
                    GetDataSetSort = New clsDsLog()
                    ' The filled "Log" table keeps the validated sort order.
                    sdaAdapter.Fill(GetDataSetSort, "Log")
                End Using
            End Using

        Catch exThreadAbort As Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            Throw New ApplicationException("clsDbLog.GetDataSet: Error retrieving data from table ""Log"": " & ex.Message, ex)
        End Try
    End Function

#End Region

End Class
