' Reads rows of the PoDGpsData table into typed DataTable or DataSet objects. Each function builds
' one SELECT of the same five columns, opens its own connection from
' modGlobals.Connection.RalbetoConnectionString, fills the result through a SqlDataAdapter and
' closes the connection before returning. The variants differ only in how the WHERE and ORDER BY
' parts are formed: a single GpsDataID value, caller-built SqlParameter objects whose names double
' as column names, or no filter, optionally followed by the sort text from OrderByTerm. No state
' is shared between calls, and every failure except a thread abort comes back wrapped in an
' ApplicationException.
Imports System.Data.SqlClient

Partial NotInheritable Class clsRalbetoDbPoDGpsData

#Region " Data Access Methods "

#Region " Fill All Data Methods "

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataTable
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDGpsData
        ' Builds a WHERE clause with one condition per parameter, joined with AND, and returns the
        ' filled typed DataTable. An empty parameter list adds no WHERE, so every row of the table
        ' is returned.
        Try
            Dim strSQL As String
            Dim astrParamEntries As New List(Of String)
            Dim aspSqlParameter As SqlParameter

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Each parameter name minus its @ becomes the column name. For example, "@DeviceID"
            ' with value "A%" yields "[DeviceID] LIKE @DeviceID", and the value itself travels
            ' only as a parameter.
            For Each aspSqlParameter In aspParams
                ' The check runs inside the Try, so this ApplicationException is caught below and
                ' rethrown wrapped in the general retrieval error, with this message inside it.
                If Not aspSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspSqlParameter.ParameterName)
                ' Only a String value switches to LIKE, so % and _ in it act as wildcards. An
                ' Integer, Double, Date, DBNull or Nothing value falls through to the equality
                ' test.
                If TypeOf aspSqlParameter.Value Is String Then
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] LIKE " & aspSqlParameter.ParameterName)
                Else
                    ' With a DBNull value this becomes a comparison with NULL, which under SQL
                    ' Server's default ANSI_NULLS setting matches no rows.
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] = " & aspSqlParameter.ParameterName)
                End If

            Next

            If astrParamEntries.Count > 0 Then
                ' Two parameters, @DeviceID = 7 and @Longitude = 8.5, give " WHERE [DeviceID] =
                ' @DeviceID AND [Longitude] = @Longitude". Conditions are only ever combined with
                ' AND.
                strSQL &= " WHERE " & Join(astrParamEntries.ToArray, " AND ")
            End If

            ' Each call opens its own connection. The Using blocks dispose the adapter, command
            ' and connection even when Fill throws, and in that case the explicit Close below is
            ' skipped.
            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    ' The timeout is in seconds, half the SqlCommand default of 30. A query that
                    ' runs longer fails with a timeout, which is wrapped like any other error.
                    cmMain.CommandTimeout = 15
                    ' AddRange attaches the caller's own SqlParameter objects to this command.
                    ' ADO.NET refuses a parameter that already belongs to another command's
                    ' collection, so each call needs freshly created parameters, not ones passed
                    ' to an earlier call.
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        ' The function name serves as the return variable. A query matching
                        ' nothing still returns this table, empty, rather than Nothing.
                        GetDataTableLike = New clsRalbetoDtPoDGpsData
                        ' Fill leaves the connection open because it was already open when Fill
                        ' was called. That is why the connection is closed explicitly afterwards.
                        daMain.Fill(GetDataTableLike)
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' A thread abort is rethrown unchanged instead of being wrapped by the general
            ' handler. Handlers are tested in order, so this one must stay first.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException, so callers looking for a
            ' SqlException must inspect that property rather than the thrown type.
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataTable
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDtPoDGpsData
        ' Uses the same filter building as GetDataTableLike, then adds an ORDER BY from
        ' strOrderBy, so the server returns the rows already sorted.
        Try
            Dim strSQL As String
            Dim astrParamEntries As New List(Of String)
            Dim aspSqlParameter As SqlParameter

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            ' Parameter names must be real columns of PoDGpsData; otherwise SQL Server rejects the
            ' statement and the error is rethrown wrapped.
            For Each aspSqlParameter In aspParams
                If Not aspSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspSqlParameter.ParameterName)
                ' A String value is compared with LIKE and any other value with =, as in
                ' GetDataTableLike.
                If TypeOf aspSqlParameter.Value Is String Then
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] LIKE " & aspSqlParameter.ParameterName)
                Else
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] = " & aspSqlParameter.ParameterName)
                End If

            Next

            If astrParamEntries.Count > 0 Then
                ' The WHERE text is complete before the sort is appended, which keeps the clauses
                ' in the order SQL requires.
                strSQL &= " WHERE " & Join(astrParamEntries.ToArray, " AND ")
            End If

            ' The sort text is appended verbatim and must come after the WHERE clause. It must be
            ' a valid sort list such as "[TimestampUTC] DESC".
            strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    ' The placeholders written above were taken from these same parameter names,
                    ' so every placeholder has exactly one matching parameter.
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataTableLikeSort = New clsRalbetoDtPoDGpsData
                        daMain.Fill(GetDataTableLikeSort)
                    End Using
                End Using
                ' This Close runs only on success; on failure, disposal at End Using closes the
                ' connection.
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            ' Keeps a thread abort out of the general wrapping below.
            Throw
        Catch ex As Exception
            ' Wraps the error with a message prefix and keeps the original as InnerException.
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataTable
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal intGpsDataID As Integer) As clsRalbetoDtPoDGpsData
        ' Fetches the rows whose GpsDataID equals the given value into a typed DataTable. When
        ' nothing matches, the table comes back empty.
        Try
            Dim strSQL As String

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    ' AddWithValue infers SqlDbType.Int from the Integer argument, which fills the
                    ' single placeholder in the fixed SQL text.
                    cmMain.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataTable = New clsRalbetoDtPoDGpsData
                        ' The returned object is the newly created table, whether or not any row
                        ' was found.
                        daMain.Fill(GetDataTable)
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataTable
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal intGpsDataID As Integer) As clsRalbetoDtPoDGpsData
        ' Reads the same GpsDataID filter as GetDataTable, followed by a sort.
        Try
            Dim strSQL As String

            ' The text from OrderByTerm is concatenated into the statement itself rather than
            ' passed as a parameter, so it must be valid sort syntax for this table's columns.
            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID ORDER BY " + OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    ' The ID is the only parameter; the sort text carries no placeholders.
                    cmMain.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataTableSort = New clsRalbetoDtPoDGpsData
                        daMain.Fill(GetDataTableSort)
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataTable: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    ''' </summary>
    Friend Shared Function GetDataSet() As clsRalbetoDsPoDGpsData
        ' Loads the whole table, unfiltered and unsorted, so the result size and the time against
        ' the 15-second timeout both grow with the table.
        Try
            Dim strSQL As String

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    ' Unlike the parameter variants, this command has no parameters to attach.
                    cmMain.CommandTimeout = 15
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataSet = New clsRalbetoDsPoDGpsData
                        ' Fill maps the result to the DataSet table named PoDGpsData, creating
                        ' that table if the DataSet has none by that name, and appends rows to any
                        ' rows already there.
                        daMain.Fill(GetDataSet, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The prefix names GetDataSet, and the original exception is kept as InnerException.
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsRalbetoDsPoDGpsData
        ' Returns every row in a typed DataSet, ordered by the sort text.
        Try
            Dim strSQL As String

            ' With no filter, the whole table is sorted on the server and loaded into memory.
            ' Nothing or an empty strOrderBy leaves the rows unsorted.
            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] ORDER BY " + OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataSetSort = New clsRalbetoDsPoDGpsData
                        ' As in GetDataSet, the rows land in the DataSet table named PoDGpsData.
                        daMain.Fill(GetDataSetSort, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        ' Unlike GetDataSetLike, this tests every parameter with =, so a String value containing %
        ' is matched literally rather than as a wildcard.
        Try
            Dim strSQL As String
            Dim astrParamEntries As New List(Of String)
            Dim aspSqlParameter As SqlParameter

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            For Each aspSqlParameter In aspParams
                If Not aspSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspSqlParameter.ParameterName)
                ' For "@DeviceID" this adds "[DeviceID] = @DeviceID". The trimmed name must be a
                ' column of PoDGpsData.
                astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] = " & aspSqlParameter.ParameterName)
            Next

            ' An empty parameter array leaves out the WHERE, and the call returns the whole table.
            If astrParamEntries.Count > 0 Then strSQL &= " WHERE " & Join(astrParamEntries.ToArray, " AND ")

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    ' The same SqlParameter objects cannot be reused in a later call, because they
                    ' stay attached to this command's collection.
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataSet = New clsRalbetoDsPoDGpsData
                        ' Rows go into the DataSet's PoDGpsData table; with no match, that table
                        ' exists but is empty.
                        daMain.Fill(GetDataSet, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        ' Applies an equality-only filter and then a sort, combining GetDataSet's filtering with
        ' GetDataSetSort's ordering.
        Try
            Dim strSQL As String
            Dim astrParamEntries As New List(Of String)
            Dim aspSqlParameter As SqlParameter

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            For Each aspSqlParameter In aspParams
                If Not aspSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspSqlParameter.ParameterName)
                ' String values are compared with = here, as in GetDataSet, not with LIKE.
                astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] = " & aspSqlParameter.ParameterName)
            Next

            If astrParamEntries.Count > 0 Then strSQL &= " WHERE " & Join(astrParamEntries.ToArray, " AND ")
            ' The ORDER BY is appended whether or not a filter was added, so it always comes after
            ' the WHERE when there is one.
            strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    ' Parameters are attached only after the SQL text is final.
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataSetSort = New clsRalbetoDsPoDGpsData
                        daMain.Fill(GetDataSetSort, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        ' Returns the filtered rows in a DataSet rather than a DataTable, with the same
        ' LIKE-for-strings rule as GetDataTableLike.
        Try
            Dim strSQL As String
            Dim astrParamEntries As New List(Of String)
            Dim aspSqlParameter As SqlParameter

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            For Each aspSqlParameter In aspParams
                If Not aspSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspSqlParameter.ParameterName)
                ' For example, a DeviceID value of "12%" matches every DeviceID text that begins
                ' with 12, while an Integer 12 matches only exactly 12.
                If TypeOf aspSqlParameter.Value Is String Then
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] LIKE " & aspSqlParameter.ParameterName)
                Else
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] = " & aspSqlParameter.ParameterName)
                End If

            Next

            ' Each condition is joined with AND, so adding a parameter can only narrow the result.
            If astrParamEntries.Count > 0 Then strSQL &= " WHERE " & Join(astrParamEntries.ToArray, " AND ")

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    ' These are the caller's objects, not copies, and they stay attached to this
                    ' command's collection.
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataSetLike = New clsRalbetoDsPoDGpsData
                        daMain.Fill(GetDataSetLike, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        ' Combines the LIKE filtering of GetDataSetLike with the server-side sort of
        ' GetDataSetSort.
        Try
            Dim strSQL As String
            Dim astrParamEntries As New List(Of String)
            Dim aspSqlParameter As SqlParameter

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            For Each aspSqlParameter In aspParams
                If Not aspSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspSqlParameter.ParameterName)
                ' Only the value's runtime type decides LIKE or =, never the column's type in the
                ' database.
                If TypeOf aspSqlParameter.Value Is String Then
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] LIKE " & aspSqlParameter.ParameterName)
                Else
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] = " & aspSqlParameter.ParameterName)
                End If

            Next

            If astrParamEntries.Count > 0 Then strSQL &= " WHERE " & Join(astrParamEntries.ToArray, " AND ")

            ' The sort text follows the WHERE, if one was built; otherwise it follows the FROM
            ' directly.
            strSQL &= " ORDER BY " + OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataSetLikeSort = New clsRalbetoDsPoDGpsData
                        ' The sorted rows are appended to the PoDGpsData table in server order.
                        daMain.Fill(GetDataSetLikeSort, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal intGpsDataID As Integer) As clsRalbetoDsPoDGpsData
        ' Reads the rows for one GpsDataID into a DataSet; an unmatched ID yields an empty
        ' PoDGpsData table.
        Try
            Dim strSQL As String

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    ' The single Integer argument fills the only placeholder, @GpsDataID.
                    cmMain.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataSet = New clsRalbetoDsPoDGpsData
                        daMain.Fill(GetDataSet, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''     Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal intGpsDataID As Integer) As clsRalbetoDsPoDGpsData
        ' Runs the same GpsDataID query as GetDataSet, with the sort text appended after the
        ' WHERE.
        Try
            Dim strSQL As String

            ' The sort text must use column names from the selected list, because it is
            ' concatenated into the statement unchecked.
            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID ORDER BY " + OrderByTerm(strOrderBy)

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetDataSetSort = New clsRalbetoDsPoDGpsData
                        daMain.Fill(GetDataSetSort, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetDataSet: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#Region " Get Record Methods "

    ''' <summary>
    '''    Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    '''    based on table Primary Key
    ''' </summary>
    Friend Shared Function GetRecord(ByVal intGpsDataID As Integer) As clsRalbetoDsPoDGpsData
        ' Runs the same statement as GetDataSet with an ID and returns a DataSet whose PoDGpsData
        ' table holds the matching rows, or no rows when nothing matches.
        Try
            Dim strSQL As String

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData] WHERE [GpsDataID] = @GpsDataID"

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    ' The value is sent as a typed Int parameter, never concatenated into the
                    ' statement.
                    cmMain.Parameters.AddWithValue("@GpsDataID", intGpsDataID)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetRecord = New clsRalbetoDsPoDGpsData
                        daMain.Fill(GetRecord, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The prefix names GetRecord so errors from this path can be told apart from the
            ' GetDataSet reads.
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetRecord: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''    Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    '''    based on parameter values
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        ' Tests every parameter with =, like GetDataSet with parameters. With no parameters there
        ' is no filter at all, so every row is returned despite the method's name.
        Try
            Dim strSQL As String
            Dim astrParamEntries As New List(Of String)
            Dim aspSqlParameter As SqlParameter

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            For Each aspSqlParameter In aspParams
                If Not aspSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspSqlParameter.ParameterName)
                ' For example, "@GpsDataID" with value 42 adds "[GpsDataID] = @GpsDataID", and 42
                ' is sent as the parameter value.
                astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] = " & aspSqlParameter.ParameterName)
            Next

            If astrParamEntries.Count > 0 Then strSQL &= " WHERE " & Join(astrParamEntries.ToArray, " AND ")

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    ' The parameters stay attached to this command, so callers must create new
                    ' ones for each call.
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetRecord = New clsRalbetoDsPoDGpsData
                        daMain.Fill(GetRecord, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using

        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetRecord: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    '''    Returns data from table "PoDGpsData" in a Strongly Typed DataSet
    '''    based on parameter values
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsRalbetoDsPoDGpsData
        ' Works like GetRecord with parameters, except that String values are compared with LIKE,
        ' so one pattern can return many rows.
        Try
            Dim strSQL As String
            Dim astrParamEntries As New List(Of String)
            Dim aspSqlParameter As SqlParameter

            strSQL = "SELECT [GpsDataID], [DeviceID], [TimestampUTC], [Longitude], [Latitude] FROM [PoDGpsData]"

            For Each aspSqlParameter In aspParams
                If Not aspSqlParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & aspSqlParameter.ParameterName)
                ' A String value with no wildcard characters behaves like =, apart from the usual
                ' LIKE treatment of trailing spaces.
                If TypeOf aspSqlParameter.Value Is String Then
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] LIKE " & aspSqlParameter.ParameterName)
                Else
                    astrParamEntries.Add("[" & aspSqlParameter.ParameterName.Trim("@"c) & "] = " & aspSqlParameter.ParameterName)
                End If

            Next

            If astrParamEntries.Count > 0 Then strSQL &= " WHERE " & Join(astrParamEntries.ToArray, " AND ")

            Using cnMain As New SqlConnection(modGlobals.Connection.RalbetoConnectionString)
                cnMain.Open()
                Using cmMain As New SqlCommand(strSQL, cnMain)
                    cmMain.CommandTimeout = 15
                    cmMain.Parameters.AddRange(aspParams)
                    Using daMain As New SqlDataAdapter(cmMain)
                        GetRecordLike = New clsRalbetoDsPoDGpsData
                        ' The rows land in the PoDGpsData table of a new DataSet, and an empty
                        ' result still returns that DataSet.
                        daMain.Fill(GetRecordLike, "PoDGpsData")
                    End Using
                End Using
                cnMain.Close()
            End Using
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' The original exception, including the missing-'@' error raised above, is kept as
            ' InnerException.
            Throw New ApplicationException("clsRalbetoDbPoDGpsData.GetRecord: Error retrieving data from table ""PoDGpsData"": " & ex.Message, ex)
        End Try
    End Function
#End Region

#End Region

End Class
