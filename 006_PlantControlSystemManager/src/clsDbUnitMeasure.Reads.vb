' Reads rows of the UnitMeasure table, which has two columns, through shared functions that return
' either a typed table (clsDtUnitMeasure) or a typed data set (clsDsUnitMeasure). Each function
' opens its own connection from modGlobals.Connection.PcsConnectionString, runs one SELECT with a
' 30-second timeout, fills a new container through a SqlDataAdapter, and closes the connection, so
' calls share no state beyond that connection string. The filtered variants build a WHERE clause
' from the names of the caller's SqlParameter objects, and the Like variants use LIKE for string
' values. The sort variants append ORDER BY text only after CheckUnitMeasureOrderBy accepts it.
' Every error except a thread abort is rethrown as an ApplicationException that keeps the original
' as its inner exception.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Partial Friend Class clsDbUnitMeasure
#Region "Select Methods"
    ''' <summary>
    ''' Returns the sort text unchanged only if it is a comma-separated list of the two column names
    ''' fldUnitMeasure and fldUnitMeasureActive, each optionally in brackets and optionally followed
    ''' by ASC or DESC, matched case-insensitively; for example "fldUnitMeasureActive desc,
    ''' [fldUnitMeasure]" passes, while "fldUnitMeasure; SELECT 1" and "" both throw, because the
    ''' pattern needs at least one column name and allows nothing else.
    ''' </summary>
    Private Shared Function CheckUnitMeasureOrderBy(ByVal strOrderBy As String) As String
        Const strPattern As String = "^\s*\[?fldUnitMeasure(Active)?\]?(\s+(ASC|DESC))?(\s*,\s*\[?fldUnitMeasure(Active)?\]?(\s+(ASC|DESC))?)*\s*$"
        ' The Nothing test comes first because Regex.IsMatch throws ArgumentNullException on a
        ' null input; with OrElse, a Nothing order reaches the same ApplicationException as any
        ' other rejected value.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, strPattern, RegexOptions.IgnoreCase) Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)
        Return strOrderBy
    End Function
    ''' <summary>
    ''' Returns the first row whose key equals strfldUnitMeasure, or Nothing when no row matches;
    ''' the CType cast succeeds only if the rows clsDtUnitMeasure creates are clsDrUnitMeasure
    ''' instances.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal strfldUnitMeasure As String) As clsDrUnitMeasure
        Dim drEntry As clsDrUnitMeasure = Nothing
        Try
            Const strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE [fldUnitMeasure] = @fldUnitMeasure"
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    ' The key is bound as a parameter rather than joined into the SQL text;
                    ' AddWithValue takes the SQL type from the .NET String value.
                    comm.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                    Using adp As New SqlDataAdapter(comm)
                        ' The returned row still belongs to dt after this Using block ends; only
                        ' the row reference leaves the method.
                        Using dt As New clsDtUnitMeasure
                            adp.Fill(dt)
                            ' With zero matches drEntry stays Nothing; if several rows matched,
                            ' only the first one filled is kept.
                            If dt.Rows.Count > 0 Then
                                drEntry = CType(dt.Rows(0), clsDrUnitMeasure)
                            End If
                        End Using
                    End Using
                End Using
                ' Closing explicitly before End Using is redundant but harmless; disposing the
                ' connection at End Using would close it anyway.
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapper message starts with the method name and the table name, followed by the
            ' original message; the original exception stays available as InnerException.
            Throw New ApplicationException("clsDbUnitMeasure.GetDataRow: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
        Return drEntry
    End Function
    ''' <summary>
    ''' Returns every row of the table in whatever order the server gives, or an empty table when
    ''' the table has no rows; no ORDER BY is sent.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtUnitMeasure
        Try
            Const strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(comm)
                        ' The function name doubles as the return variable; if Fill throws, the
                        ' partly filled table is dropped and the caller gets only the wrapped
                        ' exception.
                        GetDataTable = New clsDtUnitMeasure()
                        adp.Fill(GetDataTable)
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' The sort text is checked while strSQL is being built, before any connection opens; a
    ''' rejected order is caught below and reaches the caller wrapped, e.g. "...Error retrieving
    ''' data from table "UnitMeasure": Invalid sort order: Name".
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtUnitMeasure
        Try
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] ORDER BY " _
                & CheckUnitMeasureOrderBy(strOrderBy)
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(comm)
                        GetDataTableSort = New clsDtUnitMeasure()
                        adp.Fill(GetDataTableSort)
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function
    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlParameter) As clsDtUnitMeasure
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each spParam As SqlParameter In aspParams
                ' Every name must start with "@" so that the same text works both as the SQL
                ' placeholder and, once stripped, as the column name; the check runs before any
                ' connection is opened.
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' String.Trim with a character array strips "@" from both ends, so
                ' "@fldUnitMeasure" becomes "[fldUnitMeasure] = @fldUnitMeasure"; the parameter
                ' name must therefore match a column of UnitMeasure.
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            ' Two parameters give "WHERE [fldUnitMeasure] = @fldUnitMeasure AND
            ' [fldUnitMeasureActive] = @fldUnitMeasureActive"; with none, no WHERE is added and
            ' all rows are returned. A DBNull value compared with "=" matches no row under SQL
            ' Server's default ANSI_NULLS setting.
            If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    ' The values are bound here under the same names the WHERE text uses, so each
                    ' placeholder built above has a matching parameter.
                    comm.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataTable = New clsDtUnitMeasure()
                        adp.Fill(GetDataTable)
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Filters by equality as in GetDataTable(ParamArray) and sorts as in GetDataTableSort; a bad
    ''' parameter name is reported before a bad sort order, because the names are checked in the
    ''' loop that runs first.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtUnitMeasure
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            ' ORDER BY must follow the WHERE clause in SQL, so it is appended only after the
            ' filter text is complete.
            strSQL &= " ORDER BY " & CheckUnitMeasureOrderBy(strOrderBy)
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    comm.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataTableSort = New clsDtUnitMeasure()
                        adp.Fill(GetDataTableSort)
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Like GetDataTable(ParamArray), except that string values are compared with LIKE, so the
    ''' caller supplies any wildcards: a value of "k%" matches keys that start with k, and a value
    ''' without wildcards behaves much like equality.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsDtUnitMeasure
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' The choice depends on the runtime type of Value, so a Nothing or DBNull value,
                ' or a number, falls to the "=" branch.
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    comm.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataTableLike = New clsDtUnitMeasure()
                        adp.Fill(GetDataTableLike)
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filtering of GetDataTableLike with the validated ORDER BY of
    ''' GetDataTableSort, in that order in the SQL text.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDtUnitMeasure
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            ' An invalid order throws here, after the parameter names have all been checked and
            ' before any connection is opened.
            strSQL &= " ORDER BY " & CheckUnitMeasureOrderBy(strOrderBy)
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    comm.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataTableLikeSort = New clsDtUnitMeasure()
                        adp.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same keyed query as GetDataRow but returns the whole filled table, which holds zero
    ''' rows when the key is not found; a single String argument selects this overload rather than
    ''' the ParamArray SqlParameter one.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal strfldUnitMeasure As String) As clsDtUnitMeasure
        Try
            Const strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE [fldUnitMeasure] = @fldUnitMeasure"
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    comm.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataTable = New clsDtUnitMeasure()
                        adp.Fill(GetDataTable)
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Keyed lookup with a validated ORDER BY; the sort matters only if more than one row can share
    ''' the key value.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal strfldUnitMeasure As String) _
            As clsDtUnitMeasure
        Try
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] WHERE [fldUnitMeasure] = @fldUnitMeasure ORDER BY " _
                & CheckUnitMeasureOrderBy(strOrderBy)
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    comm.Parameters.AddWithValue("@fldUnitMeasure", strfldUnitMeasure)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataTableSort = New clsDtUnitMeasure()
                        adp.Fill(GetDataTableSort)
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataTable: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows inside a new clsDsUnitMeasure; Fill puts them into the data set's table
    ''' named "UnitMeasure", and the adapter creates that table if the data set does not already
    ''' have one.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsUnitMeasure
        Try
            Const strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(comm)
                        GetDataSet = New clsDsUnitMeasure()
                        ' The table name given to Fill decides which DataTable in the set receives
                        ' the rows, so callers must read them from the "UnitMeasure" table.
                        adp.Fill(GetDataSet, "UnitMeasure")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Data set version of GetDataTableSort; the order is validated while the SQL text is built,
    ''' before the connection opens.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsUnitMeasure
        Try
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure] ORDER BY " _
                & CheckUnitMeasureOrderBy(strOrderBy)
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    Using adp As New SqlDataAdapter(comm)
                        GetDataSetSort = New clsDsUnitMeasure()
                        adp.Fill(GetDataSetSort, "UnitMeasure")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsUnitMeasure
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            ' The WHERE text is built only from the parameter names; the values travel separately
            ' through the parameters added below.
            If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    comm.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataSet = New clsDsUnitMeasure()
                        adp.Fill(GetDataSet, "UnitMeasure")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set version of GetDataTableSort(String, ParamArray): parameter names are checked first,
    ''' then the sort order, and only then does the query run.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsUnitMeasure
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
            Next
            If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            strSQL &= " ORDER BY " & CheckUnitMeasureOrderBy(strOrderBy)
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    comm.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataSetSort = New clsDsUnitMeasure()
                        adp.Fill(GetDataSetSort, "UnitMeasure")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Data set version of GetDataTableLike: String values are compared with LIKE, and any other
    ''' value, including DBNull, is compared with "=".
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsUnitMeasure
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Only the runtime type of Value is tested, so a numeric key passed as the string
                ' "5" is compared with LIKE rather than "=".
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    comm.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataSetLike = New clsDsUnitMeasure()
                        adp.Fill(GetDataSetLike, "UnitMeasure")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Data set version of GetDataTableLikeSort, with the same clause order: LIKE or "=" filters
    ''' joined with AND, then the checked ORDER BY.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsUnitMeasure
        Try
            Dim lstParams As New List(Of String)
            Dim strSQL As String = "SELECT [fldUnitMeasure], [fldUnitMeasureActive] FROM [UnitMeasure]"
            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then _
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
                End If
            Next
            If lstParams.Count > 0 Then strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            ' Appended after the WHERE clause; when no parameters are passed, the result is all
            ' rows in the requested order.
            strSQL &= " ORDER BY " & CheckUnitMeasureOrderBy(strOrderBy)
            Using conn As New SqlConnection(modGlobals.Connection.PcsConnectionString)
                conn.Open()
                Using comm As New SqlCommand(strSQL, conn)
                    comm.CommandTimeout = 30
                    comm.Parameters.AddRange(aspParams)
                    Using adp As New SqlDataAdapter(comm)
                        GetDataSetLikeSort = New clsDsUnitMeasure()
                        adp.Fill(GetDataSetLikeSort, "UnitMeasure")
                    End Using
                End Using
                conn.Close()
            End Using
        Catch exThreadAbort As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The wrapper message uses the GetDataSet prefix, so an error from any data set
            ' variant reads the same and the inner exception is the only way to tell the causes
            ' apart.
            Throw New ApplicationException("clsDbUnitMeasure.GetDataSet: Error retrieving data from table ""UnitMeasure"": " & ex.Message, ex)
        End Try
    End Function


#End Region
End Class
